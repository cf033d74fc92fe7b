' Logs an agent out of and into phone queues by dialing stored code strings over SIP, and stores a
' per-agent, per-day value in a database. The logout and login routines walk their string arrays
' and pass each non-blank entry to DialDirectSend, which turns it into a SIP URI at the configured
' proxy and connects it on a free line through vsuao. Logout brackets its dialing with two
' SpeakerMuteRemote calls; login follows each code with the agent ID and PIN when those are
' enabled. UpdateAgentBreakTimeValue writes apiValue through an ODBC stored procedure or an OLE DB
' update, depending on the configured database type. Each routine catches its own errors and
' appends a numbered message to Logfile.txt in the current directory.
Imports System
Imports System.Threading
Imports System.Text
Imports System.Text.RegularExpressions ' *** For regular expressions

Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Code strings dialed in order by fLogginQueueOff, one SIP call per non-blank entry.
    ''' </summary>
    Dim m_lvstrAsteriskQueueOffString() As String

    ''' <summary>
    ''' Code strings dialed in order by fLogginQueueOn, each one optionally followed by the agent ID
    ''' and PIN.
    ''' </summary>
    Dim m_lvstrAsteriskQueueOnString() As String

    Private Sub fLogginQueueOff()
        Dim lvintAgentQueueRowCount As Integer
        Try
            ' UBound gives -1 for an empty array, so an empty list returns before the speaker is
            ' touched.
            lvintAgentQueueRowCount = UBound(m_lvstrAsteriskQueueOffString)
            If (lvintAgentQueueRowCount < 0) Then
                Exit Sub
            End If
            ' Sets CheckSpkMute to the opposite of chkMuteSpk, then passes chkMuteSpk's state to
            ' vsuao; the same call runs again after the loop.
            Call SpeakerMuteRemote()
            ' The loop runs to UBound minus one, so with three entries (UBound 2) only indices 0
            ' and 1 are dialed. The 2-second pause after each send spaces out the calls.
            For idxi = 0 To (UBound(m_lvstrAsteriskQueueOffString) - 1)
                m_vstrAsteriskQueueOffString = m_lvstrAsteriskQueueOffString(idxi)
                If Trim(m_vstrAsteriskQueueOffString) <> "" Then
                    Call DialDirectSend(m_vstrAsteriskQueueOffString)
                    Thread.Sleep(2000) 'Wait for 2 seconds
                End If
            Next
            Call SpeakerMuteRemote()
            Thread.Sleep(1500) 'Wait for 1.5 seconds'
        Catch ex As Exception
            UpdateLog("Error 320109 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub
    Private Sub fLogginQueueOn()
        Dim AsteriskStringReady As Boolean
        Dim lvintAgentQueueRowCount As Integer
        Try

            lvintAgentQueueRowCount = UBound(m_lvstrAsteriskQueueOnString)
            If (lvintAgentQueueRowCount < 0) Then
                Exit Sub
            End If
            ' Same bounds as logout: the entry at the upper bound is not dialed.
            For idxi = 0 To (UBound(m_lvstrAsteriskQueueOnString) - 1)
                m_vstrAsteriskQueueOnString = m_lvstrAsteriskQueueOnString(idxi)
                If Trim(m_vstrAsteriskQueueOnString) <> "" Then
                    Call DialDirectSend(m_vstrAsteriskQueueOnString)
                    AsteriskStringReady = True

                Else
                    AsteriskStringReady = False
                End If


                ' The ID and PIN are sent only after a non-blank code was dialed, each 200 ms
                ' after the previous send and only when its enable flag is 1.
                If AsteriskStringReady Then
                    'Insert agent id
                    If vintAgentEnabledQueueLoginAgenIDKey = 1 Then
                        'The number must be sent after the asterisk string'
                        If Trim(vstrAgentQueueLoginAgenIDKey) <> "" Then
                            Thread.Sleep(200) 'Wait for 200 mili-seconds'
                            Call DialDirectSend(vstrAgentQueueLoginAgenIDKey)
                        End If
                    End If
                    'Insert agent pin'
                    If vintAgentEnabledQueueLoginAgenPinNo = 1 Then
                        'The number must be sent after the asterisk string'
                        If Trim(vstrAgentQueueLoginAgenPinNo) <> "" Then
                            Thread.Sleep(200) 'Wait for 200 mili-seconds'
                            Call DialDirectSend(vstrAgentQueueLoginAgenPinNo)
                        End If
                    End If

                End If

            Next
        Catch ex As Exception
            UpdateLog("Error 320110 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub
    Public Sub DialDirectSend(ByVal ddsStringDial As String)

        ' Resets the logoff timer counter on every call, even when the string is empty and nothing
        ' is dialed.
        varTimeCountForLogoffTimer = 0

        If ddsStringDial <> "" Then


            Dim dialString As String
            Try
                dialString = ddsStringDial.Trim()
                ' The flag is set before the trimmed-empty check, so a whitespace-only string sets
                ' it without placing a call.
                m_vboolExcecutePropietaryAsteriskCommand = True
                If dialString = "" Then
                    Exit Sub
                End If
                ' For the code *45, this builds "sip:*45@" followed by the proxy server value.
                Dim remote = CType("sip:" & dialString & "@" & vstrVoIpSIPProxyServer, Object)
                ' FindLine returns -1 when no line is free; any other value is stored as the
                ' outbound line in use.
                LineNo = FindLine()

                ' not found'
                If LineNo = -1 Then
                    MsgBox("No line is free")
                Else
                    vintLineInUseOutBound = LineNo
                    ' Device indices are shifted down by one, so the first entry in each audio
                    ' list is passed as -1. A False result from Connect leads to no further
                    ' action.
                    If vsuao.Connect(LineNo, remote, ListAudioIn.SelectedIndex - 1, ListAudioOut.SelectedIndex - 1) = False Then
                    End If
                End If
            Catch ex As Exception
                UpdateLog("Error 320112 " & ex.Message, CurDir.Trim & "\Logfile.txt")
            End Try
        End If
    End Sub
    Public Sub SpeakerMuteRemote()
        Try
            CheckSpkMute.Checked = Not (chkMuteSpk.Checked)
            vsuao.MuteSpk(chkMuteSpk.Checked)
        Catch ex As Exception
            UpdateLog("Error 320113 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try

    End Sub
    ''' <summary>
    ''' Stores apiValue against the agent ID and today's date in column tmlft of dtAgTmBk25120.
    ''' </summary>
    Public Sub UpdateAgentBreakTimeValue(ByVal apiAgentId As String, ByVal apiValue As Int64)
        Dim varGetMyID As String
        Dim sqlStr As String
        sqlStr = ""
        ' Today's date as eight digits, year then month then day, used as the dt key on the ODBC
        ' path.
        varGetMyID = Now.ToString("yyyyMMdd")
        Try
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                ' ODBC binds the ? markers by position, so the four parameters below must be added
                ' in the procedure's order.
                sqlStr = "{call SpUpdatedAgntBrkTmedtAgTmBk25120 (?,?,?,?)}"
                Dim sqlcmdUpdtTme = New Odbc.OdbcCommand(sqlStr, sqlConncnConEvviTixStatusTick2)
                sqlcmdUpdtTme.CommandType = CommandType.StoredProcedure
                Try
                    sqlcmdUpdtTme.Parameters.Add("@slsmn", Odbc.OdbcType.NVarChar, 80).Value = varSalesmanName.Trim
                    sqlcmdUpdtTme.Parameters.Add("@tmlft", Odbc.OdbcType.BigInt).Value = apiValue
                    sqlcmdUpdtTme.Parameters.Add("@dt", Odbc.OdbcType.NVarChar, 8).Value = varGetMyID.Trim
                    sqlcmdUpdtTme.Parameters.Add("@slsmid", Odbc.OdbcType.NVarChar, 6).Value = apiAgentId.Trim

                Catch exSql As Exception
                End Try
                ' The connection is opened only for this one command and is closed on both success
                ' and failure.
                Try
                    sqlConncnConEvviTixStatusTick2.Open()
                    sqlcmdUpdtTme.ExecuteNonQuery()
                    sqlConncnConEvviTixStatusTick2.Close()
                Catch ExSqlOpen As Exception
                    sqlConncnConEvviTixStatusTick2.Close()
                End Try
            Else
                ' The OLE DB path replaces the date key with the format from
                ' ConnModule.FormatDateInUse.
                varGetMyID = ConnModule.FormatDateInUse(Now)
                ' apiValue is an Int64, so it is written into the SQL text as digits; dt and
                ' slsmid are bound to the ? markers in the order they are added below.
                sqlStr = "Update dtAgTmBk25120 set tmlft = " & apiValue & " where dt = ? and slsmid = ?"

                Try
                    ' Each call builds a new OLE DB connection from gStrConnectionStringDB1.
                    OledbConnEvviTix4SttusTick2 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                Catch ex As Exception

                End Try
                Dim oledbcmdUpdtTme = New OleDb.OleDbCommand(sqlStr, OledbConnEvviTix4SttusTick2)
                oledbcmdUpdtTme.CommandType = CommandType.Text
                oledbcmdUpdtTme.Parameters.AddWithValue("@dt", varGetMyID)
                oledbcmdUpdtTme.Parameters.AddWithValue("@slsmid", apiAgentId.Trim)
                Try
                    OledbConnEvviTix4SttusTick2.Open()
                    oledbcmdUpdtTme.ExecuteNonQuery()
                    OledbConnEvviTix4SttusTick2.Close()
                Catch ExSqlOpen As Exception
                    OledbConnEvviTix4SttusTick2.Close()
                End Try
            End If
        Catch ex As Exception
            UpdateLog("Error 92116 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub
End Class
