Partial Public Class frmSipSettingslte
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the connections, fills the domain tree and cmbDomainBackup, and shows the SIP account
    ''' passed in Tag in edit state with the tree locked. With no account only New and Exit are
    ''' offered. An empty data path ends the whole application, as in frmSipServerSettings.
    ''' </summary>
    Private Sub frmSipSettingslte_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' vLoadRuta fills the module-level data path; the comparison below is its only check, and
        ' nothing else on this form runs when it comes back empty.
        varRutaDatos = vLoadRuta()
        If varRutaDatos = "" Then
            End
        End If

        SetConnectionString()
        ' Only type 1 starts the ODBC connection; any other value leaves the form on the OLE DB
        ' connections used in the Else branches below.
        If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
            StartConEvviTixOdbc(m_gvSTRWorkingDatabase_SQLServer_DSNname, m_gvSTRWorkingDatabase_SQLServer_DSNuid, m_gvSTRWorkingDatabase_SQLServer_DSNpwd)
        End If

        ' A fresh DataSet on each load, so the SQL display call below does not reuse rows from an
        ' earlier instance.
        dsSpSrvr92101 = New System.Data.DataSet

        If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
            ' Type 2 makes the helper wrap the name as "{call spGet...}" and run it as a stored
            ' procedure; image 0 adds the root node without an image index.
            FillTreeveiewComboSqlLocal(twSipAccount, "AccNm", "spGetSQLSpAccNmSrvr92101AllFlds", 2, "SIP Domain", sqlConncnConEvviTix, 0)
        Else
            ' The 1 and OledbConnEvviTix3 change nothing here, because the OLE DB helper builds
            ' its own connection from gStrConnectionStringDB1 and always runs the text as SQL.
            FillTreeveiewComboOledbLocal(twSipAccount, "AccNm", "select * from dtSpSrvr92101", 1, "SIP Domain", OledbConnEvviTix3, 0)
        End If

        ' Cleared before the Try, so a failure reading Tag leaves an empty string rather than a
        ' value from an earlier load.
        vstrTempSelectedSipAccountServer = ""
        Try
            ' Tag is Nothing when no account is passed in; the empty Catch leaves the selection
            ' empty.
            vstrTempSelectedSipAccountServer = Me.Tag.ToString.Trim
        Catch ex As Exception
        End Try

        ' A Tag holding only spaces trims to empty and takes the no-account branch.
        If vstrTempSelectedSipAccountServer <> "" Then
            ' The fields are cleared before the account name is written, because the OLE DB
            ' display below reads its key from txtSipAccount; clearing afterwards could wipe that
            ' key.
            fnClearControlsTableRecursive(Me, "dtSpSrvr92101")
            txtSipAccount.Text = vstrTempSelectedSipAccountServer
            clctrl = New ClassDataControles
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                clctrl.DisplayDataTableSp(Me, "dtSpSrvr92101", "P", dsSpSrvr92101, "spGetCSQLTablesdtSpSrvr92101", sqlConncnConEvviTix)
            Else
                clctrl.DisplayDataTableOledb(Me, "dtSpSrvr92101", "*", "accnm", txtSipAccount.Text.Trim, OledbConnEvviTix3)
            End If
            ' EditDialPlan joins entries with "|", the separator ProcessDialPlanOleDb splits on,
            ' so the text saved from this box goes back in the same form.
            txtDialPlan.Text = EditDialPlan(txtSipAccount.Text)

            ' Toolbar and menu take the same semicolon-separated list of actions; the two calls
            ' must list the same actions to stay in step.
            SetearToolBarPrincipal(tstGeneral, "SAVE;CANCEL;EXIT;DELETE", 1)
            SetearMenuStripItems(MenuStrip1, "SIP DOMAIN", "SAVE;CANCEL;EXIT;DELETE")
            fnSetEnabledDisableControlsTableRecursive(Me, True, "dtSpSrvr92101")
            ' The tree is locked while a record is open, so another account cannot be picked over
            ' unsaved edits.
            twSipAccount.Enabled = False
        Else
            SetearToolBarPrincipal(tstGeneral, "NEW;EXIT", 1)
            SetearMenuStripItems(MenuStrip1, "SIP DOMAIN", "NEW;EXIT")
            fnSetEnabledDisableControlsTableRecursive(Me, False, "dtSpSrvr92101")
            twSipAccount.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' New-record state: the fields are cleared and enabled, with SIP port 5060 and RTP port 7000
    ''' as defaults, and the tree is locked.
    ''' </summary>
    Private Sub tstbNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstbNew.Click
        SetearToolBarPrincipal(tstGeneral, "SAVE;CANCEL;EXIT", 1)
        SetearMenuStripItems(MenuStrip1, "SIP DOMAIN", "SAVE;CANCEL;EXIT")
        fnSetEnabledDisableControlsTableRecursive(Me, True, "dtSpSrvr92101")
        ' Clearing comes after enabling and before the port defaults, so the clear does not wipe
        ' 5060 and 7000.
        fnClearControlsTableRecursive(Me, "dtSpSrvr92101")
        txtSipAccount.Focus()
        txtSipPort.Text = "5060"
        txtRtpPort.Text = "7000"
        twSipAccount.Enabled = False
    End Sub

    ''' <summary>
    ''' Edit state: Delete is offered and the tree is locked.
    ''' </summary>
    Private Sub tstbEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstbEdit.Click
        SetearToolBarPrincipal(tstGeneral, "SAVE;CANCEL;EXIT;DELETE", 1)
        SetearMenuStripItems(MenuStrip1, "SIP DOMAIN", "SAVE;CANCEL;EXIT;DELETE")
        fnSetEnabledDisableControlsTableRecursive(Me, True, "dtSpSrvr92101")
        twSipAccount.Enabled = False
    End Sub

    Private Sub tstbCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstbCancel.Click
        vboolCancelingAction = True
        ' Cancel does not reload or clear the fields; they keep whatever was typed and are only
        ' disabled.
        SetearToolBarPrincipal(tstGeneral, "NEW;EDIT;DELETE;EXIT", 1)
        SetearMenuStripItems(MenuStrip1, "SIP DOMAIN", "NEW;EDIT;DELETE;EXIT")
        fnSetEnabledDisableControlsTableRecursive(Me, False, "dtSpSrvr92101")
        twSipAccount.Enabled = True
    End Sub

    ''' <summary>
    ''' Cancelling the dialog leaves the current path unchanged. The path is kept with a closing
    ''' backslash so a file name can be appended.
    ''' </summary>
    Private Sub btnSelectPathRec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectPathRec.Click
        If FolderBrowserDialog1.ShowDialog = DialogResult.OK Then
            ' For example, choosing C:\Rec gives "C:\Rec\".
            txtCallRecordPath.Text = FolderBrowserDialog1.SelectedPath & "\"
        End If
    End Sub

    ''' <summary>
    ''' The non-empty dial plan entries stored for the account, joined with "|". Errors are logged
    ''' and give the entries read so far.
    ''' </summary>
    Private Function EditDialPlan(ByVal edpSipAccount As String) As String
        ' Starts empty, so an error before any row is read returns "".
        Dim vstrDialPlan As String = ""
        Dim vdtrDialPlan As System.Data.IDataReader
        Try
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                ' ODBC binds parameters by position, so the single ? takes the one parameter added
                ' below whatever its name.
                Dim vcmdDialPlan As New Odbc.OdbcCommand("{call spGetSQLdtSpDpln92001 (?)}", sqlConncnConEvviTix)
                vcmdDialPlan.CommandType = CommandType.StoredProcedure
                vcmdDialPlan.Parameters.Add("@AccNm", Odbc.OdbcType.NVarChar, 60).Value = edpSipAccount.Trim
                ' This shared connection must be closed on entry; if it is already open, Open
                ' throws, the error is logged, and the close below still runs.
                sqlConncnConEvviTix.Open()
                vdtrDialPlan = vcmdDialPlan.ExecuteReader()
            Else
                ' A new connection is stored in the shared field on each call; the close after the
                ' Try uses that field.
                OledbConnEvviTix1 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                Dim vcmdDialPlan As New OleDb.OleDbCommand("Select * from dtSpDpln92001 where AccNm = ?", OledbConnEvviTix1)
                vcmdDialPlan.Parameters.AddWithValue("@AccNm", edpSipAccount.Trim)
                OledbConnEvviTix1.Open()
                vdtrDialPlan = vcmdDialPlan.ExecuteReader()
            End If
            While vdtrDialPlan.Read()
                ' For example, rows "9XX", "" and " 1234 " build "9XX|1234|", trimmed below to
                ' "9XX|1234".
                If vdtrDialPlan("dpln").ToString.Trim <> "" Then
                    vstrDialPlan = vstrDialPlan & vdtrDialPlan("dpln").ToString.Trim & "|"
                End If
            End While
            vdtrDialPlan.Close()
        Catch ex As Exception
            ' The log path follows CurDir, so it changes if the current directory changes while
            ' the program runs.
            UpdateLog("Error 840011 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
        If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
            sqlConncnConEvviTix.Close()
        ElseIf Not OledbConnEvviTix1 Is Nothing Then
            OledbConnEvviTix1.Close()
        End If
        ' Removes only the one trailing separator added in the loop.
        If vstrDialPlan.EndsWith("|") Then
            vstrDialPlan = vstrDialPlan.Substring(0, vstrDialPlan.Length - 1)
        End If
        Return vstrDialPlan
    End Function

    ''' <summary>
    ''' Access counterpart of ProcessDialPlan. Each "|"-separated entry of txtDialPlan is checked
    ''' against every sign pair of dtSpDSrc92002 (src "&lt;|&gt;" with its FldSrc, FldRes and
    ''' FldLng field names). An entry passes when it holds more than one pair, among them the
    ''' strsb and strtrk ones; with pdpboolUpdateDialPlan it is then stored in dtSpDpln92001. The
    ''' account's stored entries are removed first when storing. Returns False on any syntax error.
    ''' </summary>
    Public Function ProcessDialPlanOleDb(ByVal pdpboolUpdateDialPlan As Boolean) As Boolean
        ' A trailing "|" in the text gives an empty last entry, which goes through the same checks
        ' as the others.
        Dim vstrDurringListArray() As String = Split(txtDialPlan.Text, "|")
        Dim vboolResult As Boolean = True
        Dim dtSigns As New System.Data.DataTable
        ' Access stores True as -1.
        Dim vintTrue As Integer = If(m_gvintWorkingDatabaseType_SQLServer_Access = 0, -1, 1)

        Try
            ' Fill opens and closes a closed connection by itself, so the connection is closed
            ' again before the inserts below.
            OledbConnEvviTix1 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
            Dim vdaSigns As New OleDb.OleDbDataAdapter("Select * from dtSpDSrc92002", OledbConnEvviTix1)
            vdaSigns.Fill(dtSigns)

            ' clearing table from previous settings
            If pdpboolUpdateDialPlan Then
                ' Deletion comes before any entry is validated, so a False result can leave the
                ' account with only the entries stored before the failing one.
                DeleteDialPlan(txtSipAccount.Text.Trim)
            End If

            For Each vstrEntryText As String In vstrDurringListArray
                Dim vstrEntry As String = vstrEntryText.Trim
                ' Counters and flags are reset for each entry; only vboolResult carries across
                ' entries.
                Dim vintListCount As Integer = 0
                Dim vboolRepeat As Boolean = False
                Dim vboolGroup As Boolean = False
                Dim vboolRouting As Boolean = False
                Dim vboolComaFound As Boolean = False
                Dim vdicFields As New Dictionary(Of String, Object)

                For Each vrowSign As System.Data.DataRow In dtSigns.Rows
                    Dim vstrSrc As String = vrowSign("src").ToString.Trim
                    If vstrSrc = "" Then Continue For
                    ' A src without "|" has no second element, and the index below then throws;
                    ' the Catch logs it and returns False.
                    Dim vstrSignArray() As String = Split(vstrSrc, "|")
                    ' The checks below treat a position of 0 as the sign not being found.
                    Dim intPosEqual As Integer = FindCharacterDialPlan(vstrEntry, vstrSignArray(0).Trim)
                    Dim intPosSemicolon As Integer = FindCharacterDialPlan(vstrEntry, vstrSignArray(1).Trim)
                    For Each vstrSign As String In vstrSignArray
                        ' A repeated sign ends the whole call at once, so later entries are not
                        ' checked or stored.
                        If FindRepeatedCharDialPlan(vstrEntry, vstrSign.Trim) Then
                            MsgBox("Syntax error, the sign " & vstrSign.Trim & " is repeated")
                            Return False
                        End If
                    Next
                    ' The two signs of a pair must both be present or both absent; a pair that is
                    ' absent is skipped.
                    If intPosEqual <> 0 And intPosSemicolon = 0 Then
                        MsgBox("Syntax error. there is a " & vstrSignArray(0).Trim & " without  " & vstrSignArray(1).Trim)
                        Return False
                    End If
                    If intPosEqual = 0 And intPosSemicolon <> 0 Then
                        MsgBox("Syntax error. there is a " & vstrSignArray(1).Trim & "  without " & vstrSignArray(0).Trim)
                        Return False
                    End If
                    If intPosEqual = 0 Then Continue For

                    Dim vstrDialPlanResult As String = FindSubStringContentDialPlan(vstrEntry, intPosEqual, intPosSemicolon)
                    vintListCount += 1
                    ' Keys are lowercased so they match the lowercase names looked up at insert
                    ' time; for example FldSrc "StrSb" gives the key "strsb". A later sign row
                    ' naming the same field overwrites it.
                    vdicFields(vrowSign("FldSrc").ToString.Trim.ToLower) = vstrSrc
                    vdicFields(vrowSign("FldRes").ToString.Trim.ToLower) = vstrDialPlanResult
                    vdicFields(vrowSign("FldLng").ToString.Trim.ToLower) = vstrDialPlanResult.Length
                    Select Case vrowSign("FldSrc").ToString.Trim.ToLower
                        Case "strrtng"
                            vboolRouting = True
                        Case "strsb"
                            vboolRepeat = True
                        Case "strtrk"
                            vboolGroup = True
                            ' A trunk part that is empty or "E" marks an extension and drops the
                            ' routing.
                            If vstrDialPlanResult.Trim = "E" Or vstrDialPlanResult.Trim = "" Then
                                vboolComaFound = True
                                vboolRouting = False
                            End If
                    End Select
                Next

                ' vintListCount counts found pairs, so an entry with both strsb and strtrk pairs
                ' already passes the count. One with one pair or none fails without a message.
                If vintListCount > 1 And vboolGroup And vboolRepeat Then
                    If pdpboolUpdateDialPlan Then
                        Dim vcmdInsert As New OleDb.OleDbCommand("Insert into dtSpDpln92001 (dpln,AccNm,strpre,pre,prelng,strsb,sb,sblng,strtrk,trk,trklng,Enbld,RtngDscn,RtnExt) values (?,?,?,?,?,?,?,?,?,?,?,?,?,?)", OledbConnEvviTix1)
                        vcmdInsert.Parameters.AddWithValue("@dpln", vstrEntry)
                        vcmdInsert.Parameters.AddWithValue("@AccNm", txtSipAccount.Text.Trim)
                        ' Fields with no matching pair are stored as 0 for the length columns and
                        ' "" for the others, so each of the fourteen placeholders gets a value in
                        ' order.
                        For Each vstrField As String In New String() {"strpre", "pre", "prelng", "strsb", "sb", "sblng", "strtrk", "trk", "trklng"}
                            If vdicFields.ContainsKey(vstrField) Then
                                vcmdInsert.Parameters.AddWithValue("@" & vstrField, vdicFields(vstrField))
                            ElseIf vstrField.EndsWith("lng") Then
                                vcmdInsert.Parameters.AddWithValue("@" & vstrField, 0)
                            Else
                                vcmdInsert.Parameters.AddWithValue("@" & vstrField, "")
                            End If
                        Next
                        vcmdInsert.Parameters.AddWithValue("@Enbld", vintTrue)
                        ' The extension flag is checked first, so it gives -1 even when a routing
                        ' pair was also found; otherwise routing gives 1, and 0 when absent.
                        vcmdInsert.Parameters.AddWithValue("@RtngDscn", If(vboolComaFound, -1, If(vboolRouting, 1, 0)))
                        vcmdInsert.Parameters.AddWithValue("@RtnExt", If(vboolComaFound, vintTrue, 0))
                        ' The connection is opened and closed around each insert, because Fill
                        ' left it closed.
                        OledbConnEvviTix1.Open()
                        vcmdInsert.ExecuteNonQuery()
                        OledbConnEvviTix1.Close()
                    End If
                Else
                    vboolResult = False
                    If vintListCount > 1 Then
                        MsgBox("The Dial Plan : ( " & vstrEntry & ")  has syntax error.", MsgBoxStyle.Critical)
                    End If
                End If
            Next
        Catch ex As Exception
            ' The connection is Nothing here only if its constructor threw.
            If Not OledbConnEvviTix1 Is Nothing Then OledbConnEvviTix1.Close()
            UpdateLog("Error 811017 " & ex.Message, CurDir().Trim & "\Logfile.txt")
            Return False
        End Try

        ' False if any entry failed the pair checks, even when other entries were stored.
        Return vboolResult
    End Function

End Class
