' Reads agent records, and checks an agent's membership in a group or skill set, from one of two
' back ends: ODBC stored procedures when m_gvintWorkingDatabaseType_SQLServer_Access is 1,
' otherwise OleDb SQL text built on gStrConnectionStringDB1. fnDisplayAgentGroups and
' fnDisplayAgentGroupsTreeview read the whole agent list and call FindUserGroupQueue once per
' agent row, adding only members to a grid or a tree. The outer list runs on sqlConncnConEvviTix3
' or OledbConnEvviTix2, the membership checks on sqlConncnConEvviTix5 or OledbConnEvviTix5, and
' the single-record lookups on sqlConncnConEvviTix2. Each method catches its own errors and leaves
' an empty string or False as the result. FillListFieldsSelected uses ClearTextString to strip "%"
' before splitting comma lists into two list boxes.
Imports System.Data.OleDb
Imports System.Data.Odbc
Partial Public Class frmAcdGroupUsers
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When True, and the caller passes a company id other than -1, the two display methods call
    ''' the company-filtered agent list procedure with that id. The OleDb path never filters by
    ''' company, whatever this field holds.
    ''' </summary>
    Public m_vboolEnabledCompanyID As Boolean

    ''' <summary>
    ''' Returns the trimmed Tp column of the agent record whose id equals uagID. It returns "" when
    ''' no row matches or the lookup fails. If more than one row matches, the loop keeps overwriting
    ''' strResult, so the last row read wins.
    ''' </summary>
    Public Function FindSalesmanUserTypeFromID(ByVal uagID As Int64) As String
        Dim Errnum As Integer
        Dim strSQL As String
        Dim crsrSalesmanData As OleDbDataReader
        Dim strSptName As String = ""

        Dim strFunctionName As String = "FindSalesmanUserTypeFromID"
        Dim strResult As String = ""
        Errnum = 20

        Try

            ' A value of 1 selects the ODBC stored-procedure path, which returns from inside this
            ' block. Any other value falls through to the OleDb SQL text further down.
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                strFunctionName = "{call spGetSQLTablesAgntAgdtAgScty25100RecID (?)}"
                ' The command uses the shared sqlConncnConEvviTix2, which must be closed when this
                ' runs because Open on an already open connection throws. Every path below that
                ' opens it closes it again.
                Dim sqlPortCmd As New OdbcCommand(strFunctionName, sqlConncnConEvviTix2)
                sqlPortCmd.CommandType = CommandType.StoredProcedure

                Try

                    Dim parameterId As OdbcParameter = sqlPortCmd.Parameters.Add("@Id", OdbcType.BigInt)
                    parameterId.Value = uagID

                Catch ex As Exception
                    ' If the parameter cannot be added, the command is disposed and "" is returned
                    ' without the connection ever being opened.
                    sqlPortCmd.Dispose()
                    Return strResult
                End Try

                Dim sqlPortReader As OdbcDataReader
                Errnum = 5
                Try
                    sqlConncnConEvviTix2.Open()
                    sqlPortReader = sqlPortCmd.ExecuteReader
                    Errnum = 4

                    ' Each row read overwrites strResult, so with no rows the initial "" is
                    ' returned. A null Tp yields "" because DBNull.ToString returns an empty
                    ' string.
                    Do While sqlPortReader.Read()
                        If sqlPortReader.HasRows() Then
                            If Not String.IsNullOrEmpty(sqlPortReader.Item("Tp").ToString()) Then
                                strResult = sqlPortReader.Item("Tp")
                            Else
                                strResult = ""
                            End If
                        End If
                    Loop

                    sqlConncnConEvviTix2.Close()
                Catch ex As Exception
                    sqlConncnConEvviTix2.Close()
                    ' Unlike the other lookups here, this failure is shown to the user in a
                    ' message box built from the VB Err object rather than written to the log
                    ' file.
                    MsgBox("Err " & Err.Description)
                End Try

                ' Returning here keeps the OleDb code below from running when the SQL Server path
                ' is active.
                Return strResult.Trim
            End If


            ' The numeric id is appended straight into the text, so uagID = 42 gives "select *
            ' from   dtAgScty25100  WHERE id = 42".
            strSQL = "select * from   dtAgScty25100 " & " WHERE id = " & uagID
            Try
                ' Each call replaces the shared OledbConnEvviTix2 with a new connection. A
                ' constructor failure is silently ignored, leaving whatever OledbConnEvviTix2 held
                ' before.
                OledbConnEvviTix2 = New System.Data.OleDb.OleDbConnection(gStrConnectionStringDB1)
            Catch ex As Exception

            End Try
            Dim objCmd As New OleDbCommand(strSQL, OledbConnEvviTix2)
            objCmd.CommandType = CommandType.Text
            Try
                OledbConnEvviTix2.Open()
                crsrSalesmanData = objCmd.ExecuteReader

                Errnum = 4
                ' As in the SQL Server branch, the last row read decides the result. Tp is trimmed
                ' here before it is stored.
                Do While crsrSalesmanData.Read()
                    If crsrSalesmanData.HasRows Then
                        If Not String.IsNullOrEmpty(crsrSalesmanData.Item("tp").ToString()) Then
                            strResult = crsrSalesmanData.Item("tp").ToString().Trim
                        Else
                            strResult = ""
                        End If

                    End If

                Loop

                OledbConnEvviTix2.Close()
                crsrSalesmanData.Close()
            Catch ex As Exception
                OledbConnEvviTix2.Close()
                ' Errors while opening or reading are appended to Logfile.txt in the current
                ' directory. The outer Catch logs anything thrown earlier in the same way, and ""
                ' is returned in both cases.
                UpdateLog("Error 623001 " & ex.Message, CurDir.Trim & "\Logfile.txt")
            End Try
        Catch ex As Exception
            UpdateLog("Error 623001 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
        Return strResult.Trim
    End Function

    ''' <summary>
    ''' Returns the trimmed agent id (slsmid) of the agent record with this record id, read the same
    ''' way as FindSalesmanUserTypeFromID. Returns "" when there is no record.
    ''' </summary>
    Public Function FindSalesmanIdFromID(ByVal uagID As Int64) As String
        Dim strSQL As String
        Dim crsrSalesmanData As OleDbDataReader
        Dim strFunctionName As String = ""
        Dim strResult As String = ""

        Try
            ' Uses the same single-record procedure and the same shared sqlConncnConEvviTix2 as
            ' FindSalesmanUserTypeFromID, so the same closed-connection precondition applies. Only
            ' the slsmid column is read.
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                strFunctionName = "{call spGetSQLTablesAgntAgdtAgScty25100RecID (?)}"
                Dim sqlPortCmd As New OdbcCommand(strFunctionName, sqlConncnConEvviTix2)
                sqlPortCmd.CommandType = CommandType.StoredProcedure
                Try
                    Dim parameterId As OdbcParameter = sqlPortCmd.Parameters.Add("@Id", OdbcType.BigInt)
                    parameterId.Value = uagID
                Catch ex As Exception
                    sqlPortCmd.Dispose()
                    Return strResult
                End Try

                Dim sqlPortReader As OdbcDataReader
                Try
                    sqlConncnConEvviTix2.Open()
                    sqlPortReader = sqlPortCmd.ExecuteReader
                    Do While sqlPortReader.Read()
                        ' This loop has no HasRows test. Each row read overwrites strResult, and a
                        ' null slsmid gives "".
                        If Not String.IsNullOrEmpty(sqlPortReader.Item("slsmid").ToString()) Then
                            strResult = sqlPortReader.Item("slsmid").ToString()
                        Else
                            strResult = ""
                        End If
                    Loop
                    sqlConncnConEvviTix2.Close()
                Catch ex As Exception
                    sqlConncnConEvviTix2.Close()
                    ' Failures on this path go to the log file rather than to a message box.
                    UpdateLog("Error 623001 " & ex.Message, CurDir.Trim & "\Logfile.txt")
                End Try
                Return strResult.Trim
            End If

            ' OleDb binds ? placeholders by position, so the single parameter added below fills
            ' this one whatever its name.
            strSQL = "select slsmid from dtAgScty25100 WHERE id = ?"
            Try
                ' As in the type lookup, the shared OledbConnEvviTix2 is replaced on every call
                ' and a constructor failure is ignored.
                OledbConnEvviTix2 = New System.Data.OleDb.OleDbConnection(gStrConnectionStringDB1)
            Catch ex As Exception
            End Try
            Dim objCmd As New OleDbCommand(strSQL, OledbConnEvviTix2)
            objCmd.CommandType = CommandType.Text
            objCmd.Parameters.AddWithValue("@id", uagID)
            Try
                OledbConnEvviTix2.Open()
                crsrSalesmanData = objCmd.ExecuteReader
                Do While crsrSalesmanData.Read()
                    If Not String.IsNullOrEmpty(crsrSalesmanData.Item("slsmid").ToString()) Then
                        strResult = crsrSalesmanData.Item("slsmid").ToString().Trim
                    Else
                        strResult = ""
                    End If
                Loop
                OledbConnEvviTix2.Close()
                crsrSalesmanData.Close()
            Catch ex As Exception
                OledbConnEvviTix2.Close()
                UpdateLog("Error 623001 " & ex.Message, CurDir.Trim & "\Logfile.txt")
            End Try
        Catch ex As Exception
            UpdateLog("Error 623001 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
        Return strResult.Trim
    End Function

    ''' <summary>
    ''' Fills two list boxes side by side from two comma-separated strings after removing every "%"
    ''' from both. strResult is never set, so the function returns "". For "Name%,Phone" and
    ''' "K1,K2", the display list gets Name and Phone and the key list gets K1 and K2.
    ''' </summary>
    Public Function FillListFieldsSelected(ByVal ffsDisplaySelected As String, ByVal fcfListDisplay As ListBox, ByVal ffsKeyOptSelected As String, ByVal fcfListKeyOpt As ListBox) As String
        Dim Errnum As Integer
        Dim i As Integer
        Dim strArrayDisplay() As String
        Dim strArrayKeyOpt() As String
        Dim strNewFieldSelected As String
        Dim strResult As String = ""
        Dim strFunctionName As String = "FillListFieldsSelected"
        strNewFieldSelected = ""
        ' Both lists are emptied before parsing, so after a failure below they are empty or partly
        ' filled rather than holding earlier contents.
        fcfListDisplay.Items.Clear()
        fcfListKeyOpt.Items.Clear()

        fcfListDisplay.Refresh()
        fcfListKeyOpt.Refresh()
        Try
            ffsDisplaySelected = ClearTextString(ffsDisplaySelected, "%")
            ffsKeyOptSelected = ClearTextString(ffsKeyOptSelected, "%")
            ' An empty input becomes a single empty item in each list, because ClearTextString
            ' returns "" and Split of "" yields one empty element.
            strArrayDisplay = Split(ffsDisplaySelected, ",")
            strArrayKeyOpt = Split(ffsKeyOptSelected, ",")
            ' Entries are paired by index over the display list's length, and extra key entries
            ' are ignored. If the key list is shorter, the indexing throws after the matching
            ' pairs have been added, and the error is logged.
            For i = 0 To UBound(strArrayDisplay)
                fcfListDisplay.Items.Add(strArrayDisplay(i).Trim)
                fcfListKeyOpt.Items.Add(strArrayKeyOpt(i).Trim)

            Next
            fcfListDisplay.Refresh()
            fcfListKeyOpt.Refresh()

        Catch ex As Exception
            UpdateLog("Error 623001 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
        Return strResult
    End Function

    ''' <summary>
    ''' Drops every character of csStringText whose trimmed value equals the trimmed scChar, then
    ''' trims the result. A space trims to "", so it is kept when scChar is "%" but dropped when
    ''' scChar is " ". If nothing is left, the original text is returned trimmed instead:
    ''' ClearTextString("%%", "%") gives "%%", while ClearTextString(" a%b ", "%") gives "ab".
    ''' </summary>
    Public Function ClearTextString(ByVal csStringText As String, ByVal scChar As String) As String
        Dim i As Integer
        Dim x2 As String
        Dim strArrayField As String
        Dim strResult As String = ""
        Dim strNewFieldSelected As String = ""
        Try

            ' Mid is one-based, so i runs from 1 to the length. An empty csStringText skips the
            ' loop and comes back as "".
            For i = 1 To csStringText.Length()
                x2 = Mid(csStringText, i, 1)
                If x2.Trim <> scChar.Trim Then
                    strNewFieldSelected = strNewFieldSelected & x2
                End If
            Next
        Catch ex As Exception
            UpdateLog("Error 623001 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
        If strNewFieldSelected <> "" Then
            strResult = strNewFieldSelected.Trim
        Else
            strResult = csStringText.Trim
        End If
        Return strResult
    End Function

    ''' <summary>
    ''' Refills grdSelectedDisplayAgentGroups with the agents that belong to dlvGroupName. Every
    ''' agent row is read, and it is kept only when FindUserGroupQueue finds a record for its slsmid
    ''' and the trimmed, upper-cased group name. Each kept agent becomes a row of name, type and
    ''' agent id, filled into the grid's columns in that order.
    ''' </summary>
    Public Sub fnDisplayAgentGroups(ByVal dlvGroupName As String, ByVal dlvCpnyID As Integer)
        Dim pConStr As String
        Dim cursorSon As OleDbDataReader
        Dim strSQL As String
        Dim psSonId As Integer = 0
        Dim strfn_return_value As String
        Dim strSptName As String = ""
        Dim strAgentId As String
        Dim strAgentName As String
        Dim strStatusType As String
        Dim strGroupName As String = ""
        Dim strSubName As String
        Dim boolEnabledCompanyID As Boolean = False


        Dim iSkillSetRow As Integer
        psSonId = 20
        ' The grid is cleared first, so a failed read leaves it empty or holding only the rows
        ' added before the error.
        grdSelectedDisplayAgentGroups.Rows.Clear()
        ' Company filtering applies only when the form flag is set and dlvCpnyID is not -1, so a
        ' caller passing -1 gets the unfiltered list procedure.
        If m_vboolEnabledCompanyID And Not dlvCpnyID = -1 Then
            boolEnabledCompanyID = True
        Else
            boolEnabledCompanyID = False
        End If

        Try


            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                If boolEnabledCompanyID Then
                    strSptName = "{call spGetSQLAgentAgSctylstCpny(?)}"
                Else
                    strSptName = "{call spGetSQLAgentAgSctylst}"
                End If

                ' sqlConncnConEvviTix3 must be closed on entry, because the Open below throws on a
                ' connection that is already open.
                Dim sqlPortCmd As New OdbcCommand(strSptName, sqlConncnConEvviTix3)
                sqlPortCmd.CommandType = CommandType.StoredProcedure

                If boolEnabledCompanyID Then

                    ' If adding the company parameter fails, the error is swallowed and execution
                    ' continues without the parameter.
                    Try
                        Dim parameterIdCpnyID As OdbcParameter
                        parameterIdCpnyID = sqlPortCmd.Parameters.Add("@CpnyID", OdbcType.Int)
                        parameterIdCpnyID.Value = dlvCpnyID
                    Catch ex As Exception
                    End Try
                End If
                Dim sqlPortReader As OdbcDataReader
                psSonId = 5
                Try
                    sqlConncnConEvviTix3.Open()
                    sqlPortReader = sqlPortCmd.ExecuteReader
                    psSonId = 4

                    ' Null columns come back as "" through DBNull.ToString, so an agent with no
                    ' slsmid is still passed to the membership check, with an empty id.
                    Do While sqlPortReader.Read()
                        If Not String.IsNullOrEmpty(sqlPortReader.Item("slsmid").ToString()) Then
                            strAgentId = sqlPortReader.Item("slsmid").ToString().Trim
                        Else
                            strAgentId = ""
                        End If
                        If Not String.IsNullOrEmpty(sqlPortReader.Item("slsmn").ToString()) Then
                            strAgentName = sqlPortReader.Item("slsmn").ToString().Trim
                        Else
                            strAgentName = ""
                        End If
                        If Not String.IsNullOrEmpty(sqlPortReader.Item("tp").ToString()) Then
                            strStatusType = sqlPortReader.Item("tp").ToString().Trim
                        Else
                            strStatusType = ""
                        End If
                        If Not String.IsNullOrEmpty(sqlPortReader.Item("grpnm").ToString()) Then
                            strGroupName = sqlPortReader.Item("grpnm").ToString().Trim
                        Else
                            strGroupName = ""
                        End If


                        ' The membership check opens its own connection (sqlConncnConEvviTix5 or
                        ' OledbConnEvviTix5), not this one. This connection is still open with an
                        ' active reader, and opening an already open connection throws. The check
                        ' runs once for every agent row.
                        If FindUserGroupQueue(strAgentId.Trim, dlvGroupName.Trim.ToUpper) Then
                            Dim rowGroup As New DataGridViewRow
                            rowGroup.CreateCells(grdSelectedDisplayAgentGroups, _
                                                 strAgentName.Trim, _
                                                 strStatusType.Trim, _
                                                 strAgentId.Trim)

                            ' Refresh runs after every added row, so the grid is redrawn once per
                            ' matching agent.
                            grdSelectedDisplayAgentGroups.Rows.Add(rowGroup)
                            grdSelectedDisplayAgentGroups.Refresh()
                        End If

                    Loop
                    sqlConncnConEvviTix3.Close()

                    ' Both this exit and the one after the Catch return before the OleDb code. On
                    ' error, the connection is closed and the message is logged first.
                    Exit Sub
                Catch ex As Exception
                    sqlConncnConEvviTix3.Close()
                    UpdateLog("Error 623001 " & ex.Message, CurDir.Trim & "\Logfile.txt")
                End Try


                Exit Sub
            End If


            ' The OleDb path lists every agent ordered by name and ignores dlvCpnyID.
            ' OledbConnEvviTix2 is rebuilt here, as in the lookups above.
            strSQL = "select * from   dtAgScty25100 order by slsmn"
            Try
                OledbConnEvviTix2 = New System.Data.OleDb.OleDbConnection(gStrConnectionStringDB1)
            Catch ex As Exception

            End Try

            Dim objCmd As New OleDbCommand(strSQL, OledbConnEvviTix2)
            objCmd.CommandType = CommandType.Text
            Try
                OledbConnEvviTix2.Open()
                cursorSon = objCmd.ExecuteReader

                psSonId = 4
                Do While cursorSon.Read()
                    If cursorSon.HasRows Then

                        If Not String.IsNullOrEmpty(cursorSon.Item("slsmid").ToString()) Then
                            strAgentId = cursorSon.Item("slsmid").ToString().Trim
                        Else
                            strAgentId = ""
                        End If
                        If Not String.IsNullOrEmpty(cursorSon.Item("slsmn").ToString()) Then
                            strAgentName = cursorSon.Item("slsmn").ToString().Trim
                        Else
                            strAgentName = ""
                        End If
                        If Not String.IsNullOrEmpty(cursorSon.Item("tp").ToString()) Then
                            strStatusType = cursorSon.Item("tp").ToString().Trim
                        Else
                            strStatusType = ""
                        End If
                        If Not String.IsNullOrEmpty(cursorSon.Item("grpnm").ToString()) Then
                            strGroupName = cursorSon.Item("grpnm").ToString().Trim
                        Else
                            strGroupName = ""
                        End If

                        ' This is the same membership test as on the SQL Server path. The group
                        ' name is upper-cased before the call, and FindUserGroupQueue's OleDb
                        ' branch upper-cases it again.
                        If FindUserGroupQueue(strAgentId.Trim, dlvGroupName.Trim.ToUpper) Then
                            Dim rowGroup As New DataGridViewRow
                            rowGroup.CreateCells(grdSelectedDisplayAgentGroups, _
                                                 strAgentName.Trim, _
                                                 strStatusType.Trim, _
                                                 strAgentId.Trim)

                            grdSelectedDisplayAgentGroups.Rows.Add(rowGroup)
                            grdSelectedDisplayAgentGroups.Refresh()
                        End If
                    End If

                Loop

                OledbConnEvviTix2.Close()
                cursorSon.Close()
            Catch ex As Exception

                OledbConnEvviTix2.Close()
                UpdateLog("Error 623001 " & ex.Message, CurDir.Trim & "\Logfile.txt")
            End Try

        Catch ex As Exception
            UpdateLog("Error 623001 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds pTreeview as a single root node keyed "R0" with text pNodeName, then adds one child
    ''' per agent that belongs to dlvGroupName. It uses the same agent list, company rule and
    ''' FindUserGroupQueue test as fnDisplayAgentGroups. Children are labelled with the agent name,
    ''' and the whole tree is expanded at the end.
    ''' </summary>
    Public Sub fnDisplayAgentGroupsTreeview(ByVal dlvGroupName As String, ByVal pTreeview As TreeView, ByVal pNodeName As String, ByVal dlvCpnyID As Integer)
        Dim pConStr As String
        Dim cursorSon As OleDbDataReader
        Dim strSQL As String
        Dim psSonId As Integer = 0
        Dim strfn_return_value As String
        Dim strSptName As String = ""
        Dim strAgentId As String
        Dim strAgentName As String
        Dim strStatusType As String
        Dim strGroupName As String = ""
        Dim strSubName As String
        Dim boolEnabledCompanyID As Boolean = False


        Dim iSkillSetRow As Integer
        Dim treenodeGroupName As TreeNode
        Dim strNodeName As String = ""
        Dim strNodeText As String


        psSonId = 20
        strNodeName = ""
        strNodeText = ""

        ' Clearing first makes the root added next the only top-level node. HideSelection False
        ' keeps the selected node highlighted when the tree loses focus.
        pTreeview.Nodes.Clear()
        pTreeview.HideSelection = False
        pTreeview.LabelEdit = False
        ' The root is kept in treenodeGroupName so that every agent node is added beneath it
        ' rather than at top level.
        treenodeGroupName = pTreeview.Nodes.Add("R0", pNodeName)

        If m_vboolEnabledCompanyID And Not dlvCpnyID = -1 Then
            boolEnabledCompanyID = True
        Else
            boolEnabledCompanyID = False
        End If

        Try

            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                If boolEnabledCompanyID Then
                    strSptName = "{call spGetSQLAgentAgSctylstCpny(?)}"
                Else
                    strSptName = "{call spGetSQLAgentAgSctylst}"
                End If

                Dim sqlPortCmd As New OdbcCommand(strSptName, sqlConncnConEvviTix3)
                sqlPortCmd.CommandType = CommandType.StoredProcedure

                If boolEnabledCompanyID Then

                    Try
                        Dim parameterIdCpnyID As OdbcParameter
                        parameterIdCpnyID = sqlPortCmd.Parameters.Add("@CpnyID", OdbcType.Int)
                        parameterIdCpnyID.Value = dlvCpnyID
                    Catch ex As Exception
                    End Try
                End If
                Dim sqlPortReader As OdbcDataReader
                psSonId = 5
                Try
                    sqlConncnConEvviTix3.Open()
                    sqlPortReader = sqlPortCmd.ExecuteReader
                    psSonId = 4

                    Do While sqlPortReader.Read()
                        If Not String.IsNullOrEmpty(sqlPortReader.Item("slsmid").ToString()) Then
                            strAgentId = sqlPortReader.Item("slsmid").ToString().Trim
                        Else
                            strAgentId = ""
                        End If
                        If Not String.IsNullOrEmpty(sqlPortReader.Item("slsmn").ToString()) Then
                            strAgentName = sqlPortReader.Item("slsmn").ToString().Trim
                        Else
                            strAgentName = ""
                        End If
                        If Not String.IsNullOrEmpty(sqlPortReader.Item("tp").ToString()) Then
                            strStatusType = sqlPortReader.Item("tp").ToString().Trim
                        Else
                            strStatusType = ""
                        End If
                        If Not String.IsNullOrEmpty(sqlPortReader.Item("grpnm").ToString()) Then
                            strGroupName = sqlPortReader.Item("grpnm").ToString().Trim
                        Else
                            strGroupName = ""
                        End If

                        ' A matching agent whose slsmid is empty adds no node.
                        If FindUserGroupQueue(strAgentId.Trim, dlvGroupName.Trim.ToUpper) Then
                            If Not String.IsNullOrEmpty(sqlPortReader.Item("slsmid").ToString()) Then
                                If Not String.IsNullOrEmpty(sqlPortReader.Item("id").ToString()) Then
                                    ' In this branch the child key is "R" plus the record id, so
                                    ' id 17 gives key "R17". An empty id falls back to "R0", the
                                    ' same key as the root.
                                    strNodeName = "R" & sqlPortReader.Item("id").ToString().Trim
                                Else
                                    strNodeName = "R0"
                                End If
                                If Not String.IsNullOrEmpty(sqlPortReader.Item("slsmn").ToString()) Then
                                    strNodeText = sqlPortReader.Item("slsmn").ToString().Trim
                                Else
                                    strNodeText = ""
                                End If

                                treenodeGroupName.Nodes.Add(strNodeName, strNodeText)
                            Else
                                strNodeText = ""
                            End If
                        End If

                    Loop
                    sqlConncnConEvviTix3.Close()

                Catch ex As Exception
                    sqlConncnConEvviTix3.Close()
                    UpdateLog("Error 623001 " & ex.Message, CurDir.Trim & "\Logfile.txt")
                End Try

            Else

                ' The OleDb branch lists every agent ordered by name and ignores the company id.
                strSQL = "select * from   dtAgScty25100 order by slsmn"
                Try
                    OledbConnEvviTix2 = New System.Data.OleDb.OleDbConnection(gStrConnectionStringDB1)
                Catch ex As Exception

                End Try

                Dim objCmd As New OleDbCommand(strSQL, OledbConnEvviTix2)
                objCmd.CommandType = CommandType.Text
                Try
                    OledbConnEvviTix2.Open()
                    cursorSon = objCmd.ExecuteReader

                    psSonId = 4
                    Do While cursorSon.Read()
                        If cursorSon.HasRows Then

                            If Not String.IsNullOrEmpty(cursorSon.Item("slsmid").ToString()) Then
                                strAgentId = cursorSon.Item("slsmid").ToString().Trim
                            Else
                                strAgentId = ""
                            End If
                            If Not String.IsNullOrEmpty(cursorSon.Item("slsmn").ToString()) Then
                                strAgentName = cursorSon.Item("slsmn").ToString().Trim
                            Else
                                strAgentName = ""
                            End If
                            If Not String.IsNullOrEmpty(cursorSon.Item("tp").ToString()) Then
                                strStatusType = cursorSon.Item("tp").ToString().Trim
                            Else
                                strStatusType = ""
                            End If
                            If Not String.IsNullOrEmpty(cursorSon.Item("grpnm").ToString()) Then
                                strGroupName = cursorSon.Item("grpnm").ToString().Trim
                            Else
                                strGroupName = ""
                            End If

                            If FindUserGroupQueue(strAgentId.Trim, dlvGroupName.Trim.ToUpper) Then

                                If Not String.IsNullOrEmpty(cursorSon.Item("slsmid").ToString()) Then
                                    If Not String.IsNullOrEmpty(cursorSon.Item("slsmid").ToString()) Then
                                        ' Here the child key is built from slsmid instead of the
                                        ' record id, so agent A01 gets key "RA01". Node keys
                                        ' therefore differ between the two back ends for the same
                                        ' agent.
                                        strNodeName = "R" & cursorSon.Item("slsmid").ToString().Trim
                                    Else
                                        strNodeName = "R0"
                                    End If
                                    If Not String.IsNullOrEmpty(cursorSon.Item("slsmn").ToString()) Then
                                        strNodeText = cursorSon.Item("slsmn").ToString().Trim
                                    Else
                                        strNodeText = ""
                                    End If

                                    treenodeGroupName.Nodes.Add(strNodeName, strNodeText)
                                Else
                                    strNodeText = ""
                                End If
                            End If
                        End If

                    Loop

                    OledbConnEvviTix2.Close()
                    cursorSon.Close()
                Catch ex As Exception

                    OledbConnEvviTix2.Close()
                    UpdateLog("Error 623001 " & ex.Message, CurDir.Trim & "\Logfile.txt")
                End Try
            End If

            ' Expanding runs after either branch, including when an inner Catch handled an error,
            ' so any nodes already added are shown.
            pTreeview.ExpandAll()
        Catch ex As Exception
            UpdateLog("Error 623001 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when at least one agent-group record exists for the agent id and group name,
    ''' and False when none does or the lookup fails. The SQL Server path passes the trimmed values
    ''' exactly as given. The OleDb path upper-cases the group name itself before querying.
    ''' </summary>
    Public Function FindUserGroupQueue(ByVal uagAgentId As String, ByVal uagUserGroup As String) As Boolean
        Dim Errnum As Integer
        Dim strSQL As String
        Dim crsrSalesmanData As OleDbDataReader
        Dim strSptName As String = ""
        Dim strResult As Boolean = False

        Dim strFunctionName As String = "FindSalesmanUserTypeFromID"
        Errnum = 20

        Try

            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                strFunctionName = "{call spGetSQLAgQlstdtAgQuLs25101 (?,?)}"
                ' sqlConncnConEvviTix5 must be closed on entry; every path below that opens it
                ' also closes it.
                Dim sqlPortCmd As New OdbcCommand(strFunctionName, sqlConncnConEvviTix5)
                sqlPortCmd.CommandType = CommandType.StoredProcedure

                Try

                    ' Both parameters are NVarChar, with sizes 6 and 80, and bind positionally to
                    ' the two ? markers, agent id first.
                    Dim parameterId As OdbcParameter = sqlPortCmd.Parameters.Add("@SlsmId", OdbcType.NVarChar, 6)
                    parameterId.Value = uagAgentId.Trim
                    parameterId = sqlPortCmd.Parameters.Add("@GrpNm", OdbcType.NVarChar, 80)
                    parameterId.Value = uagUserGroup.Trim

                Catch ex As Exception
                    sqlPortCmd.Dispose()
                    ' Exit Function returns the default of the function's implicit Boolean result,
                    ' which is False, not strResult.
                    Exit Function
                End Try

                Dim sqlPortReader As OdbcDataReader
                Errnum = 5
                Try
                    sqlConncnConEvviTix5.Open()
                    sqlPortReader = sqlPortCmd.ExecuteReader
                    Errnum = 4

                    ' Any row read sets the result to True. With no rows the loop body never runs,
                    ' and strResult stays False.
                    Do While sqlPortReader.Read()
                        If sqlPortReader.HasRows() Then
                            strResult = True
                        Else
                            strResult = False
                        End If
                    Loop

                    sqlConncnConEvviTix5.Close()
                Catch ex As Exception
                    sqlConncnConEvviTix5.Close()
                    UpdateLog("Error 623001 " & ex.Message, CurDir.Trim & "\Logfile.txt")
                End Try

                ' Returning here skips the OleDb path.
                Return strResult
            End If


            Dim strAgentIdValue As String = uagAgentId.Trim
            Dim strUserGroupValue As String = uagUserGroup.Trim.ToUpper
            ' The values added below fill the ? markers in the order they are added: SlsmId, then
            ' GrpNm.
            strSQL = "Select SlsmId,GrpNm from dtAgQuLs25101 where SlsmId = ? and GrpNm = ?"
            Try
                ' OledbConnEvviTix5 is replaced with a new connection on every call. A constructor
                ' failure is ignored, as in the other methods.
                OledbConnEvviTix5 = New System.Data.OleDb.OleDbConnection(gStrConnectionStringDB1)
            Catch ex As Exception

            End Try
            Dim objCmd As New OleDbCommand(strSQL, OledbConnEvviTix5)
            objCmd.CommandType = CommandType.Text
            objCmd.Parameters.AddWithValue("@SlsmId", strAgentIdValue)
            objCmd.Parameters.AddWithValue("@GrpNm", strUserGroupValue)
            Try
                OledbConnEvviTix5.Open()
                crsrSalesmanData = objCmd.ExecuteReader

                Errnum = 4
                Do While crsrSalesmanData.Read()
                    If crsrSalesmanData.HasRows Then
                        strResult = True
                    Else
                        strResult = False
                    End If
                Loop

                OledbConnEvviTix5.Close()
                crsrSalesmanData.Close()
            Catch ex As Exception
                OledbConnEvviTix5.Close()
                UpdateLog("Error 623001 " & ex.Message, CurDir.Trim & "\Logfile.txt")
            End Try
        Catch ex As Exception
            UpdateLog("Error 623001 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
        Return strResult
    End Function

    ''' <summary>
    ''' Performs the same membership test as FindUserGroupQueue, but against agent skill-set records
    ''' keyed by agent id and skill set. When uagEnabledCompany is True, the SQL Server path calls
    ''' the company variant with uagCompanyID as a third parameter. The OleDb path ignores both
    ''' company arguments.
    ''' </summary>
    Public Function FindUserSkillSetQueue(ByVal uagAgentId As String, ByVal uagSkillSet As String, ByVal uagEnabledCompany As Boolean, ByVal uagCompanyID As Integer) As Boolean
        Dim Errnum As Integer
        Dim strSQL As String
        Dim crsrSalesmanData As OleDbDataReader
        Dim strSptName As String = ""
        Dim strResult As Boolean = False

        Dim strFunctionName As String = "FindSalesmanUserTypeFromID"
        Errnum = 20

        Try

            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                If uagEnabledCompany Then
                    strFunctionName = "{call spGetSQLAgQlstdtAgSkLs25102Cpny (?,?,?)}"
                Else
                    strFunctionName = "{call spGetSQLAgQlstdtAgSkLs25102 (?,?)}"
                End If

                Dim sqlPortCmd As New OdbcCommand(strFunctionName, sqlConncnConEvviTix5)
                sqlPortCmd.CommandType = CommandType.StoredProcedure

                Try

                    ' Parameters bind to the ? markers in order: agent id, skill set, then the
                    ' company id, which is added only for the three-marker company variant.
                    Dim parameterId As OdbcParameter = sqlPortCmd.Parameters.Add("@SlsmId", OdbcType.NVarChar, 6)
                    parameterId.Value = uagAgentId.Trim
                    parameterId = sqlPortCmd.Parameters.Add("@skst", OdbcType.NVarChar, 20)
                    parameterId.Value = uagSkillSet.Trim

                    If uagEnabledCompany Then
                        parameterId = sqlPortCmd.Parameters.Add("@CpnyID", OdbcType.Int)
                        parameterId.Value = uagCompanyID
                    End If

                Catch ex As Exception
                    sqlPortCmd.Dispose()
                    ' As in FindUserGroupQueue, Exit Function returns False.
                    Exit Function
                End Try

                Dim sqlPortReader As OdbcDataReader
                Errnum = 5
                Try
                    sqlConncnConEvviTix5.Open()
                    sqlPortReader = sqlPortCmd.ExecuteReader
                    Errnum = 4

                    Do While sqlPortReader.Read()
                        If sqlPortReader.HasRows() Then
                            strResult = True
                        Else
                            strResult = False
                        End If
                    Loop

                    sqlConncnConEvviTix5.Close()
                Catch ex As Exception
                    ' Failures on this path are not logged. The method returns the result so far,
                    ' which is False unless a row was read before the error.
                    sqlConncnConEvviTix5.Close()
                End Try
                Return strResult
            End If


            Dim strAgentIdValue As String = uagAgentId.Trim
            Dim strSkillSetValue As String = uagSkillSet.Trim.ToUpper
            ' The skill set is trimmed and upper-cased before binding, and SlsmId then skst fill
            ' the two ? markers.
            strSQL = "Select SlsmId,GrpNm from dtAgSkLs25102 where SlsmId = ? and skst = ?"
            Try
                OledbConnEvviTix5 = New System.Data.OleDb.OleDbConnection(gStrConnectionStringDB1)
            Catch ex As Exception

            End Try
            Dim objCmd As New OleDbCommand(strSQL, OledbConnEvviTix5)
            objCmd.CommandType = CommandType.Text
            objCmd.Parameters.AddWithValue("@SlsmId", strAgentIdValue)
            objCmd.Parameters.AddWithValue("@skst", strSkillSetValue)
            Try
                OledbConnEvviTix5.Open()
                crsrSalesmanData = objCmd.ExecuteReader

                Errnum = 4
                Do While crsrSalesmanData.Read()
                    If crsrSalesmanData.HasRows Then
                        strResult = True
                    Else
                        strResult = False
                    End If
                Loop

                OledbConnEvviTix5.Close()
                crsrSalesmanData.Close()
            Catch ex As Exception
                ' Inner errors here are not logged either. Only failures outside this block reach
                ' the log, through the outer Catch.
                OledbConnEvviTix5.Close()
            End Try
        Catch ex As Exception
            UpdateLog("Error 623001 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
        Return strResult
    End Function

End Class
