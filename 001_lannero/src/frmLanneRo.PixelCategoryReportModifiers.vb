Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports System.Drawing.Color
Imports System.IO
Imports System.Threading.Thread
Imports System.Runtime.InteropServices.Marshal
Imports System.Data.OleDb
Imports System.Xml
Imports Microsoft.VisualBasic
Partial Public Class frmLanneRo
    ''' <summary>
    ''' Shows the modifier toolbar for the sold item dmoItem. It adds one button per modifier group
    ''' found and rewrites modifier.xml with one record per button. When dmoAddRequirement is True
    ''' it also appends a minimum, a maximum and a free record per group to the form-level arrays;
    ''' this method only ever appends to them. A value of 1 in
    ''' m_gvintWorkingDatabaseType_SQLServer_Access takes the ODBC stored-procedure path, and any
    ''' other value takes the OLE DB path.
    ''' </summary>
    Public Sub DisplayCatReportModifiersPixel(ByVal dmoItem As String, ByVal dmoAddRequirement As Boolean)
        ' Holds the current item row's modifier IDs after the comma list is split. Only the ODBC
        ' branch fills it, and it is replaced for every row that reaches the Split.
        Dim strValores() As String
        Dim strSQL As String = ""
        Dim strSQLCount As String = ""
        Dim strSQLPreSet As String = ""
        ' Reader over the item's rows from the first stored procedure. It stays open on
        ' sqlConncnConEvviTix5 for the whole ODBC loop and ends when that connection is closed
        ' after the loop.
        Dim bCmd As System.Data.Odbc.OdbcDataReader
        ' Reader for the per-ID lookup on sqlConncnConEvviTix13. A new one is opened for each
        ' modifier ID and ends when that connection is closed right after the lookup.
        Dim bCmdCount As System.Data.Odbc.OdbcDataReader
        ' Reader for the OLE DB join query. In that branch each row it returns is already one
        ' modifier group, so no list splitting is needed.
        Dim bCmdOle As System.Data.OleDb.OleDbDataReader
        ' Reset to False before each array's UBound and read only on the line right after that
        ' Try, so its value never carries from one array block into the next.
        Dim boolArrrayExist As Boolean = False
        Dim dmoMdsl01s1 As String = ""
        Dim dmoMdid As String = ""
        Dim dmoMdDesc As String = ""
        Dim strWhere As String = ""
        ' One counter shared by every array block in both branches. Each block normally overwrites
        ' it from its own array's UBound, so only the non-9 Catch path, which adds one to the
        ' leftover value, ever depends on what the previous block left behind.
        Dim intCountCompleted As Integer = 0
        ' Counts ODBC item rows that pass the intCountPosModifier test, or OLE DB rows with a
        ' non-empty MdId. Its only use is the intRow gap test after each button is made.
        Dim intCountMod As Integer = 0
        ' Holds 0 or a column position from 1 to 5. Within one row each filled column overwrites
        ' it, so the rightmost filled column wins: a row with mdfsc2 and mdfsc4 filled leaves it
        ' at 4.
        Dim intCountPosModifier As Long = 0
        Dim intRow As Integer = 0
        ' Only ever 0 or 4 in this method, since it starts at 0 and is set to 4 once a reader has
        ' opened. Every error message ends with it, so a trailing 0 in the final message means the
        ' failure came before the first ExecuteReader returned.
        Dim intCountRecheadId As Integer = 0
        ' The current entry from strValores in the ODBC loop. It is the value tested for blank or
        ' "0", bound to the lookup and update procedures, and written to <mdid>.
        Dim strModifiersItemID As String = ""
        Dim dmoModifiers1 As String = ""
        ' intRow is the number given to each group, starting at 1. The button Tag, the IdMnu value
        ' written back to the table, and the <grp>, <idmnu> and element-name suffix in
        ' modifier.xml all take this same value.
        intRow = 1

        ' Created empty here. LoadXml at the end replaces its whole content with the built string
        ' just before it is saved, so nothing is added to it node by node.
        Dim XmlDoc As New XmlDocument
        Dim xmlStr As String = ""

        ' GetCurrentDirectory is the process working directory, which is not necessarily the
        ' executable's folder; the save at the end uses the same path. Deleting first means that a
        ' failure before the save, or an early Exit Sub, leaves no modifier.xml at all rather than
        ' the previous item's file.
        If System.IO.File.Exists(Directory.GetCurrentDirectory & "\modifier.xml") = True Then
            ' The delete runs before the Try, so an exception from it, such as an IOException
            ' while another process holds the file, goes straight back to the caller before either
            ' toolbar changes and before any query runs.
            System.IO.File.Delete(Directory.GetCurrentDirectory & "\modifier.xml")
        End If
        ' The XML is built as a plain string and parsed only at the end, so every value appended
        ' to it must already be well-formed text.
        xmlStr = "<Submodifiers>"

        ' Hides the offers toolbar and brings the modifier toolbar to the front before any button
        ' is added.
        ctToolBarOfertas.Visible = False
        ctToolBarModifiers.Visible = True
        ctToolBarModifiers.BringToFront()
        '===
        '=== Checks whether there are any modifiers in the modifiers table (dbojktodtRtModL75106).
        '=== When found it quickly builds a modifier.xml file with the required modifiers' 
        '=== information, not the modifier's sub-modifiers though. In this loop does not 
        '=== retrieve the item's sub-modifiers
        '===
        strWhere = " where "
        ' Everything from here to the save sits inside this Try. An exception that no inner Catch
        ' handles ends in message #445461, and modifier.xml is then not written, while buttons
        ' added before the failure stay on the toolbar.
        Try
            ' Runs before either database branch. If it throws, control goes straight to the final
            ' Catch, so no query runs, no button is added and no file is written.
            sClearidmenumodifiers()
            intCountMod = 0
            ' Long holding the modifier table's Id for the current group. It feeds both the IdMnu
            ' update and the <id> element, and only the ODBC branch resets it for each ID.
            Dim intCountComp As Long = 0
            Dim strWorkingMdId As String = ""
            Dim intDataExist As Integer = 0
            strSQLCount = "select COUNT(*) from dtRtModL75106 " & strWhere
            intRow = 1
            ctToolBarModifiers.BringToFront()

            ' Both branches append to xmlStr and to the same form-level arrays, and both number
            ' buttons through intRow. The closing tag, LoadXml and the save after End If therefore
            ' run the same way whichever branch ran.
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                ' ODBC call-escape syntax for a stored procedure. The single ? takes the item
                ' code, bound by position below.
                strSQL = "{call spGetItmCatdtRtPxPr75701(?)}"
                Dim _Command As OdbcCommand = New OdbcCommand(strSQL, sqlConncnConEvviTix5)
                _Command.CommandType = System.Data.CommandType.StoredProcedure
                Try
                    ' OdbcCommand binds parameters by position to the ? placeholders, so the name
                    ' here is not matched. If dmoItem is Nothing, Trim throws here, the Catch
                    ' swallows it, and the call runs with no value bound.
                    _Command.Parameters.Add("@Itmcd", OdbcType.NVarChar, 20).Value = dmoItem.Trim
                Catch ex As Exception

                End Try
                ' Reset once, before the read loop, not per row. It is only raised when an mdfsc
                ' column is filled.
                intCountPosModifier = 0
                Try
                    ' This connection stays open with its reader for the whole loop, so the per-ID
                    ' lookups and the update below use their own connections. If it is already
                    ' open, Open throws, the Catch at the end of this branch closes it, and the
                    ' file is written with no groups.
                    sqlConncnConEvviTix5.Open()

                    ' If the procedure call itself fails, the Catch at the end of this branch
                    ' closes Ex5 and vboolModifiersItemDisplayed is left as it was.
                    bCmd = _Command.ExecuteReader()
                    intCountRecheadId = 4
                    ' With no rows the loop is skipped entirely: no button is added,
                    ' vboolModifiersItemDisplayed keeps any value from an earlier call, and the
                    ' saved file holds only the empty root.
                    If bCmd.HasRows Then
                        ' Set as soon as the procedure returns any row, even if no group ends up
                        ' with a button.
                        vboolModifiersItemDisplayed = True
                        ' Each row lists up to five modifier IDs in mdfsc1 to mdfsc5. They are
                        ' joined into one comma list with one slot per column. For example, "A",
                        ' "", "C", "", "E" gives "A,,C,,E", and five empty columns give ",,,,,".
                        While bCmd.Read
                            Try
                                ' DBNull.ToString returns an empty string, so a NULL column counts
                                ' as empty; the Catch also treats a missing column as empty.
                                If String.IsNullOrEmpty(bCmd.Item("mdfsc1").ToString) = False Then
                                    ' A column holding only spaces is not empty, so it takes this
                                    ' path. Trim then yields an empty slot, the same as an empty
                                    ' column, but intCountPosModifier is still raised to this
                                    ' position.
                                    strWorkingMdId = bCmd.Item("mdfsc1").ToString.Trim & ","
                                    intCountPosModifier = 1
                                Else
                                    strWorkingMdId = ","
                                End If
                            Catch ex As Exception
                                strWorkingMdId = ","
                            End Try
                            Try
                                If String.IsNullOrEmpty(bCmd.Item("mdfsc2").ToString) = False Then
                                    ' Trim on the partial list only strips its ends. The list
                                    ' always ends with a comma and starts with a trimmed value, so
                                    ' no character of an ID is ever removed by it.
                                    strWorkingMdId = strWorkingMdId.Trim & bCmd.Item("mdfsc2").ToString.Trim & ","
                                    intCountPosModifier = 2
                                Else
                                    strWorkingMdId = strWorkingMdId.Trim & ","
                                End If
                            Catch ex As Exception
                                strWorkingMdId = strWorkingMdId.Trim & ","
                            End Try
                            Try
                                If String.IsNullOrEmpty(bCmd.Item("mdfsc3").ToString) = False Then
                                    strWorkingMdId = strWorkingMdId.Trim & bCmd.Item("mdfsc3").ToString.Trim & ","
                                    intCountPosModifier = 3
                                Else
                                    strWorkingMdId = strWorkingMdId.Trim & ","
                                End If
                            Catch ex As Exception
                                strWorkingMdId = strWorkingMdId.Trim & ","
                            End Try
                            Try
                                If String.IsNullOrEmpty(bCmd.Item("mdfsc4").ToString) = False Then
                                    strWorkingMdId = strWorkingMdId.Trim & bCmd.Item("mdfsc4").ToString.Trim & ","
                                    intCountPosModifier = 4
                                Else
                                    strWorkingMdId = strWorkingMdId.Trim & ","
                                End If
                            Catch ex As Exception
                                strWorkingMdId = strWorkingMdId.Trim & ","
                            End Try
                            Try
                                If String.IsNullOrEmpty(bCmd.Item("mdfsc5").ToString) = False Then
                                    ' The fifth value gets no trailing comma. A filled mdfsc5
                                    ' therefore splits into five entries, and an empty one into
                                    ' six with the last one empty.
                                    strWorkingMdId = strWorkingMdId.Trim & bCmd.Item("mdfsc5").ToString.Trim
                                    intCountPosModifier = 5
                                Else
                                    strWorkingMdId = strWorkingMdId.Trim & ","
                                End If
                            Catch ex As Exception
                                strWorkingMdId = strWorkingMdId.Trim & ","
                            End Try
                            Try
                                ' Blank entries from the split are kept and skipped one by one in
                                ' the loop below, so the position of an ID in the list does not
                                ' matter.
                                strValores = Split(strWorkingMdId.Trim, ",")

                            Catch ex As Exception

                                ' intCountRecheadId is already 4 by the time any row is read, so
                                ' this message always ends in 4.
                                MsgBox("Error #330999 " & Err.Description & ". Please contact your system manager. " & intCountRecheadId)
                            End Try


                            ' intCountPosModifier holds the last filled column of the latest row
                            ' that had one. After the first such row this test passes for every
                            ' later row. An all-empty row then adds nothing, because every entry
                            ' is blank, but it still raises intCountMod.
                            If intCountPosModifier > 0 Then
                                ' Counted once per item row, not once per entry. Every button made
                                ' from the same row therefore meets the same intCountMod in the
                                ' gap test.
                                intCountMod = intCountMod + 1

                                Try
                                    ' strWorkingMdId is overwritten with the single ID here. The
                                    ' list is already held in strValores and is rebuilt for the
                                    ' next row.
                                    For intDataExist = 0 To UBound(strValores, 1)
                                        strModifiersItemID = strValores(intDataExist)
                                        strWorkingMdId = strValores(intDataExist)
                                        dmoMdid = strValores(intDataExist)
                                        ' The description starts as the ID itself, so a group
                                        ' still gets a button and a record when the lookup returns
                                        ' no row or a blank MdShNm.
                                        dmoMdDesc = strValores(intDataExist)

                                        ' Blank and "0" entries are treated as no modifier and add
                                        ' nothing.
                                        If strModifiersItemID.Trim <> "" And strModifiersItemID.Trim <> "0" Then
                                            ' Looks up one modifier by ID. Only the Id and MdShNm
                                            ' columns of its result are read.
                                            strSQL = "{call spGetSQLSpdtRtModL75106srcExt2(?)}"
                                            ' A separate connection is needed because Ex5 still
                                            ' has its reader open. It is opened and closed once
                                            ' per ID.
                                            Dim _Cmd As OdbcCommand = New OdbcCommand(strSQL, sqlConncnConEvviTix13)
                                            _Cmd.CommandType = System.Data.CommandType.StoredProcedure

                                            'Add the modifier ID 
                                            Try
                                                _Cmd.Parameters.Add("@mdid", OdbcType.NVarChar, 20).Value = strModifiersItemID.Trim
                                            Catch ex As Exception

                                            End Try
                                            Try

                                                ' If Ex13 is already open, Open throws before the
                                                ' reset below. The Catch then closes it,
                                                ' intCountComp keeps the value from the previous ID
                                                ' or row, and the description stays as the ID
                                                ' itself.
                                                sqlConncnConEvviTix13.Open()

                                                ' intCountComp is reset to 0 per ID. When the lookup
                                                ' returns no row, or CLng on Id throws into the
                                                ' Catch before any row set it, it stays 0. With
                                                ' several rows, the last one wins.
                                                intCountComp = 0
                                                bCmdCount = _Cmd.ExecuteReader()
                                                intCountRecheadId = 4
                                                ' With no rows, intCountComp stays at the 0 from the
                                                ' reset and dmoMdDesc stays as the ID. Both values
                                                ' then go into the update and into the XML.
                                                If bCmdCount.HasRows Then
                                                    While bCmdCount.Read
                                                        If String.IsNullOrEmpty(bCmdCount.Item("Id").ToString) = False Then
                                                            ' CLng is reached only when ToString is non-empty,
                                                            ' so DBNull never gets here. A fractional value is
                                                            ' rounded to the nearest even number, for example
                                                            ' 2.5 gives 2.
                                                            intCountComp = CLng(bCmdCount.Item("Id"))
                                                        Else
                                                            ' -1 marks a row with no Id; it is passed to the
                                                            ' update and written to <id> as is.
                                                            intCountComp = -1
                                                        End If
                                                        If String.IsNullOrEmpty(bCmdCount.Item("MdShNm").ToString) = False Then
                                                            ' An empty MdShNm on a later row leaves the value
                                                            ' from an earlier row in place. If no row has a
                                                            ' non-empty MdShNm, the ID itself remains.
                                                            dmoMdDesc = bCmdCount.Item("MdShNm").ToString.Trim
                                                        End If
                                                    End While
                                                End If
                                                ' Closing Ex13 also ends bCmdCount. It has to be
                                                ' closed before the next entry, which opens Ex13
                                                ' again.
                                                sqlConncnConEvviTix13.Close()
                                            Catch ex As Exception
                                                sqlConncnConEvviTix13.Close()
                                            End Try
                                            '===
                                            '=== Add the required modifier items (rows) to the correct table
                                            '===
                                            If dmoAddRequirement = True Then
                                                ' Assigned before the record so that <min> in the
                                                ' XML below reports this group's value.
                                                vlngModifiersMinumum = 0
                                                boolArrrayExist = False
                                                'RequiredModifiers (Minimum Control)
                                                Try
                                                    ' Every array below grows by this rule: index k
                                                    ' holds the k-th recorded group, and one empty slot
                                                    ' is always kept past the last record. For example,
                                                    ' UBound 3 means records at 0 to 2; the count
                                                    ' becomes 4, the array is resized to 0..4, and the
                                                    ' new record goes to index 3.
                                                    intCountCompleted = UBound(vlngModifiersMinumumItem, 1)
                                                Catch e As Exception
                                                    ' boolArrrayExist True here means UBound failed.
                                                    boolArrrayExist = True
                                                    ' On error 9 the array is started at 0..1 and the
                                                    ' first record goes to index 0. Any other error
                                                    ' takes the count left over from the previous array
                                                    ' plus one, so the index follows that array instead
                                                    ' of this one.
                                                    If Err.Number = 9 Then
                                                        intCountCompleted = 1
                                                    Else
                                                        intCountCompleted = intCountCompleted + 1
                                                    End If
                                                End Try
                                                If boolArrrayExist = False Then intCountCompleted = intCountCompleted + 1
                                                ReDim Preserve vlngModifiersMinumumItem(intCountCompleted)
                                                ' In this branch the minimum recorded is always 0,
                                                ' whereas the OLE DB branch stores the row's minimum
                                                ' column.
                                                vlngModifiersMinumumItem(intCountCompleted - 1) = 0
                                                '=====================================
                                                boolArrrayExist = False
                                                Try
                                                    ' Each array computes its index from its own UBound,
                                                    ' so the Min arrays stay aligned row for row only
                                                    ' while they all have the same length. Resizing one
                                                    ' of them elsewhere would shift the pairing.
                                                    intCountCompleted = UBound(vlngModifiersRequiredItemIdMin, 1)
                                                Catch e As Exception
                                                    boolArrrayExist = True
                                                    If Err.Number = 9 Then
                                                        intCountCompleted = 1
                                                    Else
                                                        intCountCompleted = intCountCompleted + 1
                                                    End If
                                                End Try
                                                If boolArrrayExist = False Then intCountCompleted = intCountCompleted + 1
                                                ReDim Preserve vlngModifiersRequiredItemIdMin(intCountCompleted)
                                                ' A Nothing dmoItem makes this Trim throw into the
                                                ' per-row Catch (#40807) after
                                                ' vlngModifiersMinumumItem has already grown by one
                                                ' slot. The rest of that row's entries are then
                                                ' skipped.
                                                vlngModifiersRequiredItemIdMin(intCountCompleted - 1) = dmoItem.Trim '=== The sold item's code
                                                '=====================================
                                                boolArrrayExist = False
                                                Try
                                                    intCountCompleted = UBound(vstrModifiersRequiredRndDocMin, 1)
                                                Catch e As Exception
                                                    boolArrrayExist = True
                                                    If Err.Number = 9 Then
                                                        intCountCompleted = 1
                                                    Else
                                                        intCountCompleted = intCountCompleted + 1
                                                    End If
                                                End Try
                                                If boolArrrayExist = False Then intCountCompleted = intCountCompleted + 1
                                                ReDim Preserve vstrModifiersRequiredRndDocMin(intCountCompleted)
                                                vstrModifiersRequiredRndDocMin(intCountCompleted - 1) = "" '=== The sold item's RndDoc
                                                '=====================================
                                                boolArrrayExist = False
                                                Try
                                                    intCountCompleted = UBound(vlngModifiersRequiredModNameMin, 1)
                                                Catch e As Exception
                                                    boolArrrayExist = True
                                                    If Err.Number = 9 Then
                                                        intCountCompleted = 1
                                                    Else
                                                        intCountCompleted = intCountCompleted + 1
                                                    End If
                                                End Try
                                                If boolArrrayExist = False Then intCountCompleted = intCountCompleted + 1
                                                ReDim Preserve vlngModifiersRequiredModNameMin(intCountCompleted)
                                                ' Holds MdShNm when the lookup gave one and
                                                ' otherwise the ID itself. It is always the text
                                                ' from before the XML character filter further down.
                                                vlngModifiersRequiredModNameMin(intCountCompleted - 1) = dmoMdDesc.Trim
                                                '=====================================
                                                boolArrrayExist = False
                                                Try
                                                    intCountCompleted = UBound(vlngModifiersRequiredGroupIdMin, 1)
                                                Catch e As Exception
                                                    boolArrrayExist = True
                                                    If Err.Number = 9 Then
                                                        intCountCompleted = 1
                                                    Else
                                                        intCountCompleted = intCountCompleted + 1
                                                    End If
                                                End Try
                                                If boolArrrayExist = False Then intCountCompleted = intCountCompleted + 1
                                                ReDim Preserve vlngModifiersRequiredGroupIdMin(intCountCompleted)
                                                ' Holds the single modifier ID taken from strValores
                                                ' for this group, not the whole list.
                                                vlngModifiersRequiredGroupIdMin(intCountCompleted - 1) = strWorkingMdId.Trim
                                                '=====================================
                                                boolArrrayExist = False
                                                Try
                                                    intCountCompleted = UBound(vlngModifiersRowCountItemSelMin, 1)
                                                Catch e As Exception
                                                    boolArrrayExist = True
                                                    If Err.Number = 9 Then
                                                        intCountCompleted = 1
                                                    Else
                                                        intCountCompleted = intCountCompleted + 1
                                                    End If
                                                End Try
                                                If boolArrrayExist = False Then intCountCompleted = intCountCompleted + 1
                                                ReDim Preserve vlngModifiersRowCountItemSelMin(intCountCompleted)
                                                ' Starts at 0, and nothing later in this method
                                                ' changes it.
                                                vlngModifiersRowCountItemSelMin(intCountCompleted - 1) = 0
                                                '=====================================
                                                boolArrrayExist = False
                                                Try
                                                    intCountCompleted = UBound(vboolModifierRequiredAddedMin, 1)
                                                Catch e As Exception
                                                    boolArrrayExist = True
                                                    If Err.Number = 9 Then
                                                        intCountCompleted = 1
                                                    Else
                                                        intCountCompleted = intCountCompleted + 1
                                                    End If
                                                End Try
                                                If boolArrrayExist = False Then intCountCompleted = intCountCompleted + 1
                                                ReDim Preserve vboolModifierRequiredAddedMin(intCountCompleted)
                                                ' In both branches, every Added, Displayed and
                                                ' Deleted entry is written as False, and this method
                                                ' never sets any of them to True.
                                                vboolModifierRequiredAddedMin(intCountCompleted - 1) = False
                                                ' vlngModifierRequiredCompletedMin takes its index
                                                ' from vboolModifierRequiredAddedMin rather than its
                                                ' own UBound, so the two must always have the same
                                                ' length.
                                                ReDim Preserve vlngModifierRequiredCompletedMin(intCountCompleted)
                                                vlngModifierRequiredCompletedMin(intCountCompleted - 1) = 0
                                                '=====================================
                                                boolArrrayExist = False
                                                Try
                                                    intCountCompleted = UBound(vboolModifierRequiredDisplayedMin, 1)
                                                Catch e As Exception
                                                    boolArrrayExist = True
                                                    If Err.Number = 9 Then
                                                        intCountCompleted = 1
                                                    Else
                                                        intCountCompleted = intCountCompleted + 1
                                                    End If
                                                End Try
                                                If boolArrrayExist = False Then intCountCompleted = intCountCompleted + 1
                                                ReDim Preserve vboolModifierRequiredDisplayedMin(intCountCompleted)
                                                vboolModifierRequiredDisplayedMin(intCountCompleted - 1) = False
                                                '=====================================
                                                boolArrrayExist = False
                                                Try
                                                    intCountCompleted = UBound(vboolModifierRequiredDeletedMin, 1)
                                                Catch e As Exception
                                                    boolArrrayExist = True
                                                    If Err.Number = 9 Then
                                                        intCountCompleted = 1
                                                    Else
                                                        intCountCompleted = intCountCompleted + 1
                                                    End If
                                                End Try
                                                If boolArrrayExist = False Then intCountCompleted = intCountCompleted + 1
                                                ReDim Preserve vboolModifierRequiredDeletedMin(intCountCompleted)
                                                vboolModifierRequiredDeletedMin(intCountCompleted - 1) = False

                                            End If
                                            If dmoAddRequirement = True Then
                                                ' Assigned before the record so that <max> reports
                                                ' it; this is the same default as the one stored in
                                                ' vlngModifiersMaximumItem below.
                                                vlngModifiersMaximum = 100 '=== Iniatialize the maximum control/attributte
                                                'RequiredModifiers (Maximum control)
                                                '=====================================
                                                boolArrrayExist = False
                                                Try
                                                    intCountCompleted = UBound(vlngModifiersMaximumItem, 1)
                                                Catch e As Exception
                                                    boolArrrayExist = True
                                                    If Err.Number = 9 Then
                                                        intCountCompleted = 1
                                                    Else
                                                        intCountCompleted = intCountCompleted + 1
                                                    End If
                                                End Try
                                                If boolArrrayExist = False Then intCountCompleted = intCountCompleted + 1
                                                ReDim Preserve vlngModifiersMaximumItem(intCountCompleted)
                                                ' Every group in this branch gets a maximum of 100.
                                                ' The OLE DB branch uses the row's maximum column
                                                ' instead and records nothing when that column is
                                                ' empty.
                                                vlngModifiersMaximumItem(intCountCompleted - 1) = 100
                                                ' vlngModifiersMaximumItemAdded and
                                                ' vlngModifiersMaximumItemCompleted share the index
                                                ' of vlngModifiersMaximumItem and must keep its
                                                ' length.
                                                ReDim Preserve vlngModifiersMaximumItemAdded(intCountCompleted)
                                                vlngModifiersMaximumItemAdded(intCountCompleted - 1) = 0
                                                ReDim Preserve vlngModifiersMaximumItemCompleted(intCountCompleted)
                                                vlngModifiersMaximumItemCompleted(intCountCompleted - 1) = False
                                                '=====================================
                                                boolArrrayExist = False
                                                Try
                                                    intCountCompleted = UBound(vlngModifiersRequiredItemIdMax, 1)
                                                Catch e As Exception
                                                    boolArrrayExist = True
                                                    If Err.Number = 9 Then
                                                        intCountCompleted = 1
                                                    Else
                                                        intCountCompleted = intCountCompleted + 1
                                                    End If
                                                End Try
                                                If boolArrrayExist = False Then intCountCompleted = intCountCompleted + 1
                                                ReDim Preserve vlngModifiersRequiredItemIdMax(intCountCompleted)
                                                ' Every Max record appended in one call carries the
                                                ' same item code, as do the Min and Free records
                                                ' appended in that call.
                                                vlngModifiersRequiredItemIdMax(intCountCompleted - 1) = dmoItem.Trim
                                                '=====================================
                                                boolArrrayExist = False
                                                Try
                                                    intCountCompleted = UBound(vstrModifiersRequiredRndDocMax, 1)
                                                Catch e As Exception
                                                    boolArrrayExist = True
                                                    If Err.Number = 9 Then
                                                        intCountCompleted = 1
                                                    Else
                                                        intCountCompleted = intCountCompleted + 1
                                                    End If
                                                End Try
                                                If boolArrrayExist = False Then intCountCompleted = intCountCompleted + 1
                                                ReDim Preserve vstrModifiersRequiredRndDocMax(intCountCompleted)
                                                vstrModifiersRequiredRndDocMax(intCountCompleted - 1) = "" '=== The sold item's RndDoc
                                                '=====================================
                                                boolArrrayExist = False
                                                Try
                                                    intCountCompleted = UBound(vlngModifiersRequiredModNameMax, 1)
                                                Catch e As Exception
                                                    boolArrrayExist = True
                                                    If Err.Number = 9 Then
                                                        intCountCompleted = 1
                                                    Else
                                                        intCountCompleted = intCountCompleted + 1
                                                    End If
                                                End Try
                                                If boolArrrayExist = False Then intCountCompleted = intCountCompleted + 1
                                                ReDim Preserve vlngModifiersRequiredModNameMax(intCountCompleted)
                                                vlngModifiersRequiredModNameMax(intCountCompleted - 1) = dmoMdDesc.Trim
                                                '=====================================
                                                boolArrrayExist = False
                                                Try
                                                    intCountCompleted = UBound(vlngModifiersRequiredGroupIdMax, 1)
                                                Catch e As Exception
                                                    boolArrrayExist = True
                                                    If Err.Number = 9 Then
                                                        intCountCompleted = 1
                                                    Else
                                                        intCountCompleted = intCountCompleted + 1
                                                    End If
                                                End Try
                                                If boolArrrayExist = False Then intCountCompleted = intCountCompleted + 1
                                                ReDim Preserve vlngModifiersRequiredGroupIdMax(intCountCompleted)
                                                vlngModifiersRequiredGroupIdMax(intCountCompleted - 1) = strWorkingMdId.Trim
                                                '=====================================
                                                boolArrrayExist = False
                                                Try
                                                    intCountCompleted = UBound(vboolModifierRequiredDisplayedMax, 1)
                                                Catch e As Exception
                                                    boolArrrayExist = True
                                                    If Err.Number = 9 Then
                                                        intCountCompleted = 1
                                                    Else
                                                        intCountCompleted = intCountCompleted + 1
                                                    End If
                                                End Try
                                                If boolArrrayExist = False Then intCountCompleted = intCountCompleted + 1
                                                ReDim Preserve vboolModifierRequiredDisplayedMax(intCountCompleted)
                                                vboolModifierRequiredDisplayedMax(intCountCompleted - 1) = False
                                                '=====================================
                                                boolArrrayExist = False
                                                Try
                                                    intCountCompleted = UBound(vboolModifierRequiredDeletedMax, 1)
                                                Catch e As Exception
                                                    boolArrrayExist = True
                                                    If Err.Number = 9 Then
                                                        intCountCompleted = 1
                                                    Else
                                                        intCountCompleted = intCountCompleted + 1
                                                    End If
                                                End Try
                                                If boolArrrayExist = False Then intCountCompleted = intCountCompleted + 1
                                                ReDim Preserve vboolModifierRequiredDeletedMax(intCountCompleted)
                                                vboolModifierRequiredDeletedMax(intCountCompleted - 1) = False
                                                '=====================================
                                                boolArrrayExist = False
                                                Try
                                                    intCountCompleted = UBound(vlngModifiersRowCountItemSelMax, 1)
                                                Catch e As Exception
                                                    boolArrrayExist = True
                                                    If Err.Number = 9 Then
                                                        intCountCompleted = 1
                                                    Else
                                                        intCountCompleted = intCountCompleted + 1
                                                    End If
                                                End Try
                                                If boolArrrayExist = False Then intCountCompleted = intCountCompleted + 1
                                                ReDim Preserve vlngModifiersRowCountItemSelMax(intCountCompleted)
                                                vlngModifiersRowCountItemSelMax(intCountCompleted - 1) = 0
                                            End If
                                            '===
                                            '=== Add the free modifier items (rows) to the correct table
                                            '===
                                            If dmoAddRequirement = True Then
                                                ' Assigned before the record so that <free> reports
                                                ' it.
                                                vlngModifiersFree = 0 '=== Iniatialize the free quantity control/attribute
                                                boolArrrayExist = False
                                                Try
                                                    intCountCompleted = UBound(vlngModifiersFreeItem, 1)
                                                Catch e As Exception
                                                    boolArrrayExist = True
                                                    If Err.Number = 9 Then
                                                        intCountCompleted = 1
                                                    Else
                                                        intCountCompleted = intCountCompleted + 1
                                                    End If
                                                End Try
                                                If boolArrrayExist = False Then intCountCompleted = intCountCompleted + 1
                                                ReDim Preserve vlngModifiersFreeItem(intCountCompleted)
                                                ' Always 0 in this branch. The OLE DB branch stores
                                                ' the row's free column instead.
                                                vlngModifiersFreeItem(intCountCompleted - 1) = 0
                                                ' vlngModifiersFreeItemAdded shares the index of
                                                ' vlngModifiersFreeItem and must keep its length.
                                                ReDim Preserve vlngModifiersFreeItemAdded(intCountCompleted)
                                                vlngModifiersFreeItemAdded(intCountCompleted - 1) = 0
                                                '=====================================
                                                boolArrrayExist = False
                                                Try
                                                    intCountCompleted = UBound(vlngModifiersRequiredItemIdFree, 1)
                                                Catch e As Exception
                                                    boolArrrayExist = True
                                                    If Err.Number = 9 Then
                                                        intCountCompleted = 1
                                                    Else
                                                        intCountCompleted = intCountCompleted + 1
                                                    End If
                                                End Try
                                                If boolArrrayExist = False Then intCountCompleted = intCountCompleted + 1
                                                ReDim Preserve vlngModifiersRequiredItemIdFree(intCountCompleted)
                                                vlngModifiersRequiredItemIdFree(intCountCompleted - 1) = dmoItem.Trim
                                                '=====================================
                                                boolArrrayExist = False
                                                Try
                                                    intCountCompleted = UBound(vstrModifiersRequiredRndDocFree, 1)
                                                Catch e As Exception
                                                    boolArrrayExist = True
                                                    If Err.Number = 9 Then
                                                        intCountCompleted = 1
                                                    Else
                                                        intCountCompleted = intCountCompleted + 1
                                                    End If
                                                End Try
                                                If boolArrrayExist = False Then intCountCompleted = intCountCompleted + 1
                                                ReDim Preserve vstrModifiersRequiredRndDocFree(intCountCompleted)
                                                vstrModifiersRequiredRndDocFree(intCountCompleted - 1) = "" '=== The sold item's RndDoc
                                                boolArrrayExist = False
                                                Try
                                                    intCountCompleted = UBound(vlngModifiersRequiredModNameFree, 1)
                                                Catch e As Exception
                                                    boolArrrayExist = True
                                                    If Err.Number = 9 Then
                                                        intCountCompleted = 1
                                                    Else
                                                        intCountCompleted = intCountCompleted + 1
                                                    End If
                                                End Try
                                                If boolArrrayExist = False Then intCountCompleted = intCountCompleted + 1
                                                ReDim Preserve vlngModifiersRequiredModNameFree(intCountCompleted)
                                                vlngModifiersRequiredModNameFree(intCountCompleted - 1) = dmoMdDesc.Trim
                                                '=====================================
                                                boolArrrayExist = False
                                                Try
                                                    intCountCompleted = UBound(vlngModifiersRequiredGroupIdFree, 1)
                                                Catch e As Exception
                                                    boolArrrayExist = True
                                                    If Err.Number = 9 Then
                                                        intCountCompleted = 1
                                                    Else
                                                        intCountCompleted = intCountCompleted + 1
                                                    End If
                                                End Try
                                                If boolArrrayExist = False Then intCountCompleted = intCountCompleted + 1
                                                ReDim Preserve vlngModifiersRequiredGroupIdFree(intCountCompleted)
                                                vlngModifiersRequiredGroupIdFree(intCountCompleted - 1) = strWorkingMdId.Trim
                                                '=====================================
                                                boolArrrayExist = False
                                                Try
                                                    intCountCompleted = UBound(vlngModifiersRowCountItemSelFree, 1)
                                                Catch e As Exception
                                                    boolArrrayExist = True
                                                    If Err.Number = 9 Then
                                                        intCountCompleted = 1
                                                    Else
                                                        intCountCompleted = intCountCompleted + 1
                                                    End If
                                                End Try
                                                If boolArrrayExist = False Then intCountCompleted = intCountCompleted + 1
                                                ReDim Preserve vlngModifiersRowCountItemSelFree(intCountCompleted)
                                                vlngModifiersRowCountItemSelFree(intCountCompleted - 1) = 0
                                            End If
                                            ' dmoMdDesc started as the non-blank ID, and MdShNm
                                            ' replaces it only when non-empty. This test is
                                            ' therefore False only when MdShNm is all spaces. Even
                                            ' then, the Min, Max and Free records above are
                                            ' already appended, but no button or XML record is
                                            ' produced.
                                            If dmoMdDesc.Trim <> "" Then
                                                ' All buttons share one Click handler, and the Tag
                                                ' holding intRow is the only value that tells them
                                                ' apart.
                                                Dim menuItem As New ToolStripButton
                                                ' The button shows the unfiltered description, so
                                                ' characters dropped from the XML copy below, such
                                                ' as & or accented letters, still appear on the
                                                ' button.
                                                menuItem.Text = dmoMdDesc.Trim
                                                menuItem.TextAlign = ContentAlignment.BottomLeft
                                                ' Stored as a boxed Integer, with the value intRow
                                                ' has before the increment further down.
                                                menuItem.Tag = intRow
                                                ctToolBarModifiers.Items.Add(menuItem)
                                                ' Each pass creates a new button, so each button
                                                ' gets the handler exactly once.
                                                AddHandler menuItem.Click, AddressOf ToolStripButtonBarModifiers_Click

                                                ' Third stored procedure call: it writes intRow as
                                                ' the menu number of the modifier identified by Id
                                                ' and modifier ID.
                                                strSQLPreSet = "{call SpUpdatedMenuId75106b (?,?,?)}"
                                                ' Ex6 is used because Ex5 still has its reader open.
                                                ' The three ? placeholders are bound by position in
                                                ' the order the parameters are added: intCountComp,
                                                ' the modifier ID, then intRow.
                                                Dim aCmd As OdbcCommand = New OdbcCommand(strSQLPreSet, sqlConncnConEvviTix6)
                                                aCmd.CommandType = System.Data.CommandType.StoredProcedure
                                                Try
                                                    ' The Id sent is the looked-up Id, 0 when the lookup
                                                    ' returned no row, -1 when a row had an empty Id,
                                                    ' or, if Ex13 failed to open, the value left over
                                                    ' from the previous entry.
                                                    aCmd.Parameters.Add("@pid", OdbcType.Int).Value = intCountComp
                                                    aCmd.Parameters.Add("@pmdId", OdbcType.NVarChar, 20).Value = strModifiersItemID.Trim
                                                    aCmd.Parameters.Add("@pIdmnu", OdbcType.Int).Value = intRow
                                                Catch ex As Exception
                                                    ' Exit Sub here returns before modifier.xml is
                                                    ' written, and the old file was already deleted at
                                                    ' the start.
                                                    aCmd.Dispose()
                                                    ' Exit Sub also skips the Close of Ex5 at the end of
                                                    ' the read loop, so Ex5 and its reader stay open
                                                    ' after this return.
                                                    Exit Sub
                                                End Try
                                                Try
                                                    ' If Ex6 is already open, Open throws and the Catch
                                                    ' closes it. Only this group's update is lost, and
                                                    ' the next group opens Ex6 normally.
                                                    sqlConncnConEvviTix6.Open()
                                                    aCmd.ExecuteNonQuery()
                                                    sqlConncnConEvviTix6.Close()
                                                Catch exa As Exception
                                                    ' A failed update is swallowed; the button and the
                                                    ' XML record are still produced.
                                                    sqlConncnConEvviTix6.Close()
                                                End Try
                                                ' Keeps only ASCII letters, digits and spaces, and
                                                ' turns a hyphen into a space, so the description
                                                ' goes into the XML string without markup
                                                ' characters. For example, "Salsa & Chips-Large"
                                                ' becomes "Salsa  Chips Large", with the two inner
                                                ' spaces kept.
                                                Dim PrefMDS01S1 As String = ""
                                                Dim pos As Integer = 0
                                                Dim Ch As String = ""
                                                PrefMDS01S1 = ""
                                                Ch = ""
                                                ' Mid is 1-based, so pos runs from 1 to the trimmed
                                                ' length. An empty description cannot reach this
                                                ' loop because of the test above.
                                                For pos = 1 To dmoMdDesc.Trim.Length
                                                    Ch = Mid(dmoMdDesc.Trim, pos, 1)
                                                    ' Any character outside these ranges is dropped,
                                                    ' including accented letters: "Jalapeño" becomes
                                                    ' "Jalapeo".
                                                    If (Asc(Ch) >= 65 And Asc(Ch) <= 90) Or (Asc(Ch) >= 97 And Asc(Ch) <= 122) Or (Asc(Ch) >= 48 And Asc(Ch) <= 57) Or Asc(Ch) = 32 Then
                                                        PrefMDS01S1 = PrefMDS01S1 & Ch
                                                    Else
                                                        ' The hyphen is the only character turned into a
                                                        ' space. All other punctuation is dropped outright,
                                                        ' so "A/B-C" becomes "AB C".
                                                        If Ch.Trim = "-" Then
                                                            PrefMDS01S1 = PrefMDS01S1 & " "
                                                        End If
                                                    End If
                                                Next
                                                ' If nothing survives the filter, the unfiltered
                                                ' description is kept. Only the XML copy is
                                                ' filtered; the button text and the name arrays
                                                ' already hold the original.
                                                If PrefMDS01S1.Trim <> "" Then dmoMdDesc = PrefMDS01S1.Trim

                                                ' The element name carries intRow, e.g. <Modifier3>,
                                                ' so each group gets a differently named element
                                                ' under <Submodifiers>.
                                                xmlStr = xmlStr & "<Modifier" & intRow.ToString.Trim & ">"
                                                ' Carries the same intCountComp value that was sent
                                                ' to the update, including 0 or -1.
                                                xmlStr = xmlStr & "<id>" & intCountComp.ToString.Trim & "</id>"
                                                xmlStr = xmlStr & "<grp>" & intRow.ToString.Trim & "</grp>"
                                                ' SecurityElement.Escape replaces the XML markup
                                                ' characters in the ID with entity references before
                                                ' it is appended to the string.
                                                xmlStr = xmlStr & "<mdid>" & System.Security.SecurityElement.Escape(strModifiersItemID.Trim) & "</mdid>"
                                                xmlStr = xmlStr & "<idmnu>" & intRow.ToString.Trim & "</idmnu>"
                                                ' The description has already passed the character
                                                ' filter, but Escape is still applied. It matters
                                                ' when nothing survived the filter and the
                                                ' unfiltered text was kept.
                                                xmlStr = xmlStr & "<moddsc>" & System.Security.SecurityElement.Escape(dmoMdDesc.Trim) & "</moddsc>"
                                                ' When dmoAddRequirement is False,
                                                ' vlngModifiersMaximum, vlngModifiersMinumum and
                                                ' vlngModifiersFree are not assigned in this method.
                                                ' These three elements then carry whatever values
                                                ' the fields already held.
                                                xmlStr = xmlStr & "<max>" & vlngModifiersMaximum.ToString.Trim & "</max>"
                                                xmlStr = xmlStr & "<min>" & vlngModifiersMinumum.ToString.Trim & "</min>"
                                                xmlStr = xmlStr & "<free>" & vlngModifiersFree.ToString.Trim & "</free>"
                                                ' The closing tag uses the same intRow as the
                                                ' opening tag, because intRow is only increased
                                                ' after it.
                                                xmlStr = xmlStr & "</Modifier" & intRow.ToString.Trim & ">"
                                                ' intRow moves on only when a button is made, so
                                                ' blank, "0" and all-space entries use no number.
                                                intRow = intRow + 1
                                                ' The extra step leaves a gap in the numbering while
                                                ' fewer rows have been counted than the last filled
                                                ' column position. For example, a first row with
                                                ' mdfsc1 and mdfsc2 filled gives intCountMod 1 and
                                                ' intCountPosModifier 2, so its buttons get 1 and 3
                                                ' and intRow moves to 5. A second row with only
                                                ' mdfsc1 then gives 2 < 1, which is False, so its
                                                ' button gets 5 and intRow moves to 6.
                                                If intCountMod < intCountPosModifier Then
                                                    intRow = intRow + 1
                                                End If
                                            End If
                                        End If

                                    Next
                                Catch ex As Exception

                                    ' An error on one row is reported, and the read moves on to
                                    ' the next row. Any IDs of that row after the failing one are
                                    ' skipped.
                                    MsgBox("Error #40807 " & Err.Description & ". Please contact your system manager. " & intCountRecheadId)
                                End Try
                            End If
                        End While
                    End If
                    ' Closing Ex5 also ends the reader bCmd. This must happen before a later call
                    ' opens Ex5 again.
                    sqlConncnConEvviTix5.Close()
                Catch ex As Exception
                    ' A failed read closes the connection and falls through to the save, so
                    ' modifier.xml holds the groups read before the failure.
                    sqlConncnConEvviTix5.Close()
                End Try
            Else
                ' As in the SQL Server path, the groups are those named in the five slots of the
                ' item's rows, read in descending MdId order. Each row is one group here rather
                ' than a list of IDs.
                strSQL = "select m.* from dtRtModL75106 m, dtRtPxPr75701 r where r.Itmcd = ? and (m.MdId = r.mdfsc1 or m.MdId = r.mdfsc2 or m.MdId = r.mdfsc3 or m.MdId = r.mdfsc4 or m.MdId = r.mdfsc5) " & _
                         " order by m.MdId DESC"
                Try
                    ' A new connection object replaces the field on every call. If the constructor
                    ' throws, the Catch swallows it and the field keeps whatever object it held
                    ' before.
                    OledbConnEvviTix5 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                Catch ex As Exception

                End Try

                ' The command binds to whichever object OledbConnEvviTix5 holds after the
                ' assignment above.
                Dim _CommandOle As OleDbCommand = New OleDbCommand(strSQL, OledbConnEvviTix5)
                _CommandOle.CommandType = System.Data.CommandType.Text
                ' Unlike the ODBC path, this Add is not inside its own Try. A Nothing dmoItem
                ' therefore throws straight to the outer Catch, and no modifier.xml is written.
                _CommandOle.Parameters.Add("@Itmcd", OleDbType.VarWChar).Value = dmoItem.Trim
                Try
                    ' If this Open fails, the Catch at the end of this branch closes the
                    ' connection and the save still runs with an empty root.
                    OledbConnEvviTix5.Open()

                    bCmdOle = _CommandOle.ExecuteReader()
                    intCountRecheadId = 4
                    If bCmdOle.HasRows Then
                        vboolModifiersItemDisplayed = True
                        While bCmdOle.Read

                            ' Rows with an empty MdId are skipped completely: they get no count,
                            ' no records and no button.
                            If String.IsNullOrEmpty(bCmdOle.Item("MdId").ToString) = False Then
                                intCountMod = intCountMod + 1
                                ' strWorkingMdId feeds the GroupId arrays, and dmoMdid feeds the
                                ' update parameter and <mdid>. Both hold the same trimmed MdId.
                                strWorkingMdId = bCmdOle.Item("MdId").ToString.Trim
                                dmoMdid = bCmdOle.Item("MdId").ToString.Trim
                                If String.IsNullOrEmpty(bCmdOle.Item("id").ToString) = False Then
                                    ' -1 marks a row with no id; it is concatenated into the
                                    ' update and written to <id>.
                                    intCountComp = CLng(bCmdOle.Item("id"))
                                Else
                                    intCountComp = -1
                                End If
                                If String.IsNullOrEmpty(bCmdOle.Item("mdshnm").ToString) = False Then
                                    dmoMdDesc = bCmdOle.Item("mdshnm").ToString.Trim
                                Else
                                    ' Reset to "" for every row, so unlike the ODBC branch there
                                    ' is no fallback to the ID as the description.
                                    dmoMdDesc = ""
                                End If
                                ' Minimum, maximum and free are each recorded only when their
                                ' column is non-empty. In this branch the Min, Max and Free tables
                                ' can therefore end up with different lengths, and the same index
                                ' need not mean the same group in all three. A NULL column goes
                                ' into the XML as 0.
                                vlngModifiersMinumum = 0
                                vlngModifiersMaximum = 0
                                vlngModifiersFree = 0
                                ' The three values are assigned from the row only inside the
                                ' dmoAddRequirement tests. With dmoAddRequirement False, this
                                ' branch therefore writes 0 to <min>, <max> and <free> even when
                                ' the columns hold values.
                                If String.IsNullOrEmpty(bCmdOle.Item("minimum").ToString) = False Then
                                    If dmoAddRequirement = True Then
                                        ' CLng throws on a non-numeric value. The Catch around the
                                        ' read then ends the loop, and the file is saved with the
                                        ' groups read before it.
                                        vlngModifiersMinumum = CLng(bCmdOle.Item("minimum"))
                                        boolArrrayExist = False
                                        Try
                                            intCountCompleted = UBound(vlngModifiersMinumumItem, 1)
                                        Catch e As Exception
                                            boolArrrayExist = True
                                            If Err.Number = 9 Then
                                                intCountCompleted = 1
                                            Else
                                                intCountCompleted = intCountCompleted + 1
                                            End If
                                        End Try
                                        If boolArrrayExist = False Then intCountCompleted = intCountCompleted + 1
                                        ReDim Preserve vlngModifiersMinumumItem(intCountCompleted)
                                        ' Reads the column a second time rather than reusing
                                        ' vlngModifiersMinumum. Both come from the same row value.
                                        vlngModifiersMinumumItem(intCountCompleted - 1) = CLng(bCmdOle.Item("minimum"))
                                        '=====================================
                                        boolArrrayExist = False
                                        Try
                                            intCountCompleted = UBound(vlngModifiersRequiredItemIdMin, 1)
                                        Catch e As Exception
                                            boolArrrayExist = True
                                            If Err.Number = 9 Then
                                                intCountCompleted = 1
                                            Else
                                                intCountCompleted = intCountCompleted + 1
                                            End If
                                        End Try
                                        If boolArrrayExist = False Then intCountCompleted = intCountCompleted + 1
                                        ReDim Preserve vlngModifiersRequiredItemIdMin(intCountCompleted)
                                        vlngModifiersRequiredItemIdMin(intCountCompleted - 1) = dmoItem.Trim '=== The sold item's code
                                        '=====================================
                                        boolArrrayExist = False
                                        Try
                                            intCountCompleted = UBound(vstrModifiersRequiredRndDocMin, 1)
                                        Catch e As Exception
                                            boolArrrayExist = True
                                            If Err.Number = 9 Then
                                                intCountCompleted = 1
                                            Else
                                                intCountCompleted = intCountCompleted + 1
                                            End If
                                        End Try
                                        If boolArrrayExist = False Then intCountCompleted = intCountCompleted + 1
                                        ReDim Preserve vstrModifiersRequiredRndDocMin(intCountCompleted)
                                        vstrModifiersRequiredRndDocMin(intCountCompleted - 1) = "" '=== The sold item's RndDoc
                                        '=====================================
                                        boolArrrayExist = False
                                        Try
                                            intCountCompleted = UBound(vlngModifiersRequiredModNameMin, 1)
                                        Catch e As Exception
                                            boolArrrayExist = True
                                            If Err.Number = 9 Then
                                                intCountCompleted = 1
                                            Else
                                                intCountCompleted = intCountCompleted + 1
                                            End If
                                        End Try
                                        If boolArrrayExist = False Then intCountCompleted = intCountCompleted + 1
                                        ReDim Preserve vlngModifiersRequiredModNameMin(intCountCompleted)
                                        vlngModifiersRequiredModNameMin(intCountCompleted - 1) = dmoMdDesc.Trim
                                        '=====================================
                                        boolArrrayExist = False
                                        Try
                                            intCountCompleted = UBound(vlngModifiersRequiredGroupIdMin, 1)
                                        Catch e As Exception
                                            boolArrrayExist = True
                                            If Err.Number = 9 Then
                                                intCountCompleted = 1
                                            Else
                                                intCountCompleted = intCountCompleted + 1
                                            End If
                                        End Try
                                        If boolArrrayExist = False Then intCountCompleted = intCountCompleted + 1
                                        ReDim Preserve vlngModifiersRequiredGroupIdMin(intCountCompleted)
                                        ' Holds this row's MdId.
                                        vlngModifiersRequiredGroupIdMin(intCountCompleted - 1) = strWorkingMdId.Trim
                                        '=====================================
                                        boolArrrayExist = False
                                        Try
                                            intCountCompleted = UBound(vlngModifiersRowCountItemSelMin, 1)
                                        Catch e As Exception
                                            boolArrrayExist = True
                                            If Err.Number = 9 Then
                                                intCountCompleted = 1
                                            Else
                                                intCountCompleted = intCountCompleted + 1
                                            End If
                                        End Try
                                        If boolArrrayExist = False Then intCountCompleted = intCountCompleted + 1
                                        ReDim Preserve vlngModifiersRowCountItemSelMin(intCountCompleted)
                                        vlngModifiersRowCountItemSelMin(intCountCompleted - 1) = 0
                                        '=====================================
                                        boolArrrayExist = False
                                        Try
                                            intCountCompleted = UBound(vboolModifierRequiredAddedMin, 1)
                                        Catch e As Exception
                                            boolArrrayExist = True
                                            If Err.Number = 9 Then
                                                intCountCompleted = 1
                                            Else
                                                intCountCompleted = intCountCompleted + 1
                                            End If
                                        End Try
                                        If boolArrrayExist = False Then intCountCompleted = intCountCompleted + 1
                                        ReDim Preserve vboolModifierRequiredAddedMin(intCountCompleted)
                                        vboolModifierRequiredAddedMin(intCountCompleted - 1) = False
                                        ReDim Preserve vlngModifierRequiredCompletedMin(intCountCompleted)
                                        vlngModifierRequiredCompletedMin(intCountCompleted - 1) = 0
                                        '=====================================
                                        boolArrrayExist = False
                                        Try
                                            intCountCompleted = UBound(vboolModifierRequiredDisplayedMin, 1)
                                        Catch e As Exception
                                            boolArrrayExist = True
                                            If Err.Number = 9 Then
                                                intCountCompleted = 1
                                            Else
                                                intCountCompleted = intCountCompleted + 1
                                            End If
                                        End Try
                                        If boolArrrayExist = False Then intCountCompleted = intCountCompleted + 1
                                        ReDim Preserve vboolModifierRequiredDisplayedMin(intCountCompleted)
                                        vboolModifierRequiredDisplayedMin(intCountCompleted - 1) = False
                                        '=====================================
                                        boolArrrayExist = False
                                        Try
                                            intCountCompleted = UBound(vboolModifierRequiredDeletedMin, 1)
                                        Catch e As Exception
                                            boolArrrayExist = True
                                            If Err.Number = 9 Then
                                                intCountCompleted = 1
                                            Else
                                                intCountCompleted = intCountCompleted + 1
                                            End If
                                        End Try
                                        If boolArrrayExist = False Then intCountCompleted = intCountCompleted + 1
                                        ReDim Preserve vboolModifierRequiredDeletedMin(intCountCompleted)
                                        vboolModifierRequiredDeletedMin(intCountCompleted - 1) = False
                                    End If
                                End If
                                ' An empty maximum column leaves <max> at 0 and adds no Max
                                ' record, while the ODBC branch always records 100.
                                If String.IsNullOrEmpty(bCmdOle.Item("maximum").ToString) = False Then
                                    If dmoAddRequirement = True Then
                                        vlngModifiersMaximum = CLng(bCmdOle.Item("maximum"))
                                        '===
                                        boolArrrayExist = False
                                        Try
                                            intCountCompleted = UBound(vlngModifiersMaximumItem, 1)
                                        Catch e As Exception
                                            boolArrrayExist = True
                                            If Err.Number = 9 Then
                                                intCountCompleted = 1
                                            Else
                                                intCountCompleted = intCountCompleted + 1
                                            End If
                                        End Try
                                        If boolArrrayExist = False Then intCountCompleted = intCountCompleted + 1
                                        ReDim Preserve vlngModifiersMaximumItem(intCountCompleted)
                                        ' Same growth rule as the minimum block.
                                        ' vlngModifiersMaximumItemAdded and
                                        ' vlngModifiersMaximumItemCompleted take this index and
                                        ' must keep this array's length.
                                        vlngModifiersMaximumItem(intCountCompleted - 1) = CLng(bCmdOle.Item("maximum"))
                                        ReDim Preserve vlngModifiersMaximumItemAdded(intCountCompleted)
                                        vlngModifiersMaximumItemAdded(intCountCompleted - 1) = 0
                                        ReDim Preserve vlngModifiersMaximumItemCompleted(intCountCompleted)
                                        vlngModifiersMaximumItemCompleted(intCountCompleted - 1) = False
                                        '=====================================
                                        boolArrrayExist = False
                                        Try
                                            intCountCompleted = UBound(vlngModifiersRequiredItemIdMax, 1)
                                        Catch e As Exception
                                            boolArrrayExist = True
                                            If Err.Number = 9 Then
                                                intCountCompleted = 1
                                            Else
                                                intCountCompleted = intCountCompleted + 1
                                            End If
                                        End Try
                                        If boolArrrayExist = False Then intCountCompleted = intCountCompleted + 1
                                        ReDim Preserve vlngModifiersRequiredItemIdMax(intCountCompleted)
                                        vlngModifiersRequiredItemIdMax(intCountCompleted - 1) = dmoItem.Trim
                                        '=====================================
                                        boolArrrayExist = False
                                        Try
                                            intCountCompleted = UBound(vstrModifiersRequiredRndDocMax, 1)
                                        Catch e As Exception
                                            boolArrrayExist = True
                                            If Err.Number = 9 Then
                                                intCountCompleted = 1
                                            Else
                                                intCountCompleted = intCountCompleted + 1
                                            End If
                                        End Try
                                        If boolArrrayExist = False Then intCountCompleted = intCountCompleted + 1
                                        ReDim Preserve vstrModifiersRequiredRndDocMax(intCountCompleted)
                                        vstrModifiersRequiredRndDocMax(intCountCompleted - 1) = "" '=== The sold item's RndDoc
                                        '=====================================
                                        boolArrrayExist = False
                                        Try
                                            intCountCompleted = UBound(vlngModifiersRequiredModNameMax, 1)
                                        Catch e As Exception
                                            boolArrrayExist = True
                                            If Err.Number = 9 Then
                                                intCountCompleted = 1
                                            Else
                                                intCountCompleted = intCountCompleted + 1
                                            End If
                                        End Try
                                        If boolArrrayExist = False Then intCountCompleted = intCountCompleted + 1
                                        ReDim Preserve vlngModifiersRequiredModNameMax(intCountCompleted)
                                        ' dmoMdDesc was already trimmed when it was read, so this
                                        ' holds the same text as the Min and Free name records.
                                        vlngModifiersRequiredModNameMax(intCountCompleted - 1) = dmoMdDesc
                                        '=====================================
                                        boolArrrayExist = False
                                        Try
                                            intCountCompleted = UBound(vlngModifiersRequiredGroupIdMax, 1)
                                        Catch e As Exception
                                            boolArrrayExist = True
                                            If Err.Number = 9 Then
                                                intCountCompleted = 1
                                            Else
                                                intCountCompleted = intCountCompleted + 1
                                            End If
                                        End Try
                                        If boolArrrayExist = False Then intCountCompleted = intCountCompleted + 1
                                        ReDim Preserve vlngModifiersRequiredGroupIdMax(intCountCompleted)
                                        vlngModifiersRequiredGroupIdMax(intCountCompleted - 1) = strWorkingMdId.Trim
                                        '=====================================
                                        boolArrrayExist = False
                                        Try
                                            intCountCompleted = UBound(vboolModifierRequiredDisplayedMax, 1)
                                        Catch e As Exception
                                            boolArrrayExist = True
                                            If Err.Number = 9 Then
                                                intCountCompleted = 1
                                            Else
                                                intCountCompleted = intCountCompleted + 1
                                            End If
                                        End Try
                                        If boolArrrayExist = False Then intCountCompleted = intCountCompleted + 1
                                        ReDim Preserve vboolModifierRequiredDisplayedMax(intCountCompleted)
                                        vboolModifierRequiredDisplayedMax(intCountCompleted - 1) = False
                                        '=====================================
                                        boolArrrayExist = False
                                        Try
                                            intCountCompleted = UBound(vboolModifierRequiredDeletedMax, 1)
                                        Catch e As Exception
                                            boolArrrayExist = True
                                            If Err.Number = 9 Then
                                                intCountCompleted = 1
                                            Else
                                                intCountCompleted = intCountCompleted + 1
                                            End If
                                        End Try
                                        If boolArrrayExist = False Then intCountCompleted = intCountCompleted + 1
                                        ReDim Preserve vboolModifierRequiredDeletedMax(intCountCompleted)
                                        vboolModifierRequiredDeletedMax(intCountCompleted - 1) = False
                                        '=====================================
                                        boolArrrayExist = False
                                        Try
                                            intCountCompleted = UBound(vlngModifiersRowCountItemSelMax, 1)
                                        Catch e As Exception
                                            boolArrrayExist = True
                                            If Err.Number = 9 Then
                                                intCountCompleted = 1
                                            Else
                                                intCountCompleted = intCountCompleted + 1
                                            End If
                                        End Try
                                        If boolArrrayExist = False Then intCountCompleted = intCountCompleted + 1
                                        ReDim Preserve vlngModifiersRowCountItemSelMax(intCountCompleted)
                                        vlngModifiersRowCountItemSelMax(intCountCompleted - 1) = 0
                                    End If
                                End If
                                ' An empty free column adds no Free record and leaves <free> at 0.
                                If String.IsNullOrEmpty(bCmdOle.Item("free").ToString) = False Then
                                    If dmoAddRequirement = True Then
                                        vlngModifiersFree = CLng(bCmdOle.Item("free"))
                                        boolArrrayExist = False
                                        Try
                                            intCountCompleted = UBound(vlngModifiersFreeItem, 1)
                                        Catch e As Exception
                                            boolArrrayExist = True
                                            If Err.Number = 9 Then
                                                intCountCompleted = 1
                                            Else
                                                intCountCompleted = intCountCompleted + 1
                                            End If
                                        End Try
                                        If boolArrrayExist = False Then intCountCompleted = intCountCompleted + 1
                                        ReDim Preserve vlngModifiersFreeItem(intCountCompleted)
                                        ' vlngModifiersFreeItemAdded takes this index and must
                                        ' keep the length of vlngModifiersFreeItem.
                                        vlngModifiersFreeItem(intCountCompleted - 1) = CLng(bCmdOle.Item("free"))
                                        ReDim Preserve vlngModifiersFreeItemAdded(intCountCompleted)
                                        vlngModifiersFreeItemAdded(intCountCompleted - 1) = 0
                                        '=====================================
                                        boolArrrayExist = False
                                        Try
                                            intCountCompleted = UBound(vlngModifiersRequiredItemIdFree, 1)
                                        Catch e As Exception
                                            boolArrrayExist = True
                                            If Err.Number = 9 Then
                                                intCountCompleted = 1
                                            Else
                                                intCountCompleted = intCountCompleted + 1
                                            End If
                                        End Try
                                        If boolArrrayExist = False Then intCountCompleted = intCountCompleted + 1
                                        ReDim Preserve vlngModifiersRequiredItemIdFree(intCountCompleted)
                                        vlngModifiersRequiredItemIdFree(intCountCompleted - 1) = dmoItem.Trim
                                        '=====================================
                                        boolArrrayExist = False
                                        Try
                                            intCountCompleted = UBound(vstrModifiersRequiredRndDocFree, 1)
                                        Catch e As Exception
                                            boolArrrayExist = True
                                            If Err.Number = 9 Then
                                                intCountCompleted = 1
                                            Else
                                                intCountCompleted = intCountCompleted + 1
                                            End If
                                        End Try
                                        If boolArrrayExist = False Then intCountCompleted = intCountCompleted + 1
                                        ReDim Preserve vstrModifiersRequiredRndDocFree(intCountCompleted)
                                        vstrModifiersRequiredRndDocFree(intCountCompleted - 1) = "" '=== The sold item's RndDoc
                                        '=====================================
                                        boolArrrayExist = False
                                        Try
                                            intCountCompleted = UBound(vlngModifiersRequiredModNameFree, 1)
                                        Catch e As Exception
                                            boolArrrayExist = True
                                            If Err.Number = 9 Then
                                                intCountCompleted = 1
                                            Else
                                                intCountCompleted = intCountCompleted + 1
                                            End If
                                        End Try
                                        If boolArrrayExist = False Then intCountCompleted = intCountCompleted + 1
                                        ReDim Preserve vlngModifiersRequiredModNameFree(intCountCompleted)
                                        vlngModifiersRequiredModNameFree(intCountCompleted - 1) = dmoMdDesc.Trim
                                        '=====================================
                                        boolArrrayExist = False
                                        Try
                                            intCountCompleted = UBound(vlngModifiersRequiredGroupIdFree, 1)
                                        Catch e As Exception
                                            boolArrrayExist = True
                                            If Err.Number = 9 Then
                                                intCountCompleted = 1
                                            Else
                                                intCountCompleted = intCountCompleted + 1
                                            End If
                                        End Try
                                        If boolArrrayExist = False Then intCountCompleted = intCountCompleted + 1
                                        ReDim Preserve vlngModifiersRequiredGroupIdFree(intCountCompleted)
                                        vlngModifiersRequiredGroupIdFree(intCountCompleted - 1) = strWorkingMdId.Trim
                                        '=====================================
                                        boolArrrayExist = False
                                        Try
                                            intCountCompleted = UBound(vlngModifiersRowCountItemSelFree, 1)
                                        Catch e As Exception
                                            boolArrrayExist = True
                                            If Err.Number = 9 Then
                                                intCountCompleted = 1
                                            Else
                                                intCountCompleted = intCountCompleted + 1
                                            End If
                                        End Try
                                        If boolArrrayExist = False Then intCountCompleted = intCountCompleted + 1
                                        ReDim Preserve vlngModifiersRowCountItemSelFree(intCountCompleted)
                                        vlngModifiersRowCountItemSelFree(intCountCompleted - 1) = 0
                                    End If
                                End If
                                ' dmoMdDesc is "" when mdshnm is empty, so such a row keeps its
                                ' records above but gets no button, no update and no XML record.
                                ' Here mdshnm goes into the XML without the character filter;
                                ' markup characters such as & or < are escaped instead.
                                If dmoMdDesc.Trim <> "" Then
                                    Dim menuItem As New ToolStripButton
                                    menuItem.Text = dmoMdDesc.Trim
                                    menuItem.TextAlign = ContentAlignment.BottomLeft
                                    menuItem.Tag = intRow
                                    ctToolBarModifiers.Items.Add(menuItem)
                                    AddHandler menuItem.Click, AddressOf ToolStripButtonBarModifiers_Click
                                    ' intRow and intCountComp are numeric and concatenated into
                                    ' the text; only mdId is bound, through the single ?. OLE DB
                                    ' binds by position, so the "@mdId" name is not matched.
                                    strSQL = "Update dtRtModL75106 set IdMnu = " & intRow & " where id = " & intCountComp & " and mdId = ?"
                                    Try
                                        ' A new connection object is made for every group. Exit
                                        ' Sub in the Catch also skips closing OledbConnEvviTix5,
                                        ' which then stays open with its reader.
                                        OledbConnEvviTix6 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                                    Catch ex As Exception
                                        ' Exit Sub here returns before modifier.xml is written,
                                        ' and the old file was already deleted at the start.
                                        Exit Sub
                                    End Try
                                    Dim _CommandIdMenu As OleDbCommand = New OleDbCommand(strSQL, OledbConnEvviTix6)
                                    _CommandIdMenu.CommandType = System.Data.CommandType.Text
                                    ' AddWithValue takes its type from the string value, and it
                                    ' fills the single ? by position.
                                    _CommandIdMenu.Parameters.AddWithValue("@mdId", dmoMdid)
                                    Try
                                        ' A failed update is swallowed; the button and the XML
                                        ' record are still produced.
                                        OledbConnEvviTix6.Open()
                                        _CommandIdMenu.ExecuteNonQuery()
                                        OledbConnEvviTix6.Close()
                                    Catch ex As Exception
                                        OledbConnEvviTix6.Close()
                                    End Try

                                    xmlStr = xmlStr & "<Modifier" & intRow.ToString.Trim & ">"
                                    xmlStr = xmlStr & "<id>" & intCountComp.ToString.Trim & "</id>"
                                    xmlStr = xmlStr & "<grp>" & intRow.ToString.Trim & "</grp>"
                                    ' Uses dmoMdid, the same trimmed MdId that was bound to the
                                    ' update above.
                                    xmlStr = xmlStr & "<mdid>" & System.Security.SecurityElement.Escape(dmoMdid.Trim) & "</mdid>"
                                    xmlStr = xmlStr & "<idmnu>" & intRow.ToString.Trim & "</idmnu>"
                                    xmlStr = xmlStr & "<moddsc>" & System.Security.SecurityElement.Escape(dmoMdDesc.Trim) & "</moddsc>"
                                    xmlStr = xmlStr & "<max>" & vlngModifiersMaximum.ToString.Trim & "</max>"
                                    xmlStr = xmlStr & "<min>" & vlngModifiersMinumum.ToString.Trim & "</min>"
                                    xmlStr = xmlStr & "<free>" & vlngModifiersFree.ToString.Trim & "</free>"
                                    xmlStr = xmlStr & "</Modifier" & intRow.ToString.Trim & ">"

                                    ' Each OLE DB group that gets a button takes the next number.
                                    ' Rows with an empty MdId or an empty mdshnm take no number.
                                    intRow = intRow + 1
                                    ' intCountPosModifier is only set in the ODBC path and stays 0
                                    ' here. This test never adds a gap, so the numbers run 1, 2,
                                    ' 3.
                                    If intCountMod < intCountPosModifier Then
                                        intRow = intRow + 1
                                    End If
                                End If
                            End If
                        End While
                    End If
                    ' The reader is closed only on this normal path; the Catch below closes just
                    ' the connection.
                    OledbConnEvviTix5.Close()
                    bCmdOle.Close()
                Catch ex As Exception
                    ' As in the ODBC branch, a failed read falls through to the save with the
                    ' groups read so far.
                    OledbConnEvviTix5.Close()
                End Try
            End If

            ' With no groups the result is an empty <Submodifiers></Submodifiers> root, which
            ' still loads and is saved.
            xmlStr = xmlStr & "</Submodifiers>"

            ' LoadXml throws on any text that is not well-formed, for example an ID containing <.
            ' The Catch below then reports it, and no file is written.
            XmlDoc.LoadXml(xmlStr)
            ' The file is written to the same working-directory path that was deleted at the
            ' start. A failing save, for example when there is no write access, ends in message
            ' #445461.
            XmlDoc.Save(Directory.GetCurrentDirectory & "\modifier.xml")

        Catch ex As Exception
            ' The trailing number is intCountRecheadId: 0 when the failure came before any reader
            ' opened, 4 after.
            MsgBox("Error #445461" & Err.Description & ". Please contact your system manager. " & intCountRecheadId)
        End Try
    End Sub
End Class
