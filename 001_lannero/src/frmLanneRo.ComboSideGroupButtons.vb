Imports System.IO
Imports System.IO.Ports
Imports System.Data.SqlClient
Imports System.Convert
Imports System.Math
Imports System.Xml
Imports System.Runtime.InteropServices
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports color = System.Drawing.Color
Imports NAudio
Imports System.Net.Mail
Imports System.Runtime.InteropServices.Marshal
Imports System.Web.Script.Serialization
Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' For combo sequence dmostrcboseq, loads each side-dish group and appends to the form's
    ''' ...Min, ...Max and ...Free arrays when dmoAddRequirement is True. It adds one toolbar button
    ''' per named group and writes the groups to modifier.xml. dmoRecNo and dmoRndDoc are stored
    ''' unchanged with every array entry. pTypeMultiCpny = 1 adds pCpnyID to the filters and
    ''' procedure calls of the first branch only.
    ''' </summary>
    Sub DisplayMenuModComboItemsMicsSide(ByVal dmostrcboseq As String, ByVal dmoAddRequirement As Boolean, ByVal dmoRecNo As Long, ByVal dmoRndDoc As String, ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer)
        ' strSTRMODSql is built only in the OLE DB branch, once per named group, for the UPDATE
        ' that stores the menu number. The ODBC branch uses strsqlUpdatedMenuId75106 for the same
        ' job.
        Dim strSTRMODSql As String = ""
        ' strSTRItemSql changes meaning inside the OLE DB branch: first the COUNT(*) text, then
        ' the sorted group select, then the modifier lookup. Each command keeps the text it was
        ' given when it was created, so a later reassignment does not change a command already
        ' built.
        Dim strSTRItemSql As String = ""
        ' Shared by the ODBC group load and the per-group modifier lookup. The lookup overwrites
        ' it inside the group loop. The outer command is not affected because it took its text
        ' when it was constructed.
        Dim strSTR75106srcExtSql As String = ""
        ' Holds the count call for either company mode. It is used only when the cached table had
        ' no row with a cbosq for this sequence.
        Dim strSTR75106srcExtSqlCpny As String = ""
        ' The update call text is chosen per named group in the external load, with three or four
        ' positional markers depending on pTypeMultiCpny.
        Dim strsqlUpdatedMenuId75106 As String = ""

        ' Used twice in the OLE DB branch, first for the COUNT(*) result and then for the sorted
        ' group rows. The first reader ends when its connection is closed, before the variable is
        ' reassigned.
        Dim daterItem As OleDbDataReader
        ' Reads the modifier lookup for one group at a time in the OLE DB branch. It is closed
        ' after each lookup, so a new reader is opened for every group.
        Dim daterItem75106 As OleDbDataReader
        ' One position variable serves every array append in all three paths. In each probe the
        ' error path adds to whatever value the previous append left here, so on that path the
        ' order of the appends matters.
        Dim vlngposition As Integer = 0
        ' Holds the trimmed description of the current group. An empty value still gets array
        ' entries but no button, no menu-number update and no XML entry.
        Dim vstrstring As String = ""
        ' Cleared before each UBound probe and set only in the probe's Catch. It tells the step
        ' after the probe whether the position has already been chosen.
        Dim vblnFirstTime As Boolean = False
        ' Compared with vlngCmboItemsCnt to decide whether the menu number takes an extra step.
        ' Each path sets it again for every row.
        Dim intPosFound As Integer = 0
        ' Starts at 0 on every call. The ODBC branch fills it from the cached rows or the external
        ' count, and the OLE DB branch from COUNT(*). Its only use is the menu-number step test.
        Dim vlngCmboItemsCnt As Long = 0
        ' Local and starting at 0 on each call. The first named group of every call therefore gets
        ' Tag 0 and element Modifier0, however many buttons earlier calls left on the toolbar.
        Dim vlngCmboItemsMenuItemId As Integer = 0
        ' Receives the trimmed group code for each row and feeds the three ...GroupId... arrays.
        ' Its text always equals the ...ItemId... entries of the same group, since both come from
        ' strSTR95105.
        Dim vstralCmboItemsModsAllow As String = ""
        ' Also the trimmed group code. It is used with the C prefix in the menu-number update and
        ' in the mdid element, so those two always name the same modifier.
        Dim vstrModIdDsc2 As String = ""

        ' Progress marker. Each step sets a number, and every error message appends it so the last
        ' step reached can be told from the message. The early values set below are overwritten
        ' before any of them is reported.
        Dim vlngCmboItemsCntr As Integer
        vlngCmboItemsCntr = 1
        ' The document is used only to parse the finished string and write it out. Entries are
        ' built as text, so the string must already be well-formed XML when LoadXml runs.
        Dim xmlD As New XmlDocument
        ' Entries for the whole call build up in this one string. The cached pass and the external
        ' load both append to it, and in a normal run only one of them reaches the closing tag and
        ' the save.
        Dim strXMl As String = ""
        ' Serves first the external count call and later the external group load, both on
        ' sqlConncnConOBLAVOExcbo. Each use is ended by closing that connection rather than the
        ' reader itself.
        Dim dataRead4 As OdbcDataReader
        ' Reads the per-group modifier lookup on sqlConncnConEvviTixCboSd in both ODBC paths, the
        ' cached fallback and the external load. It ends each time that connection is closed after
        ' the lookup.
        Dim dreadCmboItemsCnt3 As OdbcDataReader
        ''check if file exist and delete
        If IO.File.Exists(IO.Directory.GetCurrentDirectory + "\modifier.xml") = True Then
            ' Removing the previous file first means a call that finds no groups, or fails before
            ' saving, leaves no file behind rather than the one from an earlier item.
            IO.File.Delete(IO.Directory.GetCurrentDirectory + "\modifier.xml")
        End If

        ' The root element is opened here and closed only just before parsing. Each path that
        ' saves must append "</Submodifiers>" first, or LoadXml throws.
        strXMl = "<Submodifiers>"
        vlngCmboItemsCntr = 4
        ' Holds the trimmed cbogrp of the current row. It is the group code behind the C lookup,
        ' the name lookup and every ...ItemId... and ...GroupId... entry.
        Dim strSTR95105 As String = ""
        ' Holds the modifier id for the current group: 0 when no lookup row was found, -1 when the
        ' found row has an empty id, otherwise the id converted to Long. Each path resets it to 0
        ' before its lookup.
        Dim vlngCmboItemsID95105 As Long = 0
        ' Holds sdeqty for the current row. Only the OLE DB branch lets it reach the minimum,
        ' maximum and free counts.
        Dim Qty As Long = 0
        vlngCmboItemsCntr = 5
        vlngCmboItemsCntr = 6

        ' Tells, after the cached pass, whether that pass saved the file or the external load has
        ' to run.
        Dim vblnFoundY As Boolean = False
        Dim i34y As Integer = 0
        Try
            ' A value of 1 reads groups from the cached dtRtCbsd95104ComboSideDef_DT table and
            ' calls stored procedures over ODBC. Any other value queries the tables directly
            ' through OLE DB on gStrConnectionStringDB1.
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                ' Becomes True once any cached row has a non-empty cbosq. Its only use is to skip
                ' the external count call.
                Dim vblnFound95104 As Boolean = False
                Dim rowssd95104() As DataRow
                Dim j95104 As Integer = 0
                ' Counts the cached rows with a non-empty cbosq. Example: three such rows give 3,
                ' which becomes vlngCmboItemsCnt and later makes the menu numbers step by 2.
                Dim vlngCmboItemsCnt75104 As Integer = 0
                vlngCmboItemsCntr = 3

                Try
                    ' Only the exact value 1 selects the company filter. 0, 2 or any other value
                    ' takes the single-company filter.
                    If pTypeMultiCpny = 1 Then
                        ' The company filter is added only for multi-company use. DataTable.Select
                        ' returns an empty array rather than Nothing when nothing matches, so the
                        ' Nothing checks below always pass and an empty result just skips the
                        ' loops.
                        rowssd95104 = dtRtCbsd95104ComboSideDef_DT.Select("cbosq = '" & dmostrcboseq.Trim & "' and CpnyID = " & pCpnyID)
                    Else
                        ' Without the company filter, every cached row carrying this cbosq is
                        ' counted, whichever company it belongs to.
                        rowssd95104 = dtRtCbsd95104ComboSideDef_DT.Select("cbosq = '" & dmostrcboseq.Trim & "'")
                    End If
                    vlngCmboItemsCntr = 4

                    If Not rowssd95104 Is Nothing Then
                        'count items
                        Try
                            ' Only rows whose cbosq is not empty are counted and mark the combo as
                            ' found.
                            For j95104 = 0 To rowssd95104.Length - 1
                                vlngCmboItemsCntr = 7
                                ' DBNull prints as an empty string, so a null cbosq is treated
                                ' like an empty one and is not counted.
                                If Not String.IsNullOrEmpty(rowssd95104(j95104).Item("cbosq").ToString) Then
                                    vlngCmboItemsCntr = 8
                                    vlngCmboItemsCnt75104 = vlngCmboItemsCnt75104 + 1
                                    vblnFound95104 = True
                                End If
                            Next
                        Catch ex As Exception
                            ' The message reports the error, but the count reached so far is still
                            ' used below. Example: two rows counted before a failure on the third
                            ' leave a count of 2.
                            MsgBox("Error #605218, " + Err.Description + ". Please contact your system manager. " & vlngCmboItemsCntr)
                        End Try
                        ' An empty result still leaves a count of 1, unless the external count
                        ' below replaces it.
                        If vlngCmboItemsCnt75104 > 0 Then
                            ' A count of 1 still lets the menu numbers step by 1 per group,
                            ' because the extra step needs a count above 1.
                            vlngCmboItemsCnt = vlngCmboItemsCnt75104
                        Else
                            vlngCmboItemsCnt = 1
                        End If
                    End If
                Catch ex As Exception
                    ' If the Select throws, vlngCmboItemsCnt keeps its starting 0 rather than the
                    ' fallback 1, unless the external count below sets it.
                    MsgBox("Error #515238, " + Err.Description + ". Please contact your system manager. " & vlngCmboItemsCntr)
                End Try

                ' The external count is fetched only to set vlngCmboItemsCnt. vblnFound95104 is
                ' also False when the Select above threw, so an error there leads to this query
                ' too.
                If vblnFound95104 = False Then 'if not records found in 95104 then check 103 (External DB)
                    ' Chosen by the same pTypeMultiCpny = 1 test as the cached filter, so the
                    ' external count covers the same company scope.
                    If pTypeMultiCpny = 1 Then
                        ' ODBC call syntax binds parameters by position. The company id, when
                        ' present, must be added after @cbosq to match the procedure's second
                        ' argument.
                        strSTR75106srcExtSqlCpny = "{call spGetCntSQLSpdtRtCbsd95104srcExtCpny (?,?)}"
                    Else
                        ' The single-company variant takes only the combo sequence as its one
                        ' positional parameter.
                        strSTR75106srcExtSqlCpny = "{call spGetCntSQLSpdtRtCbsd95104srcExt (?)}"
                    End If
                    ' The command is built before the connection is opened. A failure while adding
                    ' parameters is only reported, and the Open and ExecuteReader below still run
                    ' with the parameters added so far.
                    Dim dcomm103 As New OdbcCommand(strSTR75106srcExtSqlCpny, sqlConncnConOBLAVOExcbo)
                    dcomm103.CommandType = CommandType.StoredProcedure
                    Try
                        ' The trimmed sequence is sent, the same text that filtered the cached
                        ' table above.
                        dcomm103.Parameters.Add("@cbosq", OdbcType.NVarChar, 20).Value = dmostrcboseq.Trim
                        If pTypeMultiCpny = 1 Then
                            ' Added second, to match the second marker of the Cpny call text.
                            dcomm103.Parameters.Add("@CpnyID", OdbcType.Int).Value = pCpnyID
                        End If

                    Catch ex As Exception
                        MsgBox("Error #478669 " + Err.Description + ". Please contact your system manager." & vlngCmboItemsCntr)
                    End Try
                    Try
                        ' Opened only for this count and closed again right after it, whether the
                        ' call succeeds or fails.
                        sqlConncnConOBLAVOExcbo.Open()
                        dataRead4 = dcomm103.ExecuteReader
                        ' An empty result leaves vlngCmboItemsCnt as the cached pass left it.
                        ' Example: no cached rows gave 1, and an empty external result keeps 1.
                        If dataRead4.HasRows Then
                            ' The count is reset only when rows come back. The last row read
                            ' decides the value, and a null first column gives 1.
                            vlngCmboItemsCnt = 0
                            While dataRead4.Read
                                If Not String.IsNullOrEmpty(dataRead4.Item(0).ToString) Then
                                    ' The text is converted to Long implicitly. Non-numeric text
                                    ' throws, and the Catch below closes the connection without a
                                    ' message, leaving vlngCmboItemsCnt at its previous value.
                                    vlngCmboItemsCnt = dataRead4.Item(0).ToString.Trim
                                Else
                                    ' A null count becomes 1, the same fallback the cached path
                                    ' uses.
                                    vlngCmboItemsCnt = 1
                                End If
                            End While
                        End If
                        ' Closing the connection also ends dataRead4. The variable is not read
                        ' again until the external load assigns a new reader to it.
                        sqlConncnConOBLAVOExcbo.Close()
                    Catch ex As Exception
                        ' A failing count query is silent. The count keeps the value set from the
                        ' cached rows.
                        sqlConncnConOBLAVOExcbo.Close()
                    End Try
                    vlngCmboItemsCntr = 7
                End If

                ' The same cached rows are selected again, this time sorted, and walked in full.
                vblnFoundY = False
                ' The For below sets the loop variable itself, so this reset does not change where
                ' the loop starts.
                i34y = 0
                vlngCmboItemsCntr = 3
                Try
                    ' Same filter as the count above, now with the sdeqty sort added.
                    If pTypeMultiCpny = 1 Then
                        ' Sorting by sdeqty ascending decides the order of the buttons and which
                        ' group receives the lowest menu number.
                        rowssd95104 = dtRtCbsd95104ComboSideDef_DT.Select("cbosq = '" & dmostrcboseq.Trim & "' and CpnyID = " & pCpnyID, "sdeqty")
                    Else
                        ' Single-company form of the same sorted Select; ties in sdeqty keep
                        ' whatever order the DataTable gives them.
                        rowssd95104 = dtRtCbsd95104ComboSideDef_DT.Select("cbosq = '" & dmostrcboseq.Trim & "'", "sdeqty")
                    End If
                    vlngCmboItemsCntr = 4
                    If Not rowssd95104 Is Nothing Then
                        Try
                            ' Rows are visited in sdeqty order. Button order, menu numbers and the
                            ' order of XML entries all follow this loop.
                            For i34y = 0 To rowssd95104.Length - 1
                                vlngCmboItemsCntr = 7
                                ' A row with an empty cbosq is skipped entirely: no arrays, no
                                ' button, and it does not count toward vblnFoundY.
                                If Not String.IsNullOrEmpty(rowssd95104(i34y).Item("cbosq").ToString) Then
                                    vlngCmboItemsCntr = 8

                                    ' An empty group gives "", so the modifier lookups below
                                    ' search for "C" alone.
                                    If Not String.IsNullOrEmpty(rowssd95104(i34y).Item("cbogrp").ToString) Then
                                        ' The trimmed code is what every later lookup, array entry
                                        ' and XML field uses for this group.
                                        strSTR95105 = rowssd95104(i34y).Item("cbogrp").ToString.Trim
                                    Else
                                        strSTR95105 = ""
                                    End If
                                    vlngCmboItemsCntr = 12

                                    ' A null sdeqty prints as "" and becomes 1. A non-numeric
                                    ' value throws, and the loop's Catch ends processing of the
                                    ' remaining rows.
                                    If Not String.IsNullOrEmpty(rowssd95104(i34y).Item("sdeqty").ToString) Then
                                        ' CType rounds a fractional value to the nearest whole
                                        ' number, with halves going to the even number. In this
                                        ' branch Qty does not reach any limit anyway.
                                        Qty = CType(rowssd95104(i34y).Item("sdeqty"), Long)
                                    Else
                                        Qty = 1
                                    End If
                                    ' vblnFoundX102 ends True only when a cached modifier row with
                                    ' a non-empty mdid matched. Otherwise the ODBC fallback below
                                    ' runs for this group.
                                    Dim vblnFoundX102 As Boolean = False
                                    Dim i34x102 As Integer = 0
                                    Dim rowssd102() As DataRow
                                    vlngCmboItemsCntr = 113
                                    ' Reset per group, so an id found for the previous group is
                                    ' never reused for this one.
                                    vlngCmboItemsID95105 = 0
                                    ' The lookup text is C plus the trimmed code. The fallback's
                                    ' @mdid, the update's mdid and the mdid element use the same
                                    ' text. Example: group 12 is looked up as C12.
                                    Try
                                        ' The group is looked up as "C" plus the group code. Only
                                        ' the first matching row with a non-empty mdid is used.
                                        rowssd102 = dtRtModL75106ModifierList_DT.Select("mdid = 'C" & strSTR95105.Trim & "'", "mdid ")
                                        vlngCmboItemsCntr = 114
                                        If Not rowssd102 Is Nothing Then
                                            Try
                                                For i34x102 = 0 To rowssd102.Length - 1
                                                    vlngCmboItemsCntr = 117
                                                    If Not String.IsNullOrEmpty(rowssd102(i34x102).Item("mdid").ToString) Then
                                                        vlngCmboItemsCntr = 118

                                                        ' The id is converted to Long implicitly.
                                                        ' Non-numeric text throws into the Catch below
                                                        ' before vblnFoundX102 is set, so the id stays 0 and
                                                        ' the fallback lookup still runs.
                                                        If Not String.IsNullOrEmpty(rowssd102(i34x102).Item("id").ToString) Then
                                                            ' An empty id becomes -1. When no cached row
                                                            ' matches, this line is never reached, so
                                                            ' vlngCmboItemsID95105 stays 0 unless the external
                                                            ' lookup below sets it.
                                                            vlngCmboItemsID95105 = rowssd102(i34x102).Item("id")
                                                        Else
                                                            vlngCmboItemsID95105 = -1
                                                        End If

                                                        vblnFoundX102 = True
                                                    End If
                                                    ' Stops at the first matching row; further rows with
                                                    ' the same mdid are ignored.
                                                    If vblnFoundX102 = True Then
                                                        Exit For
                                                    End If
                                                Next i34x102
                                            Catch ex As Exception
                                                MsgBox("Error #615218, " + Err.Description + ". Please contact your system manager. " & vlngCmboItemsCntr)
                                            End Try
                                        End If
                                    Catch ex As Exception
                                        ' A failing Select lands here with vblnFoundX102 still
                                        ' False, so the fallback below is tried for the group.
                                        MsgBox("Error #515239, " + Err.Description + ". Please contact your system manager. " & vlngCmboItemsCntr)
                                    End Try

                                    ' The external lookup runs only when the cached modifier list
                                    ' has no row for this group.
                                    If vblnFoundX102 = False Then
                                        If pTypeMultiCpny = 1 Then
                                            strSTR75106srcExtSql = "{call spGetSQLSpdtRtModL75106srcExt2Cpny (?,?)}"
                                        Else
                                            strSTR75106srcExtSql = "{call spGetSQLSpdtRtModL75106srcExt2 (?)}"
                                        End If
                                        ' Uses sqlConncnConEvviTixCboSd, a different connection
                                        ' from the count call. It is opened and closed once for
                                        ' each group that the cached list lacks.
                                        Dim dcomm102 As New OdbcCommand(strSTR75106srcExtSql, sqlConncnConEvviTixCboSd)
                                        dcomm102.CommandType = CommandType.StoredProcedure
                                        vlngCmboItemsCntr = 15
                                        Try
                                            ' Same C-prefixed text as the cached lookup, sent as
                                            ' NVarChar with size 20.
                                            dcomm102.Parameters.Add("@mdid", OdbcType.NVarChar, 20).Value = "C" & strSTR95105.Trim
                                            If pTypeMultiCpny = 1 Then
                                                dcomm102.Parameters.Add("@CpnyID", OdbcType.Int).Value = pCpnyID
                                            End If
                                        Catch ex As Exception
                                            MsgBox("Error #478674 " + Err.Description + ". Please contact your system manager." & vlngCmboItemsCntr)
                                        End Try
                                        vlngCmboItemsCntr = 16
                                        Try

                                            ' Opened per lookup and closed right after it, so the
                                            ' next group can open it again.
                                            sqlConncnConEvviTixCboSd.Open()
                                            dreadCmboItemsCnt3 = dcomm102.ExecuteReader
                                            vlngCmboItemsCntr = 17
                                            ' With no rows, the id stays at 0 from the reset
                                            ' above.
                                            If dreadCmboItemsCnt3.HasRows Then
                                                vlngCmboItemsCntr = 18
                                                ' Here the last returned row wins, whereas the
                                                ' cached lookup above keeps the first.
                                                While dreadCmboItemsCnt3.Read
                                                    vlngCmboItemsCntr = 19
                                                    If Not String.IsNullOrEmpty(dreadCmboItemsCnt3.Item("id").ToString) Then
                                                        vlngCmboItemsID95105 = dreadCmboItemsCnt3.Item("id")
                                                    Else
                                                        vlngCmboItemsID95105 = -1
                                                    End If
                                                End While
                                            End If
                                            sqlConncnConEvviTixCboSd.Close()
                                        Catch ex As Exception
                                            sqlConncnConEvviTixCboSd.Close()
                                            ' After a failure the id keeps the value it had at
                                            ' that moment, which is 0 if no row was read, and the
                                            ' group is still processed.
                                            MsgBox("Error #478675 " + Err.Description + ". Please contact your system manager." & vlngCmboItemsCntr)
                                        End Try
                                    End If
                                    vlngCmboItemsCntr = 23

                                    ' This description becomes the button text and <moddsc>. An
                                    ' empty description means no button and no XML entry, although
                                    ' the requirement arrays below are still appended for the
                                    ' group.
                                    Dim vstrGrpDesc102 As String = FindCmboGroupNameInfo(strSTR95105.Trim)
                                    vlngCmboItemsCntr = 24
                                    vlngCmboItemsCntr = 25
                                    ' intPosFound is reset for each row, so it never reaches past
                                    ' 1.
                                    intPosFound = 0

                                    ' Set for every processed row, whether or not a button is
                                    ' added.
                                    vboolModifiersItemDisplayed = True
                                    ' After the reset above this always leaves 1, which the
                                    ' menu-number test later compares with the count.
                                    intPosFound = intPosFound + 1
                                    vstralCmboItemsModsAllow = strSTR95105.Trim
                                    ' Both variables take the same trimmed code. The second one is
                                    ' used only for the mdid text in the XML.
                                    vstrModIdDsc2 = strSTR95105.Trim
                                    ' Qty is forced to at least 1 but is not used for the limits
                                    ' in this branch. Minimum and maximum are fixed at 1 and free
                                    ' at 0 below.
                                    If Qty = 0 Then
                                        Qty = 1
                                    End If
                                    ' vstrstring is trimmed here, so the .Trim calls on it further
                                    ' down return the same text.
                                    vstrstring = vstrGrpDesc102.Trim
                                    vlngCmboItemsCntr = 26

                                    ' Every array append is gated on dmoAddRequirement. When it is
                                    ' False, nothing is recorded, but vlngModifiersMinumum,
                                    ' vlngModifiersMaximum and vlngModifiersFree are still set for
                                    ' this group, and the XML entry carries them.
                                    ' The minimum is fixed at 1 in this branch.
                                    vlngModifiersMinumum = 1
                                    ' When dmoAddRequirement is False this block is skipped, and
                                    ' the form's arrays keep what earlier calls stored. Only
                                    ' buttons, XML and the three limit fields change then.
                                    If dmoAddRequirement = True Then
                                        ' Cleared before every probe. A True left from an earlier
                                        ' probe would skip the increment after a successful
                                        ' UBound, and the write would overwrite the previous
                                        ' group's slot.
                                        vblnFirstTime = False
                                        vlngCmboItemsCntr = 27
                                        Try
                                            ' Append pattern used for every requirement array
                                            ' below. UBound gives the current upper bound. When it
                                            ' throws because the array has no storage yet,
                                            ' vblnFirstTime is set and the position is chosen in
                                            ' the Catch. Otherwise the bound is raised by one.
                                            ' Example: first group, no array yet, so position 1.
                                            ' ReDim gives slots 0 and 1 and the value goes into
                                            ' slot 0. Second group: UBound is 1, so position 2,
                                            ' the array grows to slots 0 to 2 and the value goes
                                            ' into slot 1. After n groups UBound is n and the last
                                            ' slot always holds the type's default.
                                            vlngposition = UBound(vlngModifiersMinumumItem)
                                        Catch exArr As Exception
                                            vblnFirstTime = True
                                            ' Error 9 is the subscript-out-of-range code, and then
                                            ' the array is treated as empty and starts at position
                                            ' 1. Any other error reuses the position left in
                                            ' vlngposition by the previous array and adds one, so
                                            ' the result depends on which array was sized just
                                            ' before.
                                            If (Err.Number = 9) Then
                                                vlngposition = 1
                                            Else
                                                vlngposition = vlngposition + 1
                                            End If
                                        End Try
                                        vlngCmboItemsCntr = 28
                                        ' After a successful probe the position becomes the old
                                        ' upper bound plus one. Example: UBound 3 after three
                                        ' groups gives 4, and the new value lands in slot 3.
                                        If vblnFirstTime = False Then
                                            vlngposition = vlngposition + 1
                                        End If
                                        vlngCmboItemsCntr = 29
                                        ' ReDim Preserve keeps the existing entries. Only the slot
                                        ' at position - 1 is written, so entries from earlier
                                        ' groups and earlier calls stay in place.
                                        ReDim Preserve vlngModifiersMinumumItem(vlngposition)
                                        ' The value goes into slot position - 1; slot position is
                                        ' left at its default.
                                        vlngModifiersMinumumItem(vlngposition - 1) = 1
                                        vlngCmboItemsCntr = 30

                                        ' Cleared again because this probe is separate from the
                                        ' one above; each array gets its own probe and its own
                                        ' first-time decision.
                                        vblnFirstTime = False
                                        ' Precondition for every probe: the array is Nothing or
                                        ' was last sized by this pattern. An array with zero
                                        ' elements returns UBound -1, the position becomes 0, and
                                        ' the write to slot -1 throws into the row loop's Catch.
                                        Try
                                            ' Each ...Min array is measured on its own. One index
                                            ' describes one group across all of them only while
                                            ' they all have the same length, so every append in
                                            ' this block has to run for every group in the same
                                            ' order.
                                            vlngposition = UBound(vlngModifiersRequiredItemIdMin)
                                        Catch exArr As Exception
                                            vblnFirstTime = True
                                            If (Err.Number = 9) Then
                                                vlngposition = 1
                                            Else
                                                vlngposition = vlngposition + 1
                                            End If
                                        End Try
                                        If vblnFirstTime = False Then
                                            vlngposition = vlngposition + 1
                                        End If
                                        vlngCmboItemsCntr = 31

                                        ' ReDim Preserve allocates a new array and copies the old
                                        ' entries into it, so growing by one slot per group copies
                                        ' every earlier entry each time.
                                        ReDim Preserve vlngModifiersRequiredItemIdMin(vlngposition)
                                        ' Holds the trimmed group code.
                                        ' vlngModifiersRequiredGroupIdMin receives the same text
                                        ' below, so the two hold identical values for each group.
                                        vlngModifiersRequiredItemIdMin(vlngposition - 1) = strSTR95105.Trim
                                        vlngCmboItemsCntr = 32

                                        ' Example across calls: a first call with two groups
                                        ' leaves UBound 2 here. The first group of a second call
                                        ' probes 2, moves to 3 and writes slot 2, right after the
                                        ' earlier entries.
                                        vblnFirstTime = False
                                        Try
                                            vlngposition = UBound(vstrModifiersRequiredRndDocMin)
                                        Catch exArr As Exception
                                            vblnFirstTime = True
                                            If (Err.Number = 9) Then
                                                vlngposition = 1
                                            Else
                                                vlngposition = vlngposition + 1
                                            End If
                                        End Try
                                        If vblnFirstTime = False Then
                                            vlngposition = vlngposition + 1
                                        End If
                                        vlngCmboItemsCntr = 33
                                        ReDim Preserve vstrModifiersRequiredRndDocMin(vlngposition)
                                        ' Every group of one call receives the same trimmed
                                        ' dmoRndDoc.
                                        vstrModifiersRequiredRndDocMin(vlngposition - 1) = dmoRndDoc.Trim
                                        vlngCmboItemsCntr = 34

                                        ' On a non-9 error the position builds on the previous
                                        ' array's position. Example: if the append above used
                                        ' position 4, this one takes 5 and writes slot 4.
                                        vblnFirstTime = False
                                        Try
                                            vlngposition = UBound(vlngModifiersRequiredModNameMin)
                                        Catch exArr As Exception
                                            vblnFirstTime = True
                                            If (Err.Number = 9) Then
                                                vlngposition = 1
                                            Else
                                                vlngposition = vlngposition + 1
                                            End If
                                        End Try
                                        If vblnFirstTime = False Then
                                            vlngposition = vlngposition + 1
                                        End If
                                        vlngCmboItemsCntr = 35
                                        ReDim Preserve vlngModifiersRequiredModNameMin(vlngposition)
                                        ' Stored even when empty, so an unnamed group has a blank
                                        ' name entry beside its other entries.
                                        vlngModifiersRequiredModNameMin(vlngposition - 1) = vstrstring
                                        vlngCmboItemsCntr = 36

                                        ' The slot at the upper bound never holds data from this
                                        ' method: each value goes one below it, so that top slot
                                        ' always keeps the element type's default.
                                        vblnFirstTime = False
                                        Try
                                            vlngposition = UBound(vlngModifiersRequiredGroupIdMin)
                                        Catch exArr As Exception
                                            vblnFirstTime = True
                                            If (Err.Number = 9) Then
                                                vlngposition = 1
                                            Else
                                                vlngposition = vlngposition + 1
                                            End If
                                        End Try
                                        If vblnFirstTime = False Then
                                            vlngposition = vlngposition + 1
                                        End If
                                        vlngCmboItemsCntr = 37
                                        ReDim Preserve vlngModifiersRequiredGroupIdMin(vlngposition)
                                        ' Same trimmed code as the ...ItemIdMin entry written a
                                        ' few steps earlier for this group.
                                        vlngModifiersRequiredGroupIdMin(vlngposition - 1) = vstralCmboItemsModsAllow.Trim
                                        vlngCmboItemsCntr = 38

                                        ' In a normal run this array gains exactly one slot per
                                        ' group, like the arrays above.
                                        vblnFirstTime = False
                                        Try
                                            vlngposition = UBound(vlngModifiersRowCountItemSelMin)
                                        Catch exArr As Exception
                                            vblnFirstTime = True
                                            If (Err.Number = 9) Then
                                                vlngposition = 1
                                            Else
                                                vlngposition = vlngposition + 1
                                            End If
                                        End Try
                                        If vblnFirstTime = False Then
                                            vlngposition = vlngposition + 1
                                        End If
                                        vlngCmboItemsCntr = 39
                                        ReDim Preserve vlngModifiersRowCountItemSelMin(vlngposition)
                                        ' Example: a call with dmoRecNo 5 and two groups appends 5
                                        ' twice, in consecutive slots.
                                        vlngModifiersRowCountItemSelMin(vlngposition - 1) = dmoRecNo
                                        vlngCmboItemsCntr = 40

                                        ' This probe also fixes the position that the completed
                                        ' array below reuses, so the two are sized in one step.
                                        vblnFirstTime = False
                                        Try
                                            vlngposition = UBound(vboolModifierRequiredAddedMin)
                                        Catch exArr As Exception
                                            vblnFirstTime = True
                                            If (Err.Number = 9) Then
                                                vlngposition = 1
                                            Else
                                                vlngposition = vlngposition + 1
                                            End If
                                        End Try
                                        If vblnFirstTime = False Then
                                            vlngposition = vlngposition + 1
                                        End If
                                        vlngCmboItemsCntr = 41
                                        ReDim Preserve vboolModifierRequiredAddedMin(vlngposition)
                                        ' Starts False for each new group; nothing in this method
                                        ' sets it True.
                                        vboolModifierRequiredAddedMin(vlngposition - 1) = False

                                        ' vlngModifierRequiredCompletedMin is not measured itself.
                                        ' It is resized to the position just worked out for
                                        ' vboolModifierRequiredAddedMin, so its length always
                                        ' follows that array's length.
                                        ReDim Preserve vlngModifierRequiredCompletedMin(vlngposition)
                                        vlngModifierRequiredCompletedMin(vlngposition - 1) = 0

                                        vlngCmboItemsCntr = 42
                                        ' Only this array's own bound decides the position here;
                                        ' the arrays above do not affect it except through the
                                        ' error path.
                                        vblnFirstTime = False
                                        Try
                                            vlngposition = UBound(vboolModifierRequiredDisplayedMin)
                                        Catch exArr As Exception
                                            vblnFirstTime = True
                                            If (Err.Number = 9) Then
                                                vlngposition = 1
                                            Else
                                                vlngposition = vlngposition + 1
                                            End If
                                        End Try
                                        If vblnFirstTime = False Then
                                            vlngposition = vlngposition + 1
                                        End If
                                        vlngCmboItemsCntr = 43
                                        ReDim Preserve vboolModifierRequiredDisplayedMin(vlngposition)
                                        ' Starts False for each new group, like the added flag
                                        ' above.
                                        vboolModifierRequiredDisplayedMin(vlngposition - 1) = False
                                        vlngCmboItemsCntr = 44

                                        ' One more independent probe; the order of these blocks is
                                        ' the same in all three paths.
                                        vblnFirstTime = False
                                        Try
                                            vlngposition = UBound(vboolModifierRequiredDeletedMin)
                                        Catch exArr As Exception
                                            vblnFirstTime = True
                                            If (Err.Number = 9) Then
                                                vlngposition = 1
                                            Else
                                                vlngposition = vlngposition + 1
                                            End If
                                        End Try
                                        If vblnFirstTime = False Then
                                            vlngposition = vlngposition + 1
                                        End If
                                        vlngCmboItemsCntr = 45
                                        ReDim Preserve vboolModifierRequiredDeletedMin(vlngposition)
                                        ' Starts False for each new group.
                                        vboolModifierRequiredDeletedMin(vlngposition - 1) = False
                                        vlngCmboItemsCntr = 46
                                        vblnFirstTime = False

                                        ' Last append of the minimum side. After it, every ...Min
                                        ' array has gained one entry for this group in a normal
                                        ' run.
                                        Try
                                            vlngposition = UBound(vlngComboModTypeRequiredItemIdMin)
                                        Catch exArr As Exception
                                            vblnFirstTime = True
                                            If (Err.Number = 9) Then
                                                vlngposition = 1
                                            Else
                                                vlngposition = vlngposition + 1
                                            End If
                                        End Try
                                        If vblnFirstTime = False Then
                                            vlngposition = vlngposition + 1
                                        End If
                                        vlngCmboItemsCntr = 47
                                        ReDim Preserve vlngComboModTypeRequiredItemIdMin(vlngposition)
                                        ' The type marker is 1 in all three paths and on all three
                                        ' sides: Min, Max and Free.
                                        vlngComboModTypeRequiredItemIdMin(vlngposition - 1) = 1

                                    End If

                                    vlngCmboItemsCntr = 48
                                    ' The maximum is fixed at 1 in this branch.
                                    vlngModifiersMaximum = 1
                                    ' Second append block, for the maximum side, behind the same
                                    ' gate. In a normal run the Min, Max and Free arrays each grow
                                    ' by one entry for every group.
                                    If dmoAddRequirement = True Then
                                        vlngCmboItemsCntr = 49
                                        vblnFirstTime = False

                                        ' The same probe pattern, now on the maximum array, which
                                        ' also sets the size of its two companion arrays below.
                                        Try
                                            vlngposition = UBound(vlngModifiersMaximumItem)
                                        Catch exArr As Exception
                                            vblnFirstTime = True

                                            If (Err.Number = 9) Then
                                                vlngposition = 1
                                            Else
                                                vlngposition = vlngposition + 1
                                            End If
                                        End Try

                                        If vblnFirstTime = False Then
                                            vlngposition = vlngposition + 1
                                        End If
                                        vlngCmboItemsCntr = 50

                                        ReDim Preserve vlngModifiersMaximumItem(vlngposition)
                                        ' The maximum stored for the group is 1 here, matching the
                                        ' max element of its XML entry.
                                        vlngModifiersMaximumItem(vlngposition - 1) = 1
                                        vlngCmboItemsCntr = 51

                                        ' vlngModifiersMaximumItemAdded and
                                        ' vlngModifiersMaximumItemCompleted take the position
                                        ' worked out for vlngModifiersMaximumItem rather than
                                        ' their own bounds, so all three are kept the same length.
                                        ReDim Preserve vlngModifiersMaximumItemAdded(vlngposition)
                                        ' Starts at 0 for each new group.
                                        vlngModifiersMaximumItemAdded(vlngposition - 1) = 0

                                        ReDim Preserve vlngModifiersMaximumItemCompleted(vlngposition)
                                        ' Starts False for each new group.
                                        vlngModifiersMaximumItemCompleted(vlngposition - 1) = False

                                        vlngCmboItemsCntr = 52

                                        ' The ...Max identity arrays start here and repeat the
                                        ' code, RndDoc, name and RecNo already stored on the
                                        ' minimum side.
                                        vblnFirstTime = False
                                        Try
                                            vlngposition = UBound(vlngModifiersRequiredItemIdMax)
                                        Catch exArr As Exception
                                            vblnFirstTime = True

                                            If (Err.Number = 9) Then
                                                vlngposition = 1
                                            Else
                                                vlngposition = vlngposition + 1
                                            End If
                                        End Try

                                        If vblnFirstTime = False Then
                                            vlngposition = vlngposition + 1
                                        End If
                                        vlngCmboItemsCntr = 53

                                        ReDim Preserve vlngModifiersRequiredItemIdMax(vlngposition)
                                        ' Same trimmed code as the minimum side's ...ItemIdMin
                                        ' entry for this group.
                                        vlngModifiersRequiredItemIdMax(vlngposition - 1) = strSTR95105.Trim
                                        vlngCmboItemsCntr = 54
                                        vblnFirstTime = False

                                        Try
                                            ' Probed on its own, like
                                            ' vstrModifiersRequiredRndDocMin on the minimum side.
                                            vlngposition = UBound(vstrModifiersRequiredRndDocMax)
                                        Catch exArr As Exception
                                            vblnFirstTime = True

                                            If (Err.Number = 9) Then
                                                vlngposition = 1
                                            Else
                                                vlngposition = vlngposition + 1
                                            End If
                                        End Try

                                        If vblnFirstTime = False Then
                                            vlngposition = vlngposition + 1
                                        End If
                                        vlngCmboItemsCntr = 55

                                        ReDim Preserve vstrModifiersRequiredRndDocMax(vlngposition)
                                        ' Same trimmed dmoRndDoc as the minimum side.
                                        vstrModifiersRequiredRndDocMax(vlngposition - 1) = dmoRndDoc.Trim
                                        vlngCmboItemsCntr = 56

                                        vblnFirstTime = False
                                        Try
                                            ' Probe for the name array of the maximum side.
                                            vlngposition = UBound(vlngModifiersRequiredModNameMax)
                                        Catch exArr As Exception
                                            vblnFirstTime = True

                                            If (Err.Number = 9) Then
                                                vlngposition = 1
                                            Else
                                                vlngposition = vlngposition + 1
                                            End If
                                        End Try

                                        If vblnFirstTime = False Then
                                            vlngposition = vlngposition + 1
                                        End If
                                        vlngCmboItemsCntr = 57
                                        ReDim Preserve vlngModifiersRequiredModNameMax(vlngposition)
                                        ' vstrstring was trimmed where it was set, so this .Trim
                                        ' gives the same text.
                                        vlngModifiersRequiredModNameMax(vlngposition - 1) = vstrstring.Trim
                                        vlngCmboItemsCntr = 58
                                        vblnFirstTime = False

                                        Try
                                            ' Probe for the group-code array of the maximum side.
                                            vlngposition = UBound(vlngModifiersRequiredGroupIdMax)
                                        Catch exArr As Exception
                                            vblnFirstTime = True

                                            If (Err.Number = 9) Then
                                                vlngposition = 1
                                            Else
                                                vlngposition = vlngposition + 1
                                            End If
                                        End Try

                                        If vblnFirstTime = False Then
                                            vlngposition = vlngposition + 1
                                        End If
                                        vlngCmboItemsCntr = 59
                                        ReDim Preserve vlngModifiersRequiredGroupIdMax(vlngposition)
                                        ' Same code as vlngModifiersRequiredItemIdMax for this
                                        ' group.
                                        vlngModifiersRequiredGroupIdMax(vlngposition - 1) = vstralCmboItemsModsAllow.Trim
                                        vlngCmboItemsCntr = 60
                                        vblnFirstTime = False

                                        Try
                                            ' Each of the flag arrays below gets its own probe, as
                                            ' on the minimum side.
                                            vlngposition = UBound(vboolModifierRequiredDisplayedMax)
                                        Catch exArr As Exception
                                            vblnFirstTime = True

                                            If (Err.Number = 9) Then
                                                vlngposition = 1
                                            Else
                                                vlngposition = vlngposition + 1
                                            End If
                                        End Try

                                        If vblnFirstTime = False Then
                                            vlngposition = vlngposition + 1
                                        End If
                                        vlngCmboItemsCntr = 61
                                        ReDim Preserve vboolModifierRequiredDisplayedMax(vlngposition)
                                        ' Starts False for each new group.
                                        vboolModifierRequiredDisplayedMax(vlngposition - 1) = False
                                        vlngCmboItemsCntr = 62
                                        vblnFirstTime = False

                                        Try
                                            ' Probe for the deleted flags of the maximum side.
                                            vlngposition = UBound(vboolModifierRequiredDeletedMax)
                                        Catch exArr As Exception
                                            vblnFirstTime = True

                                            If (Err.Number = 9) Then
                                                vlngposition = 1
                                            Else
                                                vlngposition = vlngposition + 1
                                            End If
                                        End Try

                                        If vblnFirstTime = False Then
                                            vlngposition = vlngposition + 1
                                        End If
                                        vlngCmboItemsCntr = 63
                                        ReDim Preserve vboolModifierRequiredDeletedMax(vlngposition)
                                        ' Starts False for each new group.
                                        vboolModifierRequiredDeletedMax(vlngposition - 1) = False
                                        vlngCmboItemsCntr = 64

                                        vblnFirstTime = False
                                        Try
                                            ' Probe for the RecNo array of the maximum side.
                                            vlngposition = UBound(vlngModifiersRowCountItemSelMax)
                                        Catch exArr As Exception
                                            vblnFirstTime = True

                                            If (Err.Number = 9) Then
                                                vlngposition = 1
                                            Else
                                                vlngposition = vlngposition + 1
                                            End If
                                        End Try

                                        If vblnFirstTime = False Then
                                            vlngposition = vlngposition + 1
                                        End If
                                        vlngCmboItemsCntr = 65
                                        ReDim Preserve vlngModifiersRowCountItemSelMax(vlngposition)
                                        ' The same dmoRecNo as the minimum side's entry for this
                                        ' group.
                                        vlngModifiersRowCountItemSelMax(vlngposition - 1) = dmoRecNo
                                        vlngCmboItemsCntr = 66
                                        vblnFirstTime = False

                                        Try
                                            ' Last probe of the maximum side.
                                            vlngposition = UBound(vlngComboModTypeRequiredItemIdMax)
                                        Catch exArr As Exception
                                            vblnFirstTime = True

                                            If (Err.Number = 9) Then
                                                vlngposition = 1
                                            Else
                                                vlngposition = vlngposition + 1
                                            End If
                                        End Try

                                        If vblnFirstTime = False Then
                                            vlngposition = vlngposition + 1
                                        End If
                                        vlngCmboItemsCntr = 67
                                        ReDim Preserve vlngComboModTypeRequiredItemIdMax(vlngposition)
                                        ' Type marker 1, as on the other sides.
                                        vlngComboModTypeRequiredItemIdMax(vlngposition - 1) = 1
                                    End If

                                    vlngCmboItemsCntr = 68
                                    ' No free choices in this branch.
                                    vlngModifiersFree = 0
                                    ' Third append block, for the free side. vlngModifiersFree is
                                    ' already 0 for the XML entry whether or not this block runs.
                                    If dmoAddRequirement = True Then
                                        vlngCmboItemsCntr = 69
                                        vblnFirstTime = False
                                        Try
                                            ' Probe for the free-count array, which also sizes
                                            ' vlngModifiersFreeItemAdded below.
                                            vlngposition = UBound(vlngModifiersFreeItem)
                                        Catch exArr As Exception
                                            vblnFirstTime = True

                                            If (Err.Number = 9) Then
                                                vlngposition = 1
                                            Else
                                                vlngposition = vlngposition + 1
                                            End If
                                        End Try

                                        If vblnFirstTime = False Then
                                            vlngposition = vlngposition + 1
                                        End If
                                        vlngCmboItemsCntr = 70

                                        ReDim Preserve vlngModifiersFreeItem(vlngposition)
                                        ' The free count stored for the group is 0 in this branch,
                                        ' matching the free element of its XML entry.
                                        vlngModifiersFreeItem(vlngposition - 1) = 0
                                        vlngCmboItemsCntr = 71

                                        ' vlngModifiersFreeItemAdded is resized with the position
                                        ' of vlngModifiersFreeItem, so the two stay the same
                                        ' length.
                                        ReDim Preserve vlngModifiersFreeItemAdded(vlngposition)
                                        vlngModifiersFreeItemAdded(vlngposition - 1) = 0

                                        vlngCmboItemsCntr = 72

                                        vblnFirstTime = False
                                        Try
                                            ' The free side repeats the identity arrays once more:
                                            ' code, RndDoc, name, group code and RecNo.
                                            vlngposition = UBound(vlngModifiersRequiredItemIdFree)
                                        Catch exArr As Exception
                                            vblnFirstTime = True

                                            If (Err.Number = 9) Then
                                                vlngposition = 1
                                            Else
                                                vlngposition = vlngposition + 1
                                            End If
                                        End Try

                                        If vblnFirstTime = False Then
                                            vlngposition = vlngposition + 1
                                        End If
                                        vlngCmboItemsCntr = 73

                                        ReDim Preserve vlngModifiersRequiredItemIdFree(vlngposition)
                                        ' Same trimmed code as on the Min and Max sides.
                                        vlngModifiersRequiredItemIdFree(vlngposition - 1) = strSTR95105.Trim
                                        vlngCmboItemsCntr = 74
                                        vblnFirstTime = False

                                        Try
                                            ' Probe for the RndDoc array of the free side.
                                            vlngposition = UBound(vstrModifiersRequiredRndDocFree)
                                        Catch exArr As Exception
                                            vblnFirstTime = True

                                            If (Err.Number = 9) Then
                                                vlngposition = 1
                                            Else
                                                vlngposition = vlngposition + 1
                                            End If
                                        End Try

                                        If vblnFirstTime = False Then
                                            vlngposition = vlngposition + 1
                                        End If
                                        vlngCmboItemsCntr = 75

                                        ReDim Preserve vstrModifiersRequiredRndDocFree(vlngposition)
                                        ' Same trimmed dmoRndDoc as the other two sides.
                                        vstrModifiersRequiredRndDocFree(vlngposition - 1) = dmoRndDoc.Trim
                                        vlngCmboItemsCntr = 76
                                        vblnFirstTime = False

                                        Try
                                            ' Probe for the name array of the free side.
                                            vlngposition = UBound(vlngModifiersRequiredModNameFree)
                                        Catch exArr As Exception
                                            vblnFirstTime = True

                                            If (Err.Number = 9) Then
                                                vlngposition = 1
                                            Else
                                                vlngposition = vlngposition + 1
                                            End If
                                        End Try

                                        If vblnFirstTime = False Then
                                            vlngposition = vlngposition + 1
                                        End If
                                        vlngCmboItemsCntr = 77

                                        ReDim Preserve vlngModifiersRequiredModNameFree(vlngposition)
                                        ' Same trimmed description as the Min and Max name
                                        ' entries, empty for an unnamed group.
                                        vlngModifiersRequiredModNameFree(vlngposition - 1) = vstrstring.Trim
                                        vlngCmboItemsCntr = 78
                                        vblnFirstTime = False
                                        Try
                                            ' Probe for the group-code array of the free side.
                                            vlngposition = UBound(vlngModifiersRequiredGroupIdFree)
                                        Catch exArr As Exception
                                            vblnFirstTime = True

                                            If (Err.Number = 9) Then
                                                vlngposition = 1
                                            Else
                                                vlngposition = vlngposition + 1
                                            End If
                                        End Try

                                        If vblnFirstTime = False Then
                                            vlngposition = vlngposition + 1
                                        End If
                                        vlngCmboItemsCntr = 79

                                        ReDim Preserve vlngModifiersRequiredGroupIdFree(vlngposition)
                                        ' Same code as vlngModifiersRequiredItemIdFree for this
                                        ' group.
                                        vlngModifiersRequiredGroupIdFree(vlngposition - 1) = vstralCmboItemsModsAllow.Trim
                                        vlngCmboItemsCntr = 80

                                        vblnFirstTime = False
                                        Try
                                            ' Probe for the RecNo array of the free side.
                                            vlngposition = UBound(vlngModifiersRowCountItemSelFree)
                                        Catch exArr As Exception
                                            vblnFirstTime = True

                                            If (Err.Number = 9) Then
                                                vlngposition = 1
                                            Else
                                                vlngposition = vlngposition + 1
                                            End If
                                        End Try

                                        If vblnFirstTime = False Then
                                            vlngposition = vlngposition + 1
                                        End If
                                        vlngCmboItemsCntr = 81

                                        ReDim Preserve vlngModifiersRowCountItemSelFree(vlngposition)
                                        ' Same dmoRecNo as on the other two sides.
                                        vlngModifiersRowCountItemSelFree(vlngposition - 1) = dmoRecNo
                                        vlngCmboItemsCntr = 82
                                        vblnFirstTime = False
                                        Try
                                            ' Last probe of the free side.
                                            vlngposition = UBound(vlngComboModTypeRequiredItemIdFree)
                                        Catch exArr As Exception
                                            vblnFirstTime = True

                                            If (Err.Number = 9) Then
                                                vlngposition = 1
                                            Else
                                                vlngposition = vlngposition + 1
                                            End If
                                        End Try

                                        If vblnFirstTime = False Then
                                            vlngposition = vlngposition + 1
                                        End If
                                        vlngCmboItemsCntr = 83

                                        ReDim Preserve vlngComboModTypeRequiredItemIdFree(vlngposition)
                                        ' Type marker 1, the same on every side and in every path.
                                        vlngComboModTypeRequiredItemIdFree(vlngposition - 1) = 1
                                    End If

                                    vlngCmboItemsCntr = 84

                                    '-------------------------------------------------------------------------
                                    If vstrstring.Trim <> "" Then

                                        vlngCmboItemsCntr = 85
                                        ' Buttons and XML entries are produced only for groups
                                        ' with a description. Unnamed groups still have their
                                        ' array entries.
                                        Dim butBarItem As New ToolStripButton
                                        ' The button shows the trimmed description; two groups
                                        ' with the same description give two buttons with the same
                                        ' text but different Tags.
                                        butBarItem.Text = vstrstring.Trim

                                        vlngCmboItemsCntr = 86
                                        butBarItem.TextAlign = ContentAlignment.BottomLeft
                                        ' The Tag holds the menu number before it is advanced. The
                                        ' same number appears in the XML element name, <grp> and
                                        ' <idmnu>.
                                        butBarItem.Tag = vlngCmboItemsMenuItemId
                                        vlngCmboItemsCntr = 87
                                        ' Buttons are appended. This method never removes existing
                                        ' toolbar buttons, so repeated calls add more.
                                        ctToolBarModifiers.Items.Add(butBarItem)
                                        ' Each button gets its own handler registration, tied to
                                        ' the button's lifetime.
                                        AddHandler butBarItem.Click, AddressOf ToolStripButtonBarModifiers_Click

                                        vlngCmboItemsCntr = 88
                                        vlngCmboItemsCntr = 92
                                        ' The element name carries the menu number, for example
                                        ' <Modifier2>...</Modifier2>. The description text is
                                        ' escaped before it is inserted.
                                        strXMl = strXMl & "<Modifier" & vlngCmboItemsMenuItemId.ToString.Trim & ">"
                                        ' id is the modifier id found for the group: a positive
                                        ' id, 0 when nothing matched, or -1 for an empty id. All
                                        ' of these print as plain digits, with a minus sign for
                                        ' -1.
                                        strXMl = strXMl & "<id>" & vlngCmboItemsID95105.ToString.Trim & "</id>"
                                        ' grp carries the menu number, not the group code; the
                                        ' code appears only inside mdid.
                                        strXMl = strXMl & "<grp>" & vlngCmboItemsMenuItemId.ToString.Trim & "</grp>"
                                        ' Escape turns characters such as <, > and & in the code
                                        ' into entity references, so LoadXml accepts any code
                                        ' text. The literal C stays outside the escaped part.
                                        strXMl = strXMl & "<mdid>C" & System.Security.SecurityElement.Escape(vstrModIdDsc2.Trim) & "</mdid>"
                                        ' idmnu and grp always hold the same value for one entry.
                                        strXMl = strXMl & "<idmnu>" & vlngCmboItemsMenuItemId.ToString.Trim & "</idmnu>"
                                        strXMl = strXMl & "<moddsc>" & System.Security.SecurityElement.Escape(vstrstring.Trim) & "</moddsc>"
                                        ' These three are class-level fields, set above for this
                                        ' group whether or not dmoAddRequirement is True.
                                        strXMl = strXMl & "<max>" & vlngModifiersMaximum.ToString.Trim & "</max>"
                                        strXMl = strXMl & "<min>" & vlngModifiersMinumum.ToString.Trim & "</min>"
                                        strXMl = strXMl & "<free>" & vlngModifiersFree.ToString.Trim & "</free>"
                                        ' The number does not change between the opening and
                                        ' closing lines, so the two tag names always match, which
                                        ' LoadXml requires.
                                        strXMl = strXMl & "</Modifier" & vlngCmboItemsMenuItemId.ToString.Trim & ">"
                                        vlngCmboItemsCntr = 93
                                        ' The menu number is advanced only after the button, the
                                        ' XML entry and any write-back have used the current
                                        ' value. All three therefore carry the same number for one
                                        ' group.
                                        vlngCmboItemsMenuItemId = vlngCmboItemsMenuItemId + 1
                                        ' intPosFound is reset to 0 and then set to 1 for every
                                        ' row, so at this point it is always 1. The extra step
                                        ' therefore happens whenever vlngCmboItemsCnt is above 1.
                                        ' Example: count 3 gives tags and element numbers 0, 2, 4.
                                        ' Count 1 or 0 gives 0, 1, 2.
                                        If intPosFound < vlngCmboItemsCnt Then
                                            ' Unnamed groups skip this whole block, so the number
                                            ' does not advance for them. Example with count 2,
                                            ' first row named and second unnamed: the named group
                                            ' gets 0 and the number stops at 2.
                                            vlngCmboItemsMenuItemId = vlngCmboItemsMenuItemId + 1
                                        End If

                                        vlngCmboItemsCntr = 94
                                    End If
                                    vlngCmboItemsCntr = 95

                                    ' Set only for rows with a non-empty cbosq. It decides both
                                    ' the file write above and whether the external load below
                                    ' runs.
                                    vblnFoundY = True
                                End If
                            Next i34y
                        Catch ex As Exception
                            ' An error in any row ends the loop. If an earlier row finished,
                            ' vblnFoundY is True and the file is saved with those entries only. If
                            ' the first row fails, vblnFoundY stays False and the external load
                            ' runs and adds its own buttons.
                            MsgBox("Error #625218, " + Err.Description + ". Please contact your system manager. " & vlngCmboItemsCntr)
                        End Try
                    End If

                    vlngCmboItemsCntr = 96

                    ' The file is written only if at least one cached row was processed. Otherwise
                    ' the external load below runs and writes the file itself.
                    If vblnFoundY = True Then
                        ' The closing tag is added once on this path. vblnFoundY True also skips
                        ' the external load, which would otherwise close the string a second time.
                        strXMl = strXMl + "</Submodifiers>"
                        ' A parse failure lands in the Catch below. The file deleted at the start
                        ' then stays absent.
                        xmlD.LoadXml(strXMl)
                        ' The path is built from the process's current directory at call time, not
                        ' from the application's folder.
                        xmlD.Save(IO.Directory.GetCurrentDirectory + "\modifier.xml")
                    End If

                Catch ex As Exception
                    ' Errors from the Select or from outside the row loop land here. Rows
                    ' processed before the error keep their buttons and array entries.
                    MsgBox("Error #515240, " + Err.Description + ". Please contact your system manager. " & vlngCmboItemsCntr)
                End Try

                ' The external load also runs when an error stopped the cached pass before any row
                ' was marked found.
                If vblnFoundY = False Then 'if not records found in 95104 then check 103 (External DB)

                    ' Reached when the cached table gave no row with a cbosq for this sequence, or
                    ' when the cached pass failed before finishing its first row.
                    If pTypeMultiCpny = 1 Then
                        ' Multi-company calls add pCpnyID as a second positional parameter.
                        strSTR75106srcExtSql = "{call spGetSQLSpdtRtCbsd95104srcExtCpny (?,?)}"
                    Else
                        ' The single-company load takes only the sequence.
                        strSTR75106srcExtSql = "{call spGetSQLSpdtRtCbsd95104srcExt (?)}"
                    End If

                    ' dataRead4 keeps sqlConncnConOBLAVOExcbo busy until the outer loop ends. The
                    ' per-group lookups and the menu-number update therefore run on
                    ' sqlConncnConEvviTixCboSd and sqlConncnConEvviTix4, never on this connection.
                    Dim dcomm103 As New OdbcCommand(strSTR75106srcExtSql, sqlConncnConOBLAVOExcbo)
                    dcomm103.CommandType = CommandType.StoredProcedure

                    vlngCmboItemsCntr = 8
                    Try
                        ' The same trimmed sequence as the count call. @cbosq is the first
                        ' positional parameter in both procedure variants.
                        dcomm103.Parameters.Add("@cbosq", OdbcType.NVarChar, 20).Value = dmostrcboseq.Trim

                        If pTypeMultiCpny = 1 Then
                            dcomm103.Parameters.Add("@CpnyID", OdbcType.Int).Value = pCpnyID
                        End If
                    Catch ex As Exception
                        ' A failure here is reported but does not stop the load; the reader below
                        ' is still opened.
                        MsgBox("Error #478670 " + Err.Description + ". Please contact your system manager." & vlngCmboItemsCntr)
                    End Try
                    Try

                        ' Opened once for the whole load. Every group below is processed while it
                        ' stays open.
                        sqlConncnConOBLAVOExcbo.Open()
                        ' The reader stays open on sqlConncnConOBLAVOExcbo until the loop below ends.
                        dataRead4 = dcomm103.ExecuteReader
                        vlngCmboItemsCntr = 9
                        If dataRead4.HasRows Then
                            vlngCmboItemsCntr = 10

                            ' Each row is one group in the procedure's order. Unlike the cached
                            ' pass, no sort is applied here and no row is skipped for an empty
                            ' cbosq.
                            While dataRead4.Read
                                vlngCmboItemsCntr = 11
                                ' Columns are read by name, so the procedure's result must include
                                ' cbogrp and sdeqty. A missing column throws and ends the load
                                ' through the Catch at the end.
                                If Not String.IsNullOrEmpty(dataRead4.Item("cbogrp").ToString) Then
                                    strSTR95105 = dataRead4.Item("cbogrp").ToString.Trim
                                Else
                                    strSTR95105 = ""
                                End If
                                vlngCmboItemsCntr = 12
                                ' A null sdeqty becomes 1; a non-numeric value throws and ends the
                                ' loop through the outer Catch.
                                If Not String.IsNullOrEmpty(dataRead4.Item("sdeqty").ToString) Then
                                    ' Converted as in the cached pass; only the null check guards
                                    ' it.
                                    Qty = CType(dataRead4.Item("sdeqty"), Long)
                                Else
                                    Qty = 1
                                End If

                                vlngCmboItemsCntr = 13
                                vlngCmboItemsCntr = 14

                                ' As does the fallback in the cached pass, this lookup passes the
                                ' company id when running multi-company.
                                If pTypeMultiCpny = 1 Then
                                    strSTR75106srcExtSql = "{call spGetSQLSpdtRtModL75106srcExt2Cpny (?,?)}"
                                Else
                                    strSTR75106srcExtSql = "{call spGetSQLSpdtRtModL75106srcExt2 (?)}"
                                End If

                                ' A separate connection is needed because the outer reader still
                                ' holds sqlConncnConOBLAVOExcbo open while this group is processed.
                                Dim dcomm102 As New OdbcCommand(strSTR75106srcExtSql, sqlConncnConEvviTixCboSd)
                                dcomm102.CommandType = CommandType.StoredProcedure
                                vlngCmboItemsCntr = 15
                                Try

                                    ' The lookup text is the same as in the cached fallback: C
                                    ' plus the trimmed group code, as NVarChar with size 20.
                                    dcomm102.Parameters.Add("@mdid", OdbcType.NVarChar, 20).Value = "C" & strSTR95105.Trim

                                    If pTypeMultiCpny = 1 Then
                                        dcomm102.Parameters.Add("@CpnyID", OdbcType.Int).Value = pCpnyID
                                    End If

                                Catch ex As Exception
                                    MsgBox("Error #478674 " + Err.Description + ". Please contact your system manager." & vlngCmboItemsCntr)
                                End Try
                                vlngCmboItemsCntr = 16
                                ' Reset per group so an id from the previous row cannot reach this
                                ' row's update and XML entry when this lookup finds nothing.
                                vlngCmboItemsID95105 = 0
                                Try
                                    ' Opened and closed around each lookup because the next group
                                    ' uses the same connection again. The outer reader on
                                    ' sqlConncnConOBLAVOExcbo is not touched.
                                    sqlConncnConEvviTixCboSd.Open()
                                    dreadCmboItemsCnt3 = dcomm102.ExecuteReader
                                    vlngCmboItemsCntr = 17
                                    If dreadCmboItemsCnt3.HasRows Then
                                        vlngCmboItemsCntr = 18

                                        While dreadCmboItemsCnt3.Read

                                            vlngCmboItemsCntr = 19
                                            If Not String.IsNullOrEmpty(dreadCmboItemsCnt3.Item("id").ToString) Then
                                                ' The last row returned wins. With no rows the id
                                                ' stays 0 and goes into the write-back and the XML.
                                                vlngCmboItemsID95105 = dreadCmboItemsCnt3.Item("id")
                                            Else
                                                vlngCmboItemsID95105 = -1
                                            End If
                                        End While
                                    End If
                                    sqlConncnConEvviTixCboSd.Close()
                                Catch ex As Exception
                                    sqlConncnConEvviTixCboSd.Close()
                                    ' A failed lookup still lets the group go on. Its button,
                                    ' update and entry use the id held when the error occurred.
                                    MsgBox("Error #478675 " + Err.Description + ". Please contact your system manager." & vlngCmboItemsCntr)
                                End Try

                                vlngCmboItemsCntr = 22

                                vlngCmboItemsCntr = 23
                                ' The name lookup gets the bare group code, without the C prefix
                                ' used for the modifier lookups.
                                Dim vstrGrpDesc102 As String = FindCmboGroupNameInfo(strSTR95105.Trim)
                                vlngCmboItemsCntr = 24
                                vlngCmboItemsCntr = 25
                                ' Reset and then raised to 1 as in the cached pass, so the value
                                ' is fixed before the menu-number test below.
                                intPosFound = 0

                                ' Set True for every row read here, named or not; this method
                                ' never sets it back to False.
                                vboolModifiersItemDisplayed = True
                                intPosFound = intPosFound + 1
                                ' Both variables take the trimmed code, as in the cached pass.
                                vstralCmboItemsModsAllow = strSTR95105.Trim
                                vstrModIdDsc2 = strSTR95105.Trim
                                ' Qty is read and forced to at least 1, but here too the limits
                                ' below are fixed: minimum 1, maximum 1, free 0.
                                If Qty = 0 Then
                                    Qty = 1
                                End If
                                ' Trimmed here, so the later .Trim calls on vstrstring give the
                                ' same text.
                                vstrstring = vstrGrpDesc102.Trim
                                vlngCmboItemsCntr = 26
                                ' The minimum is fixed at 1 here as well.
                                vlngModifiersMinumum = 1
                                ' Gate for the minimum side. The arrays receive exactly what the
                                ' cached pass would store for a group: fixed limits, the code,
                                ' dmoRndDoc, the name and dmoRecNo.
                                If dmoAddRequirement = True Then
                                    ' Cleared before the probe so a True left from the last block
                                    ' of the previous row cannot skip the increment.
                                    vblnFirstTime = False
                                    vlngCmboItemsCntr = 27
                                    Try
                                        ' Same append pattern as in the cached pass. Each array is
                                        ' measured on its own, and the value goes into slot
                                        ' position - 1.
                                        vlngposition = UBound(vlngModifiersMinumumItem)
                                    Catch exArr As Exception
                                        vblnFirstTime = True
                                        If (Err.Number = 9) Then
                                            vlngposition = 1
                                        Else
                                            vlngposition = vlngposition + 1
                                        End If
                                    End Try
                                    vlngCmboItemsCntr = 28
                                    ' A successful probe moves one past the old bound. Example:
                                    ' UBound 1 after one group gives 2, and the value lands in
                                    ' slot 1.
                                    If vblnFirstTime = False Then
                                        vlngposition = vlngposition + 1
                                    End If
                                    vlngCmboItemsCntr = 29
                                    ReDim Preserve vlngModifiersMinumumItem(vlngposition)
                                    ' The minimum stored is 1, as in the cached pass; Qty is not
                                    ' used.
                                    vlngModifiersMinumumItem(vlngposition - 1) = 1
                                    vlngCmboItemsCntr = 30

                                    vblnFirstTime = False
                                    ' Probe for the code array of the minimum side. Entries from
                                    ' earlier calls stay ahead of this one.
                                    Try
                                        vlngposition = UBound(vlngModifiersRequiredItemIdMin)
                                    Catch exArr As Exception
                                        vblnFirstTime = True
                                        If (Err.Number = 9) Then
                                            vlngposition = 1
                                        Else
                                            vlngposition = vlngposition + 1
                                        End If
                                    End Try
                                    If vblnFirstTime = False Then
                                        vlngposition = vlngposition + 1
                                    End If
                                    vlngCmboItemsCntr = 31

                                    ReDim Preserve vlngModifiersRequiredItemIdMin(vlngposition)
                                    ' Same trimmed code that the group-code array receives below.
                                    vlngModifiersRequiredItemIdMin(vlngposition - 1) = strSTR95105.Trim
                                    vlngCmboItemsCntr = 32

                                    vblnFirstTime = False
                                    ' Probe for the RndDoc array.
                                    Try
                                        vlngposition = UBound(vstrModifiersRequiredRndDocMin)
                                    Catch exArr As Exception
                                        vblnFirstTime = True
                                        If (Err.Number = 9) Then
                                            vlngposition = 1
                                        Else
                                            vlngposition = vlngposition + 1
                                        End If
                                    End Try
                                    If vblnFirstTime = False Then
                                        vlngposition = vlngposition + 1
                                    End If
                                    vlngCmboItemsCntr = 33
                                    ReDim Preserve vstrModifiersRequiredRndDocMin(vlngposition)
                                    ' Every group of this load receives the same trimmed
                                    ' dmoRndDoc.
                                    vstrModifiersRequiredRndDocMin(vlngposition - 1) = dmoRndDoc.Trim
                                    vlngCmboItemsCntr = 34

                                    vblnFirstTime = False
                                    ' Probe for the name array.
                                    Try
                                        vlngposition = UBound(vlngModifiersRequiredModNameMin)
                                    Catch exArr As Exception
                                        vblnFirstTime = True
                                        If (Err.Number = 9) Then
                                            vlngposition = 1
                                        Else
                                            vlngposition = vlngposition + 1
                                        End If
                                    End Try
                                    If vblnFirstTime = False Then
                                        vlngposition = vlngposition + 1
                                    End If
                                    vlngCmboItemsCntr = 35
                                    ReDim Preserve vlngModifiersRequiredModNameMin(vlngposition)
                                    ' Stored even when the description is empty.
                                    vlngModifiersRequiredModNameMin(vlngposition - 1) = vstrstring
                                    vlngCmboItemsCntr = 36

                                    vblnFirstTime = False
                                    ' Probe for the group-code array.
                                    Try
                                        vlngposition = UBound(vlngModifiersRequiredGroupIdMin)
                                    Catch exArr As Exception
                                        vblnFirstTime = True
                                        If (Err.Number = 9) Then
                                            vlngposition = 1
                                        Else
                                            vlngposition = vlngposition + 1
                                        End If
                                    End Try
                                    If vblnFirstTime = False Then
                                        vlngposition = vlngposition + 1
                                    End If
                                    vlngCmboItemsCntr = 37
                                    ReDim Preserve vlngModifiersRequiredGroupIdMin(vlngposition)
                                    ' Matches the ...ItemIdMin entry just written for this group.
                                    vlngModifiersRequiredGroupIdMin(vlngposition - 1) = vstralCmboItemsModsAllow.Trim
                                    vlngCmboItemsCntr = 38

                                    vblnFirstTime = False
                                    ' Probe for the RecNo array.
                                    Try
                                        vlngposition = UBound(vlngModifiersRowCountItemSelMin)
                                    Catch exArr As Exception
                                        vblnFirstTime = True
                                        If (Err.Number = 9) Then
                                            vlngposition = 1
                                        Else
                                            vlngposition = vlngposition + 1
                                        End If
                                    End Try
                                    If vblnFirstTime = False Then
                                        vlngposition = vlngposition + 1
                                    End If
                                    vlngCmboItemsCntr = 39
                                    ReDim Preserve vlngModifiersRowCountItemSelMin(vlngposition)
                                    ' The same dmoRecNo for every group of the call.
                                    vlngModifiersRowCountItemSelMin(vlngposition - 1) = dmoRecNo
                                    vlngCmboItemsCntr = 40

                                    vblnFirstTime = False
                                    ' This probe also sizes the completed array below.
                                    Try
                                        vlngposition = UBound(vboolModifierRequiredAddedMin)
                                    Catch exArr As Exception
                                        vblnFirstTime = True
                                        If (Err.Number = 9) Then
                                            vlngposition = 1
                                        Else
                                            vlngposition = vlngposition + 1
                                        End If
                                    End Try
                                    If vblnFirstTime = False Then
                                        vlngposition = vlngposition + 1
                                    End If
                                    vlngCmboItemsCntr = 41
                                    ReDim Preserve vboolModifierRequiredAddedMin(vlngposition)
                                    ' Starts False for each group.
                                    vboolModifierRequiredAddedMin(vlngposition - 1) = False

                                    ' Sized from the position just computed for
                                    ' vboolModifierRequiredAddedMin, so both stay the same length.
                                    ReDim Preserve vlngModifierRequiredCompletedMin(vlngposition)
                                    vlngModifierRequiredCompletedMin(vlngposition - 1) = 0

                                    vlngCmboItemsCntr = 42
                                    vblnFirstTime = False
                                    ' Probe for the displayed flags.
                                    Try
                                        vlngposition = UBound(vboolModifierRequiredDisplayedMin)
                                    Catch exArr As Exception
                                        vblnFirstTime = True
                                        If (Err.Number = 9) Then
                                            vlngposition = 1
                                        Else
                                            vlngposition = vlngposition + 1
                                        End If
                                    End Try
                                    If vblnFirstTime = False Then
                                        vlngposition = vlngposition + 1
                                    End If
                                    vlngCmboItemsCntr = 43
                                    ReDim Preserve vboolModifierRequiredDisplayedMin(vlngposition)
                                    ' Starts False for each group.
                                    vboolModifierRequiredDisplayedMin(vlngposition - 1) = False
                                    vlngCmboItemsCntr = 44

                                    vblnFirstTime = False
                                    ' Probe for the deleted flags.
                                    Try
                                        vlngposition = UBound(vboolModifierRequiredDeletedMin)
                                    Catch exArr As Exception
                                        vblnFirstTime = True
                                        If (Err.Number = 9) Then
                                            vlngposition = 1
                                        Else
                                            vlngposition = vlngposition + 1
                                        End If
                                    End Try
                                    If vblnFirstTime = False Then
                                        vlngposition = vlngposition + 1
                                    End If
                                    vlngCmboItemsCntr = 45
                                    ReDim Preserve vboolModifierRequiredDeletedMin(vlngposition)
                                    ' Starts False for each group.
                                    vboolModifierRequiredDeletedMin(vlngposition - 1) = False
                                    vlngCmboItemsCntr = 46
                                    vblnFirstTime = False

                                    ' Last probe of the minimum side.
                                    Try
                                        vlngposition = UBound(vlngComboModTypeRequiredItemIdMin)
                                    Catch exArr As Exception
                                        vblnFirstTime = True
                                        If (Err.Number = 9) Then
                                            vlngposition = 1
                                        Else
                                            vlngposition = vlngposition + 1
                                        End If
                                    End Try
                                    If vblnFirstTime = False Then
                                        vlngposition = vlngposition + 1
                                    End If
                                    vlngCmboItemsCntr = 47
                                    ReDim Preserve vlngComboModTypeRequiredItemIdMin(vlngposition)
                                    ' Type marker 1, as in the other paths.
                                    vlngComboModTypeRequiredItemIdMin(vlngposition - 1) = 1

                                End If

                                vlngCmboItemsCntr = 48
                                ' Fixed at 1 in this path too; the Qty read from sdeqty above does
                                ' not reach it.
                                vlngModifiersMaximum = 1
                                ' Gate for the maximum side, under the same dmoAddRequirement test
                                ' as the minimum side.
                                If dmoAddRequirement = True Then
                                    vlngCmboItemsCntr = 49
                                    vblnFirstTime = False

                                    ' Probe for the maximum array, whose position also sizes the
                                    ' two companion arrays below.
                                    Try
                                        vlngposition = UBound(vlngModifiersMaximumItem)
                                    Catch exArr As Exception
                                        vblnFirstTime = True

                                        If (Err.Number = 9) Then
                                            vlngposition = 1
                                        Else
                                            vlngposition = vlngposition + 1
                                        End If
                                    End Try

                                    If vblnFirstTime = False Then
                                        vlngposition = vlngposition + 1
                                    End If
                                    vlngCmboItemsCntr = 50

                                    ReDim Preserve vlngModifiersMaximumItem(vlngposition)
                                    ' The maximum stored is 1, matching max 1 in the XML entry.
                                    vlngModifiersMaximumItem(vlngposition - 1) = 1
                                    vlngCmboItemsCntr = 51

                                    ' Both companion arrays take vlngModifiersMaximumItem's
                                    ' position, so the three stay the same length.
                                    ReDim Preserve vlngModifiersMaximumItemAdded(vlngposition)
                                    ' Starts at 0 for each group.
                                    vlngModifiersMaximumItemAdded(vlngposition - 1) = 0

                                    ReDim Preserve vlngModifiersMaximumItemCompleted(vlngposition)
                                    ' Starts False for each group.
                                    vlngModifiersMaximumItemCompleted(vlngposition - 1) = False

                                    vlngCmboItemsCntr = 52

                                    vblnFirstTime = False
                                    ' Probe for the code array of the maximum side.
                                    Try
                                        vlngposition = UBound(vlngModifiersRequiredItemIdMax)
                                    Catch exArr As Exception
                                        vblnFirstTime = True

                                        If (Err.Number = 9) Then
                                            vlngposition = 1
                                        Else
                                            vlngposition = vlngposition + 1
                                        End If
                                    End Try

                                    If vblnFirstTime = False Then
                                        vlngposition = vlngposition + 1
                                    End If
                                    vlngCmboItemsCntr = 53

                                    ReDim Preserve vlngModifiersRequiredItemIdMax(vlngposition)
                                    ' Same trimmed code as the minimum side.
                                    vlngModifiersRequiredItemIdMax(vlngposition - 1) = strSTR95105.Trim
                                    vlngCmboItemsCntr = 54
                                    vblnFirstTime = False

                                    Try
                                        ' Probe for the RndDoc array of the maximum side.
                                        vlngposition = UBound(vstrModifiersRequiredRndDocMax)
                                    Catch exArr As Exception
                                        vblnFirstTime = True

                                        If (Err.Number = 9) Then
                                            vlngposition = 1
                                        Else
                                            vlngposition = vlngposition + 1
                                        End If
                                    End Try

                                    If vblnFirstTime = False Then
                                        vlngposition = vlngposition + 1
                                    End If
                                    vlngCmboItemsCntr = 55

                                    ReDim Preserve vstrModifiersRequiredRndDocMax(vlngposition)
                                    ' Same trimmed dmoRndDoc as the minimum side.
                                    vstrModifiersRequiredRndDocMax(vlngposition - 1) = dmoRndDoc.Trim
                                    vlngCmboItemsCntr = 56

                                    vblnFirstTime = False
                                    ' Probe for the name array of the maximum side.
                                    Try
                                        vlngposition = UBound(vlngModifiersRequiredModNameMax)
                                    Catch exArr As Exception
                                        vblnFirstTime = True

                                        If (Err.Number = 9) Then
                                            vlngposition = 1
                                        Else
                                            vlngposition = vlngposition + 1
                                        End If
                                    End Try

                                    If vblnFirstTime = False Then
                                        vlngposition = vlngposition + 1
                                    End If
                                    vlngCmboItemsCntr = 57
                                    ReDim Preserve vlngModifiersRequiredModNameMax(vlngposition)
                                    ' vstrstring is already trimmed, so this is the same text the
                                    ' minimum side stored.
                                    vlngModifiersRequiredModNameMax(vlngposition - 1) = vstrstring.Trim
                                    vlngCmboItemsCntr = 58
                                    vblnFirstTime = False

                                    Try
                                        ' Probe for the group-code array of the maximum side.
                                        vlngposition = UBound(vlngModifiersRequiredGroupIdMax)
                                    Catch exArr As Exception
                                        vblnFirstTime = True

                                        If (Err.Number = 9) Then
                                            vlngposition = 1
                                        Else
                                            vlngposition = vlngposition + 1
                                        End If
                                    End Try

                                    If vblnFirstTime = False Then
                                        vlngposition = vlngposition + 1
                                    End If
                                    vlngCmboItemsCntr = 59
                                    ReDim Preserve vlngModifiersRequiredGroupIdMax(vlngposition)
                                    ' Same code as the ...ItemIdMax entry for this group.
                                    vlngModifiersRequiredGroupIdMax(vlngposition - 1) = vstralCmboItemsModsAllow.Trim
                                    vlngCmboItemsCntr = 60
                                    vblnFirstTime = False

                                    Try
                                        ' Probe for the displayed flags of the maximum side.
                                        vlngposition = UBound(vboolModifierRequiredDisplayedMax)
                                    Catch exArr As Exception
                                        vblnFirstTime = True

                                        If (Err.Number = 9) Then
                                            vlngposition = 1
                                        Else
                                            vlngposition = vlngposition + 1
                                        End If
                                    End Try

                                    If vblnFirstTime = False Then
                                        vlngposition = vlngposition + 1
                                    End If
                                    vlngCmboItemsCntr = 61
                                    ReDim Preserve vboolModifierRequiredDisplayedMax(vlngposition)
                                    ' Starts False for each group.
                                    vboolModifierRequiredDisplayedMax(vlngposition - 1) = False
                                    vlngCmboItemsCntr = 62
                                    vblnFirstTime = False

                                    Try
                                        ' Probe for the deleted flags of the maximum side.
                                        vlngposition = UBound(vboolModifierRequiredDeletedMax)
                                    Catch exArr As Exception
                                        vblnFirstTime = True

                                        If (Err.Number = 9) Then
                                            vlngposition = 1
                                        Else
                                            vlngposition = vlngposition + 1
                                        End If
                                    End Try

                                    If vblnFirstTime = False Then
                                        vlngposition = vlngposition + 1
                                    End If
                                    vlngCmboItemsCntr = 63
                                    ReDim Preserve vboolModifierRequiredDeletedMax(vlngposition)
                                    ' Starts False for each group.
                                    vboolModifierRequiredDeletedMax(vlngposition - 1) = False
                                    vlngCmboItemsCntr = 64

                                    vblnFirstTime = False
                                    Try
                                        ' Probe for the RecNo array of the maximum side.
                                        vlngposition = UBound(vlngModifiersRowCountItemSelMax)
                                    Catch exArr As Exception
                                        vblnFirstTime = True

                                        If (Err.Number = 9) Then
                                            vlngposition = 1
                                        Else
                                            vlngposition = vlngposition + 1
                                        End If
                                    End Try

                                    If vblnFirstTime = False Then
                                        vlngposition = vlngposition + 1
                                    End If
                                    vlngCmboItemsCntr = 65
                                    ReDim Preserve vlngModifiersRowCountItemSelMax(vlngposition)
                                    ' Same dmoRecNo as on the minimum side.
                                    vlngModifiersRowCountItemSelMax(vlngposition - 1) = dmoRecNo
                                    vlngCmboItemsCntr = 66
                                    vblnFirstTime = False

                                    Try
                                        ' Last probe of the maximum side.
                                        vlngposition = UBound(vlngComboModTypeRequiredItemIdMax)
                                    Catch exArr As Exception
                                        vblnFirstTime = True

                                        If (Err.Number = 9) Then
                                            vlngposition = 1
                                        Else
                                            vlngposition = vlngposition + 1
                                        End If
                                    End Try

                                    If vblnFirstTime = False Then
                                        vlngposition = vlngposition + 1
                                    End If
                                    vlngCmboItemsCntr = 67
                                    ReDim Preserve vlngComboModTypeRequiredItemIdMax(vlngposition)
                                    ' Type marker 1.
                                    vlngComboModTypeRequiredItemIdMax(vlngposition - 1) = 1
                                End If

                                vlngCmboItemsCntr = 68
                                ' No free choices in this branch.
                                vlngModifiersFree = 0
                                ' Gate for the free side. The free count is 0 here whether or not
                                ' the arrays are appended.
                                If dmoAddRequirement = True Then
                                    vlngCmboItemsCntr = 69
                                    vblnFirstTime = False
                                    Try
                                        ' Probe for the free-count array, which also sizes
                                        ' vlngModifiersFreeItemAdded.
                                        vlngposition = UBound(vlngModifiersFreeItem)
                                    Catch exArr As Exception
                                        vblnFirstTime = True

                                        If (Err.Number = 9) Then
                                            vlngposition = 1
                                        Else
                                            vlngposition = vlngposition + 1
                                        End If
                                    End Try

                                    If vblnFirstTime = False Then
                                        vlngposition = vlngposition + 1
                                    End If
                                    vlngCmboItemsCntr = 70

                                    ReDim Preserve vlngModifiersFreeItem(vlngposition)
                                    ' A free count of 0 is stored, matching free 0 in the XML
                                    ' entry.
                                    vlngModifiersFreeItem(vlngposition - 1) = 0
                                    vlngCmboItemsCntr = 71

                                    ' Sized from vlngModifiersFreeItem's position.
                                    ReDim Preserve vlngModifiersFreeItemAdded(vlngposition)
                                    ' Starts at 0 for each group.
                                    vlngModifiersFreeItemAdded(vlngposition - 1) = 0

                                    vlngCmboItemsCntr = 72

                                    vblnFirstTime = False
                                    Try
                                        ' Probe for the code array of the free side.
                                        vlngposition = UBound(vlngModifiersRequiredItemIdFree)
                                    Catch exArr As Exception
                                        vblnFirstTime = True

                                        If (Err.Number = 9) Then
                                            vlngposition = 1
                                        Else
                                            vlngposition = vlngposition + 1
                                        End If
                                    End Try

                                    If vblnFirstTime = False Then
                                        vlngposition = vlngposition + 1
                                    End If
                                    vlngCmboItemsCntr = 73

                                    ReDim Preserve vlngModifiersRequiredItemIdFree(vlngposition)
                                    ' Same trimmed code as the other two sides.
                                    vlngModifiersRequiredItemIdFree(vlngposition - 1) = strSTR95105.Trim
                                    vlngCmboItemsCntr = 74
                                    vblnFirstTime = False

                                    Try
                                        ' Probe for the RndDoc array of the free side.
                                        vlngposition = UBound(vstrModifiersRequiredRndDocFree)
                                    Catch exArr As Exception
                                        vblnFirstTime = True

                                        If (Err.Number = 9) Then
                                            vlngposition = 1
                                        Else
                                            vlngposition = vlngposition + 1
                                        End If
                                    End Try

                                    If vblnFirstTime = False Then
                                        vlngposition = vlngposition + 1
                                    End If
                                    vlngCmboItemsCntr = 75

                                    ReDim Preserve vstrModifiersRequiredRndDocFree(vlngposition)
                                    ' Same trimmed dmoRndDoc as the other two sides.
                                    vstrModifiersRequiredRndDocFree(vlngposition - 1) = dmoRndDoc.Trim
                                    vlngCmboItemsCntr = 76
                                    vblnFirstTime = False

                                    Try
                                        ' Probe for the name array of the free side.
                                        vlngposition = UBound(vlngModifiersRequiredModNameFree)
                                    Catch exArr As Exception
                                        vblnFirstTime = True

                                        If (Err.Number = 9) Then
                                            vlngposition = 1
                                        Else
                                            vlngposition = vlngposition + 1
                                        End If
                                    End Try

                                    If vblnFirstTime = False Then
                                        vlngposition = vlngposition + 1
                                    End If
                                    vlngCmboItemsCntr = 77

                                    ReDim Preserve vlngModifiersRequiredModNameFree(vlngposition)
                                    ' Same description as the Min and Max name entries.
                                    vlngModifiersRequiredModNameFree(vlngposition - 1) = vstrstring.Trim
                                    vlngCmboItemsCntr = 78
                                    vblnFirstTime = False
                                    Try
                                        ' Probe for the group-code array of the free side.
                                        vlngposition = UBound(vlngModifiersRequiredGroupIdFree)
                                    Catch exArr As Exception
                                        vblnFirstTime = True

                                        If (Err.Number = 9) Then
                                            vlngposition = 1
                                        Else
                                            vlngposition = vlngposition + 1
                                        End If
                                    End Try

                                    If vblnFirstTime = False Then
                                        vlngposition = vlngposition + 1
                                    End If
                                    vlngCmboItemsCntr = 79

                                    ReDim Preserve vlngModifiersRequiredGroupIdFree(vlngposition)
                                    ' Same code as the ...ItemIdFree entry for this group.
                                    vlngModifiersRequiredGroupIdFree(vlngposition - 1) = vstralCmboItemsModsAllow.Trim
                                    vlngCmboItemsCntr = 80

                                    vblnFirstTime = False
                                    Try
                                        ' Probe for the RecNo array of the free side.
                                        vlngposition = UBound(vlngModifiersRowCountItemSelFree)
                                    Catch exArr As Exception
                                        vblnFirstTime = True

                                        If (Err.Number = 9) Then
                                            vlngposition = 1
                                        Else
                                            vlngposition = vlngposition + 1
                                        End If
                                    End Try

                                    If vblnFirstTime = False Then
                                        vlngposition = vlngposition + 1
                                    End If
                                    vlngCmboItemsCntr = 81

                                    ReDim Preserve vlngModifiersRowCountItemSelFree(vlngposition)
                                    ' Same dmoRecNo as the other two sides.
                                    vlngModifiersRowCountItemSelFree(vlngposition - 1) = dmoRecNo
                                    vlngCmboItemsCntr = 82
                                    vblnFirstTime = False
                                    Try
                                        ' Last probe of the free side.
                                        vlngposition = UBound(vlngComboModTypeRequiredItemIdFree)
                                    Catch exArr As Exception
                                        vblnFirstTime = True

                                        If (Err.Number = 9) Then
                                            vlngposition = 1
                                        Else
                                            vlngposition = vlngposition + 1
                                        End If
                                    End Try

                                    If vblnFirstTime = False Then
                                        vlngposition = vlngposition + 1
                                    End If
                                    vlngCmboItemsCntr = 83

                                    ReDim Preserve vlngComboModTypeRequiredItemIdFree(vlngposition)
                                    ' Type marker 1, the same on every side.
                                    vlngComboModTypeRequiredItemIdFree(vlngposition - 1) = 1
                                End If

                                vlngCmboItemsCntr = 84

                                '-------------------------------------------------------------------------
                                If vstrstring.Trim <> "" Then

                                    vlngCmboItemsCntr = 85
                                    ' Only named groups get a button, a write-back and an XML
                                    ' entry.
                                    Dim butBarItem As New ToolStripButton
                                    ' Only named groups reach this point; the text is the trimmed
                                    ' description.
                                    butBarItem.Text = vstrstring.Trim

                                    vlngCmboItemsCntr = 86
                                    butBarItem.TextAlign = ContentAlignment.BottomLeft
                                    ' The Tag is the current menu number, which the update below
                                    ' also sends as @pIdmnu.
                                    butBarItem.Tag = vlngCmboItemsMenuItemId
                                    vlngCmboItemsCntr = 87
                                    ' Appended after any buttons already on the toolbar, including
                                    ' those left by earlier calls.
                                    ctToolBarModifiers.Items.Add(butBarItem)
                                    AddHandler butBarItem.Click, AddressOf ToolStripButtonBarModifiers_Click

                                    vlngCmboItemsCntr = 88
                                    ''update menuid
                                    If pTypeMultiCpny = 1 Then
                                        ' The menu number is written back to the modifier row. The
                                        ' multi-company procedure takes pCpnyID as its fourth
                                        ' positional parameter.
                                        strsqlUpdatedMenuId75106 = "{call SpUpdatedMenuId75106bCpny (?,?,?,?)}"
                                    Else
                                        strsqlUpdatedMenuId75106 = "{call SpUpdatedMenuId75106b (?,?,?)}"
                                    End If
                                    Dim cmdm As OdbcCommand
                                    ' A third connection is used, because sqlConncnConOBLAVOExcbo
                                    ' still holds the outer reader.
                                    cmdm = New OdbcCommand(strsqlUpdatedMenuId75106, sqlConncnConEvviTix4)
                                    ' The update runs as a separate command on
                                    ' sqlConncnConEvviTix4, opened and closed around its one
                                    ' execution.
                                    cmdm.CommandType = CommandType.StoredProcedure

                                    vlngCmboItemsCntr = 89
                                    Try
                                        ' vlngCmboItemsID95105 can be -1 (empty id) or 0 when
                                        ' the lookup returned no row.
                                        cmdm.Parameters.Add("@pid", OdbcType.BigInt).Value = (vlngCmboItemsID95105)
                                        ' @pmdId repeats the C-prefixed code used for the lookup,
                                        ' so the update targets the modifier the id came from.
                                        cmdm.Parameters.Add("@pmdId", OdbcType.NVarChar, 20).Value = "C" & vstrModIdDsc2.Trim
                                        ' The current, not yet advanced, menu number is stored.
                                        cmdm.Parameters.Add("@pIdmnu", OdbcType.Int).Value = vlngCmboItemsMenuItemId
                                        If pTypeMultiCpny = 1 Then
                                            ' Added fourth, matching the fourth marker of the Cpny
                                            ' call text.
                                            cmdm.Parameters.Add("@CpnyID", OdbcType.Int).Value = pCpnyID
                                        End If

                                    Catch ex As Exception
                                        ' Exit Sub ends the call inside the outer loop. Remaining
                                        ' groups are not processed, and the modifier file is not
                                        ' written.
                                        cmdm.Dispose()
                                        MsgBox("Error #478690 " + Err.Description + ". Please contact your system manager." & vlngCmboItemsCntr)
                                        Exit Sub
                                    End Try

                                    vlngCmboItemsCntr = 90

                                    Try
                                        ' The update runs before the menu number is advanced, so
                                        ' the IdMnu stored for this modifier equals the button's
                                        ' Tag and the <idmnu> value in the file.
                                        sqlConncnConEvviTix4.Open()
                                        cmdm.ExecuteNonQuery()
                                        ' Closing right after the update lets the next named group
                                        ' open the connection again.
                                        sqlConncnConEvviTix4.Close()
                                    Catch ex As Exception
                                        sqlConncnConEvviTix4.Close()
                                        ' A failed update is reported but does not stop the group.
                                        ' The button and XML entry are still produced with the
                                        ' number that was not stored.
                                        MsgBox("Error #478691 " + Err.Description + ". Please contact your system manager." & vlngCmboItemsCntr)

                                    End Try

                                    vlngCmboItemsCntr = 92
                                    ' Same entry layout as the cached pass. The element name,
                                    ' <grp> and <idmnu> all hold the current menu number, which is
                                    ' the value just written back and stored in the button's Tag.
                                    strXMl = strXMl & "<Modifier" & vlngCmboItemsMenuItemId.ToString.Trim & ">"
                                    ' The id element carries the id sent as @pid in the update
                                    ' above.
                                    strXMl = strXMl & "<id>" & vlngCmboItemsID95105.ToString.Trim & "</id>"
                                    strXMl = strXMl & "<grp>" & vlngCmboItemsMenuItemId.ToString.Trim & "</grp>"
                                    ' The escaped code inside mdid matches the @pmdId text minus
                                    ' escaping.
                                    strXMl = strXMl & "<mdid>C" & System.Security.SecurityElement.Escape(vstrModIdDsc2.Trim) & "</mdid>"
                                    strXMl = strXMl & "<idmnu>" & vlngCmboItemsMenuItemId.ToString.Trim & "</idmnu>"
                                    ' The same escaped description as the button text.
                                    strXMl = strXMl & "<moddsc>" & System.Security.SecurityElement.Escape(vstrstring.Trim) & "</moddsc>"
                                    ' The three limits are the fixed 1, 1 and 0 of this path.
                                    strXMl = strXMl & "<max>" & vlngModifiersMaximum.ToString.Trim & "</max>"
                                    strXMl = strXMl & "<min>" & vlngModifiersMinumum.ToString.Trim & "</min>"
                                    strXMl = strXMl & "<free>" & vlngModifiersFree.ToString.Trim & "</free>"
                                    strXMl = strXMl & "</Modifier" & vlngCmboItemsMenuItemId.ToString.Trim & ">"
                                    vlngCmboItemsCntr = 93
                                    ' Same step rule as the cached pass. Add 1, and add 1 more
                                    ' when vlngCmboItemsCnt is above 1, for example 0, 2, 4.
                                    vlngCmboItemsMenuItemId = vlngCmboItemsMenuItemId + 1
                                    If intPosFound < vlngCmboItemsCnt Then
                                        vlngCmboItemsMenuItemId = vlngCmboItemsMenuItemId + 1
                                    End If

                                    vlngCmboItemsCntr = 94
                                End If
                                vlngCmboItemsCntr = 95
                            End While
                        End If
                        ' Closing the connection also ends dataRead4, which is why the closing tag
                        ' and save come after the loop.
                        sqlConncnConOBLAVOExcbo.Close()
                        vlngCmboItemsCntr = 96

                        ' Written whenever the query succeeds, even with no rows. In that case the
                        ' file holds only an empty <Submodifiers> element.
                        strXMl = strXMl + "</Submodifiers>"
                        ' The string holds only this load's entries here, because the cached pass
                        ' appends an entry only in a row that it also marks as found.
                        xmlD.LoadXml(strXMl)
                        ' The save overwrites nothing, because the file was deleted at the start
                        ' of the call.
                        xmlD.Save(IO.Directory.GetCurrentDirectory + "\modifier.xml")

                    Catch ex As Exception
                        ' Any error in the load or in the loop ends up here. The file is not
                        ' saved, and buttons already added for earlier groups stay on the toolbar.
                        sqlConncnConOBLAVOExcbo.Close()
                        MsgBox("Error #478671 " + Err.Description + ". Please contact your system manager." & vlngCmboItemsCntr)
                    End Try

                End If
                vlngCmboItemsCntr = 97
            Else
                'OleDb Connection
                strSTRItemSql = "select count(*) from dtRtCbsd95104 where cbosq = ?"
                vlngCmboItemsCntr = 98

                Try
                    ' This branch never uses pTypeMultiCpny or pCpnyID, so no company filter is
                    ' applied. A new connection object is created for each query.
                    OledbConnEvviTix1 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                Catch ex As Exception
                    MsgBox("Error #478672 " + Err.Description + ". Please contact your system manager." & vlngCmboItemsCntr)
                End Try
                vlngCmboItemsCntr = 99
                ' Starting from 0 means a failing count query leaves 0, so menu numbers then
                ' advance by 1 per group.
                vlngCmboItemsCnt = 0
                ' The command is bound to whichever connection object the field holds right now.
                Dim OleDbCommand1 As New OleDb.OleDbCommand(strSTRItemSql, OledbConnEvviTix1)
                ' Plain SQL text with one positional marker.
                OleDbCommand1.CommandType = CommandType.Text
                ' OLE DB binds "?" markers by position; the parameter name is not used for
                ' matching.
                OleDbCommand1.Parameters.AddWithValue("@cbosq", dmostrcboseq.Trim)
                vlngCmboItemsCntr = 100
                Try
                    vlngCmboItemsCntr = 101
                    ' Opened only for the count and closed after it, in either outcome.
                    OledbConnEvviTix1.Open()
                    daterItem = OleDbCommand1.ExecuteReader
                    ' COUNT(*) returns one row, so this loop reads once.
                    If daterItem.HasRows Then
                        vlngCmboItemsCnt = 0
                        vlngCmboItemsCntr = 102
                        While daterItem.Read

                            If Not String.IsNullOrEmpty(daterItem.Item(0).ToString) Then
                                ' COUNT(*) returns one row. Its text is converted to Long
                                ' implicitly.
                                vlngCmboItemsCnt = daterItem.Item(0).ToString.Trim
                            Else
                                vlngCmboItemsCnt = 1
                            End If
                        End While
                    End If
                    ' Closing the connection also ends this reader; daterItem is then reassigned
                    ' to the group reader below.
                    OledbConnEvviTix1.Close()
                Catch ex As Exception
                    ' A failing count query is silent and leaves the count at 0.
                    OledbConnEvviTix1.Close()
                End Try

                vlngCmboItemsCntr = 103
                ' Sorted by sdeqty ascending, which fixes the order of buttons and menu numbers.
                strSTRItemSql = "select * from dtRtCbsd95104 where cbosq = ? order by sdeqty"

                Try
                    ' A fresh connection replaces the one closed after the count query.
                    OledbConnEvviTix1 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                Catch ex As Exception
                    MsgBox("Error #478672 " + Err.Description + ". Please contact your system manager." & vlngCmboItemsCntr)
                End Try
                vlngCmboItemsCntr = 104
                ' Built on the fresh connection object from the step above.
                Dim OleDbCommand1b As New OleDb.OleDbCommand(strSTRItemSql, OledbConnEvviTix1)
                OleDbCommand1b.CommandType = CommandType.Text
                ' Bound to the single marker by position, like the count query.
                OleDbCommand1b.Parameters.AddWithValue("@cbosq", dmostrcboseq.Trim)
                vlngCmboItemsCntr = 105
                Try
                    ' Stays open through the whole row loop and is closed only after it.
                    OledbConnEvviTix1.Open()
                    daterItem = OleDbCommand1b.ExecuteReader
                    vlngCmboItemsCntr = 106
                    If daterItem.HasRows Then
                        vlngCmboItemsCntr = 107
                        ' Rows come in ascending sdeqty, and in this branch sdeqty is also the
                        ' limit, so groups with smaller limits come first among the non-null
                        ' values.
                        While daterItem.Read
                            vlngCmboItemsCntr = 108
                            ' Read by name from the select's result.
                            If Not String.IsNullOrEmpty(daterItem.Item("cbogrp").ToString) Then
                                strSTR95105 = daterItem.Item("cbogrp").ToString.Trim
                            Else
                                strSTR95105 = ""
                            End If
                            vlngCmboItemsCntr = 109
                            If Not String.IsNullOrEmpty(daterItem.Item("sdeqty").ToString) Then
                                ' Unlike the ODBC branch, this Qty becomes the minimum, maximum
                                ' and free count below, so the conversion matters here. A
                                ' fractional value is rounded with halves to even.
                                Qty = CType(daterItem.Item("sdeqty"), Long)
                            Else
                                Qty = 1
                            End If

                            vlngCmboItemsCntr = 110

                            ' Reassigning strSTRItemSql does not change the running outer query.
                            ' OleDbCommand1b was built from the old text and its reader is already
                            ' open.
                            strSTRItemSql = "select * from dtRtModL75106 where mdid = ? order by mdid"

                            Try
                                ' OledbConnEvviTix1 is held open by daterItem for the whole loop, so
                                ' the modifier lookup opens its own connection for each group.
                                OledbConnEvviTix1SboSd = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                            Catch ex As Exception
                                MsgBox("Error #478676 " + Err.Description + ". Please contact your system manager." & vlngCmboItemsCntr)
                            End Try
                            Dim OleDbCommand3 As New OleDb.OleDbCommand(strSTRItemSql, OledbConnEvviTix1SboSd)
                            OleDbCommand3.CommandType = CommandType.Text
                            ' Exact match on C plus the trimmed group code.
                            OleDbCommand3.Parameters.AddWithValue("@mdid", "C" & strSTR95105.Trim)
                            ' Reset per group so a missing row leaves 0 rather than the previous
                            ' group's id.
                            vlngCmboItemsID95105 = 0
                            Try
                                ' Opened once per group on its own connection object.
                                OledbConnEvviTix1SboSd.Open()
                                daterItem75106 = OleDbCommand3.ExecuteReader
                                vlngCmboItemsCntr = 123
                                ' With no rows, the id stays 0 for the update and the XML entry.
                                If daterItem75106.HasRows Then
                                    vlngCmboItemsCntr = 124
                                    While daterItem75106.Read
                                        If Not String.IsNullOrEmpty(daterItem75106.Item("id").ToString) Then
                                            ' The last row read wins. If the query returns
                                            ' nothing, the id stays 0 for the update and the XML
                                            ' entry.
                                            vlngCmboItemsID95105 = daterItem75106.Item("id")
                                        Else
                                            ' -1 marks a matched row with an empty id; it is
                                            ' written into the UPDATE text as id = -1.
                                            vlngCmboItemsID95105 = -1
                                        End If
                                    End While
                                End If
                                ' The connection is closed before the reader. Both end here for
                                ' this group.
                                OledbConnEvviTix1SboSd.Close()
                                daterItem75106.Close()
                            Catch ex As Exception
                                OledbConnEvviTix1SboSd.Close()
                                ' Closing the connection also ends the reader, and the group
                                ' continues with the id held at that point.
                                MsgBox("Error #478677 " + Err.Description + ". Please contact your system manager." & vlngCmboItemsCntr)
                            End Try

                            vlngCmboItemsCntr = 125
                            ' The bare group code is passed, without the C prefix used for the
                            ' lookup.
                            Dim vstrGrpDesc102 As String = FindCmboGroupNameInfo(strSTR95105.Trim)
                            vlngCmboItemsCntr = 126
                            vlngCmboItemsCntr = 127
                            ' Reset and then raised to 1, so the step test below compares 1 with
                            ' the COUNT(*) result.
                            intPosFound = 0

                            vboolModifiersItemDisplayed = True
                            intPosFound = intPosFound + 1
                            vstralCmboItemsModsAllow = strSTR95105.Trim
                            vstrModIdDsc2 = strSTR95105.Trim
                            ' Only 0 is replaced. A negative sdeqty passes through and becomes a
                            ' negative minimum, maximum and free count.
                            If Qty = 0 Then
                                Qty = 1
                            End If
                            ' Trimmed here, so later .Trim calls on vstrstring return the same
                            ' text.
                            vstrstring = vstrGrpDesc102.Trim
                            ' Only the OLE DB branch uses sdeqty for the limits. Example:
                            ' sdeqty 3 gives minimum 3, maximum 3 and free 3. A null or 0
                            ' sdeqty gives 1 for all three.
                            vlngModifiersMinumum = Qty
                            ' The arrays get the same values as in the ODBC paths except the three
                            ' limit arrays, which get Qty.
                            If dmoAddRequirement = True Then
                                vblnFirstTime = False
                                ' Probe for the minimum array, which now holds Qty rather than a
                                ' fixed 1.
                                Try
                                    vlngposition = UBound(vlngModifiersMinumumItem)
                                Catch exArr As Exception
                                    vblnFirstTime = True
                                    If (Err.Number = 9) Then
                                        vlngposition = 1
                                    Else
                                        vlngposition = vlngposition + 1
                                    End If
                                End Try
                                ' A successful probe moves one past the old bound.
                                If vblnFirstTime = False Then
                                    vlngposition = vlngposition + 1
                                End If
                                ' Same append pattern; this branch stores Qty instead of a fixed
                                ' 1.
                                ReDim Preserve vlngModifiersMinumumItem(vlngposition)
                                vlngModifiersMinumumItem(vlngposition - 1) = Qty
                                vblnFirstTime = False
                                ' Probe for the code array.
                                Try
                                    vlngposition = UBound(vlngModifiersRequiredItemIdMin)
                                Catch exArr As Exception
                                    vblnFirstTime = True
                                    If (Err.Number = 9) Then
                                        vlngposition = 1
                                    Else
                                        vlngposition = vlngposition + 1
                                    End If
                                End Try

                                If vblnFirstTime = False Then
                                    vlngposition = vlngposition + 1
                                End If
                                vlngCmboItemsCntr = 130
                                ReDim Preserve vlngModifiersRequiredItemIdMin(vlngposition)
                                ' Trim(strSTR95105) is the function form and gives the same text
                                ' as strSTR95105.Trim for this string.
                                vlngModifiersRequiredItemIdMin(vlngposition - 1) = Trim(strSTR95105)
                                vblnFirstTime = False
                                ' Probe for the RndDoc array.
                                Try
                                    vlngposition = UBound(vstrModifiersRequiredRndDocMin)
                                Catch exArr As Exception
                                    vblnFirstTime = True
                                    If (Err.Number = 9) Then
                                        vlngposition = 1
                                    Else
                                        vlngposition = vlngposition + 1
                                    End If
                                End Try
                                If vblnFirstTime = False Then
                                    vlngposition = vlngposition + 1
                                End If
                                ReDim Preserve vstrModifiersRequiredRndDocMin(vlngposition)
                                ' Same trimmed dmoRndDoc for every group.
                                vstrModifiersRequiredRndDocMin(vlngposition - 1) = dmoRndDoc.Trim
                                vblnFirstTime = False
                                ' Probe for the name array.
                                Try
                                    vlngposition = UBound(vlngModifiersRequiredModNameMin)
                                Catch exArr As Exception
                                    vblnFirstTime = True
                                    If (Err.Number = 9) Then
                                        vlngposition = 1
                                    Else
                                        vlngposition = vlngposition + 1
                                    End If
                                End Try
                                If vblnFirstTime = False Then
                                    vlngposition = vlngposition + 1
                                End If
                                ReDim Preserve vlngModifiersRequiredModNameMin(vlngposition)
                                ' Stored even when empty.
                                vlngModifiersRequiredModNameMin(vlngposition - 1) = vstrstring
                                vblnFirstTime = False
                                ' Probe for the group-code array.
                                Try
                                    vlngposition = UBound(vlngModifiersRequiredGroupIdMin)
                                Catch exArr As Exception
                                    vblnFirstTime = True
                                    If (Err.Number = 9) Then
                                        vlngposition = 1
                                    Else
                                        vlngposition = vlngposition + 1
                                    End If
                                End Try
                                If vblnFirstTime = False Then
                                    vlngposition = vlngposition + 1
                                End If
                                ReDim Preserve vlngModifiersRequiredGroupIdMin(vlngposition)
                                ' Same code as the ...ItemIdMin entry for this group.
                                vlngModifiersRequiredGroupIdMin(vlngposition - 1) = vstralCmboItemsModsAllow.Trim
                                vblnFirstTime = False
                                ' Probe for the RecNo array.
                                Try
                                    vlngposition = UBound(vlngModifiersRowCountItemSelMin)
                                Catch exArr As Exception
                                    vblnFirstTime = True
                                    If (Err.Number = 9) Then
                                        vlngposition = 1
                                    Else
                                        vlngposition = vlngposition + 1
                                    End If
                                End Try
                                If vblnFirstTime = False Then
                                    vlngposition = vlngposition + 1
                                End If
                                ReDim Preserve vlngModifiersRowCountItemSelMin(vlngposition)
                                ' The same dmoRecNo for every group.
                                vlngModifiersRowCountItemSelMin(vlngposition - 1) = dmoRecNo
                                vblnFirstTime = False
                                ' This probe also sizes the completed array below.
                                Try
                                    vlngposition = UBound(vboolModifierRequiredAddedMin)
                                Catch exArr As Exception
                                    vblnFirstTime = True
                                    If (Err.Number = 9) Then
                                        vlngposition = 1
                                    Else
                                        vlngposition = vlngposition + 1
                                    End If
                                End Try
                                If vblnFirstTime = False Then
                                    vlngposition = vlngposition + 1
                                End If
                                ReDim Preserve vboolModifierRequiredAddedMin(vlngposition)
                                ' Starts False for each group.
                                vboolModifierRequiredAddedMin(vlngposition - 1) = False

                                ' Sized from vboolModifierRequiredAddedMin's position.
                                ReDim Preserve vlngModifierRequiredCompletedMin(vlngposition)
                                ' Starts at 0 for each group.
                                vlngModifierRequiredCompletedMin(vlngposition - 1) = 0
                                vblnFirstTime = False
                                ' Probe for the displayed flags.
                                Try
                                    vlngposition = UBound(vboolModifierRequiredDisplayedMin)
                                Catch exArr As Exception
                                    vblnFirstTime = True
                                    If (Err.Number = 9) Then
                                        vlngposition = 1
                                    Else
                                        vlngposition = vlngposition + 1
                                    End If
                                End Try
                                If vblnFirstTime = False Then
                                    vlngposition = vlngposition + 1
                                End If
                                vlngCmboItemsCntr = 138
                                ReDim Preserve vboolModifierRequiredDisplayedMin(vlngposition)
                                ' Starts False for each group.
                                vboolModifierRequiredDisplayedMin(vlngposition - 1) = False
                                vblnFirstTime = False
                                ' Probe for the deleted flags.
                                Try
                                    vlngposition = UBound(vboolModifierRequiredDeletedMin)
                                Catch exArr As Exception
                                    vblnFirstTime = True
                                    If (Err.Number = 9) Then
                                        vlngposition = 1
                                    Else
                                        vlngposition = vlngposition + 1
                                    End If
                                End Try
                                If vblnFirstTime = False Then
                                    vlngposition = vlngposition + 1
                                End If
                                ReDim Preserve vboolModifierRequiredDeletedMin(vlngposition)
                                ' Starts False for each group.
                                vboolModifierRequiredDeletedMin(vlngposition - 1) = False
                                vblnFirstTime = False

                                ' Last probe of the minimum side.
                                Try
                                    vlngposition = UBound(vlngComboModTypeRequiredItemIdMin)
                                Catch exArr As Exception
                                    vblnFirstTime = True
                                    If (Err.Number = 9) Then
                                        vlngposition = 1
                                    Else
                                        vlngposition = vlngposition + 1
                                    End If
                                End Try

                                If vblnFirstTime = False Then
                                    vlngposition = vlngposition + 1
                                End If
                                ReDim Preserve vlngComboModTypeRequiredItemIdMin(vlngposition)
                                ' Type marker 1, as in the other paths.
                                vlngComboModTypeRequiredItemIdMin(vlngposition - 1) = 1
                            End If
                            '' end of req

                            vlngCmboItemsCntr = 140
                            ' The maximum equals the same Qty used for the minimum, so minimum
                            ' and maximum are always equal in this branch.
                            vlngModifiersMaximum = Qty
                            ' Gate for the maximum side.
                            If dmoAddRequirement = True Then
                                vblnFirstTime = False
                                Try
                                    vlngposition = UBound(vlngModifiersMaximumItem)
                                Catch exArr As Exception
                                    vblnFirstTime = True
                                    If (Err.Number = 9) Then
                                        vlngposition = 1
                                    Else
                                        vlngposition = vlngposition + 1
                                    End If
                                End Try
                                If vblnFirstTime = False Then
                                    vlngposition = vlngposition + 1
                                End If
                                ReDim Preserve vlngModifiersMaximumItem(vlngposition)
                                ' Example: sdeqty 2 stores 2 here, and also in the minimum and
                                ' free arrays for the same group.
                                vlngModifiersMaximumItem(vlngposition - 1) = Qty

                                ' Both companion arrays follow vlngModifiersMaximumItem's
                                ' position.
                                ReDim Preserve vlngModifiersMaximumItemAdded(vlngposition)
                                ' Starts at 0 for each group.
                                vlngModifiersMaximumItemAdded(vlngposition - 1) = 0

                                ReDim Preserve vlngModifiersMaximumItemCompleted(vlngposition)
                                ' Starts False for each group.
                                vlngModifiersMaximumItemCompleted(vlngposition - 1) = False
                                vblnFirstTime = False
                                ' Probe for the code array of the maximum side.
                                Try
                                    vlngposition = UBound(vlngModifiersRequiredItemIdMax)
                                Catch exArr As Exception
                                    vblnFirstTime = True
                                    If (Err.Number = 9) Then
                                        vlngposition = 1
                                    Else
                                        vlngposition = vlngposition + 1
                                    End If
                                End Try
                                If vblnFirstTime = False Then
                                    vlngposition = vlngposition + 1
                                End If
                                vlngCmboItemsCntr = 144
                                ReDim Preserve vlngModifiersRequiredItemIdMax(vlngposition)
                                ' Same trimmed code as the minimum side.
                                vlngModifiersRequiredItemIdMax(vlngposition - 1) = strSTR95105.Trim
                                vblnFirstTime = False
                                ' Probe for the RndDoc array of the maximum side.
                                Try
                                    vlngposition = UBound(vstrModifiersRequiredRndDocMax)
                                Catch exArr As Exception
                                    vblnFirstTime = True
                                    If (Err.Number = 9) Then
                                        vlngposition = 1
                                    Else
                                        vlngposition = vlngposition + 1
                                    End If
                                End Try
                                If vblnFirstTime = False Then
                                    vlngposition = vlngposition + 1
                                End If
                                ReDim Preserve vstrModifiersRequiredRndDocMax(vlngposition)
                                ' Same trimmed dmoRndDoc.
                                vstrModifiersRequiredRndDocMax(vlngposition - 1) = dmoRndDoc.Trim

                                vblnFirstTime = False
                                ' Probe for the name array of the maximum side.
                                Try
                                    vlngposition = UBound(vlngModifiersRequiredModNameMax)
                                Catch exArr As Exception
                                    vblnFirstTime = True
                                    If (Err.Number = 9) Then
                                        vlngposition = 1
                                    Else
                                        vlngposition = vlngposition + 1
                                    End If
                                End Try
                                If vblnFirstTime = False Then
                                    vlngposition = vlngposition + 1
                                End If
                                ReDim Preserve vlngModifiersRequiredModNameMax(vlngposition)
                                ' Same description as the minimum side.
                                vlngModifiersRequiredModNameMax(vlngposition - 1) = vstrstring

                                vblnFirstTime = False
                                ' Probe for the group-code array of the maximum side.
                                Try
                                    vlngposition = UBound(vlngModifiersRequiredGroupIdMax)
                                Catch exArr As Exception
                                    vblnFirstTime = True
                                    If (Err.Number = 9) Then
                                        vlngposition = 1
                                    Else
                                        vlngposition = vlngposition + 1
                                    End If
                                End Try
                                If vblnFirstTime = False Then
                                    vlngposition = vlngposition + 1
                                End If
                                ReDim Preserve vlngModifiersRequiredGroupIdMax(vlngposition)
                                ' Same code as the ...ItemIdMax entry for this group.
                                vlngModifiersRequiredGroupIdMax(vlngposition - 1) = vstralCmboItemsModsAllow.Trim

                                vblnFirstTime = False
                                ' Probe for the displayed flags of the maximum side.
                                Try
                                    vlngposition = UBound(vboolModifierRequiredDisplayedMax)
                                Catch exArr As Exception
                                    vblnFirstTime = True
                                    If (Err.Number = 9) Then
                                        vlngposition = 1
                                    Else
                                        vlngposition = vlngposition + 1
                                    End If
                                End Try
                                If vblnFirstTime = False Then
                                    vlngposition = vlngposition + 1
                                End If
                                ReDim Preserve vboolModifierRequiredDisplayedMax(vlngposition)
                                ' Starts False for each group.
                                vboolModifierRequiredDisplayedMax(vlngposition - 1) = False
                                vblnFirstTime = False
                                ' Probe for the deleted flags of the maximum side.
                                Try
                                    vlngposition = UBound(vboolModifierRequiredDeletedMax)
                                Catch exArr As Exception
                                    vblnFirstTime = True
                                    If (Err.Number = 9) Then
                                        vlngposition = 1
                                    Else
                                        vlngposition = vlngposition + 1
                                    End If
                                End Try
                                If vblnFirstTime = False Then
                                    vlngposition = vlngposition + 1
                                End If
                                ReDim Preserve vboolModifierRequiredDeletedMax(vlngposition)
                                ' Starts False for each group.
                                vboolModifierRequiredDeletedMax(vlngposition - 1) = False

                                '-----------------
                                vblnFirstTime = False
                                ' Probe for the RecNo array of the maximum side.
                                Try
                                    vlngposition = UBound(vlngModifiersRowCountItemSelMax)
                                Catch exArr As Exception
                                    vblnFirstTime = True
                                    If (Err.Number = 9) Then
                                        vlngposition = 1
                                    Else
                                        vlngposition = vlngposition + 1
                                    End If
                                End Try
                                If vblnFirstTime = False Then
                                    vlngposition = vlngposition + 1
                                End If
                                ReDim Preserve vlngModifiersRowCountItemSelMax(vlngposition)
                                ' Same dmoRecNo as the minimum side.
                                vlngModifiersRowCountItemSelMax(vlngposition - 1) = dmoRecNo

                                '------------------

                                vblnFirstTime = False
                                ' Last probe of the maximum side.
                                Try
                                    vlngposition = UBound(vlngComboModTypeRequiredItemIdMax)
                                Catch exArr As Exception
                                    vblnFirstTime = True
                                    If (Err.Number = 9) Then
                                        vlngposition = 1
                                    Else
                                        vlngposition = vlngposition + 1
                                    End If
                                End Try
                                If vblnFirstTime = False Then
                                    vlngposition = vlngposition + 1
                                End If
                                ReDim Preserve vlngComboModTypeRequiredItemIdMax(vlngposition)
                                ' Type marker 1.
                                vlngComboModTypeRequiredItemIdMax(vlngposition - 1) = 1
                            End If
                            ' The free count also equals Qty, so every allowed choice in a
                            ' group is free in this branch.
                            vlngModifiersFree = Qty
                            ' Gate for the free side, whose free count also comes from Qty in this
                            ' branch.
                            If dmoAddRequirement = True Then

                                vblnFirstTime = False
                                Try
                                    vlngposition = UBound(vlngModifiersFreeItem)
                                Catch exArr As Exception
                                    vblnFirstTime = True
                                    If (Err.Number = 9) Then
                                        vlngposition = 1
                                    Else
                                        vlngposition = vlngposition + 1
                                    End If
                                End Try
                                If vblnFirstTime = False Then
                                    vlngposition = vlngposition + 1
                                End If
                                ReDim Preserve vlngModifiersFreeItem(vlngposition)
                                ' Example: sdeqty 3 stores 3 here, equal to the minimum and
                                ' maximum of the same group.
                                vlngModifiersFreeItem(vlngposition - 1) = Qty
                                ' Sized from vlngModifiersFreeItem's position.
                                ReDim Preserve vlngModifiersFreeItemAdded(vlngposition)
                                ' Starts at 0 for each group.
                                vlngModifiersFreeItemAdded(vlngposition - 1) = 0
                                vblnFirstTime = False
                                ' Probe for the code array of the free side.
                                Try
                                    vlngposition = UBound(vlngModifiersRequiredItemIdFree)
                                Catch exArr As Exception
                                    vblnFirstTime = True
                                    If (Err.Number = 9) Then
                                        vlngposition = 1
                                    Else
                                        vlngposition = vlngposition + 1
                                    End If
                                End Try
                                If vblnFirstTime = False Then
                                    vlngposition = vlngposition + 1
                                End If
                                ReDim Preserve vlngModifiersRequiredItemIdFree(vlngposition)
                                ' Same trimmed code as the other two sides.
                                vlngModifiersRequiredItemIdFree(vlngposition - 1) = strSTR95105.Trim
                                vblnFirstTime = False
                                ' Probe for the RndDoc array of the free side.
                                Try
                                    vlngposition = UBound(vstrModifiersRequiredRndDocFree)
                                Catch exArr As Exception
                                    vblnFirstTime = True
                                    If (Err.Number = 9) Then
                                        vlngposition = 1
                                    Else
                                        vlngposition = vlngposition + 1
                                    End If
                                End Try
                                If vblnFirstTime = False Then
                                    vlngposition = vlngposition + 1
                                End If
                                ReDim Preserve vstrModifiersRequiredRndDocFree(vlngposition)
                                ' Same trimmed dmoRndDoc.
                                vstrModifiersRequiredRndDocFree(vlngposition - 1) = dmoRndDoc.Trim
                                vblnFirstTime = False
                                ' Probe for the name array of the free side.
                                Try
                                    vlngposition = UBound(vlngModifiersRequiredModNameFree)
                                Catch exArr As Exception
                                    vblnFirstTime = True
                                    If (Err.Number = 9) Then
                                        vlngposition = 1
                                    Else
                                        vlngposition = vlngposition + 1
                                    End If
                                End Try
                                If vblnFirstTime = False Then
                                    vlngposition = vlngposition + 1
                                End If
                                ReDim Preserve vlngModifiersRequiredModNameFree(vlngposition)
                                ' Same description as the other two sides.
                                vlngModifiersRequiredModNameFree(vlngposition - 1) = vstrstring
                                vblnFirstTime = False
                                ' Probe for the group-code array of the free side.
                                Try
                                    vlngposition = UBound(vlngModifiersRequiredGroupIdFree)
                                Catch exArr As Exception
                                    vblnFirstTime = True
                                    If (Err.Number = 9) Then
                                        vlngposition = 1
                                    Else
                                        vlngposition = vlngposition + 1
                                    End If
                                End Try
                                If vblnFirstTime = False Then
                                    vlngposition = vlngposition + 1
                                End If
                                ReDim Preserve vlngModifiersRequiredGroupIdFree(vlngposition)
                                ' Same code as the ...ItemIdFree entry for this group.
                                vlngModifiersRequiredGroupIdFree(vlngposition - 1) = vstralCmboItemsModsAllow.Trim
                                vblnFirstTime = False
                                ' Probe for the RecNo array of the free side.
                                Try
                                    vlngposition = UBound(vlngModifiersRowCountItemSelFree)
                                Catch exArr As Exception
                                    vblnFirstTime = True
                                    If (Err.Number = 9) Then
                                        vlngposition = 1
                                    Else
                                        vlngposition = vlngposition + 1
                                    End If
                                End Try
                                If vblnFirstTime = False Then
                                    vlngposition = vlngposition + 1
                                End If
                                ReDim Preserve vlngModifiersRowCountItemSelFree(vlngposition)
                                ' Same dmoRecNo as the other two sides.
                                vlngModifiersRowCountItemSelFree(vlngposition - 1) = dmoRecNo
                                vblnFirstTime = False
                                ' Last probe of the free side.
                                Try
                                    vlngposition = UBound(vlngComboModTypeRequiredItemIdFree)
                                Catch exArr As Exception
                                    vblnFirstTime = True
                                    If (Err.Number = 9) Then
                                        vlngposition = 1
                                    Else
                                        vlngposition = vlngposition + 1
                                    End If
                                End Try
                                If vblnFirstTime = False Then
                                    vlngposition = vlngposition + 1
                                End If
                                ReDim Preserve vlngComboModTypeRequiredItemIdFree(vlngposition)
                                ' Type marker 1, the same on every side and in every path.
                                vlngComboModTypeRequiredItemIdFree(vlngposition - 1) = 1

                            End If

                            vlngCmboItemsCntr = 150
                            ' Only named groups get a button, an IdMnu update and an XML entry.
                            If vstrstring.Trim <> "" Then
                                ' Only named groups get a button, an IdMnu update and an XML entry
                                ' in this branch as well.
                                Dim butBarItem As New ToolStripButton
                                butBarItem.Text = vstrstring.Trim
                                butBarItem.TextAlign = ContentAlignment.BottomLeft
                                ' The Tag equals the IdMnu value the update below writes.
                                butBarItem.Tag = vlngCmboItemsMenuItemId
                                ' Appended after any existing toolbar buttons.
                                ctToolBarModifiers.Items.Add(butBarItem)
                                ' Each new button is wired to the shared click handler.
                                AddHandler butBarItem.Click, AddressOf ToolStripButtonBarModifiers_Click

                                ''update menuid
                                strSTRMODSql = "Update dtRtModL75106 set IdMnu = " & vlngCmboItemsMenuItemId & " where id = " & vlngCmboItemsID95105 & " and mdId = ?"
                                ' The menu number and the id are pasted into the UPDATE text as
                                ' digits, and only mdId is passed as a parameter. Example: number
                                ' 2, id 15 and code 7 give set IdMnu = 2 where id = 15 and mdId =
                                ' ?, with ? bound to C7.
                                Try
                                    ' Exit Sub on failure here ends the call during the row loop,
                                    ' so the modifier file is not written for this call.
                                    OledbConnEvviTix5 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                                Catch ex As Exception
                                    MsgBox("Error #478692 " + Err.Description + ". Please contact your system manager." & vlngCmboItemsCntr)
                                    Exit Sub
                                End Try
                                Dim OleDbCommand5 As OleDb.OleDbCommand
                                ' The command uses the new connection object created just above.
                                OleDbCommand5 = New OleDb.OleDbCommand(strSTRMODSql, OledbConnEvviTix5)
                                OleDbCommand5.CommandType = CommandType.Text
                                ' mdId is C plus vstrModIdDsc2, which was already trimmed when it
                                ' was set.
                                OleDbCommand5.Parameters.AddWithValue("@mdId", "C" & vstrModIdDsc2)

                                Try
                                    ' Opened once per named group and closed right after the
                                    ' update.
                                    OledbConnEvviTix5.Open()
                                    ' Runs before the menu number advances, so IdMnu matches the
                                    ' Tag and the XML entry for this group.
                                    OleDbCommand5.ExecuteNonQuery()
                                    OledbConnEvviTix5.Close()
                                Catch ex As Exception
                                    OledbConnEvviTix5.Close()
                                    ' A failed update only shows a message. The button stays, and
                                    ' the XML entry is still written with this menu number.
                                    MsgBox("Error #478693 " + Err.Description + ". Please contact your system manager." & vlngCmboItemsCntr)
                                End Try
                                ' Same entry layout as the other branches. The element suffix,
                                ' <grp> and <idmnu> equal the IdMnu value just written by the
                                ' update.
                                strXMl = strXMl & "<Modifier" & vlngCmboItemsMenuItemId.ToString.Trim & ">"
                                ' The id element holds the same id as the UPDATE's WHERE clause.
                                strXMl = strXMl & "<id>" & vlngCmboItemsID95105.ToString.Trim & "</id>"
                                strXMl = strXMl & "<grp>" & vlngCmboItemsMenuItemId.ToString.Trim & "</grp>"
                                ' The escaped code inside mdid; the C prefix is outside the
                                ' escaped part.
                                strXMl = strXMl & "<mdid>C" & System.Security.SecurityElement.Escape(vstrModIdDsc2.Trim) & "</mdid>"
                                strXMl = strXMl & "<idmnu>" & vlngCmboItemsMenuItemId.ToString.Trim & "</idmnu>"
                                ' Same escaped description as the button text.
                                strXMl = strXMl & "<moddsc>" & System.Security.SecurityElement.Escape(vstrstring.Trim) & "</moddsc>"
                                ' In this branch max, min and free all carry Qty.
                                strXMl = strXMl & "<max>" & vlngModifiersMaximum.ToString.Trim & "</max>"
                                strXMl = strXMl & "<min>" & vlngModifiersMinumum.ToString.Trim & "</min>"
                                strXMl = strXMl & "<free>" & vlngModifiersFree.ToString.Trim & "</free>"
                                strXMl = strXMl & "</Modifier" & vlngCmboItemsMenuItemId.ToString.Trim & ">"
                                ' Add 1, and add 1 more when the count from COUNT(*) is above 1.
                                ' Example: 3 rows give 0, 2, 4.
                                vlngCmboItemsMenuItemId = vlngCmboItemsMenuItemId + 1
                                ' The step uses the COUNT(*) result read before the loop.
                                If intPosFound < vlngCmboItemsCnt Then
                                    vlngCmboItemsMenuItemId = vlngCmboItemsMenuItemId + 1
                                End If
                            End If
                        End While
                    End If
                    ' Closing the connection ends daterItem; the root element is closed and saved
                    ' only after the loop.
                    OledbConnEvviTix1.Close()
                    daterItem.Close()

                    ' Saved even when the query returned no rows; the file then holds only the
                    ' empty root element.
                    strXMl = strXMl + "</Submodifiers>"
                    xmlD.LoadXml(strXMl)
                    xmlD.Save(IO.Directory.GetCurrentDirectory + "\modifier.xml")

                Catch ex As Exception
                    ' Any failure in the load or loop lands here. No file is saved, and toolbar
                    ' buttons already added remain.
                    OledbConnEvviTix1.Close()
                    MsgBox("Error #478673 " + Err.Description + ". Please contact your system manager." & vlngCmboItemsCntr)
                End Try
            End If
        Catch ex As Exception
            ' Errors not caught inside either branch end here, after the file was deleted and
            ' possibly before it was rewritten.
            MsgBox("Error #478695 " + Err.Description + ". Please contact your system manager." & vlngCmboItemsCntr)
        End Try

    End Sub

End Class
