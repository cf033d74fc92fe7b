Imports System.Data.Odbc

Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows the modifiers of item dmoItem as buttons on ctToolBarModifiers, stores their new IdMnu
    ''' numbers in the database and writes them to modifier.xml in the current directory. When
    ''' dmoAddRequirement is True it also appends each modifier's minimum, maximum and free rules to
    ''' the form's requirement arrays, each entry tagged with dmoItem, dmoRndDoc and dmoRecNo. This
    ''' method only appends to those arrays, so repeated calls add more entries. When pTypeMultiCpny
    ''' is 1 the stored procedures are scoped to company pCpnyID.
    ''' </summary>
    Public Sub DisplayMenuModifiersItemsPixel(ByVal dmoItem As String, ByVal dmoAddRequirement As Boolean, ByVal dmoRecNo As Long, ByVal dmoRndDoc As String, ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer)
        ' lstrSQLString carries every OLE DB statement in turn. These are the first select on the
        ' item table, the second select on the modifier table, and then the update text that runs
        ' once for each named modifier.
        Dim lstrSQLString As String
        ' lstrSQLString2 carries the SQL Server texts in turn. First it holds the stored procedure
        ' call that lists the item's modifier ids, then the select on dtRtModL75106 built from
        ' those ids.
        Dim lstrSQLString2 As String
        ' lstrSQLString3 is set once for each named modifier on the SQL Server path. It holds the
        ' update procedure call, with three or four placeholders depending on pTypeMultiCpny.
        Dim lstrSQLString3 As String
        Dim lodbcCommand As OdbcCommand
        ' On the SQL Server path the same reader variable is reassigned for the second query after
        ' the first connection has been closed.
        Dim lodbcReader As OdbcDataReader
        Dim loleDbCommand As OleDb.OleDbCommand
        Dim loleDbReader As OleDb.OleDbDataReader
        ' lstrWhere starts empty and gets its keyword text just before the first query. Its exact
        ' starting value is what both id loops test to tell whether a condition has been added
        ' yet.
        Dim lstrWhere As String = ""
        ' lstrWhereV2 gets the same conditions as lstrWhere but without the where keyword. Only
        ' the SQL Server path builds it, and there it becomes the filter of the second select.
        Dim lstrWhereV2 As String = ""
        ' lintCount counts the ids taken from the first query. It sizes larrValues and the
        ' parameter array, and it becomes llngNbrModifiers, which decides both the early exit and
        ' the counter step.
        Dim lintCount As Integer = 0
        ' larrValues keeps the ids in read order so the second query can bind them to its
        ' placeholders. The Access path puts the ids into the statement text instead and never
        ' fills it.
        Dim larrValues() As String
        Dim lintsphStateID As Integer = 0
        ' llngcnt1 counts the rows of the second query that have an MdId, named or not. It is set
        ' to 0 after the first query, whichever path ran.
        Dim llngcnt1 As Integer = 0
        ' llngNbrModifiers holds lintCount as a Long so it can be compared with llngcnt1 while the
        ' buttons are numbered.
        Dim llngNbrModifiers As Long = 0
        Dim libtn5 As ToolStripButton
        Dim lstrsph As String = ""
        ' llngId is reassigned for every row that has an MdId, either from the id column or to -1,
        ' so no value carries over from an earlier row.
        Dim llngId As Long = 0
        ' lstrModID and lstrsph both receive the trimmed MdId of the current row. lstrModID is the
        ' value passed to the update, stored in the group-id arrays and written into the XML.
        Dim lstrModID As String = ""
        Dim larrParameters() As OdbcParameter
        Dim lintLoop As Integer
        ' lngs is a scratch length shared by every append block. Each block normally sets it from
        ' its own array. The exception is the Catch branch for errors other than 9, which adds one
        ' to whatever value the previous block left.
        Dim lngs As Integer = 0
        ' lblnErrorOccur is reset before each append block. It records whether UBound threw, so
        ' that only the success path adds one to the upper bound.
        Dim lblnErrorOccur As Boolean = False
        Dim lstrModDsc As String
        ' lintCntModCount is the running number given to each named modifier. It is set to 1
        ' before the queries and advances only when a button is made.
        Dim lintCntModCount As Integer
        ' The document object is used only at the end, to parse the assembled string and save it.
        Dim vaxXMLModifiersCC = New System.Xml.XmlDocument
        ' strXMLModifiers gains one element for each named modifier and is closed after both query
        ' paths have finished.
        Dim strXMLModifiers As String = ""
        ' The file is deleted before anything else, so any return before the save at the end
        ' leaves no modifier.xml rather than the previous item's file. The path depends on the
        ' current directory at the time of the call, and the save at the end builds it the same
        ' way.
        If System.IO.File.Exists(System.IO.Directory.GetCurrentDirectory() & "\modifier.xml") Then
            ' This delete runs before the outer Try. If the file cannot be deleted, for example
            ' because it is locked, the exception goes to the caller and nothing else in the
            ' method runs.
            System.IO.File.Delete(System.IO.Directory.GetCurrentDirectory() & "\modifier.xml")
        End If

        ' The document is built as a string and parsed once at the end. When every row is skipped,
        ' it ends up as an empty Submodifiers element.
        strXMLModifiers = "<Submodifiers>"

        ' One counter numbers the button Tag, the IdMnu stored back to the database and the XML
        ' element suffix. It starts at 1.
        lintCntModCount = 1
        ' The toolbar is cleared before the queries, so a failure or early return leaves no
        ' buttons from a previous item.
        ctToolBarModifiers.Items.Clear()
        ' This text, spaces included, is the marker that both id loops compare against. A change
        ' here needs a matching change in those comparisons, or every id after the first would be
        ' added without an or.
        lstrWhere = " where "
        ' The outer Try wraps both queries, the button loop and the XML save. Errors that reach
        ' its Catch are shown in a message box and are not written to the log.
        Try
            With Me
                ' The inner Try covers only the first query. When it catches, lintCount keeps the
                ' count reached so far, and that count alone decides whether the second query
                ' runs.
                Try
                    ' A value of 1 selects SQL Server through ODBC. Any other value takes the
                    ' Access path through OLE DB.
                    If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                        If pTypeMultiCpny = 1 Then
                            ' The company-scoped procedure takes two placeholders, the item code
                            ' and then the company id. The plain procedure takes only the item
                            ' code.
                            lstrSQLString2 = "{call spGetSQLSpdtRtItMd75107srcExtV2Cpny(?,?)}"
                        Else
                            lstrSQLString2 = "{call spGetSQLSpdtRtItMd75107srcExt(?)}"
                        End If
                        ' The command uses the form's sqlConncnConEvviTix5, the same connection
                        ' object the second query opens later, so this query must close it before
                        ' the method moves on.
                        lodbcCommand = New OdbcCommand(lstrSQLString2, sqlConncnConEvviTix5)
                        lodbcCommand.CommandType = CommandType.StoredProcedure
                        Try
                            ' ODBC parameters bind by position, not by name. The item code comes
                            ' first and the company id second, matching the order of the ? marks
                            ' in the call text. Errors while adding parameters are swallowed, and
                            ' the call still runs.
                            lodbcCommand.Parameters.Add("@ItmCd", Odbc.OdbcType.NVarChar, 20).Value = dmoItem.Trim
                            If pTypeMultiCpny = 1 Then
                                ' The company id is added only in company mode, so the number of
                                ' parameters always matches the placeholders in the call text
                                ' chosen above.
                                lodbcCommand.Parameters.Add("@cpnyID", System.Data.Odbc.OdbcType.Int).Value = pCpnyID
                            End If
                        Catch excErr As Exception
                        End Try
                        Try
                            ' OdbcConnection.Open throws if the connection is already open. A
                            ' connection left open elsewhere therefore sends control to the Catch
                            ' below, which logs the error, closes the connection and leaves
                            ' lintCount at 0, so the method exits before the second query.
                            sqlConncnConEvviTix5.Open()
                            lodbcReader = lodbcCommand.ExecuteReader
                            ' lintsphStateID is only a progress marker shown in the outer error
                            ' message. It is 4 once a reader is open and 16 once an id has been
                            ' read.
                            lintsphStateID = 4
                            ' HasRows guards the read loop. With no rows the loop is skipped and
                            ' lintCount stays 0, which leads to the early exit after the first
                            ' query.
                            If lodbcReader.HasRows Then
                                Do While lodbcReader.Read
                                    ' Rows with a null or empty mdId are skipped and not counted.
                                    If Not String.IsNullOrEmpty(lodbcReader.Item("mdId").ToString) Then
                                        ' The test above runs on the untrimmed text. An id made
                                        ' only of spaces therefore passes it, is counted, and is
                                        ' stored here as an empty string.
                                        lstrsph = lodbcReader.Item("mdId").ToString.Trim
                                        lintsphStateID = 16
                                        ' The count goes up before the array grows, so after the
                                        ' first id lintCount is 1, larrValues has slots 0 and 1,
                                        ' and the id goes into slot 0.
                                        lintCount = lintCount + 1

                                        ' ReDim gives lintCount + 1 slots and the value goes into
                                        ' lintCount - 1. After three ids the array has four
                                        ' elements, with 0 to 2 filled. Only the filled part is
                                        ' read when binding.
                                        ReDim Preserve larrValues(lintCount)
                                        ' The first id adds a bare condition and later ids add an
                                        ' or, detected by lstrWhere still being exactly its
                                        ' starting text. Three ids give lstrWhereV2 = " MdId = ?
                                        ' or MdId = ? or MdId = ?", with one placeholder per entry
                                        ' of larrValues, in the same order.
                                        If lstrWhere = " where " Then
                                            lstrWhere = lstrWhere & " MdId = ?"
                                            lstrWhereV2 = lstrWhereV2 & " MdId = ?"
                                            larrValues(lintCount - 1) = lstrsph.Trim
                                        Else
                                            lstrWhere = lstrWhere & " or MdId = ?"
                                            lstrWhereV2 = lstrWhereV2 & " or MdId = ?"
                                            larrValues(lintCount - 1) = lstrsph.Trim
                                        End If
                                    End If
                                Loop
                            End If
                            ' The connection is closed so the second query can reopen the same
                            ' object. The Catch also closes it, so the reopen can succeed after a
                            ' failure.
                            sqlConncnConEvviTix5.Close()
                        Catch excErr As Exception
                            ' The log entry is the fixed message with the exception message
                            ' appended directly, with no separator between them.
                            WriteLogFilesACD("logcall.log", "Error 104402, Finding Item Modifiers. Please Contact your system manager." & excErr.Message.ToString)
                            sqlConncnConEvviTix5.Close()
                        End Try
                    Else

                        ' On the Access path the item table dtRtItMd75107 is queried directly with
                        ' one positional placeholder for the item code, instead of through a
                        ' stored procedure.
                        lstrSQLString = "select * from dtRtItMd75107 where ItmCd = ? order by ItmCd"
                        Try
                            ' A new connection object is built from gStrConnectionStringDB1 on
                            ' each call and replaces the one the field held. If the constructor
                            ' throws, the field keeps its earlier value and the command below is
                            ' built on that.
                            OledbConnEvviTix5 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                        Catch excErr As Exception

                        End Try
                        loleDbCommand = New OleDb.OleDbCommand(lstrSQLString, OledbConnEvviTix5)
                        loleDbCommand.CommandType = CommandType.Text
                        ' OLE DB binds each ? by position, so the name given here is not matched
                        ' against anything in the statement.
                        loleDbCommand.Parameters.AddWithValue("@ItmCd", dmoItem.Trim)
                        Try
                            OledbConnEvviTix5.Open()
                            loleDbReader = loleDbCommand.ExecuteReader
                            ' On the Access path the progress marker stops at 4. It is never set
                            ' to 16 here.
                            lintsphStateID = 4

                            If loleDbReader.HasRows Then
                                Do While loleDbReader.Read
                                    ' As on the SQL Server path, rows with a null or empty mdId
                                    ' are skipped and not counted.
                                    If Not String.IsNullOrEmpty(loleDbReader.Item("mdId").ToString) Then
                                        lstrsph = loleDbReader.Item("mdId").ToString.Trim
                                        lintCount = lintCount + 1

                                        If lstrWhere = " where " Then
                                            ' Each id goes into the text as a quoted literal with
                                            ' every single quote doubled, so an id O'B becomes
                                            ' MdId = 'O''B'. The Access path fills neither
                                            ' larrValues nor lstrWhereV2, and the second select
                                            ' uses lstrWhere as it stands.
                                            lstrWhere = lstrWhere & " MdId = '" & lstrsph.Trim.Replace("'", "''") & "'"
                                        Else
                                            lstrWhere = lstrWhere & " or MdId = '" & lstrsph.Trim.Replace("'", "''") & "'"
                                        End If
                                    End If
                                Loop
                            End If
                            ' Both the connection and the reader are closed here. The second query
                            ' then replaces OledbConnEvviTix5 with a new object.
                            OledbConnEvviTix5.Close()
                            loleDbReader.Close()
                        Catch excErr As Exception
                            ' Unlike the SQL Server path, this Catch closes the connection without
                            ' logging. lintCount keeps the number counted before the error.
                            OledbConnEvviTix5.Close()

                        End Try
                    End If

                Catch ex As Exception
                    ' The error is logged and not rethrown. Processing continues with however many
                    ' ids were collected before the failure.
                    WriteLogFilesACD("logcall.log", "Error 104402, Finding Item Modifiers. Please Contact your system manager." & ex.Message.ToString)
                End Try

                ' This runs before the count check, so it runs even when the item has no
                ' modifiers.
                sClearidmenumodifiers()
                ' Both counters are set after the first query, whichever path ran, so the
                ' numbering starts from a known state.
                llngcnt1 = 0
                llngNbrModifiers = lintCount
                ' When the first query finds no ids, the method ends with an empty toolbar, no
                ' modifier.xml and vboolModifiersItemDisplayed unchanged.
                If llngNbrModifiers <= 0 Then
                    Exit Sub
                End If

                ' Buttons are added to the toolbar only after this point, in the order the second
                ' query returns its named rows.
                ctToolBarModifiers.Items.Clear()
                If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                    ' lstrWhereV2 holds only the conditions, so the where keyword is added here.
                    ' Rows come back ordered by id, which sets the button order and numbering.
                    lstrSQLString2 = "select * from dtRtModL75106 where " & lstrWhereV2 & " order by id"
                    ' The second query reopens sqlConncnConEvviTix5, which the first query closed
                    ' on every way out of its Try.
                    lodbcCommand = New OdbcCommand(lstrSQLString2, sqlConncnConEvviTix5)
                    ' This is a plain select with ? placeholders, not a procedure call, so the
                    ' command type is Text.
                    lodbcCommand.CommandType = CommandType.Text

                    ' The array gets lintCount + 1 elements. Only 0 to lintCount - 1 are filled,
                    ' matching the filled part of larrValues and the number of ? marks in
                    ' lstrWhereV2.
                    larrParameters = New OdbcParameter(lintCount) {}
                    ' lintLoop starts at 0, so the first parameter pairs with the first ? and with
                    ' larrValues(0).
                    lintLoop = 0
                    Try
                        With lodbcCommand
                            ' lintCount is at least 1 here because of the early exit, so the loop
                            ' adds at least one parameter. With three ids it fills indexes 0, 1
                            ' and 2, matching the three ? marks.
                            For lintLoop = 0 To lintCount - 1
                                ' Every parameter has the same name. ODBC binds by position, so
                                ' the k-th value fills the k-th ? in the where clause built from
                                ' the first query.
                                larrParameters(lintLoop) = .Parameters.Add("@MdId", Odbc.OdbcType.NVarChar, 20)
                                ' The values were trimmed when stored, so this Trim leaves them
                                ' unchanged. A failure in this loop is swallowed by the empty
                                ' Catch below, and the query still runs with the parameters added
                                ' up to that point.
                                larrParameters(lintLoop).Value = larrValues(lintLoop).Trim
                            Next
                        End With


                    Catch ex As Exception

                    End Try
                    Try
                        ' If Open throws here, the Catch at the end of this block closes the
                        ' connection and control goes on to the XML save. modifier.xml is then
                        ' written with an empty Submodifiers element.
                        sqlConncnConEvviTix5.Open()
                        ' This reader stays open for the whole loop below, which is why each row's
                        ' update runs on a different connection.
                        lodbcReader = lodbcCommand.ExecuteReader
                        ' The marker is set back to 4 for the second query, so an error reported
                        ' after this point shows 4 even if the first query reached 16.
                        lintsphStateID = 4

                        If lodbcReader.HasRows Then

                            ' This is set as soon as the query returns rows, even if every row is
                            ' later skipped for a missing MdId or name.
                            vboolModifiersItemDisplayed = True 'items found
                            Do While lodbcReader.Read


                                ' A row without an MdId is skipped entirely. It adds no
                                ' requirement entries and no button, and it does not advance
                                ' llngcnt1.
                                If Not String.IsNullOrEmpty(lodbcReader.Item("MdId").ToString) Then

                                    ' This counts rows with an MdId, named or not. It is compared
                                    ' with llngNbrModifiers to decide the counter step.
                                    llngcnt1 = llngcnt1 + 1

                                    lstrsph = lodbcReader.Item("MdId").ToString.Trim
                                    lstrModID = lodbcReader.Item("MdId").ToString.Trim
                                    ' A null id becomes -1, which is then sent as the id in the
                                    ' IdMnu update and written into the XML.
                                    If Not String.IsNullOrEmpty(lodbcReader.Item("id").ToString) Then
                                        ' The id column is converted to Long on assignment. A
                                        ' value that cannot convert throws and ends the loop
                                        ' through the Catch at the end of this block, and
                                        ' modifier.xml is still written with the rows handled so
                                        ' far.
                                        llngId = lodbcReader.Item("id")
                                    Else
                                        llngId = -1
                                    End If

                                    ' A row with an empty name still adds its min, max and free
                                    ' entries to the requirement arrays below. It gets no button,
                                    ' no IdMnu update and no XML entry, and it does not advance
                                    ' the counter.
                                    If Not String.IsNullOrEmpty(lodbcReader.Item("mdshnm").ToString) Then
                                        ' A name made only of spaces passes the test above and
                                        ' becomes an empty string after Trim, so that row is
                                        ' treated as unnamed.
                                        lstrModDsc = lodbcReader.Item("mdshnm").ToString.Trim
                                    Else
                                        lstrModDsc = "" 'do not populate missing name
                                    End If
                                    ' The requirement arrays are touched only when the column has
                                    ' a value and dmoAddRequirement is True. A null minimum adds
                                    ' nothing to any Min array.
                                    If Not String.IsNullOrEmpty(lodbcReader.Item("minimum").ToString) Then
                                        ' dmoAddRequirement gates only the requirement arrays.
                                        ' Buttons, updates and XML entries are produced whether it
                                        ' is True or False.
                                        If dmoAddRequirement Then
                                            ' vlngModifiersMinumum is overwritten by every row
                                            ' that has a minimum, so after the loop it holds the
                                            ' value from the last such row.
                                            vlngModifiersMinumum = lodbcReader.Item("minimum")

                                            lblnErrorOccur = False
                                            Try
                                                ' Append rule shared by every requirement array
                                                ' below. When UBound succeeds, lngs becomes UBound +
                                                ' 1, the array grows to that upper bound and the
                                                ' value goes into index lngs - 1, which was the old
                                                ' last slot. The newest slot is always left empty,
                                                ' so live entries occupy 0 to UBound - 1. For
                                                ' example, UBound 3 gives lngs 4, the array grows to
                                                ' 0..4 and index 3 is filled. The Catch branch
                                                ' covers an array not yet allocated. With Err.Number
                                                ' 9 it starts at lngs 1, which fills index 0 and
                                                ' leaves a spare slot at 1.
                                                lngs = UBound(vlngModifiersMinumumItem)
                                            Catch exerr As Exception
                                                lblnErrorOccur = True
                                                ' Err is filled from the caught exception, so
                                                ' Err.Number reflects the UBound failure. For any
                                                ' number other than 9, the new length is lngs as the
                                                ' previous block left it, plus one.
                                                If Err.Number = 9 Then
                                                    lngs = 1
                                                Else
                                                    lngs = lngs + 1
                                                End If
                                            End Try
                                            If lblnErrorOccur = False Then
                                                lngs = lngs + 1
                                            End If
                                            ' ReDim Preserve keeps the existing entries and also
                                            ' allocates the array when it is Nothing, so the first
                                            ' append needs no separate setup.
                                            ReDim Preserve vlngModifiersMinumumItem(lngs)
                                            ' The minimum is stored as read from the row and
                                            ' converted to the array's element type on assignment.
                                            vlngModifiersMinumumItem(lngs - 1) = lodbcReader.Item("minimum")


                                            'required modifiers
                                            lblnErrorOccur = False
                                            Try
                                                ' Each Min array computes its own length. Entry k
                                                ' therefore refers to the same modifier row across
                                                ' all of them only while they are all appended
                                                ' together, as in this block. Adding to or skipping
                                                ' one of them breaks the alignment.
                                                lngs = UBound(vlngModifiersRequiredItemIdMin)
                                            Catch exerr As Exception
                                                lblnErrorOccur = True
                                                If Err.Number = 9 Then
                                                    lngs = 1
                                                Else
                                                    lngs = lngs + 1
                                                End If
                                            End Try
                                            If lblnErrorOccur = False Then
                                                lngs = lngs + 1
                                            End If
                                            ' Each Min entry records the trimmed item code, so
                                            ' entries from different items can sit side by side in
                                            ' the same arrays across calls.
                                            ReDim Preserve vlngModifiersRequiredItemIdMin(lngs)
                                            vlngModifiersRequiredItemIdMin(lngs - 1) = dmoItem.Trim


                                            lblnErrorOccur = False
                                            Try
                                                lngs = UBound(vstrModifiersRequiredRndDocMin)
                                            Catch exerr As Exception
                                                lblnErrorOccur = True
                                                If Err.Number = 9 Then
                                                    lngs = 1
                                                Else
                                                    lngs = lngs + 1
                                                End If
                                            End Try
                                            If lblnErrorOccur = False Then
                                                lngs = lngs + 1
                                            End If
                                            ' The round document passed in is stored trimmed with
                                            ' every Min entry. The Max and Free groups store the
                                            ' same value.
                                            ReDim Preserve vstrModifiersRequiredRndDocMin(lngs)
                                            vstrModifiersRequiredRndDocMin(lngs - 1) = dmoRndDoc.Trim


                                            lblnErrorOccur = False
                                            Try
                                                lngs = UBound(vlngModifiersRequiredModNameMin)
                                            Catch exerr As Exception
                                                lblnErrorOccur = True
                                                If Err.Number = 9 Then
                                                    lngs = 1
                                                Else
                                                    lngs = lngs + 1
                                                End If
                                            End Try
                                            If lblnErrorOccur = False Then
                                                lngs = lngs + 1
                                            End If
                                            ' On this path the name is stored as it stands. It was
                                            ' already trimmed when read, so it equals the trimmed
                                            ' copy the Access path stores.
                                            ReDim Preserve vlngModifiersRequiredModNameMin(lngs)
                                            vlngModifiersRequiredModNameMin(lngs - 1) = lstrModDsc


                                            lblnErrorOccur = False
                                            Try
                                                lngs = UBound(vlngModifiersRequiredGroupIdMin)
                                            Catch exerr As Exception
                                                lblnErrorOccur = True
                                                If Err.Number = 9 Then
                                                    lngs = 1
                                                Else
                                                    lngs = lngs + 1
                                                End If
                                            End Try
                                            If lblnErrorOccur = False Then
                                                lngs = lngs + 1
                                            End If
                                            ' The group id stored for the rule is the modifier's
                                            ' trimmed MdId, the same value sent to the update and
                                            ' written as mdid.
                                            ReDim Preserve vlngModifiersRequiredGroupIdMin(lngs)
                                            vlngModifiersRequiredGroupIdMin(lngs - 1) = lstrModID.Trim


                                            lblnErrorOccur = False
                                            Try
                                                lngs = UBound(vlngModifiersRowCountItemSelMin)
                                            Catch exerr As Exception
                                                lblnErrorOccur = True
                                                If Err.Number = 9 Then
                                                    lngs = 1
                                                Else
                                                    lngs = lngs + 1
                                                End If
                                            End Try
                                            If lblnErrorOccur = False Then
                                                lngs = lngs + 1
                                            End If
                                            ReDim Preserve vlngModifiersRowCountItemSelMin(lngs)
                                            ' dmoRecNo links each Min entry to the record number
                                            ' passed in by the caller, so one record's rules can
                                            ' be picked out of the shared arrays.
                                            vlngModifiersRowCountItemSelMin(lngs - 1) = dmoRecNo


                                            lblnErrorOccur = False
                                            Try
                                                lngs = UBound(vboolModifierRequiredAddedMin)
                                            Catch exerr As Exception
                                                lblnErrorOccur = True
                                                If Err.Number = 9 Then
                                                    lngs = 1
                                                Else
                                                    lngs = lngs + 1
                                                End If
                                            End Try
                                            If lblnErrorOccur = False Then
                                                lngs = lngs + 1
                                            End If

                                            ReDim Preserve vboolModifierRequiredAddedMin(lngs)
                                            ' Every new Min rule starts with False here and in the
                                            ' Displayed and Deleted arrays, and with 0 in the
                                            ' Completed array.
                                            vboolModifierRequiredAddedMin(lngs - 1) = False

                                            ' This array is sized from the lngs of
                                            ' vboolModifierRequiredAddedMin rather than its own
                                            ' UBound, so it stays the same length as that array.
                                            ReDim Preserve vlngModifierRequiredCompletedMin(lngs)
                                            vlngModifierRequiredCompletedMin(lngs - 1) = 0

                                            lblnErrorOccur = False
                                            Try
                                                lngs = UBound(vboolModifierRequiredDisplayedMin)
                                            Catch exerr As Exception
                                                lblnErrorOccur = True
                                                If Err.Number = 9 Then
                                                    lngs = 1
                                                Else
                                                    lngs = lngs + 1
                                                End If
                                            End Try
                                            If lblnErrorOccur = False Then
                                                lngs = lngs + 1
                                            End If
                                            ReDim Preserve vboolModifierRequiredDisplayedMin(lngs)
                                            ' Displayed and Deleted each compute their own length,
                                            ' so they stay aligned with the other Min arrays only
                                            ' while every Min block runs for the same row.
                                            vboolModifierRequiredDisplayedMin(lngs - 1) = False

                                            lblnErrorOccur = False
                                            Try
                                                lngs = UBound(vboolModifierRequiredDeletedMin)
                                            Catch exerr As Exception
                                                lblnErrorOccur = True
                                                If Err.Number = 9 Then
                                                    lngs = 1
                                                Else
                                                    lngs = lngs + 1
                                                End If
                                            End Try
                                            If lblnErrorOccur = False Then
                                                lngs = lngs + 1
                                            End If
                                            ReDim Preserve vboolModifierRequiredDeletedMin(lngs)
                                            vboolModifierRequiredDeletedMin(lngs - 1) = False

                                        End If
                                    End If

                                    If Not String.IsNullOrEmpty(lodbcReader.Item("maximum").ToString) Then
                                        If dmoAddRequirement Then
                                            ' vlngModifiersMaximum likewise ends up holding the
                                            ' maximum of the last row that had one.
                                            vlngModifiersMaximum = lodbcReader.Item("maximum")

                                            lblnErrorOccur = False
                                            Try
                                                ' The Max arrays are independent of the Min arrays.
                                                ' If row A has only a minimum and row B has only a
                                                ' maximum, Min index 0 is row A and Max index 0 is
                                                ' row B, so indexes must not be matched across
                                                ' groups.
                                                lngs = UBound(vlngModifiersMaximumItem)
                                            Catch exerr As Exception
                                                lblnErrorOccur = True
                                                If Err.Number = 9 Then
                                                    lngs = 1
                                                Else
                                                    lngs = lngs + 1
                                                End If
                                            End Try
                                            If lblnErrorOccur = False Then
                                                lngs = lngs + 1
                                            End If
                                            ReDim Preserve vlngModifiersMaximumItem(lngs)
                                            vlngModifiersMaximumItem(lngs - 1) = lodbcReader.Item("maximum")



                                            ' The Added and Completed arrays take their length
                                            ' from vlngModifiersMaximumItem, which keeps them
                                            ' index-aligned with it.
                                            ReDim Preserve vlngModifiersMaximumItemAdded(lngs)
                                            vlngModifiersMaximumItemAdded(lngs - 1) = 0

                                            ReDim Preserve vlngModifiersMaximumItemCompleted(lngs)
                                            ' Each new maximum rule starts with 0 in its Added
                                            ' entry and False in its Completed entry.
                                            vlngModifiersMaximumItemCompleted(lngs - 1) = False

                                            'required modifiers

                                            lblnErrorOccur = False
                                            Try
                                                lngs = UBound(vlngModifiersRequiredItemIdMax)
                                            Catch exerr As Exception
                                                lblnErrorOccur = True
                                                If Err.Number = 9 Then
                                                    lngs = 1
                                                Else
                                                    lngs = lngs + 1
                                                End If
                                            End Try
                                            If lblnErrorOccur = False Then
                                                lngs = lngs + 1
                                            End If
                                            ' Each Max array is appended once for each maximum
                                            ' rule. The order of the blocks within the group does
                                            ' not matter, only that all of them run for the same
                                            ' row.
                                            ReDim Preserve vlngModifiersRequiredItemIdMax(lngs)
                                            vlngModifiersRequiredItemIdMax(lngs - 1) = dmoItem.Trim


                                            lblnErrorOccur = False
                                            Try
                                                lngs = UBound(vstrModifiersRequiredRndDocMax)
                                            Catch exerr As Exception
                                                lblnErrorOccur = True
                                                If Err.Number = 9 Then
                                                    lngs = 1
                                                Else
                                                    lngs = lngs + 1
                                                End If
                                            End Try
                                            If lblnErrorOccur = False Then
                                                lngs = lngs + 1
                                            End If
                                            ReDim Preserve vstrModifiersRequiredRndDocMax(lngs)
                                            vstrModifiersRequiredRndDocMax(lngs - 1) = dmoRndDoc.Trim


                                            lblnErrorOccur = False
                                            Try
                                                lngs = UBound(vlngModifiersRequiredModNameMax)
                                            Catch exerr As Exception
                                                lblnErrorOccur = True
                                                If Err.Number = 9 Then
                                                    lngs = 1
                                                Else
                                                    lngs = lngs + 1
                                                End If
                                            End Try
                                            If lblnErrorOccur = False Then
                                                lngs = lngs + 1
                                            End If
                                            ReDim Preserve vlngModifiersRequiredModNameMax(lngs)
                                            vlngModifiersRequiredModNameMax(lngs - 1) = lstrModDsc


                                            lblnErrorOccur = False
                                            Try
                                                lngs = UBound(vlngModifiersRequiredGroupIdMax)
                                            Catch exerr As Exception
                                                lblnErrorOccur = True
                                                If Err.Number = 9 Then
                                                    lngs = 1
                                                Else
                                                    lngs = lngs + 1
                                                End If
                                            End Try
                                            If lblnErrorOccur = False Then
                                                lngs = lngs + 1
                                            End If
                                            ReDim Preserve vlngModifiersRequiredGroupIdMax(lngs)
                                            vlngModifiersRequiredGroupIdMax(lngs - 1) = lstrModID.Trim

                                            lblnErrorOccur = False
                                            Try
                                                lngs = UBound(vboolModifierRequiredDisplayedMax)
                                            Catch exerr As Exception
                                                lblnErrorOccur = True
                                                If Err.Number = 9 Then
                                                    lngs = 1
                                                Else
                                                    lngs = lngs + 1
                                                End If
                                            End Try
                                            If lblnErrorOccur = False Then
                                                lngs = lngs + 1
                                            End If
                                            ReDim Preserve vboolModifierRequiredDisplayedMax(lngs)
                                            vboolModifierRequiredDisplayedMax(lngs - 1) = False

                                            lblnErrorOccur = False
                                            Try
                                                lngs = UBound(vboolModifierRequiredDeletedMax)
                                            Catch exerr As Exception
                                                lblnErrorOccur = True
                                                If Err.Number = 9 Then
                                                    lngs = 1
                                                Else
                                                    lngs = lngs + 1
                                                End If
                                            End Try
                                            If lblnErrorOccur = False Then
                                                lngs = lngs + 1
                                            End If
                                            ReDim Preserve vboolModifierRequiredDeletedMax(lngs)
                                            vboolModifierRequiredDeletedMax(lngs - 1) = False

                                            'added to init selection
                                            lblnErrorOccur = False
                                            Try
                                                lngs = UBound(vlngModifiersRowCountItemSelMax)
                                            Catch exerr As Exception
                                                lblnErrorOccur = True
                                                If Err.Number = 9 Then
                                                    lngs = 1
                                                Else
                                                    lngs = lngs + 1
                                                End If
                                            End Try
                                            If lblnErrorOccur = False Then
                                                lngs = lngs + 1
                                            End If
                                            ReDim Preserve vlngModifiersRowCountItemSelMax(lngs)
                                            vlngModifiersRowCountItemSelMax(lngs - 1) = dmoRecNo
                                        End If

                                    End If

                                    If Not String.IsNullOrEmpty(lodbcReader.Item("free").ToString) Then
                                        If dmoAddRequirement Then
                                            ' vlngModifiersFree also ends up holding the free
                                            ' value of the last row that had one.
                                            vlngModifiersFree = lodbcReader.Item("free")

                                            lblnErrorOccur = False
                                            Try
                                                ' The Free group has no Displayed, Deleted or
                                                ' Completed arrays. Only the value, its Added
                                                ' counter, the item, round document, name, group id
                                                ' and record number are appended.
                                                lngs = UBound(vlngModifiersFreeItem)
                                            Catch exerr As Exception
                                                lblnErrorOccur = True
                                                If Err.Number = 9 Then
                                                    lngs = 1
                                                Else
                                                    lngs = lngs + 1
                                                End If
                                            End Try
                                            If lblnErrorOccur = False Then
                                                lngs = lngs + 1
                                            End If
                                            ReDim Preserve vlngModifiersFreeItem(lngs)
                                            vlngModifiersFreeItem(lngs - 1) = lodbcReader.Item("free")

                                            ' This array is sized from the lngs of
                                            ' vlngModifiersFreeItem, which keeps it index-aligned
                                            ' with that array.
                                            ReDim Preserve vlngModifiersFreeItemAdded(lngs)
                                            ' The Added counter for a new free rule starts at 0.
                                            vlngModifiersFreeItemAdded(lngs - 1) = 0

                                            'required modifiers
                                            lblnErrorOccur = False
                                            Try
                                                lngs = UBound(vlngModifiersRequiredItemIdFree)
                                            Catch exerr As Exception
                                                lblnErrorOccur = True
                                                If Err.Number = 9 Then
                                                    lngs = 1
                                                Else
                                                    lngs = lngs + 1
                                                End If
                                            End Try
                                            If lblnErrorOccur = False Then
                                                lngs = lngs + 1
                                            End If
                                            ReDim Preserve vlngModifiersRequiredItemIdFree(lngs)
                                            vlngModifiersRequiredItemIdFree(lngs - 1) = dmoItem.Trim


                                            lblnErrorOccur = False
                                            Try
                                                lngs = UBound(vstrModifiersRequiredRndDocFree)
                                            Catch exerr As Exception
                                                lblnErrorOccur = True
                                                If Err.Number = 9 Then
                                                    lngs = 1
                                                Else
                                                    lngs = lngs + 1
                                                End If
                                            End Try
                                            If lblnErrorOccur = False Then
                                                lngs = lngs + 1
                                            End If
                                            ReDim Preserve vstrModifiersRequiredRndDocFree(lngs)
                                            vstrModifiersRequiredRndDocFree(lngs - 1) = dmoRndDoc.Trim


                                            lblnErrorOccur = False
                                            Try
                                                lngs = UBound(vlngModifiersRequiredModNameFree)
                                            Catch exerr As Exception
                                                lblnErrorOccur = True
                                                If Err.Number = 9 Then
                                                    lngs = 1
                                                Else
                                                    lngs = lngs + 1
                                                End If
                                            End Try
                                            If lblnErrorOccur = False Then
                                                lngs = lngs + 1
                                            End If
                                            ReDim Preserve vlngModifiersRequiredModNameFree(lngs)
                                            ' As in the other groups, the name stored for a free
                                            ' rule is an empty string when the row has no usable
                                            ' name.
                                            vlngModifiersRequiredModNameFree(lngs - 1) = lstrModDsc.Trim


                                            lblnErrorOccur = False
                                            Try
                                                lngs = UBound(vlngModifiersRequiredGroupIdFree)
                                            Catch exerr As Exception
                                                lblnErrorOccur = True
                                                If Err.Number = 9 Then
                                                    lngs = 1
                                                Else
                                                    lngs = lngs + 1
                                                End If
                                            End Try
                                            If lblnErrorOccur = False Then
                                                lngs = lngs + 1
                                            End If
                                            ReDim Preserve vlngModifiersRequiredGroupIdFree(lngs)
                                            vlngModifiersRequiredGroupIdFree(lngs - 1) = lstrModID.Trim


                                            lblnErrorOccur = False
                                            Try
                                                lngs = UBound(vlngModifiersRowCountItemSelFree)
                                            Catch exerr As Exception
                                                lblnErrorOccur = True
                                                If Err.Number = 9 Then
                                                    lngs = 1
                                                Else
                                                    lngs = lngs + 1
                                                End If
                                            End Try
                                            If lblnErrorOccur = False Then
                                                lngs = lngs + 1
                                            End If
                                            ReDim Preserve vlngModifiersRowCountItemSelFree(lngs)
                                            vlngModifiersRowCountItemSelFree(lngs - 1) = dmoRecNo
                                        End If
                                    End If

                                    ' Example with ids A, B and C where B has no name: A gets tag
                                    ' 1 and the counter becomes 3, B makes no button, and C gets
                                    ' tag 3. After C, llngcnt1 is 3, which is not less than 3, so
                                    ' the counter ends at 4.
                                    If Not lstrModDsc.Trim = "" Then


                                        ' Each named row gets its own new button, so the toolbar
                                        ' ends with one button for each named row handled before
                                        ' the loop stopped.
                                        libtn5 = New ToolStripButton


                                        libtn5.Text = lstrModDsc.Trim
                                        libtn5.TextAlign = ContentAlignment.BottomLeft
                                        ' The Tag holds the same number that is sent as IdMnu and
                                        ' written into the XML for this row.
                                        libtn5.Tag = lintCntModCount

                                        ctToolBarModifiers.Items.Add(libtn5)
                                        ' Every button is wired to the same Click handler. Only
                                        ' the Tag and the text differ from one button to the next.
                                        AddHandler libtn5.Click, AddressOf Me.ToolStripButtonBarModifiers_Click
                                        If pTypeMultiCpny = 1 Then
                                            ' The company variant takes a fourth placeholder for
                                            ' the company id, after id, MdId and IdMnu.
                                            lstrSQLString3 = "{call SpUpdatedMenuId75106bCpny (?,?,?,?)}"
                                        Else
                                            lstrSQLString3 = "{call SpUpdatedMenuId75106b (?,?,?)}"
                                        End If

                                        ' This uses sqlConncnConEvviTix6 because sqlConncnConEvviTix5
                                        ' is still held by this loop's open reader. A connection
                                        ' with an open data reader cannot run another command.
                                        lodbcCommand = New OdbcCommand(lstrSQLString3, sqlConncnConEvviTix6)
                                        lodbcCommand.CommandType = CommandType.StoredProcedure

                                        Try
                                            ' The parameters bind by position: id, MdId, the new
                                            ' IdMnu and, in company mode, the company id. They
                                            ' follow the order of the procedure's placeholders.
                                            lodbcCommand.Parameters.Add("@pid", Odbc.OdbcType.Int).Value = llngId
                                            lodbcCommand.Parameters.Add("@pmdId", Odbc.OdbcType.NVarChar, 20).Value = lstrModID.Trim
                                            lodbcCommand.Parameters.Add("@pIdmnu", Odbc.OdbcType.Int).Value = lintCntModCount
                                            If pTypeMultiCpny = 1 Then
                                                lodbcCommand.Parameters.Add("@cpnyID", System.Data.Odbc.OdbcType.Int).Value = pCpnyID
                                            End If
                                        Catch excErr As Exception
                                            ' By this point the row's button has already been
                                            ' added to the toolbar, but its update has not run.
                                            lodbcCommand.Dispose()
                                            ' Leaving here ends the method mid-loop. Later rows
                                            ' get no button or IdMnu update, and modifier.xml,
                                            ' already deleted, is not written again.
                                            Exit Sub
                                        End Try
                                        ' A failed update is ignored. The button and XML entry are
                                        ' still produced with the new number.
                                        Try
                                            ' Tix6 is opened and closed around each update, so it
                                            ' is closed again before the next row's command needs
                                            ' it.
                                            sqlConncnConEvviTix6.Open()
                                            lodbcCommand.ExecuteNonQuery()
                                            sqlConncnConEvviTix6.Close()
                                        Catch excErr As Exception
                                            sqlConncnConEvviTix6.Close()

                                        End Try

                                        ' Element names carry the counter, for example Modifier3.
                                        ' With the step of two, the suffixes run 1, 3, 5 and so
                                        ' on. The same number is written as grp and idmnu.
                                        strXMLModifiers = strXMLModifiers & "<Modifier" & lintCntModCount.ToString.Trim & ">"
                                        strXMLModifiers = strXMLModifiers & "<id>" & llngId.ToString.Trim & "</id>"
                                        strXMLModifiers = strXMLModifiers & "<grp>" & lintCntModCount.ToString.Trim & "</grp>"
                                        strXMLModifiers = strXMLModifiers & "<mdid>" & System.Security.SecurityElement.Escape(lstrModID.Trim) & "</mdid>"
                                        strXMLModifiers = strXMLModifiers & "<idmnu>" & lintCntModCount.ToString.Trim & "</idmnu>"
                                        ' The id and name are escaped, so markup characters in
                                        ' them still give a document that LoadXml accepts.
                                        strXMLModifiers = strXMLModifiers & "<moddsc>" & System.Security.SecurityElement.Escape(lstrModDsc.Trim) & "</moddsc>"
                                        ' The max, min and free elements take this row's columns
                                        ' and are empty when the column is null.
                                        strXMLModifiers = strXMLModifiers & "<max>" & lodbcReader.Item("maximum").ToString.Trim & "</max>"
                                        strXMLModifiers = strXMLModifiers & "<min>" & lodbcReader.Item("minimum").ToString.Trim & "</min>"
                                        strXMLModifiers = strXMLModifiers & "<free>" & lodbcReader.Item("free").ToString.Trim & "</free>"
                                        strXMLModifiers = strXMLModifiers & "</Modifier" & lintCntModCount.ToString.Trim & ">"

                                        ' The counter steps by two between modifiers and by one
                                        ' after the last. It compares rows that have an MdId with
                                        ' the number of ids found by the first query. With three
                                        ' named modifiers, the tags, IdMnu values and XML suffixes
                                        ' are 1, 3 and 5, and the counter ends at 6. Once llngcnt1
                                        ' reaches llngNbrModifiers, every later step is one.
                                        lintCntModCount = lintCntModCount + 1
                                        ' When the second query returns more rows than there are
                                        ' ids, the step becomes one sooner. With two ids and three
                                        ' named rows, the tags are 1, 3 and 4.
                                        If llngcnt1 < llngNbrModifiers Then
                                            lintCntModCount = lintCntModCount + 1
                                        End If

                                    End If
                                End If
                            Loop
                        End If
                        ' On the SQL Server path the second query ends here. Control then goes on
                        ' to the XML save, whether the loop finished or the Catch below ran.
                        sqlConncnConEvviTix5.Close()
                    Catch excErr As Exception
                        ' An error inside the loop, such as a value that fails to convert, lands
                        ' here. The buttons, updates and XML entries already made for earlier rows
                        ' are kept, and the XML is saved with them.
                        sqlConncnConEvviTix5.Close()
                    End Try
                Else
                    ' Unlike the SQL Server path, this reads the rows of dtRtModL75106 matching the
                    ' collected MdId filter in descending MdId order. Button order and numbering
                    ' therefore follow MdId.
                    lstrSQLString = "select * from dtRtModL75106 " & lstrWhere & " order by MdId DESC"
                    Try
                        ' A new connection object replaces the one the first query used and
                        ' closed.
                        OledbConnEvviTix5 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                    Catch excErr As Exception

                    End Try
                    ' The ids are already in lstrWhere as quoted literals, so this command is
                    ' given no parameters.
                    loleDbCommand = New OleDb.OleDbCommand(lstrSQLString, OledbConnEvviTix5)
                    loleDbCommand.CommandType = CommandType.Text
                    Try
                        OledbConnEvviTix5.Open()
                        loleDbReader = loleDbCommand.ExecuteReader
                        lintsphStateID = 4

                        If loleDbReader.HasRows Then

                            ' As on the SQL Server path, this is set as soon as the query returns
                            ' rows, before any row is checked.
                            vboolModifiersItemDisplayed = True 'items found
                            Do While loleDbReader.Read


                                If Not String.IsNullOrEmpty(loleDbReader.Item("MdId").ToString) Then

                                    ' The count follows the same rule as on the SQL Server path,
                                    ' so the counter step works the same way.
                                    llngcnt1 = llngcnt1 + 1

                                    lstrsph = loleDbReader.Item("MdId").ToString.Trim
                                    lstrModID = loleDbReader.Item("MdId").ToString.Trim
                                    If Not String.IsNullOrEmpty(loleDbReader.Item("id").ToString) Then
                                        ' The same Long conversion applies here. A failure ends
                                        ' the loop through the Catch at the end of this block, and
                                        ' the XML is still saved.
                                        llngId = loleDbReader.Item("id")
                                    Else
                                        llngId = -1
                                    End If

                                    If Not String.IsNullOrEmpty(loleDbReader.Item("mdshnm").ToString) Then
                                        lstrModDsc = loleDbReader.Item("mdshnm").ToString.Trim
                                    Else
                                        lstrModDsc = "" 'do not populate missing name
                                    End If
                                    ' The Min, Max and Free groups below append to the same form
                                    ' arrays in the same way as the SQL Server path, reading from
                                    ' loleDbReader instead.
                                    If Not String.IsNullOrEmpty(loleDbReader.Item("minimum").ToString) Then
                                        If dmoAddRequirement Then
                                            vlngModifiersMinumum = loleDbReader.Item("minimum")

                                            lblnErrorOccur = False
                                            Try
                                                ' This follows the same append rule as the SQL
                                                ' Server path: the value goes into the old last slot
                                                ' and a new empty slot is left at the end.
                                                lngs = UBound(vlngModifiersMinumumItem)
                                            Catch exerr As Exception
                                                lblnErrorOccur = True
                                                If Err.Number = 9 Then
                                                    lngs = 1
                                                Else
                                                    lngs = lngs + 1
                                                End If
                                            End Try
                                            If lblnErrorOccur = False Then
                                                lngs = lngs + 1
                                            End If
                                            ReDim Preserve vlngModifiersMinumumItem(lngs)
                                            ' As on the other path, the value goes into the old
                                            ' last slot and the newest slot stays empty.
                                            vlngModifiersMinumumItem(lngs - 1) = loleDbReader.Item("minimum")


                                            'required modifiers
                                            lblnErrorOccur = False
                                            Try
                                                lngs = UBound(vlngModifiersRequiredItemIdMin)
                                            Catch exerr As Exception
                                                lblnErrorOccur = True
                                                If Err.Number = 9 Then
                                                    lngs = 1
                                                Else
                                                    lngs = lngs + 1
                                                End If
                                            End Try
                                            If lblnErrorOccur = False Then
                                                lngs = lngs + 1
                                            End If
                                            ReDim Preserve vlngModifiersRequiredItemIdMin(lngs)
                                            vlngModifiersRequiredItemIdMin(lngs - 1) = dmoItem.Trim


                                            lblnErrorOccur = False
                                            Try
                                                lngs = UBound(vstrModifiersRequiredRndDocMin)
                                            Catch exerr As Exception
                                                lblnErrorOccur = True
                                                If Err.Number = 9 Then
                                                    lngs = 1
                                                Else
                                                    lngs = lngs + 1
                                                End If
                                            End Try
                                            If lblnErrorOccur = False Then
                                                lngs = lngs + 1
                                            End If
                                            ReDim Preserve vstrModifiersRequiredRndDocMin(lngs)
                                            vstrModifiersRequiredRndDocMin(lngs - 1) = dmoRndDoc.Trim


                                            lblnErrorOccur = False
                                            Try
                                                lngs = UBound(vlngModifiersRequiredModNameMin)
                                            Catch exerr As Exception
                                                lblnErrorOccur = True
                                                If Err.Number = 9 Then
                                                    lngs = 1
                                                Else
                                                    lngs = lngs + 1
                                                End If
                                            End Try
                                            If lblnErrorOccur = False Then
                                                lngs = lngs + 1
                                            End If
                                            ReDim Preserve vlngModifiersRequiredModNameMin(lngs)
                                            ' This path stores the name trimmed again. The result
                                            ' is the same as on the SQL Server path because the
                                            ' name was trimmed when read.
                                            vlngModifiersRequiredModNameMin(lngs - 1) = lstrModDsc.Trim


                                            lblnErrorOccur = False
                                            Try
                                                lngs = UBound(vlngModifiersRequiredGroupIdMin)
                                            Catch exerr As Exception
                                                lblnErrorOccur = True
                                                If Err.Number = 9 Then
                                                    lngs = 1
                                                Else
                                                    lngs = lngs + 1
                                                End If
                                            End Try
                                            If lblnErrorOccur = False Then
                                                lngs = lngs + 1
                                            End If
                                            ReDim Preserve vlngModifiersRequiredGroupIdMin(lngs)
                                            vlngModifiersRequiredGroupIdMin(lngs - 1) = lstrModID.Trim


                                            lblnErrorOccur = False
                                            Try
                                                lngs = UBound(vlngModifiersRowCountItemSelMin)
                                            Catch exerr As Exception
                                                lblnErrorOccur = True
                                                If Err.Number = 9 Then
                                                    lngs = 1
                                                Else
                                                    lngs = lngs + 1
                                                End If
                                            End Try
                                            If lblnErrorOccur = False Then
                                                lngs = lngs + 1
                                            End If
                                            ReDim Preserve vlngModifiersRowCountItemSelMin(lngs)
                                            vlngModifiersRowCountItemSelMin(lngs - 1) = dmoRecNo


                                            lblnErrorOccur = False
                                            Try
                                                lngs = UBound(vboolModifierRequiredAddedMin)
                                            Catch exerr As Exception
                                                lblnErrorOccur = True
                                                If Err.Number = 9 Then
                                                    lngs = 1
                                                Else
                                                    lngs = lngs + 1
                                                End If
                                            End Try
                                            If lblnErrorOccur = False Then
                                                lngs = lngs + 1
                                            End If

                                            ReDim Preserve vboolModifierRequiredAddedMin(lngs)
                                            ' The Added, Completed, Displayed and Deleted entries
                                            ' start at False, 0, False and False, the same as on
                                            ' the SQL Server path.
                                            vboolModifierRequiredAddedMin(lngs - 1) = False

                                            ' This array is sized from the lngs of
                                            ' vboolModifierRequiredAddedMin, so it stays the same
                                            ' length as that array.
                                            ReDim Preserve vlngModifierRequiredCompletedMin(lngs)
                                            vlngModifierRequiredCompletedMin(lngs - 1) = 0

                                            lblnErrorOccur = False
                                            Try
                                                lngs = UBound(vboolModifierRequiredDisplayedMin)
                                            Catch exerr As Exception
                                                lblnErrorOccur = True
                                                If Err.Number = 9 Then
                                                    lngs = 1
                                                Else
                                                    lngs = lngs + 1
                                                End If
                                            End Try
                                            If lblnErrorOccur = False Then
                                                lngs = lngs + 1
                                            End If
                                            ReDim Preserve vboolModifierRequiredDisplayedMin(lngs)
                                            vboolModifierRequiredDisplayedMin(lngs - 1) = False

                                            lblnErrorOccur = False
                                            Try
                                                lngs = UBound(vboolModifierRequiredDeletedMin)
                                            Catch exerr As Exception
                                                lblnErrorOccur = True
                                                If Err.Number = 9 Then
                                                    lngs = 1
                                                Else
                                                    lngs = lngs + 1
                                                End If
                                            End Try
                                            If lblnErrorOccur = False Then
                                                lngs = lngs + 1
                                            End If
                                            ReDim Preserve vboolModifierRequiredDeletedMin(lngs)
                                            vboolModifierRequiredDeletedMin(lngs - 1) = False

                                        End If
                                    End If

                                    If Not String.IsNullOrEmpty(loleDbReader.Item("maximum").ToString) Then
                                        If dmoAddRequirement Then
                                            vlngModifiersMaximum = loleDbReader.Item("maximum")

                                            lblnErrorOccur = False
                                            Try
                                                lngs = UBound(vlngModifiersMaximumItem)
                                            Catch exerr As Exception
                                                lblnErrorOccur = True
                                                If Err.Number = 9 Then
                                                    lngs = 1
                                                Else
                                                    lngs = lngs + 1
                                                End If
                                            End Try
                                            If lblnErrorOccur = False Then
                                                lngs = lngs + 1
                                            End If
                                            ReDim Preserve vlngModifiersMaximumItem(lngs)
                                            ' The maximum is stored as read, and the Added and
                                            ' Completed arrays below take their length from this
                                            ' array.
                                            vlngModifiersMaximumItem(lngs - 1) = loleDbReader.Item("maximum")



                                            ' The Added and Completed arrays take their length
                                            ' from vlngModifiersMaximumItem, which keeps them
                                            ' index-aligned with it.
                                            ReDim Preserve vlngModifiersMaximumItemAdded(lngs)
                                            vlngModifiersMaximumItemAdded(lngs - 1) = 0

                                            ReDim Preserve vlngModifiersMaximumItemCompleted(lngs)
                                            vlngModifiersMaximumItemCompleted(lngs - 1) = False

                                            'required modifiers

                                            lblnErrorOccur = False
                                            Try
                                                lngs = UBound(vlngModifiersRequiredItemIdMax)
                                            Catch exerr As Exception
                                                lblnErrorOccur = True
                                                If Err.Number = 9 Then
                                                    lngs = 1
                                                Else
                                                    lngs = lngs + 1
                                                End If
                                            End Try
                                            If lblnErrorOccur = False Then
                                                lngs = lngs + 1
                                            End If
                                            ReDim Preserve vlngModifiersRequiredItemIdMax(lngs)
                                            vlngModifiersRequiredItemIdMax(lngs - 1) = dmoItem.Trim


                                            lblnErrorOccur = False
                                            Try
                                                lngs = UBound(vstrModifiersRequiredRndDocMax)
                                            Catch exerr As Exception
                                                lblnErrorOccur = True
                                                If Err.Number = 9 Then
                                                    lngs = 1
                                                Else
                                                    lngs = lngs + 1
                                                End If
                                            End Try
                                            If lblnErrorOccur = False Then
                                                lngs = lngs + 1
                                            End If
                                            ReDim Preserve vstrModifiersRequiredRndDocMax(lngs)
                                            vstrModifiersRequiredRndDocMax(lngs - 1) = dmoRndDoc.Trim


                                            lblnErrorOccur = False
                                            Try
                                                lngs = UBound(vlngModifiersRequiredModNameMax)
                                            Catch exerr As Exception
                                                lblnErrorOccur = True
                                                If Err.Number = 9 Then
                                                    lngs = 1
                                                Else
                                                    lngs = lngs + 1
                                                End If
                                            End Try
                                            If lblnErrorOccur = False Then
                                                lngs = lngs + 1
                                            End If
                                            ReDim Preserve vlngModifiersRequiredModNameMax(lngs)
                                            vlngModifiersRequiredModNameMax(lngs - 1) = lstrModDsc


                                            lblnErrorOccur = False
                                            Try
                                                lngs = UBound(vlngModifiersRequiredGroupIdMax)
                                            Catch exerr As Exception
                                                lblnErrorOccur = True
                                                If Err.Number = 9 Then
                                                    lngs = 1
                                                Else
                                                    lngs = lngs + 1
                                                End If
                                            End Try
                                            If lblnErrorOccur = False Then
                                                lngs = lngs + 1
                                            End If
                                            ReDim Preserve vlngModifiersRequiredGroupIdMax(lngs)
                                            vlngModifiersRequiredGroupIdMax(lngs - 1) = lstrModID.Trim

                                            lblnErrorOccur = False
                                            Try
                                                lngs = UBound(vboolModifierRequiredDisplayedMax)
                                            Catch exerr As Exception
                                                lblnErrorOccur = True
                                                If Err.Number = 9 Then
                                                    lngs = 1
                                                Else
                                                    lngs = lngs + 1
                                                End If
                                            End Try
                                            If lblnErrorOccur = False Then
                                                lngs = lngs + 1
                                            End If
                                            ReDim Preserve vboolModifierRequiredDisplayedMax(lngs)
                                            vboolModifierRequiredDisplayedMax(lngs - 1) = False

                                            lblnErrorOccur = False
                                            Try
                                                lngs = UBound(vboolModifierRequiredDeletedMax)
                                            Catch exerr As Exception
                                                lblnErrorOccur = True
                                                If Err.Number = 9 Then
                                                    lngs = 1
                                                Else
                                                    lngs = lngs + 1
                                                End If
                                            End Try
                                            If lblnErrorOccur = False Then
                                                lngs = lngs + 1
                                            End If
                                            ReDim Preserve vboolModifierRequiredDeletedMax(lngs)
                                            vboolModifierRequiredDeletedMax(lngs - 1) = False

                                            'added to init selection
                                            lblnErrorOccur = False
                                            Try
                                                lngs = UBound(vlngModifiersRowCountItemSelMax)
                                            Catch exerr As Exception
                                                lblnErrorOccur = True
                                                If Err.Number = 9 Then
                                                    lngs = 1
                                                Else
                                                    lngs = lngs + 1
                                                End If
                                            End Try
                                            If lblnErrorOccur = False Then
                                                lngs = lngs + 1
                                            End If
                                            ReDim Preserve vlngModifiersRowCountItemSelMax(lngs)
                                            ' The record number entry of the Max group is appended
                                            ' last here, as on the SQL Server path.
                                            vlngModifiersRowCountItemSelMax(lngs - 1) = dmoRecNo
                                        End If

                                    End If

                                    If Not String.IsNullOrEmpty(loleDbReader.Item("free").ToString) Then
                                        If dmoAddRequirement Then
                                            vlngModifiersFree = loleDbReader.Item("free")

                                            lblnErrorOccur = False
                                            Try
                                                lngs = UBound(vlngModifiersFreeItem)
                                            Catch exerr As Exception
                                                lblnErrorOccur = True
                                                If Err.Number = 9 Then
                                                    lngs = 1
                                                Else
                                                    lngs = lngs + 1
                                                End If
                                            End Try
                                            If lblnErrorOccur = False Then
                                                lngs = lngs + 1
                                            End If
                                            ReDim Preserve vlngModifiersFreeItem(lngs)
                                            ' The free value is stored as read, and the Added
                                            ' array below takes its length from this array.
                                            vlngModifiersFreeItem(lngs - 1) = loleDbReader.Item("free")

                                            ' This array is sized from the lngs of
                                            ' vlngModifiersFreeItem, which keeps it index-aligned
                                            ' with that array.
                                            ReDim Preserve vlngModifiersFreeItemAdded(lngs)
                                            vlngModifiersFreeItemAdded(lngs - 1) = 0

                                            'required modifiers
                                            lblnErrorOccur = False
                                            Try
                                                lngs = UBound(vlngModifiersRequiredItemIdFree)
                                            Catch exerr As Exception
                                                lblnErrorOccur = True
                                                If Err.Number = 9 Then
                                                    lngs = 1
                                                Else
                                                    lngs = lngs + 1
                                                End If
                                            End Try
                                            If lblnErrorOccur = False Then
                                                lngs = lngs + 1
                                            End If
                                            ReDim Preserve vlngModifiersRequiredItemIdFree(lngs)
                                            ' The item code, round document, name, group id and
                                            ' record number are appended for each free rule, each
                                            ' array computing its own length.
                                            vlngModifiersRequiredItemIdFree(lngs - 1) = dmoItem.Trim


                                            lblnErrorOccur = False
                                            Try
                                                lngs = UBound(vstrModifiersRequiredRndDocFree)
                                            Catch exerr As Exception
                                                lblnErrorOccur = True
                                                If Err.Number = 9 Then
                                                    lngs = 1
                                                Else
                                                    lngs = lngs + 1
                                                End If
                                            End Try
                                            If lblnErrorOccur = False Then
                                                lngs = lngs + 1
                                            End If
                                            ReDim Preserve vstrModifiersRequiredRndDocFree(lngs)
                                            vstrModifiersRequiredRndDocFree(lngs - 1) = dmoRndDoc.Trim


                                            lblnErrorOccur = False
                                            Try
                                                lngs = UBound(vlngModifiersRequiredModNameFree)
                                            Catch exerr As Exception
                                                lblnErrorOccur = True
                                                If Err.Number = 9 Then
                                                    lngs = 1
                                                Else
                                                    lngs = lngs + 1
                                                End If
                                            End Try
                                            If lblnErrorOccur = False Then
                                                lngs = lngs + 1
                                            End If
                                            ReDim Preserve vlngModifiersRequiredModNameFree(lngs)
                                            vlngModifiersRequiredModNameFree(lngs - 1) = lstrModDsc.Trim


                                            lblnErrorOccur = False
                                            Try
                                                lngs = UBound(vlngModifiersRequiredGroupIdFree)
                                            Catch exerr As Exception
                                                lblnErrorOccur = True
                                                If Err.Number = 9 Then
                                                    lngs = 1
                                                Else
                                                    lngs = lngs + 1
                                                End If
                                            End Try
                                            If lblnErrorOccur = False Then
                                                lngs = lngs + 1
                                            End If
                                            ReDim Preserve vlngModifiersRequiredGroupIdFree(lngs)
                                            vlngModifiersRequiredGroupIdFree(lngs - 1) = lstrModID.Trim


                                            lblnErrorOccur = False
                                            Try
                                                lngs = UBound(vlngModifiersRowCountItemSelFree)
                                            Catch exerr As Exception
                                                lblnErrorOccur = True
                                                If Err.Number = 9 Then
                                                    lngs = 1
                                                Else
                                                    lngs = lngs + 1
                                                End If
                                            End Try
                                            If lblnErrorOccur = False Then
                                                lngs = lngs + 1
                                            End If
                                            ReDim Preserve vlngModifiersRowCountItemSelFree(lngs)
                                            vlngModifiersRowCountItemSelFree(lngs - 1) = dmoRecNo
                                        End If
                                    End If

                                    ' A name made only of spaces was emptied when read, so this
                                    ' test without Trim gives the same result as the SQL Server
                                    ' path's test.
                                    If Not lstrModDsc = "" Then

                                        libtn5 = New ToolStripButton


                                        libtn5.Text = lstrModDsc.Trim
                                        libtn5.TextAlign = ContentAlignment.BottomLeft
                                        ' The Tag, the IdMnu written below and the XML suffix all
                                        ' use this same counter value.
                                        libtn5.Tag = lintCntModCount
                                        ctToolBarModifiers.Items.Add(libtn5)
                                        AddHandler libtn5.Click, AddressOf Me.ToolStripButtonBarModifiers_Click
                                        ' OLE DB binds ? by position, so IdMnu, id and mdId must
                                        ' be added in that order whatever names they carry.
                                        lstrSQLString = "Update dtRtModL75106 set IdMnu = ? where id = ? and mdId = ?"

                                        Try
                                            ' A new connection is made for each row, separate from
                                            ' OledbConnEvviTix5, whose reader is still open. If
                                            ' creating it fails, the method ends and modifier.xml
                                            ' is not written.
                                            OledbConnEvviTix6 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                                        Catch excErr As Exception
                                            ' When this exit happens, the row's button is already
                                            ' on the toolbar and no update has run for it.
                                            Exit Sub
                                        End Try
                                        loleDbCommand = New OleDb.OleDbCommand(lstrSQLString, OledbConnEvviTix6)
                                        loleDbCommand.CommandType = CommandType.Text
                                        ' AddWithValue takes its type from lintCntModCount, an
                                        ' Integer. The id parameter is typed explicitly as Integer
                                        ' and is given llngId, a Long.
                                        loleDbCommand.Parameters.AddWithValue("@IdMnu", lintCntModCount)
                                        loleDbCommand.Parameters.Add("@id", OleDb.OleDbType.Integer).Value = llngId
                                        loleDbCommand.Parameters.AddWithValue("@mdId", lstrModID)
                                        ' A failed update is ignored. The button and XML entry are
                                        ' still produced with the new number.
                                        Try
                                            ' OledbConnEvviTix6 is a new object for each row and
                                            ' is closed after its single update.
                                            OledbConnEvviTix6.Open()
                                            loleDbCommand.ExecuteNonQuery()
                                            OledbConnEvviTix6.Close()
                                        Catch excErr As Exception
                                            OledbConnEvviTix6.Close()

                                        End Try

                                        strXMLModifiers = strXMLModifiers & "<Modifier" & lintCntModCount.ToString.Trim & ">"
                                        strXMLModifiers = strXMLModifiers & "<id>" & llngId.ToString.Trim & "</id>"
                                        strXMLModifiers = strXMLModifiers & "<grp>" & lintCntModCount.ToString.Trim & "</grp>"
                                        strXMLModifiers = strXMLModifiers & "<mdid>" & System.Security.SecurityElement.Escape(lstrModID.Trim) & "</mdid>"
                                        strXMLModifiers = strXMLModifiers & "<idmnu>" & lintCntModCount.ToString.Trim & "</idmnu>"
                                        strXMLModifiers = strXMLModifiers & "<moddsc>" & System.Security.SecurityElement.Escape(lstrModDsc.Trim) & "</moddsc>"
                                        strXMLModifiers = strXMLModifiers & "<max>" & loleDbReader.Item("maximum").ToString.Trim & "</max>"
                                        strXMLModifiers = strXMLModifiers & "<min>" & loleDbReader.Item("minimum").ToString.Trim & "</min>"
                                        strXMLModifiers = strXMLModifiers & "<free>" & loleDbReader.Item("free").ToString.Trim & "</free>"
                                        strXMLModifiers = strXMLModifiers & "</Modifier" & lintCntModCount.ToString.Trim & ">"
                                        ' This steps the same way as the SQL Server path. For
                                        ' three named modifiers the values are 1, 3 and 5, and the
                                        ' counter ends at 6.
                                        lintCntModCount = lintCntModCount + 1
                                        ' Duplicate ids from the first query raise
                                        ' llngNbrModifiers without adding rows here. Two equal ids
                                        ' and one matching row leave llngcnt1 at 1, which is below
                                        ' 2, so the counter steps by two after that row.
                                        If llngcnt1 < llngNbrModifiers Then
                                            lintCntModCount = lintCntModCount + 1
                                        End If
                                    End If

                                End If
                            Loop
                        End If

                        ' The connection and the reader are closed in the same order as in the
                        ' first Access query.
                        OledbConnEvviTix5.Close()
                        loleDbReader.Close()
                    Catch excErr As Exception
                        ' This Catch does not log. The XML is still saved with whatever rows were
                        ' handled before the error.
                        OledbConnEvviTix5.Close()
                    End Try
                End If

                ' Both paths reach this line after the second query, including after errors caught
                ' inside it, so the closing tag matches the opening one.
                strXMLModifiers = strXMLModifiers & "</Submodifiers>"
                ' LoadXml parses the assembled string. If it fails, control goes to the outer
                ' Catch and no file is saved.
                vaxXMLModifiersCC.LoadXml(strXMLModifiers)
                ' The file is saved to the same current-directory path that was deleted on entry.
                vaxXMLModifiersCC.Save(System.IO.Directory.GetCurrentDirectory() & "\modifier.xml")
            End With
        Catch exerr As Exception
            ' The number after the text is lintsphStateID: 0 if no reader was ever opened,
            ' otherwise 4 or 16. Most database errors are caught closer in. This catches what
            ' escapes, such as the XML parse or save.
            MsgBox("Error #445464" & Err.Description & ". Please contact your system manager. " & lintsphStateID)
        End Try


    End Sub

End Class
