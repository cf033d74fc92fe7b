#Region "Imports "
Imports System
Imports System.Net.Dns
Imports System.IO
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.Data
Imports System.Math
Imports System.Net.Mail
Imports Microsoft.Win32
Imports NAudio
Imports NAudio.Wave

Imports System.Xml
Imports System.Xml.XPath
Imports System.Xml.Serialization.XmlIgnoreAttribute
#End Region

Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Looks up the modifier groups required by the menu item dmoMdId and shows one toolbar button
    ''' per group. First the group ids are collected. On the ODBC path they come from the cached
    ''' dtRtMdMi75110ComboModDef_DT, or from a stored procedure when the cache has no row for the
    ''' item. On the OLE DB path they come from dtRtMdMi75110. Then each group row is read from
    ''' dtRtModL75106 (the cached copy or a query), a button is added, and an element is appended to
    ''' modifier.xml. On the query paths the position is also stored back. When dmoAddRequirement is
    ''' True, minimum, maximum and free entries are appended to the form-level arrays, tagged with
    ''' dmoMdId, dmoRndDoc and the order line dmoRecNo. This method only appends to those arrays and
    ''' never clears them. pTypeMultiCpny = 1 limits the lookups to company pCpnyID. Errors inside
    ''' the lookups are shown as message boxes rather than thrown, but the file delete at the start
    ''' is outside those handlers.
    ''' </summary>
    Public Sub DisplayMenuModifiersItemsMicsSF(ByVal dmoMdId As String, ByVal dmoAddRequirement As Boolean, ByVal dmoRecNo As Long, ByVal dmoRndDoc As String, ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer)
        '4009. DisplayMenuModifiersItemsMicsSF
        Dim vntPlace As Integer
        ' vstrOleDbSql holds three different OLE DB statements in turn: the id query, then the
        ' group query, then the position update for each row that gets a button. Each assignment
        ' replaces the previous text, so it is always set just before the command that uses it is
        ' built.
        Dim vstrOleDbSql As String
        ' vstrOdbcSql is only built on the ODBC path when the group rows are read from the
        ' database rather than from the cache. It is the group query with ? markers, completed
        ' from vstrNMSql2.
        Dim vstrOdbcSql As String
        ' vstrNMSql3 holds the {call ...} text of the position-update procedure. It is chosen
        ' again for every row that gets a button, using the same pTypeMultiCpny test as the
        ' parameters added after it.
        Dim vstrNMSql3 As String
        ' One ODBC reader variable serves two reads in turn: the stored procedure that lists group
        ' ids, then the group query. The two reads never overlap, because the stored procedure
        ' read finishes before the group stage begins.
        Dim vrdrOdbcNM As OdbcDataReader
        ' One OLE DB reader variable likewise serves the id query and then the group query on the
        ' OLE DB path, one after the other.
        Dim vrdrOledbNM As System.Data.OleDb.OleDbDataReader
        ' vboolErr tells each grow block whether its UBound call failed. It is reset to False
        ' before every UBound call, so a failure in one block never decides the bound of the next.
        Dim vboolErr As Boolean
        Dim vintNwt As Integer
        Dim vstrNMSql As String
        Dim vstrNMSql2 As String
        Dim vArrayModifierItemsPlace As Integer
        Dim vArrayModifierItems() As String
        ' vstrNameToShow is the trimmed short name of the current group row. An empty value means
        ' the row still adds its requirement entries but gets no button, no XML element and no
        ' stored position.
        Dim vstrNameToShow As String
        ' The local flag starts False on every call. Only DivideArrayComboRequiredMicrosInit on
        ' the cached path can set it to True, and it is the only trigger for the unify step after
        ' modifier.xml is saved.
        Dim vboolLastItemComeFromCombo As Boolean
        ' A new XmlDocument is made on each call. It is used only to check the finished text with
        ' LoadXml and to save it, never to build the XML node by node.
        Dim vdocMdsXml As XmlDocument
        ' vstrModifiersItemsResult collects the XML as plain text. Each group element is appended
        ' whole, with its opening and closing tags together, so at any point the text only needs
        ' the closing root tag to be complete.
        Dim vstrModifiersItemsResult As String
        Dim vintModifierItem As Integer
        Dim vintModifiersGroupId As Integer
        ' vstrModifierItemId is the group id of the row being examined while ids are collected. It
        ' is trimmed before it is tested for items, looked up in vArrayModifierItems, stored or
        ' quoted.
        Dim vstrModifierItemId As String
        ' vintRowCount counts group rows that have an MdId, whether or not they got a button. Only
        ' the last-row test that chooses the position step reads it.
        Dim vintRowCount As Integer
        Dim vlngRecordsCount As Long
        Dim vintMnu As Integer
        ' vintModifierAddedItem is a scratch upper bound shared by every grow block. Each block
        ' normally recomputes it from its own array's UBound, so a value left by one block matters
        ' only when the next block's UBound fails with an error other than 9.
        Dim vintModifierAddedItem As Integer
        ' vstrModifiersDesc holds the group row's MdId, not a description. It is the value stored
        ' in every GroupId entry, while vstrCldItId holds the same MdId for <mdid> and for the
        ' position updates.
        Dim vstrModifiersDesc As String
        ' vstrSpSql is the call text of the procedure that lists group ids for dmoMdId. It is only
        ' used when the cached table has no matching row.
        Dim vstrSpSql As String
        ' vintArrayOperation has two uses. While ids are collected it holds the Array.IndexOf
        ' result, where a negative value means the id is new. Before each button it is a
        ' duplicate-name flag, 1 for a new name and -1 when a button with that name already
        ' exists.
        Dim vintArrayOperation As Integer
        ' vstrHideSF is only filled on the cached path. The stored procedure path and the OLE DB
        ' path leave it empty, and it is only read when vboolGetModifierFresch is True.
        Dim vstrHideSF As String
        Dim vboolGetModifierFresch As Boolean
        ' vlngRtb is the current group row's id column, or -1 when that column is empty. It is
        ' written into <id> and passed to the position updates as the row key.
        Dim vlngRtb As Long
        ' vstrCldItId is the trimmed MdId of the current group row. It goes into <mdid> and is the
        ' MdId value in both position updates.
        Dim vstrCldItId As String
        Dim vboolModifyItemFound As Boolean
        ' vrowInModifiers holds the cached dtRtMdMi75110ComboModDef_DT rows for dmoMdId, sorted by
        ' MdreqAllwd and then by id.
        Dim vrowInModifiers() As DataRow
        Dim vintModifiers As Integer
        ' vboolToReturn records whether the cached group list produced any row with an MdId. While
        ' it stays False, the ODBC group query runs after the cached pass.
        Dim vboolToReturn As Boolean
        ' vrowModifierList holds the cached group rows that match vstrHideSF, sorted by id.
        Dim vrowModifierList() As DataRow
        Dim vintMicros As Integer
        ' vbinIndex counts the repeats of the Min block for one cached row, from 0 up to one less
        ' than that row's minimum.
        Dim vbinIndex As Integer
        Dim vstrItemsCount As String

        ' A blank id does nothing at all. The toolbar, the arrays and modifier.xml keep what the
        ' previous call left.
        If dmoMdId.Trim <> "" Then
            ' vntPlace is a step marker that every error message shows. Some numbers are reused
            ' for different steps, so a number in a message points to a few possible places, not
            ' exactly one.
            vntPlace = 0
            ' Each working value is reset at the start of a call, so no SQL text, collected id or
            ' XML text from the previous call can leak into this one.
            vstrOleDbSql = ""
            vstrOdbcSql = ""
            vstrNMSql3 = ""
            vntPlace = 1
            vboolErr = False
            vintNwt = 0
            vstrNMSql = ""
            vstrNMSql2 = ""
            vArrayModifierItemsPlace = 0
            vstrNameToShow = ""
            vboolLastItemComeFromCombo = False
            vdocMdsXml = New XmlDocument
            vstrModifiersItemsResult = ""

            ' The previous file is removed first, so any early exit or failure before the save
            ' leaves no modifier.xml, rather than a stale one from an earlier item.
            If File.Exists(Directory.GetCurrentDirectory & "\modifier.xml") Then
                File.Delete(Directory.GetCurrentDirectory & "\modifier.xml")
            End If

            ' The root element is opened here and closed only just before LoadXml, so every group
            ' element sits inside <Submodifiers>. Example with one group:
            ' <Submodifiers><Modifier1>...</Modifier1></Submodifiers>.
            vstrModifiersItemsResult = "<Submodifiers>"

            ' Because vintModifierItem is 1, every "If vintModifierItem > 0" test in the two ODBC
            ' group loops is true. The Min, Max and Free blocks there therefore run for every row
            ' that has an MdId.
            vintModifierItem = 1
            vintModifiersGroupId = 0
            vntPlace = 2
            vstrModifierItemId = ""
            vintRowCount = 0
            vlngRecordsCount = 0
            vintMnu = 0
            vintModifierAddedItem = 0
            vstrModifiersDesc = ""
            vstrSpSql = ""
            vntPlace = 3

            ' The toolbar is cleared before any lookup, so an early exit leaves it empty rather
            ' than showing the previous item's groups.
            ctToolBarModifiers.Items.Clear()

            ' " where " is a marker. The code compares vstrNMSql with exactly this string to tell
            ' whether any group id has been added yet, both while collecting ids and before
            ' reading the groups. Changing the text here means changing every one of those
            ' comparisons.
            vstrNMSql = " where "
            vintArrayOperation = 0
            vstrHideSF = ""
            ' vboolGetModifierFresch only becomes True when an id is collected from the cached
            ' table. A call that takes the stored procedure or the OLE DB route leaves it False
            ' and never reads the cached group list.
            vboolGetModifierFresch = False

            ' The outer Try spans everything from the lookups to the save and the unify step. Any
            ' exception that escapes the inner handlers, including a LoadXml or Save failure, ends
            ' in the Error #181878 message, and the method then returns normally.
            Try
                ' The inner Try covers only the collection of group ids. A failure that reaches it
                ' is reported as Error #181856, and control then continues to the group stage with
                ' whatever ids were gathered before the failure.
                Try
                    ' A value of 1 selects the ODBC path. Any other value uses OLE DB with
                    ' gStrConnectionStringDB1.
                    If EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                        '''''''''''''''''''''''''''''''''''''
                        'Default process with SQLServer
                        '''''''''''''''''''''''''''''''''''''
                        vntPlace = 4
                        ' vboolModifyItemFound decides whether the stored procedure lookup below
                        ' is needed.
                        vboolModifyItemFound = False
                        ' vintModifiers is the loop index over the cached rows.
                        vintModifiers = 0
                        vntPlace = 3
                        Try
                            ' With pTypeMultiCpny = 1 the cached rows are also limited to pCpnyID.
                            ' Both values pass through integer conversion, so the filter text
                            ' holds numbers only. A dmoMdId that is not numeric makes CInt throw.
                            ' Error #515233 is then shown, and because no row was marked as found,
                            ' the stored procedure lookup runs next.
                            If pTypeMultiCpny = 1 Then
                                ' The sort "MdreqAllwd,id" fixes the order in which ids are
                                ' collected. That order becomes the order of the ? markers and of
                                ' vArrayModifierItems. Example: dmoMdId "12" with company 3 gives
                                ' the filter "MdreqAllwd = 12 and CpnyID = 3".
                                vrowInModifiers = EvviTixVariables.dtRtMdMi75110ComboModDef_DT.Select("MdreqAllwd = " & CInt(dmoMdId) & " and CpnyID = " & pCpnyID, "MdreqAllwd,id")
                            Else
                                ' Without the company filter, every cached row for the item
                                ' counts, whatever company it belongs to. CInt rounds a decimal
                                ' string, so a dmoMdId of "12.6" would select MdreqAllwd = 13.
                                vrowInModifiers = EvviTixVariables.dtRtMdMi75110ComboModDef_DT.Select("MdreqAllwd = " & CInt(dmoMdId), "MdreqAllwd,id")
                            End If

                            vntPlace = 4
                            ' Select returns an empty array when nothing matches. With no matching
                            ' row the loop does not run, and the stored procedure lookup follows.
                            If Not vrowInModifiers Is Nothing Then
                                ' The loop has its own handler, so a failure on one row, such as
                                ' one inside CheckIfReqModifierHasItems, ends the loop with Error
                                ' #545218. Ids collected before it stay, and vboolModifyItemFound
                                ' keeps its value, so the stored procedure is still skipped if an
                                ' earlier row had set it.
                                Try
                                    For vintModifiers = 0 To vrowInModifiers.Length - 1
                                        vntPlace = 7
                                        ' A row with an empty MdreqAllwd is ignored completely. It
                                        ' adds no id and does not count as found.
                                        If Not String.IsNullOrEmpty(vrowInModifiers(vintModifiers).Item("MdreqAllwd").ToString) Then
                                            vntPlace = 8
                                            ' A row with an empty mdId adds no id, but it still
                                            ' marks the item as found, because that flag depends
                                            ' only on MdreqAllwd.
                                            If Not String.IsNullOrEmpty(vrowInModifiers(vintModifiers).Item("mdId").ToString) Then
                                                ' CStr on a ToString result changes nothing. The
                                                ' Trim makes ids that differ only by surrounding
                                                ' spaces compare equal in the Array.IndexOf test.
                                                ' Example: "A " and "A" become one id.
                                                vstrModifierItemId = CStr(vrowInModifiers(vintModifiers).Item("mdId").ToString).Trim
                                                ' Only groups for which CheckIfReqModifierHasItems
                                                ' returns 1 are kept. Other ids are dropped before
                                                ' any filter is built.
                                                If Modgrl.CheckIfReqModifierHasItems(vstrModifierItemId.Trim) = 1 Then
                                                    Try
                                                        ' vArrayModifierItems is Nothing until the first id
                                                        ' is stored, and Array.IndexOf throws on a Nothing
                                                        ' array, so the catch treats that case as not found.
                                                        ' This keeps each group id once even when several
                                                        ' rows name the same group.
                                                        vintArrayOperation = Array.IndexOf(vArrayModifierItems, vstrModifierItemId.Trim)
                                                    Catch exArr As Exception
                                                        vintArrayOperation = -1
                                                    End Try

                                                    If vintArrayOperation < 0 Then
                                                        ' vArrayModifierItemsPlace is the number of distinct
                                                        ' group ids stored so far. The array is resized to
                                                        ' that number as its upper bound and the id goes in
                                                        ' at Place - 1, so the top slot is always empty.
                                                        ' Example: after two ids Place is 2, the array has
                                                        ' slots 0 to 2, and the ids are at 0 and 1.
                                                        vArrayModifierItemsPlace = vArrayModifierItemsPlace + 1
                                                        ' ReDim Preserve keeps the ids already stored and
                                                        ' adds one empty slot at the top. Example: going
                                                        ' from Place 1 to Place 2 turns slots 0 to 1 into
                                                        ' slots 0 to 2, and the earlier id stays at 0.
                                                        ReDim Preserve vArrayModifierItems(vArrayModifierItemsPlace)

                                                        ' Three filters grow together. vstrNMSql gets ?
                                                        ' markers after the " where " marker. vstrNMSql2
                                                        ' gets the same markers without where. vstrHideSF
                                                        ' gets the ids as quoted literals, with single
                                                        ' quotes doubled, for DataTable.Select. Example for
                                                        ' ids A and B: " where  MdId = ? or MdId = ?", "
                                                        ' MdId = ? or MdId = ?" and " MdId = 'A' or MdId =
                                                        ' 'B'". The number of markers always equals
                                                        ' vArrayModifierItemsPlace, and the parameter loop
                                                        ' further down relies on that.
                                                        If vstrNMSql = " where " Then
                                                            vstrNMSql = vstrNMSql & " MdId = ?"
                                                            vstrNMSql2 = vstrNMSql2 & " MdId = ?"
                                                            ' The Replace doubles single quotes because
                                                            ' vstrHideSF is a DataTable filter expression, where
                                                            ' a text literal is delimited by single quotes.
                                                            ' Example: the id O'K is written as 'O''K'.
                                                            vstrHideSF = " MdId = '" & vstrModifierItemId.Trim.Replace("'", "''") & "'"
                                                            vArrayModifierItems(vArrayModifierItemsPlace - 1) = vstrModifierItemId.Trim
                                                        Else
                                                            vstrNMSql = vstrNMSql & " or MdId = ?"
                                                            vstrNMSql2 = vstrNMSql2 & " or MdId = ?"
                                                            ' Later ids are joined with "or", so the cached
                                                            ' filter matches a group row whose MdId equals any
                                                            ' one of the collected ids.
                                                            vstrHideSF = vstrHideSF & " or MdId = '" & vstrModifierItemId.Trim.Replace("'", "''") & "'"
                                                            vArrayModifierItems(vArrayModifierItemsPlace - 1) = vstrModifierItemId.Trim
                                                        End If

                                                        ' This marks that the ids came from the cached
                                                        ' table, so the group rows are read from the cached
                                                        ' dtRtModL75106ModifierList_DT too. The stored
                                                        ' procedure path never sets it.
                                                        vboolGetModifierFresch = True
                                                    End If
                                                End If
                                            End If

                                            ' This is set for any row that has MdreqAllwd, whether
                                            ' or not its group was kept. One such row is enough to
                                            ' skip the stored procedure lookup, even when no id
                                            ' was collected from the cache.
                                            vboolModifyItemFound = True
                                        End If
                                    Next
                                Catch ex As Exception
                                    ' Inside a Catch block, Err.Description carries the caught
                                    ' exception's message. The text shown is therefore the
                                    ' failure's own message followed by the step marker.
                                    MsgBox("Error #545218, " & Err.Description & ". Please contact your system manager. " & CStr(vntPlace))
                                End Try
                            End If

                        Catch ex As Exception
                            ' Besides a dmoMdId that CInt cannot convert, a failure of Select
                            ' itself lands here too, for example when the cached table lacks a
                            ' column named in the filter. vboolModifyItemFound is then still
                            ' False.
                            MsgBox("Error #515233, " & Err.Description & ". Please contact your system manager. " & CStr(vntPlace))
                        End Try

                        ' This is the fallback when the cached table had no row for this item.
                        If Not vboolModifyItemFound Then
                            ' The company-scoped procedure takes two values and the other takes
                            ' one. This choice must match the parameters added below, which use
                            ' the same pTypeMultiCpny test.
                            If pTypeMultiCpny = 1 Then
                                ' In ODBC call syntax the ? markers are filled by position, so
                                ' MdreqAllwd is added first and cpnyID second.
                                vstrSpSql = "{call spGetSQLSpdtRtMdMi75110srcExt2Cpny (?,?)}"
                            Else
                                vstrSpSql = "{call spGetSQLSpdtRtMdMi75110srcExt2 (?)}"
                            End If

                            ' The command is bound to the shared form connection
                            ' sqlConncnConEvviTix, which is not open yet. It is opened only around
                            ' ExecuteReader below.
                            Dim cmdNMSQL2 As New System.Data.Odbc.OdbcCommand(vstrSpSql, sqlConncnConEvviTix)
                            ' The {call} text with ? markers is the ODBC escape form for calling a
                            ' procedure. The markers are filled from the Parameters collection in
                            ' the order the values are added.
                            cmdNMSQL2.CommandType = CommandType.StoredProcedure
                            vntPlace = 5
                            Try
                                vntPlace = 6
                                ' CInt(dmoMdId) fails here for the same ids that failed in the
                                ' cached lookup. The handler reports Error #181850 and execution
                                ' goes on, so the call below runs with fewer values than markers.
                                ' Any failure of that call is reported as Error #181851.
                                cmdNMSQL2.Parameters.Add("@MdreqAllwd", Odbc.OdbcType.Int).Value = CInt(dmoMdId)

                                If pTypeMultiCpny = 1 Then
                                    ' The company id is added second, after @MdreqAllwd, to match
                                    ' the second ? in the call text.
                                    cmdNMSQL2.Parameters.Add("@cpnyID", Odbc.OdbcType.Int).Value = CInt(pCpnyID)
                                End If
                            Catch ex As Exception
                                MsgBox("Error #181850 " & Err.Description & ". Please contact your system manager. " & CStr(vntPlace))
                            End Try

                            ' The step marker is set before Open, so a failure to open the
                            ' connection is reported with marker 7.
                            vntPlace = 7
                            Try
                                ' The shared connection is opened for this read and closed on both
                                ' the normal path and the error path.
                                sqlConncnConEvviTix.Open()
                                ' The reader stays on sqlConncnConEvviTix until the connection is
                                ' closed after the loop.
                                vrdrOdbcNM = cmdNMSQL2.ExecuteReader()
                                vntPlace = 8

                                ' When the procedure returns no rows, no id is collected,
                                ' vstrNMSql stays " where ", and the method exits before the group
                                ' stage.
                                If vrdrOdbcNM.HasRows Then
                                    vntPlace = 9
                                    Do While vrdrOdbcNM.Read()
                                        'Add a new micros
                                        vntPlace = 10
                                        ' A row with an empty mdId is skipped. Unlike the cached
                                        ' loop, there is no found flag on this path.
                                        If Not String.IsNullOrEmpty(vrdrOdbcNM("mdId").ToString) Then
                                            vntPlace = 11
                                            vstrModifierItemId = CStr(vrdrOdbcNM("mdId").ToString).Trim
                                            vntPlace = 12
                                            ' The same rules apply as in the cached loop: only ids
                                            ' with items, and each id once. vstrHideSF is not
                                            ' extended here because the group rows will come from
                                            ' the ODBC query, not from the cache.
                                            If Modgrl.CheckIfReqModifierHasItems(vstrModifierItemId) = 1 Then
                                                Try
                                                    ' Array.IndexOf compares whole strings, so "A" and
                                                    ' "a" count as different ids. The empty top slot
                                                    ' never matches a non-empty id.
                                                    vintArrayOperation = Array.IndexOf(vArrayModifierItems, vstrModifierItemId.Trim)
                                                Catch exArr As Exception
                                                    vintArrayOperation = -1
                                                End Try

                                                If vintArrayOperation < 0 Then
                                                    vArrayModifierItemsPlace = vArrayModifierItemsPlace + 1
                                                    ' The growth is the same as in the cached loop: the
                                                    ' upper bound equals the number of distinct ids, and
                                                    ' the top slot stays empty.
                                                    ReDim Preserve vArrayModifierItems(vArrayModifierItemsPlace)

                                                    ' The same marker test gives " MdId = ?" for the
                                                    ' first id and " or MdId = ?" for each later one.
                                                    ' vstrNMSql and vstrNMSql2 always gain a marker
                                                    ' together.
                                                    If vstrNMSql = " where " Then
                                                        vstrNMSql = vstrNMSql & " MdId = ?"
                                                        vstrNMSql2 = vstrNMSql2 & " MdId = ?"
                                                        vArrayModifierItems(vArrayModifierItemsPlace - 1) = vstrModifierItemId.Trim
                                                    Else
                                                        vstrNMSql = vstrNMSql & " or MdId = ?"
                                                        vstrNMSql2 = vstrNMSql2 & " or MdId = ?"
                                                        vArrayModifierItems(vArrayModifierItemsPlace - 1) = vstrModifierItemId.Trim
                                                    End If
                                                End If
                                            End If
                                        End If
                                    Loop
                                End If
                                ' The connection is closed on both the normal path and the error
                                ' path. Without that close, the next call's Open on
                                ' sqlConncnConEvviTix would throw, because Open fails on a
                                ' connection that is already open.
                                sqlConncnConEvviTix.Close()
                            Catch ex As Exception
                                ' The close comes before the message, so the connection is not
                                ' held open while the message box waits for the user.
                                sqlConncnConEvviTix.Close()
                                MsgBox("Error #181851 " & Err.Description & ". Please contact your system manager. " & CStr(vntPlace))
                            End Try
                        End If
                        vntPlace = 13

                    Else
                        vntPlace = 14

                        ' dmoMdId goes through CInt, so only a number reaches the SQL text. A
                        ' non-numeric id throws, and Error #181856 is reported.
                        vstrOleDbSql = "select * from dtRtMdMi75110 where MdreqAllwd = " & CInt(dmoMdId)   'to request the list of combos required
                        Try
                            ' A new connection object is assigned to the form field
                            ' OledbConnEvviTix1 on every call. It replaces the one left by the
                            ' previous call.
                            OledbConnEvviTix1 = New OleDbConnection(EvviTixVariables.gStrConnectionStringDB1)
                        Catch ex As Exception
                            MsgBox("Error #181853 " & Err.Description & ". Please contact your system manager. " & CStr(vntPlace))
                        End Try

                        vntPlace = 15

                        ' The command has no parameters, because dmoMdId is already in the
                        ' statement text as a number.
                        Dim cmdNMSQL As New System.Data.OleDb.OleDbCommand(vstrOleDbSql, OledbConnEvviTix1)
                        cmdNMSQL.CommandType = CommandType.Text
                        Try
                            ' Open is inside the Try, so a connection failure is reported as Error
                            ' #181855, and no ids are collected on this path.
                            OledbConnEvviTix1.Open()

                            vrdrOledbNM = cmdNMSQL.ExecuteReader()
                            vntPlace = 16

                            ' With no rows the loop is skipped, vstrNMSql stays " where ", and the
                            ' group stage exits early.
                            If vrdrOledbNM.HasRows Then
                                vntPlace = 17
                                Do While vrdrOledbNM.Read()
                                    vntPlace = 19

                                    ' A row whose mdId is empty is skipped.
                                    If Not String.IsNullOrEmpty(vrdrOledbNM("mdId").ToString) Then

                                        vstrModifierItemId = CStr(vrdrOledbNM("mdId").ToString).Trim
                                        vntPlace = 20

                                        ' Only groups that have items go forward, as on the ODBC
                                        ' paths.
                                        If Modgrl.CheckIfReqModifierHasItems(vstrModifierItemId) = 1 Then
                                            Try
                                                vintArrayOperation = Array.IndexOf(vArrayModifierItems, vstrModifierItemId.Trim)
                                            Catch exArr As Exception
                                                vintArrayOperation = -1
                                            End Try

                                            ' On this path vArrayModifierItems only supplies the
                                            ' distinct count that becomes vlngRecordsCount. The
                                            ' group query uses the literals built below, not
                                            ' parameters.
                                            If vintArrayOperation < 0 Then
                                                vArrayModifierItemsPlace = vArrayModifierItemsPlace + 1
                                                ReDim Preserve vArrayModifierItems(vArrayModifierItemsPlace)
                                                vArrayModifierItems(vArrayModifierItemsPlace - 1) = vstrModifierItemId.Trim
                                            End If

                                            ' Here the ids are written into vstrNMSql as quoted
                                            ' literals with quotes doubled, not as ? markers. A
                                            ' repeated id is written again.
                                            If vstrNMSql = " where " Then
                                                ' The ids form an OR list inside one WHERE, so a
                                                ' repeated literal does not return a group row
                                                ' twice. Example: ids A, B and A give " where  MdId
                                                ' = 'A' or MdId = 'B' or MdId = 'A'", which still
                                                ' returns each matching row once.
                                                vstrNMSql = vstrNMSql & " MdId = '" & vstrModifierItemId.Trim.Replace("'", "''") & "'"
                                            Else
                                                vstrNMSql = vstrNMSql & " or MdId = '" & vstrModifierItemId.Trim.Replace("'", "''") & "'"
                                            End If
                                        End If
                                    End If
                                Loop
                            End If
                            ' Closing here ends the id query's use of the database before the
                            ' group query opens OledbConnEvviTix5.
                            OledbConnEvviTix1.Close()
                            vrdrOledbNM.Close()
                        Catch ex As Exception
                            OledbConnEvviTix1.Close()
                            ' The step marker tells whether the failure came at Open or
                            ' ExecuteReader (15) or during a row (19 or 20).
                            MsgBox("Error #181855 " & Err.Description & ". Please contact your system manager. " & CStr(vntPlace))
                        End Try

                    End If
                Catch ex As Exception
                    ' After this message the method still goes on to the group stage. With no id
                    ' collected, it stops there at the " where " test.
                    MsgBox("Error #181856 " & Err.Description & ". Please contact your system manager. " & CStr(vntPlace))
                End Try

                'Go to loop and get the items related to the specific combo modifier
                vntPlace = 55
                ' No group with items was found. The method leaves with the toolbar empty and no
                ' modifier.xml, since both were cleared above.
                If vstrNMSql = " where " Then
                    'Message about there is not a modifiers available for this item.
                    Exit Sub
                End If

                ' This call runs only after at least one group id was collected, so an item
                ' without groups returns before it.
                vntPlace = 51
                sClearidmenumodifiers()
                ' vintRowCount, vlngRtb and vstrCldItId are reset, so the group loops start with
                ' no rows counted and with no id or MdId left over from the collection stage.
                vintRowCount = 0
                vlngRtb = 0
                vstrCldItId = ""

                vntPlace = 52
                vstrItemsCount = "select COUNT(*) from dtRtModL75106 " & vstrNMSql

                ' vintMnu is the position number of each group. The button Tag, the XML element
                ' name, <grp>, <idmnu> and the stored IdMnu all take this value.
                vintMnu = 1
                vntPlace = 66

                ' vlngRecordsCount is the number of distinct ids in vArrayModifierItems. It drives
                ' the last-row test that sets the position step, and with a count of zero the
                ' method ends here.
                vlngRecordsCount = vArrayModifierItemsPlace

                If vlngRecordsCount <= 0 Then
                    Exit Sub
                End If

                ' Clearing again right before the group loops means the duplicate-name scans only
                ' ever see buttons made during this group stage.
                ctToolBarModifiers.Items.Clear()

                vntPlace = 67
                If EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                    '''''''''''''''''''''''''''''''''''''
                    'Default process with SQLServer
                    '''''''''''''''''''''''''''''''''''''
                    vboolToReturn = False

                    vintMicros = 0

                    vntPlace = 3

                    ' The cached group list is read only when the ids came from the cached table.
                    If vboolGetModifierFresch Then
                        Try
                            ' This reads every cached group row for the collected ids, ordered by
                            ' id. vstrHideSF holds literals because DataTable.Select takes no
                            ' parameters.
                            vrowModifierList = EvviTixVariables.dtRtModL75106ModifierList_DT.Select(vstrHideSF, "id")
                            vntPlace = 4
                            If Not vrowModifierList Is Nothing Then
                                ' Select never returns Nothing, so vboolModifiersItemDisplayed is
                                ' set to True here even when no cached group row matches.
                                vboolModifiersItemDisplayed = True
                                ' A failure on any row ends this loop with Error #555218. Rows
                                ' already handled keep their buttons and XML. vboolToReturn is set
                                ' only at the end of a row, so the ODBC query is skipped only if
                                ' at least one row had been finished before the failure.
                                Try
                                    For vintMicros = 0 To vrowModifierList.Length - 1
                                        vntPlace = 7
                                        ' Rows without an MdId are passed over and do not count
                                        ' toward vintRowCount.
                                        If Not String.IsNullOrEmpty(vrowModifierList(vintMicros).Item("MdId").ToString) Then
                                            vntPlace = 8
                                            ' Example with 2 collected ids and 3 cached rows that
                                            ' all get buttons. The counts are 1, 2 and 3, and only
                                            ' the first is below 2. The Tags are therefore 1, 3
                                            ' and 4, and vintMnu ends at 5.
                                            vintRowCount = vintRowCount + 1
                                            vstrModifiersDesc = vrowModifierList(vintMicros).Item("MdId").ToString.Trim
                                            ' The same MdId is kept twice, because the requirement
                                            ' arrays read vstrModifiersDesc, while the XML and the
                                            ' position updates read vstrCldItId.
                                            vstrCldItId = vstrModifiersDesc.Trim
                                            If Not String.IsNullOrEmpty(vrowModifierList(vintMicros).Item("id").ToString) Then
                                                ' An empty id becomes -1, and -1 is what <id> then
                                                ' shows.
                                                vlngRtb = CLng(vrowModifierList(vintMicros).Item("id"))
                                            Else
                                                vlngRtb = -1
                                            End If

                                            vntPlace = 77
                                            If Not String.IsNullOrEmpty(vrowModifierList(vintMicros).Item("mdshnm").ToString) Then
                                                ' The trimmed short name becomes the button text,
                                                ' the <moddsc> value and the key of the
                                                ' duplicate-name scan.
                                                vstrNameToShow = CStr(vrowModifierList(vintMicros).Item("mdshnm").ToString).Trim     'short name
                                            Else
                                                ' An empty short name is stored as "", so the row
                                                ' skips both the duplicate scan and the button.
                                                vstrNameToShow = ""
                                            End If

                                            vntPlace = 78
                                            ' An empty minimum counts as 1 required choice.
                                            ' mvintRequiredModifierMicQty is a form field, so its
                                            ' value outlives this call. CInt throws on a
                                            ' non-numeric value. The catch after this loop then
                                            ' reports Error #555218, and the remaining cached rows
                                            ' are not processed.
                                            If Not String.IsNullOrEmpty(vrowModifierList(vintMicros).Item("minimum").ToString) Then
                                                mvintRequiredModifierMicQty = CInt(vrowModifierList(vintMicros).Item("minimum").ToString.Trim)
                                            Else
                                                mvintRequiredModifierMicQty = 1
                                            End If

                                            ' This reads the form-level
                                            ' _vboolLastItemComeFromCombo but keeps the result in
                                            ' the local flag. The local flag decides whether
                                            ' UnifyDividedArrayComboRequiredMicros runs after the
                                            ' file is written. The split call is repeated for
                                            ' every cached row while the form flag is set.
                                            If _vboolLastItemComeFromCombo Then
                                                vboolLastItemComeFromCombo = DivideArrayComboRequiredMicrosInit()
                                            End If

                                            If vintModifierItem > 0 Then
                                                vntPlace = 79
                                                ' Each Min array grows by one entry per pass. The
                                                ' same index in all of them therefore describes one
                                                ' required choice: parent item id, order document,
                                                ' short name, group MdId and order line, then the
                                                ' added, completed, displayed and deleted flags,
                                                ' which start cleared. Growing one of these arrays
                                                ' without the others breaks that alignment.
                                                ' vintModifierItem is set to 1 at the start and never
                                                ' changed, so the minimum kept here, and later written
                                                ' as <min>, is 1 on this path. The row's own minimum
                                                ' only sets the repeat count below.
                                                vlngModifiersMinumum = vintModifierItem
                                                If dmoAddRequirement Then

                                                    ' The row's minimum decides how many identical Min
                                                    ' entries this group gets. A minimum of 2 appends
                                                    ' two entries to every Min array, and a minimum of 0
                                                    ' appends none. The Max and Free blocks below run
                                                    ' once per group whatever the minimum is.
                                                    For vbinIndex = 0 To mvintRequiredModifierMicQty - 1

                                                        ' Example with dmoAddRequirement True and all Min
                                                        ' arrays still Nothing. A group with minimum 2 makes
                                                        ' two passes. The first gives upper bound 1 with the
                                                        ' entry at 0, and the second gives bound 2 with the
                                                        ' entry at 1. Both entries hold the same item,
                                                        ' document, name, group and order line.
                                                        vboolErr = False
                                                        Try
                                                            ' UBound on an array that is still Nothing raises
                                                            ' error 9 (subscript out of range), so the first
                                                            ' entry starts the count at 1. After that the new
                                                            ' upper bound is the old upper bound plus 1. The
                                                            ' entry is written at bound - 1, so the top slot
                                                            ' stays spare and UBound equals the number of
                                                            ' entries. Example: Nothing gives ReDim (1) with the
                                                            ' entry at 0. The next call reads UBound 1, gives
                                                            ' ReDim (2) and puts the entry at 1. Every
                                                            ' grow-and-write block in this method follows this
                                                            ' pattern.
                                                            vintModifierAddedItem = UBound(vlngModifiersMinumumItem)
                                                        Catch ex As Exception
                                                            vboolErr = True
                                                            ' Err.Number is read inside the Catch, where it
                                                            ' holds the number mapped from the caught exception.
                                                            ' Only 9 is treated as an array that does not exist
                                                            ' yet, and that case starts the bound at 1.
                                                            If Err.Number = 9 Then
                                                                vintModifierAddedItem = 1
                                                            Else
                                                                ' For any other error, the bound continues from the
                                                                ' value the previous block left in
                                                                ' vintModifierAddedItem. Example: if the previous
                                                                ' block set 4 and this UBound fails with another
                                                                ' number, this array is resized to upper bound 5.
                                                                vintModifierAddedItem = vintModifierAddedItem + 1
                                                            End If
                                                        End Try
                                                        If Not vboolErr Then
                                                            ' In the normal case the new bound is the old upper
                                                            ' bound plus one. Example: UBound 3, with entries at
                                                            ' 0 to 2, gives ReDim (4) and puts the new entry at
                                                            ' 3.
                                                            vintModifierAddedItem = vintModifierAddedItem + 1
                                                        End If

                                                        vntPlace = 80
                                                        ' ReDim Preserve keeps the existing entries and adds
                                                        ' only the new top slot.
                                                        ReDim Preserve vlngModifiersMinumumItem(vintModifierAddedItem)
                                                        ' Every Min entry stores 1. A minimum of n is
                                                        ' expressed as n entries, not as one entry holding
                                                        ' n.
                                                        vlngModifiersMinumumItem(vintModifierAddedItem - 1) = 1

                                                        vboolErr = False
                                                        Try
                                                            ' Each Min array takes its bound from its own
                                                            ' UBound, so every one of them grows by one per
                                                            ' pass. If one of them was already longer than the
                                                            ' others before this call, it stays longer by the
                                                            ' same amount.
                                                            vintModifierAddedItem = UBound(vlngModifiersRequiredItemIdMin)
                                                        Catch ex As Exception
                                                            vboolErr = True
                                                            If Err.Number = 9 Then
                                                                vintModifierAddedItem = 1
                                                            Else
                                                                vintModifierAddedItem = vintModifierAddedItem + 1
                                                            End If
                                                        End Try
                                                        If Not vboolErr Then
                                                            vintModifierAddedItem = vintModifierAddedItem + 1
                                                        End If

                                                        vntPlace = 81
                                                        ReDim Preserve vlngModifiersRequiredItemIdMin(vintModifierAddedItem)     'resize
                                                        ' Each Min entry records dmoMdId, the parent item,
                                                        ' not the group. The group's MdId goes into
                                                        ' vlngModifiersRequiredGroupIdMin at the same index.
                                                        vlngModifiersRequiredItemIdMin(vintModifierAddedItem - 1) = dmoMdId.Trim

                                                        vboolErr = False
                                                        Try
                                                            vintModifierAddedItem = UBound(vstrModifiersRequiredRndDocMin)
                                                        Catch ex As Exception
                                                            vboolErr = True
                                                            If Err.Number = 9 Then
                                                                vintModifierAddedItem = 1
                                                            Else
                                                                vintModifierAddedItem = vintModifierAddedItem + 1
                                                            End If
                                                        End Try
                                                        If Not vboolErr Then
                                                            vintModifierAddedItem = vintModifierAddedItem + 1
                                                        End If

                                                        vntPlace = 82
                                                        ReDim Preserve vstrModifiersRequiredRndDocMin(vintModifierAddedItem)     'resize
                                                        ' The order document is stored trimmed, so entries
                                                        ' for one order compare equal even when the caller
                                                        ' passed trailing spaces.
                                                        vstrModifiersRequiredRndDocMin(vintModifierAddedItem - 1) = dmoRndDoc.Trim

                                                        vboolErr = False
                                                        Try
                                                            vintModifierAddedItem = UBound(vlngModifiersRequiredModNameMin)
                                                        Catch ex As Exception
                                                            vboolErr = True
                                                            If Err.Number = 9 Then
                                                                vintModifierAddedItem = 1
                                                            Else
                                                                vintModifierAddedItem = vintModifierAddedItem + 1
                                                            End If
                                                        End Try
                                                        If Not vboolErr Then
                                                            vintModifierAddedItem = vintModifierAddedItem + 1
                                                        End If

                                                        vntPlace = 83
                                                        ReDim Preserve vlngModifiersRequiredModNameMin(vintModifierAddedItem)    'resize
                                                        ' The short name is stored even when it is empty.
                                                        ' The requirement entries do not depend on whether
                                                        ' the row later gets a button.
                                                        vlngModifiersRequiredModNameMin(vintModifierAddedItem - 1) = vstrNameToShow.Trim

                                                        vboolErr = False
                                                        Try
                                                            vintModifierAddedItem = UBound(vlngModifiersRequiredGroupIdMin)
                                                        Catch ex As Exception
                                                            vboolErr = True
                                                            If Err.Number = 9 Then
                                                                vintModifierAddedItem = 1
                                                            Else
                                                                vintModifierAddedItem = vintModifierAddedItem + 1
                                                            End If
                                                        End Try
                                                        If Not vboolErr Then
                                                            vintModifierAddedItem = vintModifierAddedItem + 1
                                                        End If

                                                        vntPlace = 84
                                                        ReDim Preserve vlngModifiersRequiredGroupIdMin(vintModifierAddedItem)     'resize
                                                        ' The group's MdId ties this Min entry to the group
                                                        ' row it came from.
                                                        vlngModifiersRequiredGroupIdMin(vintModifierAddedItem - 1) = vstrModifiersDesc.Trim

                                                        vboolErr = False
                                                        Try
                                                            vintModifierAddedItem = UBound(vlngModifiersRowCountItemSelMin)
                                                        Catch ex As Exception
                                                            vboolErr = True
                                                            If Err.Number = 9 Then
                                                                vintModifierAddedItem = 1
                                                            Else
                                                                vintModifierAddedItem = vintModifierAddedItem + 1
                                                            End If
                                                        End Try
                                                        If Not vboolErr Then
                                                            vintModifierAddedItem = vintModifierAddedItem + 1
                                                        End If

                                                        vntPlace = 85
                                                        'register item in a modifier array list for this item order DisplayMenuModifiersItemsMultiComboSF       dmoRecNo
                                                        ReDim Preserve vlngModifiersRowCountItemSelMin(vintModifierAddedItem)    'resize
                                                        ' dmoRecNo, the order line this requirement belongs
                                                        ' to, is stored as passed, so entries from two lines
                                                        ' of the same item stay apart.
                                                        vlngModifiersRowCountItemSelMin(vintModifierAddedItem - 1) = dmoRecNo

                                                        vntPlace = 86
                                                        vboolErr = False
                                                        Try
                                                            ' The added flag and the completed counter share one
                                                            ' bound, taken here from
                                                            ' vboolModifierRequiredAddedMin, so those two arrays
                                                            ' always have the same length.
                                                            vintModifierAddedItem = UBound(vboolModifierRequiredAddedMin)
                                                        Catch ex As Exception
                                                            vboolErr = True
                                                            If Err.Number = 9 Then
                                                                vintModifierAddedItem = 1
                                                            Else
                                                                vintModifierAddedItem = vintModifierAddedItem + 1
                                                            End If
                                                        End Try
                                                        If Not vboolErr Then
                                                            vintModifierAddedItem = vintModifierAddedItem + 1
                                                        End If

                                                        vntPlace = 87
                                                        ReDim Preserve vboolModifierRequiredAddedMin(vintModifierAddedItem)   'resize
                                                        vboolModifierRequiredAddedMin(vintModifierAddedItem - 1) = False
                                                        ' vlngModifierRequiredCompletedMin is sized from the
                                                        ' bound just taken for vboolModifierRequiredAddedMin
                                                        ' rather than from its own bound, so the two arrays
                                                        ' keep the same length.
                                                        ReDim Preserve vlngModifierRequiredCompletedMin(vintModifierAddedItem)   'resize
                                                        vlngModifierRequiredCompletedMin(vintModifierAddedItem - 1) = 0

                                                        vntPlace = 88
                                                        vboolErr = False
                                                        Try
                                                            vintModifierAddedItem = UBound(vboolModifierRequiredDisplayedMin)
                                                        Catch ex As Exception
                                                            vboolErr = True
                                                            If Err.Number = 9 Then
                                                                vintModifierAddedItem = 1
                                                            Else
                                                                vintModifierAddedItem = vintModifierAddedItem + 1
                                                            End If
                                                        End Try
                                                        If Not vboolErr Then
                                                            vintModifierAddedItem = vintModifierAddedItem + 1
                                                        End If

                                                        vntPlace = 89
                                                        ReDim Preserve vboolModifierRequiredDisplayedMin(vintModifierAddedItem)    'resize
                                                        vboolModifierRequiredDisplayedMin(vintModifierAddedItem - 1) = False

                                                        vntPlace = 90
                                                        vboolErr = False
                                                        Try
                                                            vintModifierAddedItem = UBound(vboolModifierRequiredDeletedMin)
                                                        Catch ex As Exception
                                                            vboolErr = True
                                                            If Err.Number = 9 Then
                                                                vintModifierAddedItem = 1
                                                            Else
                                                                vintModifierAddedItem = vintModifierAddedItem + 1
                                                            End If
                                                        End Try
                                                        If Not vboolErr Then
                                                            vintModifierAddedItem = vintModifierAddedItem + 1
                                                        End If

                                                        ReDim Preserve vboolModifierRequiredDeletedMin(vintModifierAddedItem)   'resize
                                                        vboolModifierRequiredDeletedMin(vintModifierAddedItem - 1) = False

                                                        vboolErr = False
                                                        Try
                                                            vintModifierAddedItem = UBound(vlngComboModTypeRequiredItemIdMin)
                                                        Catch ex As Exception
                                                            vboolErr = True
                                                            If Err.Number = 9 Then
                                                                vintModifierAddedItem = 1
                                                            Else
                                                                vintModifierAddedItem = vintModifierAddedItem + 1
                                                            End If
                                                        End Try
                                                        If Not vboolErr Then
                                                            vintModifierAddedItem = vintModifierAddedItem + 1
                                                        End If

                                                        ReDim Preserve vlngComboModTypeRequiredItemIdMin(vintModifierAddedItem)     'resize
                                                        vlngComboModTypeRequiredItemIdMin(vintModifierAddedItem) = 0
                                                        '0 -> normal modifier. 

                                                    Next
                                                End If
                                            End If

                                            'Maximum
                                            vntPlace = 91
                                            If vintModifierItem > 0 Then
                                                ' On this path the maximum is fixed at 30 rather
                                                ' than read from the row, and each group gets one
                                                ' Max entry. Because the Min arrays may have grown
                                                ' by several entries per group, index k of a Max
                                                ' array and index k of a Min array need not refer to
                                                ' the same group.
                                                vlngModifiersMaximum = 30
                                                If dmoAddRequirement Then


                                                    ' The Max block runs once for every cached row that
                                                    ' has an MdId, outside the repeat loop of the Min
                                                    ' block. Each Max array takes its bound from its own
                                                    ' UBound, as the Min arrays do.
                                                    vboolErr = False
                                                    Try
                                                        vintModifierAddedItem = UBound(vlngModifiersMaximumItem)
                                                    Catch ex As Exception
                                                        vboolErr = True
                                                        If Err.Number = 9 Then
                                                            vintModifierAddedItem = 1
                                                        Else
                                                            vintModifierAddedItem = vintModifierAddedItem + 1
                                                        End If
                                                    End Try

                                                    If Not vboolErr Then
                                                        vintModifierAddedItem = vintModifierAddedItem + 1
                                                    End If

                                                    vntPlace = 96
                                                    ReDim Preserve vlngModifiersMaximumItem(vintModifierAddedItem)      'resize
                                                    ' Every Max entry on this path stores 30, the same
                                                    ' value that goes into vlngModifiersMaximum and
                                                    ' <max>.
                                                    vlngModifiersMaximumItem(vintModifierAddedItem - 1) = 30

                                                    ' vlngModifiersMaximumItemAdded and
                                                    ' vlngModifiersMaximumItemCompleted are sized from
                                                    ' the bound just taken for vlngModifiersMaximumItem,
                                                    ' so the three arrays keep the same length.
                                                    ReDim Preserve vlngModifiersMaximumItemAdded(vintModifierAddedItem)     'resize
                                                    vlngModifiersMaximumItemAdded(vintModifierAddedItem) = 0

                                                    ReDim Preserve vlngModifiersMaximumItemCompleted(vintModifierAddedItem)       'resize
                                                    ' The completed flag for this Max entry starts
                                                    ' False.
                                                    vlngModifiersMaximumItemCompleted(vintModifierAddedItem - 1) = False

                                                    vboolErr = False
                                                    Try
                                                        vintModifierAddedItem = UBound(vlngModifiersRequiredItemIdMax)
                                                    Catch ex As Exception
                                                        vboolErr = True
                                                        If Err.Number = 9 Then
                                                            vintModifierAddedItem = 1
                                                        Else
                                                            vintModifierAddedItem = vintModifierAddedItem + 1
                                                        End If
                                                    End Try
                                                    If Not vboolErr Then
                                                        vintModifierAddedItem = vintModifierAddedItem + 1
                                                    End If

                                                    vntPlace = 98
                                                    ReDim Preserve vlngModifiersRequiredItemIdMax(vintModifierAddedItem)     'resize
                                                    ' As in the Min block, the parent item id dmoMdId is
                                                    ' stored here, and the group's MdId goes into
                                                    ' vlngModifiersRequiredGroupIdMax at the same index.
                                                    vlngModifiersRequiredItemIdMax(vintModifierAddedItem - 1) = dmoMdId.Trim

                                                    vboolErr = False
                                                    Try
                                                        vintModifierAddedItem = UBound(vstrModifiersRequiredRndDocMax)
                                                    Catch ex As Exception
                                                        vboolErr = True
                                                        If Err.Number = 9 Then
                                                            vintModifierAddedItem = 1
                                                        Else
                                                            vintModifierAddedItem = vintModifierAddedItem + 1
                                                        End If
                                                    End Try
                                                    If Not vboolErr Then
                                                        vintModifierAddedItem = vintModifierAddedItem + 1
                                                    End If

                                                    vntPlace = 99
                                                    ReDim Preserve vstrModifiersRequiredRndDocMax(vintModifierAddedItem)      'resize
                                                    ' The order document is stored trimmed, as in the
                                                    ' Min block.
                                                    vstrModifiersRequiredRndDocMax(vintModifierAddedItem - 1) = dmoRndDoc.Trim

                                                    vboolErr = False
                                                    Try
                                                        vintModifierAddedItem = UBound(vlngModifiersRequiredModNameMax)
                                                    Catch ex As Exception
                                                        vboolErr = True
                                                        If Err.Number = 9 Then
                                                            vintModifierAddedItem = 1
                                                        Else
                                                            vintModifierAddedItem = vintModifierAddedItem + 1
                                                        End If
                                                    End Try
                                                    If Not vboolErr Then
                                                        vintModifierAddedItem = vintModifierAddedItem + 1
                                                    End If

                                                    ReDim Preserve vlngModifiersRequiredModNameMax(vintModifierAddedItem)      'resize
                                                    ' vstrNameToShow was trimmed when it was read, so
                                                    ' storing it without Trim gives the same text as the
                                                    ' Min and Free blocks.
                                                    vlngModifiersRequiredModNameMax(vintModifierAddedItem - 1) = vstrNameToShow

                                                    vboolErr = False
                                                    Try
                                                        vintModifierAddedItem = UBound(vlngModifiersRequiredGroupIdMax)
                                                    Catch ex As Exception
                                                        vboolErr = True
                                                        If Err.Number = 9 Then
                                                            vintModifierAddedItem = 1
                                                        Else
                                                            vintModifierAddedItem = vintModifierAddedItem + 1
                                                        End If
                                                    End Try
                                                    If Not vboolErr Then
                                                        vintModifierAddedItem = vintModifierAddedItem + 1
                                                    End If

                                                    ReDim Preserve vlngModifiersRequiredGroupIdMax(vintModifierAddedItem)     'resize
                                                    ' The group's MdId links this Max entry to its group
                                                    ' row.
                                                    vlngModifiersRequiredGroupIdMax(vintModifierAddedItem - 1) = vstrModifiersDesc.Trim

                                                    vboolErr = False
                                                    Try
                                                        vintModifierAddedItem = UBound(vboolModifierRequiredDisplayedMax)
                                                    Catch ex As Exception
                                                        vboolErr = True
                                                        If Err.Number = 9 Then
                                                            vintModifierAddedItem = 1
                                                        Else
                                                            vintModifierAddedItem = vintModifierAddedItem + 1
                                                        End If
                                                    End Try
                                                    If Not vboolErr Then
                                                        vintModifierAddedItem = vintModifierAddedItem + 1
                                                    End If

                                                    vntPlace = 110
                                                    ReDim Preserve vboolModifierRequiredDisplayedMax(vintModifierAddedItem)        'resize
                                                    ' The displayed and deleted flags for a new Max
                                                    ' entry both start False.
                                                    vboolModifierRequiredDisplayedMax(vintModifierAddedItem - 1) = False

                                                    vboolErr = False
                                                    Try
                                                        vintModifierAddedItem = UBound(vboolModifierRequiredDeletedMax)
                                                    Catch ex As Exception
                                                        vboolErr = True
                                                        If Err.Number = 9 Then
                                                            vintModifierAddedItem = 1
                                                        Else
                                                            vintModifierAddedItem = vintModifierAddedItem + 1
                                                        End If
                                                    End Try
                                                    If Not vboolErr Then
                                                        vintModifierAddedItem = vintModifierAddedItem + 1
                                                    End If

                                                    ReDim Preserve vboolModifierRequiredDeletedMax(vintModifierAddedItem)     'resize
                                                    vboolModifierRequiredDeletedMax(vintModifierAddedItem - 1) = False

                                                    vboolErr = False
                                                    Try
                                                        vintModifierAddedItem = UBound(vlngModifiersRowCountItemSelMax)
                                                    Catch ex As Exception
                                                        vboolErr = True
                                                        If Err.Number = 9 Then
                                                            vintModifierAddedItem = 1
                                                        Else
                                                            vintModifierAddedItem = vintModifierAddedItem + 1
                                                        End If
                                                    End Try
                                                    If Not vboolErr Then
                                                        vintModifierAddedItem = vintModifierAddedItem + 1
                                                    End If

                                                    vntPlace = 111
                                                    ReDim Preserve vlngModifiersRowCountItemSelMax(vintModifierAddedItem)    'resize
                                                    ' The order line dmoRecNo ties this Max entry to the
                                                    ' line being ordered.
                                                    vlngModifiersRowCountItemSelMax(vintModifierAddedItem - 1) = dmoRecNo

                                                    vboolErr = False
                                                    Try
                                                        vintModifierAddedItem = UBound(vlngComboModTypeRequiredItemIdMax)
                                                    Catch ex As Exception
                                                        vboolErr = True
                                                        If Err.Number = 9 Then
                                                            vintModifierAddedItem = 1
                                                        Else
                                                            vintModifierAddedItem = vintModifierAddedItem + 1
                                                        End If
                                                    End Try
                                                    If Not vboolErr Then
                                                        vintModifierAddedItem = vintModifierAddedItem + 1
                                                    End If

                                                    ReDim Preserve vlngComboModTypeRequiredItemIdMax(vintModifierAddedItem)        'resize
                                                    vlngComboModTypeRequiredItemIdMax(vintModifierAddedItem) = 0
                                                    '0 -> normal modifier. 
                                                End If
                                            End If

                                            'free
                                            vntPlace = 112
                                            If vintModifierItem > 0 Then
                                                ' vlngModifiersFree is what goes into <free>, and on
                                                ' this path it is fixed at 1.
                                                vlngModifiersFree = 1
                                                If dmoAddRequirement Then

                                                    vntPlace = 113
                                                    vboolErr = False
                                                    Try
                                                        ' The Free block also runs once per cached row with
                                                        ' an MdId. vlngModifiersFreeItemAdded is sized from
                                                        ' the same bound as vlngModifiersFreeItem, so those
                                                        ' two arrays stay the same length.
                                                        vintModifierAddedItem = UBound(vlngModifiersFreeItem)
                                                    Catch ex As Exception
                                                        vboolErr = True
                                                        If Err.Number = 9 Then
                                                            vintModifierAddedItem = 1
                                                        Else
                                                            vintModifierAddedItem = vintModifierAddedItem + 1
                                                        End If
                                                    End Try
                                                    If Not vboolErr Then
                                                        vintModifierAddedItem = vintModifierAddedItem + 1
                                                    End If

                                                    vntPlace = 114
                                                    ReDim Preserve vlngModifiersFreeItem(vintModifierAddedItem)     'resize
                                                    ' Each Free entry holds 1, the same value as
                                                    ' vlngModifiersFree on this path.
                                                    vlngModifiersFreeItem(vintModifierAddedItem - 1) = 1

                                                    ReDim Preserve vlngModifiersFreeItemAdded(vintModifierAddedItem)     'resize
                                                    ' The added counter for this Free entry starts at 0.
                                                    vlngModifiersFreeItemAdded(vintModifierAddedItem - 1) = 0

                                                    vntPlace = 115
                                                    vboolErr = False
                                                    Try
                                                        vintModifierAddedItem = UBound(vlngModifiersRequiredItemIdFree)
                                                    Catch ex As Exception
                                                        vboolErr = True
                                                        If Err.Number = 9 Then
                                                            vintModifierAddedItem = 1
                                                        Else
                                                            vintModifierAddedItem = vintModifierAddedItem + 1
                                                        End If
                                                    End Try
                                                    If Not vboolErr Then
                                                        vintModifierAddedItem = vintModifierAddedItem + 1
                                                    End If

                                                    vntPlace = 116
                                                    ReDim Preserve vlngModifiersRequiredItemIdFree(vintModifierAddedItem)   'resize
                                                    ' The Free entry records the parent item dmoMdId,
                                                    ' and the group's MdId goes into
                                                    ' vlngModifiersRequiredGroupIdFree at the same
                                                    ' index.
                                                    vlngModifiersRequiredItemIdFree(vintModifierAddedItem - 1) = dmoMdId.Trim

                                                    vboolErr = False
                                                    Try
                                                        vintModifierAddedItem = UBound(vstrModifiersRequiredRndDocFree)
                                                    Catch ex As Exception
                                                        vboolErr = True
                                                        If Err.Number = 9 Then
                                                            vintModifierAddedItem = 1
                                                        Else
                                                            vintModifierAddedItem = vintModifierAddedItem + 1
                                                        End If
                                                    End Try
                                                    If Not vboolErr Then
                                                        vintModifierAddedItem = vintModifierAddedItem + 1
                                                    End If

                                                    vntPlace = 117
                                                    ReDim Preserve vstrModifiersRequiredRndDocFree(vintModifierAddedItem)    'resize
                                                    ' The order document is stored trimmed, as in the
                                                    ' Min and Max blocks.
                                                    vstrModifiersRequiredRndDocFree(vintModifierAddedItem - 1) = dmoRndDoc.Trim

                                                    vboolErr = False
                                                    Try
                                                        vintModifierAddedItem = UBound(vlngModifiersRequiredModNameFree)
                                                    Catch ex As Exception
                                                        vboolErr = True
                                                        If Err.Number = 9 Then
                                                            vintModifierAddedItem = 1
                                                        Else
                                                            vintModifierAddedItem = vintModifierAddedItem + 1
                                                        End If
                                                    End Try
                                                    If Not vboolErr Then
                                                        vintModifierAddedItem = vintModifierAddedItem + 1
                                                    End If

                                                    vntPlace = 118
                                                    ReDim Preserve vlngModifiersRequiredModNameFree(vintModifierAddedItem)    'resize
                                                    ' The trimmed short name is stored, even when it is
                                                    ' empty.
                                                    vlngModifiersRequiredModNameFree(vintModifierAddedItem - 1) = vstrNameToShow.Trim

                                                    vboolErr = False
                                                    Try
                                                        vintModifierAddedItem = UBound(vlngModifiersRequiredGroupIdFree)
                                                    Catch ex As Exception
                                                        vboolErr = True
                                                        If Err.Number = 9 Then
                                                            vintModifierAddedItem = 1
                                                        Else
                                                            vintModifierAddedItem = vintModifierAddedItem + 1
                                                        End If
                                                    End Try
                                                    If Not vboolErr Then
                                                        vintModifierAddedItem = vintModifierAddedItem + 1
                                                    End If

                                                    vntPlace = 119
                                                    ReDim Preserve vlngModifiersRequiredGroupIdFree(vintModifierAddedItem)  'resize
                                                    ' The group's MdId links this Free entry to its
                                                    ' group row.
                                                    vlngModifiersRequiredGroupIdFree(vintModifierAddedItem - 1) = vstrModifiersDesc.Trim

                                                    vboolErr = False
                                                    Try
                                                        vintModifierAddedItem = UBound(vlngModifiersRowCountItemSelFree)
                                                    Catch ex As Exception
                                                        vboolErr = True
                                                        If Err.Number = 9 Then
                                                            vintModifierAddedItem = 1
                                                        Else
                                                            vintModifierAddedItem = vintModifierAddedItem + 1
                                                        End If
                                                    End Try
                                                    If Not vboolErr Then
                                                        vintModifierAddedItem = vintModifierAddedItem + 1
                                                    End If

                                                    ReDim Preserve vlngModifiersRowCountItemSelFree(vintModifierAddedItem)   'resize
                                                    ' The order line dmoRecNo ties this Free entry to
                                                    ' the line being ordered.
                                                    vlngModifiersRowCountItemSelFree(vintModifierAddedItem - 1) = dmoRecNo

                                                    vboolErr = False
                                                    Try
                                                        vintModifierAddedItem = UBound(vlngComboModTypeRequiredItemIdFree)
                                                    Catch ex As Exception
                                                        vboolErr = True
                                                        If Err.Number = 9 Then
                                                            vintModifierAddedItem = 1
                                                        Else
                                                            vintModifierAddedItem = vintModifierAddedItem + 1
                                                        End If
                                                    End Try
                                                    If Not vboolErr Then
                                                        vintModifierAddedItem = vintModifierAddedItem + 1
                                                    End If

                                                    ReDim Preserve vlngComboModTypeRequiredItemIdFree(vintModifierAddedItem)        'resize
                                                    vlngComboModTypeRequiredItemIdFree(vintModifierAddedItem) = 0
                                                    '0 -> normal modifier. 
                                                End If

                                            End If

                                            vntPlace = 125
                                            ' If a ToolStripButton already shows the same short
                                            ' name, this group gets no second button, no XML entry
                                            ' and no new position, and vintMnu does not advance.
                                            ' The requirement entries above were still appended
                                            ' for it. A blank short name also skips the button and
                                            ' the XML entry.
                                            If Not String.IsNullOrEmpty(vstrNameToShow.Trim) Then
                                                Try
                                                    ' The flag starts at 1, meaning a new name. Only the
                                                    ' scan below can set it to -1.
                                                    vintArrayOperation = 1

                                                    ' The scan walks every item now on
                                                    ' ctToolBarModifiers. After the clear before the
                                                    ' group loops, these are only buttons added earlier
                                                    ' in this stage.
                                                    For Each ctlItems As ToolStripItem In ctToolBarModifiers.Items
                                                        ' Only ToolStripButton items are compared, and both
                                                        ' texts are trimmed. Example: if an earlier row
                                                        ' named "Sauce" got a button, a later row whose
                                                        ' short name is also "Sauce" gets none, even with a
                                                        ' different MdId.
                                                        If (TypeOf ctlItems Is ToolStripButton AndAlso DirectCast(ctlItems, ToolStripButton).Text.Trim = vstrNameToShow.Trim) Then
                                                            vintArrayOperation = -1
                                                            Exit For
                                                        End If
                                                    Next

                                                Catch ex As Exception
                                                    ' If the scan itself fails, the name is treated as
                                                    ' new and a button is added.
                                                    vintArrayOperation = 1
                                                End Try
                                            End If

                                            ' The blank-name test means a leftover
                                            ' vintArrayOperation from the id lookup cannot decide
                                            ' this check for an unnamed row.
                                            If Not String.IsNullOrEmpty(vstrNameToShow.Trim) And vintArrayOperation >= 0 Then

                                                vntPlace = 126
                                                ' A new button is created for each accepted group.
                                                Dim ToolStripItem2 As New ToolStripButton
                                                ToolStripItem2.Text = vstrNameToShow.Trim
                                                ToolStripItem2.TextAlign = System.Drawing.ContentAlignment.BottomLeft
                                                ' The Tag holds the position number. The same
                                                ' vintMnu goes into <grp> and <idmnu> below, so all
                                                ' three agree for a group.
                                                ToolStripItem2.Tag = vintMnu

                                                vntPlace = 127
                                                ' Positions come from vintMnu, not from the toolbar
                                                ' index returned here, and the two drift apart once
                                                ' positions step by 2. Example: the second button
                                                ' has index 1 but Tag 3.
                                                vintNwt = ctToolBarModifiers.Items.Add(ToolStripItem2)
                                                ' Buttons are created fresh on each call, after the
                                                ' clear above, so each one gets exactly one Click
                                                ' handler.
                                                AddHandler ToolStripItem2.Click, New EventHandler _
                                                    (AddressOf ToolStripButtonBarModifiers_Click)

                                                vntPlace = 128

                                                vntPlace = 133
                                                ' Element names carry the position number
                                                ' (Modifier1, Modifier3, ...), so code that reads
                                                ' modifier.xml cannot rely on one fixed element
                                                ' name. Text values go through
                                                ' SecurityElement.Escape so that names containing <,
                                                ' & or quotes still load at the end. The numeric
                                                ' fields need no escaping.
                                                vstrModifiersItemsResult = vstrModifiersItemsResult + "<Modifier" + vintMnu.ToString.Trim + ">"
                                                vstrModifiersItemsResult = vstrModifiersItemsResult + "<id>" + vlngRtb.ToString.Trim + "</id>"
                                                vstrModifiersItemsResult = vstrModifiersItemsResult + "<grp>" + vintMnu.ToString.Trim + "</grp>"
                                                vstrModifiersItemsResult = vstrModifiersItemsResult + "<mdid>" + System.Security.SecurityElement.Escape(vstrCldItId.Trim) + "</mdid>"
                                                vstrModifiersItemsResult = vstrModifiersItemsResult + "<idmnu>" + vintMnu.ToString.Trim + "</idmnu>"
                                                vstrModifiersItemsResult = vstrModifiersItemsResult + "<moddsc>" + System.Security.SecurityElement.Escape(vstrNameToShow.Trim) + "</moddsc>"
                                                ' <max>, <min> and <free> come from form fields,
                                                ' set above for this group whether or not
                                                ' dmoAddRequirement is True.
                                                vstrModifiersItemsResult = vstrModifiersItemsResult + "<max>" + vlngModifiersMaximum.ToString.Trim + "</max>"
                                                vstrModifiersItemsResult = vstrModifiersItemsResult + "<min>" + vlngModifiersMinumum.ToString.Trim + "</min>"
                                                vstrModifiersItemsResult = vstrModifiersItemsResult + "<free>" + vlngModifiersFree.ToString.Trim + "</free>"
                                                ' On the cached path, every element therefore
                                                ' carries <max>30</max>, <min>1</min> and
                                                ' <free>1</free>, whatever the row's minimum column
                                                ' holds.
                                                vstrModifiersItemsResult = vstrModifiersItemsResult + "</Modifier" + vintMnu.ToString.Trim + ">"

                                                vintMnu = vintMnu + 1

                                                ' The position steps by 2 between groups and by 1
                                                ' after the last row. Example with 3 group rows, all
                                                ' with distinct short names: the Tags are 1, 3 and
                                                ' 5, and vintMnu ends at 6. vintRowCount also counts
                                                ' rows that got no button, so a skipped row still
                                                ' moves this last-row test forward.
                                                If vintRowCount < vlngRecordsCount Then
                                                    vintMnu = vintMnu + 1
                                                End If

                                            End If
                                            ' This is set once any cached row had an MdId, even if
                                            ' no button was made for it. When set, it stops the
                                            ' ODBC query below from running.
                                            vboolToReturn = True
                                        End If
                                    Next
                                Catch ex As Exception
                                    ' The step marker narrows the failing step. For example, 78
                                    ' means a minimum could not be converted, and 7 means the
                                    ' failure came while a row's MdId was read.
                                    MsgBox("Error #555218, " & Err.Description & ". Please contact your system manager. " & CStr(vntPlace))
                                End Try
                            End If
                        Catch ex As Exception
                            ' This handler is reached when Select itself throws, for example when
                            ' the filter names a column that the cached group table lacks. No
                            ' button is added in that case.
                            MsgBox("Error #555219, " & Err.Description & ". Please contact your system manager. " & CStr(vntPlace))
                        End Try

                    End If

                    ' The ODBC query runs in two cases. The first is when the group ids came from
                    ' the stored procedure, because vboolGetModifierFresch stays False there. The
                    ' second is when the cached list produced no row with an MdId.
                    If Not vboolToReturn Then
                        ' vstrNMSql2 has the same ? markers as vstrNMSql but no leading where.
                        ' Example with two groups: select * from dtRtModL75106 where  MdId = ? or
                        ' MdId = ?.
                        vstrOdbcSql = "select * from dtRtModL75106 where " & vstrNMSql2

                        ' The group query runs on sqlConncnConEvviTix5. That is a different
                        ' connection from the one the id procedure used, and the position updates
                        ' use a third one, sqlConncnConEvviTix6.
                        Dim cmdNMSQL As New System.Data.Odbc.OdbcCommand(vstrOdbcSql, sqlConncnConEvviTix5)
                        cmdNMSQL.CommandType = CommandType.Text
                        'Add parameters
                        vntPlace = 68
                        ' The array has one spare slot, following the same convention as
                        ' vArrayModifierItems, where the upper bound equals the count.
                        Dim vOdpParameters(vArrayModifierItemsPlace) As System.Data.Odbc.OdbcParameter
                        ' vintPlaceParameters indexes both vArrayModifierItems and vOdpParameters.
                        Dim vintPlaceParameters As Integer

                        vintPlaceParameters = 0
                        ' The loop adds exactly vArrayModifierItemsPlace parameters, one per ? in
                        ' vstrNMSql2. Example: ids 7 and 9 give two parameters with the values "7"
                        ' and "9", in that order. A failure while adding them is swallowed without
                        ' a message, and the query then runs with the parameters added so far.
                        Try
                            ' ODBC fills ? markers by position, not by name, so every parameter
                            ' can share the name @MdId. What matters is that values are added in
                            ' the order vArrayModifierItems was filled, because each id was stored
                            ' in the same step that appended its marker.
                            For vintPlaceParameters = 0 To vArrayModifierItemsPlace - 1
                                ' Each value is sent as NVarChar with a declared size of 20.
                                vOdpParameters(vintPlaceParameters) = cmdNMSQL.Parameters.Add("@MdId", Odbc.OdbcType.NVarChar, 20)
                                ' CStr and Trim leave the value unchanged, since each id was
                                ' trimmed when it was stored.
                                vOdpParameters(vintPlaceParameters).Value = CStr(vArrayModifierItems(vintPlaceParameters)).Trim
                            Next
                        Catch ex As Exception

                        End Try

                        Try
                            vntPlace = 69
                        Catch ex As Exception

                        End Try

                        vntPlace = 70
                        Try
                            ' Open throws if sqlConncnConEvviTix5 is already open. That failure
                            ' and any query failure are reported as Error #181873, after the
                            ' connection is closed.
                            sqlConncnConEvviTix5.Open()

                            vrdrOdbcNM = cmdNMSQL.ExecuteReader()
                            vntPlace = 74

                            ' Without rows the loop is skipped, and the "real finding not found"
                            ' message is shown instead. The method still goes on to save
                            ' modifier.xml.
                            If vrdrOdbcNM.HasRows Then

                                ' On this path vboolModifiersItemDisplayed is set only when the
                                ' query returned rows.
                                vboolModifiersItemDisplayed = True

                                Do While vrdrOdbcNM.Read()
                                    vntPlace = 75
                                    ' Rows whose MdId is empty are passed over and are not
                                    ' counted.
                                    If Not String.IsNullOrEmpty(vrdrOdbcNM("MdId").ToString) Then
                                        ' As in the cached loop, vintRowCount counts every row
                                        ' with an MdId, including rows that are later skipped for
                                        ' a duplicate or empty name.
                                        vintRowCount = vintRowCount + 1

                                        vstrModifiersDesc = CStr(vrdrOdbcNM("MdId").ToString).Trim
                                        vntPlace = 76
                                        vstrCldItId = CStr(vrdrOdbcNM("MdId").ToString).Trim

                                        ' A row without an id gets -1, and that -1 is also what
                                        ' the stored procedure receives as @pid.
                                        If Not String.IsNullOrEmpty(vrdrOdbcNM("id").ToString) Then        'idmnu, id
                                            ' CLng throws for an id that is not a number. The
                                            ' failure leaves the loop and is reported as Error
                                            ' #181873, and later rows get no button.
                                            vlngRtb = CLng(vrdrOdbcNM("id"))
                                        Else
                                            vlngRtb = -1
                                        End If

                                        vntPlace = 77
                                        If Not String.IsNullOrEmpty(vrdrOdbcNM("mdshnm").ToString) Then
                                            vstrNameToShow = CStr(vrdrOdbcNM("mdshnm").ToString).Trim            'short name
                                        Else
                                            vstrNameToShow = ""
                                        End If

                                        vntPlace = 78
                                        ' Unlike the cached path, each row adds one Min entry
                                        ' here, and the row's minimum column is not read. <min> is
                                        ' 1 because vintModifierItem is 1.
                                        If vintModifierItem > 0 Then
                                            vntPlace = 79
                                            vlngModifiersMinumum = vintModifierItem
                                            If dmoAddRequirement Then

                                                ' With dmoAddRequirement True, each row adds exactly
                                                ' one entry to each Min array. Example: starting
                                                ' from Nothing, three rows leave every Min array at
                                                ' upper bound 3, with entries at 0 to 2.
                                                vboolErr = False
                                                Try
                                                    vintModifierAddedItem = UBound(vlngModifiersMinumumItem)
                                                Catch ex As Exception
                                                    vboolErr = True
                                                    If Err.Number = 9 Then
                                                        vintModifierAddedItem = 1
                                                    Else
                                                        vintModifierAddedItem = vintModifierAddedItem + 1
                                                    End If
                                                End Try
                                                If Not vboolErr Then
                                                    vintModifierAddedItem = vintModifierAddedItem + 1
                                                End If

                                                vntPlace = 80
                                                ReDim Preserve vlngModifiersMinumumItem(vintModifierAddedItem)            'resize
                                                ' The Min entry stores 1, whatever the group row
                                                ' holds.
                                                vlngModifiersMinumumItem(vintModifierAddedItem - 1) = 1

                                                vboolErr = False
                                                Try
                                                    vintModifierAddedItem = UBound(vlngModifiersRequiredItemIdMin)
                                                Catch ex As Exception
                                                    vboolErr = True
                                                    If Err.Number = 9 Then
                                                        vintModifierAddedItem = 1
                                                    Else
                                                        vintModifierAddedItem = vintModifierAddedItem + 1
                                                    End If
                                                End Try
                                                If Not vboolErr Then
                                                    vintModifierAddedItem = vintModifierAddedItem + 1
                                                End If

                                                vntPlace = 81
                                                ReDim Preserve vlngModifiersRequiredItemIdMin(vintModifierAddedItem)
                                                ' The parent item dmoMdId is recorded, as on the
                                                ' cached path.
                                                vlngModifiersRequiredItemIdMin(vintModifierAddedItem - 1) = dmoMdId.Trim

                                                vboolErr = False
                                                Try
                                                    vintModifierAddedItem = UBound(vstrModifiersRequiredRndDocMin)
                                                Catch ex As Exception
                                                    vboolErr = True
                                                    If Err.Number = 9 Then
                                                        vintModifierAddedItem = 1
                                                    Else
                                                        vintModifierAddedItem = vintModifierAddedItem + 1
                                                    End If
                                                End Try
                                                If Not vboolErr Then
                                                    vintModifierAddedItem = vintModifierAddedItem + 1
                                                End If

                                                vntPlace = 82
                                                ReDim Preserve vstrModifiersRequiredRndDocMin(vintModifierAddedItem)      'resize
                                                ' The order document is stored trimmed.
                                                vstrModifiersRequiredRndDocMin(vintModifierAddedItem - 1) = dmoRndDoc.Trim

                                                vboolErr = False
                                                Try
                                                    vintModifierAddedItem = UBound(vlngModifiersRequiredModNameMin)
                                                Catch ex As Exception
                                                    vboolErr = True
                                                    If Err.Number = 9 Then
                                                        vintModifierAddedItem = 1
                                                    Else
                                                        vintModifierAddedItem = vintModifierAddedItem + 1
                                                    End If
                                                End Try
                                                If Not vboolErr Then
                                                    vintModifierAddedItem = vintModifierAddedItem + 1
                                                End If

                                                vntPlace = 83
                                                ReDim Preserve vlngModifiersRequiredModNameMin(vintModifierAddedItem)        'resize
                                                ' The short name is stored even if empty, so the
                                                ' entry exists whether or not a button follows.
                                                vlngModifiersRequiredModNameMin(vintModifierAddedItem - 1) = vstrNameToShow.Trim

                                                vboolErr = False
                                                Try
                                                    vintModifierAddedItem = UBound(vlngModifiersRequiredGroupIdMin)
                                                Catch ex As Exception
                                                    vboolErr = True
                                                    If Err.Number = 9 Then
                                                        vintModifierAddedItem = 1
                                                    Else
                                                        vintModifierAddedItem = vintModifierAddedItem + 1
                                                    End If
                                                End Try
                                                If Not vboolErr Then
                                                    vintModifierAddedItem = vintModifierAddedItem + 1
                                                End If

                                                vntPlace = 84
                                                ReDim Preserve vlngModifiersRequiredGroupIdMin(vintModifierAddedItem)    'resize
                                                ' The group's MdId links the entry to its row in
                                                ' dtRtModL75106.
                                                vlngModifiersRequiredGroupIdMin(vintModifierAddedItem - 1) = vstrModifiersDesc.Trim

                                                vboolErr = False
                                                Try
                                                    vintModifierAddedItem = UBound(vlngModifiersRowCountItemSelMin)
                                                Catch ex As Exception
                                                    vboolErr = True
                                                    If Err.Number = 9 Then
                                                        vintModifierAddedItem = 1
                                                    Else
                                                        vintModifierAddedItem = vintModifierAddedItem + 1
                                                    End If
                                                End Try
                                                If Not vboolErr Then
                                                    vintModifierAddedItem = vintModifierAddedItem + 1
                                                End If

                                                vntPlace = 85
                                                ReDim Preserve vlngModifiersRowCountItemSelMin(vintModifierAddedItem)      'resize
                                                ' The order line dmoRecNo keeps entries from
                                                ' different lines of the same item apart.
                                                vlngModifiersRowCountItemSelMin(vintModifierAddedItem - 1) = dmoRecNo

                                                vntPlace = 86
                                                vboolErr = False
                                                Try
                                                    vintModifierAddedItem = UBound(vboolModifierRequiredAddedMin)
                                                Catch ex As Exception
                                                    vboolErr = True
                                                    If Err.Number = 9 Then
                                                        vintModifierAddedItem = 1
                                                    Else
                                                        vintModifierAddedItem = vintModifierAddedItem + 1
                                                    End If
                                                End Try
                                                If Not vboolErr Then
                                                    vintModifierAddedItem = vintModifierAddedItem + 1
                                                End If

                                                vntPlace = 87
                                                ' The added flag starts False for the new required
                                                ' choice.
                                                ReDim Preserve vboolModifierRequiredAddedMin(vintModifierAddedItem)      'resize
                                                vboolModifierRequiredAddedMin(vintModifierAddedItem - 1) = False
                                                ' The completed array reuses the bound just taken
                                                ' for the added array, so the two grow together.
                                                ReDim Preserve vlngModifierRequiredCompletedMin(vintModifierAddedItem)
                                                vlngModifierRequiredCompletedMin(vintModifierAddedItem - 1) = 0

                                                vntPlace = 88
                                                vboolErr = False
                                                Try
                                                    vintModifierAddedItem = UBound(vboolModifierRequiredDisplayedMin)
                                                Catch ex As Exception
                                                    vboolErr = True
                                                    If Err.Number = 9 Then
                                                        vintModifierAddedItem = 1
                                                    Else
                                                        vintModifierAddedItem = vintModifierAddedItem + 1
                                                    End If
                                                End Try
                                                If Not vboolErr Then
                                                    vintModifierAddedItem = vintModifierAddedItem + 1
                                                End If

                                                vntPlace = 89
                                                ReDim Preserve vboolModifierRequiredDisplayedMin(vintModifierAddedItem)
                                                vboolModifierRequiredDisplayedMin(vintModifierAddedItem - 1) = False

                                                vntPlace = 90
                                                vboolErr = False
                                                Try
                                                    vintModifierAddedItem = UBound(vboolModifierRequiredDeletedMin)
                                                Catch ex As Exception
                                                    vboolErr = True
                                                    If Err.Number = 9 Then
                                                        vintModifierAddedItem = 1
                                                    Else
                                                        vintModifierAddedItem = vintModifierAddedItem + 1
                                                    End If
                                                End Try
                                                If Not vboolErr Then
                                                    vintModifierAddedItem = vintModifierAddedItem + 1
                                                End If

                                                ReDim Preserve vboolModifierRequiredDeletedMin(vintModifierAddedItem)     'resize
                                                vboolModifierRequiredDeletedMin(vintModifierAddedItem - 1) = False

                                                vboolErr = False
                                                Try
                                                    vintModifierAddedItem = UBound(vlngComboModTypeRequiredItemIdMin)
                                                Catch ex As Exception
                                                    vboolErr = True
                                                    If Err.Number = 9 Then
                                                        vintModifierAddedItem = 1
                                                    Else
                                                        vintModifierAddedItem = vintModifierAddedItem + 1
                                                    End If
                                                End Try
                                                If Not vboolErr Then
                                                    vintModifierAddedItem = vintModifierAddedItem + 1
                                                End If

                                                ReDim Preserve vlngComboModTypeRequiredItemIdMin(vintModifierAddedItem)
                                                vlngComboModTypeRequiredItemIdMin(vintModifierAddedItem) = 0
                                                '0 -> normal modifier. 

                                            End If
                                        End If

                                        'Maximum
                                        vntPlace = 91
                                        If vintModifierItem > 0 Then
                                            ' The maximum is fixed at 30 on this path as well,
                                            ' with one Max entry per row.
                                            vlngModifiersMaximum = 30
                                            If dmoAddRequirement Then

                                                vboolErr = False
                                                Try
                                                    ' Each row here adds one Max entry, just as it adds
                                                    ' one Min entry. A call on this path therefore adds
                                                    ' the same number of entries to the Min and Max
                                                    ' arrays, unlike the cached path, where a minimum
                                                    ' above 1 repeats only the Min block.
                                                    vintModifierAddedItem = UBound(vlngModifiersMaximumItem)
                                                Catch ex As Exception
                                                    vboolErr = True
                                                    If Err.Number = 9 Then
                                                        vintModifierAddedItem = 1
                                                    Else
                                                        vintModifierAddedItem = vintModifierAddedItem + 1
                                                    End If
                                                End Try
                                                If Not vboolErr Then
                                                    vintModifierAddedItem = vintModifierAddedItem + 1
                                                End If

                                                vntPlace = 96
                                                ReDim Preserve vlngModifiersMaximumItem(vintModifierAddedItem)       'resize
                                                ' The fixed 30 is stored in each Max entry, the same
                                                ' value as <max>.
                                                vlngModifiersMaximumItem(vintModifierAddedItem - 1) = 30

                                                ReDim Preserve vlngModifiersMaximumItemAdded(vintModifierAddedItem)       'resize
                                                vlngModifiersMaximumItemAdded(vintModifierAddedItem) = 0

                                                ReDim Preserve vlngModifiersMaximumItemCompleted(vintModifierAddedItem)        'resize
                                                ' The completed flag starts False.
                                                vlngModifiersMaximumItemCompleted(vintModifierAddedItem - 1) = False

                                                vboolErr = False
                                                Try
                                                    vintModifierAddedItem = UBound(vlngModifiersRequiredItemIdMax)
                                                Catch ex As Exception
                                                    vboolErr = True
                                                    If Err.Number = 9 Then
                                                        vintModifierAddedItem = 1
                                                    Else
                                                        vintModifierAddedItem = vintModifierAddedItem + 1
                                                    End If
                                                End Try
                                                If Not vboolErr Then
                                                    vintModifierAddedItem = vintModifierAddedItem + 1
                                                End If

                                                vntPlace = 98
                                                ReDim Preserve vlngModifiersRequiredItemIdMax(vintModifierAddedItem)       'resize
                                                vlngModifiersRequiredItemIdMax(vintModifierAddedItem - 1) = dmoMdId.Trim       'Just add the modifier id

                                                vboolErr = False
                                                Try
                                                    vintModifierAddedItem = UBound(vstrModifiersRequiredRndDocMax)
                                                Catch ex As Exception
                                                    vboolErr = True
                                                    If Err.Number = 9 Then
                                                        vintModifierAddedItem = 1
                                                    Else
                                                        vintModifierAddedItem = vintModifierAddedItem + 1
                                                    End If
                                                End Try
                                                If Not vboolErr Then
                                                    vintModifierAddedItem = vintModifierAddedItem + 1
                                                End If

                                                vntPlace = 99
                                                ReDim Preserve vstrModifiersRequiredRndDocMax(vintModifierAddedItem)     'resize
                                                vstrModifiersRequiredRndDocMax(vintModifierAddedItem - 1) = dmoRndDoc.Trim       'Added the pending document created

                                                vboolErr = False
                                                Try
                                                    vintModifierAddedItem = UBound(vlngModifiersRequiredModNameMax)
                                                Catch ex As Exception
                                                    vboolErr = True
                                                    If Err.Number = 9 Then
                                                        vintModifierAddedItem = 1
                                                    Else
                                                        vintModifierAddedItem = vintModifierAddedItem + 1
                                                    End If
                                                End Try
                                                If Not vboolErr Then
                                                    vintModifierAddedItem = vintModifierAddedItem + 1
                                                End If

                                                ReDim Preserve vlngModifiersRequiredModNameMax(vintModifierAddedItem)     'resize
                                                vlngModifiersRequiredModNameMax(vintModifierAddedItem - 1) = vstrNameToShow.Trim       'Just added the short name

                                                vboolErr = False
                                                Try
                                                    vintModifierAddedItem = UBound(vlngModifiersRequiredGroupIdMax)
                                                Catch ex As Exception
                                                    vboolErr = True
                                                    If Err.Number = 9 Then
                                                        vintModifierAddedItem = 1
                                                    Else
                                                        vintModifierAddedItem = vintModifierAddedItem + 1
                                                    End If
                                                End Try
                                                If Not vboolErr Then
                                                    vintModifierAddedItem = vintModifierAddedItem + 1
                                                End If

                                                ReDim Preserve vlngModifiersRequiredGroupIdMax(vintModifierAddedItem)       'resize
                                                ' The group's MdId links this Max entry to its row.
                                                vlngModifiersRequiredGroupIdMax(vintModifierAddedItem - 1) = vstrModifiersDesc.Trim

                                                vboolErr = False
                                                Try
                                                    vintModifierAddedItem = UBound(vboolModifierRequiredDisplayedMax)
                                                Catch ex As Exception
                                                    vboolErr = True
                                                    If Err.Number = 9 Then
                                                        vintModifierAddedItem = 1
                                                    Else
                                                        vintModifierAddedItem = vintModifierAddedItem + 1
                                                    End If
                                                End Try
                                                If Not vboolErr Then
                                                    vintModifierAddedItem = vintModifierAddedItem + 1
                                                End If

                                                vntPlace = 110
                                                ReDim Preserve vboolModifierRequiredDisplayedMax(vintModifierAddedItem)   'resize
                                                vboolModifierRequiredDisplayedMax(vintModifierAddedItem - 1) = False

                                                vboolErr = False
                                                Try
                                                    vintModifierAddedItem = UBound(vboolModifierRequiredDeletedMax)
                                                Catch ex As Exception
                                                    vboolErr = True
                                                    If Err.Number = 9 Then
                                                        vintModifierAddedItem = 1
                                                    Else
                                                        vintModifierAddedItem = vintModifierAddedItem + 1
                                                    End If
                                                End Try
                                                If Not vboolErr Then
                                                    vintModifierAddedItem = vintModifierAddedItem + 1
                                                End If

                                                ReDim Preserve vboolModifierRequiredDeletedMax(vintModifierAddedItem)      'resize
                                                vboolModifierRequiredDeletedMax(vintModifierAddedItem - 1) = False

                                                vboolErr = False
                                                Try
                                                    vintModifierAddedItem = UBound(vlngModifiersRowCountItemSelMax)
                                                Catch ex As Exception
                                                    vboolErr = True
                                                    If Err.Number = 9 Then
                                                        vintModifierAddedItem = 1
                                                    Else
                                                        vintModifierAddedItem = vintModifierAddedItem + 1
                                                    End If
                                                End Try
                                                If Not vboolErr Then
                                                    vintModifierAddedItem = vintModifierAddedItem + 1
                                                End If

                                                vntPlace = 111
                                                'register item in a modifier array list for this item order DisplayMenuModifiersItemsMultiComboSF       dmoRecNo
                                                ReDim Preserve vlngModifiersRowCountItemSelMax(vintModifierAddedItem)       'resize
                                                ' The order line ties this Max entry to dmoRecNo.
                                                vlngModifiersRowCountItemSelMax(vintModifierAddedItem - 1) = dmoRecNo

                                                vboolErr = False
                                                Try
                                                    vintModifierAddedItem = UBound(vlngComboModTypeRequiredItemIdMax)
                                                Catch ex As Exception
                                                    vboolErr = True
                                                    If Err.Number = 9 Then
                                                        vintModifierAddedItem = 1
                                                    Else
                                                        vintModifierAddedItem = vintModifierAddedItem + 1
                                                    End If
                                                End Try
                                                If Not vboolErr Then
                                                    vintModifierAddedItem = vintModifierAddedItem + 1
                                                End If

                                                ReDim Preserve vlngComboModTypeRequiredItemIdMax(vintModifierAddedItem)        'resize
                                                vlngComboModTypeRequiredItemIdMax(vintModifierAddedItem) = 0
                                            End If
                                        End If

                                        vntPlace = 112
                                        If vintModifierItem > 0 Then
                                            'free
                                            ' Free is fixed at 1 here, and vlngModifiersFreeItem
                                            ' stores the same 1.
                                            vlngModifiersFree = 1
                                            If dmoAddRequirement Then

                                                vntPlace = 113
                                                vboolErr = False
                                                Try
                                                    ' The Free block also adds one entry per row, so
                                                    ' this path adds as many Free entries as Max
                                                    ' entries.
                                                    vintModifierAddedItem = UBound(vlngModifiersFreeItem)
                                                Catch ex As Exception
                                                    vboolErr = True
                                                    If Err.Number = 9 Then
                                                        vintModifierAddedItem = 1
                                                    Else
                                                        vintModifierAddedItem = vintModifierAddedItem + 1
                                                    End If
                                                End Try
                                                If Not vboolErr Then
                                                    vintModifierAddedItem = vintModifierAddedItem + 1
                                                End If

                                                vntPlace = 114
                                                ReDim Preserve vlngModifiersFreeItem(vintModifierAddedItem)     'resize
                                                ' The Free entry holds 1, the same value as
                                                ' vlngModifiersFree.
                                                vlngModifiersFreeItem(vintModifierAddedItem - 1) = 1

                                                ReDim Preserve vlngModifiersFreeItemAdded(vintModifierAddedItem)  'resize
                                                ' The added counter starts at 0 and shares its bound
                                                ' with vlngModifiersFreeItem.
                                                vlngModifiersFreeItemAdded(vintModifierAddedItem - 1) = 0

                                                vntPlace = 115
                                                vboolErr = False
                                                Try
                                                    vintModifierAddedItem = UBound(vlngModifiersRequiredItemIdFree)
                                                Catch ex As Exception
                                                    vboolErr = True
                                                    If Err.Number = 9 Then
                                                        vintModifierAddedItem = 1
                                                    Else
                                                        vintModifierAddedItem = vintModifierAddedItem + 1
                                                    End If
                                                End Try
                                                If Not vboolErr Then
                                                    vintModifierAddedItem = vintModifierAddedItem + 1
                                                End If

                                                vntPlace = 116
                                                ReDim Preserve vlngModifiersRequiredItemIdFree(vintModifierAddedItem)         'resize
                                                vlngModifiersRequiredItemIdFree(vintModifierAddedItem - 1) = dmoMdId.Trim      'Just add the modifier id

                                                vboolErr = False
                                                Try
                                                    vintModifierAddedItem = UBound(vstrModifiersRequiredRndDocFree)
                                                Catch ex As Exception
                                                    vboolErr = True
                                                    If Err.Number = 9 Then
                                                        vintModifierAddedItem = 1
                                                    Else
                                                        vintModifierAddedItem = vintModifierAddedItem + 1
                                                    End If
                                                End Try
                                                If Not vboolErr Then
                                                    vintModifierAddedItem = vintModifierAddedItem + 1
                                                End If

                                                vntPlace = 117
                                                ReDim Preserve vstrModifiersRequiredRndDocFree(vintModifierAddedItem)    'resize
                                                vstrModifiersRequiredRndDocFree(vintModifierAddedItem - 1) = dmoRndDoc.Trim      'Added the pending document created

                                                vboolErr = False
                                                Try
                                                    vintModifierAddedItem = UBound(vlngModifiersRequiredModNameFree)
                                                Catch ex As Exception
                                                    vboolErr = True
                                                    If Err.Number = 9 Then
                                                        vintModifierAddedItem = 1
                                                    Else
                                                        vintModifierAddedItem = vintModifierAddedItem + 1
                                                    End If
                                                End Try
                                                If Not vboolErr Then
                                                    vintModifierAddedItem = vintModifierAddedItem + 1
                                                End If

                                                vntPlace = 118
                                                ReDim Preserve vlngModifiersRequiredModNameFree(vintModifierAddedItem)  'resize
                                                vlngModifiersRequiredModNameFree(vintModifierAddedItem - 1) = vstrNameToShow.Trim      'Just added the short name

                                                vboolErr = False
                                                Try
                                                    vintModifierAddedItem = UBound(vlngModifiersRequiredGroupIdFree)
                                                Catch ex As Exception
                                                    vboolErr = True
                                                    If Err.Number = 9 Then
                                                        vintModifierAddedItem = 1
                                                    Else
                                                        vintModifierAddedItem = vintModifierAddedItem + 1
                                                    End If
                                                End Try
                                                If Not vboolErr Then
                                                    vintModifierAddedItem = vintModifierAddedItem + 1
                                                End If

                                                vntPlace = 119
                                                ReDim Preserve vlngModifiersRequiredGroupIdFree(vintModifierAddedItem)    'resize
                                                vlngModifiersRequiredGroupIdFree(vintModifierAddedItem - 1) = vstrModifiersDesc.Trim

                                                vboolErr = False
                                                Try
                                                    vintModifierAddedItem = UBound(vlngModifiersRowCountItemSelFree)
                                                Catch ex As Exception
                                                    vboolErr = True
                                                    If Err.Number = 9 Then
                                                        vintModifierAddedItem = 1
                                                    Else
                                                        vintModifierAddedItem = vintModifierAddedItem + 1
                                                    End If
                                                End Try
                                                If Not vboolErr Then
                                                    vintModifierAddedItem = vintModifierAddedItem + 1
                                                End If

                                                ReDim Preserve vlngModifiersRowCountItemSelFree(vintModifierAddedItem)           'resize
                                                vlngModifiersRowCountItemSelFree(vintModifierAddedItem - 1) = dmoRecNo

                                                vboolErr = False
                                                Try
                                                    vintModifierAddedItem = UBound(vlngComboModTypeRequiredItemIdFree)
                                                Catch ex As Exception
                                                    vboolErr = True
                                                    If Err.Number = 9 Then
                                                        vintModifierAddedItem = 1
                                                    Else
                                                        vintModifierAddedItem = vintModifierAddedItem + 1
                                                    End If
                                                End Try
                                                If Not vboolErr Then
                                                    vintModifierAddedItem = vintModifierAddedItem + 1
                                                End If

                                                ReDim Preserve vlngComboModTypeRequiredItemIdFree(vintModifierAddedItem)        'resize
                                                vlngComboModTypeRequiredItemIdFree(vintModifierAddedItem) = 0
                                                '0 -> normal modifier. 
                                            End If
                                        End If

                                        vntPlace = 125
                                        If Not String.IsNullOrEmpty(vstrNameToShow.Trim) Then
                                            Try

                                                ' This is the same scan as in the cached loop. It
                                                ' starts by assuming the name is new.
                                                vintArrayOperation = 1

                                                For Each ctlItems As ToolStripItem In ctToolBarModifiers.Items
                                                    ' Example: rows with the short names "Rice", "Beans"
                                                    ' and "Rice" give buttons only for the first two.
                                                    ' The third row still adds its requirement entries.
                                                    If (TypeOf ctlItems Is ToolStripButton AndAlso DirectCast(ctlItems, ToolStripButton).Text.Trim = vstrNameToShow.Trim) Then
                                                        vintArrayOperation = -1
                                                        Exit For
                                                    End If
                                                Next

                                            Catch ex As Exception
                                                vintArrayOperation = 1
                                            End Try
                                        End If

                                        ' On this path, a row that gets a button also triggers the
                                        ' stored-position call below. A row skipped as a duplicate
                                        ' name leaves its stored position untouched.
                                        If Not String.IsNullOrEmpty(vstrNameToShow.Trim) And vintArrayOperation >= 0 Then
                                            vntPlace = 126
                                            Dim ToolStripItem2 As New ToolStripButton
                                            ToolStripItem2.Text = vstrNameToShow.Trim
                                            ToolStripItem2.TextAlign = System.Drawing.ContentAlignment.BottomLeft
                                            ToolStripItem2.Tag = vintMnu

                                            vntPlace = 127
                                            vintNwt = ctToolBarModifiers.Items.Add(ToolStripItem2)
                                            AddHandler ToolStripItem2.Click, New EventHandler _
                                                (AddressOf ToolStripButtonBarModifiers_Click)

                                            vntPlace = 128
                                            'Save the modifier order id here in dtRtModL75106bPro 

                                            If pTypeMultiCpny = 1 Then
                                                ' The values passed here are taken before vintMnu
                                                ' advances below. So @pIdmnu is the same number as
                                                ' this button's Tag and the XML <idmnu>. The
                                                ' company-scoped procedure takes one extra value,
                                                ' cpnyID.
                                                vstrNMSql3 = "{call SpUpdatedMenuId75106bCpny (?,?,?,?)}"
                                            Else
                                                vstrNMSql3 = "{call SpUpdatedMenuId75106b (?,?,?)}"
                                            End If

                                            ' A new command on sqlConncnConEvviTix6 is built for
                                            ' each row that gets a button.
                                            Dim sqlCmmModFl As New System.Data.Odbc.OdbcCommand(vstrNMSql3, sqlConncnConEvviTix6)
                                            ' StoredProcedure is combined with the {call} text, as
                                            ' for the id procedure.
                                            sqlCmmModFl.CommandType = CommandType.StoredProcedure
                                            vntPlace = 129

                                            Try
                                                vntPlace = 130
                                                ' With the {call} syntax the values are bound by
                                                ' position: id, MdId, position, then company. The
                                                ' order of the Add calls must match the procedure's
                                                ' parameter order.
                                                sqlCmmModFl.Parameters.Add("@pid", Odbc.OdbcType.Int).Value = vlngRtb          'modifier id got
                                                ' @pmdId carries vstrCldItId, the same MdId that
                                                ' goes into <mdid>.
                                                sqlCmmModFl.Parameters.Add("@pmdId", Odbc.OdbcType.NVarChar, 20).Value = vstrCldItId.Trim
                                                vntPlace = 131
                                                ' Example: a group with id 58 at position 3 is sent
                                                ' as @pid 58, its MdId and @pIdmnu 3. With
                                                ' pTypeMultiCpny = 1, the company id follows.
                                                sqlCmmModFl.Parameters.Add("@pIdmnu", Odbc.OdbcType.Int).Value = vintMnu
                                                If pTypeMultiCpny = 1 Then
                                                    sqlCmmModFl.Parameters.Add("@cpnyID", Odbc.OdbcType.Int).Value = CInt(pCpnyID)
                                                End If

                                            Catch ex As Exception
                                                ' The command is disposed before the message,
                                                ' because the method returns right after it.
                                                sqlCmmModFl.Dispose()
                                                MsgBox("Error #181870 " & Err.Description & ". Please contact your system manager. " & CStr(vntPlace))
                                                ' A failure while building the parameters ends the
                                                ' whole method here. Buttons added so far stay, the
                                                ' remaining rows get no buttons, and modifier.xml is
                                                ' not written.
                                                Exit Sub
                                            End Try

                                            Try
                                                vntPlace = 132
                                                ' A second connection is used here because
                                                ' sqlConncnConEvviTix5 still has the group reader
                                                ' open, and an ADO.NET connection with an open
                                                ' reader cannot run another command. This one is
                                                ' opened and closed once per row.
                                                sqlConncnConEvviTix6.Open()
                                                ' The row count that ExecuteNonQuery returns is not
                                                ' read, so an update that changes no row, for
                                                ' example for an id of -1, gives no message.
                                                sqlCmmModFl.ExecuteNonQuery()
                                                ' The connection is closed after each update, so the
                                                ' next row can open it again.
                                                sqlConncnConEvviTix6.Close()

                                            Catch ex As Exception
                                                ' An update failure is reported, but the row still
                                                ' gets its XML entry and its position.
                                                sqlConncnConEvviTix6.Close()

                                                MsgBox("Error #181872 " & Err.Description & ". Please contact your system manager. " & CStr(vntPlace))
                                            End Try

                                            vntPlace = 133
                                            ' This element is built as on the cached path. On this
                                            ' path its <max>, <min> and <free> are always 30, 1
                                            ' and 1.
                                            vstrModifiersItemsResult = vstrModifiersItemsResult + "<Modifier" + vintMnu.ToString.Trim + ">"
                                            vstrModifiersItemsResult = vstrModifiersItemsResult + "<id>" + vlngRtb.ToString.Trim + "</id>"
                                            vstrModifiersItemsResult = vstrModifiersItemsResult + "<grp>" + vintMnu.ToString.Trim + "</grp>"
                                            vstrModifiersItemsResult = vstrModifiersItemsResult + "<mdid>" + System.Security.SecurityElement.Escape(vstrCldItId.Trim) + "</mdid>"
                                            vstrModifiersItemsResult = vstrModifiersItemsResult + "<idmnu>" + vintMnu.ToString.Trim + "</idmnu>"
                                            vstrModifiersItemsResult = vstrModifiersItemsResult + "<moddsc>" + System.Security.SecurityElement.Escape(vstrNameToShow.Trim) + "</moddsc>"
                                            vstrModifiersItemsResult = vstrModifiersItemsResult + "<max>" + vlngModifiersMaximum.ToString.Trim + "</max>"
                                            vstrModifiersItemsResult = vstrModifiersItemsResult + "<min>" + vlngModifiersMinumum.ToString.Trim + "</min>"
                                            vstrModifiersItemsResult = vstrModifiersItemsResult + "<free>" + vlngModifiersFree.ToString.Trim + "</free>"
                                            vstrModifiersItemsResult = vstrModifiersItemsResult + "</Modifier" + vintMnu.ToString.Trim + ">"

                                            ' Example with 3 collected ids where the second row's
                                            ' short name is empty. The first row gets Tag 1, and
                                            ' vintMnu moves to 3. The second row gets no button.
                                            ' The third row gets Tag 3, and vintMnu ends at 4
                                            ' because its count, 3, is not below 3.
                                            vintMnu = vintMnu + 1

                                            If vintRowCount < vlngRecordsCount Then
                                                vintMnu = vintMnu + 1
                                            End If

                                        End If
                                    End If
                                Loop
                            Else
                                ' This message appears when the group query returned nothing. The
                                ' toolbar stays empty, and modifier.xml is still saved with only
                                ' the empty Submodifiers root.
                                MsgBox("real finding not found")
                            End If
                            ' Closing sqlConncnConEvviTix5 after the loop lets the next call open
                            ' it again.
                            sqlConncnConEvviTix5.Close()
                        Catch ex As Exception
                            ' The close also runs when the loop fails part way, before the
                            ' message.
                            sqlConncnConEvviTix5.Close()
                            MsgBox("Error #181873 " & Err.Description & ". Please contact your system manager. " & CStr(vntPlace))
                        End Try

                    End If

                Else
                    vntPlace = 140
                    ' On this path the ids sit directly in the SQL text, and the rows are ordered
                    ' by MdId rather than by id.
                    vstrOleDbSql = "select * from dtRtModL75106 " & vstrNMSql & " order by MdId"
                    Dim OleDbComJobs As System.Data.OleDb.OleDbCommand

                    Try
                        ' OledbConnEvviTix5 is replaced by a new connection on every call, as
                        ' OledbConnEvviTix1 is for the id query.
                        OledbConnEvviTix5 = New OleDbConnection(EvviTixVariables.gStrConnectionStringDB1)
                    Catch ex As Exception
                        ' This message carries no error number, only the description and step
                        ' marker 140.
                        MsgBox("Error # " & Err.Description & ". Please contact your system manager. " & CStr(vntPlace))

                    End Try

                    vntPlace = 141
                    ' The statement holds the ids as literals, so no parameters are added.
                    OleDbComJobs = New OleDbCommand(vstrOleDbSql, OledbConnEvviTix5)
                    OleDbComJobs.CommandType = CommandType.Text

                    Try
                        ' Open, ExecuteReader and the whole row loop share one handler. A failure
                        ' anywhere in them ends the group stage with Error #181877.
                        OledbConnEvviTix5.Open()
                        vrdrOledbNM = OleDbComJobs.ExecuteReader()
                        vntPlace = 144

                        If vrdrOledbNM.HasRows Then
                            ' On this path too, the flag is set only when the query returned rows.
                            vboolModifiersItemDisplayed = True
                            Do While vrdrOledbNM.Read()
                                ' On this path minimum, maximum and free come from the row. An
                                ' empty column skips that whole set of arrays for the row and
                                ' leaves the matching XML value as it was.
                                If Not String.IsNullOrEmpty(vrdrOledbNM("MdId").ToString) Then
                                    vntPlace = 145
                                    ' vintRowCount counts rows, while vlngRecordsCount counts
                                    ' distinct ids. Example: 1 distinct id with 2 matching rows
                                    ' gives counts 1 and 2, neither below 1, so both positions
                                    ' step by 1 and the Tags are 1 and 2.
                                    vintRowCount = vintRowCount + 1
                                    vstrModifiersDesc = vrdrOledbNM("MdId").ToString.Trim
                                    vstrCldItId = CStr(vrdrOledbNM("MdId").ToString).Trim

                                    ' A row without an id gets -1, which is then used in the
                                    ' update below.
                                    If Not String.IsNullOrEmpty(vrdrOledbNM("id").ToString) Then        'idmnu, id
                                        ' CLng here throws for an id that is not a number. The
                                        ' loop then ends through the Error #181877 handler, with
                                        ' marker 145.
                                        vlngRtb = CLng(vrdrOledbNM("id"))
                                    Else
                                        vlngRtb = -1
                                    End If

                                    If Not String.IsNullOrEmpty(vrdrOledbNM("mdshnm").ToString) Then
                                        vstrNameToShow = CStr(vrdrOledbNM("mdshnm").ToString).Trim            'short name
                                    Else
                                        vstrNameToShow = ""
                                    End If

                                    vntPlace = 149
                                    ' A rule the row lacks goes into the XML as 0.
                                    vlngModifiersMinumum = 0
                                    vlngModifiersMaximum = 0
                                    vlngModifiersFree = 0
                                    ' Example with dmoAddRequirement True: a row with minimum 2,
                                    ' maximum 5 and free 1 gives <min>2</min>, <max>5</max> and
                                    ' <free>1</free>. It adds one Min entry holding 1, one Max
                                    ' entry holding 5 and one Free entry holding 1.
                                    If Not String.IsNullOrEmpty(vrdrOledbNM("minimum").ToString) Then
                                        vntPlace = 150
                                        ' Each row adds one Min entry whatever its minimum. The
                                        ' row's minimum itself only goes into <min>.
                                        vlngModifiersMinumum = CLng(vrdrOledbNM("minimum"))
                                        If dmoAddRequirement Then

                                            ' Only a row with a non-empty minimum reaches this
                                            ' block, so the Min arrays grow by one for such a row
                                            ' and not at all for a row without a minimum.
                                            vboolErr = False
                                            Try
                                                vintModifierAddedItem = UBound(vlngModifiersMinumumItem)
                                            Catch ex As Exception
                                                vboolErr = True
                                                If Err.Number = 9 Then
                                                    vintModifierAddedItem = 1
                                                Else
                                                    vintModifierAddedItem = vintModifierAddedItem + 1
                                                End If
                                            End Try
                                            If Not vboolErr Then
                                                vintModifierAddedItem = vintModifierAddedItem + 1
                                            End If

                                            vntPlace = 151
                                            ReDim Preserve vlngModifiersMinumumItem(vintModifierAddedItem)            'resize
                                            vlngModifiersMinumumItem(vintModifierAddedItem - 1) = 1

                                            vntPlace = 152
                                            vboolErr = False
                                            Try
                                                vintModifierAddedItem = UBound(vlngModifiersRequiredItemIdMin)
                                            Catch ex As Exception
                                                vboolErr = True
                                                If Err.Number = 9 Then
                                                    vintModifierAddedItem = 1
                                                Else
                                                    vintModifierAddedItem = vintModifierAddedItem + 1
                                                End If
                                            End Try
                                            If Not vboolErr Then
                                                vintModifierAddedItem = vintModifierAddedItem + 1
                                            End If

                                            vntPlace = 154
                                            ReDim Preserve vlngModifiersRequiredItemIdMin(vintModifierAddedItem)
                                            ' The parent item dmoMdId is recorded, with the
                                            ' group's MdId at the same index of
                                            ' vlngModifiersRequiredGroupIdMin.
                                            vlngModifiersRequiredItemIdMin(vintModifierAddedItem - 1) = dmoMdId.Trim

                                            vboolErr = False
                                            Try
                                                vintModifierAddedItem = UBound(vstrModifiersRequiredRndDocMin)
                                            Catch ex As Exception
                                                vboolErr = True
                                                If Err.Number = 9 Then
                                                    vintModifierAddedItem = 1
                                                Else
                                                    vintModifierAddedItem = vintModifierAddedItem + 1
                                                End If
                                            End Try
                                            If Not vboolErr Then
                                                vintModifierAddedItem = vintModifierAddedItem + 1
                                            End If

                                            ReDim Preserve vstrModifiersRequiredRndDocMin(vintModifierAddedItem)      'resize
                                            ' The order document is stored trimmed.
                                            vstrModifiersRequiredRndDocMin(vintModifierAddedItem - 1) = dmoRndDoc.Trim

                                            vntPlace = 155

                                            vboolErr = False
                                            Try
                                                vintModifierAddedItem = UBound(vlngModifiersRequiredModNameMin)
                                            Catch ex As Exception
                                                vboolErr = True
                                                If Err.Number = 9 Then
                                                    vintModifierAddedItem = 1
                                                Else
                                                    vintModifierAddedItem = vintModifierAddedItem + 1
                                                End If
                                            End Try
                                            If Not vboolErr Then
                                                vintModifierAddedItem = vintModifierAddedItem + 1
                                            End If

                                            vntPlace = 158
                                            ReDim Preserve vlngModifiersRequiredModNameMin(vintModifierAddedItem)      'resize
                                            ' The short name is stored even when it is empty.
                                            vlngModifiersRequiredModNameMin(vintModifierAddedItem - 1) = vstrNameToShow.Trim

                                            vboolErr = False
                                            Try
                                                vintModifierAddedItem = UBound(vlngModifiersRequiredGroupIdMin)
                                            Catch ex As Exception
                                                vboolErr = True
                                                If Err.Number = 9 Then
                                                    vintModifierAddedItem = 1
                                                Else
                                                    vintModifierAddedItem = vintModifierAddedItem + 1
                                                End If
                                            End Try
                                            If Not vboolErr Then
                                                vintModifierAddedItem = vintModifierAddedItem + 1
                                            End If

                                            vntPlace = 158

                                            ReDim Preserve vlngModifiersRequiredGroupIdMin(vintModifierAddedItem)     'resize
                                            ' The group's MdId links this Min entry to its row.
                                            vlngModifiersRequiredGroupIdMin(vintModifierAddedItem - 1) = vstrModifiersDesc.Trim

                                            vboolErr = False
                                            Try
                                                vintModifierAddedItem = UBound(vlngModifiersRowCountItemSelMin)
                                            Catch ex As Exception
                                                vboolErr = True
                                                If Err.Number = 9 Then
                                                    vintModifierAddedItem = 1
                                                Else
                                                    vintModifierAddedItem = vintModifierAddedItem + 1
                                                End If
                                            End Try
                                            If Not vboolErr Then
                                                vintModifierAddedItem = vintModifierAddedItem + 1
                                            End If

                                            vntPlace = 160
                                            'register item in a modifier array list for this item order DisplayMenuModifiersItemsMultiComboSF       dmoRecNo
                                            ReDim Preserve vlngModifiersRowCountItemSelMin(vintModifierAddedItem)      'resize
                                            ' The order line dmoRecNo keeps entries from different
                                            ' lines apart.
                                            vlngModifiersRowCountItemSelMin(vintModifierAddedItem - 1) = dmoRecNo

                                            vboolErr = False
                                            Try
                                                vintModifierAddedItem = UBound(vboolModifierRequiredAddedMin)
                                            Catch ex As Exception
                                                vboolErr = True
                                                If Err.Number = 9 Then
                                                    vintModifierAddedItem = 1
                                                Else
                                                    vintModifierAddedItem = vintModifierAddedItem + 1
                                                End If
                                            End Try
                                            If Not vboolErr Then
                                                vintModifierAddedItem = vintModifierAddedItem + 1
                                            End If

                                            vntPlace = 162
                                            ReDim Preserve vboolModifierRequiredAddedMin(vintModifierAddedItem)      'resize
                                            vboolModifierRequiredAddedMin(vintModifierAddedItem - 1) = False
                                            ' The completed array reuses the bound just taken for
                                            ' the added array, so both keep the same length.
                                            ReDim Preserve vlngModifierRequiredCompletedMin(vintModifierAddedItem)      'resize
                                            vlngModifierRequiredCompletedMin(vintModifierAddedItem - 1) = 0

                                            vboolErr = False
                                            Try
                                                vintModifierAddedItem = UBound(vboolModifierRequiredDisplayedMin)
                                            Catch ex As Exception
                                                vboolErr = True
                                                If Err.Number = 9 Then
                                                    vintModifierAddedItem = 1
                                                Else
                                                    vintModifierAddedItem = vintModifierAddedItem + 1
                                                End If
                                            End Try
                                            If Not vboolErr Then
                                                vintModifierAddedItem = vintModifierAddedItem + 1
                                            End If

                                            vntPlace = 170
                                            ReDim Preserve vboolModifierRequiredDisplayedMin(vintModifierAddedItem)     'resize
                                            vboolModifierRequiredDisplayedMin(vintModifierAddedItem - 1) = False

                                            vboolErr = False
                                            Try
                                                vintModifierAddedItem = UBound(vboolModifierRequiredDeletedMin)
                                            Catch ex As Exception
                                                vboolErr = True
                                                If Err.Number = 9 Then
                                                    vintModifierAddedItem = 1
                                                Else
                                                    vintModifierAddedItem = vintModifierAddedItem + 1
                                                End If
                                            End Try
                                            If Not vboolErr Then
                                                vintModifierAddedItem = vintModifierAddedItem + 1
                                            End If

                                            vntPlace = 172
                                            ReDim Preserve vboolModifierRequiredDeletedMin(vintModifierAddedItem)     'resize
                                            vboolModifierRequiredDeletedMin(vintModifierAddedItem - 1) = False

                                            vboolErr = False
                                            Try
                                                vintModifierAddedItem = UBound(vlngComboModTypeRequiredItemIdMin)
                                            Catch ex As Exception
                                                vboolErr = True
                                                If Err.Number = 9 Then
                                                    vintModifierAddedItem = 1
                                                Else
                                                    vintModifierAddedItem = vintModifierAddedItem + 1
                                                End If
                                            End Try
                                            If Not vboolErr Then
                                                vintModifierAddedItem = vintModifierAddedItem + 1
                                            End If

                                            ReDim Preserve vlngComboModTypeRequiredItemIdMin(vintModifierAddedItem)
                                            vlngComboModTypeRequiredItemIdMin(vintModifierAddedItem) = 0
                                            '0 -> normal modifier. 

                                        End If

                                    End If

                                    ' The maximum is read from the row. If it is empty, no Max
                                    ' entry is added and <max> is 0.
                                    If Not String.IsNullOrEmpty(vrdrOledbNM("maximum").ToString) Then
                                        ' CLng throws if the column holds text that is not a
                                        ' number, which ends the loop with Error #181877.
                                        vlngModifiersMaximum = CLng(vrdrOledbNM("maximum"))
                                        If dmoAddRequirement Then

                                            vntPlace = 174

                                            vboolErr = False
                                            Try
                                                ' The Max block does not depend on the Min block. A
                                                ' row with a maximum but no minimum adds Max entries
                                                ' only, so after this call the Min and Max arrays
                                                ' can differ in length.
                                                vintModifierAddedItem = UBound(vlngModifiersMaximumItem)
                                            Catch ex As Exception
                                                vboolErr = True
                                                If Err.Number = 9 Then
                                                    vintModifierAddedItem = 1
                                                Else
                                                    vintModifierAddedItem = vintModifierAddedItem + 1
                                                End If
                                            End Try
                                            If Not vboolErr Then
                                                vintModifierAddedItem = vintModifierAddedItem + 1
                                            End If

                                            vntPlace = 176
                                            ReDim Preserve vlngModifiersMaximumItem(vintModifierAddedItem)       'resize
                                            ' The row's maximum is stored in each entry, unlike
                                            ' the fixed 30 of the ODBC paths.
                                            vlngModifiersMaximumItem(vintModifierAddedItem - 1) = CLng(vrdrOledbNM("maximum"))

                                            ReDim Preserve vlngModifiersMaximumItemAdded(vintModifierAddedItem)       'resize
                                            ' The added counter for this Max entry starts at 0. It
                                            ' shares its bound with vlngModifiersMaximumItem.
                                            vlngModifiersMaximumItemAdded(vintModifierAddedItem - 1) = 0

                                            ReDim Preserve vlngModifiersMaximumItemCompleted(vintModifierAddedItem)       'resize
                                            ' The completed flag starts False.
                                            vlngModifiersMaximumItemCompleted(vintModifierAddedItem - 1) = False

                                            vntPlace = 177
                                            vboolErr = False
                                            Try
                                                vintModifierAddedItem = UBound(vlngModifiersRequiredItemIdMax)
                                            Catch ex As Exception
                                                vboolErr = True
                                                If Err.Number = 9 Then
                                                    vintModifierAddedItem = 1
                                                Else
                                                    vintModifierAddedItem = vintModifierAddedItem + 1
                                                End If
                                            End Try
                                            If Not vboolErr Then
                                                vintModifierAddedItem = vintModifierAddedItem + 1
                                            End If

                                            vntPlace = 178
                                            ReDim Preserve vlngModifiersRequiredItemIdMax(vintModifierAddedItem)       'resize
                                            vlngModifiersRequiredItemIdMax(vintModifierAddedItem - 1) = dmoMdId.Trim       'Just add the modifier id

                                            vboolErr = False
                                            Try
                                                vintModifierAddedItem = UBound(vstrModifiersRequiredRndDocMax)
                                            Catch ex As Exception
                                                vboolErr = True
                                                If Err.Number = 9 Then
                                                    vintModifierAddedItem = 1
                                                Else
                                                    vintModifierAddedItem = vintModifierAddedItem + 1
                                                End If
                                            End Try
                                            If Not vboolErr Then
                                                vintModifierAddedItem = vintModifierAddedItem + 1
                                            End If

                                            vntPlace = 179
                                            ReDim Preserve vstrModifiersRequiredRndDocMax(vintModifierAddedItem)     'resize
                                            vstrModifiersRequiredRndDocMax(vintModifierAddedItem - 1) = dmoRndDoc.Trim       'Added the pending document created

                                            vboolErr = False
                                            Try
                                                vintModifierAddedItem = UBound(vlngModifiersRequiredModNameMax)
                                            Catch ex As Exception
                                                vboolErr = True
                                                If Err.Number = 9 Then
                                                    vintModifierAddedItem = 1
                                                Else
                                                    vintModifierAddedItem = vintModifierAddedItem + 1
                                                End If
                                            End Try
                                            If Not vboolErr Then
                                                vintModifierAddedItem = vintModifierAddedItem + 1
                                            End If

                                            vntPlace = 180
                                            ReDim Preserve vlngModifiersRequiredModNameMax(vintModifierAddedItem)     'resize
                                            ' vstrNameToShow was trimmed when it was read, so the
                                            ' missing Trim stores the same text as the Min block.
                                            vlngModifiersRequiredModNameMax(vintModifierAddedItem - 1) = vstrNameToShow        'Just added the short name

                                            vboolErr = False
                                            Try
                                                vintModifierAddedItem = UBound(vlngModifiersRequiredGroupIdMax)
                                            Catch ex As Exception
                                                vboolErr = True
                                                If Err.Number = 9 Then
                                                    vintModifierAddedItem = 1
                                                Else
                                                    vintModifierAddedItem = vintModifierAddedItem + 1
                                                End If
                                            End Try
                                            If Not vboolErr Then
                                                vintModifierAddedItem = vintModifierAddedItem + 1
                                            End If

                                            ReDim Preserve vlngModifiersRequiredGroupIdMax(vintModifierAddedItem)       'resize
                                            ' The group's MdId links this Max entry to its row.
                                            vlngModifiersRequiredGroupIdMax(vintModifierAddedItem - 1) = vstrModifiersDesc.Trim

                                            vboolErr = False
                                            Try
                                                vintModifierAddedItem = UBound(vboolModifierRequiredDisplayedMax)
                                            Catch ex As Exception
                                                vboolErr = True
                                                If Err.Number = 9 Then
                                                    vintModifierAddedItem = 1
                                                Else
                                                    vintModifierAddedItem = vintModifierAddedItem + 1
                                                End If
                                            End Try
                                            If Not vboolErr Then
                                                vintModifierAddedItem = vintModifierAddedItem + 1
                                            End If

                                            vntPlace = 183
                                            ReDim Preserve vboolModifierRequiredDisplayedMax(vintModifierAddedItem)   'resize
                                            vboolModifierRequiredDisplayedMax(vintModifierAddedItem - 1) = False

                                            vboolErr = False
                                            Try
                                                vintModifierAddedItem = UBound(vboolModifierRequiredDeletedMax)
                                            Catch ex As Exception
                                                vboolErr = True
                                                If Err.Number = 9 Then
                                                    vintModifierAddedItem = 1
                                                Else
                                                    vintModifierAddedItem = vintModifierAddedItem + 1
                                                End If
                                            End Try
                                            If Not vboolErr Then
                                                vintModifierAddedItem = vintModifierAddedItem + 1
                                            End If

                                            vntPlace = 184
                                            ReDim Preserve vboolModifierRequiredDeletedMax(vintModifierAddedItem)      'resize
                                            vboolModifierRequiredDeletedMax(vintModifierAddedItem - 1) = False

                                            vboolErr = False
                                            Try
                                                vintModifierAddedItem = UBound(vlngModifiersRowCountItemSelMax)
                                            Catch ex As Exception
                                                vboolErr = True
                                                If Err.Number = 9 Then
                                                    vintModifierAddedItem = 1
                                                Else
                                                    vintModifierAddedItem = vintModifierAddedItem + 1
                                                End If
                                            End Try
                                            If Not vboolErr Then
                                                vintModifierAddedItem = vintModifierAddedItem + 1
                                            End If

                                            'register item in a modifier array list for this item order DisplayMenuModifiersItemsMultiComboSF       dmoRecNo
                                            ReDim Preserve vlngModifiersRowCountItemSelMax(vintModifierAddedItem)       'resize
                                            ' The order line ties this Max entry to dmoRecNo.
                                            vlngModifiersRowCountItemSelMax(vintModifierAddedItem - 1) = dmoRecNo

                                            vboolErr = False
                                            Try
                                                vintModifierAddedItem = UBound(vlngComboModTypeRequiredItemIdMax)
                                            Catch ex As Exception
                                                vboolErr = True
                                                If Err.Number = 9 Then
                                                    vintModifierAddedItem = 1
                                                Else
                                                    vintModifierAddedItem = vintModifierAddedItem + 1
                                                End If
                                            End Try
                                            If Not vboolErr Then
                                                vintModifierAddedItem = vintModifierAddedItem + 1
                                            End If

                                            ReDim Preserve vlngComboModTypeRequiredItemIdMax(vintModifierAddedItem)        'resize
                                            vlngComboModTypeRequiredItemIdMax(vintModifierAddedItem) = 0
                                            '0 -> normal modifier. 

                                        End If
                                    End If

                                    vntPlace = 185
                                    ' Free is read from the row. If it is empty, no Free entry is
                                    ' added and <free> is 0.
                                    If Not String.IsNullOrEmpty(vrdrOledbNM("free").ToString) Then

                                        ' Example: a row whose free column is 2 stores 2 in both
                                        ' vlngModifiersFree and the new Free entry, so <free>
                                        ' reads 2.
                                        vlngModifiersFree = CLng(vrdrOledbNM("free"))
                                        If dmoAddRequirement Then

                                            vntPlace = 186
                                            vboolErr = False
                                            Try
                                                ' Like Max, the Free block runs only when its own
                                                ' column has a value. A row can therefore add Free
                                                ' entries without any Min or Max entries.
                                                vintModifierAddedItem = UBound(vlngModifiersFreeItem)
                                            Catch ex As Exception
                                                vboolErr = True
                                                If Err.Number = 9 Then
                                                    vintModifierAddedItem = 1
                                                Else
                                                    vintModifierAddedItem = vintModifierAddedItem + 1
                                                End If
                                            End Try
                                            If Not vboolErr Then
                                                vintModifierAddedItem = vintModifierAddedItem + 1
                                            End If

                                            vntPlace = 187
                                            ReDim Preserve vlngModifiersFreeItem(vintModifierAddedItem)     'resize
                                            ' The row's free count is stored in the entry, not a
                                            ' fixed 1.
                                            vlngModifiersFreeItem(vintModifierAddedItem - 1) = CLng(vrdrOledbNM("free"))

                                            ReDim Preserve vlngModifiersFreeItemAdded(vintModifierAddedItem)  'resize
                                            ' The added counter for this Free entry starts at 0.
                                            ' It shares its bound with vlngModifiersFreeItem.
                                            vlngModifiersFreeItemAdded(vintModifierAddedItem - 1) = 0

                                            vntPlace = 188
                                            vboolErr = False
                                            Try
                                                vintModifierAddedItem = UBound(vlngModifiersRequiredItemIdFree)
                                            Catch ex As Exception
                                                vboolErr = True
                                                If Err.Number = 9 Then
                                                    vintModifierAddedItem = 1
                                                Else
                                                    vintModifierAddedItem = vintModifierAddedItem + 1
                                                End If
                                            End Try
                                            If Not vboolErr Then
                                                vintModifierAddedItem = vintModifierAddedItem + 1
                                            End If

                                            vntPlace = 189
                                            ReDim Preserve vlngModifiersRequiredItemIdFree(vintModifierAddedItem)         'resize
                                            ' The parent item dmoMdId is recorded, with the
                                            ' group's MdId at the same index.
                                            vlngModifiersRequiredItemIdFree(vintModifierAddedItem - 1) = dmoMdId.Trim         'Just add the modifier id

                                            vboolErr = False
                                            Try
                                                vintModifierAddedItem = UBound(vstrModifiersRequiredRndDocFree)
                                            Catch ex As Exception
                                                vboolErr = True
                                                If Err.Number = 9 Then
                                                    vintModifierAddedItem = 1
                                                Else
                                                    vintModifierAddedItem = vintModifierAddedItem + 1
                                                End If
                                            End Try
                                            If Not vboolErr Then
                                                vintModifierAddedItem = vintModifierAddedItem + 1
                                            End If

                                            vntPlace = 186
                                            ReDim Preserve vstrModifiersRequiredRndDocFree(vintModifierAddedItem)    'resize
                                            ' The order document is stored trimmed.
                                            vstrModifiersRequiredRndDocFree(vintModifierAddedItem - 1) = dmoRndDoc.Trim      'Added the pending document created

                                            vboolErr = False
                                            Try
                                                vintModifierAddedItem = UBound(vlngModifiersRequiredModNameFree)
                                            Catch ex As Exception
                                                vboolErr = True
                                                If Err.Number = 9 Then
                                                    vintModifierAddedItem = 1
                                                Else
                                                    vintModifierAddedItem = vintModifierAddedItem + 1
                                                End If
                                            End Try
                                            If Not vboolErr Then
                                                vintModifierAddedItem = vintModifierAddedItem + 1
                                            End If

                                            vntPlace = 188
                                            ReDim Preserve vlngModifiersRequiredModNameFree(vintModifierAddedItem)  'resize
                                            ' The trimmed short name is stored, even if empty.
                                            vlngModifiersRequiredModNameFree(vintModifierAddedItem - 1) = vstrNameToShow.Trim      'Just added the short name

                                            vboolErr = False
                                            Try
                                                vintModifierAddedItem = UBound(vlngModifiersRequiredGroupIdFree)
                                            Catch ex As Exception
                                                vboolErr = True
                                                If Err.Number = 9 Then
                                                    vintModifierAddedItem = 1
                                                Else
                                                    vintModifierAddedItem = vintModifierAddedItem + 1
                                                End If
                                            End Try
                                            If Not vboolErr Then
                                                vintModifierAddedItem = vintModifierAddedItem + 1
                                            End If

                                            vntPlace = 189
                                            ReDim Preserve vlngModifiersRequiredGroupIdFree(vintModifierAddedItem)    'resize
                                            ' The group's MdId links this Free entry to its row.
                                            vlngModifiersRequiredGroupIdFree(vintModifierAddedItem - 1) = vstrModifiersDesc.Trim

                                            vboolErr = False
                                            Try
                                                vintModifierAddedItem = UBound(vlngModifiersRowCountItemSelFree)
                                            Catch ex As Exception
                                                vboolErr = True
                                                If Err.Number = 9 Then
                                                    vintModifierAddedItem = 1
                                                Else
                                                    vintModifierAddedItem = vintModifierAddedItem + 1
                                                End If
                                            End Try
                                            If Not vboolErr Then
                                                vintModifierAddedItem = vintModifierAddedItem + 1
                                            End If

                                            ReDim Preserve vlngModifiersRowCountItemSelFree(vintModifierAddedItem)           'resize
                                            ' The order line dmoRecNo ties this Free entry to the
                                            ' line being ordered.
                                            vlngModifiersRowCountItemSelFree(vintModifierAddedItem - 1) = dmoRecNo

                                            vboolErr = False
                                            Try
                                                vintModifierAddedItem = UBound(vlngComboModTypeRequiredItemIdFree)
                                            Catch ex As Exception
                                                vboolErr = True
                                                If Err.Number = 9 Then
                                                    vintModifierAddedItem = 1
                                                Else
                                                    vintModifierAddedItem = vintModifierAddedItem + 1
                                                End If
                                            End Try
                                            If Not vboolErr Then
                                                vintModifierAddedItem = vintModifierAddedItem + 1
                                            End If

                                            ReDim Preserve vlngComboModTypeRequiredItemIdFree(vintModifierAddedItem)        'resize
                                            vlngComboModTypeRequiredItemIdFree(vintModifierAddedItem) = 0
                                            '0 -> normal modifier. 
                                        End If
                                    End If

                                    vntPlace = 190
                                    ' This path has no duplicate-name check. Every row with a
                                    ' short name gets a button, even when an earlier row had the
                                    ' same name.
                                    If Not vstrNameToShow = "" Then
                                        'Bar button added
                                        vntPlace = 191
                                        ' Every row with a short name gets its own button here, so
                                        ' two rows with the same name give two buttons with
                                        ' different Tags.
                                        Dim ToolStripItem2 As New ToolStripButton
                                        ToolStripItem2.Text = vstrNameToShow.Trim
                                        ToolStripItem2.TextAlign = System.Drawing.ContentAlignment.BottomLeft
                                        ' The Tag is taken before vintMnu advances, so the Tag,
                                        ' <grp>, <idmnu> and the IdMnu written below all share one
                                        ' number.
                                        ToolStripItem2.Tag = vintMnu

                                        vintNwt = ctToolBarModifiers.Items.Add(ToolStripItem2)
                                        AddHandler ToolStripItem2.Click, New EventHandler _
                                            (AddressOf ToolStripButtonBarModifiers_Click)

                                        'Save the modifier order id here in dtRtModL75106 
                                        vntPlace = 192

                                        ' OLE DB also binds ? by position, so the parameters below
                                        ' are added in the order IdMnu, id, mdId to match this
                                        ' statement. An id of -1 from a row without an id is used
                                        ' in the where clause as it is.
                                        vstrOleDbSql = "Update dtRtModL75106 set IdMnu = ? where id = ? and mdId = ?"

                                        vntPlace = 193
                                        Try
                                            ' A new connection object is made for each row that
                                            ' gets a button. It replaces the form field
                                            ' OledbConnEvviTix6 each time.
                                            OledbConnEvviTix6 = New OleDbConnection(EvviTixVariables.gStrConnectionStringDB1)
                                        Catch ex As Exception
                                            MsgBox("Error #181874 " & Err.Description & ". Please contact your system manager. " & CStr(vntPlace))
                                            ' If the connection object cannot be created, the
                                            ' method ends here without writing modifier.xml.
                                            Exit Sub
                                        End Try

                                        vntPlace = 194
                                        Dim OleDbComUpd As System.Data.OleDb.OleDbCommand
                                        OleDbComUpd = New OleDbCommand(vstrOleDbSql, OledbConnEvviTix6)
                                        OleDbComUpd.CommandType = CommandType.Text
                                        ' Example: a group with id 57 and MdId A at position 5
                                        ' runs "Update dtRtModL75106 set IdMnu = ? where id = ?
                                        ' and mdId = ?" with 5, 57 and A bound in that order.
                                        OleDbComUpd.Parameters.Add("@IdMnu", OleDbType.Integer).Value = vintMnu
                                        OleDbComUpd.Parameters.Add("@id", OleDbType.Integer).Value = vlngRtb
                                        ' vstrCldItId was trimmed when it was read, so the MdId
                                        ' passed here is already trimmed.
                                        OleDbComUpd.Parameters.Add("@mdId", OleDbType.VarWChar).Value = vstrCldItId

                                        vntPlace = 195
                                        Try
                                            OledbConnEvviTix6.Open()
                                            ' The row count that ExecuteNonQuery returns is not
                                            ' read. An update that matches no row, for example for
                                            ' an id of -1, passes without a message.
                                            OleDbComUpd.ExecuteNonQuery()
                                            OledbConnEvviTix6.Close()

                                        Catch ex As Exception
                                            ' The connection is closed before the message, and the
                                            ' row still gets its XML element and position
                                            ' afterwards.
                                            OledbConnEvviTix6.Close()

                                            MsgBox("Error #181875 " & Err.Description & ". Please contact your system manager. " & CStr(vntPlace))
                                        End Try

                                        vntPlace = 196
                                        ' On this path the element carries the row's own minimum,
                                        ' maximum and free values, or 0 for any that were empty.
                                        vstrModifiersItemsResult = vstrModifiersItemsResult + "<Modifier" + vintMnu.ToString.Trim + ">"
                                        vstrModifiersItemsResult = vstrModifiersItemsResult + "<id>" + vlngRtb.ToString.Trim + "</id>"
                                        vstrModifiersItemsResult = vstrModifiersItemsResult + "<grp>" + vintMnu.ToString.Trim + "</grp>"
                                        vstrModifiersItemsResult = vstrModifiersItemsResult + "<mdid>" + System.Security.SecurityElement.Escape(vstrCldItId.Trim) + "</mdid>"
                                        vstrModifiersItemsResult = vstrModifiersItemsResult + "<idmnu>" + vintMnu.ToString.Trim + "</idmnu>"
                                        vstrModifiersItemsResult = vstrModifiersItemsResult + "<moddsc>" + System.Security.SecurityElement.Escape(vstrNameToShow.Trim) + "</moddsc>"
                                        vstrModifiersItemsResult = vstrModifiersItemsResult + "<max>" + vlngModifiersMaximum.ToString.Trim + "</max>"
                                        vstrModifiersItemsResult = vstrModifiersItemsResult + "<min>" + vlngModifiersMinumum.ToString.Trim + "</min>"
                                        vstrModifiersItemsResult = vstrModifiersItemsResult + "<free>" + vlngModifiersFree.ToString.Trim + "</free>"
                                        vstrModifiersItemsResult = vstrModifiersItemsResult + "</Modifier" + vintMnu.ToString.Trim + ">"

                                        vintMnu = vintMnu + 1

                                        ' The same last-row test as on the other paths: the
                                        ' position steps by 2 while the row count is below the
                                        ' number of distinct ids, and by 1 after that.
                                        If vintRowCount < vlngRecordsCount Then
                                            vintMnu = vintMnu + 1
                                        End If
                                    End If

                                End If
                            Loop
                        End If

                        ' The group connection is closed once every row has been read.
                        OledbConnEvviTix5.Close()
                        vrdrOledbNM.Close()

                    Catch ex As Exception
                        ' On failure the connection is closed and the message shows the last step
                        ' marker. For example, 145 means a row's id could not be converted.
                        OledbConnEvviTix5.Close()
                        MsgBox("Error #181877 " & Err.Description & ". Please contact your system manager. " & CStr(vntPlace))
                    End Try

                End If

                ' This closes the root element opened at the start. Every group element was
                ' appended already closed, so the string is complete at this point.
                vstrModifiersItemsResult = vstrModifiersItemsResult & "</Submodifiers>"

                ' LoadXml checks that the built string is well-formed before it is written. If it
                ' throws, the outer catch reports Error #181878, and no modifier.xml exists
                ' because the old one was deleted at the start.
                vdocMdsXml.LoadXml(vstrModifiersItemsResult)
                ' This is the same path as the delete at the start. The current directory is
                ' process-wide, so both places must build the path the same way for the delete to
                ' remove the file written by the previous call.
                vdocMdsXml.Save(System.IO.Directory.GetCurrentDirectory() & "\modifier.xml")

                ' The unify step runs after modifier.xml is saved, and only when a split during
                ' the cached rows returned True.
                If vboolLastItemComeFromCombo Then
                    ' The local flag is cleared before the call, so the unify step runs at most
                    ' once per call and always after modifier.xml exists.
                    vboolLastItemComeFromCombo = False
                    UnifyDividedArrayComboRequiredMicros()
                End If
            Catch ex As Exception
                ' One message covers any failure here, including one from LoadXml, Save or the
                ' unify call. The toolbar keeps whatever buttons were already added.
                MsgBox("Error #181878 " & Err.Description & ". Please contact your system manager. " & CStr(vntPlace))
            End Try

        End If

    End Sub

End Class
