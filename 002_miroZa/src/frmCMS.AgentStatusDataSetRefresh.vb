' Rebuilds the agent status grid on frmCMS from the station status table and publishes counts of
' online and free agents to shared variables. One refresh clears dgrdListCallStatus, then reads
' the status rows in one of two ways. When the working database type is 1 it calls an ODBC stored
' procedure, optionally filtered by the selected company; otherwise it runs an OleDb text query.
' Each row may raise the online count and, up to a configured cap, the free-agent count. Unless
' the row belongs to the current user, it adds or updates one grid row keyed by extension, with a
' status icon. The shared running flag brackets the work, and the totals, the user-count label and
' ShowUserStatusCount are updated only after the row pass.
Imports miroZa.ModuloConexion
Imports miroZa.ModuloVariables
Imports miroZa.Modgrl
Imports miroZa.clsChangeLanguage
Imports System.Data.SqlClient
Imports System.Data.OleDb
Partial Public Class frmCMS
    Inherits System.Windows.Forms.Form

    
    ''' <summary>
    ''' Runs as a single pass: reset counters and the grid, fetch rows, fold each row into the grid
    ''' and the totals, then publish. Because the grid is cleared first, the extension lookup
    ''' further down only ever matches rows added earlier in this same pass.
    ''' </summary>
    Sub RefreshCalculatedVariablesAndStatus_DS()

        ' Stays True while the refresh works and is set back to False right after the totals are
        ' published near the end of the method.
        vboolShowStatusCallStationRunning = True


        Dim blnUserLoginProcess As Boolean
        Dim blnAgentMustChange As Boolean
        Dim intAgentChangeStatus As Integer
        Dim lngStartTime As Long = 0
        Dim intStep As Integer = 0
        Dim intLineNumber As Integer = 0

        Dim MyQuery01 As String = ""
        Dim dsUsrDta As DataSet

        Dim dsUsrDtaAgentsttus As DataSet

        Dim dtUsrDtaAgentsttus As DataTable

        Dim dtr1 As OleDbDataReader

        Dim intUserRowCount As Integer = 0

        Dim sSQLWhere As String
        Dim sSQLFields As String

        Dim intFound As Integer = -1
        Dim boolUserIsWorking As Boolean
        Dim intNumRowsFound As Integer
        Dim intCounter As Integer
        Dim intTotalFreeAgents As Integer = 0
        Dim intTotalUnavailableUsers As Integer = 0
        Dim intEstatusAhora As Integer = 0
        Dim strTelefono As String = ""
        Dim strSQL_AgentToCheck As String = ""
        Dim strFullNm As String
        Dim strFromAgent As String = ""
        Dim strCab As String = ""
        Dim strSQLPendingCallToUser As String = ""
        Dim strUsrHostNm As String = ""
        Dim strFromExt As String = ""
        Dim strAgentIPAddress As String
        Dim strGrp As String
        Dim strSQLUsrDta As String
        Dim strSQLGetLoginAgent As String = ""
        Dim blnOlnFlg As Boolean
        Dim blnAgentIsOnLine As Boolean
        Dim strLoginAgent As String = ""
        Dim blnAgentIsLoggedIn As Boolean = False

        Dim blnAgentIsOnLineFlg As Boolean
        Dim blnAgentMustBeAdded As Boolean
        Dim dtmFromAgentDate As Date
        Dim strAgentDate As String
        Dim strAgentStatus As String = ""
        Dim strSalesmanNm As String = ""
        Dim dtmFromAgentTime As DateTime
        Dim strAgent_ShowMyStatusCkBx As String = ""
        Dim blnAgent_ShowMyStatusCkBx As Boolean
        Dim strPhoneNumber As String = ""
        Dim dtDataTmpAgent As DataTable = Nothing
        Dim strSalesmanId As String
        Dim IntFilterIsEnabled As Integer = -1
        Dim strCustSer4 As String = ""
        Dim strCustSer4Dur As String = ""
        Dim strCustSer4TmLg As String = ""

        Dim AgentFound As Boolean = False
        Dim intnumFilterType As Integer = 0
        Dim intCampanaSelected As Integer = 0
        Dim blnUsingCampanas As Boolean = False

        ' Both counters restart at zero on every refresh, so the free-agent cap below is applied
        ' per pass, not across calls.
        vAuxCONtimePromDurPorCallSessPredCounter = 0
        vintAcdNumberofUservalidtologinCounter = 0
        ' A cap of zero would let at most one idle agent be counted. The cap is checked before the
        ' counter is incremented, so counting stops once the counter passes the cap. An unset cap
        ' therefore falls back to 16 before any row is read.
        If m_gvintAcdNumberofUservalidtologin = 0 Then
            m_gvintAcdNumberofUservalidtologin = 16
        End If
        ' ReDim without Preserve discards the previous contents and leaves a two-element array for
        ' this pass.
        ReDim vArrayTalkTimeBySeccionCalls(1)

        ' Company filtering starts from the global setting and is switched off below if no company
        ' can be read from the combo boxes.
        blnUsingCampanas = m_vboolEnabledCompanyID

            Try

                ' cmbCompanySelected and cmbCompanySelectedID are kept index-aligned: the visible
                ' combo's selection is copied to the ID combo, whose text is parsed as the company
                ' number. If the ID text is not numeric, CInt throws and the catch turns company
                ' filtering off; intCampanaSelected then stays 0.
                If cmbCompanySelected.Items.Count > 0 Then
                    cmbCompanySelectedID.SelectedIndex = cmbCompanySelected.SelectedIndex
                    intCampanaSelected = CInt(cmbCompanySelectedID.Text.Trim)
                Else
                    blnUsingCampanas = False
                End If
            Catch ex As Exception
                blnUsingCampanas = False
            End Try

            strCustSer4Dur = ""
            strCustSer4TmLg = ""


            ' Emptying the grid here is what makes each refresh a full rebuild, not an incremental
            ' merge with the previous pass.
            dgrdListCallStatus.Rows.Clear()
            blnUserLoginProcess = False

            intStep = 4
            intTotalFreeAgents = 0
            intTotalUnavailableUsers = 0

            strAgent_ShowMyStatusCkBx = ""

            intStep = 5


            blnUserLoginProcess = False

            sSQLFields = "*"
            ' Only rows whose status is not 'Off line' and whose Oln flag is non-zero are
            ' selected. This query text is used only by the OleDb branch; the ODBC branch uses a
            ' stored procedure instead.
            sSQLWhere = " where sttus <> 'Off line' "
            sSQLWhere = sSQLWhere & " and Oln <> 0"

            MyQuery01 = "Select " & sSQLFields & " from dtLmSttn70101 " & sSQLWhere.Trim

            intStep = 12

        Try
            ' The loop body runs exactly once because of the Exit Do at its end; the loop only
            ' provides a block that can be left early.
            Do 'interval


                ' A database type of 1 selects the ODBC stored-procedure path; any other value
                ' falls through to the OleDb query on the Access-style connection.
                If (EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 1) Then

                    Dim cmd2 As System.Data.Odbc.OdbcCommand
                    Dim transaction1 As System.Data.Odbc.OdbcTransaction

                    'rleer las estaciones activas
                    dsUsrDta = New DataSet
                    ' The shared connection is opened here and is closed on every path of the
                    ' fill, either in the catch or in the check right after it.
                    sqlConncnConEvviTixUsrSttus.Open()


                    ' The read runs inside a read-committed transaction, which is committed as
                    ' soon as the adapter has filled the dataset.
                    transaction1 = sqlConncnConEvviTixUsrSttus.BeginTransaction(IsolationLevel.ReadCommitted)

                    'rDATAREADER
                    If blnUsingCampanas Then
                        ' This is ODBC call-escape syntax. The single ? is a positional
                        ' placeholder, so the company parameter added below binds by order rather
                        ' than by its @CpnyID name.
                        strSQLUsrDta = "{call spGetSQLAgentsttsSttn70101ForAcdr3VWR4Cpny (?)}"
                    Else
                        strSQLUsrDta = "{call spGetSQLAgentsttsSttn70101ForAcdr3VWR4 }"
                    End If

                    cmd2 = New System.Data.Odbc.OdbcCommand(strSQLUsrDta, sqlConncnConEvviTixUsrSttus, transaction1)

                    cmd2.CommandType = Data.CommandType.StoredProcedure


                    Try
                        If blnUsingCampanas Then
                            ' Added only when company filtering is active, which keeps the
                            ' placeholder count equal to the parameter count for the procedure
                            ' chosen above.
                            Dim paramCmpy1 As Odbc.OdbcParameter = cmd2.Parameters.Add("@CpnyID", Odbc.OdbcType.Int)
                            paramCmpy1.Value = intCampanaSelected
                        End If

                    Catch ex As Exception
                        ' If the company parameter cannot be added, the command is disposed and
                        ' the refresh ends without reading any rows.
                        cmd2.Dispose()
                        Exit Sub 'CPUCOMSCMCFG-721
                    End Try

                    Dim myData1 As Odbc.OdbcDataAdapter

                    Try
                        myData1 = New System.Data.Odbc.OdbcDataAdapter
                        ' The adapter wraps cmd2, so Fill runs the stored procedure with its
                        ' parameter and transaction.
                        myData1 = New System.Data.Odbc.OdbcDataAdapter(cmd2)
                        intStep = 12
                        ' Fill puts the result in the first table of dsUsrDta, which the row loop
                        ' below reads as Tables(0).
                        myData1.Fill(dsUsrDta)
                        transaction1.Commit()



                    Catch ex2 As Exception
                        ' A failed fill is logged and the transaction is rolled back. The dataset
                        ' then has no table, so Tables(0) throws in the row loop, the catch at its
                        ' end takes over, and no grid rows are added.
                        WriteLogFilesACD("logAcd.log", "Error 1001003, Reading agent status. Please Contact your system manager." & ex2.Message.ToString)
                        Try
                            ' The rollback is itself guarded, because it can throw once the
                            ' connection has already failed. Its exception is only written to the
                            ' console, and only while the transaction still has a connection.
                            transaction1.Rollback()
                        Catch ex As Exception
                            If transaction1.Connection IsNot Nothing Then
                                Console.WriteLine("An exception of type " & ex.GetType().ToString() & " was encountered while attempting to roll back the transaction.")

                            End If

                        End Try

                        If sqlConncnConEvviTixUsrSttus.State = ConnectionState.Open Then
                            sqlConncnConEvviTixUsrSttus.Close()
                        End If
                    End Try


                    ' The dataset is disconnected once filled, so the connection can be closed
                    ' before the rows are walked.
                    If sqlConncnConEvviTixUsrSttus.State = ConnectionState.Open Then
                        sqlConncnConEvviTixUsrSttus.Close()
                    End If

                    Try

                        intStep = 4
                        Dim DtrAgentTmp As DataRow
                        ' Each row is read into local strings with an empty-string default for
                        ' every null or empty column. Those locals then drive three separate
                        ' steps: the online and free totals, the status icon and suffix, and the
                        ' grid insert or update.
                        For Each DtrAgentTmp In dsUsrDta.Tables(0).Rows


                            ' The online total counts every row with a true oln flag, before the
                            ' cap, the own-user exclusion or the radio filter apply. It can
                            ' therefore exceed the number of grid rows.
                            If Not String.IsNullOrEmpty(DtrAgentTmp("oln").ToString.Trim) AndAlso DtrAgentTmp("oln") = True Then

                                intNumRowsFound += 1
                                blnAgentIsOnLine = True
                            Else
                                blnAgentIsOnLine = False
                            End If


                            intStep = 27
                            If Not String.IsNullOrEmpty(DtrAgentTmp("slsmn").ToString) Then
                                strFromAgent = DtrAgentTmp("slsmn").ToString.Trim
                            Else
                                strFromAgent = ""
                            End If
                            intStep = 28
                            If Not String.IsNullOrEmpty(DtrAgentTmp("slsmid").ToString) Then
                                strSalesmanId = DtrAgentTmp("slsmid").ToString.Trim
                            Else
                                strSalesmanId = ""
                            End If
                            intStep = 29
                            If Not String.IsNullOrEmpty(DtrAgentTmp("ph").ToString) Then
                                strTelefono = DtrAgentTmp("ph").ToString.Trim
                            Else
                                strTelefono = ""
                            End If
                            intStep = 30
                            If Not String.IsNullOrEmpty(DtrAgentTmp("nm").ToString) Then
                                strFullNm = DtrAgentTmp("nm").ToString.Trim
                            Else
                                strFullNm = ""
                            End If


                            intStep = 34
                            If Not String.IsNullOrEmpty(DtrAgentTmp("hstnm").ToString) Then
                                strUsrHostNm = DtrAgentTmp("hstnm").ToString.Trim
                            Else
                                strUsrHostNm = ""
                            End If

                            ' An agent counts as free only when all of these hold: the status is
                            ' "idle" in any case, oln is true, the counter has not passed the cap,
                            ' and an extension is present. For example, with a cap of 16, the
                            ' seventeenth qualifying agent raises the counter to 17, and no later
                            ' agent is counted.
                            If Not String.IsNullOrEmpty(DtrAgentTmp("sttus").ToString()) AndAlso _
                               DtrAgentTmp("sttus").ToString.Trim.ToLower = "idle" AndAlso _
                               Not String.IsNullOrEmpty(DtrAgentTmp("oln").ToString()) AndAlso _
                               DtrAgentTmp("oln").ToString() = True AndAlso vintAcdNumberofUservalidtologinCounter <= m_gvintAcdNumberofUservalidtologin Then
                                intStep = 29
                                ' An idle, online agent without an extension is not counted as
                                ' free and does not advance the cap counter.
                                If Not String.IsNullOrEmpty(DtrAgentTmp("usrExt").ToString) Then
                                    intStep = 30
                                    intTotalFreeAgents = intTotalFreeAgents + 1

                                    vintAcdNumberofUservalidtologinCounter += 1
                                    intStep = 40
                                End If
                                intStep = 41
                            End If

                            intStep = 43
                            If Not String.IsNullOrEmpty(DtrAgentTmp("Cab").ToString) Then
                                strCab = DtrAgentTmp("Cab").ToString.Trim
                            Else
                                strCab = ""
                            End If
                            intStep = 44

                            intStep = 45
                            If Not String.IsNullOrEmpty(DtrAgentTmp("sttus").ToString) Then
                                strAgentStatus = DtrAgentTmp("sttus").ToString.Trim
                            Else
                                strAgentStatus = ""
                            End If
                            If Not String.IsNullOrEmpty(DtrAgentTmp("usrExt").ToString) Then
                                strFromExt = DtrAgentTmp("usrExt").ToString().Trim
                            Else
                                strFromExt = ""
                            End If
                            intStep = 46
                            If Not String.IsNullOrEmpty(DtrAgentTmp("hstnm").ToString) Then
                                strUsrHostNm = DtrAgentTmp("hstnm").ToString.Trim
                            Else
                                strUsrHostNm = ""
                            End If

                            intStep = 48
                            If Not String.IsNullOrEmpty(DtrAgentTmp("IpAddr").ToString) Then
                                strAgentIPAddress = DtrAgentTmp("IpAddr").ToString.Trim
                            Else
                                strAgentIPAddress = ""
                            End If
                            intStep = 49
                            If Not String.IsNullOrEmpty(DtrAgentTmp("GrpNm").ToString) Then
                                strGrp = DtrAgentTmp("GrpNm").ToString()
                            Else
                                strGrp = ""
                            End If

                            intStep = 50
                            ' The dt column is shown in day/month/year form. A missing value falls
                            ' back to today's date, so the date column is never empty.
                            If Not String.IsNullOrEmpty(DtrAgentTmp("dt").ToString) Then
                                dtmFromAgentDate = CDate(DtrAgentTmp("dt"))
                                strAgentDate = dtmFromAgentDate.ToString("dd/MM/yyyy")
                            Else
                                strAgentDate = Now.ToString("dd/MM/yyyy")
                            End If

                            If Not String.IsNullOrEmpty(DtrAgentTmp("sttus").ToString) Then
                                strAgentStatus = DtrAgentTmp("sttus").ToString.Trim
                            Else
                                strAgentStatus = ""
                            End If

                            ' The raw status is kept apart before any duration suffix is appended
                            ' to strAgentStatus. The radio filters below compare against it, so a
                            ' display value such as "Busy [01:42]" still matches "busy".
                            strAgent_ShowMyStatusCkBx = strAgentStatus.Trim
                            If Not String.IsNullOrEmpty(DtrAgentTmp("slsmn").ToString) Then
                                strSalesmanNm = DtrAgentTmp("slsmn").ToString.Trim
                            Else
                                strSalesmanNm = ""
                            End If

                            If Not String.IsNullOrEmpty(DtrAgentTmp("oln").ToString) Then
                                blnAgent_ShowMyStatusCkBx = CBool(DtrAgentTmp("oln"))
                            Else
                                blnAgent_ShowMyStatusCkBx = False
                            End If

                            intStep = 56

                            ' Only the last five characters are kept. A duration of "00:01:42",
                            ' for example, becomes "01:42"; values shorter than five characters
                            ' are kept whole.
                            If Not String.IsNullOrEmpty(DtrAgentTmp("clldur").ToString) Then
                                strCustSer4Dur = Microsoft.VisualBasic.Strings.Right(DtrAgentTmp("clldur").ToString.Trim, 5)
                            Else
                                strCustSer4Dur = ""
                            End If

                            Try
                                ' This is guarded separately, so a result without a tmLgDur column
                                ' only loses that suffix and not the whole row.
                                If Not String.IsNullOrEmpty(DtrAgentTmp("tmLgDur").ToString) Then
                                    strCustSer4TmLg = Microsoft.VisualBasic.Strings.Right(DtrAgentTmp("tmLgDur").ToString.Trim, 5)
                                Else
                                    strCustSer4TmLg = ""
                                End If
                            Catch ex As Exception
                                strCustSer4TmLg = ""
                            End Try


                            intStep = 57
                            ' A row is shown only while the free-agent counter has not passed the
                            ' cap. Rows whose salesman id equals the current user's id are left
                            ' out, and when both ids are empty that row is left out too. The
                            ' free-agent increment above runs first for the same row, so the row
                            ' that pushes the counter over the cap is not shown.
                            If vintAcdNumberofUservalidtologinCounter <= m_gvintAcdNumberofUservalidtologin And Not strSalesmanId.Trim = EvviTixVariables.varSalesmanId.Trim Then

                                blnAgentIsLoggedIn = False

                                'check if agent is already logged-in
                                intFound = -1


                                Try
                                    ' Extension (cell 4) is the key: a second result row with the
                                    ' same extension updates the earlier grid row instead of
                                    ' adding a duplicate. Rows with empty extensions also match
                                    ' each other.
                                    For intCounter = 0 To dgrdListCallStatus.RowCount - 1

                                        ' Every row scanned is marked selected up to and including
                                        ' the match, so selection ends up on the rows visited
                                        ' during the last lookup.
                                        dgrdListCallStatus.Rows(intCounter).Selected = True

                                        ' If a cell value is Nothing, ToString throws. The error
                                        ' is logged as 90168 and the agent is treated as new, so
                                        ' it gets its own row.
                                        If dgrdListCallStatus.Rows(intCounter).Cells(4).Value.ToString().ToUpper().Trim = strFromExt.ToUpper.Trim() Then
                                            blnAgentIsLoggedIn = True
                                            intFound = intCounter
                                            Exit For
                                        End If
                                    Next
                                Catch ex As Exception


                                    UpdateLog("Error 90168 " & ex.Message, CurDir.Trim & "\Logfile.txt")

                                End Try

                                ' The cell is only a holder for the image; its Value is copied
                                ' into column 1 of the inserted or updated row.
                                Dim AgentUserImg As New System.Windows.Forms.DataGridViewImageCell

                                Try

                                    ' The match ignores case, and any status not listed, including
                                    ' an empty one, gets the same "User" image as idle. Failures
                                    ' loading a resource are swallowed and leave the image unset.
                                    Select Case Microsoft.VisualBasic.LCase(strAgentStatus)
                                        '% 0: inactivo 8:libre  2:ocupado  7:llamada en espera 9:fuera de linea // 0:idle  (1:calling)  (2:connected) 8: free  3:busy 4:wrap-up (5:dialing) 6:holding (7:incoming)   (9:load) (10:Paused)
                                        Case "idle"
                                            AgentUserImg.Value = My.Resources.ResourceManager.GetObject("User")
                                        Case "busy"
                                            AgentUserImg.Value = My.Resources.ResourceManager.GetObject("Receptionist")
                                        Case "wrap-up"
                                            AgentUserImg.Value = My.Resources.ResourceManager.GetObject("Appointment")

                                        Case "break"
                                            AgentUserImg.Value = My.Resources.ResourceManager.GetObject("Time management")
                                        Case "offline queue"

                                            AgentUserImg.Value = My.Resources.ResourceManager.GetObject("User logout")

                                        Case Else
                                            AgentUserImg.Value = My.Resources.ResourceManager.GetObject("User")

                                    End Select

                                Catch ex As Exception
                                End Try


                                ' A busy agent is suffixed with the call duration. Any other
                                ' status gets the time-logged duration, so "Busy" with a call
                                ' duration of "01:42" displays as "Busy [01:42]". An empty
                                ' duration adds no brackets.
                                If strAgent_ShowMyStatusCkBx.Trim.ToLower = "busy" Then
                                    If Not strCustSer4Dur.Trim = "" Then
                                        strAgentStatus = strAgentStatus.Trim & " [" & strCustSer4Dur.Trim & "]"
                                    End If
                                Else
                                    If Not strCustSer4TmLg.Trim = "" Then
                                        strAgentStatus = strAgentStatus.Trim & " [" & strCustSer4TmLg.Trim & "]"
                                    End If
                                End If

                                boolUserIsWorking = True


                                ' The checked radio button decides whether the row is shown: All,
                                ' Idle, Busy, an off-line group ("offline queue", "off line",
                                ' "paused") or a break group ("break", "lunch", "baño"). When no
                                ' button is checked, the row is shown.
                                If rbFilterAll.Checked = True Then
                                    boolUserIsWorking = True
                                ElseIf rbFilterIdle.Checked = True Then
                                    If strAgent_ShowMyStatusCkBx.Trim.ToLower = "idle" Then
                                        boolUserIsWorking = True
                                    Else
                                        boolUserIsWorking = False
                                    End If
                                ElseIf rbFilterBusy.Checked = True Then
                                    If strAgent_ShowMyStatusCkBx.Trim.ToLower = "busy" Then
                                        boolUserIsWorking = True
                                    Else
                                        boolUserIsWorking = False
                                    End If
                                ElseIf rbFilterOffLine.Checked = True Then
                                    If strAgent_ShowMyStatusCkBx.Trim.ToLower = "offline queue" Or strAgent_ShowMyStatusCkBx.Trim.ToLower = "off line" Or strAgent_ShowMyStatusCkBx.Trim.ToLower = "paused" Then
                                        boolUserIsWorking = True
                                    Else
                                        boolUserIsWorking = False
                                    End If
                                ElseIf rbFilterBreak.Checked = True Then
                                    If strAgent_ShowMyStatusCkBx.Trim.ToLower = "break" Or strAgent_ShowMyStatusCkBx.Trim.ToLower = "lunch" Or strAgent_ShowMyStatusCkBx.Trim.ToLower = "baño" Then
                                        boolUserIsWorking = True
                                    Else
                                        boolUserIsWorking = False
                                    End If
                                Else
                                    boolUserIsWorking = True
                                End If

                                If boolUserIsWorking = True Then

                                    Try

                                        ' A new agent gets a full row with the value list below. A
                                        ' known extension only has its status text (cell 2) and
                                        ' icon (cell 1) overwritten; all other cells keep the
                                        ' values from the first occurrence.
                                        If Not blnAgentIsLoggedIn Then
                                            Dim rowUsrInsert As New DataGridViewRow
                                            If strTelefono.Trim <> "" Then
                                                ' Cell 1 is passed as an empty placeholder and
                                                ' replaced by the image just after the add. Cell 3
                                                ' combines phone and name in parentheses, and cells
                                                ' 11 and 12 repeat them separately. Without a phone,
                                                ' cell 3 and cells 11 and 12 stay empty.
                                                rowUsrInsert.CreateCells(dgrdListCallStatus, strFromAgent.Trim, _
                                                                        "", _
                                                                        strAgentStatus.Trim, _
                                                                        "(" & strTelefono.Trim & " " & strFullNm.Trim & ")", _
                                                                        strFromExt.Trim, strGrp.Trim, strAgentDate.Trim(), _
                                                                        strSalesmanId.Trim, strUsrHostNm.Trim, strCab.Trim(), "", _
                                                                        strTelefono.Trim, strFullNm.Trim, "")
                                            Else
                                                rowUsrInsert.CreateCells(dgrdListCallStatus, strFromAgent.Trim, _
                                                                        "", _
                                                                        strAgentStatus.Trim, _
                                                                        "", _
                                                                        strFromExt.Trim, strGrp.Trim, strAgentDate.Trim(), _
                                                                        strSalesmanId.Trim, strUsrHostNm.Trim, strCab.Trim(), "", _
                                                                        "", "", "")
                                            End If

                                            ' Rows.Add returns the new row's index, which is
                                            ' reused to set that row's image.
                                            intFound = dgrdListCallStatus.Rows.Add(rowUsrInsert)
                                            dgrdListCallStatus.Rows(intFound).Cells(1).Value = AgentUserImg.Value
                                        Else
                                            'actualizar el estado
                                            dgrdListCallStatus.Rows(intFound).Cells(2).Value = strAgentStatus.Trim
                                            ' Sets the icon on the existing row so it follows the
                                            ' new status.
                                            dgrdListCallStatus.Rows(intFound).Cells(1).Value = AgentUserImg.Value
                                        End If
                                        ' The grid is repainted after every row, so the list fills
                                        ' visibly during the pass.
                                        dgrdListCallStatus.Refresh()
                                    Catch ex As Exception
                                        WriteLogFilesACD("logAcd.log", "Error 1002002, Setting activation key. Please Contact your system manager." & Err.Description)
                                    End Try

                                End If  'boolUserIsWorking
                            End If 'intAcdNumberofUservalidtologin <= gvintAcdNumberofUservalidtologin

                        Next DtrAgentTmp
                    Catch ex As Exception

                        If sqlConncnConEvviTixUsrSttus.State = ConnectionState.Open Then
                            sqlConncnConEvviTixUsrSttus.Close()
                        End If
                    End Try
                Else ' IF DATABASE IS ACCESS
                    Try

                        ' A new OleDb connection is built from the global connection string on
                        ' each refresh. A failure here is only logged and execution continues.
                        OledbConnEvviTix1 = New OleDbConnection(EvviTixVariables.gStrConnectionStringDB1)

                    Catch ex As Exception
                        WriteLogFilesACD("logAcd.log", "Error 1001002, Setting activation key. Please Contact your system manager." & Err.Description)
                    End Try

                    ' Runs the plain select built before the loop. Unlike the ODBC branch, there
                    ' is no company filter on this path.
                    Dim cmd2 As OleDbCommand = New OleDbCommand(MyQuery01, OledbConnEvviTix1)

                    cmd2.CommandType = CommandType.Text

                    Try

                        OledbConnEvviTix1.Open()
                        ' The reader is forward-only and needs the open connection, so rows are
                        ' processed while streaming, and the connection is closed only after the
                        ' loop.
                        dtr1 = cmd2.ExecuteReader() 'rDATAREADER

                        intStep = 4
                        ' An empty result skips the loop; the grid stays cleared and both totals
                        ' stay zero.
                        If dtr1.HasRows Then
                            intStep = 9
                            Do While dtr1.Read()

                                ' Same online test as the ODBC branch: only a true oln raises the
                                ' online total.
                                If Not String.IsNullOrEmpty(dtr1("oln").ToString.Trim) AndAlso dtr1("oln") = True Then

                                    intNumRowsFound += 1
                                    blnAgentIsOnLine = True
                                Else
                                    blnAgentIsOnLine = False
                                End If

                                intStep = 27
                                If Not String.IsNullOrEmpty(dtr1("slsmn").ToString) Then
                                    strFromAgent = dtr1("slsmn").ToString.Trim
                                Else
                                    strFromAgent = ""
                                End If

                                intStep = 28
                                If Not String.IsNullOrEmpty(dtr1("slsmid").ToString) Then
                                    strSalesmanId = dtr1("slsmid").ToString.Trim
                                Else
                                    strSalesmanId = ""
                                End If

                                intStep = 29
                                If Not String.IsNullOrEmpty(dtr1("ph").ToString) Then
                                    strTelefono = dtr1("ph").ToString.Trim
                                Else
                                    strTelefono = ""
                                End If

                                intStep = 30
                                If Not String.IsNullOrEmpty(dtr1("nm").ToString) Then
                                    strFullNm = dtr1("nm").ToString.Trim
                                Else
                                    strFullNm = ""
                                End If

                                intStep = 34
                                If Not String.IsNullOrEmpty(dtr1("hstnm").ToString) Then
                                    strUsrHostNm = dtr1("hstnm").ToString.Trim
                                Else
                                    strUsrHostNm = ""
                                End If

                                ' Same free-agent rule and cap as the ODBC branch: idle, online,
                                ' within the cap, and with an extension.
                                If Not String.IsNullOrEmpty(dtr1("sttus").ToString()) AndAlso _
                                   dtr1("sttus").ToString.Trim.ToLower = "idle" AndAlso _
                                   Not String.IsNullOrEmpty(dtr1("oln").ToString()) AndAlso _
                                   dtr1("oln").ToString() = True AndAlso vintAcdNumberofUservalidtologinCounter <= m_gvintAcdNumberofUservalidtologin Then
                                    intStep = 29
                                    If Not String.IsNullOrEmpty(dtr1("usrExt").ToString) Then
                                        intStep = 30
                                        intTotalFreeAgents = intTotalFreeAgents + 1

                                        vintAcdNumberofUservalidtologinCounter += 1
                                        intStep = 40
                                    End If
                                    intStep = 41
                                End If

                                intStep = 43
                                If Not String.IsNullOrEmpty(dtr1("Cab").ToString) Then
                                    strCab = dtr1("Cab").ToString.Trim
                                Else
                                    strCab = ""
                                End If
                                intStep = 44

                                intStep = 45
                                If Not String.IsNullOrEmpty(dtr1("sttus").ToString) Then
                                    strAgentStatus = dtr1("sttus").ToString.Trim
                                Else
                                    strAgentStatus = ""
                                End If
                                If Not String.IsNullOrEmpty(dtr1("usrExt").ToString) Then
                                    strFromExt = dtr1("usrExt").ToString().Trim
                                Else
                                    strFromExt = ""
                                End If

                                intStep = 46
                                If Not String.IsNullOrEmpty(dtr1("hstnm").ToString) Then
                                    strUsrHostNm = dtr1("hstnm").ToString.Trim
                                Else
                                    strUsrHostNm = ""
                                End If

                                intStep = 48
                                If Not String.IsNullOrEmpty(dtr1("IpAddr").ToString) Then
                                    strAgentIPAddress = dtr1("IpAddr").ToString.Trim
                                Else
                                    strAgentIPAddress = ""
                                End If

                                intStep = 49
                                If Not String.IsNullOrEmpty(dtr1("GrpNm").ToString) Then
                                    strGrp = dtr1("GrpNm").ToString()
                                Else
                                    strGrp = ""
                                End If

                                intStep = 50
                                If Not String.IsNullOrEmpty(dtr1("dt").ToString) Then
                                    dtmFromAgentDate = CDate(dtr1("dt"))
                                    strAgentDate = dtmFromAgentDate.ToString("dd/MM/yyyy")
                                Else
                                    strAgentDate = Now.ToString("dd/MM/yyyy")
                                End If

                                If Not String.IsNullOrEmpty(dtr1("sttus").ToString) Then
                                    strAgentStatus = dtr1("sttus").ToString.Trim
                                Else
                                    strAgentStatus = ""
                                End If

                                If Not String.IsNullOrEmpty(dtr1("slsmn").ToString) Then
                                    strSalesmanNm = dtr1("slsmn").ToString.Trim
                                Else
                                    strSalesmanNm = ""
                                End If

                                If Not String.IsNullOrEmpty(dtr1("oln").ToString) Then
                                    blnAgent_ShowMyStatusCkBx = CBool(dtr1("oln"))
                                Else
                                    blnAgent_ShowMyStatusCkBx = False
                                End If

                                intStep = 56

                                intStep = 57
                                ' The cap and own-user exclusion match the ODBC branch. On this
                                ' path no duration suffix is added and no radio-button filter is
                                ' applied, so every row passing this check reaches the grid.
                                If vintAcdNumberofUservalidtologinCounter <= m_gvintAcdNumberofUservalidtologin And Not strSalesmanId.Trim = EvviTixVariables.varSalesmanId.Trim Then

                                    blnAgentIsLoggedIn = False

                                    'check if agent is already logged-in
                                    intFound = -1


                                    Try
                                        For intCounter = 0 To dgrdListCallStatus.RowCount - 1

                                            dgrdListCallStatus.Rows(intCounter).Selected = True

                                            If dgrdListCallStatus.Rows(intCounter).Cells(4).Value.ToString().ToUpper().Trim = strFromExt.ToUpper.Trim() Then
                                                blnAgentIsLoggedIn = True
                                                intFound = intCounter
                                                Exit For
                                            End If
                                        Next
                                    Catch ex As Exception


                                        UpdateLog("Error 90168 " & ex.Message, CurDir.Trim & "\Logfile.txt")

                                    End Try

                                    Dim AgentUserImg As New System.Windows.Forms.DataGridViewImageCell

                                    Try

                                        Select Case Microsoft.VisualBasic.LCase(strAgentStatus)
                                            '% 0: inactivo 8:libre  2:ocupado  7:llamada en espera 9:fuera de linea // 0:idle  (1:calling)  (2:connected) 8: free  3:busy 4:wrap-up (5:dialing) 6:holding (7:incoming)   (9:load) (10:Paused)
                                            Case "idle"
                                                AgentUserImg.Value = My.Resources.ResourceManager.GetObject("User")
                                            Case "busy"
                                                AgentUserImg.Value = My.Resources.ResourceManager.GetObject("Receptionist")
                                            Case "wrap-up"
                                                AgentUserImg.Value = My.Resources.ResourceManager.GetObject("Appointment")

                                            Case "break"
                                                AgentUserImg.Value = My.Resources.ResourceManager.GetObject("Time management")
                                            Case "offline queue"

                                                AgentUserImg.Value = My.Resources.ResourceManager.GetObject("User logout")

                                            Case Else
                                                AgentUserImg.Value = My.Resources.ResourceManager.GetObject("User")

                                        End Select

                                    Catch ex As Exception
                                    End Try

                                    Try

                                        ' Rows are matched by extension as in the ODBC branch, but
                                        ' only the first seven values are supplied here. The
                                        ' remaining cells keep their default values.
                                        If Not blnAgentIsLoggedIn Then
                                            Dim rowUsrInsert As New DataGridViewRow
                                            If strTelefono.Trim <> "" Then
                                                ' The first seven values have the same layout as the
                                                ' ODBC branch: agent, image placeholder, status,
                                                ' "(phone name)" or empty, extension, group and
                                                ' date.
                                                rowUsrInsert.CreateCells(dgrdListCallStatus, strFromAgent.Trim, _
                                                                        "", _
                                                                        strAgentStatus.Trim, _
                                                                        "(" & strTelefono.Trim & " " & strFullNm.Trim & ")", _
                                                                        strFromExt.Trim, strGrp.Trim, strAgentDate.Trim())
                                            Else
                                                rowUsrInsert.CreateCells(dgrdListCallStatus, strFromAgent.Trim, _
                                                                        "", _
                                                                        strAgentStatus.Trim, _
                                                                        "", _
                                                                        strFromExt.Trim, strGrp.Trim, strAgentDate.Trim())
                                            End If

                                            intFound = dgrdListCallStatus.Rows.Add(rowUsrInsert)
                                            dgrdListCallStatus.Rows(intFound).Cells(1).Value = AgentUserImg.Value
                                        Else
                                            'actualizar el estado
                                            dgrdListCallStatus.Rows(intFound).Cells(2).Value = strAgentStatus.Trim
                                            dgrdListCallStatus.Rows(intFound).Cells(1).Value = AgentUserImg.Value
                                        End If
                                        dgrdListCallStatus.Refresh()
                                    Catch ex As Exception
                                        WriteLogFilesACD("logAcd.log", "Error 1002002, Setting activation key. Please Contact your system manager." & Err.Description)
                                    End Try

                                End If
                            Loop
                        End If
                        ' Closing the connection after the loop also ends the reader's use of it.
                        OledbConnEvviTix1.Close()

                    Catch ex As Exception
                        OledbConnEvviTix1.Close()

                        ' A failure anywhere in the read or row pass closes the connection, logs
                        ' it and shows a message box. Grid rows added before the failure remain.
                        WriteLogFilesACD("logAcd.log", "Error 1001004, Setting activation key. Please Contact your system manager." & ex.Message.ToString)

                        MsgBox("Error, " & Err.Description)
                    End Try

                End If 'rDATAREADER
                ' Leaves the single-pass loop, so each refresh makes at most one fetch.
                Exit Do






            Loop 'interval


        Catch ex As Exception

            ' Catches anything not handled inside the branches, so the totals below are still
            ' published from whatever was counted.
            WriteLogFilesACD("logAcd.log", "Error 1001005, Setting activation key. Please Contact your system manager." & ex.Message.ToString)

        End Try
        intStep = 59
        ' The online total counts every online row in the result, regardless of the cap, the radio
        ' filter or the current-user exclusion.
        vOPnumTotalAgentOnLinePred = intNumRowsFound
        ' This total is bounded by the cap: with the default of 16, it can be at most 17.
        vcntTotalFreeAgentPredictive = intTotalFreeAgents

        ' Cleared only after both totals are written, so whenever the flag is False the published
        ' totals are from a finished pass.
        vboolShowStatusCallStationRunning = False


        Try
            ' The label shows the number of grid rows after the cap, the own-user exclusion and
            ' any filter, converted implicitly to text. It can therefore differ from the online
            ' total published above.
            lblTotalUsers.Text = dgrdListCallStatus.Rows.Count
            ShowUserStatusCount(dgrdListCallStatus)
        Catch ex As Exception

        End Try
    End Sub


End Class
