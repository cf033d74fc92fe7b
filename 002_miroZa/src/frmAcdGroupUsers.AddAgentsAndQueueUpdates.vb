' Adds agents to an ACD group on this form, either the agent shown in the text boxes or every user
' under the first node of the users tree, and keeps the selected-agents grid, the agent's group
' record and the agent's queue entries in step. Each add checks the grid by name, appends a row,
' deletes all of the agent's queue entries, then writes the group name and extension onto the
' agent record; that write goes on to store the queue entry through UpdateUserQueue unless
' vboolUpdateRemoving is True. Each database routine branches on
' m_gvintWorkingDatabaseType_SQLServer_Access: the value 1 runs stored procedures over ODBC, and
' any other value runs parameterized text SQL over OLE DB on a connection built from
' gStrConnectionStringDB1. The connections are shared objects, opened and closed around each
' single command. Database errors are written to Logfile.txt in the current directory instead of
' being raised, so the caller carries on after a failed write.
Partial Public Class frmAcdGroupUsers
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When True, UpdateAgentGroups skips its final call to UpdateUserQueue; both add paths set it
    ''' to False right before they reach UpdateAgentGroups.
    ''' </summary>
    Public vboolUpdateRemoving As Boolean
    ''' <summary>
    ''' Set to False before the authorization dialog opens in the add-all handler.
    ''' </summary>
    Public vboolValidatingAuthorization As Boolean
    ''' <summary>
    ''' Authorization log file path, rebuilt from the log folder and file name before each
    ''' WriteLogFilesAutho call.
    ''' </summary>
    Dim vstrPathFile As String
    ''' <summary>
    ''' Holds the confirmation prompt shown by the add-all handler.
    ''' </summary>
    Dim vstrMessages As String

    ''' <summary>
    ''' Supplies the second grid column (user type); the add-all handler refills it for each user
    ''' from FindSalesmanUserTypeFromID.
    ''' </summary>
    Friend WithEvents txtUserType As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Adds the agent in txtUserName, txtUserType and txtSlsmId to the group in txtGroupName with
    ''' extension txtExtension. Errors from the grid or from any call are logged and also shown in a
    ''' message box. If a later step fails, the grid row may already be there.
    ''' </summary>
    Private Sub cmdAddAgentGroups_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAddAgentGroups.Click
        'variables definition
        Dim User_ID As Long
        Dim User_Name As String = ""
        Dim Slsmn_Type As String = ""
        Dim UserId As String = ""
        Dim intTypeGroup As Integer
        Dim MsgTemp As String
        Dim objNewRow As DataGridViewRow
        'try to do
        Try
            'verify if the user info is not null
            If Me.txtGroupName.Text.Trim = "" Or Me.txtExtension.Text.Trim = "" Then
                Exit Sub
            End If
            'defined the action on path file
            intTypeGroup = 0
            vstrPathFile = g_vStrPathToRecordCallToSaveLog & "\" & gvstrTextMsgLogAuthorizationFileName.Trim()
            ' The attempt line is written before the duplicate check, so if the agent is already
            ' in the grid the log shows an attempt with no matching added line.
            g_vstrActionRequiringAuthorization = "Action: Trying to add user | ACD: " & Me.txtGroupName.Text.Trim() & " | User Login : " & varSalesmanName.Trim() & " | Authorized by: " & g_vstrUserWhoAutorizedTheAction.Trim()
            'write log path
            Call WriteLogFilesAutho(vstrPathFile.Trim, "Host: " & varStrStationHostNameMonitoring.Trim & " User: " & g_vstrUserAgentAuthorized.Trim & " Date:" & Now.ToString.Trim & vbNewLine & " Action : " & g_vstrActionRequiringAuthorization.Trim)
            'do not updating removing 
            vboolUpdateRemoving = False
            'if not found the agent in the authorization  group
            If CheckIfAgentSelectedExist(Me.grdSelectedDisplayAgentGroups, Me.txtUserName.Text.Trim) = False Then
                'get the user info
                User_Name = Me.txtUserName.Text.Trim
                ' Reached only when no grid row's first cell matches the user name, ignoring case
                ' and surrounding spaces. Two different ids with the same name therefore count as
                ' one agent.
                Slsmn_Type = Me.txtUserType.Text.Trim
                UserId = Me.txtSlsmId.Text.Trim
                'add row 
                objNewRow = New System.Windows.Forms.DataGridViewRow
                'create cells
                objNewRow.CreateCells(Me.grdSelectedDisplayAgentGroups, User_Name.Trim, Slsmn_Type.Trim, UserId.Trim)
                ' The cells were filled as name, type, id to match the grid's columns, and column
                ' 0 is what CheckIfAgentSelectedExist searches. The following order matters: all
                ' of the agent's queue entries are deleted before UpdateAgentGroups writes the
                ' entry for this group.
                Me.grdSelectedDisplayAgentGroups.Rows.Add(objNewRow)
                'refrsh the grid
                Me.grdSelectedDisplayAgentGroups.Refresh()
                'delete the user from queue
                Call DeleteUserQueueFromAllQueue(UserId.Trim)
                'update agent queue
                Call UpdateAgentGroups(UserId.Trim, User_Name.Trim, Me.txtGroupName.Text.Trim, Me.txtExtension.Text.Trim)
                'defined the action on path file
                vstrPathFile = g_vStrPathToRecordCallToSaveLog & "\" & gvstrTextMsgLogAuthorizationFileName.Trim()
                ' Written only when the agent was added here.
                g_vstrActionRequiringAuthorization = "Action: ACD user added | User Added: " & User_Name.Trim() & " | ACD: " & Me.txtGroupName.Text.Trim() & " | User Login : " & varSalesmanName.Trim() & " | Authorized by: " & g_vstrUserWhoAutorizedTheAction.Trim()
                'write log path
                Call WriteLogFilesAutho(vstrPathFile.Trim, "Host: " & varStrStationHostNameMonitoring.Trim & " User: " & g_vstrUserAgentAuthorized.Trim & " Date:" & Now.ToString.Trim & vbNewLine & " Action : " & g_vstrActionRequiringAuthorization.Trim)
            End If
        Catch ex As Exception
            'write the error
            Call UpdateLog("Error 623001 " & ex.Message, CurDir().Trim & "\Logfile.txt")
            'message
            MsgBox("Error #33090 " & Err.Description & ". Please contact your system manager.", MsgBoxStyle.OkOnly)
        End Try
    End Sub


    ''' <summary>
    ''' Returns True on the first row whose first cell, trimmed and lower-cased, equals the trimmed,
    ''' lower-cased search text. For example, the search " Ana " matches a cell holding "ANA". If
    ''' reading any cell throws, the error is logged and the function returns the False it was given
    ''' before the loop.
    ''' </summary>
    Public Function CheckIfAgentSelectedExist(ByVal cfsGridAgentsSelected As DataGridView, ByVal cfsStgringSearch As String) As Boolean
        Dim intLoc As Integer
        'try to do
        Try
            'verify if the data is null
            If cfsGridAgentsSelected.Rows.Count <= 0 Or cfsStgringSearch.Trim = "" Then
                ' An empty grid or a blank search returns False at once without scanning.
                Return False
            End If
            'defined the false value
            CheckIfAgentSelectedExist = False
            'defined the id of the saleman selected
            For intLoc = 0 To cfsGridAgentsSelected.Rows.Count - 1 Step 1
                ' Each cell value is turned into text before comparing, so numbers and strings in
                ' column 0 compare by their printed form.
                If cfsGridAgentsSelected.Rows(intLoc).Cells(0).Value.ToString.Trim.ToLower = cfsStgringSearch.Trim.ToLower Then
                    ' The result is set to True and the function leaves at once, so later rows are
                    ' not read.
                    CheckIfAgentSelectedExist = True
                    Exit Function
                End If
            Next
        Catch ex As Exception
            'write the error
            Call UpdateLog("Error 623001 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try
    End Function
    ''' <summary>
    ''' Writes the group name and extension onto the agent's record, matched by the agent id. Unless
    ''' vboolUpdateRemoving is True, it then stores the agent's queue entry for the same group,
    ''' using the queue text boxes and group type 0.
    ''' </summary>
    Public Sub UpdateAgentGroups(ByVal uagUsrId As String, ByVal uagUserName As String, ByVal uagUserGroup As String, ByVal uagUserExtension As String)
        'define a new object
        Dim intOleSQLConvID As Integer = 0
        Dim strSQL As String = ""
        Dim strUpdatestring As String = ""
        'set values port name
        If uagUserGroup = "" Then
            ' The blank check runs before any Trim, so only a truly empty string becomes "0". For
            ' example, "   " passes the check and is stored as an empty string once trimmed.
            uagUserGroup = "0"
        End If
        If uagUserExtension = "" Then
            uagUserExtension = "0"
        End If
        'try to do
        Try
            'verify if the work was update from SQL server or access
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                ' The value 1 selects the ODBC stored-procedure path; any other value selects the
                ' OLE DB text-SQL path below.
                intOleSQLConvID = 443
                ' ODBC call syntax binds parameters by position, so the three parameters must be
                ' added in the procedure's order: id, group name, extension.
                strUpdatestring = "{call spUpdateSQLAgQInfdtAgScty25100 (?,?,?)}"
                'ok
                Dim objCmdAgentQueueUpdateSelectCmd As New Odbc.OdbcCommand(strUpdatestring, sqlConncnConCallCenterDEx)
                objCmdAgentQueueUpdateSelectCmd.CommandType = CommandType.StoredProcedure
                'trying to set the parameters
                Try
                    ' The parameters are declared as NVarChar with sizes 6 for the id, 80 for the
                    ' group name and 20 for the extension.
                    Dim Parslsmid As Odbc.OdbcParameter = objCmdAgentQueueUpdateSelectCmd.Parameters.Add("@SlsmId", Odbc.OdbcType.NVarChar, 6)
                    Parslsmid.Value = uagUsrId.Trim
                    Parslsmid = objCmdAgentQueueUpdateSelectCmd.Parameters.Add("@GrpNm", Odbc.OdbcType.NVarChar, 80)
                    Parslsmid.Value = uagUserGroup.Trim
                    Parslsmid = objCmdAgentQueueUpdateSelectCmd.Parameters.Add("@grpext", Odbc.OdbcType.NVarChar, 20)
                    Parslsmid.Value = uagUserExtension.Trim
                Catch excCreateParameters As Exception
                    ' If the parameters cannot be built, the command is disposed and the method
                    ' returns. Neither the record nor the queue entry is written.
                    objCmdAgentQueueUpdateSelectCmd.Dispose()
                    Exit Sub
                End Try
                ' The connection is opened only for this command and closed on both success and
                ' failure. The shared connection must therefore be closed when this starts,
                ' because opening a connection that is already open throws.
                Try
                    'conecct
                    sqlConncnConCallCenterDEx.Open()
                    'ok
                    objCmdAgentQueueUpdateSelectCmd.ExecuteNonQuery()
                    'close the connection
                    sqlConncnConCallCenterDEx.Close()
                Catch excInsertData As Exception
                    'close the connection
                    sqlConncnConCallCenterDEx.Close()
                    'write the error
                    Call UpdateLog("Error 640001 " & excInsertData.Message, CurDir().Trim & "\Logfile.txt")
                End Try
                intOleSQLConvID = 450
            Else
                ' Besides name and extension, this path sets grpTp to 0, a column the ODBC call
                ' receives no value for.
                strUpdatestring = "Update dtAgScty25100 set grpnm = ?, grpext = ?, grpTp = 0  where slsmid = ?"
                'create the connection
                Try
                    ' A new connection object replaces the shared OledbConnEvviTix3 on every call.
                    ' If building it fails, the method returns without the queue update.
                    OledbConnEvviTix3 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                Catch excConnecton As Exception
                    Exit Sub
                End Try
                'ok
                Dim objCmdSelectAgSecu As New OleDb.OleDbCommand(strUpdatestring, OledbConnEvviTix3)
                objCmdSelectAgSecu.CommandType = CommandType.Text
                ' OLE DB binds ? markers by position, so the values are added as group name,
                ' extension, id to match the SQL text. The names passed to AddWithValue do not
                ' affect binding.
                objCmdSelectAgSecu.Parameters.AddWithValue("@grpnm", uagUserGroup.Trim)
                objCmdSelectAgSecu.Parameters.AddWithValue("@grpext", uagUserExtension.Trim)
                objCmdSelectAgSecu.Parameters.AddWithValue("@slsmid", uagUsrId.Trim)
                Try
                    'conecct
                    OledbConnEvviTix3.Open()
                    'ok
                    objCmdSelectAgSecu.ExecuteNonQuery()
                    'close the connection
                    OledbConnEvviTix3.Close()
                Catch excInsertData As Exception
                    'close the connection
                    OledbConnEvviTix3.Close()
                    'write the error
                    Call UpdateLog("Error 640001 " & excInsertData.Message, CurDir().Trim & "\Logfile.txt")
                End Try
            End If
        Catch ex As Exception
            'write the error
            Call UpdateLog("Error 640001 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try
        'end the try catch 
        If vboolUpdateRemoving = False Then
            ' Runs only when vboolUpdateRemoving is False. The early Exit Sub paths skip it. A
            ' failed write above is only logged: the add handlers have already taken the agent
            ' out of every queue, so the queue entry is still written.
            Call UpdateUserQueue(uagUsrId.Trim, uagUserGroup.Trim, uagUserName.Trim, uagUserExtension.Trim, Me.txtQueueName.Text.Trim, Me.txtQueueAdd.Text.Trim, Me.txtQueueRemove.Text.Trim, 0)
        End If
    End Sub

    ''' <summary>
    ''' Creates or updates the agent's queue entry for one group, copying name, extension, queue
    ''' description, logon and logoff text, and group type. FindUserGroupQueue decides which to do.
    ''' For example, if agent "A1" already has an entry for group "SALES", that row is updated where
    ''' id and group match; otherwise a new row is inserted.
    ''' </summary>
    Public Sub UpdateUserQueue(ByVal uagAgentId As String, ByVal uagUserGroup As String, ByVal uagAgentName As String, ByVal uagGrpExt As String, ByVal uagQueueDs As String, ByVal uagQueueLogon As String, ByVal uagQueueLogoff As String, ByVal uagGroupType As Integer)
        'define a new object
        Dim intOleSQLConvID As Integer = 0
        Dim strSQL As String = ""
        Dim strUpdatestring As String = ""
        'verify if exist the user queue
        Dim boolUserQueuExist As Boolean = FindUserGroupQueue(uagAgentId.Trim, uagUserGroup.Trim)
        'try to do
        Try
            'verify if the work was update from SQL server or access
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                ' The existence check above serves both branches: here it picks the procedure, and
                ' on the OLE DB path it picks the statement.
                intOleSQLConvID = 443
                If boolUserQueuExist = True Then
                    ' The update and insert procedures take the same eight parameters in the same
                    ' order, so one parameter block below serves both.
                    strUpdatestring = "{call spUpdate70101CllIDFromCllQueue (?,?,?,?,?,?,?,?)}"
                Else
                    strUpdatestring = "{call spInsertSQLAgntQueuedtAgQuLs25101 (?,?,?,?,?,?,?,?)}"
                End If
                'ok
                Dim objCmdAgentQueueUpdateSelectCmd As New Odbc.OdbcCommand(strUpdatestring, sqlConncnConEvviTix7)
                objCmdAgentQueueUpdateSelectCmd.CommandType = CommandType.StoredProcedure
                'trying to set the parameters
                Try
                    Dim Parslsmid As Odbc.OdbcParameter = objCmdAgentQueueUpdateSelectCmd.Parameters.Add("@SlsmId", Odbc.OdbcType.NVarChar, 6)
                    Parslsmid.Value = uagAgentId.Trim
                    Parslsmid = objCmdAgentQueueUpdateSelectCmd.Parameters.Add("@Slsmn", Odbc.OdbcType.NVarChar, 80)
                    Parslsmid.Value = uagAgentName.Trim
                    Parslsmid = objCmdAgentQueueUpdateSelectCmd.Parameters.Add("@GrpNm", Odbc.OdbcType.NVarChar, 80)
                    Parslsmid.Value = uagUserGroup.Trim
                    Parslsmid = objCmdAgentQueueUpdateSelectCmd.Parameters.Add("@GrpExt", Odbc.OdbcType.NVarChar, 20)
                    Parslsmid.Value = uagGrpExt.Trim
                    Parslsmid = objCmdAgentQueueUpdateSelectCmd.Parameters.Add("@lqueuDs", Odbc.OdbcType.NVarChar, 80)
                    Parslsmid.Value = uagQueueDs.Trim
                    Parslsmid = objCmdAgentQueueUpdateSelectCmd.Parameters.Add("@lqueuOn", Odbc.OdbcType.NVarChar, 20)
                    Parslsmid.Value = uagQueueLogon.Trim
                    Parslsmid = objCmdAgentQueueUpdateSelectCmd.Parameters.Add("@lqueuOff", Odbc.OdbcType.NVarChar, 20)
                    Parslsmid.Value = uagQueueLogoff.Trim
                    ' The group type is bound as an integer; UpdateAgentGroups always passes 0.
                    Parslsmid = objCmdAgentQueueUpdateSelectCmd.Parameters.Add("@grpTp", Odbc.OdbcType.Int)
                    Parslsmid.Value = uagGroupType
                Catch excCreateParameters As Exception
                    ' If the parameters cannot be built, the command is disposed and the method
                    ' returns without touching the database or the log.
                    objCmdAgentQueueUpdateSelectCmd.Dispose()
                    Exit Sub
                End Try
                Try
                    'conecct
                    sqlConncnConEvviTix7.Open()
                    'ok
                    objCmdAgentQueueUpdateSelectCmd.ExecuteNonQuery()
                    'close the connection
                    sqlConncnConEvviTix7.Close()
                Catch excInsertData As Exception
                    'close the connection
                    sqlConncnConEvviTix7.Close()
                    'write the error
                    Call UpdateLog("Error 623004 " & excInsertData.Message, CurDir().Trim & "\Logfile.txt")
                End Try
                intOleSQLConvID = 450
            Else
                ' OLE DB binds by position, so each array lists its values in the exact order of
                ' the ? markers in its own statement.
                Dim objQueueValues As Object()
                If boolUserQueuExist = True Then
                    strUpdatestring = "Update dtAgQuLs25101 set  Slsmn = ?, GrpExt = ?, lqueuDs = ?, lqueuOn = ?, lqueuOff = ?, grpTp = ? where SlsmId = ? and GrpNm = ?"
                    ' For the update, id and group come last to fill the WHERE clause. The group
                    ' is upper-cased on this path, while the ODBC path passes it as typed.
                    objQueueValues = New Object() {uagAgentName.Trim, uagGrpExt.Trim, uagQueueDs.Trim, uagQueueLogon.Trim, uagQueueLogoff.Trim, uagGroupType, uagAgentId.Trim, uagUserGroup.Trim.ToUpper}
                Else
                    'save the information
                    strUpdatestring = "Insert into dtAgQuLs25101 (SlsmId,Slsmn,GrpNm,GrpExt,lqueuDs,lqueuOn,lqueuOff,grpTp ) values (?,?,?,?,?,?,?,?)"
                    ' For the insert, the values follow the column list, again with the group
                    ' upper-cased.
                    objQueueValues = New Object() {uagAgentId.Trim, uagAgentName.Trim, uagUserGroup.Trim.ToUpper, uagGrpExt.Trim, uagQueueDs.Trim, uagQueueLogon.Trim, uagQueueLogoff.Trim, uagGroupType}
                End If
                'create the connection
                Try
                    ' If the connection object cannot be created, the method returns without
                    ' logging.
                    OledbConnEvviTix8 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                Catch excConnecton As Exception
                    Exit Sub
                End Try
                'ok
                Dim objCmdSelectAgSecu As New OleDb.OleDbCommand(strUpdatestring, OledbConnEvviTix8)
                objCmdSelectAgSecu.CommandType = CommandType.Text
                ' The names @p0, @p1 and so on only label the values; their order in the loop is
                ' what binds them.
                For intParam As Integer = 0 To objQueueValues.Length - 1
                    objCmdSelectAgSecu.Parameters.AddWithValue("@p" & intParam, objQueueValues(intParam))
                Next
                ' The connection is opened and closed around the single command; on failure it is
                ' closed and the error logged, not raised.
                Try
                    'conecct
                    OledbConnEvviTix8.Open()
                    'ok
                    objCmdSelectAgSecu.ExecuteNonQuery()
                    'close the connection
                    OledbConnEvviTix8.Close()
                Catch excInsertData As Exception
                    'close the connection
                    OledbConnEvviTix8.Close()
                    'write the error
                    Call UpdateLog("Error 623004 " & excInsertData.Message, CurDir().Trim & "\Logfile.txt")
                End Try
            End If
        Catch ex As Exception
            'write the error
            Call UpdateLog("Error 623004 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try
    End Sub
    ''' <summary>
    ''' Removes the agent's entry from the queue list of the group uagUserGroup.
    ''' </summary>
    Public Sub DeleteUserQueue(ByVal uagAgentId As String, ByVal uagUserGroup As String)
        Dim strUpdatestring As String = ""
        Try
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                ' This call passes the group as typed, while the OLE DB delete below upper-cases
                ' it, the same way UpdateUserQueue stores it on each path.
                strUpdatestring = "{call spDeleteSQLAgntQueuedtAgQuLs25101 (?,?)}"
                Dim objCmdAgentQueueDeleteCmd As New Odbc.OdbcCommand(strUpdatestring, sqlConncnConEvviTix7)
                objCmdAgentQueueDeleteCmd.CommandType = CommandType.StoredProcedure
                Try
                    Dim Parslsmid As Odbc.OdbcParameter = objCmdAgentQueueDeleteCmd.Parameters.Add("@SlsmId", Odbc.OdbcType.NVarChar, 6)
                    Parslsmid.Value = uagAgentId.Trim
                    Parslsmid = objCmdAgentQueueDeleteCmd.Parameters.Add("@GrpNm", Odbc.OdbcType.NVarChar, 80)
                    Parslsmid.Value = uagUserGroup.Trim
                Catch excCreateParameters As Exception
                    objCmdAgentQueueDeleteCmd.Dispose()
                    Exit Sub
                End Try
                Try
                    ' The shared sqlConncnConEvviTix7 is opened for this one command and closed on
                    ' both outcomes.
                    sqlConncnConEvviTix7.Open()
                    objCmdAgentQueueDeleteCmd.ExecuteNonQuery()
                    sqlConncnConEvviTix7.Close()
                Catch excDeleteData As Exception
                    sqlConncnConEvviTix7.Close()
                    Call UpdateLog("Error 623004 " & excDeleteData.Message, CurDir().Trim & "\Logfile.txt")
                End Try
            Else
                strUpdatestring = "Delete from dtAgQuLs25101 where SlsmId = ? and GrpNm = ?"
                Try
                    ' If creating the connection fails, the method returns with nothing deleted
                    ' and nothing logged.
                    OledbConnEvviTix8 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                Catch excConnecton As Exception
                    Exit Sub
                End Try
                Dim objCmdDeleteAgQueue As New OleDb.OleDbCommand(strUpdatestring, OledbConnEvviTix8)
                objCmdDeleteAgQueue.CommandType = CommandType.Text
                objCmdDeleteAgQueue.Parameters.AddWithValue("@SlsmId", uagAgentId.Trim)
                ' OLE DB binds by position, so the id must come before the group, as in the WHERE
                ' clause.
                objCmdDeleteAgQueue.Parameters.AddWithValue("@GrpNm", uagUserGroup.Trim.ToUpper)
                Try
                    OledbConnEvviTix8.Open()
                    objCmdDeleteAgQueue.ExecuteNonQuery()
                    OledbConnEvviTix8.Close()
                Catch excDeleteData As Exception
                    OledbConnEvviTix8.Close()
                    Call UpdateLog("Error 623004 " & excDeleteData.Message, CurDir().Trim & "\Logfile.txt")
                End Try
            End If
        Catch ex As Exception
            Call UpdateLog("Error 623004 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Removes the agent from the queue lists of every group, so the agent can be added to one
    ''' group only.
    ''' </summary>
    Public Sub DeleteUserQueueFromAllQueue(ByVal uagAgentId As String)
        Dim strUpdatestring As String = ""
        Try
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                ' Only the agent id is passed, so every queue row for that id is removed, whatever
                ' its group.
                strUpdatestring = "{call spDeleteSQLAgntAllQueuedtAgQuLs25101 (?)}"
                Dim objCmdAgentQueueDeleteCmd As New Odbc.OdbcCommand(strUpdatestring, sqlConncnConEvviTix7)
                objCmdAgentQueueDeleteCmd.CommandType = CommandType.StoredProcedure
                Try
                    Dim Parslsmid As Odbc.OdbcParameter = objCmdAgentQueueDeleteCmd.Parameters.Add("@SlsmId", Odbc.OdbcType.NVarChar, 6)
                    Parslsmid.Value = uagAgentId.Trim
                Catch excCreateParameters As Exception
                    objCmdAgentQueueDeleteCmd.Dispose()
                    Exit Sub
                End Try
                Try
                    sqlConncnConEvviTix7.Open()
                    objCmdAgentQueueDeleteCmd.ExecuteNonQuery()
                    sqlConncnConEvviTix7.Close()
                Catch excDeleteData As Exception
                    sqlConncnConEvviTix7.Close()
                    Call UpdateLog("Error 623004 " & excDeleteData.Message, CurDir().Trim & "\Logfile.txt")
                End Try
            Else
                ' With no group condition, every queue row for the id is deleted.
                strUpdatestring = "Delete from dtAgQuLs25101 where SlsmId = ?"
                Try
                    ' If creating the connection fails, the method returns with nothing deleted
                    ' and nothing logged.
                    OledbConnEvviTix8 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                Catch excConnecton As Exception
                    Exit Sub
                End Try
                Dim objCmdDeleteAgQueue As New OleDb.OleDbCommand(strUpdatestring, OledbConnEvviTix8)
                objCmdDeleteAgQueue.CommandType = CommandType.Text
                objCmdDeleteAgQueue.Parameters.AddWithValue("@SlsmId", uagAgentId.Trim)
                Try
                    OledbConnEvviTix8.Open()
                    objCmdDeleteAgQueue.ExecuteNonQuery()
                    OledbConnEvviTix8.Close()
                Catch excDeleteData As Exception
                    OledbConnEvviTix8.Close()
                    Call UpdateLog("Error 623004 " & excDeleteData.Message, CurDir().Trim & "\Logfile.txt")
                End Try
            End If
        Catch ex As Exception
            Call UpdateLog("Error 623004 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try
    End Sub
    ''' <summary>
    ''' Creates or updates the agent's skill-set queue entry. FindUserSkillSetQueue picks update or
    ''' insert, and uagEnableCompany picks the company procedures, which take the company id as a
    ''' sixth parameter. Only the ODBC path, database type 1, writes anything. With any other type
    ''' the method runs the existence check and returns.
    ''' </summary>
    Public Sub UpdateInsertUserSkillsetQueue(ByVal uagAgentId As String, ByVal uagAgentName As String, ByVal uagUserGroup As String, ByVal uagGrpExt As String, ByVal uagSkillSet As String, ByVal uagEnableCompany As Boolean, ByVal uagCompanyID As Integer)
        'define a new object
        Dim intOleSQLConvID As Integer = 0
        Dim strSQL As String = ""
        Dim strUpdatestring As String = ""
        'verify if exist the user queue
        Dim boolUserQueuExist As Boolean = FindUserSkillSetQueue(uagAgentId.Trim, uagSkillSet.Trim, uagEnableCompany, uagCompanyID)
        'try to do
        Try
            'verify if the work was update from SQL server or access
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                intOleSQLConvID = 443
                ' For example, if company mode is on and no entry exists, the six-placeholder
                ' company insert runs; if company mode is off and an entry exists, the
                ' five-placeholder update runs.
                If uagEnableCompany = True Then
                    If boolUserQueuExist = True Then
                        strUpdatestring = "{call spUpdateSQLAgntQueueSklldtAgSkLs25102Cpny (?,?,?,?,?,?)}"
                    Else
                        strUpdatestring = "{call spInsertSQLAgntQueueSklldtAgSkLs25102Cpny (?,?,?,?,?,?)}"
                    End If
                Else
                    If boolUserQueuExist = True Then
                        strUpdatestring = "{call spUpdateSQLAgntQueueSklldtAgSkLs25102 (?,?,?,?,?)}"
                    Else
                        strUpdatestring = "{call spInsertSQLAgntQueueSklldtAgSkLs25102 (?,?,?,?,?)}"
                    End If
                End If

                'ok
                Dim objCmdAgentQueueUpdateSelectCmd As New Odbc.OdbcCommand(strUpdatestring, sqlConncnConEvviTix7)
                objCmdAgentQueueUpdateSelectCmd.CommandType = CommandType.StoredProcedure
                'trying to set the parameters
                Try

                    ' The order here is id, name, skill set, group, extension, then company id
                    ' when used. Because ODBC binds by position, it must match each procedure's
                    ' parameter order.
                    Dim Parslsmid As Odbc.OdbcParameter = objCmdAgentQueueUpdateSelectCmd.Parameters.Add("@SlsmId", Odbc.OdbcType.NVarChar, 6)
                    Parslsmid.Value = uagAgentId.Trim
                    Parslsmid = objCmdAgentQueueUpdateSelectCmd.Parameters.Add("@Slsmn", Odbc.OdbcType.NVarChar, 80)
                    Parslsmid.Value = uagAgentName.Trim
                    Parslsmid = objCmdAgentQueueUpdateSelectCmd.Parameters.Add("@skst", Odbc.OdbcType.NVarChar, 20)
                    Parslsmid.Value = uagSkillSet.Trim
                    Parslsmid = objCmdAgentQueueUpdateSelectCmd.Parameters.Add("@GrpNm", Odbc.OdbcType.NVarChar, 80)
                    Parslsmid.Value = uagUserGroup.Trim
                    Parslsmid = objCmdAgentQueueUpdateSelectCmd.Parameters.Add("@GrpExt", Odbc.OdbcType.NVarChar, 20)
                    Parslsmid.Value = uagGrpExt.Trim
                    ' The company id is added only for the company procedures, so the parameter
                    ' count matches their six placeholders.
                    If uagEnableCompany = True Then
                        Parslsmid = objCmdAgentQueueUpdateSelectCmd.Parameters.Add("@CpnyID", Odbc.OdbcType.Int)
                        Parslsmid.Value = uagCompanyID
                    End If
                Catch excCreateParameters As Exception
                    ' If the parameters cannot be built, the command is disposed and the method
                    ' returns without a database write.
                    objCmdAgentQueueUpdateSelectCmd.Dispose()
                    Exit Sub
                End Try
                ' A failure while running the command closes the connection; this block writes
                ' nothing to the log file.
                Try
                    'conecct
                    sqlConncnConEvviTix7.Open()
                    'ok
                    objCmdAgentQueueUpdateSelectCmd.ExecuteNonQuery()
                    'close the connection
                    sqlConncnConEvviTix7.Close()
                Catch excInsertData As Exception
                    'close the connection
                    sqlConncnConEvviTix7.Close()
                End Try
                intOleSQLConvID = 450
            End If
        Catch ex As Exception
            'write the error
            Call UpdateLog("Error 623004 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try
    End Sub
    ''' <summary>
    ''' Asks for confirmation and requires authorization through frmAuthorization. It then adds
    ''' every user under the first node of twUsers to the current group, logging one attempt line
    ''' before the loop and one "All users Added" line after it.
    ''' </summary>
    Private Sub cmdAddAllAgentGroups_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAddAllAgentGroups.Click
        'define the field
        Dim objAuthorization As frmAuthorization
        Dim User_ID As Long
        Dim Tnd As TreeNode
        Try
            ' Answering No ends the handler before any authorization, logging or writing.
            vstrMessages = "Are you sure, you want to add all users to the selected ACD ? "
            If MsgBox(vstrMessages, MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Adding all users") = MsgBoxResult.No Then
                Exit Sub
            End If
            ' The level value and a False authorization flag are set before the dialog opens, so
            ' only the dialog setting boolLoginNivelAutorizado to True lets the add go on.
            boolVarLoginNivel = 16
            boolLoginNivelAutorizado = False
            vboolValidatingAuthorization = False
            objAuthorization = New frmAuthorization()
            objAuthorization.ShowDialog()
            'verify the password
            If boolLoginNivelAutorizado = False Then
                ' If authorization is refused or cancelled, the handler stops before anything is
                ' logged or written.
                Exit Sub
            End If
            'start the try, cath
            Try
                'defined the user id
                User_ID = 0
                'defined the action on path file
                vstrPathFile = g_vStrPathToRecordCallToSaveLog & "\" & gvstrTextMsgLogAuthorizationFileName.Trim()
                ' Unlike the single-agent handler, this path does not check that the group name
                ' and extension are non-blank. A blank group reaches UpdateAgentGroups and is
                ' stored as "0".
                g_vstrActionRequiringAuthorization = "Action: Trying to add all user | ACD: " & Me.txtGroupName.Text.Trim() & " | User Login : " & varSalesmanName.Trim() & " | Authorized by: " & g_vstrUserWhoAutorizedTheAction.Trim()
                'write log path
                Call WriteLogFilesAutho(vstrPathFile.Trim, "Host: " & varStrStationHostNameMonitoring.Trim & " User: " & g_vstrUserAgentAuthorized.Trim & " Date:" & Now.ToString.Trim & vbNewLine & " Action : " & g_vstrActionRequiringAuthorization.Trim)
                'read all the users
                For Each Tnd In twUsers.Nodes(0).Nodes
                    'verify if the id control
                    If Tnd.Name.Trim <> "R0" Then
                        'assign the the user id
                        Me.txtUserID.Text = Strings.Right(Tnd.Name.Trim, Tnd.Name.Trim.Length - 1)
                        'Fill in the values in the
                        If Me.txtUserID.Text.Trim <> "" Then
                            ' Each node name drops its first character to give the id, and the
                            ' node named "R0" is skipped. For example, a node named "U25" gives
                            ' "25". The text is then converted to Long implicitly, so a
                            ' non-numeric remainder throws. The inner Catch then shows a message
                            ' and ends the loop, and the "All users Added" line is not written.
                            User_ID = Me.txtUserID.Text.Trim
                            ' The form's text boxes are overwritten for each user, so after the
                            ' loop they hold the last user processed.
                            Me.txtSlsmId.Text = FindSalesmanIdFromID(User_ID)
                            Me.txtUserName.Text = Tnd.Text.Trim
                            ' The user type comes from FindSalesmanUserTypeFromID, not from the
                            ' tree node, and goes into the grid's second column.
                            Me.txtUserType.Text = FindSalesmanUserTypeFromID(User_ID)
                            'add to the group all users of the branch
                            vboolUpdateRemoving = False
                            ' Resetting vboolUpdateRemoving for each user ensures
                            ' UpdateAgentGroups also writes that user's queue entry. The called
                            ' method logs its own errors, so one user's failure does not stop the
                            ' loop.
                            Call fnAddAllAgentGroupsParams(Me.txtUserName.Text.Trim, Me.txtUserType.Text.Trim, Me.txtSlsmId.Text.Trim)
                        End If
                    End If
                Next
                'defined the action on path file
                vstrPathFile = g_vStrPathToRecordCallToSaveLog & "\" & gvstrTextMsgLogAuthorizationFileName.Trim()
                ' Written only if the loop finishes. Errors raised inside this block are shown
                ' through Err.Description in the bare Catch, while the outer Catch only logs
                ' failures from the prompt or the dialog.
                g_vstrActionRequiringAuthorization = "Action: All users Added | ACD: " & Me.txtGroupName.Text.Trim() & " | User Login : " & varSalesmanName.Trim() & " | Authorized by: " & g_vstrUserWhoAutorizedTheAction.Trim()
                'write log path
                Call WriteLogFilesAutho(vstrPathFile.Trim, "Host: " & varStrStationHostNameMonitoring.Trim & " User: " & g_vstrUserAgentAuthorized.Trim & " Date:" & Now.ToString.Trim & vbNewLine & " Action : " & g_vstrActionRequiringAuthorization.Trim)
            Catch
                'message
                MsgBox("Error #445566" & Err.Description & ". Please contact your system manager.", MsgBoxStyle.OkOnly)
            End Try
        Catch ex As Exception
            'write the error
            Call UpdateLog("Error 623004 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try
        'exit the sub
        Exit Sub
    End Sub

    ''' <summary>
    ''' Runs the same grid check, grid row, queue delete and group update as the single-agent
    ''' handler, using the values passed in. It writes no per-user log lines, and a user whose name
    ''' is already in the grid's first column is left untouched.
    ''' </summary>
    Public Sub fnAddAllAgentGroupsParams(ByVal pUserName As String, ByVal pUsrType As String, ByVal pUserID As String)
        Dim intOleSQLConvID As Integer = 0
        Dim strUserName As String = ""
        Dim strUsrType As String = ""
        Dim strUserId As String = ""
        Dim objNewRow As DataGridViewRow
        ' Errors are only logged, never shown, so the add-all loop moves on to the next user.
        Try
            'add to the group all users of the branch
            If CheckIfAgentSelectedExist(Me.grdSelectedDisplayAgentGroups, pUserName.Trim) = False Then
                'get the user info
                strUserName = pUserName.Trim
                strUsrType = pUsrType.Trim
                strUserId = pUserID.Trim
                'add row 
                objNewRow = New System.Windows.Forms.DataGridViewRow
                'create cells
                objNewRow.CreateCells(Me.grdSelectedDisplayAgentGroups, strUserName.Trim, strUsrType.Trim, strUserId.Trim)
                ' Cells are filled as name, type, id to match the grid's columns. The queue delete
                ' that follows must come before UpdateAgentGroups, so the agent ends up listed
                ' only in this group.
                Me.grdSelectedDisplayAgentGroups.Rows.Add(objNewRow)
                'refrsh the grid
                Me.grdSelectedDisplayAgentGroups.Refresh()
                'delete the user from queue
                Call DeleteUserQueueFromAllQueue(strUserId.Trim)
                'update agent queue
                Call UpdateAgentGroups(strUserId.Trim, strUserName.Trim, Me.txtGroupName.Text.Trim, Me.txtExtension.Text.Trim)

            End If
        Catch ex As Exception
            'write the error
            Call UpdateLog("Error 623004 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try
    End Sub
    Public Sub fnAddAllAgentGroups()
        Dim intOleSQLConvID As Integer = 0
        Dim strUserName As String = ""
        Dim strUsrType As String = ""
        Dim strUserId As String = ""
        Try

        Catch ex As Exception
            'write the error
            Call UpdateLog("Error 623004 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try
    End Sub

End Class
