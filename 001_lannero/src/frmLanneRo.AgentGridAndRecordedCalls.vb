' Keeps an agent-status grid and the predictive-dialer agent counts up to date, plays recorded
' calls, and filters recorded and queued call lists. RefreshCalculatedVariablesAndStatus reads
' agent rows either through an ODBC stored procedure or through a parameterised query on a file
' database. It adds or updates one grid row per extension and leaves the online and free-agent
' totals in form-level fields. The TimerRefreshUsers tick shares g_audioFile and
' g_audioPlayBackEnabled with the play, pause and stop buttons: a button starts or changes
' playback, and each tick moves ProgressBarWave. The same tick also paces the coaching check and
' the rotating product offers, and once a day it moves old LogEntry log files into a backup
' folder. The filter buttons load a fresh table for a date range and narrow it in memory through
' its DefaultView; the export and play code then reads the Pthflenm column of the bound call grid.
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.Math
Imports System.IO
Imports NAudio
Imports NAudio.Wave
Imports System.IO.Ports
Imports System.Configuration
Imports System.Net.Sockets
Imports AxVaxSipUserAgentOcxLib
Imports System.Web.Script.Serialization


Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared here with events; the log-backup step of the timer tick adds the recording path to
    ''' this list each time it runs.
    ''' </summary>
    Friend WithEvents ListBox2 As System.Windows.Forms.ListBox

    ''' <summary>
    ''' Stays Nothing until the first recording is played; the play, pause and stop buttons and the
    ''' timer tick all act on whatever object is held here.
    ''' </summary>
    Private g_audioFile As Microsoft.DirectX.AudioVideoPlayback.Audio 'used to play the audio




    ''' <summary>
    ''' Each refresh ReDims this to two zeroed elements, indexes 0 and 1, throwing away any earlier
    ''' contents.
    ''' </summary>
    Private vArrayTalkTimeBySeccionCalls() As Integer


    ''' <summary>
    ''' Reads the current agents, counts those online and those free, and mirrors every agent except
    ''' the logged-in one (varSalesmanId) into grdShoppingCar, keyed by extension in column 4. The
    ''' totals go to vOPnumTotalAgentOnLinePred and vcntTotalFreeAgentPredictive at the end, so
    ''' callers see the new counts only after the whole read finishes.
    ''' </summary>
    Sub RefreshCalculatedVariablesAndStatus()

        ' Raised for the length of the refresh and lowered at the end; the outer Try catches every
        ' error, so the lowering line is still reached when a read fails.
        vboolShowStatusCallStationRunning = True

        Dim vintRowLocationAux As Integer
        Dim vExisteId As Boolean = False

        Dim vintIndexInGrid As Integer
        vintIndexInGrid = 0

        Dim vintIndexPosInGridAux As Integer
        vintIndexPosInGridAux = 0

        Dim sqlQuery, sqlQueryAccess As String
        Dim strsqlcmd As String = ""

        Dim myCmd As OdbcDataReader
        Dim sqlCmd As OleDbDataReader

        Dim vStrStatus As String = ""


        Dim VstrEntityDateHente As String = ""

        ' Both counters start again from zero on each refresh; the second one counts free agents
        ' and also caps how many rows may touch the grid.
        vAuxCONtimePromDurPorCallSessPredCounter = 0

        vintAcdNumberofUservalidtologinCounter = 0


        ' A limit of zero is read as "not set" and becomes 16. Because the checks below use <=,
        ' the counter can reach 17. After the 17th free agent, no further row is added to or
        ' updated in the grid during this refresh.
        If m_gvintAcdNumberofUservalidtologin = 0 Then
            m_gvintAcdNumberofUservalidtologin = 16
        End If

        ReDim vArrayTalkTimeBySeccionCalls(1)


        Dim vStrSalesmanId As String = ""
        Dim vStrSalesmanName As String = ""
        Dim vStrCabinet As String = ""
        Dim vStrStausReport As String = ""
        Dim vStrHostName As String = ""
        Dim vStrUserExt As String = ""

        Dim vStrPhoneNumber As String = ""
        Dim vStrPhoneName As String = ""

        Dim vG As Boolean


        Dim vnumTotalOnLineAgents As Integer = 0


        Dim vlngNowTime As Date = Now


        Dim vstrGroupname As String = ""

        vnumTotalOnLineAgents = 0

        Dim vntcontUserForStastus As Integer = 0

        ' Text for the file-database path only: select every column where status is not 'Off
        ' line', the online flag is non-zero and the group equals the single ? parameter.
        sqlQuery = "*"

        strsqlcmd = " where sttus <> 'Off line' "
        strsqlcmd = strsqlcmd & " and Oln <> 0"
        strsqlcmd = strsqlcmd & " and GrpNm = ?"

        ' Trim drops the leading space of the where clause, giving "Select * from dtLmSttn70101
        ' where sttus <> 'Off line'  and Oln <> 0 and GrpNm = ?".
        sqlQueryAccess = "Select " & sqlQuery & " from dtLmSttn70101 " & strsqlcmd.Trim

        Try

            ' A value of 1 takes the ODBC stored-procedure path and any other value takes the
            ' OleDb path. strsqlcmd is reused below for the call text, which is why the where
            ' clause was copied into sqlQueryAccess first.
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                '
                ' Opendatabase using odbc to access an remote mysql database
                '
                strsqlcmd = "{call spGetSQLAgentsttsSttn70101ForAcdr3VWR2 }"

                ' The call passes no arguments, so unlike the file-database query no group is sent
                ' from here.
                Dim cmdsql As New OdbcCommand(strsqlcmd, sqlConncnConEvviTix)
                cmdsql.CommandType = CommandType.StoredProcedure

                Try


                    ' The shared connection is opened for this read and closed on both the success
                    ' and the error path below.
                    sqlConncnConEvviTix.Open()
                    '
                    ' Execute SQL Command Select, get data
                    ' 
                    myCmd = cmdsql.ExecuteReader


                    ' With no rows the loop is skipped, the grid is left as it was and both totals
                    ' are published as zero.
                    If myCmd.HasRows Then

                        '
                        ' Istantiate each row
                        ' 
                        Do While myCmd.Read

                            ' calculate number of users online
                            If Not String.IsNullOrEmpty(myCmd("oln").ToString.Trim()) AndAlso myCmd("oln") = True Then
                                vnumTotalOnLineAgents = vnumTotalOnLineAgents + 1
                            End If

                            ' DBNull.ToString gives "", so each IsNullOrEmpty check treats a null
                            ' column as empty. Every field is reset to "" in that case, so no
                            ' value carries over from the previous agent row.
                            If Not String.IsNullOrEmpty(myCmd("slsmn").ToString) Then
                                vStrSalesmanName = "" & myCmd("slsmn").ToString.Trim
                            Else
                                vStrSalesmanName = ""
                            End If

                            'Identificador del agente
                            If Not String.IsNullOrEmpty(myCmd("slsmid").ToString) Then
                                vStrSalesmanId = "" & myCmd("slsmid").ToString.Trim
                            Else
                                vStrSalesmanId = ""
                            End If

                            If Not String.IsNullOrEmpty(myCmd("ph").ToString) Then
                                vStrPhoneNumber = "" & myCmd("ph").ToString.Trim
                            Else
                                vStrPhoneNumber = ""
                            End If

                            If Not String.IsNullOrEmpty(myCmd("nm").ToString) Then
                                vStrPhoneName = "" & myCmd("nm").ToString.Trim
                            Else
                                vStrPhoneName = ""
                            End If

                            If Not String.IsNullOrEmpty(myCmd("hstnm").ToString) Then
                                vStrHostName = "" & myCmd("hstnm").ToString.Trim
                            Else
                                vStrHostName = ""
                            End If

                            ' A free agent is one whose status is "idle" in any case, whose online
                            ' flag converts to True, who has an extension, and who arrives while
                            ' the counter is still within the limit. The string-to-Boolean
                            ' conversion accepts "True"/"False" or a number text, where "0" is
                            ' false.
                            If Not String.IsNullOrEmpty(myCmd("sttus").ToString) AndAlso myCmd("sttus").ToString.Trim.ToLower = "idle" AndAlso Not String.IsNullOrEmpty(myCmd("oln").ToString) AndAlso CType(myCmd("oln").ToString, Boolean) AndAlso vintAcdNumberofUservalidtologinCounter <= m_gvintAcdNumberofUservalidtologin AndAlso Not String.IsNullOrEmpty(myCmd("usrExt").ToString) Then

                                ' Each free agent raises both the published free count and the cap
                                ' counter, so the free total is bounded at the limit plus one.
                                vntcontUserForStastus = vntcontUserForStastus + 1

                                vintAcdNumberofUservalidtologinCounter = vintAcdNumberofUservalidtologinCounter + 1


                            End If

                            If Not String.IsNullOrEmpty(myCmd("Cab").ToString) Then
                                vStrCabinet = "" & myCmd("Cab").ToString.Trim    ' cabinet
                            Else
                                vStrCabinet = ""
                            End If

                            If Not String.IsNullOrEmpty(myCmd("sttus").ToString) Then
                                vStrStausReport = "" & myCmd("sttus").ToString.Trim
                            Else
                                vStrStausReport = ""
                            End If

                            If Not String.IsNullOrEmpty(myCmd("usrExt").ToString) Then
                                vStrUserExt = "" & myCmd("usrExt").ToString.Trim
                            Else
                                vStrUserExt = ""
                            End If

                            If Not String.IsNullOrEmpty(myCmd("hstnm").ToString) Then
                                vStrHostName = "" & myCmd("hstnm").ToString.Trim
                            Else
                                vStrHostName = ""
                            End If


                            If Not String.IsNullOrEmpty(myCmd("IpAddr").ToString) Then
                                Dim vStrIpAddress As String = "" & myCmd("IpAddr").ToString.Trim
                            End If


                            ' Kept untrimmed here; the value is trimmed when it is written into
                            ' the grid row.
                            If Not String.IsNullOrEmpty(myCmd("GrpNm").ToString) Then
                                vstrGroupname = "" & myCmd("GrpNm").ToString  ' vstrGroupname
                            Else
                                vstrGroupname = ""
                            End If


                            ' Shown as day/month/year; a null date shows today's date instead. A
                            ' value CDate cannot convert throws into the Catch below, which closes
                            ' the connection and stops reading the remaining rows.
                            If Not String.IsNullOrEmpty(myCmd("dt").ToString) Then
                                Dim lvwitem As Date = CDate(myCmd("dt"))
                                VstrEntityDateHente = lvwitem.ToString("dd/MM/yyyy")
                            Else
                                Dim vlngcurrentdate As Date = Now
                                VstrEntityDateHente = vlngcurrentdate.ToString("dd/MM/yyyy")
                            End If

                            If Not String.IsNullOrEmpty(myCmd("sttus").ToString) Then
                                vStrStatus = "" & myCmd("sttus").ToString.Trim
                            Else
                                vStrStatus = ""
                            End If

                            If Not String.IsNullOrEmpty(myCmd("slsmn").ToString) Then
                                Dim vAux As String = "" & myCmd("slsmn").ToString.Trim
                            End If

                            If Not String.IsNullOrEmpty(myCmd("oln").ToString) Then
                                vG = CType(myCmd("oln"), Boolean)
                            End If


                            ' Rows of the agent using this form are not shown. Both conditions are
                            ' evaluated, and once the cap counter has passed the limit, later rows
                            ' neither add nor update grid rows.
                            If vintAcdNumberofUservalidtologinCounter <= m_gvintAcdNumberofUservalidtologin And vStrSalesmanId.Trim <> varSalesmanId.Trim Then

                                vExisteId = False
                                vintIndexInGrid = 0
                                vintRowLocationAux = -1
                                Try
                                    ' Linear search on column 4 (extension), trimmed and
                                    ' case-insensitive; the first match wins. If a cell throws
                                    ' while being read, the error is logged as 90168 and vExisteId
                                    ' stays False, so a new row is added.
                                    For vintIndexInGrid = 0 To Me.grdShoppingCar.RowCount - 1
                                        grdShoppingCar.Rows(vintIndexInGrid).Selected = True
                                        If grdShoppingCar.Rows(vintIndexInGrid).Cells(4).Value.ToString.ToUpper.Trim = vStrUserExt.ToUpper.Trim Then
                                            vExisteId = True
                                            vintRowLocationAux = vintIndexInGrid
                                            Exit For
                                        End If
                                    Next
                                Catch ex As Exception
                                    UpdateLog("Error 90168 " & ex.Message, CurDir().Trim() & "\Logfile.txt")
                                End Try


                                ' Used only to hold the status icon; the cell itself is never
                                ' placed in a row, and only its Value is copied into column 1.
                                Dim objcell As New DataGridViewImageCell

                                Try
                                    ' LCase makes "Busy" and "busy" match the same case. An empty
                                    ' or unknown status gets the same icon as "idle".
                                    Select Case LCase(vStrStatus)
                                        Case "idle"
                                            objcell.Value = My.Resources.ResourceManager.GetObject("User")
                                        Case "busy"
                                            objcell.Value = My.Resources.ResourceManager.GetObject("Receptionist")
                                        Case "wrap-up"
                                            objcell.Value = My.Resources.ResourceManager.GetObject("Appointment")
                                        Case "break"
                                            objcell.Value = My.Resources.ResourceManager.GetObject("Time management")
                                        Case "offline queue"
                                            objcell.Value = My.Resources.ResourceManager.GetObject("User logout")
                                        Case Else
                                            objcell.Value = My.Resources.ResourceManager.GetObject("User")
                                    End Select
                                Catch ex As Exception

                                End Try
                                Try
                                    ' A new extension gets a full row; an extension already listed
                                    ' only has its status text (column 2) and icon (column 1)
                                    ' refreshed, and its other columns keep the values from when
                                    ' it was added.
                                    If Not vExisteId Then

                                        Dim row As System.Windows.Forms.DataGridViewRow = New System.Windows.Forms.DataGridViewRow

                                        ' With a phone number, column 3 shows number and name in
                                        ' brackets. For example, ph "200" and nm "Desk" give "(200
                                        ' Desk)"; with no number, column 3 is left blank.
                                        If vStrPhoneNumber.Trim <> "" Then
                                            row.CreateCells(Me.grdShoppingCar, vStrSalesmanName.Trim, "", vStrStausReport.Trim, "(" & vStrPhoneNumber.Trim & " " & vStrPhoneName.Trim & ")", vStrUserExt.Trim, vstrGroupname.Trim, VstrEntityDateHente.Trim, vStrSalesmanId.Trim, vStrHostName.Trim, vStrCabinet.Trim, "", vStrPhoneNumber.Trim, vStrPhoneName.Trim, "")
                                        Else
                                            row.CreateCells(Me.grdShoppingCar, vStrSalesmanName.Trim, "", vStrStausReport.Trim, "", vStrUserExt.Trim, vstrGroupname.Trim, VstrEntityDateHente.Trim, vStrSalesmanId.Trim, vStrHostName.Trim, vStrCabinet.Trim, "", "", "", "")
                                        End If
                                        ' Rows.Add returns the index of the added row, which is
                                        ' then used to place the icon in column 1.
                                        vintIndexPosInGridAux = Me.grdShoppingCar.Rows.Add(row)
                                        Me.grdShoppingCar.Rows(vintIndexPosInGridAux).Cells(1).Value = objcell.Value

                                    Else

                                        Me.grdShoppingCar.Rows(vintRowLocationAux).Cells(2).Value = vStrStausReport.Trim
                                        Me.grdShoppingCar.Rows(vintRowLocationAux).Cells(1).Value = objcell.Value

                                    End If
                                    ' The grid is redrawn once per agent row handled, not once per
                                    ' refresh.
                                    grdShoppingCar.Refresh()
                                Catch ex As Exception
                                    Call WriteLogFilesACD("logAcd.log", "Error 1002002, Setting activation key. Please Contact your system manager." & Err.Description)

                                End Try

                            End If

                        Loop

                    End If

                    ' Closed on the normal path here; the Catch closes it as well when the read
                    ' fails part-way.
                    sqlConncnConEvviTix.Close()

                Catch ex As Exception
                    sqlConncnConEvviTix.Close()
                    Call WriteLogFilesACD("logAcd.log", "Error 1001003, Reading agent status. Please Contact your system manager." & ex.Message.ToString)
                End Try
            Else
                '
                ' Open database from access database
                ' 
                Try


                    ' A new connection is built on every refresh. If building it fails, the
                    ' previous object in OledbConnEvviTix1 is used below.
                    OledbConnEvviTix1 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                Catch ex As Exception
                    Call WriteLogFilesACD("logAcd.log", "Error 1001002, Setting activation key. Please Contact your system manager." & Err.Description)
                End Try


                ' OleDb binds ? parameters by position, so the name given to AddWithValue is only
                ' a label and the single value fills the GrpNm condition.
                Dim cmdsql As New OleDbCommand(sqlQueryAccess, OledbConnEvviTix1)
                cmdsql.CommandType = CommandType.Text
                ' The group chosen for the dialer, trimmed, so only agents of that group are read
                ' on this path.
                cmdsql.Parameters.AddWithValue("GrpNm", varDialerAcdGroupSelected.Trim)

                Try
                    ' This branch reads the same columns and applies the same per-row rules as the
                    ' ODBC branch above.
                    OledbConnEvviTix1.Open()

                    '
                    ' Execute SQL Command Select
                    ' 
                    sqlCmd = cmdsql.ExecuteReader


                    If sqlCmd.HasRows Then

                        '
                        ' Istantiate each row
                        ' 
                        Do While sqlCmd.Read

                            ' calculate number of users online
                            If Not String.IsNullOrEmpty(sqlCmd("oln").ToString.Trim()) AndAlso sqlCmd("oln") = True Then
                                vnumTotalOnLineAgents = vnumTotalOnLineAgents + 1
                            End If

                            If Not String.IsNullOrEmpty(sqlCmd("slsmn").ToString) Then
                                vStrSalesmanName = "" & sqlCmd("slsmn").ToString.Trim
                            Else
                                vStrSalesmanName = ""
                            End If

                            'Identificador del agente
                            If Not String.IsNullOrEmpty(sqlCmd("slsmid").ToString) Then
                                vStrSalesmanId = "" & sqlCmd("slsmid").ToString.Trim
                            Else
                                vStrSalesmanId = ""
                            End If

                            If Not String.IsNullOrEmpty(sqlCmd("ph").ToString) Then
                                vStrPhoneNumber = "" & sqlCmd("ph").ToString.Trim
                            Else
                                vStrPhoneNumber = ""
                            End If

                            If Not String.IsNullOrEmpty(sqlCmd("nm").ToString) Then
                                vStrPhoneName = "" & sqlCmd("nm").ToString.Trim
                            Else
                                vStrPhoneName = ""
                            End If

                            If Not String.IsNullOrEmpty(sqlCmd("hstnm").ToString) Then
                                vStrHostName = "" & sqlCmd("hstnm").ToString.Trim
                            Else
                                vStrHostName = ""
                            End If

                            ' Same free-agent rule as on the ODBC path: idle in any case, online,
                            ' has an extension, and within the limit.
                            If Not String.IsNullOrEmpty(sqlCmd("sttus").ToString) AndAlso sqlCmd("sttus").ToString.Trim.ToLower = "idle" AndAlso Not String.IsNullOrEmpty(sqlCmd("oln").ToString) AndAlso CType(sqlCmd("oln").ToString, Boolean) AndAlso vintAcdNumberofUservalidtologinCounter <= m_gvintAcdNumberofUservalidtologin AndAlso Not String.IsNullOrEmpty(sqlCmd("usrExt").ToString) Then

                                vntcontUserForStastus = vntcontUserForStastus + 1

                                vintAcdNumberofUservalidtologinCounter = vintAcdNumberofUservalidtologinCounter + 1


                            End If

                            If Not String.IsNullOrEmpty(sqlCmd("Cab").ToString) Then
                                vStrCabinet = "" & sqlCmd("Cab").ToString.Trim    ' cabinet
                            Else
                                vStrCabinet = ""
                            End If

                            If Not String.IsNullOrEmpty(sqlCmd("sttus").ToString) Then
                                vStrStausReport = "" & sqlCmd("sttus").ToString.Trim
                            Else
                                vStrStausReport = ""
                            End If

                            If Not String.IsNullOrEmpty(sqlCmd("usrExt").ToString) Then
                                vStrUserExt = "" & sqlCmd("usrExt").ToString.Trim
                            Else
                                vStrUserExt = ""
                            End If

                            If Not String.IsNullOrEmpty(sqlCmd("hstnm").ToString) Then
                                vStrHostName = "" & sqlCmd("hstnm").ToString.Trim
                            Else
                                vStrHostName = ""
                            End If


                            If Not String.IsNullOrEmpty(sqlCmd("IpAddr").ToString) Then
                                Dim vStrIpAddress As String = "" & sqlCmd("IpAddr").ToString.Trim
                            End If


                            If Not String.IsNullOrEmpty(sqlCmd("GrpNm").ToString) Then
                                vstrGroupname = "" & sqlCmd("GrpNm").ToString  ' vstrGroupname
                            Else
                                vstrGroupname = ""
                            End If


                            If Not String.IsNullOrEmpty(sqlCmd("dt").ToString) Then
                                Dim lvwitem As Date = CDate(sqlCmd("dt"))
                                VstrEntityDateHente = lvwitem.ToString("dd/MM/yyyy")
                            Else
                                Dim vlngcurrentdate As Date = Now
                                VstrEntityDateHente = vlngcurrentdate.ToString("dd/MM/yyyy")
                            End If

                            If Not String.IsNullOrEmpty(sqlCmd("sttus").ToString) Then
                                vStrStatus = "" & sqlCmd("sttus").ToString.Trim
                            Else
                                vStrStatus = ""
                            End If

                            If Not String.IsNullOrEmpty(sqlCmd("slsmn").ToString) Then
                                Dim vAux As String = "" & sqlCmd("slsmn").ToString.Trim
                            End If

                            If Not String.IsNullOrEmpty(sqlCmd("oln").ToString) Then
                                vG = CType(sqlCmd("oln"), Boolean)
                            End If


                            ' Same rule as the ODBC path: the logged-in agent is skipped, and
                            ' nothing reaches the grid past the cap.
                            If vintAcdNumberofUservalidtologinCounter <= m_gvintAcdNumberofUservalidtologin And vStrSalesmanId.Trim <> varSalesmanId.Trim Then

                                vExisteId = False
                                vintIndexInGrid = 0
                                vintRowLocationAux = -1
                                Try
                                    For vintIndexInGrid = 0 To Me.grdShoppingCar.RowCount - 1
                                        grdShoppingCar.Rows(vintIndexInGrid).Selected = True
                                        If grdShoppingCar.Rows(vintIndexInGrid).Cells(4).Value.ToString.ToUpper.Trim = vStrUserExt.ToUpper.Trim Then
                                            vExisteId = True
                                            vintRowLocationAux = vintIndexInGrid
                                            Exit For
                                        End If
                                    Next
                                Catch ex As Exception
                                    UpdateLog("Error 90168 " & ex.Message, CurDir().Trim() & "\Logfile.txt")
                                End Try


                                Dim objcell As New DataGridViewImageCell

                                Try
                                    Select Case LCase(vStrStatus)
                                        Case "idle"
                                            objcell.Value = My.Resources.ResourceManager.GetObject("User")
                                        Case "busy"
                                            objcell.Value = My.Resources.ResourceManager.GetObject("Receptionist")
                                        Case "wrap-up"
                                            objcell.Value = My.Resources.ResourceManager.GetObject("Appointment")
                                        Case "break"
                                            objcell.Value = My.Resources.ResourceManager.GetObject("Time management")
                                        Case "offline queue"
                                            objcell.Value = My.Resources.ResourceManager.GetObject("User logout")
                                        Case Else
                                            objcell.Value = My.Resources.ResourceManager.GetObject("User")
                                    End Select
                                Catch ex As Exception

                                End Try
                                Try
                                    If Not vExisteId Then

                                        Dim row As System.Windows.Forms.DataGridViewRow = New System.Windows.Forms.DataGridViewRow

                                        If vStrPhoneNumber.Trim <> "" Then
                                            ' Rows built on this path fill only the first seven
                                            ' columns, name through date; later columns keep the
                                            ' grid's defaults.
                                            row.CreateCells(Me.grdShoppingCar, vStrSalesmanName.Trim, "", vStrStausReport.Trim, "(" & vStrPhoneNumber.Trim & " " & vStrPhoneName.Trim & ")", vStrUserExt.Trim, vstrGroupname.Trim, VstrEntityDateHente.Trim)
                                        Else
                                            row.CreateCells(Me.grdShoppingCar, vStrSalesmanName.Trim, "", vStrStausReport.Trim, "", vStrUserExt.Trim, vstrGroupname.Trim, VstrEntityDateHente.Trim)
                                        End If
                                        vintIndexPosInGridAux = Me.grdShoppingCar.Rows.Add(row)
                                        Me.grdShoppingCar.Rows(vintIndexPosInGridAux).Cells(1).Value = objcell.Value

                                    Else

                                        ' An existing extension only has its status text and icon
                                        ' refreshed, as on the ODBC path.
                                        Me.grdShoppingCar.Rows(vintRowLocationAux).Cells(2).Value = vStrStausReport.Trim
                                        Me.grdShoppingCar.Rows(vintRowLocationAux).Cells(1).Value = objcell.Value

                                    End If
                                    grdShoppingCar.Refresh()
                                Catch ex As Exception
                                    Call WriteLogFilesACD("logAcd.log", "Error 1002002, Setting activation key. Please Contact your system manager." & Err.Description)

                                End Try

                            End If

                        Loop

                    End If
                    ' Closed after the last row; the Catch below closes it when the read fails.
                    OledbConnEvviTix1.Close()

                Catch ex As Exception
                    OledbConnEvviTix1.Close()
                    Call WriteLogFilesACD("logAcd.log", "Error 1001004, Setting activation key. Please Contact your system manager." & ex.Message.ToString)
                    ' Only the file-database path shows a message box on failure; the ODBC path
                    ' logs the error and closes its connection.
                    MsgBox("Error, " & Err.Description)
                End Try

            End If

        Catch ex As Exception
            ' Catches whatever the inner handlers do not, such as building the OleDb command, so
            ' the refresh never throws to its caller.
            Call WriteLogFilesACD("logAcd.log", "Error 1001005, Setting activation key. Please Contact your system manager." & ex.Message.ToString)
        End Try

        ' Published after either branch. If a read failed part-way, the counts cover only the rows
        ' read before the error.
        vOPnumTotalAgentOnLinePred = vnumTotalOnLineAgents
        vcntTotalFreeAgentPredictive = vntcontUserForStastus

        vboolShowStatusCallStationRunning = False
    End Sub

    ''' <summary>
    ''' Runs three independent Try blocks, so a failure in one part does not stop the others:
    ''' playback progress, the coaching-check countdown, and the offer rotation with the log backup.
    ''' </summary>
    Private Sub TimerRefreshUsers_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerRefreshUsers.Tick

        Try
            ' Playback is followed only after a play click has set the flag. Any error from the
            ' audio object clears the flag, which stops this monitoring until the next play.
            If g_audioPlayBackEnabled Then
                Try
                    ' Exact equality of position and duration marks the end of the file; the file
                    ' is then stopped and the bar hidden.
                    If g_audioFile.CurrentPosition = g_audioFile.Duration Then
                        Try
                            g_audioFile.Stop()
                        Catch ex As Exception
                            g_audioPlayBackEnabled = False

                        End Try
                        ProgressBarWave.Visible = False
                    End If
                Catch ex As Exception
                    g_audioPlayBackEnabled = False
                End Try
                Try

                    If g_audioFile.Playing = True Then
                        ProgressBarWave.Visible = True
                        Try
                            ' Duration and position are in seconds as doubles and CInt rounds
                            ' them, so 12.6 s becomes 13. Maximum is set before Value so that
                            ' Value stays within range; an out-of-range value throws and turns
                            ' monitoring off.
                            ProgressBarWave.Maximum = CInt(g_audioFile.Duration)
                            ProgressBarWave.Value = CInt(g_audioFile.CurrentPosition) 'values assigned to Ints, need to convert them from float to int
                        Catch ex As Exception
                            g_audioPlayBackEnabled = False
                        End Try

                    Else
                        Try
                            ' A file stopped by the stop button, or at the end of the file, keeps
                            ' the bar hidden on later ticks.
                            If g_audioFile.Stopped Then
                                ProgressBarWave.Visible = False
                            End If
                        Catch ex As Exception
                            g_audioPlayBackEnabled = False
                        End Try
                    End If
                Catch ex As Exception
                    g_audioPlayBackEnabled = False
                End Try

            End If
        Catch ex As Exception

        End Try

        Try

            ' Counted in ticks while the coaching flag is False; the counter freezes while the
            ' flag is set. With a threshold of 30, the 31st tick calls CheckIfAgenthasCoaching and
            ' starts the count again from 0.
            If vboolCheckifAgenthascoacing = False Then

                m_vlongCounterForStatusShow = m_vlongCounterForStatusShow + 1
                If m_vlongCounterForStatusShow > m_vlongTimeInSecondsForStatusShow Then

                    m_vlongCounterForStatusShow = 0
                    CheckIfAgenthasCoaching()


                End If

            End If


        Catch ex As Exception
        End Try

        Try
            ' Every vintTimerCountShowOffers ticks the next offer is shown. The index is raised
            ' before showing and wraps at the count, so a count of 3 cycles 1, 2, 0, 1.
            vintTimerCounterShowOffers = vintTimerCounterShowOffers + 1
            If vintTimerCounterShowOffers >= vintTimerCountShowOffers Then
                vintTimerCounterShowOffers = 0
                vintNextOffersProductToShowIndex = vintNextOffersProductToShowIndex + 1
                If vintNextOffersProductToShowIndex >= vintNextOffersProductToShowCount Then
                    vintNextOffersProductToShowIndex = 0
                End If
                ShowProductOffersImage(vintNextOffersProductToShowIndex)
            End If
            ' Ticks toward the log backup are counted all day, so the counter is usually already
            ' past the threshold when the set hour arrives.
            gvlngMsgLogEntryFileDeleteCount = gvlngMsgLogEntryFileDeleteCount + 1

            If m_vboolPolicyEnabledBackupLogFileOnServer Then
                Dim vlngNowTime As Date = Now
                ' Runs only during the configured hour and only after enough ticks. Resetting the
                ' counter spaces runs within that hour by at least
                ' m_vintPolicyBackupLogFileTimerCount ticks.
                If vlngNowTime.Hour = m_vintPolicyBackupLogFileTimeExactInHour AndAlso gvlngMsgLogEntryFileDeleteCount >= m_vintPolicyBackupLogFileTimerCount Then

                    gvlngMsgLogEntryFileDeleteCount = 0
                    ListBox2.Items.Add(vStrPathToRecordCall)
                    Dim VstrSipDir As String = vStrPathToRecordCall.Trim
                    Try


                        Dim vbolError As Boolean = False
                        ' The destination is EntryBackup under the recording path, or under the
                        ' current directory when that path is blank.
                        If VstrSipDir.Trim = "" Then
                            VstrSipDir = Directory.GetCurrentDirectory & "\" & "EntryBackup"
                        Else
                            VstrSipDir = VstrSipDir & "\" & "EntryBackup"
                        End If
                        If Not System.IO.Directory.Exists(VstrSipDir) Then
                            Try
                                System.IO.Directory.CreateDirectory(VstrSipDir)

                            Catch ex As Exception
                                vbolError = True
                            End Try
                            ' If the preferred folder cannot be created, the current directory's
                            ' EntryBackup is tried. If that also fails, vbolError stays True and
                            ' no file is moved.
                            If vbolError = True Then
                                VstrSipDir = Directory.GetCurrentDirectory & "\" & "EntryBackup"
                                Try
                                    System.IO.Directory.CreateDirectory(VstrSipDir)
                                    vbolError = False

                                Catch ex As Exception
                                    vbolError = True
                                End Try
                            End If
                        End If
                        Dim extMsgFiles As String = "LogEntry*.log"

                        ' Source files are LogEntry*.log in the top level of the current
                        ' directory. The log file currently in use, gvstrTextMsgLogEntryFileName,
                        ' is skipped by a case-insensitive name match.
                        Dim dirInfo As New DirectoryInfo(Directory.GetCurrentDirectory)
                        Dim files() As FileInfo = dirInfo.GetFiles(extMsgFiles, SearchOption.TopDirectoryOnly)
                        Dim file As FileInfo

                        For Each file In files

                            If file.Name.ToString.Trim.ToLower <> gvstrTextMsgLogEntryFileName.Trim.ToLower Then
                                If vbolError = False Then
                                    ' MoveTo throws when a file of that name is already in the
                                    ' backup folder; the surrounding Catch then ends this run,
                                    ' leaving the remaining files for a later run.
                                    file.MoveTo(VstrSipDir & "\" & file.Name)
                                End If
                            End If

                        Next

                    Catch ex As Exception

                    End Try

                End If

            End If
        Catch ex As Exception

        End Try
    End Sub

#Region "Recorded calls and queue activities"

    ''' <summary>
    ''' Lists in the Recorded Calls tab the calls recorded (dtLmCRcd70110) on the dates chosen (from
    ''' and to the times chosen when chkusedatetime is ticked), of the agent chosen ("ALL" for
    ''' every one).
    ''' </summary>
    Private Sub cmdFilterCalls_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFilterCalls.Click
        ' Without times, the end date gets one day added and the bound is exclusive, so the 3rd to
        ' the 5th covers the 3rd 00:00 up to the 6th 00:00. With times, the exact times chosen are
        ' used, and the end time itself is excluded.
        Dim vdteIni As Date = dtpInitDate.Value.Date
        Dim vdteFin As Date = dtpEndDate.Value.Date.AddDays(1)
        If chkusedatetime.Checked Then
            vdteIni = dtpInitDate.Value.Date.Add(dtpInitTime.Value.TimeOfDay)
            vdteFin = dtpEndDate.Value.Date.Add(dtpEndTime.Value.TimeOfDay)
        End If
        ' Both the stored-procedure call and the plain SQL are passed, each with the same two date
        ' bounds as its two parameters.
        Dim vdtCalls As DataTable = FindDataRowsSpOledb(Nothing, "{call spGetSQLTable70110CllRcdByDate (?,?)}", "select * from dtLmCRcd70110 where tmini >= ? and tmini < ? order by tmini", vdteIni, vdteFin)
        ' The agent filter is applied in memory on the DefaultView. It is skipped when the box is
        ' blank, says "ALL" in any case, or the table has no slsmid column. Each click loads a
        ' fresh table, so choosing ALL needs no reset of an earlier filter.
        If cmbUserIDFilter.Text.Trim <> "" And cmbUserIDFilter.Text.Trim.ToUpper <> "ALL" And vdtCalls.Columns.Contains("slsmid") Then
            ' Single quotes are doubled for RowFilter syntax, so O'Neil becomes 'O''Neil'.
            vdtCalls.DefaultView.RowFilter = "slsmid = '" & cmbUserIDFilter.Text.Trim.Replace("'", "''") & "'"
        End If
        dgrdCallList.DataSource = vdtCalls.DefaultView
        ' The count is taken from the filtered view, so it matches the rows the grid shows.
        tstlblTotalCalls.Text = vdtCalls.DefaultView.Count.ToString
    End Sub

    ''' <summary>
    ''' Lists in the Queue Activities tab the queued calls (dtLmCRQu70112) on the dates chosen, of
    ''' the agent, queue and disposition chosen ("ALL" for every one).
    ''' </summary>
    Private Sub cmdFilterCallsQ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFilterCallsQ.Click
        ' Same date-range rule as the recorded-call filter: whole days with the end day included,
        ' or exact times when the box is ticked.
        Dim vdteIni As Date = dtpInitDateQ.Value.Date
        Dim vdteFin As Date = dtpEndDateQ.Value.Date.AddDays(1)
        Dim vstrFilter As String = ""
        If chkusedatetimeQ.Checked Then
            vdteIni = dtpInitDateQ.Value.Date.Add(dtpInitTimeQ.Value.TimeOfDay)
            vdteFin = dtpEndDateQ.Value.Date.Add(dtpEndTimeQ.Value.TimeOfDay)
        End If
        Dim vdtCalls As DataTable = FindDataRowsSpOledb(Nothing, "{call spGetSQLTable70112CllQueueByDate (?,?)}", "select * from dtLmCRQu70112 where InctmIni >= ? and InctmIni < ? order by InctmIni", vdteIni, vdteFin)
        ' Each pair is a column name and the text of its combo box. Pairs that are blank, say
        ' "ALL", or name a missing column are skipped, and the rest are joined with "and". For
        ' example, agent 7 and queue Sales give "slsmId = '7' and Grp = 'Sales'".
        For Each vpair As String() In New String()() {New String() {"slsmId", cmbUserIDFilterQ.Text}, New String() {"Grp", cmbQueueList.Text}, New String() {"sttus", cmbDispositionQ.Text}}
            If vpair(1).Trim <> "" And vpair(1).Trim.ToUpper <> "ALL" And vdtCalls.Columns.Contains(vpair(0)) Then
                If vstrFilter <> "" Then vstrFilter = vstrFilter & " and "
                vstrFilter = vstrFilter & vpair(0) & " = '" & vpair(1).Trim.Replace("'", "''") & "'"
            End If
        Next
        ' An empty filter string shows every row of the date range.
        vdtCalls.DefaultView.RowFilter = vstrFilter
        dgrdQueueCalls.DataSource = vdtCalls.DefaultView
    End Sub

    ''' <summary>
    ''' The recording file (Pthflenm) of the row selected in the call list, "" when there is none.
    ''' </summary>
    Private Function SelectedRecordingFile() As String
        ' Returns "" when no row is current or the grid has no Pthflenm column; a DBNull path also
        ' comes back as "" through ToString.
        If dgrdCallList.CurrentRow Is Nothing OrElse Not dgrdCallList.Columns.Contains("Pthflenm") Then Return ""
        Return dgrdCallList.CurrentRow.Cells("Pthflenm").Value.ToString.Trim
    End Function

    ''' <summary>
    ''' Plays the recording of the selected call (a paused one goes on); TimerRefreshUsers follows
    ''' it on ProgressBarWave.
    ''' </summary>
    Private Sub tstbtnPlayWave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstbtnPlayWave.Click
        Try
            ' A paused file resumes where it stopped, whatever row is now selected; any other
            ' state loads the selected recording afresh.
            If Not g_audioFile Is Nothing AndAlso g_audioFile.Paused Then
                g_audioFile.Play()
                Exit Sub
            End If
            Dim vstrFile As String = SelectedRecordingFile()
            If vstrFile = "" Or Not File.Exists(vstrFile) Then
                lblDisplayInfo.Text = "Recording not found"
                Exit Sub
            End If
            ' The previous recording is stopped before its object is replaced, so two files are
            ' never left playing at once.
            If Not g_audioFile Is Nothing Then g_audioFile.Stop()
            g_audioFile = New Microsoft.DirectX.AudioVideoPlayback.Audio(vstrFile)
            g_audioFile.Play()
            ' Set after Play so that the timer tick starts moving ProgressBarWave from the next
            ' tick on.
            g_audioPlayBackEnabled = True
        Catch ex As Exception
            UpdateLog("Error 3901003 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    Private Sub tstbtnPauseWave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstbtnPauseWave.Click
        ' The playback flag stays set, so the next play click takes the resume branch and the bar
        ' keeps its position.
        If Not g_audioFile Is Nothing Then g_audioFile.Pause()
    End Sub

    Private Sub tstbtnStopWave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstbtnStopWave.Click
        ' The flag is left set; later ticks see a stopped file and keep the bar hidden.
        If Not g_audioFile Is Nothing Then g_audioFile.Stop()
        ProgressBarWave.Visible = False
    End Sub

    ''' <summary>
    ''' Copies recordings into a folder the user picks: the selected call's, or those of every
    ''' listed call. A file already in the folder is left as it is.
    ''' </summary>
    Private Sub ExportRecordings(ByVal pAll As Boolean)
        Dim vfldrDialog As New FolderBrowserDialog
        Dim vlstFiles As New List(Of String)
        vfldrDialog.ShowNewFolderButton = True
        ' Cancelling the folder dialog copies nothing.
        If vfldrDialog.ShowDialog <> DialogResult.OK Then Exit Sub
        If pAll Then
            ' Every row of the grid is taken, which for a filtered view means only the calls
            ' currently listed; the placeholder row for new entries is skipped.
            For Each vrowCall As DataGridViewRow In dgrdCallList.Rows
                If Not vrowCall.IsNewRow AndAlso dgrdCallList.Columns.Contains("Pthflenm") Then vlstFiles.Add(vrowCall.Cells("Pthflenm").Value.ToString.Trim)
            Next
        Else
            vlstFiles.Add(SelectedRecordingFile())
        End If
        For Each vstrFile As String In vlstFiles
            Try
                If vstrFile <> "" AndAlso File.Exists(vstrFile) Then
                    ' File.Copy does not overwrite, so a name already in the folder raises an
                    ' IOException that is caught and the file skipped. Two recordings with the
                    ' same file name from different folders therefore export only the first one.
                    File.Copy(vstrFile, Path.Combine(vfldrDialog.SelectedPath, Path.GetFileName(vstrFile)))
                End If
            Catch ex As IOException
            End Try
        Next
    End Sub

    Private Sub tstBtnExportSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstBtnExportSel.Click
        ' Exports the recording of the current row only.
        ExportRecordings(False)
    End Sub

    Private Sub tstBtnExportAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstBtnExportAll.Click
        ' Exports the recordings of every row now listed in the call grid.
        ExportRecordings(True)
    End Sub

#End Region

End Class
