' Supervisor monitoring commands and event handlers for the form: picking an agent from the
' call-status grid, connecting to that agent's station, barging in or taking over the call,
' coaching, searching two grids and exporting the supervisions grid to a workbook. The
' double-click handler fills the selected-agent text boxes, the connect routine copies them into
' the shared vstrStation, vstrHostName and monitoring path fields, and the take-call routines
' later use vstrHostName to key their writes to the table dtLmInfo70102. The monitoring type
' setting picks the mechanism: type 1 writes flags to the host's row and starts
' TimerSupMonitoring, while other types send a dial string through DialDirectSend. Errors mostly
' show a message box or go to Logfile.txt in the current directory, and several handlers ignore
' exceptions entirely.
Imports System.xml
Imports System.Math
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Drawing.Printing
Imports System.Net.Mail
Imports System.Data.SqlClient
Imports System.Threading
Imports System.Windows.Forms
Imports System.Environment
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports CSVModule
Imports System.Media
Imports Microsoft.Win32
Imports Microsoft.VisualBasic
Imports Microsoft.Office.Interop.Excel


Partial Public Class frmCMS
    Inherits System.Windows.Forms.Form

#Region "Declarations and variables"

#End Region

#Region "Commands"

    ''' <summary>
    ''' Needs an extension in txtExtensionSelected; every later step reads the station, host and
    ''' extension boxes, so those should be filled first, normally by double-clicking the
    ''' call-status grid.
    ''' </summary>
    Private Sub cmdConnectWhisper()

        If txtExtensionSelected.Text = "" Then
            MsgBox("You must select the agent to be monitored", MsgBoxStyle.Critical)
            Exit Sub
        End If

        ' The Start button stays disabled after a successful connect; only the already-monitored
        ' exit and the error handler enable it again.
        tstbtnStartSession.Enabled = False
        Dim tmpIntError As Integer = 1

        lblDisplayInfo.Text = "Connecting"
        tmpIntError = 2
        vstrStation = txtStationSelected.Text.Trim
        tmpIntError = 3

        vstrHostName = txtHostnameSelected.Text.Trim
        tmpIntError = 4

        vstrHostIpAddress = ""
        tmpIntError = 5
        ' No separator is added between the data root and the station, so varRutaDatos must end
        ' with a backslash: a root of C:\Data\, station ST1 and host PC07 give C:\Data\ST1\PC07.
        vstrPathMonitoring = varRutaDatos.Trim + vstrStation.Trim + "\" + vstrHostName.Trim
        EvviTixVariables.m_vstrAsteriskUserExtensionMon = txtExtensionSelected.Text.Trim

        Try

            ' CreateDirectory also builds any missing parent folders, and a failure here jumps to
            ' the Catch, which shows "Not connected".
            If Not System.IO.Directory.Exists(vstrPathMonitoring) Then
                System.IO.Directory.CreateDirectory(vstrPathMonitoring)
            End If

            tmpIntError = 6

            tmpIntError = 7
            tmpIntError = 8
            ' Both progress flags are cleared before the branch so that a previous session's state
            ' does not carry over into this one.
            vboolMonitoringProccessAllreadyDone = False
            vboolReverseMonitoringProccessSatarted = False
            tmpIntError = 9

            If EvviTixVariables.m_vintTypeSystemMonitoringPropietaryAsterisk = 1 Then
                ' A true MonOn means monitoring is already on for this host. The Else branch then
                ' exits before any flag is written, after resetting the label and enabling the
                ' Start button again.
                Dim tmpBolMonitoringOn As Boolean = FindIdFieldValueVariantAnyTable("hstnm", vstrHostName.Trim, "MonOn", "dtLmInfo70102", 0)
                If tmpBolMonitoringOn = False Then
                    ' The selected phone is muted before the row is flagged, and MnProt is cleared
                    ' before MonOn is set True, so anything polling the row sees the cleared value
                    ' together with the new flag.
                    RemoteMuteSelectedPhone(True, 1)
                    vboolStationAllreadyMonitoring = False
                    tmpIntError = 10
                    ChangeIdFieldValueVariantAnyTable("hstnm", vstrHostName.Trim, "MnProt", "", "dtLmInfo70102")
                    ChangeIdFieldValueVariantAnyTable("hstnm", vstrHostName.Trim, "MonOn", True, "dtLmInfo70102")
                    ' The two pauses add up to three seconds on the UI thread, during which the
                    ' form does not respond, before the timer is started.
                    Thread.Sleep(1500)
                    tmpIntError = 11
                    Thread.Sleep(1500)
                    tmpIntError = 13
                    vboolMonitoringProccessStarted = True
                    TimerSupMonitoring.Enabled = True
                    tmpIntError = 12
                    tmpIntError = 14
                Else
                    tmpIntError = 15
                    tmpIntError = 16
                    tmpIntError = 17
                    lblDisplayInfo.Text = "Already monitored"
                    tstbtnStartSession.Enabled = True
                    Exit Sub
                End If

            Else
                ' For type 2 and for any other value the first matching marker .Dat file in the
                ' current directory picks the dial string format; with a key of *44 and extension
                ' 205, the first file gives two separate sends, *44 and then 205, after a 1.5
                ' second pause.
                If EvviTixVariables.m_vintTypeSystemMonitoringPropietaryAsterisk = 2 Then
                    If System.IO.File.Exists(IO.Directory.GetCurrentDirectory & "\" & "MitelS2.Dat") Then
                        DialDirectSend(EvviTixVariables.m_vstrKeySystemMonitoringPropietaryAsteriskWhisper)
                        Thread.Sleep(1500)
                        DialDirectSend(EvviTixVariables.m_vstrAsteriskUserExtensionMon)

                    Else
                        If System.IO.File.Exists(IO.Directory.GetCurrentDirectory & "\" & "Mitel1.Dat") Then
                            ' Single comma between key and extension: *44 and 205 give "*44,205".
                            EvviTixVariables.m_vstrAsteriskMonitoringString = EvviTixVariables.m_vstrKeySystemMonitoringPropietaryAsteriskWhisper.Trim & "," & EvviTixVariables.m_vstrAsteriskUserExtensionMon.Trim

                        Else
                            If System.IO.File.Exists(IO.Directory.GetCurrentDirectory & "\" & "Mitel2.Dat") Then
                                ' Double comma: *44 and 205 give "*44,,205".
                                EvviTixVariables.m_vstrAsteriskMonitoringString = EvviTixVariables.m_vstrKeySystemMonitoringPropietaryAsteriskWhisper.Trim & ",," & EvviTixVariables.m_vstrAsteriskUserExtensionMon.Trim

                            Else
                                If System.IO.File.Exists(IO.Directory.GetCurrentDirectory & "\" & "Mitel0.Dat") Then

                                    ' No separator: *44 and 205 give "*44205".
                                    EvviTixVariables.m_vstrAsteriskMonitoringString = EvviTixVariables.m_vstrKeySystemMonitoringPropietaryAsteriskWhisper.Trim & "" & EvviTixVariables.m_vstrAsteriskUserExtensionMon.Trim

                                Else

                                    ' With none of the marker files present, type 2 falls back to
                                    ' the double-comma form, "*44,,205".
                                    EvviTixVariables.m_vstrAsteriskMonitoringString = EvviTixVariables.m_vstrKeySystemMonitoringPropietaryAsteriskWhisper.Trim & ",," & EvviTixVariables.m_vstrAsteriskUserExtensionMon.Trim

                                End If

                            End If

                        End If
                        DialDirectSend(EvviTixVariables.m_vstrAsteriskMonitoringString)
                    End If
                    ' Only the type 2 branch sets the label here; every successful branch also
                    ' sets it after the Try.
                    lblDisplayInfo.Text = "Connected"
                Else
                    ' Same file checks as type 2, except the final fallback with no marker file
                    ' uses no separator, giving "*44205" rather than "*44,,205".
                    If System.IO.File.Exists(IO.Directory.GetCurrentDirectory & "\" & "MitelS2.Dat") Then
                        DialDirectSend(EvviTixVariables.m_vstrKeySystemMonitoringPropietaryAsteriskWhisper)
                        Thread.Sleep(1500)
                        DialDirectSend(EvviTixVariables.m_vstrAsteriskUserExtensionMon)

                    Else
                        If System.IO.File.Exists(IO.Directory.GetCurrentDirectory & "\" & "Mitel1.Dat") Then
                            EvviTixVariables.m_vstrAsteriskMonitoringString = EvviTixVariables.m_vstrKeySystemMonitoringPropietaryAsteriskWhisper.Trim & "," & EvviTixVariables.m_vstrAsteriskUserExtensionMon.Trim

                        Else
                            If System.IO.File.Exists(IO.Directory.GetCurrentDirectory & "\" & "Mitel2.Dat") Then
                                EvviTixVariables.m_vstrAsteriskMonitoringString = EvviTixVariables.m_vstrKeySystemMonitoringPropietaryAsteriskWhisper.Trim & ",," & EvviTixVariables.m_vstrAsteriskUserExtensionMon.Trim

                            Else
                                If System.IO.File.Exists(IO.Directory.GetCurrentDirectory & "\" & "Mitel0.Dat") Then

                                    EvviTixVariables.m_vstrAsteriskMonitoringString = EvviTixVariables.m_vstrKeySystemMonitoringPropietaryAsteriskWhisper.Trim & "" & EvviTixVariables.m_vstrAsteriskUserExtensionMon.Trim

                                Else

                                    EvviTixVariables.m_vstrAsteriskMonitoringString = EvviTixVariables.m_vstrKeySystemMonitoringPropietaryAsteriskWhisper.Trim & "" & EvviTixVariables.m_vstrAsteriskUserExtensionMon.Trim

                                End If

                            End If
                        End If
                        DialDirectSend(EvviTixVariables.m_vstrAsteriskMonitoringString)
                    End If


                End If
            End If


        Catch ex As Exception
            ' A failure anywhere in the Try, including the folder creation or a dial, leaves the
            ' session not started and re-enables the Start button.
            lblDisplayInfo.Text = "Not connected"
            tstbtnStartSession.Enabled = True
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            Exit Sub
        End Try
        ' Reached on every path except an error and the early exit for a host that is already being monitored.
        lblDisplayInfo.Text = "Connected"
    End Sub

    ''' <summary>
    ''' Sets only the listening flag; any error is swallowed.
    ''' </summary>
    Private Sub cmdListen()
        Dim tmpIntError As Integer = 0
        Dim tmpIntCC As Integer = 0

        Try
            tmpIntError = 2
            vboolMonitoringProccessAllreadyListening = True
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Writes go to the row keyed by vstrHostName, which cmdConnectWhisper sets from the selected
    ''' host, so the connect should have run first in this session.
    ''' </summary>
    Private Sub cmdTakeCall()
        Dim tmpIntError As Integer = 0
        Dim tmpSrtKey As String = ""
        Try
            tmpIntError = 1

            ' The supervisor's own extension is stored as the transfer target for the monitored
            ' host.
            ChangeIdFieldValueVariantAnyTable("hstnm", vstrHostName.Trim, "trnfrExt", vstrUserExtension.Trim, "dtLmInfo70102")
            tmpIntError = 2

            ' The same true value is written as -1 when the database type setting is 0 and as 1
            ' otherwise; cmdTakeCallCut follows the same convention.
            If m_gvintWorkingDatabaseType_SQLServer_Access = 0 Then
                ChangeIdFieldValueVariantAnyTable("hstnm", vstrHostName.Trim, "trnfrCll", -1, "dtLmInfo70102")
                ChangeIdFieldValueVariantAnyTable("hstnm", vstrHostName.Trim, "trnfrCllMnOn", -1, "dtLmInfo70102")
            Else
                ChangeIdFieldValueVariantAnyTable("hstnm", vstrHostName.Trim, "trnfrCll", 1, "dtLmInfo70102")
                ChangeIdFieldValueVariantAnyTable("hstnm", vstrHostName.Trim, "trnfrCllMnOn", 1, "dtLmInfo70102")
            End If


            tmpIntError = 3

            tmpIntError = 4

            ' The phone muted at connect time is unmuted before the monitoring type decides the
            ' rest.
            RemoteMuteSelectedPhone(False, 1)

            ' For type 1 the transfer flags are written a second time after the unmute, then the
            ' listener port and the MnIpAddr value are stored for the host, followed by a 1.5
            ' second pause.
            If EvviTixVariables.m_vintTypeSystemMonitoringPropietaryAsterisk = 1 Then
                If m_gvintWorkingDatabaseType_SQLServer_Access = 0 Then
                    ChangeIdFieldValueVariantAnyTable("hstnm", vstrHostName.Trim, "trnfrCll", -1, "dtLmInfo70102")
                    tmpIntError = 3
                    ChangeIdFieldValueVariantAnyTable("hstnm", vstrHostName.Trim, "trnfrCllMnOn", -1, "dtLmInfo70102")
                Else
                    ChangeIdFieldValueVariantAnyTable("hstnm", vstrHostName.Trim, "trnfrCll", 1, "dtLmInfo70102")
                    tmpIntError = 3
                    ChangeIdFieldValueVariantAnyTable("hstnm", vstrHostName.Trim, "trnfrCllMnOn", 1, "dtLmInfo70102")
                End If


                tmpIntError = 5
                tmpIntError = 6

                tmpIntError = 7
                tmpIntError = 8
                ChangeIdFieldValueVariantAnyTable("hstnm", vstrHostName.Trim, "MnPortLstn", m_gintInitListenerPort.ToString.Trim, "dtLmInfo70102")
                tmpIntError = 9
                ChangeIdFieldValueVariantAnyTable("hstnm", vstrHostName.Trim, "MnIpAddr", tmpSrtKey, "dtLmInfo70102")
                tmpIntError = 10

                Thread.Sleep(1500)
                tmpIntError = 11
                tmpIntError = 12
                tmpIntError = 13
                tmpIntError = 14
            Else

                ' Non-type-1 systems hang up the monitoring connection instead of writing the row.
                fmTAPIExHangupMonitoring()

            End If
        Catch ex As Exception
            ' The logged step number shows how far the method got, for example "Error 2901001 9
            ' ..." means the failure came after the listener port was written.
            UpdateLog("Error 2901001 " + tmpIntError.ToString + " " + ex.Message, CurDir.Trim + "\Logfile.txt")
            MsgBox("The call could not be taken: " + ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' Differs from cmdTakeCall by writing trnfrCllMnOn as 0 and, for type 1, disconnecting the
    ''' monitoring session; any error is swallowed with no message or log entry.
    ''' </summary>
    Private Sub cmdTakeCallCut()
        Try
            ChangeIdFieldValueVariantAnyTable("hstnm", vstrHostName.Trim, "trnfrExt", vstrUserExtension.Trim, "dtLmInfo70102")
            If m_gvintWorkingDatabaseType_SQLServer_Access = 0 Then
                ChangeIdFieldValueVariantAnyTable("hstnm", vstrHostName.Trim, "trnfrCll", -1, "dtLmInfo70102")
            Else
                ChangeIdFieldValueVariantAnyTable("hstnm", vstrHostName.Trim, "trnfrCll", 1, "dtLmInfo70102")
            End If

            ChangeIdFieldValueVariantAnyTable("hstnm", vstrHostName.Trim, "trnfrCllMnOn", 0, "dtLmInfo70102")
            RemoteMuteSelectedPhone(False, 1)


            If EvviTixVariables.m_vintTypeSystemMonitoringPropietaryAsterisk = 1 Then
                cmdDisconnect()
                Thread.Sleep(40)
            Else

                fmTAPIExHangupMonitoring()

            End If
        Catch ex As Exception

        End Try

    End Sub

#End Region

#Region "Events"

    Private Sub tstbtnStartSession_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstbtnStartSession.Click

        ' The Start button toggles: the flag flips first and its new value decides whether to
        ' connect or to disconnect and clear the customer fields.
        m_vboolSupervisingAgentOffLineQueueLiveMonitoringOn = Not m_vboolSupervisingAgentOffLineQueueLiveMonitoringOn

        If m_vboolSupervisingAgentOffLineQueueLiveMonitoringOn Then
            cmdConnect()
            tstbtnStartSession.Text = "Stop"

        Else
            tstbtnStartSession.Text = "Start"
            cmdDisconnect()
            Clearcustomerfields()
        End If
    End Sub

    Private Sub tstbtnBargeIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstbtnBargeIn.Click
        cmdTakeCall()
    End Sub

    ''' <summary>
    ''' Needs a selected host; each click toggles coaching, starting it on the host or returning the
    ''' agent from coaching.
    ''' </summary>
    Private Sub tstbtnWhisper_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstbtnWhisper.Click
        If txtHostnameSelected.Text.Trim = "" Then
            MsgBox("Please select the agent", MsgBoxStyle.Critical)
            Exit Sub
        End If

        m_vboolSupervisingAgentOffLineQueueCoachingOn = Not m_vboolSupervisingAgentOffLineQueueCoachingOn
        If m_vboolSupervisingAgentOffLineQueueCoachingOn Then
            lblDisplayInfo.Text = "Coaching"
            ' Only the start path sets the label; stopping leaves whatever text was shown.
            StartAgentCoaching(txtHostnameSelected.Text.Trim, "", 0, 1)
        Else
            RestartAgentFromCoaching(txtHostnameSelected.Text.Trim)
        End If

    End Sub

    Private Sub dgrdQueueCalls_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgrdQueueCalls.Navigate

    End Sub

    ''' <summary>
    ''' Copies columns 0, 4, 5, 7, 8, 9, 10, 11 and 12 of the selected row into the user, extension,
    ''' queue, user id, host, station, talk time, phone and client name boxes. With no selected row
    ''' the index is -1, the first Rows call throws, and the swallowed exception leaves every box as
    ''' it was. A cell whose Value is Nothing throws at ToString and stops the copy there, so the
    ''' boxes for later columns keep their old text.
    ''' </summary>
    Private Sub dgrdListCallStatus_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgrdListCallStatus.DoubleClick
        Try
            Dim intDgr As Integer
            intDgr = FindListIndexDataGridView(dgrdListCallStatus)

            If Not String.IsNullOrEmpty(Me.dgrdListCallStatus.Rows(intDgr).Cells(0).Value.ToString) Then
                txtUserSelected.Text = Me.dgrdListCallStatus.Rows(intDgr).Cells(0).Value.ToString.Trim
            Else
                txtUserSelected.Text = ""
            End If
            If Not String.IsNullOrEmpty(Me.dgrdListCallStatus.Rows(intDgr).Cells(4).Value.ToString) Then
                txtExtensionSelected.Text = Me.dgrdListCallStatus.Rows(intDgr).Cells(4).Value.ToString.Trim
            Else
                txtExtensionSelected.Text = ""
            End If
            If Not String.IsNullOrEmpty(Me.dgrdListCallStatus.Rows(intDgr).Cells(5).Value.ToString) Then
                txtQueueSelected.Text = Me.dgrdListCallStatus.Rows(intDgr).Cells(5).Value.ToString.Trim
            Else
                txtQueueSelected.Text = ""
            End If
            If Not String.IsNullOrEmpty(Me.dgrdListCallStatus.Rows(intDgr).Cells(7).Value.ToString) Then
                txtUserIDSelected.Text = Me.dgrdListCallStatus.Rows(intDgr).Cells(7).Value.ToString.Trim
            Else
                txtUserIDSelected.Text = ""
            End If
            If Not String.IsNullOrEmpty(Me.dgrdListCallStatus.Rows(intDgr).Cells(8).Value.ToString) Then
                txtHostnameSelected.Text = Me.dgrdListCallStatus.Rows(intDgr).Cells(8).Value.ToString.Trim
            Else
                txtHostnameSelected.Text = ""
            End If
            If Not String.IsNullOrEmpty(Me.dgrdListCallStatus.Rows(intDgr).Cells(9).Value.ToString) Then
                txtStationSelected.Text = Me.dgrdListCallStatus.Rows(intDgr).Cells(9).Value.ToString.Trim
            Else
                txtStationSelected.Text = ""
            End If
            If Not String.IsNullOrEmpty(Me.dgrdListCallStatus.Rows(intDgr).Cells(10).Value.ToString) Then
                txtTalkTime.Text = Me.dgrdListCallStatus.Rows(intDgr).Cells(10).Value.ToString.Trim
            Else
                txtTalkTime.Text = ""
            End If
            If Not String.IsNullOrEmpty(Me.dgrdListCallStatus.Rows(intDgr).Cells(11).Value.ToString) Then
                txtPhoneClient.Text = Me.dgrdListCallStatus.Rows(intDgr).Cells(11).Value.ToString.Trim
            Else
                txtPhoneClient.Text = ""
            End If
            If Not String.IsNullOrEmpty(Me.dgrdListCallStatus.Rows(intDgr).Cells(12).Value.ToString) Then
                txtClientName.Text = Me.dgrdListCallStatus.Rows(intDgr).Cells(12).Value.ToString.Trim
            Else
                txtClientName.Text = ""
            End If
            ' The supervisor name always comes from varSalesmanName, independent of the row.
            txtSuperisorName.Text = varSalesmanName.Trim
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Returns the index of the first selected row, or -1 when none is selected or an error occurs.
    ''' The row count comes from the grid passed in, while the Selected test reads the rows of
    ''' dgrdListCallStatus.
    ''' </summary>
    Private Function FindListIndexDataGridView(ByVal pdgrdView As DataGridView) As Integer
        Dim i As Integer
        Dim tmpIntResult As Integer
        tmpIntResult = -1
        Try
            For i = 0 To pdgrdView.RowCount - 1
                If dgrdListCallStatus.Rows(i).Selected = True Then
                    tmpIntResult = i

                    ' Leaves the loop at the first match, so with rows 2 and 5 selected the result
                    ' is 2.
                    GoTo ExitFunction
                End If
            Next i
        Catch ex As Exception
            UpdateLog("Error 90017 " + ex.Message, CurDir.Trim + "\Logfile.txt")
        End Try

ExitFunction:
        FindListIndexDataGridView = tmpIntResult

    End Function


    Private Sub tstEraser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstEraser.Click
        Clearcustomerfields()
    End Sub

    ''' <summary>
    ''' Marks the station off line in the three status calls, then End stops the process at once
    ''' without raising the form's closing events.
    ''' </summary>
    Private Sub tstBtnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstBtnExit.Click
        UpdateStatusCallStationMon2("Off line")
        SetOffOnLineCallStationMon(False, "Off line", "", "")

        SetOffOnLineCallStationMonStatistic(True, "Off line", "", "")

        End
    End Sub

    ''' <summary>
    ''' Needs a criterion in cmbUserFilterQV before the supervised-call query runs.
    ''' </summary>
    Private Sub cmdFilterCallsQV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFilterCallsQV.Click
        If cmbUserFilterQV.Text = "" Then
            MsgBox("Must to select the criteria.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        StartQueryRecordedCallSupervised()
    End Sub

    ''' <summary>
    ''' Searches the queue-calls grid. The hidden combo varComboIndicesReales(1) is kept at the same
    ''' index as the visible criterion combo, and its uppercased text is passed as the field to
    ''' search along with dv(1), dtb(1) and the grid.
    ''' </summary>
    Private Sub btnFindQ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFindQ.Click
        If cmbSearchByQ.Text = "" Then
            MsgBox("Must to select the criteria.", MsgBoxStyle.Critical)
            Exit Sub
        End If


        Try
            ' An empty search value exits without searching or touching the dropdown history.
            If cmbSearchParamsQ.Text = "" Then
                Exit Sub
            Else


                varComboIndicesReales(1).SelectedIndex = cmbSearchByQ.SelectedIndex
                Dim vlog As Boolean
                clctrl = New ClassDataControles
                vlog = clctrl.BuscarDataView(varComboIndicesReales(1).Text.Trim.ToUpper, cmbSearchParamsQ.Text, dv(1), dtb(1), dgrdQueueCalls)

                ' When auto search is checked, misses are silent and focus stays in the search
                ' box; otherwise a miss shows a message and a hit moves focus to the grid.
                If vlog = False Then
                    If chkAutoSearchQ.Checked = False Then
                        MsgBox("Record not found.", MsgBoxStyle.OkOnly)
                    End If
                Else
                    If chkAutoSearchQ.CheckState = CheckState.Checked Then
                    Else
                        dgrdQueueCalls.Focus()
                    End If
                End If

            End If
            ' Every search value that reaches this point is added to the dropdown, hits and misses
            ' alike, so repeated searches create duplicate entries.
            cmbSearchParamsQ.Items.Add(cmbSearchParamsQ.Text.ToUpper.Trim)
        Catch exf As System.FormatException
        Catch ex As Exception
            UpdateLog("Error 3901000 " + ex.Message, CurDir.Trim + "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as btnFindQ_Click, using slot 2 of the combo, view and table arrays and the
    ''' supervisions grid.
    ''' </summary>
    Private Sub btnFindQV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFindQV.Click
        If cmbSearchByQV.Text = "" Then
            MsgBox("Must to select the criteria.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        Try
            If cmbSearchParamsQV.Text = "" Then
                Exit Sub
            Else


                varComboIndicesReales(2).SelectedIndex = cmbSearchByQV.SelectedIndex
                Dim vlog As Boolean
                clctrl = New ClassDataControles
                vlog = clctrl.BuscarDataView(varComboIndicesReales(2).Text.Trim.ToUpper, cmbSearchParamsQV.Text, dv(2), dtb(2), dgrdSupervisions)

                If vlog = False Then
                    If chkAutoSearchQV.Checked = False Then
                        MsgBox("Record not found.", MsgBoxStyle.OkOnly)
                    End If
                Else
                    If chkAutoSearchQV.CheckState = CheckState.Checked Then
                    Else
                        dgrdSupervisions.Focus()
                    End If
                End If

            End If
            ' Added even when nothing was found, so repeated values appear more than once.
            cmbSearchParamsQV.Items.Add(cmbSearchParamsQV.Text.ToUpper.Trim)
        Catch exf As System.FormatException
        Catch ex As Exception
            UpdateLog("Error 3901000 " + ex.Message, CurDir.Trim + "\Logfile.txt")
        End Try

    End Sub

    ''' <summary>
    ''' Saves only when both the client phone and the client name are filled; otherwise the click
    ''' does nothing.
    ''' </summary>
    Private Sub tstSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstSave.Click
        If txtPhoneClient.Text.Trim = "" Or txtClientName.Text.Trim = "" Then
            Exit Sub
        End If
        SaveSupervisedCall()

    End Sub

    ''' <summary>
    ''' Exports the supervisions grid to a workbook named srpt plus a 14-digit year-to-second
    ''' timestamp, placed in the folder the user picks. Any error outside the inner handlers,
    ''' including a failure to start the spreadsheet application, is swallowed with no message.
    ''' </summary>
    Private Sub tstBtnExportQualityViewer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstBtnExportQualityViewer.Click
        Dim fileName As String = "srpt" + Now.ToString("yyyyMMddHHmmss") + ".xlsx"
        Dim exp_objectApp As Microsoft.Office.Interop.Excel.ApplicationClass
        Dim exp_objectBook As Microsoft.Office.Interop.Excel.Workbook
        Dim exp_objectSheet As Microsoft.Office.Interop.Excel.Worksheet
        Dim exp_misvalue As Object = System.Reflection.Missing.Value
        Dim tmpRowIndex As Integer = 0
        Dim tmpColIndex As Integer = 0
        Dim tmpStrPath As String = ""
        Dim tmpRowY As Integer = 0
        Dim tmpBolExit As Boolean = True
        Dim tmpStrValue As String = ""
        Dim mensajeFolder As FolderBrowserDialog = New FolderBrowserDialog()
        Dim tmpRootFolder As System.Environment.SpecialFolder

        Try
            exp_objectApp = New Microsoft.Office.Interop.Excel.ApplicationClass
            exp_objectBook = exp_objectApp.Workbooks.Add(exp_misvalue)
            exp_objectSheet = exp_objectBook.Sheets(1)

            mensajeFolder.ShowNewFolderButton = True

            ' Cancelling the folder dialog closes the empty workbook without saving, quits the
            ' application and releases the COM objects before leaving.
            If mensajeFolder.ShowDialog() = DialogResult.OK Then
                tmpStrPath = mensajeFolder.SelectedPath
                tmpRootFolder = mensajeFolder.RootFolder

            Else
                exp_objectBook.Close(False)
                exp_objectApp.Quit()
                System.Runtime.InteropServices.Marshal.ReleaseComObject(exp_objectApp)
                System.Runtime.InteropServices.Marshal.ReleaseComObject(exp_objectBook)
                System.Runtime.InteropServices.Marshal.ReleaseComObject(exp_objectSheet)
                Exit Sub
            End If

            tmpColIndex = 0
            ' Rows are read up to the last row listed. An exception in the middle of a row ends
            ' the export at that point.
            Do While tmpBolExit And tmpRowY < dv(2).Count
                Try
                    tmpColIndex = 0

                    ' Columns 0 through 10 are read, eleven in all, and grid cell (row, column)
                    ' goes to sheet cell (row + 2, column + 1): grid row 0, column 3 lands in
                    ' sheet row 2, column 4, leaving sheet row 1 for headers.
                    Do While tmpColIndex <= 10
                        ' Empty cells are skipped, so the matching sheet cells stay blank.
                        If Not String.IsNullOrEmpty(dgrdSupervisions(tmpRowY, tmpColIndex)) Then

                            exp_objectSheet.Cells((tmpRowY + 2), (tmpColIndex + 1)) = dgrdSupervisions(tmpRowY, tmpColIndex)

                            ' Header text for sheet columns 1 to 10 comes from the first table
                            ' style's column styles 0 to 9 and is rewritten for each non-empty
                            ' cell.
                            For tmpHeaderColIndex As Integer = 1 To 10
                                exp_objectSheet.Cells(1, tmpHeaderColIndex) = dgrdSupervisions.TableStyles(0).GridColumnStyles(tmpHeaderColIndex - 1).HeaderText
                                exp_objectSheet.Cells((tmpRowY + 2), (tmpColIndex + 1)) = dgrdSupervisions(tmpRowY, tmpColIndex)

                            Next

                        Else


                        End If
                        tmpColIndex = tmpColIndex + 1
                    Loop

                Catch ex As Exception
                    ' Clearing the flag also stops the outer loop, so rows after the failing one
                    ' are not exported, but the rows already written are still saved.
                    tmpBolExit = False
                    Exit Do
                End Try
                tmpRowY = tmpRowY + 1
            Loop

            Try
                ' A save error is shown to the user, and the workbook is still closed and the
                ' application quit afterwards.
                exp_objectSheet.SaveAs(tmpStrPath + "\" + fileName)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical)
            End Try
            exp_objectBook.Close(False)
            exp_objectApp.Quit()

            ' Releasing the COM references after Quit lets the spreadsheet process end once the
            ' objects are freed.
            System.Runtime.InteropServices.Marshal.ReleaseComObject(exp_objectApp)
            System.Runtime.InteropServices.Marshal.ReleaseComObject(exp_objectBook)
            System.Runtime.InteropServices.Marshal.ReleaseComObject(exp_objectSheet)

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Copies the client phone into the dial box and reuses the dial button's handler; an empty
    ''' phone does nothing.
    ''' </summary>
    Private Sub lblClickDial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblClickDial.Click
        If txtPhoneClient.Text.Trim <> "" Then
            cmbNumberToDial.Text = txtPhoneClient.Text.Trim
            DialDirect_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' The two time pickers are enabled only while the date-time filter box is checked.
    ''' </summary>
    Private Sub chkusedatetimeQV_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkusedatetimeQV.CheckedChanged
        dtpInitTimeQV.Enabled = Me.chkusedatetimeQV.Checked
        dtpEndTimeQv.Enabled = Me.chkusedatetimeQV.Checked
    End Sub

    Private Sub cmbQueueRangeBy_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbQueueRangeBy.SelectedIndexChanged

    End Sub

#End Region


End Class
