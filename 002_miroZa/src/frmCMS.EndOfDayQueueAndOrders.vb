' Runs the end-of-day close over a date range, one step per public method, each driven by ODBC
' stored procedures through shared connections on ModuloConexion. The first three steps share one
' pattern: a query procedure returns the rows to move over one connection, and while that reader
' is still open each row with a positive ID is passed to a per-record procedure on a second
' connection, with lblCount showing progress. The fourth step makes one call with the same two
' dates and reports the value it returns. All four do real work only when
' EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access equals 1. They share the splash
' panel tlpSplashLoading, the progress list lstCloseProgress and one check box each, which is
' ticked only when its step reaches the end without an early exit.
Imports System.Data.SqlTypes
Imports System.Data.Common
Imports System.Data.OleDb
Imports System.Data.Odbc

Partial Public Class frmCMS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Moves queue records for the given range; pStartDate and pEndDate are trimmed and passed as
    ''' text to both dates of the query procedure. Unlike the two sales steps, a failed per-record
    ''' call only shows a message and the loop goes on with the next source row.
    ''' </summary>
    Public Sub StartEndofDayQueueRecords_Trx(ByVal pStartDate As String, ByVal pEndDate As String)
        ' The splash panel is positioned and shown only if it is not already visible, so calling
        ' several steps in a row keeps one panel up; Me.Refresh repaints it at once because the
        ' loop below runs on the UI thread and would otherwise block painting.
        If tlpSplashLoading.Visible = False Then
            tlpSplashLoading.BringToFront()
            tlpSplashLoading.Visible = True
            tlpSplashLoading.Top = 262
            tlpSplashLoading.Left = 408
            Me.Refresh()
        End If
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Dim vintExistingRecords As Long
        Dim vintid As Integer
        Dim vintstep As Integer = 0
        Dim sqlSelect As String
        Dim dtrSource As OdbcDataReader
        Dim dtrTarget As OdbcDataReader
        Dim intQueueID As Long = 0
        Dim strLabel As String = ""
        Dim vstrDateTime As String = ""
        Dim vstrQuery As String = ""
        Dim vstrCustomer As String = ""
        vintid = 0
        Dim vintRecords As Long = 0
        ' Setting TopIndex to the last index scrolls the list so the newest line stays in view;
        ' the same two lines recur for each log entry.
        lstCloseProgress.Items.Add("Processing...")
        lstCloseProgress.TopIndex = lstCloseProgress.Items.Count - 1
        Try
            ' When the flag is not 1, nothing is queried, no count is logged and the check box
            ' stays clear; only the cursor reset and the splash hide below run.
            If EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then

                ' ODBC call escape syntax: the two ? markers are bound by position, not by the @
                ' names given below, so the parameters must be added in start-then-end order.
                sqlSelect = "{call SpJQryToClseMvHstrcFrmdtLmCRQu70112TodtLmCRQu70114(?,?)}"
                Dim cmdSource As New OdbcCommand(sqlSelect, ModuloConexion.sqlConncnConEvviTix4Qry)
                cmdSource.CommandType = CommandType.StoredProcedure
                ' CommandTimeout is in seconds, so the query may run for over sixteen minutes
                ' before timing out.
                cmdSource.CommandTimeout = 980

                Try
                    'Capture parameters
                    Dim paramSdteIni As OdbcParameter = cmdSource.Parameters.Add("@pSdteIni", OdbcType.NVarChar, 8)
                    paramSdteIni.Value = pStartDate.Trim

                    ' The same variable is reused for the second parameter; only the order of the
                    ' Add calls decides which placeholder each value fills.
                    paramSdteIni = cmdSource.Parameters.Add("@pSdteFin", OdbcType.NVarChar, 8)
                    paramSdteIni.Value = pEndDate.Trim
                Catch ex As Exception
                    ' Inside a Catch block Visual Basic fills Err from the caught exception, so
                    ' Err.Description carries its message; the method exits before any connection
                    ' has been opened.
                    MsgBox("Error #400448 " & Err.Description & ". Please contact your system manager.")
                    System.Windows.Forms.Cursor.Current = Cursors.Default
                    tlpSplashLoading.Visible = False
                    Exit Sub
                End Try

                Try
                    ' If this connection is already open, Open throws and the handler below
                    ' reports error 400447 and exits.
                    ModuloConexion.sqlConncnConEvviTix4Qry.Open()
                    dtrSource = cmdSource.ExecuteReader()
                    ' With no rows the loop is skipped and the log reports "Queue records: 0", and
                    ' the step still counts as done.
                    If dtrSource.HasRows Then
                        While dtrSource.Read
                            ' A DBNull ID turns into an empty string and the row is skipped; the
                            ' value is then converted implicitly to Integer, and an ID of zero or
                            ' below is neither counted nor transferred.
                            If Not String.IsNullOrEmpty(dtrSource("ID").ToString) Then
                                vintid = dtrSource("ID")
                                If vintid > 0 Then
                                    vstrCustomer = ""
                                    ' Builds the progress text from columns ph and nm, e.g. " A1 "
                                    ' and "B2" give "A1 B2"; nm is ignored when ph is empty, and
                                    ' any error here, such as a missing column, is swallowed and
                                    ' leaves the text blank or partial.
                                    Try
                                        If Not String.IsNullOrEmpty(dtrSource("ph").ToString) Then
                                            vstrCustomer = dtrSource("ph").ToString.Trim
                                            If Not String.IsNullOrEmpty(dtrSource("nm").ToString) Then
                                                vstrCustomer = vstrCustomer.Trim & " " & dtrSource("nm").ToString.Trim
                                            End If
                                        End If
                                    Catch ex As Exception
                                    End Try
                                    ' The count goes up before the transfer runs, so it also
                                    ' counts rows whose transfer later fails.
                                    vintRecords = vintRecords + 1
                                    sqlSelect = "{call SpJInsertClseMvHstrcFrmdtLmCRQu70112TodtLmCRQu70114(?)}"

                                    'Creación del objeto Command.
                                    Dim cmdTransfer As New OdbcCommand(sqlSelect, ModuloConexion.sqlConncnConEvviTix4Close)
                                    cmdTransfer.CommandType = CommandType.StoredProcedure
                                    cmdTransfer.CommandTimeout = 980

                                    Try
                                        'Capture parameters
                                        Dim paramID As OdbcParameter = cmdTransfer.Parameters.Add("@pID", OdbcType.Int)
                                        paramID.Value = vintid

                                    Catch ex As Exception
                                        ' A binding failure is only reported; execution below
                                        ' still goes ahead with whatever parameters were added.
                                        MsgBox("Error #400448 " & Err.Description & ". Please contact your system manager.")
                                    End Try

                                    Try
                                        ' The second connection is opened and closed once per
                                        ' source row, so it must be closed when this point is
                                        ' reached.
                                        ModuloConexion.sqlConncnConEvviTix4Close.Open()
                                        dtrTarget = cmdTransfer.ExecuteReader()
                                        vintstep = 14
                                        ' The loop keeps only the first column of the last
                                        ' returned row, or -1 when that value is null; if no rows
                                        ' come back, intQueueID keeps its value from the previous
                                        ' record.
                                        If dtrTarget.HasRows Then
                                            vintstep = 19
                                            While dtrTarget.Read
                                                If Not String.IsNullOrEmpty(dtrTarget(0).ToString) Then
                                                    intQueueID = dtrTarget(0)
                                                Else
                                                    intQueueID = -1
                                                End If
                                            End While
                                        End If
                                        ModuloConexion.sqlConncnConEvviTix4Close.Close()
                                    Catch ep As Exception
                                        ' Closing here lets the next row reopen the connection;
                                        ' control then falls through to the label update, so one
                                        ' failing record does not stop the run.
                                        ModuloConexion.sqlConncnConEvviTix4Close.Close()
                                        MsgBox("Error #400449 " & Err.Description & ". Please contact your system manager.")
                                    End Try
                                    ' Shows the customer text and the running count, e.g. "A1
                                    ' B2...\...3" for the third record.
                                    lblCount.Text = vstrCustomer.Trim & "...\..." & vintRecords.ToString.Trim
                                    lblCount.Refresh()
                                    ' Each record pauses the UI thread for 100 ms, so 600 records
                                    ' add at least one minute to the step.
                                    Threading.Thread.Sleep(100)
                                End If
                            End If
                        End While
                    End If
                    ' Reached only after every source row is read; the summary line and check box
                    ' below depend on getting here.
                    ModuloConexion.sqlConncnConEvviTix4Qry.Close()
                Catch ex3 As Exception
                    ' Any failure while reading rows ends the step early, so the summary line is
                    ' not logged and the check box stays clear, although records already sent stay
                    ' sent.
                    ModuloConexion.sqlConncnConEvviTix4Qry.Close()
                    MsgBox("Error #400447 " & Err.Description & ". Please contact your system manager.")
                    System.Windows.Forms.Cursor.Current = Cursors.Default
                    tlpSplashLoading.Visible = False
                    Exit Sub
                End Try
                lstCloseProgress.Items.Add("Queue records: " & vintRecords.ToString.Trim)
                lstCloseProgress.TopIndex = lstCloseProgress.Items.Count - 1
                ' Ticking chkCloseQueueClls marks this step complete; this is reached only on the
                ' success path.
                chkCloseQueueClls.Checked = True
            End If
        Catch ex As Exception
            ' The outer handler catches errors outside the inner blocks, such as building the
            ' command; the cursor reset and splash hide below still run afterward.
            MsgBox("Error #400477, " & Err.Description & ". Please contact your system manager. ")
        End Try
        System.Windows.Forms.Cursor.Current = Cursors.Default
        tlpSplashLoading.Visible = False
    End Sub
    ''' <summary>
    ''' Moves sales header records with the same query-then-per-record pattern as the queue step,
    ''' over the Tix5 connections with 900-second timeouts. Unlike the queue step, a failure binding
    ''' or running any single record closes both connections and ends the whole step, so later rows
    ''' are not sent and chkCloseSalesHeaders stays clear.
    ''' </summary>
    Public Sub StartEndofDayOrderHeader_Trx(ByVal pStartDate As String, ByVal pEndDate As String)
        If tlpSplashLoading.Visible = False Then
            tlpSplashLoading.BringToFront()
            tlpSplashLoading.Visible = True
            tlpSplashLoading.Top = 262
            tlpSplashLoading.Left = 408
            Me.Refresh()
        End If
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Dim vintExistingRecords As Long
        Dim vintid As Integer
        Dim vintstep As Integer = 0
        Dim sqlSelect As String
        Dim dtrSource As OdbcDataReader
        Dim dtrTarget As OdbcDataReader
        Dim intQueueID As Long = 0
        Dim strLabel As String = ""
        Dim vstrDateTime As String = ""
        Dim vstrQuery As String = ""
        Dim vstrCustomer As String = ""
        vintid = 0
        Dim vintRecords As Long = 0
        lstCloseProgress.Items.Add("Processing...")
        lstCloseProgress.TopIndex = lstCloseProgress.Items.Count - 1

        Try
            If EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then

                sqlSelect = "{call SpJQryToClseMvHstrcFrmdtShRtrp20108TodtSoRhRh20199(?,?)}"
                Dim cmdSource As New OdbcCommand(sqlSelect, ModuloConexion.sqlConncnConEvviTix5Qry)
                cmdSource.CommandType = CommandType.StoredProcedure
                cmdSource.CommandTimeout = 900

                Try
                    'Capture parameters
                    Dim paramSdteIni As OdbcParameter = cmdSource.Parameters.Add("@pSdteIni", OdbcType.NVarChar, 8)
                    paramSdteIni.Value = pStartDate.Trim

                    paramSdteIni = cmdSource.Parameters.Add("@pSdteFin", OdbcType.NVarChar, 8)
                    paramSdteIni.Value = pEndDate.Trim
                Catch ex As Exception
                    MsgBox("Error #400450 " & Err.Description & ". Please contact your system manager.")
                    System.Windows.Forms.Cursor.Current = Cursors.Default
                    tlpSplashLoading.Visible = False
                    Exit Sub
                End Try

                Try
                    ModuloConexion.sqlConncnConEvviTix5Qry.Open()
                    dtrSource = cmdSource.ExecuteReader()
                    If dtrSource.HasRows Then
                        While dtrSource.Read
                            If Not String.IsNullOrEmpty(dtrSource("ID").ToString) Then
                                vintid = dtrSource("ID")
                                If vintid > 0 Then
                                    ' Here the count is incremented before the label text is
                                    ' built, but still before the transfer, so an aborted run has
                                    ' counted the failing row.
                                    vintRecords = vintRecords + 1
                                    vstrCustomer = ""
                                    Try
                                        If Not String.IsNullOrEmpty(dtrSource("ph").ToString) Then
                                            vstrCustomer = dtrSource("ph").ToString.Trim
                                            If Not String.IsNullOrEmpty(dtrSource("nm").ToString) Then
                                                vstrCustomer = vstrCustomer.Trim & " " & dtrSource("nm").ToString.Trim
                                            End If
                                        End If
                                    Catch ex As Exception
                                    End Try

                                    ' The per-record procedure takes only the ID, bound to the
                                    ' single ? marker.
                                    sqlSelect = "{call SpJInsertClseMvHstrcFrmdtShRtrp20108TodtSoRhRh20199(?)}"

                                    'Creación del objeto Command.
                                    Dim cmdTransfer As New OdbcCommand(sqlSelect, ModuloConexion.sqlConncnConEvviTix5Close)
                                    cmdTransfer.CommandType = CommandType.StoredProcedure
                                    cmdTransfer.CommandTimeout = 900

                                    Try
                                        'Capture parameters
                                        Dim paramID As OdbcParameter = cmdTransfer.Parameters.Add("@pID", OdbcType.Int)
                                        paramID.Value = vintid

                                    Catch ex As Exception
                                        ' The query connection is closed here because the early
                                        ' exit skips the normal close after the loop.
                                        ModuloConexion.sqlConncnConEvviTix5Qry.Close()
                                        MsgBox("Error #400452 " & Err.Description & ". Please contact your system manager.")
                                        System.Windows.Forms.Cursor.Current = Cursors.Default
                                        tlpSplashLoading.Visible = False
                                        Exit Sub
                                    End Try

                                    Try
                                        ModuloConexion.sqlConncnConEvviTix5Close.Open()
                                        dtrTarget = cmdTransfer.ExecuteReader()
                                        ' vintstep records how far the call got, but this method
                                        ' does not include it in any message.
                                        vintstep = 24
                                        If dtrTarget.HasRows Then
                                            vintstep = 29
                                            While dtrTarget.Read
                                                If Not String.IsNullOrEmpty(dtrTarget(0).ToString) Then
                                                    intQueueID = dtrTarget(0)
                                                Else
                                                    intQueueID = -1
                                                End If
                                            End While
                                        End If
                                        ModuloConexion.sqlConncnConEvviTix5Close.Close()
                                    Catch ep As Exception
                                        ' Both connections are closed before leaving, so the next
                                        ' call to this step can open them again without error;
                                        ' records already sent stay sent.
                                        ModuloConexion.sqlConncnConEvviTix5Close.Close()
                                        ModuloConexion.sqlConncnConEvviTix5Qry.Close()
                                        MsgBox("Error #400453 " & Err.Description & ". Please contact your system manager.")
                                        System.Windows.Forms.Cursor.Current = Cursors.Default
                                        tlpSplashLoading.Visible = False
                                        Exit Sub
                                    End Try
                                    lblCount.Text = vstrCustomer.Trim & "...\..." & vintRecords.ToString.Trim
                                    lblCount.Refresh()
                                    Threading.Thread.Sleep(100)
                                End If
                            End If
                        End While
                    End If
                    ' Normal close of the query connection once all source rows have been
                    ' processed.
                    ModuloConexion.sqlConncnConEvviTix5Qry.Close()
                Catch ex3 As Exception
                    ModuloConexion.sqlConncnConEvviTix5Qry.Close()
                    MsgBox("Error #400451 " & Err.Description & ". Please contact your system manager.")
                    System.Windows.Forms.Cursor.Current = Cursors.Default
                    tlpSplashLoading.Visible = False
                    Exit Sub
                End Try
                vintstep = 453

                ' The logged count is the number of rows with a positive ID, not a count returned
                ' by the database.
                lstCloseProgress.Items.Add("Sales header records: " & vintRecords.ToString.Trim)
                lstCloseProgress.TopIndex = lstCloseProgress.Items.Count - 1
                chkCloseSalesHeaders.Checked = True
            End If
        Catch ex As Exception
            MsgBox("Error #400478, " & Err.Description & ". Please contact your system manager. ")
        End Try
        System.Windows.Forms.Cursor.Current = Cursors.Default
        tlpSplashLoading.Visible = False
    End Sub

    ''' <summary>
    ''' Moves sales detail records with the same pattern over the Tix6 connections; the query gets
    ''' up to an hour and each record up to 980 seconds. As in the header step, any per-record
    ''' failure ends the whole step, and here every error message ends with vintstep to show how far
    ''' the run got.
    ''' </summary>
    Public Sub StartEndofDayOrderDetails_Trx(ByVal pStartDate As String, ByVal pEndDate As String)
        Dim vintstep As Integer = 0
        If tlpSplashLoading.Visible = False Then
            tlpSplashLoading.BringToFront()
            tlpSplashLoading.Visible = True
            tlpSplashLoading.Top = 262
            tlpSplashLoading.Left = 408
            Me.Refresh()
        End If
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ' vintstep is a stage marker appended to error messages, e.g. a message ending in 23 means
        ' the per-record connection opened but ExecuteReader failed.
        vintstep = 1
        Dim vintExistingRecords As Long
        Dim vintid As Integer
        Dim sqlSelect As String
        Dim dtrSource As OdbcDataReader
        Dim dtrTarget As OdbcDataReader
        Dim intQueueID As Long = 0
        Dim strLabel As String = ""
        Dim vstrDateTime As String = ""
        Dim vstrQuery As String = ""
        Dim vstrCustomer As String = ""
        vintid = 0
        Dim vintRecords As Long = 0
        vintstep = 8
        lstCloseProgress.Items.Add("Processing...")
        lstCloseProgress.TopIndex = lstCloseProgress.Items.Count - 1
        vintstep = 9
        Try
            ' When the flag is not 1 no query runs, no count is logged and chkCloseSalesDetails
            ' stays clear.
            If EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                vintstep = 10
                sqlSelect = "{call SpJQryToClseMvHstrcFrmdtSoRtrp20108TodtSoRhRo20198(?,?)}"
                Dim cmdSource As New OdbcCommand(sqlSelect, ModuloConexion.sqlConncnConEvviTix6Qry)
                cmdSource.CommandType = CommandType.StoredProcedure
                ' 3600 seconds lets the detail query run for up to one hour, longer than the other
                ' steps allow.
                cmdSource.CommandTimeout = 3600
                vintstep = 11
                Try
                    'Capture parameters
                    Dim paramSdteIni As OdbcParameter = cmdSource.Parameters.Add("@pSdteIni", OdbcType.NVarChar, 8)
                    paramSdteIni.Value = pStartDate.Trim
                    vintstep = 12
                    paramSdteIni = cmdSource.Parameters.Add("@pSdteFin", OdbcType.NVarChar, 8)
                    paramSdteIni.Value = pEndDate.Trim
                Catch ex As Exception
                    MsgBox("Error #400463 " & Err.Description & ". Please contact your system manager. ")
                    System.Windows.Forms.Cursor.Current = Cursors.Default
                    tlpSplashLoading.Visible = False
                    Exit Sub
                End Try
                vintstep = 13
                Try
                    ModuloConexion.sqlConncnConEvviTix6Qry.Open()
                    vintstep = 14
                    dtrSource = cmdSource.ExecuteReader()
                    If dtrSource.HasRows Then
                        vintstep = 15
                        While dtrSource.Read
                            ' Skips rows with a null ID, and converts the rest to Integer; only
                            ' IDs above zero are counted and transferred.
                            If Not String.IsNullOrEmpty(dtrSource("ID").ToString) Then
                                vintid = dtrSource("ID")
                                If vintid > 0 Then
                                    vintRecords = vintRecords + 1
                                    vintstep = 16
                                    vstrCustomer = ""
                                    Try
                                        ' The progress text here comes from columns itmcd and nte
                                        ' instead of ph and nm, with the same rules: the second
                                        ' value is appended only when the first is present, and
                                        ' errors are swallowed.
                                        If Not String.IsNullOrEmpty(dtrSource("itmcd").ToString) Then
                                            vstrCustomer = dtrSource("itmcd").ToString.Trim
                                            vintstep = 17
                                            If Not String.IsNullOrEmpty(dtrSource("nte").ToString) Then
                                                vstrCustomer = vstrCustomer.Trim & " " & dtrSource("nte").ToString.Trim
                                            End If
                                        End If
                                    Catch ex As Exception
                                    End Try
                                    vintstep = 18
                                    sqlSelect = "{call SpJInsertClseMvHstrcFrmdtSoRtrp20108TodtSoRhRo20198(?)}"
                                    vintstep = 19
                                    'Creación del objeto Command.
                                    Dim cmdTransfer As New OdbcCommand(sqlSelect, ModuloConexion.sqlConncnConEvviTix6Close)
                                    cmdTransfer.CommandType = CommandType.StoredProcedure
                                    cmdTransfer.CommandTimeout = 980
                                    vintstep = 20
                                    Try
                                        'Capture parameters
                                        Dim paramID As OdbcParameter = cmdTransfer.Parameters.Add("@pID", OdbcType.Int)
                                        paramID.Value = vintid
                                        vintstep = 21
                                    Catch ex As Exception
                                        ' The open source reader's connection is closed before the
                                        ' early exit, since the normal close below will be
                                        ' skipped.
                                        ModuloConexion.sqlConncnConEvviTix6Qry.Close()
                                        MsgBox("Error #400464 " & Err.Description & ". Please contact your system manager. " & vintstep)
                                        System.Windows.Forms.Cursor.Current = Cursors.Default
                                        tlpSplashLoading.Visible = False
                                        Exit Sub
                                    End Try
                                    vintstep = 22
                                    Try
                                        ModuloConexion.sqlConncnConEvviTix6Close.Open()
                                        vintstep = 23
                                        dtrTarget = cmdTransfer.ExecuteReader()
                                        vintstep = 24
                                        If dtrTarget.HasRows Then
                                            vintstep = 29
                                            ' As in the other steps, only the first column of the
                                            ' last result row is kept, or -1 when it is null.
                                            While dtrTarget.Read
                                                If Not String.IsNullOrEmpty(dtrTarget(0).ToString) Then
                                                    intQueueID = dtrTarget(0)
                                                Else
                                                    intQueueID = -1
                                                End If
                                            End While
                                        End If
                                        ModuloConexion.sqlConncnConEvviTix6Close.Close()
                                    Catch ep As Exception
                                        ' The per-record connection is closed first, then the
                                        ' query connection, so both are free for a later run.
                                        ModuloConexion.sqlConncnConEvviTix6Close.Close()
                                        ModuloConexion.sqlConncnConEvviTix6Qry.Close()
                                        MsgBox("Error #400467 " & Err.Description & ". Please contact your system manager. " & vintstep)
                                        System.Windows.Forms.Cursor.Current = Cursors.Default
                                        tlpSplashLoading.Visible = False
                                        Exit Sub
                                    End Try
                                    vintstep = 30
                                    ' Shows the item text and running count, e.g. "X9
                                    ' note...\...12".
                                    lblCount.Text = vstrCustomer.Trim & "...\..." & vintRecords.ToString.Trim
                                    lblCount.Refresh()
                                    vintstep = 31
                                    ' Pausing 100 ms per detail row means 1,000 rows add at least
                                    ' 100 seconds.
                                    Threading.Thread.Sleep(100)
                                End If
                            End If
                        End While
                    End If
                    vintstep = 32
                    ModuloConexion.sqlConncnConEvviTix6Qry.Close()
                Catch ex3 As Exception
                    ' The stage marker in this message tells whether the failure came from opening
                    ' the connection (13), running the query (14) or reading rows (15 to 31).
                    ModuloConexion.sqlConncnConEvviTix6Qry.Close()
                    MsgBox("Error #400465 " & Err.Description & ". Please contact your system manager. " & vintstep)
                    System.Windows.Forms.Cursor.Current = Cursors.Default
                    tlpSplashLoading.Visible = False
                    Exit Sub
                End Try
                vintstep = 33
                ' Logged only after every detail row has been read without an early exit.
                lstCloseProgress.Items.Add("Sales details records: " & vintRecords.ToString.Trim)
                lstCloseProgress.TopIndex = lstCloseProgress.Items.Count - 1
                vintstep = 34
                chkCloseSalesDetails.Checked = True
            End If
        Catch ex As Exception
            ' Catches failures outside the inner handlers and still falls through to the cursor
            ' reset and splash hide.
            MsgBox("Error #400466, " & Err.Description & ". Please contact your system manager. " & vintstep)
        End Try
        System.Windows.Forms.Cursor.Current = Cursors.Default
        tlpSplashLoading.Visible = False
    End Sub
    ''' <summary>
    ''' Runs one stored procedure over the date range on the Tix7 connection and logs the value it
    ''' returns as the deleted-record figure, then ticks chkCEmptyTables. Unlike the other steps it
    ''' never shows the splash panel, though it hides the panel at the end.
    ''' </summary>
    Public Sub StartEndofDayDeleteTableRecords_Trx(ByVal pStartDate As String, ByVal pEndDate As String)

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Dim vintstep As Integer = 0
        Dim sqlSelect As String
        Dim dtrSource As OdbcDataReader

        Dim intDeldID As Long = 0

        Dim strLabel As String = ""
        Dim vstrDateTime As String = ""
        Dim vstrQuery As String = ""
        lstCloseProgress.Items.Add("Processing...")
        lstCloseProgress.TopIndex = lstCloseProgress.Items.Count - 1

        Try

            If EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then

                ' A single call replaces the per-record loop here; both ? markers take the trimmed
                ' dates in start-then-end order.
                sqlSelect = "{call SpJClseMvHstrcFrmdtSoRtOh20109TodtSoRhRh20199(?,?)}"
                Dim cmdTransfer As New OdbcCommand(sqlSelect, ModuloConexion.sqlConncnConEvviTix7Close)
                cmdTransfer.CommandType = CommandType.StoredProcedure
                ' The call may run for up to 680 seconds before the driver times out.
                cmdTransfer.CommandTimeout = 680

                Try
                    'Capture parameters
                    Dim paramSdteIni As OdbcParameter = cmdTransfer.Parameters.Add("@pSdteIni", OdbcType.NVarChar, 8)
                    paramSdteIni.Value = pStartDate.Trim
                    paramSdteIni = cmdTransfer.Parameters.Add("@pSdteFin", OdbcType.NVarChar, 8)
                    paramSdteIni.Value = pEndDate.Trim
                Catch ex As Exception
                    MsgBox("Error #400458 " & Err.Description & ". Please contact your system manager.")
                    System.Windows.Forms.Cursor.Current = Cursors.Default
                    tlpSplashLoading.Visible = False
                    Exit Sub
                End Try

                Try
                    ModuloConexion.sqlConncnConEvviTix7Close.Open()
                    ' ExecuteReader is used so the procedure's result rows can be read back below.
                    dtrSource = cmdTransfer.ExecuteReader()
                    vintstep = 24
                    If dtrSource.HasRows Then
                        vintstep = 29
                        ' Only the first column of the last row is kept, e.g. rows returning 5
                        ' then 7 leave 7; a null leaves -1, and no rows at all leaves 0.
                        While dtrSource.Read
                            If Not String.IsNullOrEmpty(dtrSource(0).ToString) Then
                                intDeldID = dtrSource(0)
                            Else
                                intDeldID = -1
                            End If
                        End While
                    End If
                    ModuloConexion.sqlConncnConEvviTix7Close.Close()
                Catch ep As Exception
                    ' On failure the connection is closed and the step exits without logging a
                    ' figure or ticking the check box.
                    ModuloConexion.sqlConncnConEvviTix7Close.Close()
                    MsgBox("Error #400459 " & Err.Description & ". Please contact your system manager.")
                    System.Windows.Forms.Cursor.Current = Cursors.Default
                    tlpSplashLoading.Visible = False
                    Exit Sub
                End Try
                ' Shows whatever value the procedure returned last, such as 0 when no rows came
                ' back.
                lstCloseProgress.Items.Add("Deleted records: " & intDeldID.ToString.Trim)
                lstCloseProgress.TopIndex = lstCloseProgress.Items.Count - 1
                chkCEmptyTables.Checked = True
            End If
        Catch ex As Exception
            MsgBox("Error #400479, " & Err.Description & ". Please contact your system manager. ")
        End Try
        ' Reached after success, after the flag check skips the work, and after the outer handler;
        ' the early exits above reset the cursor and splash on their own.
        System.Windows.Forms.Cursor.Current = Cursors.Default
        tlpSplashLoading.Visible = False
    End Sub


End Class
