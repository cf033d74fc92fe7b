' Builds the modifier toolbar for a menu group and records each button's position.
' DisplayMenuModifiers first counts the visible modifier rows in dtRtModL75106, then reads the
' rows themselves. For each row that has both an mdId and a short name it adds a ToolStripButton
' and writes a position number back to that row's IdMnu. The database type flag chooses between
' ODBC stored procedures on sqlConncnConEvviTix and OleDb text queries on an Access connection,
' and POS interface values 2, 3 and 4 drop the group filter. The ODBC path also gathers the rows
' into modifier.xml in the working directory, which is deleted at the start and saved at the end.
Imports System.Xml
Imports System.IO
Imports System.Data.OleDb
Imports System.Data.Odbc

Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' dmoMenu names the group: the filters compare it trimmed and upper-cased, while the ODBC
    ''' update sends it only trimmed. The count must run before the row pass, because the count
    ''' decides how the position numbers grow.
    ''' </summary>
    Public Sub DisplayMenuModifiers(ByVal dmoMenu As String)

        Dim dtrDataReader6 As OdbcDataReader
        Dim dtrDataReader3 As OleDbDataReader
        Dim vstrmodifierShortName As String = ""
        Dim vstrInfoForUpdate As String = ""
        ' Old buttons are removed before any query runs, so a failed query leaves the toolbar
        ' empty rather than showing the previous group's modifiers.
        ctToolBarModifiers.Items.Clear()
        ' vintCodTrazError is a progress marker appended to every error message: 443 before an
        ' ODBC command is prepared, 4 after a reader opens, 9 once rows are found and 450 after an
        ' ODBC phase ends. On the Access branch it is not set before the first query, so an early
        ' message there shows 0.
        Dim vintCodTrazError As Integer = 0
        Dim vintCounter As Integer = 0
        ' vlngModifierTotal holds the count from the first query, and vintCounter counts rows in
        ' the second pass; comparing the two lets the last counted row end the numbering with a
        ' step of one instead of two.
        Dim vlngModifierTotal As Long = 0
        ' Position number given to each button as its Tag and stored as IdMnu; it starts at 0 and
        ' advances only when a button is made.
        Dim vintIdMnu As Integer = 0
        Dim vstrModId As String = ""
        ' A value of -1 marks a row whose id column is empty or null.
        Dim vlngId As Long = 0
        Dim vstrSql As String = ""
        Dim xmlDoc As XmlDocument = New XmlDocument()
        ' Collects the XML text for modifier.xml; the text is parsed only after both queries
        ' finish.
        Dim strXml As String = ""

        'Start a clean and empty XML modifier file

        If File.Exists(Directory.GetCurrentDirectory() + "\modifier.xml") Then
            ' The old file is removed first, so if the method fails or leaves early, no list from
            ' an earlier group remains on disk.
            File.Delete(Directory.GetCurrentDirectory() + "\modifier.xml")
        End If

        'Start initializing the XML format
        strXml = "<Submodifiers>"

        'Needs to remove all buttons
        sClearidmenumodifiers()

        Try

            ' A value of 1 selects the ODBC path with stored procedures; any other value uses the
            ' Access database through OleDb.
            If (m_gvintWorkingDatabaseType_SQLServer_Access = 1) Then

                vintCodTrazError = 443
                ' Interface values 2, 3 and 4 call the procedure without a parameter, so every
                ' visible modifier is counted; other values pass the group as the one positional ?
                ' argument.
                If (m_gvintPOSOnlineInterfaceInUse = 2 Or m_gvintPOSOnlineInterfaceInUse = 3 Or m_gvintPOSOnlineInterfaceInUse = 4) Then
                    vstrSql = "{call spGetSQLSpdtRtModL75106srcCnt}"
                Else
                    vstrSql = "{call spGetSQLSpdtRtModL75106srcCntExt (?)}"
                End If


                Dim myCommand As OdbcCommand = New OdbcCommand(vstrSql, sqlConncnConEvviTix)
                myCommand.CommandType = CommandType.StoredProcedure
                Try

                    If (m_gvintPOSOnlineInterfaceInUse <> 2) And (m_gvintPOSOnlineInterfaceInUse <> 3) And (m_gvintPOSOnlineInterfaceInUse <> 4) Then
                        ' ODBC binds parameters by position, so the name @grp is only a label;
                        ' this single parameter fills the ? in the call text.
                        myCommand.Parameters.Add("@grp", OdbcType.NVarChar, 60).Value = dmoMenu.Trim().ToUpper()
                    End If
                Catch ex As Exception
                    MsgBox("Error #288260, " + Err.Description + ". Please contact your system manager. " & vintCodTrazError)
                End Try
                Try

                    sqlConncnConEvviTix.Open()
                    dtrDataReader6 = myCommand.ExecuteReader()
                    vintCodTrazError = 4
                    If dtrDataReader6.HasRows Then
                        vintCodTrazError = 9
                        vlngModifierTotal = 0
                        While dtrDataReader6.Read()

                            ' The count is read as one value: if several rows come back, the last
                            ' one wins. DBNull.ToString returns an empty string, so a null count
                            ' also falls to 0.
                            If Not String.IsNullOrEmpty(dtrDataReader6.Item(0).ToString()) Then
                                vlngModifierTotal = dtrDataReader6(0)


                            Else

                                vlngModifierTotal = 0

                            End If

                        End While

                    End If
                    sqlConncnConEvviTix.Close()
                Catch ex As Exception
                    sqlConncnConEvviTix.Close()
                    ' The failure is shown but not rethrown, and the total keeps its last value,
                    ' which is 0 if nothing was read. The row pass still runs, and with a total of
                    ' 0 the numbering steps by one per button.
                    MsgBox("Error #288261, " + Err.Description + ". Please contact your system manager. " & vintCodTrazError)
                End Try

                vintCodTrazError = 450

            Else 'Workin with access


                If (m_gvintPOSOnlineInterfaceInUse = 2 Or m_gvintPOSOnlineInterfaceInUse = 3 Or m_gvintPOSOnlineInterfaceInUse = 4) Then
                    sqlString = "select COUNT(*) from dtRtModL75106 where mdvsbld <> 0 "
                Else
                    ' Rows with mdvsbld equal to 0 are excluded. In the filtered form, a row whose
                    ' grp is null or empty counts as belonging to every group.
                    sqlString = "select COUNT(*) from dtRtModL75106 where mdvsbld <> 0  and ( grp = ? or grp IS NULL or grp = '' ) "
                End If
                Try

                    OledbConnEvviTix1 = New OleDbConnection(gStrConnectionStringDB1)

                Catch ex As Exception
                    MsgBox("Error #288262, " + Err.Description + ". Please contact your system manager. " & vintCodTrazError)
                End Try

                Dim cmd As OleDbCommand

                vlngModifierTotal = 0

                cmd = New OleDbCommand(sqlString, OledbConnEvviTix1)
                cmd.CommandType = CommandType.Text
                If Not (m_gvintPOSOnlineInterfaceInUse = 2 Or m_gvintPOSOnlineInterfaceInUse = 3 Or m_gvintPOSOnlineInterfaceInUse = 4) Then
                    ' OleDb also binds by position; this value fills the single ? in the grp = ?
                    ' clause.
                    cmd.Parameters.AddWithValue("@grp", dmoMenu.Trim().ToUpper())
                End If
                Try


                    OledbConnEvviTix1.Open()

                    dtrDataReader3 = cmd.ExecuteReader()

                    vintCodTrazError = 4
                    If dtrDataReader3.HasRows Then
                        vintCodTrazError = 9
                        While dtrDataReader3.Read()


                            If Not String.IsNullOrEmpty(dtrDataReader3.Item(0).ToString()) Then
                                vlngModifierTotal = dtrDataReader3(0)


                            Else

                                vlngModifierTotal = 0

                            End If

                        End While

                    End If
                    OledbConnEvviTix1.Close()
                    dtrDataReader3.Close()
                Catch ex As Exception
                    OledbConnEvviTix1.Close()
                    MsgBox("Error #288263, " + Err.Description + ". Please contact your system manager. " & vintCodTrazError)
                End Try

            End If

            ' Second phase: read the modifier rows themselves, using the same filter choice as the
            ' count.
            Try
                If (m_gvintWorkingDatabaseType_SQLServer_Access = 1) Then

                    vintCodTrazError = 443
                    If (m_gvintPOSOnlineInterfaceInUse = 2 Or m_gvintPOSOnlineInterfaceInUse = 3 Or m_gvintPOSOnlineInterfaceInUse = 4) Then
                        vstrSql = "{call spGetSQLSpdtRtModL75106src}"
                    Else
                        vstrSql = "{call spGetSQLSpdtRtModL75106srcExt(?)}"
                    End If

                    Dim myCommand2 As OdbcCommand = New OdbcCommand(vstrSql, sqlConncnConEvviTix)
                    myCommand2.CommandType = CommandType.StoredProcedure

                    Try

                        If (m_gvintPOSOnlineInterfaceInUse <> 2) And (m_gvintPOSOnlineInterfaceInUse <> 3) And (m_gvintPOSOnlineInterfaceInUse <> 4) Then
                            myCommand2.Parameters.Add("@grp", OdbcType.NVarChar, 60).Value = dmoMenu.Trim().ToUpper()
                        End If

                    Catch ex As Exception
                        MsgBox("Error #288264, " + Err.Description + ". Please contact your system manager. " & vintCodTrazError)
                    End Try

                    Try
                        ' Set before the connection opens, so it is true even if the query then
                        ' fails; only the ODBC branch sets it.
                        vboolModifiersItemDisplayed = True

                        sqlConncnConEvviTix.Open()
                        dtrDataReader6 = myCommand2.ExecuteReader()
                        vintCodTrazError = 4
                        If dtrDataReader6.HasRows Then
                            vintCodTrazError = 9

                            While dtrDataReader6.Read()

                                ' Rows with an empty or null mdId are skipped and are not counted
                                ' in vintCounter. Rows that have an mdId but no short name are
                                ' counted, but they get no button and no position number.
                                If Not String.IsNullOrEmpty(dtrDataReader6.Item("mdId").ToString()) Then
                                    vstrModId = dtrDataReader6.Item("mdId").ToString().Trim
                                    If Not String.IsNullOrEmpty(dtrDataReader6.Item("id").ToString()) Then
                                        vlngId = dtrDataReader6("id")
                                    Else
                                        vlngId = -1
                                    End If
                                    vintCounter += 1
                                    If Not String.IsNullOrEmpty(dtrDataReader6.Item("mdShNm").ToString()) Then
                                        vstrmodifierShortName = dtrDataReader6.Item("mdshnm").ToString.Trim
                                    Else
                                        vstrmodifierShortName = ""
                                    End If

                                    If vstrmodifierShortName.Trim <> "" Then

                                        Dim toolBarModifiersButton As New ToolStripButton

                                        toolBarModifiersButton.Text = vstrmodifierShortName.Trim
                                        toolBarModifiersButton.TextAlign = ContentAlignment.BottomLeft
                                        ' The Tag carries the position number that is also written
                                        ' to the row's IdMnu and to the idmnu element, which ties
                                        ' the button to its row.
                                        toolBarModifiersButton.Tag = vintIdMnu
                                        ctToolBarModifiers.Items.Add(toolBarModifiersButton)

                                        ' All buttons share one click handler, which can tell them
                                        ' apart only by Text and Tag.
                                        AddHandler toolBarModifiersButton.Click, AddressOf ToolStripButtonBarModifiers_Click


                                        vstrInfoForUpdate = "{call SpUpdatedMenuId75106 (?,?,?,?)}"
                                        ' The update uses a second connection because the open
                                        ' reader keeps sqlConncnConEvviTix busy until the loop ends.
                                        Dim updateCommand As OdbcCommand = New OdbcCommand(vstrInfoForUpdate, sqlConncnConEvviTix4)
                                        updateCommand.CommandType = CommandType.StoredProcedure

                                        Try
                                            ' The four values fill the four ? markers in order:
                                            ' id, group, mdId and position. The group is sent
                                            ' trimmed but not upper-cased, unlike the filter
                                            ' value.
                                            updateCommand.Parameters.Add("@pid", OdbcType.Int).Value = vlngId
                                            updateCommand.Parameters.Add("@pGrp", OdbcType.NVarChar, 20).Value = dmoMenu.Trim()
                                            updateCommand.Parameters.Add("@pmdId", OdbcType.NVarChar, 20).Value = vstrModId.Trim()
                                            updateCommand.Parameters.Add("@pIdmnu", OdbcType.Int).Value = vintIdMnu

                                        Catch ex As Exception
                                            updateCommand.Dispose()
                                            MsgBox("Error #288265, " + Err.Description + ". Please contact your system manager. " & vintCodTrazError)
                                            ' Leaving here stops the loop at once, and the XML
                                            ' file, already deleted, is not written again.
                                            Exit Sub
                                        End Try

                                        Try
                                            ' The second connection is opened and closed for each
                                            ' row. A failed update is reported, and the loop goes
                                            ' on to the next row.
                                            sqlConncnConEvviTix4.Open()
                                            updateCommand.ExecuteNonQuery()
                                            sqlConncnConEvviTix4.Close()
                                        Catch ex As Exception
                                            sqlConncnConEvviTix4.Close()
                                            MsgBox("Error #288267, " + Err.Description + ". Please contact your system manager. " & vintCodTrazError)
                                        End Try

                                        ' One Modifier element is added per button, carrying the
                                        ' same id, group, mdId and position that were sent to the
                                        ' update.
                                        strXml += "<Modifier>"
                                        strXml = strXml + "<id>" + vlngId.ToString().Trim + "</id>"
                                        strXml = strXml + "<grp>" + System.Security.SecurityElement.Escape(dmoMenu.Trim) + "</grp>"
                                        strXml = strXml + "<mdid>" + System.Security.SecurityElement.Escape(vstrModId.Trim) + "</mdid>"
                                        strXml = strXml + "<idmnu>" + vintIdMnu.ToString.Trim + "</idmnu>"
                                        strXml += "</Modifier>"

                                        ' With a count of 3 and three named rows, the tags are 0,
                                        ' 2 and 4, and vintIdMnu ends at 5. Each button adds 1,
                                        ' plus a second 1 while vintCounter is below the total. If
                                        ' the count had failed and left 0, the tags would be 0, 1
                                        ' and 2.
                                        vintIdMnu += 1

                                        If vintCounter < vlngModifierTotal Then
                                            vintIdMnu += 1
                                        End If


                                    End If
                                End If
                            End While
                        End If
                        sqlConncnConEvviTix.Close()
                    Catch ex As Exception
                        sqlConncnConEvviTix.Close()
                        MsgBox("Error #288268, " + Err.Description + ". Please contact your system manager. " & vintCodTrazError)
                    End Try

                    vintCodTrazError = 450
                Else

                    If (m_gvintPOSOnlineInterfaceInUse = 2 Or m_gvintPOSOnlineInterfaceInUse = 3 Or m_gvintPOSOnlineInterfaceInUse = 4) Then
                        sqlString = "select * from dtRtModL75106 where mdvsbld <> 0  order by mdvsbld"
                    Else
                        ' Same filter as the count, ordered by mdvsbld so the buttons appear in
                        ' that column's order.
                        sqlString = "select * from dtRtModL75106 where mdvsbld <> 0  and ( grp = ? or grp IS NULL or grp = '' ) order by mdvsbld"
                    End If

                    Try

                        OledbConnEvviTix1 = New OleDbConnection(gStrConnectionStringDB1)

                    Catch ex As Exception
                        MsgBox("Error #288269, " + Err.Description + ". Please contact your system manager. " & vintCodTrazError)
                    End Try

                    Dim cmd As OleDbCommand

                    cmd = New OleDbCommand(sqlString, OledbConnEvviTix1)
                    cmd.CommandType = CommandType.Text
                    If Not (m_gvintPOSOnlineInterfaceInUse = 2 Or m_gvintPOSOnlineInterfaceInUse = 3 Or m_gvintPOSOnlineInterfaceInUse = 4) Then
                        cmd.Parameters.AddWithValue("@grp", dmoMenu.Trim().ToUpper())
                    End If
                    Try

                        OledbConnEvviTix1.Open()
                        dtrDataReader3 = cmd.ExecuteReader()
                        vintCodTrazError = 4
                        If dtrDataReader3.HasRows Then
                            vintCodTrazError = 9
                            While dtrDataReader3.Read()

                                If Not String.IsNullOrEmpty(dtrDataReader3.Item("MdId").ToString()) Then
                                    vstrModId = dtrDataReader3.Item("mdId").ToString.Trim
                                    If Not String.IsNullOrEmpty(dtrDataReader3.Item("id").ToString()) Then
                                        vlngId = dtrDataReader3("id")
                                    Else
                                        vlngId = -1
                                    End If
                                    vintCounter += 1
                                    If Not String.IsNullOrEmpty(dtrDataReader3.Item("mdShNm").ToString()) Then
                                        vstrmodifierShortName = dtrDataReader3.Item("mdshnm").ToString.Trim
                                    Else
                                        vstrmodifierShortName = ""
                                    End If
                                    If vstrmodifierShortName.Trim <> "" Then

                                        Dim toolBarModifiersButton As New ToolStripButton

                                        toolBarModifiersButton.Text = vstrmodifierShortName.Trim
                                        toolBarModifiersButton.TextAlign = ContentAlignment.BottomLeft
                                        toolBarModifiersButton.Tag = vintIdMnu
                                        ctToolBarModifiers.Items.Add(toolBarModifiersButton)

                                        AddHandler toolBarModifiersButton.Click, AddressOf ToolStripButtonBarModifiers_Click


                                        ' Only the Access branch builds vstrModifierAllowedList,
                                        ' each mdId followed by a comma. This branch adds no
                                        ' Modifier elements to strXml, so the saved file then
                                        ' holds only the empty root.
                                        vstrModifierAllowedList = vstrModifierAllowedList + vstrModId + ","
                                        ' IdMnu and id are joined into the SQL text as numbers,
                                        ' while mdId and grp go through the two ? markers in that
                                        ' order. The (grp & '') form turns a null grp into an
                                        ' empty string in Access, matching the empty text that
                                        ' DBNull.ToString gives for the row's grp.
                                        sqlString = "Update dtRtModL75106 set IdMnu = " & vintIdMnu & " where id = " & vlngId & " and mdId = ? and (grp & '') = ?"

                                        Dim cmd1 As OleDbCommand

                                        Try

                                            ' A separate connection is needed because the open
                                            ' reader keeps OledbConnEvviTix1 busy during the loop.
                                            OledbConnEvviTix5 = New OleDbConnection(gStrConnectionStringDB1)

                                        Catch ex As Exception
                                            MsgBox("Error #288270, " + Err.Description + ". Please contact your system manager. " & vintCodTrazError)
                                            Exit Sub
                                        End Try


                                        cmd1 = New OleDbCommand(sqlString, OledbConnEvviTix5)
                                        cmd1.CommandType = CommandType.Text
                                        cmd1.Parameters.AddWithValue("@mdId", vstrModId)
                                        ' grp comes from the current row rather than from dmoMenu,
                                        ' so rows that every group shares through a null or empty
                                        ' grp are matched as they are stored.
                                        cmd1.Parameters.AddWithValue("@grp", dtrDataReader3.Item("grp").ToString())

                                        Try
                                            OledbConnEvviTix5.Open()
                                            cmd1.ExecuteNonQuery()
                                            OledbConnEvviTix5.Close()

                                        Catch ex As Exception
                                            ' A failed update is reported and the loop continues;
                                            ' the button is already on the toolbar, so its Tag may
                                            ' then differ from the stored IdMnu.
                                            OledbConnEvviTix5.Close()
                                            MsgBox("Error #288271, " + Err.Description + ". Please contact your system manager. " & vintCodTrazError)

                                        End Try

                                        vintIdMnu += 1

                                        If vintCounter < vlngModifierTotal Then
                                            vintIdMnu += 1
                                        End If


                                    End If
                                End If
                            End While
                        End If
                        ' The connection is closed before the reader, and the reader has finished
                        ' its rows by this point.
                        OledbConnEvviTix1.Close()
                        dtrDataReader3.Close()
                    Catch ex As Exception
                        OledbConnEvviTix1.Close()
                        MsgBox("Error #288272, " + Err.Description + ". Please contact your system manager. " & vintCodTrazError)
                    End Try

                End If

            Catch ex As Exception
                ' Errors the inner handlers do not catch land here, and the method still goes on
                ' to parse and save whatever XML was gathered.
                MsgBox("Error #288273, " + Err.Description + ". Please contact your system manager. " & vintCodTrazError)
            End Try

            ' LoadXml parses the joined text, so the text values are escaped when they are joined.
            ' If it still throws, the outer handler shows 288274 and no file is saved.
            strXml += "</Submodifiers>"
            'Creating the XML file
            xmlDoc.LoadXml(strXml)
            ' The file goes to the process's current directory, the same path that was deleted at
            ' the start.
            xmlDoc.Save(Directory.GetCurrentDirectory() + "\modifier.xml")

        Catch ex As Exception
            ' Catches failures from LoadXml or Save, along with anything raised before the second
            ' phase's own handler.
            MsgBox("Error #288274, " + Err.Description + ". Please contact your system manager. " & vintCodTrazError)
        End Try

    End Sub

End Class
