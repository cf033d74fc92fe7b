Imports System.Data.OleDb
Imports System.Data.Odbc

Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Looks up the modifier groups for item dmoItem, shows one toolbar button per named group, and
    ''' numbers each group in IdMnu. When dmoAddRequirement is True, it also appends each group's
    ''' minimum, maximum and free rules, tagged with the item, dmoRndDoc and dmoRecNo, to the shared
    ''' lists. Finally it writes the groups to modifier.xml in the current directory.
    ''' </summary>
    Sub DisplayMenuModifiersItems(ByVal dmoItem As String, ByVal dmoAddRequirement As Boolean, ByVal dmoRecNo As Long, ByVal dmoRndDoc As String, ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer)
        ' intError records the last step reached and is appended to every error message, so a
        ' reported number locates the failing step.
        Dim intError As Integer
        ' Messages come only from inside the outer Try, which starts after this counter reaches 5,
        ' so these early values never appear in one.
        intError = 1
        intError = 2
        ' On the ODBC path rs is reassigned three times: for the group lookup, the count and the
        ' group read. Each read is followed by a Close of the connection it was opened on, before
        ' the next assignment replaces it.
        Dim rs As Odbc.OdbcDataReader
        ' rsOleDB serves the same three steps on the OLE DB path. After a successful read it is
        ' closed right after its connection. The catch paths close only the connection.
        Dim rsOleDB As OleDbDataReader
        ' idMnuField counts the rows of the final read that have a non-empty MdId, named or not.
        ' It is used only to decide whether a numbering gap follows a group.
        Dim idMnuField As Integer
        ' strModifiersIDValue and keyMdId both receive the same trimmed MdId for each row. The
        ' first goes into the GroupId lists; the second is bound in the IdMnu update and written
        ' as mdid in the XML.
        Dim strModifiersIDValue As String
        ' Filled from the id column by implicit conversion to Long. A value that will not convert
        ' throws inside the read loop and ends that loop at its catch.
        Dim lngModifiersId As Long
        Dim strModifiersMDSHNM As String
        ' Holds the ODBC call text for the IdMnu update. It is chosen again for every named row
        ' from pTypeMultiCpny.
        Dim Literal_Direct As String
        intError = 3
        Dim loadedLanguage As System.Resources.ResourceManager
        ' In every append block rowdisplayed is a flag meaning that UBound threw. It must be set
        ' back to False before each probe. A True left from the previous list would skip the
        ' increment, and the new value would overwrite that list's last entry.
        Dim rowdisplayed As Boolean
        ' xUbound is the one working bound for every list. It is carried from list to list within
        ' a row and from row to row, and as a local it starts at 0 on each call.
        Dim xUbound As Integer
        Dim queryStatement As String
        ' modifiersCount holds the number of group rows that match the collected ids. A value of
        ' zero or less ends the routine before the read. A positive value also limits the
        ' numbering gap.
        Dim modifiersCount As Long
        Dim keyMdId As String
        ' vstrModGrpMdId stays Nothing until the first ODBC id is stored, and the OLE DB path
        ' never fills it. Index i holds the value bound to the (i+1)th placeholder.
        Dim vstrModGrpMdId() As String
        Dim strother As String
        Dim popMdId As String
        ' fld1 is the button made on the ODBC path and fld2 the one made on the OLE DB path. Each
        ' is replaced by a new button for every named row.
        Dim fld1, fld2 As System.Windows.Forms.ToolStripButton
        ' strSQLGroup gains one condition per collected id: placeholders on the ODBC path, quoted
        ' literals on the OLE DB path. The Access count and read append it directly after the
        ' table name.
        Dim strSQLGroup As String
        ' strSQLGroup1 holds the same placeholder conditions without the leading where, because
        ' the ODBC count and read put their own "where " in front. On the OLE DB path it stays
        ' empty.
        Dim strSQLGroup1 As String
        Dim objItmMd As String
        ' intRowCnt counts the stored ODBC ids and so the placeholders. As a local Integer it
        ' starts at 0, and it stays 0 throughout the OLE DB path.
        Dim intRowCnt As Integer
        ' idCount is the group number given to the next named row. It is used as the button tag,
        ' the IdMnu value and the XML element suffix.
        Dim idCount As Int32
        intError = 4

        loadedLanguage = My.Resources.ResourceManager
        ' The document is loaded from the finished xdoc text only at the end, so it is parsed
        ' once, after every row has been read.
        Dim xml As New System.Xml.XmlDocument()
        Dim xdoc As String
        ' xdoc builds the XML as plain text. Anything appended to it must already be escaped,
        ' which is why mdid and moddsc go through SecurityElement.Escape while the numbers need
        ' nothing.
        xdoc = ""

        ' The previous item's file is removed before any early exit. Otherwise an item with no
        ' modifiers would leave the last item's groups in modifier.xml.
        If System.IO.File.Exists(System.IO.Directory.GetCurrentDirectory & "\modifier.xml") Then
            ' The delete and the final save both build the path from the working directory at that
            ' moment, not from the program folder. This delete runs before the outer Try, so an
            ' exception from it reaches the caller rather than a message box.
            System.IO.File.Delete(System.IO.Directory.GetCurrentDirectory & "\modifier.xml")
        End If


        ' The root element is opened now. Its closing tag is added only on the path that reaches
        ' the save, so every early exit simply drops this text.
        xdoc = "<Submodifiers>"
        intError = 5

        ' Clearing here means an item without groups, or one whose lookup fails, leaves an empty
        ' toolbar rather than the previous item's buttons.
        ctToolBarModifiers.Items.Clear()

        ' The spaces matter. Conditions are appended as " MdId = ?" or " or MdId = ...", so the
        ' first id gives " where  MdId = ?", and SQL ignores the doubled space.
        strSQLGroup = " where "
        strSQLGroup1 = ""
        'occurs when have the same commodity code but different modifiers
        Try

            'Get All the modifier inside the item
            Try

                ' The inner Try covers only the lookup. Whatever strSQLGroup collected before a
                ' failure is kept, so a partial id list still drives the count and the read.
                intError = 7
                ' A value of 1 selects the ODBC stored-procedure path; any other value selects the
                ' OLE DB path with inline SQL.
                If (EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 1) Then
                    intError = 8
                    ' The company variant takes a second placeholder. The parameters below must be
                    ' added in the same order, item code first and then company id.
                    If pTypeMultiCpny = 1 Then
                        objItmMd = "{call spGetSQLSpdtRtItMd75107srcExtCpny(?,?)}"
                    Else
                        objItmMd = "{call spGetSQLSpdtRtItMd75107srcExt(?)}"
                    End If

                    ' The lookup runs on sqlConncnConEvviTix5, which is opened and closed here and
                    ' opened again for the final group read. It therefore has to be closed on
                    ' every way out of this block.
                    Dim myCommand3 As OdbcCommand = New OdbcCommand(objItmMd, sqlConncnConEvviTix5)
                    ' StoredProcedure with the "{call ...(?)}" escape makes the ODBC driver treat
                    ' the text as a procedure call with positional arguments.
                    myCommand3.CommandType = CommandType.StoredProcedure

                    intError = 9
                    Try
                        ' ODBC binds by position, so the parameter name is ignored and only the
                        ' order of the Add calls matters.
                        myCommand3.Parameters.Add("@ItmCd", OdbcType.NVarChar, 20).Value = "" + dmoItem.Trim + ""
                        ' The company id is added only for the company variant, matching the
                        ' second placeholder chosen above. This keeps the number of parameters
                        ' equal to the number of placeholders in both variants.
                        If pTypeMultiCpny = 1 Then
                            myCommand3.Parameters.Add("@cpnyID", OdbcType.Int).Value = pCpnyID
                        End If
                    Catch ex As Exception
                        ' A parameter failure is only reported. The procedure still runs, with
                        ' whatever parameters were added.
                        MsgBox("Error #161820 " & Err.Description & ". Please contact your system manager. " & intError)
                    End Try

                    intError = 10
                    Try
                        ' Open and ExecuteReader share one Try. A failure in either reaches the
                        ' catch that closes the connection and reports step 10.
                        sqlConncnConEvviTix5.Open()
                        rs = myCommand3.ExecuteReader


                        intError = 14
                        ' With no rows, strSQLGroup keeps its starting value, and the routine
                        ' exits right after the lookup.
                        If rs.HasRows Then
                            ' Example: rows with mdId A, empty, B give intRowCnt 2, ids A and B at
                            ' indices 0 and 1, and strSQLGroup1 " MdId = ? or MdId = ?". The empty
                            ' row changes nothing.
                            While rs.Read
                                intError = 15
                                ' Rows with an empty mdId are skipped and add no placeholder.
                                If Not String.IsNullOrEmpty(rs.Item("mdId").ToString()) Then
                                    ' The emptiness test above is on the untrimmed text. A value
                                    ' made only of spaces passes it and is stored here as an empty
                                    ' id.
                                    popMdId = rs.Item("mdId").ToString().Trim
                                    intError = 16
                                    intRowCnt = intRowCnt + 1
                                    ' ReDim to intRowCnt keeps one spare slot above the last
                                    ' value. After three rows the upper bound is 3 and indices 0
                                    ' to 2 hold the ids, in the same order as the "?" placeholders
                                    ' in strSQLGroup1.
                                    ReDim Preserve vstrModGrpMdId(intRowCnt)

                                    ' strSQLGroup still equal to " where " means no group has been
                                    ' added yet. The check after the lookup uses this same
                                    ' sentinel to detect that the item has no modifiers.
                                    If strSQLGroup = " where " Then
                                        ' Both strings gain the same condition text at the same
                                        ' moment. So strSQLGroup1 always equals strSQLGroup
                                        ' without its leading " where ", and the ODBC count and
                                        ' read match the same conditions.
                                        strSQLGroup = strSQLGroup + " MdId = ?"
                                        strSQLGroup1 = strSQLGroup1 + " MdId = ?"
                                        ' Both branches store the id at index intRowCnt - 1, so
                                        ' the order of ids in the array always matches the order
                                        ' of the "?" marks.
                                        vstrModGrpMdId(intRowCnt - 1) = popMdId.Trim
                                    Else
                                        strSQLGroup = strSQLGroup + " or MdId = ?"
                                        strSQLGroup1 = strSQLGroup1 + " or MdId = ?"
                                        vstrModGrpMdId(intRowCnt - 1) = popMdId.Trim
                                    End If
                                End If
                            End While
                        End If

                        ' Reached only when the whole result set was read without error.
                        sqlConncnConEvviTix5.Close()
                    Catch ex As Exception
                        ' The connection is closed on failure as well, so the next Open on it does
                        ' not meet an already-open connection.
                        sqlConncnConEvviTix5.Close()
                        MsgBox("Error #161821 " & Err.Description & ". Please contact your system manager. " & intError)
                    End Try

                Else

                    intError = 17
                    ' Every returned row has the same ItmCd, so this ORDER BY does not fix the
                    ' order in which the group ids are collected.
                    queryStatement = "select * from dtRtItMd75107 where ItmCd = ? order by ItmCd"
                    Try
                        ' A new connection object replaces the one held in OledbConnEvviTix5 on
                        ' every call. If the constructor throws, the field keeps its earlier
                        ' value, and the command below is built on that.
                        OledbConnEvviTix5 = New OleDbConnection(gStrConnectionStringDB1)
                    Catch ex As Exception
                        MsgBox("Error #161822 " & Err.Description & ". Please contact your system manager. " & intError)
                    End Try

                    intError = 18
                    ' The command is created outside any inner Try. A failure here goes to the
                    ' catch around the whole lookup, which logs it.
                    Dim myOleDbCommandA As New OleDbCommand(queryStatement, OledbConnEvviTix5)
                    myOleDbCommandA.CommandType = CommandType.Text
                    ' OLE DB binds "?" parameters by position just as ODBC does, so only this
                    ' single parameter's place matters, not its name.
                    myOleDbCommandA.Parameters.AddWithValue("@ItmCd", dmoItem.Trim)

                    intError = 19
                    Try
                        OledbConnEvviTix5.Open()
                        rsOleDB = myOleDbCommandA.ExecuteReader

                        intError = 20
                        If rsOleDB.HasRows Then
                            While rsOleDB.Read
                                intError = 21
                                ' Same untrimmed emptiness test as the ODBC path. An mdId made of
                                ' spaces becomes the empty literal MdId = ''.
                                If Not String.IsNullOrEmpty(rsOleDB.Item("mdId").ToString()) Then
                                    popMdId = rsOleDB.Item("mdId").ToString().Trim
                                    intError = 22
                                    If strSQLGroup = " where " Then
                                        ' The id is placed inside a quoted literal with embedded
                                        ' single quotes doubled so it stays inside the string.
                                        ' This path fills neither strSQLGroup1 nor vstrModGrpMdId,
                                        ' and intRowCnt stays 0.
                                        strSQLGroup = strSQLGroup + " MdId = '" + popMdId.Trim.Replace("'", "''") + "'"
                                    Else
                                        ' Example: ids A and O'B give " where  MdId = 'A' or MdId
                                        ' = 'O''B'", which the Access count and read append after
                                        ' the table name.
                                        strSQLGroup = strSQLGroup + " or MdId = '" + popMdId.Trim.Replace("'", "''") + "'"
                                    End If

                                End If
                            End While
                        End If

                        ' On success the connection is closed first and then the reader. The catch
                        ' below closes only the connection.
                        OledbConnEvviTix5.Close()
                        rsOleDB.Close()
                    Catch ex As Exception
                        OledbConnEvviTix5.Close()
                        MsgBox("Error #161823 " & Err.Description & ". Please contact your system manager. " & intError)
                    End Try
                End If
            Catch ex As Exception
                ' Any failure in the group lookup is logged and shown. The routine then continues
                ' and exits at the sentinel check if no id was collected.
                Modgrl.WriteLogFilesACD("logcall.log", "Error 104402, Finding Item Modifiers. Please Contact your system manager." + ex.Message.ToString)
                ' Err.Description holds the caught exception's message here, because Visual Basic
                ' fills the Err object whenever a Catch block runs.
                MsgBox("Error #161824 " & Err.Description & ". Please contact your system manager. " & intError)
            End Try

            intError = 25
            ' No group id was found for the item. The toolbar is already empty and the XML file
            ' already deleted, so nothing further is written.
            If strSQLGroup = " where " Then
                ' Leaving here also leaves every shared rule list untouched, since they are
                ' appended to only inside the final read.
                Exit Sub
            End If

            ' Called only when at least one group id was collected. The exit for an item without
            ' groups skips it.
            Call sClearidmenumodifiers()

            intError = 26
            idMnuField = 0
            intError = 27

            'get Count of number line of Modifier group on dtRtModL75106
            strother = "select COUNT(*) from dtRtModL75106 " + strSQLGroup

            ' Group numbering starts at 1. The numbering below uses this counter for the button
            ' tag, IdMnu, and the XML element name.
            idCount = 1
            ' myParam keeps a reference to each parameter added. It is sized again before each
            ' ODBC parameter loop.
            Dim myParam As OdbcParameter()
            Dim i As Integer
            ' The count has its own Try. A failure in it still reaches the check below, with
            ' modifiersCount at whatever value it last held.
            Try
                intError = 28
                ' The count decides whether any rows are read, and it sets how far numbering runs
                ' with the one-number gap between groups.
                If (EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 1) Then
                    'Get Count
                    objItmMd = "select count(*) from dtRtModL75106 where " + strSQLGroup1

                    intError = 29
                    ' The count runs on sqlConncnConEvviTix, a different connection from the one
                    ' the lookup and the group read use. It is opened and closed within this
                    ' block.
                    Dim myCommand2 As OdbcCommand = New OdbcCommand(objItmMd, sqlConncnConEvviTix)
                    myCommand2.CommandType = CommandType.StoredProcedure

                    intError = 30
                    ' One slot per placeholder, plus the same spare top slot the id list keeps.
                    ReDim myParam(0 To intRowCnt)
                    i = 0
                    Try
                        ' On this path at least one id was stored, so intRowCnt is 1 or more.
                        ' Example: intRowCnt 2 binds vstrModGrpMdId(0) and (1) to the two
                        ' placeholders, and the spare slot at index 2 is never bound.
                        For i = 0 To intRowCnt - 1
                            ' Every parameter carries the same name because ODBC binds by
                            ' position: the Nth value fills the Nth "?" in strSQLGroup1. The loop
                            ' adds intRowCnt parameters, one per placeholder, so vstrModGrpMdId
                            ' must keep the lookup order.
                            myParam(i) = myCommand2.Parameters.Add("@MdId", OdbcType.NVarChar, 20)
                            myParam(i).Value = vstrModGrpMdId(i).Trim
                        Next
                    Catch ex As Exception

                    End Try

                    Try
                        intError = 31
                        intError = 32
                    Catch ex As Exception

                    End Try

                    ' Reset so that a failed count leaves 0 and stops the routine after this
                    ' block.
                    modifiersCount = 0
                    intError = 33
                    Try
                        ' Open and ExecuteReader share this Try. A failure in either leaves
                        ' modifiersCount at 0 and is logged before the message.
                        sqlConncnConEvviTix.Open()
                        intError = 34
                        rs = myCommand2.ExecuteReader()
                        If (rs.HasRows) Then
                            intError = 35
                            While (rs.Read())
                                ' A NULL count gives an empty string here, so the test skips it
                                ' and the count stays 0, which ends the routine below.
                                If Not String.IsNullOrEmpty(rs.Item(0).ToString()) Then
                                    ' The count query returns a single row; if more came back, the
                                    ' last one would win.
                                    modifiersCount = CLng(rs.Item(0))
                                End If
                            End While
                        End If
                        'Disconnect SQL server connection.
                        sqlConncnConEvviTix.Close()
                    Catch ex As Exception
                        sqlConncnConEvviTix.Close()
                        ' CurDir and GetCurrentDirectory both return the working directory, so
                        ' Logfile.txt is written in the same folder as modifier.xml.
                        Call UpdateLog("Error 840009 " + ex.Message, CurDir.Trim() + "\" + "Logfile.txt")
                        MsgBox("Error #161826 " & Err.Description & ". Please contact your system manager. " & intError)
                    End Try

                Else
                    'Access database
                    intError = 37
                    ' The Access count reuses the WHERE text with inline literals, so no
                    ' parameters are bound.
                    queryStatement = strother
                    intError = 38
                    Try
                        ' OledbConnEvviTix1 gets a new connection just for the count. The lookup
                        ' and the read use OledbConnEvviTix5.
                        OledbConnEvviTix1 = New OleDbConnection(gStrConnectionStringDB1)
                    Catch ex As Exception
                        MsgBox("Error #161827 " & Err.Description & ". Please contact your system manager. " & intError)
                    End Try

                    intError = 39
                    ' The Access count text is the table name followed by strSQLGroup, for example
                    ' "select COUNT(*) from dtRtModL75106  where  MdId = 'A'". It has no
                    ' parameters to bind.
                    Dim myOleDbCommand As New OleDbCommand(queryStatement, OledbConnEvviTix1)
                    myOleDbCommand.CommandType = CommandType.Text


                    intError = 40
                    modifiersCount = CLng(0)
                    Try
                        OledbConnEvviTix1.Open()
                        rsOleDB = myOleDbCommand.ExecuteReader

                        intError = 41
                        If rsOleDB.HasRows Then
                            intError = 42
                            While rsOleDB.Read
                                If Not String.IsNullOrEmpty(rsOleDB.Item(0).ToString()) Then
                                    ' The count query returns a whole number in its first column,
                                    ' which CLng turns into the Long used for the numbering gap.
                                    modifiersCount = CLng(rsOleDB.Item(0))
                                End If
                            End While
                        End If
                        OledbConnEvviTix1.Close()
                        rsOleDB.Close()
                    Catch ex As Exception
                        OledbConnEvviTix1.Close()
                        Call UpdateLog("Error 840010 " + ex.Message, CurDir.Trim() + "\" + "Logfile.txt")
                        MsgBox("Error #161828 " & Err.Description & ". Please contact your system manager. " & intError)
                    End Try

                End If

                intError = 43

            Catch ex As Exception
                ' This catch takes failures outside the inner Trys, such as building a command.
                ' modifiersCount keeps whatever value it had reached.
                Call UpdateLog("Error 811022 " + ex.Message, CurDir.Trim() + "\" + "Logfile.txt")
                MsgBox("Error #161829 " & Err.Description & ". Please contact your system manager. " & intError)
            End Try


            intError = 44
            ' The count starts at 0 and stays there if the count query fails, so a failed count
            ' also ends here without showing any buttons.
            If modifiersCount <= 0 Then
                ' An item whose ids match no rows in dtRtModL75106 also ends here, after the
                ' helper call above has already run.
                Exit Sub
            End If
            ' Cleared again so only buttons from this run remain, even if something above added
            ' items.
            ctToolBarModifiers.Items.Clear()

            intError = 45

            ' The final read branches on the same database type as the lookup and the count, so
            ' one call keeps to one access path throughout.
            If (EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 1) Then

                ' Every column is selected because the loop reads MdId, id, mdshnm, minimum,
                ' maximum and free by name.
                objItmMd = "select * from dtRtModL75106 where " + strSQLGroup1

                ' The read reuses sqlConncnConEvviTix5, which the lookup closed, so it can be
                ' opened again. The IdMnu updates go to sqlConncnConEvviTix6.
                Dim myCommand2 As OdbcCommand = New OdbcCommand(objItmMd, sqlConncnConEvviTix5)
                myCommand2.CommandType = CommandType.StoredProcedure

                intError = 46
                ' The read binds the same ids in the same order as the count. Both therefore match
                ' the same rows, as long as the table does not change between the two queries.
                ReDim myParam(0 To intRowCnt)
                i = 0
                Try
                    For i = 0 To intRowCnt - 1
                        myParam(i) = myCommand2.Parameters.Add("@MdId", OdbcType.NVarChar, 20)
                        myParam(i).Value = vstrModGrpMdId(i).Trim
                    Next
                Catch ex As Exception

                End Try
                intError = 49
                Try
                    ' Open, read and every row's work share this Try, so any failure inside the
                    ' loop ends the loop here. The groups already appended to xdoc are still
                    ' closed off and saved after it, so the file holds only the groups before the
                    ' failing row.
                    sqlConncnConEvviTix5.Open()
                    rs = myCommand2.ExecuteReader

                    intError = 50

                    If rs.HasRows Then
                        ' Set as soon as any group row comes back, even if none of them ends up
                        ' with a button.
                        vboolModifiersItemDisplayed = True
                        ' One pass per group row. Each pass resets the shared minimum, maximum and
                        ' free values before reading that row's rules.
                        While rs.Read
                            intError = 51
                            ' Rows with an empty MdId are skipped before idMnuField is
                            ' incremented, so they do not affect the numbering gap.
                            If Not String.IsNullOrEmpty(rs.Item("MdId").ToString()) Then
                                ' Counts rows that have a MdId, named or not. It is compared with
                                ' modifiersCount to decide whether another group follows.
                                idMnuField = idMnuField + 1
                                strModifiersIDValue = rs.Item("MdId").ToString().Trim
                                intError = 52

                                keyMdId = rs.Item("MdId").ToString().Trim

                                ' A missing id is stored as -1, and -1 is then used in the IdMnu
                                ' update and written to the XML.
                                If Not String.IsNullOrEmpty(rs.Item("id").ToString()) Then
                                    ' The value is converted implicitly to Long. A DBNull id turns
                                    ' into an empty string in the test above and so becomes -1.
                                    lngModifiersId = rs.Item("id")
                                Else
                                    lngModifiersId = -1
                                End If

                                intError = 54
                                ' An empty short name is kept as "" and later suppresses the
                                ' button for this row.
                                If Not String.IsNullOrEmpty(rs.Item("mdshnm").ToString()) Then
                                    ' The short name is trimmed here once, so every later use of
                                    ' strModifiersMDSHNM sees the trimmed text.
                                    strModifiersMDSHNM = rs.Item("mdshnm").ToString().Trim
                                Else
                                    strModifiersMDSHNM = ""
                                End If


                                intError = 55
                                ' These shared values feed the XML written for this row. They
                                ' take this row's rules whether or not dmoAddRequirement is
                                ' True, and a rule the row lacks is written as 0.
                                vlngModifiersMinumum = 0
                                vlngModifiersMaximum = 0
                                vlngModifiersFree = 0
                                ' A NULL or empty minimum leaves the shared value at 0 and appends
                                ' nothing to the minimum lists for this row.
                                If Not String.IsNullOrEmpty(rs.Item("minimum").ToString()) Then
                                    intError = 56
                                    vlngModifiersMinumum = CLng(rs.Item("minimum"))
                                    ' With dmoAddRequirement False, only the shared value is set,
                                    ' for the XML, and no minimum list grows.
                                    If dmoAddRequirement Then
                                        intError = 57
                                        rowdisplayed = False
                                        Try
                                            ' Append rule used for every list below. The new upper
                                            ' bound is the old UBound plus one, and the value goes
                                            ' one slot below it, so the top slot always stays
                                            ' empty. For example, UBound 3 becomes ReDim(4) with
                                            ' the value stored at index 3. If UBound throws, error
                                            ' 9 starts the list at upper bound 1 (value at index
                                            ' 0). Any other error grows from whatever xUbound the
                                            ' previous list left behind.
                                            xUbound = UBound(vlngModifiersMinumumItem)
                                        Catch ex As Exception
                                            rowdisplayed = True
                                            ' Example of the other branch: if xUbound was left at
                                            ' 4 by the previous row's last list and this probe
                                            ' throws with another number, xUbound becomes 5, the
                                            ' list is sized to 5, and the value lands at index 4.
                                            If Err.Number = 9 Then
                                                xUbound = 1
                                            Else
                                                xUbound = xUbound + 1
                                            End If
                                        End Try

                                        ' No exception: grow by one from the current upper bound.
                                        If rowdisplayed = False Then
                                            ' Example: a list holding two values has UBound 2.
                                            ' This makes it 3, and the new value goes to index 2,
                                            ' leaving index 3 empty.
                                            xUbound = xUbound + 1
                                        End If
                                        intError = 58
                                        ' ReDim Preserve keeps existing entries; only the new top
                                        ' element is assigned.
                                        ReDim Preserve vlngModifiersMinumumItem(xUbound)
                                        ' The minimum is converted from the column again rather
                                        ' than copied from the shared value, but both come from
                                        ' the same field.
                                        vlngModifiersMinumumItem(xUbound - 1) = CLng(rs.Item("minimum"))

                                        rowdisplayed = False
                                        Try
                                            ' Each probe reads its own list's bound, so a list
                                            ' that falls out of step with the others keeps growing
                                            ' from its own length.
                                            xUbound = UBound(vlngModifiersRequiredItemIdMin)
                                        Catch ex As Exception
                                            rowdisplayed = True
                                            If Err.Number = 9 Then
                                                xUbound = 1
                                            Else
                                                xUbound = xUbound + 1
                                            End If
                                        End Try

                                        If rowdisplayed = False Then
                                            xUbound = xUbound + 1
                                        End If
                                        ' The item code is stored trimmed, like every string key
                                        ' in these lists.
                                        ReDim Preserve vlngModifiersRequiredItemIdMin(xUbound)
                                        ' The item, round document, name, group id and record
                                        ' number are stored beside each minimum so a later step
                                        ' can find which order line and group the rule belongs to.
                                        vlngModifiersRequiredItemIdMin(xUbound - 1) = dmoItem.Trim

                                        rowdisplayed = False
                                        Try
                                            xUbound = UBound(vstrModifiersRequiredRndDocMin)
                                        Catch ex As Exception
                                            rowdisplayed = True
                                            If Err.Number = 9 Then
                                                xUbound = 1
                                            Else
                                                xUbound = xUbound + 1
                                            End If
                                        End Try

                                        If rowdisplayed = False Then
                                            xUbound = xUbound + 1
                                        End If
                                        intError = 62
                                        ReDim Preserve vstrModifiersRequiredRndDocMin(xUbound)
                                        ' RndDoc, like the other minimum lists, lines up with the
                                        ' minimum by index only while every list in that family
                                        ' has been appended the same number of times.
                                        vstrModifiersRequiredRndDocMin(xUbound - 1) = dmoRndDoc.Trim

                                        rowdisplayed = False
                                        Try
                                            xUbound = UBound(vlngModifiersRequiredModNameMin)
                                        Catch ex As Exception
                                            rowdisplayed = True
                                            If Err.Number = 9 Then
                                                xUbound = 1
                                            Else
                                                xUbound = xUbound + 1
                                            End If
                                        End Try

                                        If rowdisplayed = False Then
                                            xUbound = xUbound + 1
                                        End If
                                        ReDim Preserve vlngModifiersRequiredModNameMin(xUbound)
                                        ' A group without a short name stores an empty name here.
                                        ' Its rule is kept even though it gets no button below.
                                        vlngModifiersRequiredModNameMin(xUbound - 1) = strModifiersMDSHNM.Trim

                                        rowdisplayed = False
                                        Try
                                            xUbound = UBound(vlngModifiersRequiredGroupIdMin)
                                        Catch ex As Exception
                                            rowdisplayed = True
                                            If Err.Number = 9 Then
                                                xUbound = 1
                                            Else
                                                xUbound = xUbound + 1
                                            End If
                                        End Try

                                        If rowdisplayed = False Then
                                            xUbound = xUbound + 1
                                        End If
                                        ReDim Preserve vlngModifiersRequiredGroupIdMin(xUbound)
                                        ' The group id stored is the MdId text, which the maximum
                                        ' and free families store as well. It is the value that
                                        ' links entries across the three families.
                                        vlngModifiersRequiredGroupIdMin(xUbound - 1) = strModifiersIDValue.Trim


                                        rowdisplayed = False
                                        Try
                                            xUbound = UBound(vlngModifiersRowCountItemSelMin)
                                        Catch ex As Exception
                                            rowdisplayed = True
                                            If Err.Number = 9 Then
                                                xUbound = 1
                                            Else
                                                xUbound = xUbound + 1
                                            End If
                                        End Try

                                        If rowdisplayed = False Then
                                            xUbound = xUbound + 1
                                        End If
                                        ReDim Preserve vlngModifiersRowCountItemSelMin(xUbound)
                                        ' dmoRecNo is stored unchanged. Nothing here checks for an
                                        ' existing entry, so calling again for the same item and
                                        ' record number with dmoAddRequirement True appends a
                                        ' second copy of each rule.
                                        vlngModifiersRowCountItemSelMin(xUbound - 1) = dmoRecNo

                                        rowdisplayed = False
                                        Try
                                            xUbound = UBound(vboolModifierRequiredAddedMin)
                                        Catch ex As Exception
                                            rowdisplayed = True
                                            If Err.Number = 9 Then
                                                xUbound = 1
                                            Else
                                                xUbound = xUbound + 1
                                            End If
                                        End Try
                                        If rowdisplayed = False Then
                                            xUbound = xUbound + 1
                                        End If
                                        ' The Added and Completed lists are resized together from
                                        ' the Added list's bound. This keeps them the same length,
                                        ' so one index addresses both.
                                        ReDim Preserve vboolModifierRequiredAddedMin(xUbound)
                                        ' A new rule starts as not added, not completed, not
                                        ' displayed and not deleted.
                                        vboolModifierRequiredAddedMin(xUbound - 1) = False
                                        ' ReDim Preserve to the Added bound also shortens
                                        ' Completed if Completed was longer, dropping its top
                                        ' entries.
                                        ReDim Preserve vlngModifierRequiredCompletedMin(xUbound)
                                        vlngModifierRequiredCompletedMin(xUbound - 1) = 0

                                        intError = 63
                                        rowdisplayed = False
                                        Try
                                            xUbound = UBound(vboolModifierRequiredDisplayedMin)
                                        Catch ex As Exception
                                            rowdisplayed = True
                                            If Err.Number = 9 Then
                                                xUbound = 1
                                            Else
                                                xUbound = xUbound + 1
                                            End If
                                        End Try

                                        If rowdisplayed = False Then
                                            xUbound = xUbound + 1
                                        End If
                                        ReDim Preserve vboolModifierRequiredDisplayedMin(xUbound)
                                        vboolModifierRequiredDisplayedMin(xUbound - 1) = False

                                        intError = 65
                                        'Have to do with rows deleted
                                        rowdisplayed = False
                                        Try
                                            xUbound = UBound(vboolModifierRequiredDeletedMin)
                                        Catch ex As Exception
                                            rowdisplayed = True
                                            If Err.Number = 9 Then
                                                xUbound = 1
                                            Else
                                                xUbound = xUbound + 1
                                            End If
                                        End Try

                                        If rowdisplayed = False Then
                                            xUbound = xUbound + 1
                                        End If
                                        ' Deleted is the last minimum list appended. If an earlier
                                        ' step in this family throws, the lists appended so far
                                        ' are one entry longer than the rest.
                                        ReDim Preserve vboolModifierRequiredDeletedMin(xUbound)
                                        vboolModifierRequiredDeletedMin(xUbound - 1) = False
                                    End If
                                End If

                                intError = 68
                                ' The maximum is handled like the minimum, under its own emptiness
                                ' test, so a group can have a maximum without a minimum.
                                If Not String.IsNullOrEmpty(rs.Item("maximum").ToString()) Then
                                    ' Same append rule for the maximum lists, which run parallel
                                    ' only among themselves.
                                    vlngModifiersMaximum = CLng(rs.Item("maximum"))
                                    If dmoAddRequirement Then
                                        intError = 69
                                        rowdisplayed = False
                                        Try
                                            xUbound = UBound(vlngModifiersMaximumItem)
                                        Catch ex As Exception
                                            rowdisplayed = True
                                            If Err.Number = 9 Then
                                                xUbound = 1
                                            Else
                                                xUbound = xUbound + 1
                                            End If
                                        End Try

                                        If rowdisplayed = False Then
                                            xUbound = xUbound + 1
                                        End If
                                        intError = 70
                                        ' MaximumItem, MaximumItemAdded and MaximumItemCompleted
                                        ' share one bound and stay the same length. The Min, Max
                                        ' and Free lists grow independently, though. A group with
                                        ' a minimum but no maximum gets Min entries only, so an
                                        ' index in one family does not point to the same group in
                                        ' another; the GroupId lists link them.
                                        ReDim Preserve vlngModifiersMaximumItem(xUbound)
                                        ' Example: with a previous UBound of 2, all three lists
                                        ' become upper bound 3, holding the maximum, 0 and False
                                        ' at index 2.
                                        vlngModifiersMaximumItem(xUbound - 1) = CLng(rs.Item("maximum"))
                                        ReDim Preserve vlngModifiersMaximumItemAdded(xUbound)
                                        vlngModifiersMaximumItemAdded(xUbound - 1) = 0
                                        ReDim Preserve vlngModifiersMaximumItemCompleted(xUbound)
                                        ' A new maximum rule starts with 0 added and not
                                        ' completed.
                                        vlngModifiersMaximumItemCompleted(xUbound - 1) = False

                                        intError = 71
                                        rowdisplayed = False
                                        Try
                                            xUbound = UBound(vlngModifiersRequiredItemIdMax)
                                        Catch ex As Exception
                                            rowdisplayed = True
                                            If Err.Number = 9 Then
                                                xUbound = 1
                                            Else
                                                xUbound = xUbound + 1
                                            End If
                                        End Try

                                        If rowdisplayed = False Then
                                            xUbound = xUbound + 1
                                        End If
                                        ReDim Preserve vlngModifiersRequiredItemIdMax(xUbound)
                                        vlngModifiersRequiredItemIdMax(xUbound - 1) = dmoItem.Trim

                                        rowdisplayed = False
                                        Try
                                            xUbound = UBound(vstrModifiersRequiredRndDocMax)
                                        Catch ex As Exception
                                            rowdisplayed = True
                                            If Err.Number = 9 Then
                                                xUbound = 1
                                            Else
                                                xUbound = xUbound + 1
                                            End If
                                        End Try

                                        If rowdisplayed = False Then
                                            xUbound = xUbound + 1
                                        End If
                                        intError = 74
                                        ReDim Preserve vstrModifiersRequiredRndDocMax(xUbound)
                                        vstrModifiersRequiredRndDocMax(xUbound - 1) = dmoRndDoc.Trim


                                        rowdisplayed = False
                                        Try
                                            xUbound = UBound(vlngModifiersRequiredModNameMax)
                                        Catch ex As Exception
                                            rowdisplayed = True
                                            If Err.Number = 9 Then
                                                xUbound = 1
                                            Else
                                                xUbound = xUbound + 1
                                            End If
                                        End Try

                                        If rowdisplayed = False Then
                                            xUbound = xUbound + 1
                                        End If
                                        intError = 75
                                        ReDim Preserve vlngModifiersRequiredModNameMax(xUbound)
                                        ' strModifiersMDSHNM was trimmed when it was read, so
                                        ' storing it without Trim gives the same text as the
                                        ' minimum and free name lists.
                                        vlngModifiersRequiredModNameMax(xUbound - 1) = strModifiersMDSHNM

                                        rowdisplayed = False
                                        Try
                                            xUbound = UBound(vlngModifiersRequiredGroupIdMax)
                                        Catch ex As Exception
                                            rowdisplayed = True
                                            If Err.Number = 9 Then
                                                xUbound = 1
                                            Else
                                                xUbound = xUbound + 1
                                            End If
                                        End Try

                                        If rowdisplayed = False Then
                                            xUbound = xUbound + 1
                                        End If
                                        ReDim Preserve vlngModifiersRequiredGroupIdMax(xUbound)
                                        vlngModifiersRequiredGroupIdMax(xUbound - 1) = strModifiersIDValue.Trim

                                        rowdisplayed = False
                                        Try
                                            xUbound = UBound(vboolModifierRequiredDisplayedMax)
                                        Catch ex As Exception
                                            rowdisplayed = True
                                            If Err.Number = 9 Then
                                                xUbound = 1
                                            Else
                                                xUbound = xUbound + 1
                                            End If
                                        End Try

                                        If rowdisplayed = False Then
                                            xUbound = xUbound + 1
                                        End If
                                        intError = 77
                                        ReDim Preserve vboolModifierRequiredDisplayedMax(xUbound)
                                        vboolModifierRequiredDisplayedMax(xUbound - 1) = False

                                        'Have to do with rows deleted
                                        rowdisplayed = False
                                        Try
                                            xUbound = UBound(vboolModifierRequiredDeletedMax)
                                        Catch ex As Exception
                                            rowdisplayed = True
                                            If Err.Number = 9 Then
                                                xUbound = 1
                                            Else
                                                xUbound = xUbound + 1
                                            End If
                                        End Try

                                        If rowdisplayed = False Then
                                            xUbound = xUbound + 1
                                        End If
                                        ReDim Preserve vboolModifierRequiredDeletedMax(xUbound)
                                        vboolModifierRequiredDeletedMax(xUbound - 1) = False

                                        rowdisplayed = False
                                        Try
                                            xUbound = UBound(vlngModifiersRowCountItemSelMax)
                                        Catch ex As Exception
                                            rowdisplayed = True
                                            If Err.Number = 9 Then
                                                xUbound = 1
                                            Else
                                                xUbound = xUbound + 1
                                            End If
                                        End Try

                                        If rowdisplayed = False Then
                                            xUbound = xUbound + 1
                                        End If
                                        ReDim Preserve vlngModifiersRowCountItemSelMax(xUbound)
                                        ' The maximum family ends with the record number, while
                                        ' the minimum family ends with the Deleted flag. The order
                                        ' differs, but each list still gets one entry per rule.
                                        vlngModifiersRowCountItemSelMax(xUbound - 1) = dmoRecNo
                                    End If
                                End If

                                intError = 80
                                ' The free rule is the third one and is again appended only when
                                ' present and when dmoAddRequirement is True.
                                If Not String.IsNullOrEmpty(rs.Item("free").ToString()) Then
                                    ' Same append rule for the free-choice lists.
                                    vlngModifiersFree = CLng(rs.Item("free"))
                                    If dmoAddRequirement Then
                                        intError = 81
                                        rowdisplayed = False
                                        Try
                                            xUbound = UBound(vlngModifiersFreeItem)
                                        Catch ex As Exception
                                            rowdisplayed = True
                                            If Err.Number = 9 Then
                                                xUbound = 1
                                            Else
                                                xUbound = xUbound + 1
                                            End If
                                        End Try

                                        If rowdisplayed = False Then
                                            xUbound = xUbound + 1
                                        End If
                                        intError = 82
                                        ' FreeItem and FreeItemAdded share one bound, so one index
                                        ' addresses both.
                                        ReDim Preserve vlngModifiersFreeItem(xUbound)
                                        vlngModifiersFreeItem(xUbound - 1) = CLng(rs.Item("free"))
                                        ReDim Preserve vlngModifiersFreeItemAdded(xUbound)
                                        ' A new free rule starts with 0 choices used.
                                        vlngModifiersFreeItemAdded(xUbound - 1) = 0

                                        rowdisplayed = False
                                        Try
                                            xUbound = UBound(vlngModifiersRequiredItemIdFree)
                                        Catch ex As Exception
                                            rowdisplayed = True
                                            If Err.Number = 9 Then
                                                xUbound = 1
                                            Else
                                                xUbound = xUbound + 1
                                            End If
                                        End Try

                                        If rowdisplayed = False Then
                                            xUbound = xUbound + 1
                                        End If
                                        ReDim Preserve vlngModifiersRequiredItemIdFree(xUbound)
                                        vlngModifiersRequiredItemIdFree(xUbound - 1) = dmoItem.Trim

                                        rowdisplayed = False
                                        Try
                                            xUbound = UBound(vstrModifiersRequiredRndDocFree)
                                        Catch ex As Exception
                                            rowdisplayed = True
                                            If Err.Number = 9 Then
                                                xUbound = 1
                                            Else
                                                xUbound = xUbound + 1
                                            End If
                                        End Try

                                        If rowdisplayed = False Then
                                            xUbound = xUbound + 1
                                        End If
                                        intError = 86
                                        ReDim Preserve vstrModifiersRequiredRndDocFree(xUbound)
                                        vstrModifiersRequiredRndDocFree(xUbound - 1) = dmoRndDoc.Trim

                                        rowdisplayed = False
                                        Try
                                            xUbound = UBound(vlngModifiersRequiredModNameFree)
                                        Catch ex As Exception
                                            rowdisplayed = True
                                            If Err.Number = 9 Then
                                                xUbound = 1
                                            Else
                                                xUbound = xUbound + 1
                                            End If
                                        End Try

                                        If rowdisplayed = False Then
                                            xUbound = xUbound + 1
                                        End If
                                        ReDim Preserve vlngModifiersRequiredModNameFree(xUbound)
                                        vlngModifiersRequiredModNameFree(xUbound - 1) = strModifiersMDSHNM.Trim

                                        rowdisplayed = False
                                        Try
                                            xUbound = UBound(vlngModifiersRequiredGroupIdFree)
                                        Catch ex As Exception
                                            rowdisplayed = True
                                            If Err.Number = 9 Then
                                                xUbound = 1
                                            Else
                                                xUbound = xUbound + 1
                                            End If
                                        End Try

                                        If rowdisplayed = False Then
                                            xUbound = xUbound + 1
                                        End If
                                        intError = 90
                                        ReDim Preserve vlngModifiersRequiredGroupIdFree(xUbound)
                                        ' The free family has no Displayed, Deleted or Completed
                                        ' lists. Only FreeItemAdded records how much of the rule
                                        ' has been used.
                                        vlngModifiersRequiredGroupIdFree(xUbound - 1) = strModifiersIDValue.Trim


                                        rowdisplayed = False
                                        Try
                                            xUbound = UBound(vlngModifiersRowCountItemSelFree)
                                        Catch ex As Exception
                                            rowdisplayed = True
                                            If Err.Number = 9 Then
                                                xUbound = 1
                                            Else
                                                xUbound = xUbound + 1
                                            End If
                                        End Try

                                        If rowdisplayed = False Then
                                            xUbound = xUbound + 1
                                        End If
                                        ReDim Preserve vlngModifiersRowCountItemSelFree(xUbound)
                                        vlngModifiersRowCountItemSelFree(xUbound - 1) = dmoRecNo

                                    End If
                                End If
                                intError = 91

                                ' Rows with an empty short name get no button, no IdMnu update and
                                ' no XML entry. Their rules are still appended above, and idCount
                                ' does not move.
                                If strModifiersMDSHNM <> "" Then
                                    intError = 92
                                    ' A new button for each named group. Its text is the short
                                    ' name, already trimmed.
                                    fld1 = New System.Windows.Forms.ToolStripButton()
                                    fld1.Text = strModifiersMDSHNM.Trim()

                                    intError = 93
                                    fld1.TextAlign = ContentAlignment.BottomLeft
                                    ' The tag holds the same group number that is written to IdMnu
                                    ' and to the XML, which ties the button to its database row.
                                    fld1.Tag = idCount

                                    intError = 94
                                    ' Buttons are added in read order, so the toolbar order
                                    ' follows the rows as the query returns them.
                                    ctToolBarModifiers.Items.Add(fld1)

                                    ' Each button is newly created, so the handler is attached
                                    ' exactly once per button.
                                    AddHandler fld1.Click, AddressOf ToolStripButtonBarModifiers_Click
                                    intError = 95
                                    Dim updateCmd1 As OdbcCommand
                                    ' The company variant has a fourth placeholder. Parameters are
                                    ' added below in placeholder order: id, mdId, IdMnu, then
                                    ' company id.
                                    If pTypeMultiCpny = 1 Then
                                        Literal_Direct = "{call SpUpdatedMenuId75106bCpny (?,?,?,?)}"
                                    Else
                                        Literal_Direct = "{call SpUpdatedMenuId75106b (?,?,?)}"
                                    End If

                                    ' A new update command is built for every named row, on
                                    ' sqlConncnConEvviTix6.
                                    updateCmd1 = New OdbcCommand(Literal_Direct, sqlConncnConEvviTix6)
                                    updateCmd1.CommandType = CommandType.StoredProcedure
                                    intError = 96
                                    Try

                                        intError = 97
                                        updateCmd1.Parameters.Add("@pid", OdbcType.Int).Value = lngModifiersId
                                        ' mdId is sent as NVarChar of size 20, the same type and
                                        ' size the lookup used for the item code.
                                        updateCmd1.Parameters.Add("@pmdId", OdbcType.NVarChar, 20).Value = keyMdId.Trim
                                        intError = 98
                                        ' IdMnu receives the same idCount as the button tag,
                                        ' before idCount moves on below.
                                        updateCmd1.Parameters.Add("@pIdmnu", OdbcType.Int).Value = idCount
                                        If pTypeMultiCpny = 1 Then
                                            updateCmd1.Parameters.Add("@cpnyID", OdbcType.Int).Value = pCpnyID
                                        End If
                                    Catch ex As Exception
                                        ' Leaving here ends the whole routine. Buttons already
                                        ' added stay on the toolbar, and the XML file is not
                                        ' written.
                                        updateCmd1.Dispose()
                                        MsgBox("Error #161831 " & Err.Description & ". Please contact your system manager. " & intError)
                                        Exit Sub
                                    End Try
                                    intError = 99
                                    Try
                                        ' A separate connection is used because the reader on
                                        ' sqlConncnConEvviTix5 is still open, and a connection with
                                        ' an open reader cannot run another command.
                                        sqlConncnConEvviTix6.Open()
                                        updateCmd1.ExecuteNonQuery()
                                        sqlConncnConEvviTix6.Close()
                                    Catch ex As Exception
                                        sqlConncnConEvviTix6.Close()
                                        ' A failed IdMnu update is only reported. The button and
                                        ' the XML entry for this group are still produced, so the
                                        ' file can hold numbers the database lacks.
                                        MsgBox("Error #161832 " & Err.Description & ". Please contact your system manager. " & intError)
                                    End Try

                                    intError = 101

                                    ' The mdid and name text is escaped, so markup characters in
                                    ' them still give a document that LoadXml accepts.
                                    xdoc = xdoc + "<Modifier" + idCount.ToString.Trim + ">"

                                    xdoc = xdoc + "<id>" + lngModifiersId.ToString.Trim + "</id>"
                                    ' grp and idmnu both take idCount, so the two fields always
                                    ' match.
                                    xdoc = xdoc + "<grp>" + idCount.ToString.Trim + "</grp>"
                                    ' SecurityElement.Escape replaces &, <, >, double quote and
                                    ' apostrophe with entities before the text is added.
                                    xdoc = xdoc + "<mdid>" + System.Security.SecurityElement.Escape(keyMdId.Trim) + "</mdid>"

                                    xdoc = xdoc + "<idmnu>" + idCount.ToString.Trim + "</idmnu>"
                                    xdoc = xdoc + "<moddsc>" + System.Security.SecurityElement.Escape(strModifiersMDSHNM.Trim) + "</moddsc>"

                                    xdoc = xdoc + "<max>" + vlngModifiersMaximum.ToString.Trim + "</max>"
                                    xdoc = xdoc + "<min>" + vlngModifiersMinumum.ToString.Trim + "</min>"
                                    xdoc = xdoc + "<free>" + vlngModifiersFree.ToString.Trim + "</free>"


                                    ' The element name carries the group number, giving Modifier1,
                                    ' Modifier3 and so on.
                                    xdoc = xdoc + "</Modifier" + idCount.ToString.Trim + ">"

                                    ' Groups are numbered with a gap of one between them. For
                                    ' example, with modifiersCount = 3 and three named rows, the
                                    ' tags, IdMnu values and XML elements are 1, 3 and 5. Rows
                                    ' with an empty short name still advance idMnuField but do not
                                    ' advance idCount.
                                    idCount = idCount + 1
                                    ' Example with an unnamed row: rows named, unnamed, named with
                                    ' modifiersCount 3 give tags 1 and 3. The first row sets
                                    ' idCount to 3. The unnamed row only raises idMnuField to 2.
                                    ' The third row gets 3 and, since 3 is not below 3, leaves
                                    ' idCount at 4.
                                    If idMnuField < modifiersCount Then
                                        idCount = idCount + 1
                                    End If
                                End If

                            End If
                        End While
                    End If
                    sqlConncnConEvviTix5.Close()
                Catch ex As Exception
                    ' A failure inside the loop lands here. The routine then goes on to close the
                    ' root and save what was collected.
                    sqlConncnConEvviTix5.Close()
                    MsgBox("Error #161833 " & Err.Description & ". Please contact your system manager. " & intError)
                End Try

            Else

                ' On the Access path the same WHERE text with inline literals serves both the
                ' count and this read.
                intError = 102
                ' Only this path sorts by MdId. The ODBC select has no ORDER BY, so numbering
                ' there follows the order the server returns rows.
                queryStatement = "select * from dtRtModL75106 " + strSQLGroup + " order by MdId"

                Try
                    ' A new connection is built for this read; a failure here is ignored, and the
                    ' Open below then fails into the catch.
                    OledbConnEvviTix5 = New OleDbConnection(gStrConnectionStringDB1)
                Catch ex As Exception
                End Try

                intError = 103
                Dim myOleDbCommand6 As New OleDbCommand(queryStatement, OledbConnEvviTix5)
                myOleDbCommand6.CommandType = CommandType.Text
                Try
                    ' The reader stays open on OledbConnEvviTix5 for the whole loop, while each
                    ' update opens its own OledbConnEvviTix6.
                    OledbConnEvviTix5.Open()

                    rsOleDB = myOleDbCommand6.ExecuteReader

                    intError = 104
                    If rsOleDB.HasRows Then
                        ' Set as soon as any group row comes back, even if none of them ends up
                        ' with a button.
                        vboolModifiersItemDisplayed = True
                        While rsOleDB.Read

                            ' Rows with an empty MdId are skipped before they are counted, as on
                            ' the ODBC path.
                            If Not String.IsNullOrEmpty(rsOleDB.Item("MdId").ToString()) Then
                                intError = 105
                                idMnuField = idMnuField + 1

                                strModifiersIDValue = rsOleDB.Item("MdId").ToString().Trim

                                keyMdId = rsOleDB.Item("MdId").ToString().Trim

                                ' A missing id is stored as -1, and -1 is used in the update and
                                ' the XML.
                                If Not String.IsNullOrEmpty(rsOleDB.Item("id").ToString()) Then
                                    ' The OLE DB value is converted implicitly to Long. The empty
                                    ' test above maps a DBNull id to -1.
                                    lngModifiersId = rsOleDB.Item("id")
                                Else
                                    lngModifiersId = -1
                                End If

                                intError = 107
                                If Not String.IsNullOrEmpty(rsOleDB.Item("mdshnm").ToString()) Then
                                    strModifiersMDSHNM = rsOleDB.Item("mdshnm").ToString().Trim
                                Else
                                    strModifiersMDSHNM = ""
                                End If


                                ' Reset for each row so that an earlier row's rule never carries
                                ' into this row's XML entry.
                                vlngModifiersMinumum = 0
                                vlngModifiersMaximum = 0
                                vlngModifiersFree = 0
                                If Not String.IsNullOrEmpty(rsOleDB.Item("minimum").ToString()) Then
                                    intError = 109
                                    ' Same append rule and starting values as the ODBC branch; the
                                    ' shared values set here feed the XML for this row.
                                    vlngModifiersMinumum = CLng(rsOleDB.Item("minimum"))
                                    ' From here the minimum, maximum and free lists grow exactly
                                    ' as on the ODBC path. Rules appended by either path therefore
                                    ' share one set of lists.
                                    If dmoAddRequirement Then
                                        intError = 110
                                        rowdisplayed = False
                                        Try
                                            ' The first probe of each row starts from the xUbound
                                            ' the previous row left, which matters only on the
                                            ' branch for errors other than 9.
                                            xUbound = UBound(vlngModifiersMinumumItem)
                                        Catch ex As Exception
                                            rowdisplayed = True
                                            If Err.Number = 9 Then
                                                xUbound = 1
                                            Else
                                                xUbound = xUbound + 1
                                            End If
                                        End Try

                                        If rowdisplayed = False Then
                                            xUbound = xUbound + 1
                                        End If
                                        ReDim Preserve vlngModifiersMinumumItem(xUbound)
                                        vlngModifiersMinumumItem(xUbound - 1) = CLng(rsOleDB.Item("minimum"))

                                        intError = 111
                                        rowdisplayed = False
                                        Try
                                            xUbound = UBound(vlngModifiersRequiredItemIdMin)
                                        Catch ex As Exception
                                            rowdisplayed = True
                                            If Err.Number = 9 Then
                                                xUbound = 1
                                            Else
                                                xUbound = xUbound + 1
                                            End If
                                        End Try

                                        If rowdisplayed = False Then
                                            xUbound = xUbound + 1
                                        End If
                                        intError = 112
                                        ReDim Preserve vlngModifiersRequiredItemIdMin(xUbound)
                                        vlngModifiersRequiredItemIdMin(xUbound - 1) = dmoItem.Trim

                                        rowdisplayed = False
                                        Try
                                            xUbound = UBound(vstrModifiersRequiredRndDocMin)
                                        Catch ex As Exception
                                            rowdisplayed = True
                                            If Err.Number = 9 Then
                                                xUbound = 1
                                            Else
                                                xUbound = xUbound + 1
                                            End If
                                        End Try

                                        If rowdisplayed = False Then
                                            xUbound = xUbound + 1
                                        End If
                                        ReDim Preserve vstrModifiersRequiredRndDocMin(xUbound)
                                        vstrModifiersRequiredRndDocMin(xUbound - 1) = dmoRndDoc.Trim

                                        rowdisplayed = False
                                        Try
                                            xUbound = UBound(vlngModifiersRequiredModNameMin)
                                        Catch ex As Exception
                                            rowdisplayed = True
                                            If Err.Number = 9 Then
                                                xUbound = 1
                                            Else
                                                xUbound = xUbound + 1
                                            End If
                                        End Try

                                        If rowdisplayed = False Then
                                            xUbound = xUbound + 1
                                        End If
                                        intError = 115
                                        ReDim Preserve vlngModifiersRequiredModNameMin(xUbound)
                                        vlngModifiersRequiredModNameMin(xUbound - 1) = strModifiersMDSHNM.Trim

                                        rowdisplayed = False
                                        Try
                                            xUbound = UBound(vlngModifiersRequiredGroupIdMin)
                                        Catch ex As Exception
                                            rowdisplayed = True
                                            If Err.Number = 9 Then
                                                xUbound = 1
                                            Else
                                                xUbound = xUbound + 1
                                            End If
                                        End Try

                                        If rowdisplayed = False Then
                                            xUbound = xUbound + 1
                                        End If
                                        ReDim Preserve vlngModifiersRequiredGroupIdMin(xUbound)
                                        vlngModifiersRequiredGroupIdMin(xUbound - 1) = strModifiersIDValue.Trim

                                        rowdisplayed = False
                                        Try
                                            xUbound = UBound(vlngModifiersRowCountItemSelMin)
                                        Catch ex As Exception
                                            rowdisplayed = True
                                            If Err.Number = 9 Then
                                                xUbound = 1
                                            Else
                                                xUbound = xUbound + 1
                                            End If
                                        End Try

                                        If rowdisplayed = False Then
                                            xUbound = xUbound + 1
                                        End If
                                        ReDim Preserve vlngModifiersRowCountItemSelMin(xUbound)
                                        ' As on the ODBC path, no check for an existing entry is
                                        ' made, so repeated calls for the same line append
                                        ' duplicate rules.
                                        vlngModifiersRowCountItemSelMin(xUbound - 1) = dmoRecNo


                                        rowdisplayed = False
                                        Try
                                            xUbound = UBound(vboolModifierRequiredAddedMin)
                                        Catch ex As Exception
                                            rowdisplayed = True
                                            If Err.Number = 9 Then
                                                xUbound = 1
                                            Else
                                                xUbound = xUbound + 1
                                            End If
                                        End Try
                                        If rowdisplayed = False Then
                                            xUbound = xUbound + 1
                                        End If
                                        intError = 117
                                        ' Added and Completed share one bound so they stay the
                                        ' same length.
                                        ReDim Preserve vboolModifierRequiredAddedMin(xUbound)
                                        vboolModifierRequiredAddedMin(xUbound - 1) = False
                                        ReDim Preserve vlngModifierRequiredCompletedMin(xUbound)
                                        vlngModifierRequiredCompletedMin(xUbound - 1) = 0

                                        rowdisplayed = False
                                        Try
                                            xUbound = UBound(vboolModifierRequiredDisplayedMin)
                                        Catch ex As Exception
                                            rowdisplayed = True
                                            If Err.Number = 9 Then
                                                xUbound = 1
                                            Else
                                                xUbound = xUbound + 1
                                            End If
                                        End Try

                                        If rowdisplayed = False Then
                                            xUbound = xUbound + 1
                                        End If
                                        ReDim Preserve vboolModifierRequiredDisplayedMin(xUbound)
                                        vboolModifierRequiredDisplayedMin(xUbound - 1) = False

                                        'Have to do with rows deleted
                                        rowdisplayed = False
                                        Try
                                            xUbound = UBound(vboolModifierRequiredDeletedMin)
                                        Catch ex As Exception
                                            rowdisplayed = True
                                            If Err.Number = 9 Then
                                                xUbound = 1
                                            Else
                                                xUbound = xUbound + 1
                                            End If
                                        End Try

                                        If rowdisplayed = False Then
                                            xUbound = xUbound + 1
                                        End If
                                        ReDim Preserve vboolModifierRequiredDeletedMin(xUbound)
                                        vboolModifierRequiredDeletedMin(xUbound - 1) = False
                                    End If
                                End If
                                intError = 120

                                If Not String.IsNullOrEmpty(rsOleDB.Item("maximum").ToString()) Then
                                    ' The maximum is read through the OLE DB reader and also goes
                                    ' into the shared maximum for this row's XML entry.
                                    vlngModifiersMaximum = CLng(rsOleDB.Item("maximum"))
                                    If dmoAddRequirement Then

                                        intError = 121
                                        rowdisplayed = False
                                        Try
                                            xUbound = UBound(vlngModifiersMaximumItem)
                                        Catch ex As Exception
                                            rowdisplayed = True
                                            If Err.Number = 9 Then
                                                xUbound = 1
                                            Else
                                                xUbound = xUbound + 1
                                            End If
                                        End Try

                                        If rowdisplayed = False Then
                                            xUbound = xUbound + 1
                                        End If
                                        intError = 122
                                        ' MaximumItem, Added and Completed share one bound, as in
                                        ' the ODBC branch.
                                        ReDim Preserve vlngModifiersMaximumItem(xUbound)
                                        vlngModifiersMaximumItem(xUbound - 1) = CLng(rsOleDB.Item("maximum"))
                                        ReDim Preserve vlngModifiersMaximumItemAdded(xUbound)
                                        vlngModifiersMaximumItemAdded(xUbound - 1) = 0
                                        ReDim Preserve vlngModifiersMaximumItemCompleted(xUbound)
                                        vlngModifiersMaximumItemCompleted(xUbound - 1) = False


                                        intError = 123
                                        rowdisplayed = False
                                        Try
                                            xUbound = UBound(vlngModifiersRequiredItemIdMax)
                                        Catch ex As Exception
                                            rowdisplayed = True
                                            If Err.Number = 9 Then
                                                xUbound = 1
                                            Else
                                                xUbound = xUbound + 1
                                            End If
                                        End Try

                                        If rowdisplayed = False Then
                                            xUbound = xUbound + 1
                                        End If
                                        intError = 124
                                        ReDim Preserve vlngModifiersRequiredItemIdMax(xUbound)
                                        vlngModifiersRequiredItemIdMax(xUbound - 1) = dmoItem.Trim

                                        rowdisplayed = False
                                        Try
                                            xUbound = UBound(vstrModifiersRequiredRndDocMax)
                                        Catch ex As Exception
                                            rowdisplayed = True
                                            If Err.Number = 9 Then
                                                xUbound = 1
                                            Else
                                                xUbound = xUbound + 1
                                            End If
                                        End Try

                                        If rowdisplayed = False Then
                                            xUbound = xUbound + 1
                                        End If
                                        intError = 125
                                        ReDim Preserve vstrModifiersRequiredRndDocMax(xUbound)
                                        vstrModifiersRequiredRndDocMax(xUbound - 1) = dmoRndDoc.Trim


                                        rowdisplayed = False
                                        Try
                                            xUbound = UBound(vlngModifiersRequiredModNameMax)
                                        Catch ex As Exception
                                            rowdisplayed = True
                                            If Err.Number = 9 Then
                                                xUbound = 1
                                            Else
                                                xUbound = xUbound + 1
                                            End If
                                        End Try

                                        If rowdisplayed = False Then
                                            xUbound = xUbound + 1
                                        End If
                                        ReDim Preserve vlngModifiersRequiredModNameMax(xUbound)
                                        vlngModifiersRequiredModNameMax(xUbound - 1) = strModifiersMDSHNM

                                        rowdisplayed = False
                                        Try
                                            xUbound = UBound(vlngModifiersRequiredGroupIdMax)
                                        Catch ex As Exception
                                            rowdisplayed = True
                                            If Err.Number = 9 Then
                                                xUbound = 1
                                            Else
                                                xUbound = xUbound + 1
                                            End If
                                        End Try

                                        If rowdisplayed = False Then
                                            xUbound = xUbound + 1
                                        End If
                                        ReDim Preserve vlngModifiersRequiredGroupIdMax(xUbound)
                                        vlngModifiersRequiredGroupIdMax(xUbound - 1) = strModifiersIDValue.Trim

                                        rowdisplayed = False
                                        Try
                                            xUbound = UBound(vboolModifierRequiredDisplayedMax)
                                        Catch ex As Exception
                                            rowdisplayed = True
                                            If Err.Number = 9 Then
                                                xUbound = 1
                                            Else
                                                xUbound = xUbound + 1
                                            End If
                                        End Try

                                        If rowdisplayed = False Then
                                            xUbound = xUbound + 1
                                        End If
                                        intError = 128
                                        ReDim Preserve vboolModifierRequiredDisplayedMax(xUbound)
                                        vboolModifierRequiredDisplayedMax(xUbound - 1) = False
                                        'Have to do with rows deleted
                                        rowdisplayed = False
                                        Try
                                            xUbound = UBound(vboolModifierRequiredDeletedMax)
                                        Catch ex As Exception
                                            rowdisplayed = True
                                            If Err.Number = 9 Then
                                                xUbound = 1
                                            Else
                                                xUbound = xUbound + 1
                                            End If
                                        End Try

                                        If rowdisplayed = False Then
                                            xUbound = xUbound + 1
                                        End If
                                        ReDim Preserve vboolModifierRequiredDeletedMax(xUbound)
                                        vboolModifierRequiredDeletedMax(xUbound - 1) = False

                                        rowdisplayed = False
                                        Try
                                            xUbound = UBound(vlngModifiersRowCountItemSelMax)
                                        Catch ex As Exception
                                            rowdisplayed = True
                                            If Err.Number = 9 Then
                                                xUbound = 1
                                            Else
                                                xUbound = xUbound + 1
                                            End If
                                        End Try

                                        If rowdisplayed = False Then
                                            xUbound = xUbound + 1
                                        End If
                                        ReDim Preserve vlngModifiersRowCountItemSelMax(xUbound)
                                        vlngModifiersRowCountItemSelMax(xUbound - 1) = dmoRecNo
                                    End If
                                End If

                                intError = 130

                                If Not String.IsNullOrEmpty(rsOleDB.Item("free").ToString()) Then
                                    vlngModifiersFree = CLng(rsOleDB.Item("free"))
                                    If dmoAddRequirement Then
                                        intError = 131
                                        rowdisplayed = False
                                        Try
                                            xUbound = UBound(vlngModifiersFreeItem)
                                        Catch ex As Exception
                                            rowdisplayed = True
                                            If Err.Number = 9 Then
                                                xUbound = 1
                                            Else
                                                xUbound = xUbound + 1
                                            End If
                                        End Try

                                        If rowdisplayed = False Then
                                            xUbound = xUbound + 1
                                        End If
                                        intError = 132
                                        ' FreeItem and FreeItemAdded share one bound.
                                        ReDim Preserve vlngModifiersFreeItem(xUbound)
                                        vlngModifiersFreeItem(xUbound - 1) = CLng(rsOleDB.Item("free"))
                                        ReDim Preserve vlngModifiersFreeItemAdded(xUbound)
                                        vlngModifiersFreeItemAdded(xUbound - 1) = 0

                                        rowdisplayed = False
                                        Try
                                            xUbound = UBound(vlngModifiersRequiredItemIdFree)
                                        Catch ex As Exception
                                            rowdisplayed = True
                                            If Err.Number = 9 Then
                                                xUbound = 1
                                            Else
                                                xUbound = xUbound + 1
                                            End If
                                        End Try

                                        If rowdisplayed = False Then
                                            xUbound = xUbound + 1
                                        End If
                                        intError = 134
                                        ReDim Preserve vlngModifiersRequiredItemIdFree(xUbound)
                                        vlngModifiersRequiredItemIdFree(xUbound - 1) = dmoItem.Trim

                                        rowdisplayed = False
                                        Try
                                            xUbound = UBound(vstrModifiersRequiredRndDocFree)
                                        Catch ex As Exception
                                            rowdisplayed = True
                                            If Err.Number = 9 Then
                                                xUbound = 1
                                            Else
                                                xUbound = xUbound + 1
                                            End If
                                        End Try

                                        If rowdisplayed = False Then
                                            xUbound = xUbound + 1
                                        End If
                                        ReDim Preserve vstrModifiersRequiredRndDocFree(xUbound)
                                        vstrModifiersRequiredRndDocFree(xUbound - 1) = dmoRndDoc.Trim

                                        rowdisplayed = False
                                        Try
                                            xUbound = UBound(vlngModifiersRequiredModNameFree)
                                        Catch ex As Exception
                                            rowdisplayed = True
                                            If Err.Number = 9 Then
                                                xUbound = 1
                                            Else
                                                xUbound = xUbound + 1
                                            End If
                                        End Try

                                        If rowdisplayed = False Then
                                            xUbound = xUbound + 1
                                        End If
                                        ReDim Preserve vlngModifiersRequiredModNameFree(xUbound)
                                        vlngModifiersRequiredModNameFree(xUbound - 1) = strModifiersMDSHNM.Trim

                                        rowdisplayed = False
                                        Try
                                            xUbound = UBound(vlngModifiersRequiredGroupIdFree)
                                        Catch ex As Exception
                                            rowdisplayed = True
                                            If Err.Number = 9 Then
                                                xUbound = 1
                                            Else
                                                xUbound = xUbound + 1
                                            End If
                                        End Try

                                        If rowdisplayed = False Then
                                            xUbound = xUbound + 1
                                        End If
                                        intError = 136
                                        ReDim Preserve vlngModifiersRequiredGroupIdFree(xUbound)
                                        vlngModifiersRequiredGroupIdFree(xUbound - 1) = strModifiersIDValue.Trim

                                        rowdisplayed = False
                                        Try
                                            xUbound = UBound(vlngModifiersRowCountItemSelFree)
                                        Catch ex As Exception
                                            rowdisplayed = True
                                            If Err.Number = 9 Then
                                                xUbound = 1
                                            Else
                                                xUbound = xUbound + 1
                                            End If
                                        End Try

                                        If rowdisplayed = False Then
                                            xUbound = xUbound + 1
                                        End If
                                        ReDim Preserve vlngModifiersRowCountItemSelFree(xUbound)
                                        vlngModifiersRowCountItemSelFree(xUbound - 1) = dmoRecNo

                                    End If
                                End If

                                intError = 138

                                ' Same rule as the ODBC branch: only named rows get a button, an
                                ' IdMnu update and an XML entry.
                                If strModifiersMDSHNM <> "" Then
                                    intError = 139
                                    fld2 = New System.Windows.Forms.ToolStripButton()
                                    ' Same button setup as the ODBC path, with the tag set to this
                                    ' row's group number.
                                    fld2.Text = strModifiersMDSHNM.Trim()
                                    intError = 140
                                    fld2.TextAlign = ContentAlignment.BottomLeft
                                    fld2.Tag = idCount
                                    ctToolBarModifiers.Items.Add(fld2)

                                    ' Each new button gets exactly one Click handler. The clear at
                                    ' the start removes the previous item's buttons.
                                    AddHandler fld2.Click, AddressOf ToolStripButtonBarModifiers_Click
                                    intError = 141
                                    ' idCount and lngModifiersId are numeric and are inlined
                                    ' without quotes. mdId is bound as the single positional
                                    ' parameter.
                                    queryStatement = "Update dtRtModL75106 set IdMnu = " & idCount & " where id = " & lngModifiersId & " and mdId = ?"
                                    Try
                                        ' A fresh connection per row keeps the update apart from
                                        ' the open reader on OledbConnEvviTix5. A failure here ends
                                        ' the routine without writing the XML.
                                        OledbConnEvviTix6 = New OleDbConnection(gStrConnectionStringDB1)
                                    Catch ex As Exception
                                        MsgBox("Error #161835 " & Err.Description & ". Please contact your system manager. " & intError)
                                        Exit Sub
                                    End Try
                                    ' The command is built inside the read's Try, so a failure
                                    ' here ends the loop at the catch after it.
                                    Dim myOleDbCommand3 As New OleDbCommand(queryStatement, OledbConnEvviTix6)
                                    myOleDbCommand3.CommandType = CommandType.Text
                                    ' OLE DB binds this value to the only "?" in the update text;
                                    ' its name is not used.
                                    myOleDbCommand3.Parameters.AddWithValue("@mdId", keyMdId)
                                    Try
                                        intError = 144

                                        ' The connection is opened and closed for every named row,
                                        ' so none stays open after an update.
                                        OledbConnEvviTix6.Open()
                                        myOleDbCommand3.ExecuteNonQuery()
                                        OledbConnEvviTix6.Close()

                                    Catch ex As Exception
                                        OledbConnEvviTix6.Close()
                                        MsgBox("Error #161836 " & Err.Description & ". Please contact your system manager. " & intError)
                                    End Try
                                    intError = 147
                                    ' The element layout matches the ODBC path, so both database
                                    ' types produce the same file structure.
                                    xdoc = xdoc + "<Modifier" + idCount.ToString.Trim + ">"

                                    xdoc = xdoc + "<id>" + lngModifiersId.ToString.Trim + "</id>"
                                    xdoc = xdoc + "<grp>" + idCount.ToString.Trim + "</grp>"
                                    xdoc = xdoc + "<mdid>" + System.Security.SecurityElement.Escape(keyMdId.Trim) + "</mdid>"

                                    xdoc = xdoc + "<idmnu>" + idCount.ToString.Trim + "</idmnu>"
                                    xdoc = xdoc + "<moddsc>" + System.Security.SecurityElement.Escape(strModifiersMDSHNM.Trim) + "</moddsc>"

                                    xdoc = xdoc + "<max>" + vlngModifiersMaximum.ToString.Trim + "</max>"
                                    xdoc = xdoc + "<min>" + vlngModifiersMinumum.ToString.Trim + "</min>"
                                    xdoc = xdoc + "<free>" + vlngModifiersFree.ToString.Trim + "</free>"


                                    xdoc = xdoc + "</Modifier" + idCount.ToString.Trim + ">"

                                    ' Same numbering with a gap of one as the ODBC branch, so both
                                    ' paths give 1, 3, 5 for three named groups.
                                    idCount = idCount + 1
                                    ' Rows arrive sorted by MdId here, so the numbers follow MdId
                                    ' order. Example: named groups B and A with count 2 give A the
                                    ' number 1 and B the number 3.
                                    If idMnuField < modifiersCount Then
                                        idCount = idCount + 1
                                    End If

                                End If
                            End If
                        End While
                    End If
                    OledbConnEvviTix5.Close()
                    rsOleDB.Close()
                Catch ex As Exception
                    ' As on the ODBC path, a failure in the loop still leads on to closing the
                    ' root and saving what was built.
                    OledbConnEvviTix5.Close()
                    MsgBox("Error #161838 " & Err.Description & ". Please contact your system manager. " & intError)
                End Try
            End If


            ' The root is closed only here, so every exit before this point leaves no file, since
            ' the old one was deleted at the start.
            xdoc = xdoc + "</Submodifiers>"
            ' If no row produced a button, the document is just an empty Submodifiers root, which
            ' still parses and is saved.
            xml.LoadXml(xdoc)
            ' creation of the new xml file
            xml.Save(System.IO.Directory.GetCurrentDirectory & "\modifier.xml")

        Catch ex As Exception
            ' Any unhandled failure, including XML parse or save errors, ends here after the
            ' toolbar and database updates already made.
            MsgBox("Error #161839 " & Err.Description & ". Please contact your system manager. " & intError)
        End Try
    End Sub

End Class
