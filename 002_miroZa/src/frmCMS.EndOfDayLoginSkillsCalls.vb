' Runs end-of-day closing steps over a date range, each through stored procedures called with the
' ODBC {call name(?,?)} escape syntax, with the start and end dates bound as parameters.
' StartEndofDayLoginTime_Trx and StartEndofDaySkillTables_Trx use one procedure to list IDs and
' then call a second procedure once per ID, showing each row in lblCount. StartEndofDayCallRecords
' and StartEndofDayQueueRecords call a copy procedure and then a close procedure that returns a
' count. Every method shows the loading panel and wait cursor, adds lines to lstCloseProgress and
' ticks a check box when it finishes. The methods share form-level connections and the
' m_gvintWorkingDatabaseType_SQLServer_Access flag, and no work is done unless that flag is 1.
Imports System.Threading
Partial Public Class frmCMS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Closes agent login time for the date range. One procedure lists the rows, then a second
    ''' procedure runs once per listed ID. The list reader stays open on sqlConncnConEvviTix8Qry while
    ''' each per-row call runs, so the per-row call needs its own connection,
    ''' sqlConncnConEvviTix8Close. An ADO.NET connection with an open DataReader cannot run another
    ''' command.
    ''' </summary>
    Public Sub StartEndofDayLoginTime_Trx(ByVal pStartDate As String, ByVal pEndDate As String)

        ' The panel is set up only if it is hidden, so when several close steps run one after
        ' another it stays up without being moved again; each method hides it again before it
        ' returns.
        If Me.tlpSplashLoading.Visible = False Then
            Me.tlpSplashLoading.BringToFront()
            Me.tlpSplashLoading.Visible = True
            Me.tlpSplashLoading.Top = 262
            Me.tlpSplashLoading.Left = 408
            Me.Refresh()
        End If
        ' The wait cursor is reset to Default on every exit path below, including each early Exit
        ' Sub.
        Cursor.Current = Cursors.WaitCursor

        Dim vCmd As Odbc.OdbcDataReader
        Dim vCmdDetail As Odbc.OdbcDataReader
        ' The step number is added to the 400457, 400455 and 400480 messages so a report shows how
        ' far the run got; the 400454 and 400456 messages do not include it.
        Dim vintErrStep As Integer
        Dim vintRecordsDeleted As Long = 0
        Dim vstrAction As String = ""

        Dim vstrSql06QryToLgTm As String = ""
        Dim vstrSql07CopyToLgTm As String = ""

        Dim vstrLoginTime As String = ""
        Dim vintLoginTimeID As Integer = 0
        Dim vlngLoginTimeRecordsCount As Long = 0

        ' Setting TopIndex to the last item scrolls the list so the newest line stays visible.
        lstCloseProgress.Items.Add("Processing...")
        lstCloseProgress.TopIndex = lstCloseProgress.Items.Count - 1
        vintErrStep = 12
        Try

            ' When the flag is any value other than 1, the method only adds "Processing..." and
            ' hides the panel, and the check box is left unticked.
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then

                vintErrStep = 15
                ' The two ? markers are bound in order to the parameters added below, so the order
                ' of the Parameters.Add calls must match the order of the procedure's arguments.
                vstrSql06QryToLgTm = "{call SpJQryToClseLgTmHstrcFrmdtLmLgTm70125TodtLmLgBk70125(?,?)}"
                Dim vCmdqryLoginTime As New Odbc.OdbcCommand(vstrSql06QryToLgTm, sqlConncnConEvviTix8Qry)
                vCmdqryLoginTime.CommandType = CommandType.StoredProcedure
                ' The timeout is in seconds (one hour) because the list procedure covers the whole
                ' date range, while each per-row call below gets only 90 seconds.
                vCmdqryLoginTime.CommandTimeout = 3600

                vintErrStep = 18
                Try
                    Dim vParam As Odbc.OdbcParameter

                    ' The dates are trimmed before binding, so padded input such as " 20240101 "
                    ' is sent without its spaces.
                    vParam = vCmdqryLoginTime.Parameters.Add("@pSdteIni", Odbc.OdbcType.NVarChar, 8)
                    vParam.Value = pStartDate.Trim

                    vParam = vCmdqryLoginTime.Parameters.Add("@pSdteFin", Odbc.OdbcType.NVarChar, 8)
                    vParam.Value = pEndDate.Trim
                Catch ex As Exception
                    MsgBox("Error #400454 " & Err.Description & ". Please contact your system manager.")
                    Cursor.Current = Cursors.Default
                    Me.tlpSplashLoading.Visible = False
                    Exit Sub
                End Try
                Try
                    vintErrStep = 19
                    ' Reading the list and every per-row call sit inside this Try, so a failure
                    ' anywhere in the loop closes this connection and ends the method with error
                    ' 400455.
                    sqlConncnConEvviTix8Qry.Open()
                    vCmd = vCmdqryLoginTime.ExecuteReader
                    ' When the list is empty, the loop is skipped, the count stays 0 and the
                    ' progress line reads "Login time records: 0".
                    If vCmd.HasRows = True Then
                        While vCmd.Read()
                            ' A database NULL converts to an empty string, so rows with a NULL ID
                            ' are skipped and not counted.
                            If Not String.IsNullOrEmpty(vCmd("ID").ToString) Then

                                ' The conversion to Integer is implicit; a value that is not
                                ' numeric throws and ends the run through the 400455 handler.
                                vintLoginTimeID = vCmd("ID")
                                ' Only IDs above zero count and get the per-row call, so an ID of
                                ' 0 or a negative one is read and passed over.
                                If vintLoginTimeID > 0 Then
                                    vlngLoginTimeRecordsCount = vlngLoginTimeRecordsCount + 1
                                    vintErrStep = 20

                                    ' The label text is reset for each row so a row without slsmid
                                    ' does not show the previous row's text; any error while
                                    ' building it is ignored, because it only feeds the progress
                                    ' label.
                                    vstrLoginTime = ""
                                    Try
                                        ' For slsmid "A12 " and ID 57 this produces "A12 57".
                                        If Not String.IsNullOrEmpty(vCmd("slsmid").ToString) Then
                                            vstrLoginTime = vCmd("slsmid").ToString.Trim
                                            If Not String.IsNullOrEmpty(vCmd("ID").ToString) Then
                                                vstrLoginTime = vstrLoginTime.Trim & " " & vCmd("ID").ToString.Trim
                                            End If
                                        End If
                                    Catch ex As Exception

                                    End Try

                                    vintErrStep = 21
                                    ' A new command is built for each row, so each call gets a
                                    ' fresh parameter collection holding only the current ID.
                                    vstrSql07CopyToLgTm = "{call SpJInsertClseLgTmHstrcFrmdtLmLgTm70125TodtLmLgBk70125(?)}"
                                    Dim vCmdCopyToLoginTime As New Odbc.OdbcCommand(vstrSql07CopyToLgTm, sqlConncnConEvviTix8Close)
                                    vCmdCopyToLoginTime.CommandType = CommandType.StoredProcedure
                                    vCmdCopyToLoginTime.CommandTimeout = 90

                                    vintErrStep = 22
                                    Try
                                        Dim vParam As Odbc.OdbcParameter

                                        ' The single ? is bound to the current row's ID.
                                        vParam = vCmdCopyToLoginTime.Parameters.Add("@pID", Odbc.OdbcType.Int)
                                        vParam.Value = vintLoginTimeID
                                    Catch ex As Exception
                                        ' The list reader is still open on the query connection,
                                        ' so it is closed before leaving.
                                        sqlConncnConEvviTix8Qry.Close()
                                        MsgBox("Error #400456 " & Err.Description & ". Please contact your system manager.")
                                        Cursor.Current = Cursors.Default
                                        Me.tlpSplashLoading.Visible = False
                                        Exit Sub
                                    End Try
                                    Try
                                        ' The per-row connection is opened and closed around each
                                        ' call; opening it while it is still open would throw, so
                                        ' it has to be closed again at the end of every pass.
                                        sqlConncnConEvviTix8Close.Open()
                                        vCmdDetail = vCmdCopyToLoginTime.ExecuteReader
                                        vintErrStep = 24

                                        Try
                                            ' Only the first column of the last row returned is
                                            ' kept, and a NULL there gives -1; errors while
                                            ' reading it are ignored, and the value is not used
                                            ' later in this method.
                                            If vCmdDetail.HasRows = True Then
                                                vintErrStep = 29
                                                While vCmdDetail.Read()
                                                    If Not String.IsNullOrEmpty(vCmdDetail(0).ToString) Then
                                                        ' If the procedure returns rows of 5 and then 7, the
                                                        ' value kept is 7.
                                                        vintRecordsDeleted = vCmdDetail(0)
                                                    Else
                                                        vintRecordsDeleted = -1
                                                    End If
                                                End While
                                            End If
                                        Catch ex As Exception

                                        End Try
                                        ' Closing here makes the connection ready for the next
                                        ' row's Open call.
                                        sqlConncnConEvviTix8Close.Close()
                                    Catch ex As Exception
                                        ' Both connections are closed because the failure happens
                                        ' while the list reader is still open on the query
                                        ' connection.
                                        sqlConncnConEvviTix8Close.Close()
                                        sqlConncnConEvviTix8Qry.Close()
                                        MsgBox("Error #400457 " & Err.Description & ". Please contact your system manager. " & vintErrStep)
                                        Cursor.Current = Cursors.Default
                                        Me.tlpSplashLoading.Visible = False
                                        Exit Sub
                                    End Try

                                    ' For label text "A12 57" on the third counted row the label
                                    ' reads "A12 57...\...3"; Refresh repaints it at once because
                                    ' the loop runs on the UI thread.
                                    Me.lblCount.Text = vstrLoginTime.Trim & "...\..." & vlngLoginTimeRecordsCount.ToString.Trim
                                    Me.lblCount.Refresh()
                                    ' The 100 ms pause runs once per counted row, so 600 rows add
                                    ' about 60 seconds to the run.
                                    Thread.Sleep(100)
                                End If 'If vintLoginTimeID > 0 Then
                            End If
                        End While
                    End If

                    vintErrStep = 124
                    ' Closing the connection also ends the list reader, which is not closed on its
                    ' own.
                    sqlConncnConEvviTix8Qry.Close()
                Catch ex As Exception
                    sqlConncnConEvviTix8Qry.Close()
                    ' This handler also catches failures inside the row loop, such as a bad ID
                    ' conversion, and the step number shows where the failure happened.
                    MsgBox("Error #400455 " & Err.Description & ". Please contact your system manager. " & vintErrStep)
                    Cursor.Current = Cursors.Default
                    Me.tlpSplashLoading.Visible = False
                    Exit Sub
                End Try
                ' The count is the number of rows that received the per-row call, not the number
                ' of rows the list returned.
                lstCloseProgress.Items.Add("Login time records: " & vlngLoginTimeRecordsCount.ToString.Trim)
                lstCloseProgress.TopIndex = lstCloseProgress.Items.Count - 1
                ' The box is ticked only when every step has succeeded, because each error path
                ' above exits before this line.
                Me.chkCLoginDetails.Checked = True



            End If
        Catch ex As Exception
            Me.tlpSplashLoading.Visible = False
            ' This catches only errors outside the inner handlers, and it does not exit, so the
            ' cursor and panel reset below still run.
            MsgBox("Error #400480, " & Err.Description & ". Please contact your system manager. " & vintErrStep)
        End Try
        Cursor.Current = Cursors.Default
        Me.tlpSplashLoading.Visible = False
    End Sub

    ''' <summary>
    ''' Uses the same list-then-per-ID pattern as StartEndofDayLoginTime_Trx, with the query
    ''' connection holding the list reader and the close connection taking each per-row call. The
    ''' label text is built from the cllID column.
    ''' </summary>
    Public Sub StartEndofDaySkillTables_Trx(ByVal pStartDate As String, ByVal pEndDate As String)

        If Me.tlpSplashLoading.Visible = False Then
            Me.tlpSplashLoading.BringToFront()
            Me.tlpSplashLoading.Visible = True
            Me.tlpSplashLoading.Top = 262
            Me.tlpSplashLoading.Left = 408
            Me.Refresh()
        End If
        Cursor.Current = Cursors.WaitCursor

        Dim vCmd As Odbc.OdbcDataReader
        Dim vCmdDetail As Odbc.OdbcDataReader
        Dim vintErrStep As Integer
        Dim vintRecordsDeleted As Long = 0
        Dim vstrAction As String = ""

        Dim vstrSql06QryToLgTm As String = ""
        Dim vstrSql07CopyToLgTm As String = ""

        Dim vstrLoginTime As String = ""
        Dim vintLoginTimeID As Integer = 0
        Dim vlngLoginTimeRecordsCount As Long = 0

        lstCloseProgress.Items.Add("Processing...")
        lstCloseProgress.TopIndex = lstCloseProgress.Items.Count - 1
        vintErrStep = 12
        Try
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                vintErrStep = 15
                ' The two ? markers receive the start and end dates in the order the parameters
                ' are added below.
                vstrSql06QryToLgTm = "{call SpJQryToClseLgTmHstrcFrmdtLmSkll55118TodtLmSkbk55118(?,?)}"
                Dim vCmdqryLoginTime As New Odbc.OdbcCommand(vstrSql06QryToLgTm, sqlConncnConEvviTix8Qry)
                vCmdqryLoginTime.CommandType = CommandType.StoredProcedure
                vCmdqryLoginTime.CommandTimeout = 3600

                vintErrStep = 18
                Try
                    Dim vParam As Odbc.OdbcParameter

                    vParam = vCmdqryLoginTime.Parameters.Add("@pSdteIni", Odbc.OdbcType.NVarChar, 8)
                    vParam.Value = pStartDate.Trim

                    vParam = vCmdqryLoginTime.Parameters.Add("@pSdteFin", Odbc.OdbcType.NVarChar, 8)
                    vParam.Value = pEndDate.Trim
                Catch ex As Exception
                    MsgBox("Error #400454 " & Err.Description & ". Please contact your system manager.")
                    Cursor.Current = Cursors.Default
                    Me.tlpSplashLoading.Visible = False
                    Exit Sub
                End Try
                Try
                    vintErrStep = 19
                    sqlConncnConEvviTix8Qry.Open()
                    vCmd = vCmdqryLoginTime.ExecuteReader
                    If vCmd.HasRows = True Then
                        While vCmd.Read()
                            ' Rows with a NULL or empty ID are skipped; rows with an ID of 0 or
                            ' less are read but neither counted nor sent.
                            If Not String.IsNullOrEmpty(vCmd("ID").ToString) Then

                                vintLoginTimeID = vCmd("ID")
                                If vintLoginTimeID > 0 Then
                                    vlngLoginTimeRecordsCount = vlngLoginTimeRecordsCount + 1
                                    vintErrStep = 20

                                    vstrLoginTime = ""
                                    Try
                                        ' For cllID "301" and ID 12 the label text becomes "301
                                        ' 12"; an error here only leaves the text empty.
                                        If Not String.IsNullOrEmpty(vCmd("cllID").ToString) Then
                                            vstrLoginTime = vCmd("cllID").ToString.Trim
                                            If Not String.IsNullOrEmpty(vCmd("ID").ToString) Then
                                                vstrLoginTime = vstrLoginTime.Trim & " " & vCmd("ID").ToString.Trim
                                            End If
                                        End If
                                    Catch ex As Exception

                                    End Try

                                    vintErrStep = 21
                                    ' The per-row procedure takes the single ID bound below and
                                    ' runs on the separate close connection, because the list
                                    ' reader still holds the query connection.
                                    vstrSql07CopyToLgTm = "{call SpJInsertClseLgTmHstrcFrmdtLmSkll55118TodtLmSkbk55118(?)}"
                                    Dim vCmdCopyToLoginTime As New Odbc.OdbcCommand(vstrSql07CopyToLgTm, sqlConncnConEvviTix8Close)
                                    vCmdCopyToLoginTime.CommandType = CommandType.StoredProcedure
                                    vCmdCopyToLoginTime.CommandTimeout = 90

                                    vintErrStep = 22
                                    Try
                                        Dim vParam As Odbc.OdbcParameter

                                        vParam = vCmdCopyToLoginTime.Parameters.Add("@pID", Odbc.OdbcType.Int)
                                        vParam.Value = vintLoginTimeID
                                    Catch ex As Exception
                                        ' Only the query connection is open at this point, so only
                                        ' that one is closed.
                                        sqlConncnConEvviTix8Qry.Close()
                                        MsgBox("Error #400456 " & Err.Description & ". Please contact your system manager.")
                                        Cursor.Current = Cursors.Default
                                        Me.tlpSplashLoading.Visible = False
                                        Exit Sub
                                    End Try
                                    Try
                                        ' The connection is opened for this row and closed after
                                        ' it, so the next row can open it again.
                                        sqlConncnConEvviTix8Close.Open()
                                        vCmdDetail = vCmdCopyToLoginTime.ExecuteReader
                                        vintErrStep = 24

                                        Try
                                            If vCmdDetail.HasRows = True Then
                                                vintErrStep = 29
                                                While vCmdDetail.Read()
                                                    If Not String.IsNullOrEmpty(vCmdDetail(0).ToString) Then
                                                        vintRecordsDeleted = vCmdDetail(0)
                                                    Else
                                                        vintRecordsDeleted = -1
                                                    End If
                                                End While
                                            End If
                                        Catch ex As Exception

                                        End Try
                                        ' A row-count value read above is not used; the method
                                        ' reports only how many IDs were sent.
                                        sqlConncnConEvviTix8Close.Close()
                                    Catch ex As Exception
                                        sqlConncnConEvviTix8Close.Close()
                                        sqlConncnConEvviTix8Qry.Close()
                                        MsgBox("Error #400457 " & Err.Description & ". Please contact your system manager. " & vintErrStep)
                                        Cursor.Current = Cursors.Default
                                        Me.tlpSplashLoading.Visible = False
                                        Exit Sub
                                    End Try

                                    ' The label shows the current row and the running count, for
                                    ' example "301 12...\...4".
                                    Me.lblCount.Text = vstrLoginTime.Trim & "...\..." & vlngLoginTimeRecordsCount.ToString.Trim
                                    Me.lblCount.Refresh()
                                    Thread.Sleep(100)
                                End If 'If vintLoginTimeID > 0 Then
                            End If
                        End While
                    End If

                    ' Step 124 marks a finished loop, so a failure when closing shows 124 in the
                    ' message.
                    vintErrStep = 124
                    sqlConncnConEvviTix8Qry.Close()
                Catch ex As Exception
                    sqlConncnConEvviTix8Qry.Close()
                    MsgBox("Error #400455 " & Err.Description & ". Please contact your system manager. " & vintErrStep)
                    Cursor.Current = Cursors.Default
                    Me.tlpSplashLoading.Visible = False
                    Exit Sub
                End Try
                ' The count line is added and the box ticked only when no handler above has
                ' exited.
                lstCloseProgress.Items.Add("Login time records: " & vlngLoginTimeRecordsCount.ToString.Trim)
                lstCloseProgress.TopIndex = lstCloseProgress.Items.Count - 1
                Me.chkCLoginDetails.Checked = True

            End If
        Catch ex As Exception
            Me.tlpSplashLoading.Visible = False
            MsgBox("Error #400480, " & Err.Description & ". Please contact your system manager. " & vintErrStep)
        End Try
        Cursor.Current = Cursors.Default
        Me.tlpSplashLoading.Visible = False
    End Sub

    ''' <summary>
    ''' Runs the copy procedure and then the close procedure for the date range, both on
    ''' sqlConncnConEvviTix3Close, and reports the count that the close procedure returns. Any
    ''' failure in either step shows a message and exits before the progress line and check box.
    ''' </summary>
    Public Sub StartEndofDayCallRecords(ByVal pStartDate As String, ByVal pEndDate As String)

        If Me.tlpSplashLoading.Visible = False Then
            Me.tlpSplashLoading.BringToFront()
            Me.tlpSplashLoading.Visible = True
            Me.tlpSplashLoading.Top = 262
            Me.tlpSplashLoading.Left = 408
            Me.Refresh()
        End If
        Cursor.Current = Cursors.WaitCursor


        Dim vintErrStep As Integer
        Dim vstrSql03QryCloseCall As String = ""
        Dim vstrAction As String = ""
        Dim vstrClientID As String = ""
        Dim vlngClientsCount As Long = 0
        vintErrStep = 0

        lstCloseProgress.Items.Add("Processing...")
        lstCloseProgress.TopIndex = lstCloseProgress.Items.Count - 1
        Try
            ' No procedure runs unless the flag is 1; the method then only shows "Processing..."
            ' and clears the panel and cursor.
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                ' The copy runs before the close, so a copy failure leaves the close step unrun.
                vstrSql03QryCloseCall = "{call SpJCopyToClseMvHstrcFrmdtLmCRcd70110TodtLmCRcR70110(?,?)}"
                Dim vCmdCopyToCallRecords As New Odbc.OdbcCommand(vstrSql03QryCloseCall, sqlConncnConEvviTix3Close)
                vCmdCopyToCallRecords.CommandType = CommandType.StoredProcedure
                ' Both steps allow 380 seconds each.
                vCmdCopyToCallRecords.CommandTimeout = 380
                Try
                    Dim vParam As Odbc.OdbcParameter

                    vParam = vCmdCopyToCallRecords.Parameters.Add("@pSdteIni", Odbc.OdbcType.NVarChar, 8)
                    vParam.Value = pStartDate.Trim

                    vParam = vCmdCopyToCallRecords.Parameters.Add("@pSdteFin", Odbc.OdbcType.NVarChar, 8)
                    vParam.Value = pEndDate.Trim

                Catch ex As Exception
                    MsgBox("Error #400443 " & Err.Description & ". Please contact your system manager.")
                    Me.tlpSplashLoading.Visible = False
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End Try
                Try
                    ' The connection is opened only for this call and closed right after, so the
                    ' close step below can open it again.
                    sqlConncnConEvviTix3Close.Open()
                    ' The copy returns no rows, so ExecuteNonQuery is used and any affected-row
                    ' count it reports is discarded.
                    vCmdCopyToCallRecords.ExecuteNonQuery()
                    vintErrStep = 4
                    ' Closing here is required, because the close step's Open would throw on a
                    ' connection that is still open.
                    sqlConncnConEvviTix3Close.Close()
                Catch ex As Exception
                    sqlConncnConEvviTix3Close.Close()
                    MsgBox("Error #400444 " & Err.Description & ". Please contact your system manager.")
                    Me.tlpSplashLoading.Visible = False
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End Try


                vintErrStep = 443

                ' The close procedure uses the same two dates, bound in the same order as for the
                ' copy.
                vstrSql03QryCloseCall = "{call SpJClseMvHstrcFrmdtLmCRcd70110TodtLmCRcR70110(?,?)}"

                ' A new command is needed because the copy command's text and parameters are fixed
                ' to the copy procedure.
                Dim vCmdCloseCallRecords As New Odbc.OdbcCommand(vstrSql03QryCloseCall, sqlConncnConEvviTix3Close)
                vCmdCloseCallRecords.CommandType = CommandType.StoredProcedure
                vCmdCloseCallRecords.CommandTimeout = 380
                Try
                    Dim vParam As Odbc.OdbcParameter

                    vParam = vCmdCloseCallRecords.Parameters.Add("@pSdteIni", Odbc.OdbcType.NVarChar, 8)
                    vParam.Value = pStartDate.Trim

                    vParam = vCmdCloseCallRecords.Parameters.Add("@pSdteFin", Odbc.OdbcType.NVarChar, 8)
                    vParam.Value = pEndDate.Trim

                Catch ex As Exception
                    MsgBox("Error #400445 " & Err.Description & ". Please contact your system manager.")
                    Me.tlpSplashLoading.Visible = False
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End Try
                Try
                    ' The connection is opened again here; it was closed after the copy.
                    sqlConncnConEvviTix3Close.Open()
                    Dim vCmdCloseCallDetail As Odbc.OdbcDataReader
                    ' The procedure's result set carries the count as its first column.
                    vCmdCloseCallDetail = vCmdCloseCallRecords.ExecuteReader
                    vintErrStep = 4
                    If vCmdCloseCallDetail.HasRows = True Then
                        vintErrStep = 9
                        ' Only the last row's first column is kept, so if several rows come back
                        ' the final one decides the count; a NULL gives -1.
                        While vCmdCloseCallDetail.Read()
                            If Not String.IsNullOrEmpty(vCmdCloseCallDetail(0).ToString) Then
                                vlngClientsCount = vCmdCloseCallDetail(0)
                            Else
                                ' -1 in the progress line means the procedure returned a row with
                                ' a NULL count, while 0 means no row at all.
                                vlngClientsCount = -1
                            End If
                        End While

                    End If
                    sqlConncnConEvviTix3Close.Close()
                Catch ex As Exception
                    ' Closing here also ends the reader, which is not closed on its own.
                    sqlConncnConEvviTix3Close.Close()
                    MsgBox("Error #400446 " & Err.Description & ". Please contact your system manager.")
                    Me.tlpSplashLoading.Visible = False
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End Try

                ' For a returned count of 250 the list shows "Call recorded: 250".
                lstCloseProgress.Items.Add("Call recorded: " & vlngClientsCount.ToString.Trim)
                lstCloseProgress.TopIndex = lstCloseProgress.Items.Count - 1
                ' Reached only after both procedures succeed, since every inner handler exits
                ' first.
                Me.chkCloseCallRecords.Checked = True
            End If
        Catch ex As Exception
            ' This outer handler does not exit, so the panel and cursor are still reset below.
            MsgBox("Error #401476, " & Err.Description & ". Please contact your system manager. ")
        End Try
        ' The panel is hidden even when another close step called just before had shown it.
        Me.tlpSplashLoading.Visible = False

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Closes queue records for the date range: copy to history, then close, on
    ''' sqlConncnConEvviTix4Close. A failed copy exits before the close runs.
    ''' </summary>
    Public Sub StartEndofDayQueueRecords(ByVal pStartDate As String, ByVal pEndDate As String)

        ' The panel is set up only when hidden, so it stays in place when the close steps run one
        ' after another.
        If Me.tlpSplashLoading.Visible = False Then
            Me.tlpSplashLoading.BringToFront()
            Me.tlpSplashLoading.Visible = True
            Me.tlpSplashLoading.Top = 262
            Me.tlpSplashLoading.Left = 408
            Me.Refresh()
        End If
        Cursor.Current = Cursors.WaitCursor

        Dim vintErrStep As Integer
        Dim vstrSql03QryCloseQueueRecord As String = ""
        Dim vstrAction As String = ""
        Dim vstrClientID As String = ""
        Dim vlngClientsCount As Long = 0
        vintErrStep = 0

        lstCloseProgress.Items.Add("Processing...")
        lstCloseProgress.TopIndex = lstCloseProgress.Items.Count - 1
        Try
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                ' The copy and close procedures both get the start and end dates as their two ?
                ' parameters, in that order.
                vstrSql03QryCloseQueueRecord = "{call SpJCopyToClseMvHstrcFrmdtLmCRQu70112TodtLmCRQu70114(?,?)}"
                Dim vCmdCopyToCallRecords As New Odbc.OdbcCommand(vstrSql03QryCloseQueueRecord, sqlConncnConEvviTix4Close)
                vCmdCopyToCallRecords.CommandType = CommandType.StoredProcedure
                vCmdCopyToCallRecords.CommandTimeout = 380
                Try
                    Dim vParam As Odbc.OdbcParameter

                    vParam = vCmdCopyToCallRecords.Parameters.Add("@pSdteIni", Odbc.OdbcType.NVarChar, 8)
                    vParam.Value = pStartDate.Trim

                    vParam = vCmdCopyToCallRecords.Parameters.Add("@pSdteFin", Odbc.OdbcType.NVarChar, 8)
                    vParam.Value = pEndDate.Trim

                Catch ex As Exception
                    MsgBox("Error #400448 " & Err.Description & ". Please contact your system manager.")
                    Me.tlpSplashLoading.Visible = False
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End Try
                Try
                    sqlConncnConEvviTix4Close.Open()
                    ' The copy returns no rows, and the connection is closed right after so the
                    ' close step can open it again.
                    vCmdCopyToCallRecords.ExecuteNonQuery()
                    sqlConncnConEvviTix4Close.Close()
                Catch ex As Exception
                    sqlConncnConEvviTix4Close.Close()
                    MsgBox("Error #400447 " & Err.Description & ". Please contact your system manager.")
                    Me.tlpSplashLoading.Visible = False
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End Try
                ' The close procedure runs only when the copy succeeded, because the copy's
                ' handler exits.
                vstrSql03QryCloseQueueRecord = "{call SpJClseMvHstrcFrmdtLmCRQu70112TodtLmCRQu70114(?,?)}"

                Dim vCmdCloseCallRecords As New Odbc.OdbcCommand(vstrSql03QryCloseQueueRecord, sqlConncnConEvviTix4Close)
                vCmdCloseCallRecords.CommandType = CommandType.StoredProcedure
                ' The close step allows 180 seconds, compared with 380 for the copy.
                vCmdCloseCallRecords.CommandTimeout = 180

                Try
                    Dim vParam As Odbc.OdbcParameter

                    vParam = vCmdCloseCallRecords.Parameters.Add("@pSdteIni", Odbc.OdbcType.NVarChar, 8)
                    vParam.Value = pStartDate.Trim

                    vParam = vCmdCloseCallRecords.Parameters.Add("@pSdteFin", Odbc.OdbcType.NVarChar, 8)
                    vParam.Value = pEndDate.Trim

                Catch ex As Exception
                    ' A failure binding these parameters shows a message and goes on to run the
                    ' procedure anyway.
                    MsgBox("Error #400448 " & Err.Description & ". Please contact your system manager.")
                End Try
                ' A failure in the close step is reported without leaving, so the count line and
                ' check box below still run, with the count left at its last value (0 if nothing
                ' was read).
                Try
                    sqlConncnConEvviTix4Close.Open()
                    Dim vCmdCloseCallDetail As Odbc.OdbcDataReader
                    vCmdCloseCallDetail = vCmdCloseCallRecords.ExecuteReader
                    vintErrStep = 14
                    ' The count is the first column of the last returned row, and a NULL there
                    ' becomes -1.
                    If vCmdCloseCallDetail.HasRows = True Then
                        vintErrStep = 19
                        While vCmdCloseCallDetail.Read()
                            If Not String.IsNullOrEmpty(vCmdCloseCallDetail(0).ToString) Then
                                vlngClientsCount = vCmdCloseCallDetail(0)
                            Else
                                vlngClientsCount = -1
                            End If
                        End While

                    End If
                    sqlConncnConEvviTix4Close.Close()

                Catch ex As Exception
                    ' Closing the connection here also ends any open reader before the message is
                    ' shown.
                    sqlConncnConEvviTix4Close.Close()
                    MsgBox("Error #400449 " & Err.Description & ". Please contact your system manager.")
                End Try

                ' For a returned count of 40 the list shows "Queue records: 40".
                lstCloseProgress.Items.Add("Queue records: " & vlngClientsCount.ToString.Trim)
                lstCloseProgress.TopIndex = lstCloseProgress.Items.Count - 1
                ' The box is ticked after the close step whether or not that step reported an
                ' error.
                Me.chkCloseQueueClls.Checked = True
            End If
        Catch ex As Exception
            MsgBox("Error #401477, " & Err.Description & ". Please contact your system manager. ")
        End Try
        ' The panel and cursor are reset here on every path that does not exit early.
        Me.tlpSplashLoading.Visible = False

        Cursor.Current = Cursors.Default
    End Sub


End Class
