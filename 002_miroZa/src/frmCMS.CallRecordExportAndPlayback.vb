' Lets the user search and filter the recorded-call list, copy the call recordings it points to,
' export grids to Excel, and play one recording with a progress bar. The call-list handlers read
' the recording path from column 15 of dgrdCallList and stop at dv(0).Count rows. The Excel
' exports start Excel, ask for a folder, fill one sheet with a header row and data rows, then save
' and release the COM objects. Playback shares g_audioFile and g_audioPosition among the play,
' stop, pause and seek methods and the timer tick. Until PlayBackgroundSoundFile has created
' g_audioFile, the other audio methods throw and swallow the error, so they do nothing.
#Region "Imports"

Imports System.IO
Imports System.Data
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports Microsoft.DirectX.AudioVideoPlayback
Imports System.Threading.Thread
Imports Excel = Microsoft.Office.Interop.Excel

#End Region

Partial Public Class frmCMS
    Inherits System.Windows.Forms.Form

#Region "Vars"

#End Region


#Region "TimerRefreshUsers_Tick"
    ''' <summary>
    ''' Runs two independent blocks on each tick. The first keeps the progress bar in step with
    ''' g_audioFile. The second counts ticks for the periodic status refresh. Each block has its own
    ''' Try, so a missing g_audioFile does not stop the status counting.
    ''' </summary>
    Private Sub TimerRefreshUsers_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        TimerRefreshUsers.Tick

        Try
            ' Catches the end of the track: once the position reaches Duration the audio is
            ' stopped explicitly and the bar is hidden.
            If g_audioFile.CurrentPosition = g_audioFile.Duration Then
                g_audioFile.Stop()
                ProgressBarWave.Visible = False
            End If

            If g_audioFile.Playing = True Then
                ProgressBarWave.Visible = True
                ' Maximum is set before Value so the position always falls within the bar's range.
                ProgressBarWave.Maximum = g_audioFile.Duration
                ProgressBarWave.Value = g_audioFile.CurrentPosition
            ElseIf g_audioFile.Stopped = True Then
                ProgressBarWave.Visible = False
            End If
        Catch ex As Exception
        End Try


        Try
            ' Ticks are counted only while vboolShowStatusCallStationRunning is False. With
            ' m_vlongTimeInSecondsForStatusShow = 5 the counter climbs 1 to 6, and the refresh
            ' runs on the sixth tick, when 6 > 5, so it fires every limit+1 ticks.
            If vboolShowStatusCallStationRunning = False Then
                m_vlongCounterForStatusShow = m_vlongCounterForStatusShow + 1
                If m_vlongCounterForStatusShow > m_vlongTimeInSecondsForStatusShow Then
                    m_vlongCounterForStatusShow = 0
                    Call RefreshCalculatedVariablesAndStatus_DS()
                End If
            End If
        Catch ex As Exception
            ' Refresh failures go to a log file instead of a message box, so a timer-driven error
            ' never interrupts the user.
            Call WriteLogFilesACD("logacderr.log", "Message: " & Err.Description & "." & "[timerrefresh]")
        End Try

    End Sub
#End Region


    ''' <summary>
    ''' Searches the bound call list through ClassDataControles.BuscarDataView. The criterion combo
    ''' must have a value and an empty search text does nothing. With auto-search on, a miss shows
    ''' no message and the grid does not take focus.
    ''' </summary>
    Private Sub btnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFind.Click

        If cmbSearchBy.Text = "" Then
            MsgBox("Must to select the criteria.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        Try
            If cmbSearchParams.Text = "" Then
                Exit Sub
            End If

            ' varComboIndicesReales(0) is kept index-aligned with cmbSearchBy. Its text, trimmed
            ' and upper-cased, is what goes to BuscarDataView as the search field, not the visible
            ' criterion text.
            varComboIndicesReales(0).SelectedIndex = cmbSearchBy.SelectedIndex

            clctrl = New ClassDataControles
            Dim blnSuccess As Boolean

            blnSuccess = clctrl.BuscarDataView(varComboIndicesReales(0).Text.Trim.ToUpper, cmbSearchParams.Text, _
                                               dv(0), dtb(0), dgrdCallList)

            If Not blnSuccess Then
                If Not (chkAutoSearch.Checked) Then
                    MsgBox("Record not found.")
                End If
            Else

                If Not (chkAutoSearch.CheckState = System.Windows.Forms.CheckState.Checked) Then
                    dgrdCallList.Focus()
                End If
            End If

            ' Every search, whether it hits or misses, adds its text to the combo's list, and
            ' repeated searches add duplicates.
            cmbSearchParams.Items.Add(cmbSearchParams.Text.ToUpper.Trim)

        Catch ex As System.FormatException
        Catch exc As Exception
            ' A FormatException is ignored without notice; any other error is written to
            ' Logfile.txt in the current directory.
            UpdateLog("Error 3901000 " & exc.Message, CurDir.Trim & "\Logfile.txt")
        End Try

    End Sub

    ''' <summary>
    ''' Both the user and the call-type filter must be chosen before StartQueryRecordedCalls runs.
    ''' Errors from the query are shown to the user.
    ''' </summary>
    Private Sub cmdFilterCalls_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFilterCalls.Click


        If cmbUserFilter.Text = "" Then
            MsgBox("Must to select the criteria.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        If cmbCallTypeFilter.Text = "" Then
            MsgBox("Must to select the correct parameter", MsgBoxStyle.Critical)
            Exit Sub
        End If

        Try
            StartQueryRecordedCalls()
        Catch ex As Exception
            MsgBox("Message: " & Err.Description)
        End Try
    End Sub

    Private Sub cmbUserFilter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbUserFilter.SelectedIndexChanged
        ' Keeps the hidden ID combo on the same index as the name combo, so both lists must hold
        ' their items in the same order.
        cmbUserIDFilter.SelectedIndex = cmbUserFilter.SelectedIndex
    End Sub

    Private Sub cmbQueueList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbQueueList.SelectedIndexChanged
    End Sub

    Private Sub cmbUserFilterQ_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbUserFilterQ.SelectedIndexChanged
        cmbUserIDFilterQ.SelectedIndex = cmbUserFilterQ.SelectedIndex
    End Sub

    Private Sub cmdFilterCallsQ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFilterCallsQ.Click
        If cmbUserFilterQ.Text = "" Then
            MsgBox("Must to select the criteria.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        Try
            ' Unlike the call filter, errors from the queue query are swallowed without any
            ' message.
            StartQueryRecordedCallQueue()
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Copies the recording of the selected call-list row into a folder the user picks, keeping the
    ''' original file name.
    ''' </summary>
    Private Sub tstBtnExportSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstBtnExportSel.Click
        Dim strFilePath As String = ""
        Dim strOutputPath As String = ""
        Dim strFileName As String = ""
        Try
            ' Column 15 holds the recording path. A DBNull cell gives an empty string through
            ' ToString and the method ends below.
            If Not String.IsNullOrEmpty(dgrdCallList.Item(dgrdCallList.CurrentRowIndex, 15).ToString) Then
                strFilePath = dgrdCallList.Item(dgrdCallList.CurrentRowIndex, 15).ToString.Trim
            Else
                strFilePath = ""
            End If

            If strFilePath.Trim = "" Or Not System.IO.File.Exists(strFilePath) Then
                Exit Sub
            End If
            strFileName = IO.Path.GetFileName(strFilePath)

            Dim fldrdlg As FolderBrowserDialog = New FolderBrowserDialog
            Dim dr As DialogResult

            fldrdlg.ShowNewFolderButton = True
            dr = fldrdlg.ShowDialog
            ' A dialog result other than OK or Cancel leaves strOutputPath empty, so nothing is
            ' copied.
            If dr = DialogResult.OK Then
                strOutputPath = fldrdlg.SelectedPath
                Dim rootFolder As Environment.SpecialFolder = fldrdlg.RootFolder
            ElseIf dr = DialogResult.Cancel Then
                Exit Sub
            End If 'DialogResult takes any value you want to cancel, ok, abort etc.. 

            If strOutputPath.Trim <> "" Then
                ' File.Copy does not overwrite, so a file of the same name already in the folder
                ' throws, and the outer Catch ends the method without telling the user.
                Call System.IO.File.Copy(strFilePath, strOutputPath & "\" & strFileName)
            Else
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Copies the recording of every call-list row into one chosen folder.
    ''' </summary>
    Private Sub tstBtnExportAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstBtnExportAll.Click
        Dim intCounter As Integer = 0
        Dim strFileName As String = ""
        Dim strFilePath As String = ""
        Dim strOutputPath As String = ""
        Try

            Dim fldrdlg As New FolderBrowserDialog
            Dim i As Integer = 0
            Dim sw As Boolean = True
            Dim vacio As String = ""
            Dim dr As DialogResult

            fldrdlg.ShowNewFolderButton = True
            dr = fldrdlg.ShowDialog
            If dr = DialogResult.OK Then
                strOutputPath = fldrdlg.SelectedPath
                Dim rootFolder As Environment.SpecialFolder = fldrdlg.RootFolder
            ElseIf dr = DialogResult.Cancel Then
                Exit Sub
            Else
            End If 'DialogResult takes any value you want to cancel, ok, abort etc.. 

            ' Rows are read up to the last row listed. Any failure, such as a name already
            ' present in the folder, ends the loop and skips the remaining rows.
            While sw And i < dv(0).Count
                Try
                    If Not String.IsNullOrEmpty(dgrdCallList.Item(i, 15).ToString) Then
                        strFilePath = dgrdCallList.Item(i, 15).ToString.Trim
                    Else
                        strFilePath = ""
                    End If
                    ' Rows with an empty path or a file that no longer exists are skipped and the
                    ' loop goes on.
                    If Not strFilePath.Trim = "" And System.IO.File.Exists(strFilePath) Then
                        strFileName = IO.Path.GetFileName(strFilePath)
                        Call System.IO.File.Copy(strFilePath, strOutputPath & "\" & strFileName)
                    Else
                    End If
                Catch ex As Exception
                    sw = False
                    Exit Sub
                End Try
                i = i + 1
            End While

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Writes up to 16 columns of the call list into a new workbook named rrpt plus a timestamp.
    ''' Cells are written as trimmed strings.
    ''' </summary>
    Private Sub tstbtnCallRecExportXls_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstbtnCallRecExportXls.Click
        Dim xlApp As Excel.Application
        Dim excelWorkbook As Excel.Workbook
        Dim excelWorksheet As Excel.Worksheet
        ' The timestamp keeps repeated exports apart.
        Dim xlName As String = "rrpt" & Now.ToString("yyyyMMddHHmmss") & ".xlsx"
        Dim [nothing] As Object = System.Reflection.Missing.Value
        Dim currentRow As Integer = 0
        Dim currentColumn As Integer
        Dim strOutputPath As String = ""
        Dim i As Integer = 0
        Dim v As Boolean = True
        Dim c As String = ""

        Dim fldrdlg As FolderBrowserDialog = New FolderBrowserDialog
        Dim dr As DialogResult

        Try
            ' Excel is started before the folder dialog, which is why the Cancel path has to close
            ' the workbook and quit Excel itself.
            xlApp = New Excel.Application
            excelWorkbook = xlApp.Workbooks.Add([nothing])
            excelWorksheet = excelWorkbook.Sheets(1)

            Try
                fldrdlg.ShowNewFolderButton = True
                dr = fldrdlg.ShowDialog
                If dr = DialogResult.OK Then
                    strOutputPath = fldrdlg.SelectedPath
                    Dim rootFolder As Environment.SpecialFolder = fldrdlg.RootFolder
                ElseIf dr = DialogResult.Cancel Then
                    excelWorkbook.Close(False)
                    xlApp.Quit()
                    ' Released as after a save. ReleaseComObject throws for an object that is not
                    ' COM, and a throw here would reach the Catch below and go on to save.
                    If Marshal.IsComObject(xlApp) Then
                        Marshal.ReleaseComObject(xlApp)
                        Marshal.ReleaseComObject(excelWorkbook)
                        Marshal.ReleaseComObject(excelWorksheet)
                    End If
                    Exit Sub
                Else
                End If 'DialogResult takes any value you want to cancel, ok, abort etc.. 
            Catch ex As Exception
            End Try


            currentColumn = 0
            Try
                ' Rows are read up to the last row listed; a failure clears v. Header text goes
                ' in sheet row 1, so grid row i lands in sheet row i+2 and grid column c in sheet
                ' column c+1. Grid cell (0,0) becomes sheet cell (2,1).
                While (v) And i < dv(0).Count
                    Try
                        currentColumn = 0
                        While (currentColumn <= 15)
                            ' Empty cells are left blank in the sheet. The header row is written
                            ' only when a row has at least one non-empty cell.
                            If Not String.IsNullOrEmpty(dgrdCallList.Item(i, currentColumn).ToString) Then
                                If Not String.IsNullOrEmpty(dgrdCallList.Item(i, currentColumn).ToString) Then
                                    excelWorksheet.Cells(i + 2, currentColumn + 1) = dgrdCallList.Item(i, currentColumn).ToString.Trim
                                End If

                                Dim currentColtitle As Integer = 1

                                ' Titles come from the first 15 column styles of the grid's first
                                ' table style, filling sheet columns 1 to 15. Sheet column 16,
                                ' which holds grid column 15 (the recording path), gets data but
                                ' no title.
                                While (currentColtitle <= 15)
                                    If Not String.IsNullOrEmpty(dgrdCallList.TableStyles(0).GridColumnStyles(currentColtitle - 1).HeaderText) Then
                                        excelWorksheet.Cells(1, currentColtitle) = dgrdCallList.TableStyles(0).GridColumnStyles(currentColtitle - 1).HeaderText
                                    End If
                                    If Not String.IsNullOrEmpty(dgrdCallList.Item(i, currentColumn).ToString) Then
                                        excelWorksheet.Cells(i + 2, currentColumn + 1) = dgrdCallList.Item(i, currentColumn).ToString.Trim
                                    End If
                                    currentColtitle = currentColtitle + 1
                                End While
                            End If
                            currentColumn = currentColumn + 1
                        End While
                    Catch ex As Exception
                        v = False
                        Exit While
                    End Try
                    i = i + 1
                End While
            Catch ex As Exception
            End Try
            Try
                ' A save failure is shown to the user, but the workbook is still closed and Excel
                ' released below, so the data is not kept.
                excelWorksheet.SaveAs(strOutputPath & "\" & xlName)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical)
            End Try

            ' Close(False) discards changes, so only what SaveAs wrote survives; then Excel is
            ' quit and the three COM references are released.
            excelWorkbook.Close(False)

            xlApp.Quit()
            Marshal.ReleaseComObject(xlApp)
            Marshal.ReleaseComObject(excelWorkbook)
            Marshal.ReleaseComObject(excelWorksheet)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Exports dgrdMyOrders to a workbook named orpt plus a timestamp, in the same row and column
    ''' layout as the call-record export.
    ''' </summary>
    Private Sub tstbtnOrderExportXls()
        Dim xlApp As Excel.Application
        Dim excelWorkbook As Excel.Workbook
        Dim excelWorksheet As Excel.Worksheet
        Dim xlName As String = "orpt" & Now.ToString("yyyyMMddHHmmss") & ".xlsx"
        Dim [nothing] As Object = System.Reflection.Missing.Value
        Dim currentRow As Integer = 0
        Dim currentColumn As Integer
        Dim strOutputPath As String = ""
        Dim i As Integer = 0
        Dim sw As Boolean = True
        Dim c As String = ""

        Dim fldrdlg As FolderBrowserDialog = New FolderBrowserDialog
        Dim dr As DialogResult

        Try
            xlApp = New Excel.Application
            excelWorkbook = xlApp.Workbooks.Add([nothing])
            excelWorksheet = excelWorkbook.Sheets(1)

            Try
                fldrdlg.ShowNewFolderButton = True
                dr = fldrdlg.ShowDialog
                If dr = DialogResult.OK Then
                    strOutputPath = fldrdlg.SelectedPath
                    Dim rootFolder As Environment.SpecialFolder = fldrdlg.RootFolder
                ElseIf dr = DialogResult.Cancel Then
                    excelWorkbook.Close(False)
                    xlApp.Quit()
                    ' Released as after a save. ReleaseComObject throws for an object that is not
                    ' COM, and a throw here would reach the Catch below and go on to save.
                    If Marshal.IsComObject(xlApp) Then
                        Marshal.ReleaseComObject(xlApp)
                        Marshal.ReleaseComObject(excelWorkbook)
                        Marshal.ReleaseComObject(excelWorksheet)
                    End If
                    Exit Sub
                Else
                End If 'DialogResult takes any value you want to cancel, ok, abort etc.. 
            Catch ex As Exception
            End Try


            currentColumn = 0
            Try
                ' The loop has no row bound. It ends only when Rows(i) throws past the last row or
                ' a cell Value is Nothing, and either case ends the export at that row.
                While (sw)
                    Try
                        For currentColumn = 0 To dgrdMyOrders.Columns.Count - 1
                            If Not String.IsNullOrEmpty(dgrdMyOrders.Rows(i).Cells(currentColumn).Value.ToString) Then
                                ' Cells get the raw Value instead of a trimmed string, so Excel
                                ' receives the grid's own value types.
                                excelWorksheet.Cells(i + 2, currentColumn + 1) = dgrdMyOrders.Rows(i).Cells(currentColumn).Value
                                Dim currentCol As Integer = 1
                                ' Titles are read from grid columns 0 to 14, so the grid needs at
                                ' least 15 columns. With fewer, Columns throws at the first
                                ' written cell and the export stops there.
                                While (currentCol <= 15)
                                    excelWorksheet.Cells(1, currentCol) = dgrdMyOrders.Columns(currentCol - 1).HeaderText
                                    excelWorksheet.Cells(i + 2, currentColumn + 1) = dgrdMyOrders.Rows(i).Cells(currentColumn).Value
                                    currentCol = currentCol + 1
                                End While
                            End If
                        Next
                    Catch ex As Exception
                        sw = False
                        Exit While
                    End Try
                    i = i + 1
                End While
            Catch ex As Exception
            End Try
            Try
                excelWorksheet.SaveAs(strOutputPath & "\" & xlName)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical)
            End Try

            excelWorkbook.Close(False)

            xlApp.Quit()
            Marshal.ReleaseComObject(xlApp)
            Marshal.ReleaseComObject(excelWorkbook)
            Marshal.ReleaseComObject(excelWorksheet)
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Exports dgrdComplains to a workbook named cplpt plus a timestamp, with the same cancel, save
    ''' and release steps as the other exports.
    ''' </summary>
    Private Sub tstbtnComplaintsExportXls()
        Dim xlApp As Excel.Application
        Dim excelWorkbook As Excel.Workbook
        Dim excelWorksheet As Excel.Worksheet
        Dim xlName As String = "cplpt" & Now.ToString("yyyyMMddHHmmss") & ".xlsx"
        Dim [nothing] As Object = System.Reflection.Missing.Value
        Dim currentRow As Integer = 0
        Dim currentColumn As Integer
        Dim strOutputPath As String = ""
        Dim i As Integer = 0
        Dim sw As Boolean = True
        Dim c As String = ""

        Dim fldrdlg As FolderBrowserDialog = New FolderBrowserDialog
        Dim dr As DialogResult

        Try
            xlApp = New Excel.Application
            excelWorkbook = xlApp.Workbooks.Add([nothing])
            excelWorksheet = excelWorkbook.Sheets(1)

            Try
                fldrdlg.ShowNewFolderButton = True
                dr = fldrdlg.ShowDialog
                If dr = DialogResult.OK Then
                    strOutputPath = fldrdlg.SelectedPath
                    Dim rootFolder As Environment.SpecialFolder = fldrdlg.RootFolder
                ElseIf dr = DialogResult.Cancel Then
                    excelWorkbook.Close(False)
                    xlApp.Quit()
                    ' Released as after a save. ReleaseComObject throws for an object that is not
                    ' COM, and a throw here would reach the Catch below and go on to save.
                    If Marshal.IsComObject(xlApp) Then
                        Marshal.ReleaseComObject(xlApp)
                        Marshal.ReleaseComObject(excelWorkbook)
                        Marshal.ReleaseComObject(excelWorksheet)
                    End If
                    Exit Sub
                Else
                End If 'DialogResult takes any value you want to cancel, ok, abort etc.. 
            Catch ex As Exception
            End Try


            currentColumn = 0
            Try
                While (sw)
                    Try
                        ' Same rule as the orders export: a Nothing cell value throws and ends the
                        ' export at that row. The titles stop at the grid's last column, so a list
                        ' of fewer than 15 columns is exported whole.
                        For currentColumn = 0 To dgrdComplains.Columns.Count - 1
                            If Not String.IsNullOrEmpty(dgrdComplains.Rows(i).Cells(currentColumn).Value.ToString) Then
                                excelWorksheet.Cells(i + 2, currentColumn + 1) = dgrdComplains.Rows(i).Cells(currentColumn).Value
                                Dim currentCol As Integer = 1
                                While (currentCol <= 15 AndAlso currentCol <= dgrdComplains.Columns.Count)
                                    excelWorksheet.Cells(1, currentCol) = dgrdComplains.Columns(currentCol - 1).HeaderText
                                    excelWorksheet.Cells(i + 2, currentColumn + 1) = dgrdComplains.Rows(i).Cells(currentColumn).Value
                                    currentCol = currentCol + 1
                                End While
                            End If
                        Next
                    Catch ex As Exception
                        sw = False
                        Exit While
                    End Try
                    i = i + 1
                End While
            Catch ex As Exception
            End Try
            Try
                excelWorksheet.SaveAs(strOutputPath & "\" & xlName)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical)
            End Try

            excelWorkbook.Close(False)

            xlApp.Quit()
            Marshal.ReleaseComObject(xlApp)
            Marshal.ReleaseComObject(excelWorkbook)
            Marshal.ReleaseComObject(excelWorksheet)
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Stops any current playback, then plays the recording named in column 15 of the selected
    ''' call-list row, if that file exists.
    ''' </summary>
    Private Sub tstbtnPlayWave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstbtnPlayWave.Click
        Try
            StopBackgroundSound()
            Dim strFilePath As String = ""
            ' The cell is converted to String here without ToString, so a DBNull cell fails the
            ' conversion and ends in the error message below.
            If Not String.IsNullOrEmpty(dgrdCallList.Item(dgrdCallList.CurrentRowIndex, 15)) Then
                strFilePath = dgrdCallList.Item(dgrdCallList.CurrentRowIndex, 15)
            Else
                strFilePath = ""
            End If

            If Not strFilePath.Trim = "" And System.IO.File.Exists(strFilePath.Trim) Then
                PlayBackgroundSoundFile(strFilePath)
            End If
        Catch ex As Exception
            MsgBox("Error #008804 " & Err.Description & ". Please contact your system manager.")
        End Try
    End Sub

    ''' <summary>
    ''' Each call replaces g_audioFile with a new Audio object for the given file; the timer tick
    ''' and the pause, stop and seek methods all act on this shared instance.
    ''' </summary>
    Public Sub PlayBackgroundSoundFile(ByVal pstrPathFile As String)
        Try
            g_audioFile = New Microsoft.DirectX.AudioVideoPlayback.Audio(pstrPathFile)
            g_audioFile.Play()
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Stops only a playing or paused track and hides the progress bar. Before any file has been
    ''' played, the exception is swallowed.
    ''' </summary>
    Public Sub StopBackgroundSound()
        Try
            If g_audioFile.Playing = True Or g_audioFile.Paused = True Then
                g_audioFile.Stop()
                ProgressBarWave.Visible = False
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Toggles between pause and resume. Pausing saves CurrentPosition in g_audioPosition; resuming
    ''' restores it, plays, and resets g_audioPosition to 0. A stopped track is left alone.
    ''' </summary>
    Public Sub PauseBackgroundSound()
        Try
            If g_audioFile.Paused Then
                g_audioFile.CurrentPosition = g_audioPosition
                g_audioFile.Play()
                g_audioPosition = 0
            Else
                If g_audioFile.Playing = True Then
                    g_audioFile.Pause()
                    g_audioPosition = g_audioFile.CurrentPosition
                Else
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Moves a playing track ahead by pForwardParam in CurrentPosition units: at 30 with a step of
    ''' 10 it pauses, sets 40 and plays on. A paused or stopped track is not moved.
    ''' </summary>
    Public Sub ForwardBackgroundSound(ByVal pForwardParam As Integer)
        Try
            If g_audioFile.Playing = True Then
                g_audioFile.Pause()
                g_audioPosition = g_audioFile.CurrentPosition
                g_audioPosition = g_audioPosition + pForwardParam
                g_audioFile.CurrentPosition = g_audioPosition
                g_audioFile.Play()
                g_audioPosition = 0
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the forward step: at 30 with a step of 10 the track restarts at 20. Only a playing
    ''' track is moved, and g_audioPosition is reset to 0 afterwards.
    ''' </summary>
    Public Sub RewindBackgroundSound(ByVal pForwardParam As Integer)
        Try
            If g_audioFile.Playing = True Then
                g_audioFile.Pause()
                g_audioPosition = g_audioFile.CurrentPosition
                g_audioPosition = g_audioPosition - pForwardParam

                g_audioFile.CurrentPosition = g_audioPosition
                g_audioFile.Play()
                g_audioPosition = 0
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub tstbtnStopWave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstbtnStopWave.Click
        StopBackgroundSound()
    End Sub

    ''' <summary>
    ''' One button serves both pause and resume, because PauseBackgroundSound decides by the current
    ''' Paused state.
    ''' </summary>
    Private Sub tstbtnPauseWave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstbtnPauseWave.Click
        PauseBackgroundSound()
    End Sub

End Class
