Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.Xml

Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the modifier groups for item dmoItemRprtNo and shows each group as a button on
    ''' ctToolBarModifiers. When dmoAddRequirement is True it also appends one entry per group to
    ''' the minimum, maximum and free limit arrays. It writes each group's menu position back to the
    ''' database and saves all groups to modifier.xml in the current directory. The SQL Server path
    ''' reads up to five group codes per row and applies fixed limits. The Access path reads one
    ''' group per row, with its limits taken from the row.
    ''' </summary>
    Public Sub DisplayCatReportNoModifiersPixel(ByVal dmoItemRprtNo As String,
                                                     ByVal dmoAddRequirement As Boolean)

        Dim strsql2 As String = ""
        Dim strsqlSP2 As String = ""
        Dim strsqlSP4 As String = ""

        Dim sqlReaderSP As Odbc.OdbcDataReader
        Dim sqlReaderSPOut As Odbc.OdbcDataReader
        Dim sqlReader As OleDbDataReader

        ' Cleared before every UBound probe and set to True only in that probe's catch. It tells
        ' the step after the probe whether the catch has already chosen the new bound, or whether
        ' one must still be added to the UBound result.
        Dim vboolModifierArrayEmpty As Boolean = False

        Dim dmostrSearchSQLServerReport As String = ""
        ' Holds the display name of the current group. In the ODBC path it starts as the slot code
        ' and may be replaced by MdShNm. In the Access path it is the row's mdshnm, or an empty
        ' string. The same value feeds the ModName arrays, the button text and <moddsc>.
        Dim dmoAttributeName As String = ""

        ' Progress marker shown in the final error message to locate the failing step; each value
        ' is set just before the step it names.
        Dim vintLogTrackErrorCounter As Integer = 0
        ' Used only in the gap test against vWgt. In the ODBC path it counts rows that reach the
        ' slot loop. In the Access path it counts rows with a non-empty MdId.
        Dim mdCount As Integer = 0
        ' Highest filled slot number, 1 to 5, from the SQL Server rows; it stays 0 in the Access
        ' path.
        Dim vWgt As Long = 0
        ' Group number shared by the button Tag, the XML element name, <grp>, <idmnu> and the
        ' stored IdMnu. It rises by one per group shown, and by two when the gap test passes.
        Dim vIntCallTransactLine As Integer = 0
        ' One working bound shared by every array grown below. When a probe fails with an error
        ' other than 9, the bound the previous array left is carried into the next one, so the
        ' order of the grow steps affects the sizes that result.
        Dim dmoModifiersLEOBound As Integer = 0

        ' Group code of the current slot or row. It is the value filtered, passed to the lookup as
        ' @mdid and stored in every GroupId array.
        Dim vA1 As String = ""
        ' Receives the six parts that Split returns for one row's comma-joined slot string.
        Dim dmoArrayX() As String
        ' Rebuilt for each row from the five slot columns, in the form
        ' code1,code2,code3,code4,code5, with an empty part for each empty slot.
        Dim vExtProdID As String = ""
        ' Trimmed copy of vA1, tested alongside it in the slot filter.
        Dim vA2 As String = ""

        Dim dmoSearchSQLServer As String
        ' Call text for the per-slot lookup. It is the same for every slot; only the @mdid value
        ' changes.
        Dim strstoreprocedure2ExtProdIDTranspose As String
        Dim sqlcmdSelectSP2 As Odbc.OdbcCommand
        ' A new command is created for each accepted slot and bound to Ex13.
        Dim sqlcmdSelectLMOD75106 As Odbc.OdbcCommand
        ' A new command is created for each group shown and bound to Ex6 for the position update.
        Dim sqlcmdInsertDestinationTable As Odbc.OdbcCommand
        ' Access select, run once per call on OledbConnEvviTix5.
        Dim cmdSelect As OleDbCommand
        ' Access update, created once per group shown, on a new OledbConnEvviTix6.
        Dim cmdInsert As OleDbCommand

        ' The same flag value, 1, chooses the ODBC branch further down. Both calls here take
        ' vintSelectedCallCpnyID, the value the ODBC path also sends as @CpnyID when company
        ' filtering is on.
        If EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
            FindProductIDByCpnyID_DT(vintSelectedCallCpnyID)
        Else
            FindProductIDByCpnyID(vintSelectedCallCpnyID)
        End If

        ' The two menu combos are set to the same index as cmbStores, so all three lists must be
        ' filled in the same order.
        If _vboolEnabledMenuFilterByStore Then
            vComboBranchLocationMenuPrdID(0).SelectedIndex = cmbStores.SelectedIndex
            vComboBranchLocationMenuCompanyID(0).SelectedIndex = cmbStores.SelectedIndex
            vComboBranchLocationMenuPrdID(0).Text.Trim()
        End If

        ' Group numbers start at 1 on every call; the XML elements are named Modifier1, Modifier2
        ' and so on from this value.
        vIntCallTransactLine = 1

        ' Filled only once, by LoadXml at the end, from the text built in vstrXML.
        Dim vwXMLdocument As New XmlDocument()

        ' Collects the whole document as text. Each group shown appends one complete Modifier
        ' element, and the root is closed only after both paths.
        Dim vstrXML As String = ""

        ' The previous file is removed first. If the method fails or returns before Save, there is
        ' no file, rather than one holding another item's groups. The path uses the process's
        ' current directory, which need not be the executable's folder.
        If (System.IO.File.Exists(System.IO.Directory.GetCurrentDirectory() & "\modifier.xml") = True) Then
            System.IO.File.Delete(System.IO.Directory.GetCurrentDirectory() & "\modifier.xml")
        End If

        ' The XML is built as plain text and parsed once at the end. If no group is found, the
        ' saved file holds just an empty Submodifiers root.
        vstrXML = "<Submodifiers>"

        ' Only one of the two toolbars is shown. New buttons are appended to ctToolBarModifiers
        ' below.
        ctToolBarOfertas.Visible = False

        ctToolBarModifiers.Visible = True
        ' BringToFront moves the toolbar to the top of its parent's z-order, so it draws above any
        ' sibling control that overlaps it.
        ctToolBarModifiers.BringToFront()

        ' Step 1 stays the last value recorded if the clear call below throws. The outer catch
        ' then reports step 1, and no modifier.xml exists, because it was deleted above.
        vintLogTrackErrorCounter = 1
        dmostrSearchSQLServerReport = " where "
        Try

            ' Called inside the outer Try and before any button is added, so an exception here
            ' stops the whole load.
            sClearidmenumodifiers()
            ' mdCount starts at 0 on every call, so the gap test depends only on this call's rows.
            mdCount = 0
            ' Database Id of the current group, written to <id> and sent as the first parameter of
            ' the position update. It is -1 when no Id was found.
            Dim vMdIdmenu As Long = 0
            ' Group code as sent to the position update and written, escaped, to <mdid>.
            Dim vMdId As String = ""
            ' Index into the split parts of one row, from 0 to 4.
            Dim limod As Integer = 0

            dmoSearchSQLServer = "select COUNT(*) from dtRtModL75106 " & dmostrSearchSQLServerReport

            ' Setting it to 1 again just before the branch means both paths number their first
            ' group 1.
            vIntCallTransactLine = 1
            vintLogTrackErrorCounter = 3

            If EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then

                If m_vboolEnabledCompanyID Then
                    ' ODBC call syntax binds parameters by position, not by name. The parameters
                    ' must be added in the order the procedure's placeholders expect: report
                    ' number first, then company id.
                    strsqlSP2 = "{call spGetItmCatdtRtPxCt75801v2Cpny(?,?)}"
                Else
                    ' Without company filtering, the procedure takes only the report number, so
                    ' exactly one parameter is added below.
                    strsqlSP2 = "{call spGetItmCatdtRtPxCt75801v2(?)}"
                End If

                ' This command runs on sqlConncnConEvviTix5. The per-slot lookup and the position
                ' update use sqlConncnConEvviTix13 and sqlConncnConEvviTix6 because this reader keeps
                ' Ex5 busy until the loop ends. An ADO.NET connection cannot run a second command
                ' while it has an open reader.
                sqlcmdSelectSP2 = New Odbc.OdbcCommand(strsqlSP2, ModuloConexion.sqlConncnConEvviTix5)
                sqlcmdSelectSP2.CommandType = CommandType.StoredProcedure

                ' A failure while adding parameters is swallowed. The command then runs with
                ' whatever parameters were added before the failure.
                Try
                    ' Added first, so it fills the first placeholder. Under ODBC the name @rprtno
                    ' is only a label.
                    sqlcmdSelectSP2.Parameters.Add("@rprtno", OdbcType.NVarChar, 20).Value = dmoItemRprtNo
                    If m_vboolEnabledCompanyID Then
                        ' Added only when the two-placeholder call text was chosen, because both
                        ' choices test the same flag. The parameter count therefore matches the
                        ' call text.
                        sqlcmdSelectSP2.Parameters.Add("@CpnyID", OdbcType.Int).Value = vintSelectedCallCpnyID
                    End If
                Catch ex As Exception
                End Try

                vWgt = 0

                Try
                    ' Ex5 is shared. If it is already open, Open throws, the catch at the end of
                    ' this block closes it, and no groups load on this call, though an empty
                    ' modifier.xml is still written.
                    ModuloConexion.sqlConncnConEvviTix5.Open()

                    ' One call returns all rows for the item. Each row carries up to five group
                    ' codes, in mdfsc1 to mdfsc5.
                    sqlReaderSP = sqlcmdSelectSP2.ExecuteReader

                    vintLogTrackErrorCounter = 4
                    ' The flag is only ever set to True here. When the item has no rows, it keeps
                    ' its previous value.
                    If sqlReaderSP.HasRows Then
                        vboolModifiersItemDisplayed = True

                        ' Each row is handled on its own: its slots are joined, split and walked
                        ' in slot order, 1 to 5.
                        Do While sqlReaderSP.Read

                            vintLogTrackErrorCounter = 5
                            ' A database null turns into an empty string through ToString, so a
                            ' null slot is treated the same as an empty one.
                            If Not String.IsNullOrEmpty(sqlReaderSP("mdfsc1").ToString()) Then
                                ' The slot text is trimmed before the comma is added, so stray
                                ' spaces cannot create a non-empty slot.
                                vExtProdID = sqlReaderSP("mdfsc1").ToString().Trim() & ","
                                vWgt = 1
                            Else
                                ' The string starts with an assignment, not an append, which drops
                                ' the previous row's codes so each row is built from nothing.
                                vExtProdID = ","
                            End If

                            vintLogTrackErrorCounter = 6
                            ' Trim on the growing string removes only outer whitespace, never the
                            ' commas, so empty slots keep their place when the string is split.
                            If Not String.IsNullOrEmpty(sqlReaderSP("mdfsc2").ToString()) Then
                                vExtProdID = vExtProdID.Trim & sqlReaderSP("mdfsc2").ToString().Trim() & ","
                                vWgt = 2
                            Else
                                vExtProdID = vExtProdID.Trim & ","
                            End If

                            vintLogTrackErrorCounter = 7
                            If Not String.IsNullOrEmpty(sqlReaderSP("mdfsc3").ToString()) Then
                                vExtProdID = vExtProdID.Trim & sqlReaderSP("mdfsc3").ToString().Trim() & ","
                                ' Within one row vWgt only rises, because each later filled slot
                                ' overwrites it with a higher slot number.
                                vWgt = 3
                            Else
                                vExtProdID = vExtProdID.Trim & ","
                            End If

                            vintLogTrackErrorCounter = 8
                            If Not String.IsNullOrEmpty(sqlReaderSP("mdfsc4").ToString()) Then
                                vExtProdID = vExtProdID.Trim & sqlReaderSP("mdfsc4").ToString().Trim() & ","
                                vWgt = 4
                            Else
                                vExtProdID = vExtProdID.Trim & ","
                            End If

                            vintLogTrackErrorCounter = 9
                            If Not String.IsNullOrEmpty(sqlReaderSP("mdfsc5").ToString()) Then
                                vExtProdID = vExtProdID.Trim & sqlReaderSP("mdfsc5").ToString().Trim() & ","
                                ' Across rows vWgt can fall. A row that fills only mdfsc1 sets it
                                ' to 1, even if the previous row reached 5.
                                vWgt = 5
                            Else
                                vExtProdID = vExtProdID.Trim & ","
                            End If

                            vintLogTrackErrorCounter = 10
                            ' Every slot, filled or not, adds exactly one comma, so the string
                            ' always holds five commas and splits into six parts, the last always
                            ' empty. Example: mdfsc1 = "A12" and mdfsc3 = "B7" give "A12,,B7,,,"
                            ' and the parts "A12", "", "B7", "", "", "". A slot value that itself
                            ' contains a comma would be split into extra parts.
                            dmoArrayX = Split(vExtProdID.Trim, ",")

                            vintLogTrackErrorCounter = 11
                            ' vWgt is reset only before the reader loop. Each filled slot sets it
                            ' to that slot's number, so it holds the number of the last filled
                            ' slot in the latest row that had one. While it is still 0, rows are
                            ' skipped without a group being counted.
                            If vWgt > 0 Then

                                ' mdCount counts rows that reached this point, not groups. It is
                                ' compared with vWgt to decide whether a group number is skipped.
                                mdCount += 1
                                vintLogTrackErrorCounter = 12

                                ' Indexes 0 to UBound - 1 are the five slot parts. The final empty
                                ' part after the trailing comma is skipped.
                                For limod = 0 To UBound(dmoArrayX) - 1

                                    ' vA1 and vMdId start with the same part. vA1 drives the
                                    ' filter, the lookup and the GroupId entries; vMdId drives
                                    ' <mdid> and the position update.
                                    vA1 = dmoArrayX(limod)
                                    vMdId = dmoArrayX(limod)

                                    vintLogTrackErrorCounter = 15

                                    ' The slot code is the default name. It is replaced only by a
                                    ' non-blank MdShNm from the lookup below.
                                    dmoAttributeName = dmoArrayX(limod)

                                    vA2 = vA1.Trim()

                                    vintLogTrackErrorCounter = 16

                                    ' A slot holding "0" is treated the same as an empty slot and
                                    ' produces no group.
                                    If vA1.Trim <> "" And
                                      vA1.Trim <> "0" And
                                       vA2.Trim <> "" And
                                        vA2.Trim <> "0" Then

                                        ' Each accepted slot costs one lookup round trip, plus one
                                        ' update later if the slot gets a button.
                                        strstoreprocedure2ExtProdIDTranspose = "{call spGetSQLSpdtRtModL75106srcExt2(?)}"

                                        ' A new command is built for every slot code. It uses its
                                        ' own connection because Ex5 still has the outer reader
                                        ' open.
                                        sqlcmdSelectLMOD75106 = New Odbc.OdbcCommand(strstoreprocedure2ExtProdIDTranspose, ModuloConexion.sqlConncnConEvviTix13)
                                        sqlcmdSelectLMOD75106.CommandType = CommandType.StoredProcedure

                                        Try
                                            ' The trimmed slot code is the only input. The columns
                                            ' Id and MdShNm are read from the result below.
                                            sqlcmdSelectLMOD75106.Parameters.Add("@mdid", OdbcType.NVarChar, 20).Value = vA1.Trim
                                        Catch ex As Exception
                                        End Try

                                        vintLogTrackErrorCounter = 17
                                        ' Resetting to -1 before each lookup keeps the previous
                                        ' slot's Id from carrying over when this lookup finds
                                        ' nothing or fails.
                                        vMdIdmenu = -1
                                        Try

                                            ' Ex13 is opened and closed once per slot, and both
                                            ' the normal path and the catch close it. Opening an
                                            ' already open connection throws, which would fail
                                            ' every later slot.
                                            ModuloConexion.sqlConncnConEvviTix13.Open()

                                            ' This reader is read to its end before Ex13 closes
                                            ' below, and nothing else uses Ex13 in between.
                                            sqlReaderSPOut = sqlcmdSelectLMOD75106.ExecuteReader

                                            vintLogTrackErrorCounter = 18
                                            If sqlReaderSPOut.HasRows Then
                                                ' If the lookup returns several rows, the last row's
                                                ' Id and name win.
                                                Do While sqlReaderSPOut.Read

                                                    ' A null Id becomes an empty string here and takes
                                                    ' the -1 branch. Only a present Id is converted.
                                                    If Not String.IsNullOrEmpty(sqlReaderSPOut("Id").ToString()) Then
                                                        ' The Id must convert to Long. A value that cannot
                                                        ' be converted throws, and the catch below closes
                                                        ' Ex13 and carries on with the next step.
                                                        vMdIdmenu = CType(sqlReaderSPOut("Id"), Long)
                                                    Else
                                                        vMdIdmenu = -1
                                                    End If

                                                    vintLogTrackErrorCounter = 19

                                                    ' A blank MdShNm leaves dmoAttributeName at the slot
                                                    ' code set above, so the button and XML show the raw
                                                    ' code.
                                                    If Not String.IsNullOrEmpty(sqlReaderSPOut("MdShNm").ToString()) Then
                                                        dmoAttributeName = sqlReaderSPOut("MdShNm").ToString().Trim
                                                    End If

                                                Loop
                                            End If

                                            ' On the normal path Ex13 closes here, after the last
                                            ' lookup row, which leaves it closed for the next
                                            ' slot's Open.
                                            ModuloConexion.sqlConncnConEvviTix13.Close()

                                        Catch ex As Exception

                                            ' A failed lookup is not reported. The slot goes on
                                            ' with vMdIdmenu at -1 or at the last Id read before
                                            ' the failure, and with the name at the slot code or
                                            ' the last MdShNm read.
                                            ModuloConexion.sqlConncnConEvviTix13.Close()
                                        End Try

                                        'Entering all modifiers ID and Names for the division by groups of modifiers for each defined item
                                        vintLogTrackErrorCounter = 20
                                        ' When dmoAddRequirement is False, no limit array grows.
                                        ' The XML still gets <min>, <max> and <free>, taken from
                                        ' whatever those fields already held.
                                        If dmoAddRequirement Then
                                            ' The SQL Server path has no per-group limits, so
                                            ' every group is recorded with minimum 0, maximum 100
                                            ' and free 0.
                                            vlngModifiersMinumum = 0

                                            ' The flag is cleared before each probe so that a
                                            ' failed probe of one array does not make the next
                                            ' array skip its + 1.
                                            vboolModifierArrayEmpty = False
                                            Try
                                                ' Each limit array grows by one entry per group.
                                                ' When UBound succeeds, the new bound is UBound + 1.
                                                ' When it fails and Err.Number is 9, the bound is 1.
                                                ' On any other error, the bound is whatever the
                                                ' previous array left, plus one. ReDim Preserve then
                                                ' sizes the array to that bound, and the value goes
                                                ' one below it. So the new entry lands at the old
                                                ' upper bound and the top slot stays unused.
                                                ' Example: an array with UBound 1 gets bound 2, is
                                                ' resized to indices 0 to 2, and takes its new value
                                                ' at index 1. The nth group added therefore sits at
                                                ' index n - 1.
                                                dmoModifiersLEOBound = UBound(vlngModifiersMinumumItem)
                                            Catch ex As Exception

                                                vboolModifierArrayEmpty = True
                                                If Err.Number = 9 Then
                                                    dmoModifiersLEOBound = 1
                                                Else
                                                    dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                                End If

                                            End Try
                                            ' After a successful probe, this + 1 gives the new
                                            ' bound. After a failed probe, the catch has already
                                            ' chosen the bound, so no further one is added.
                                            If Not vboolModifierArrayEmpty Then
                                                dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                            End If

                                            vintLogTrackErrorCounter = 21
                                            ' ReDim Preserve allocates a new array and copies the
                                            ' old entries, so each append costs time proportional
                                            ' to the current length.
                                            ReDim Preserve vlngModifiersMinumumItem(dmoModifiersLEOBound)
                                            ' The literal 0 written here is the same value just
                                            ' put in vlngModifiersMinumum.
                                            vlngModifiersMinumumItem(dmoModifiersLEOBound - 1) = 0

                                            vboolModifierArrayEmpty = False
                                            Try
                                                ' Each array is probed separately. If two arrays
                                                ' already differed in length before this call, they
                                                ' keep that difference after growing by one each.
                                                dmoModifiersLEOBound = UBound(vlngModifiersRequiredItemIdMin)
                                            Catch ex As Exception

                                                vboolModifierArrayEmpty = True
                                                If Err.Number = 9 Then
                                                    dmoModifiersLEOBound = 1
                                                Else
                                                    dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                                End If

                                            End Try
                                            If Not vboolModifierArrayEmpty Then
                                                dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                            End If

                                            vintLogTrackErrorCounter = 22
                                            ReDim Preserve vlngModifiersRequiredItemIdMin(dmoModifiersLEOBound)
                                            ' Index k of every ...Min array describes the same
                                            ' group. This array holds the item report number,
                                            ' ...GroupIdMin holds the group code and ...ModNameMin
                                            ' holds the display name. Each array gains exactly one
                                            ' entry per group in this block, which keeps those
                                            ' indexes aligned.
                                            vlngModifiersRequiredItemIdMin(dmoModifiersLEOBound - 1) = dmoItemRprtNo.Trim

                                            vboolModifierArrayEmpty = False
                                            Try
                                                dmoModifiersLEOBound = UBound(vstrModifiersRequiredRndDocMin)
                                            Catch ex As Exception

                                                vboolModifierArrayEmpty = True
                                                If Err.Number = 9 Then
                                                    dmoModifiersLEOBound = 1
                                                Else
                                                    dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                                End If

                                            End Try
                                            If Not vboolModifierArrayEmpty Then
                                                dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                            End If

                                            vintLogTrackErrorCounter = 23
                                            ReDim Preserve vstrModifiersRequiredRndDocMin(dmoModifiersLEOBound)
                                            ' The RndDoc entry for a new group always starts as an
                                            ' empty string.
                                            vstrModifiersRequiredRndDocMin(dmoModifiersLEOBound - 1) = ""

                                            vboolModifierArrayEmpty = False
                                            Try
                                                dmoModifiersLEOBound = UBound(vlngModifiersRequiredModNameMin)
                                            Catch ex As Exception

                                                vboolModifierArrayEmpty = True
                                                If Err.Number = 9 Then
                                                    dmoModifiersLEOBound = 1
                                                Else
                                                    dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                                End If

                                            End Try
                                            If Not vboolModifierArrayEmpty Then
                                                dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                            End If

                                            vintLogTrackErrorCounter = 24
                                            ReDim Preserve vlngModifiersRequiredModNameMin(dmoModifiersLEOBound)
                                            ' The name is stored before the character filter
                                            ' further down, so this entry can still hold hyphens
                                            ' or punctuation that <moddsc> later drops or
                                            ' replaces.
                                            vlngModifiersRequiredModNameMin(dmoModifiersLEOBound - 1) = dmoAttributeName.Trim

                                            vboolModifierArrayEmpty = False
                                            Try
                                                dmoModifiersLEOBound = UBound(vlngModifiersRequiredGroupIdMin)
                                            Catch ex As Exception

                                                vboolModifierArrayEmpty = True
                                                If Err.Number = 9 Then
                                                    dmoModifiersLEOBound = 1
                                                Else
                                                    dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                                End If

                                            End Try
                                            If Not vboolModifierArrayEmpty Then
                                                dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                            End If

                                            vintLogTrackErrorCounter = 25
                                            ReDim Preserve vlngModifiersRequiredGroupIdMin(dmoModifiersLEOBound)
                                            ' The trimmed slot code stored here is the same value
                                            ' sent as @mdid to the lookup.
                                            vlngModifiersRequiredGroupIdMin(dmoModifiersLEOBound - 1) = vA1.Trim

                                            vboolModifierArrayEmpty = False
                                            Try
                                                dmoModifiersLEOBound = UBound(vlngModifiersRowCountItemSelMin)
                                            Catch ex As Exception

                                                vboolModifierArrayEmpty = True
                                                If Err.Number = 9 Then
                                                    dmoModifiersLEOBound = 1
                                                Else
                                                    dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                                End If

                                            End Try
                                            If Not vboolModifierArrayEmpty Then
                                                dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                            End If

                                            vintLogTrackErrorCounter = 26
                                            ReDim Preserve vlngModifiersRowCountItemSelMin(dmoModifiersLEOBound)
                                            ' The selection row count for a new group starts at 0.
                                            vlngModifiersRowCountItemSelMin(dmoModifiersLEOBound - 1) = 0

                                            vboolModifierArrayEmpty = False
                                            Try
                                                dmoModifiersLEOBound = UBound(vboolModifierRequiredAddedMin)
                                            Catch ex As Exception

                                                vboolModifierArrayEmpty = True
                                                If Err.Number = 9 Then
                                                    dmoModifiersLEOBound = 1
                                                Else
                                                    dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                                End If

                                            End Try
                                            If Not vboolModifierArrayEmpty Then
                                                dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                            End If

                                            vintLogTrackErrorCounter = 27
                                            ReDim Preserve vboolModifierRequiredAddedMin(dmoModifiersLEOBound)
                                            vboolModifierRequiredAddedMin(dmoModifiersLEOBound - 1) = False
                                            ' vlngModifierRequiredCompletedMin has no UBound step
                                            ' of its own; it takes the bound just worked out for
                                            ' vboolModifierRequiredAddedMin. The two must only
                                            ' ever grow together here, or this ReDim would cut or
                                            ' pad it to the wrong length.
                                            ReDim Preserve vlngModifierRequiredCompletedMin(dmoModifiersLEOBound)
                                            ' The Completed entry of the Min set starts at 0 for
                                            ' each new group.
                                            vlngModifierRequiredCompletedMin(dmoModifiersLEOBound - 1) = 0

                                            vboolModifierArrayEmpty = False
                                            Try
                                                dmoModifiersLEOBound = UBound(vboolModifierRequiredDisplayedMin)
                                            Catch ex As Exception

                                                vboolModifierArrayEmpty = True
                                                If Err.Number = 9 Then
                                                    dmoModifiersLEOBound = 1
                                                Else
                                                    dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                                End If

                                            End Try
                                            If Not vboolModifierArrayEmpty Then
                                                dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                            End If

                                            vintLogTrackErrorCounter = 28
                                            ReDim Preserve vboolModifierRequiredDisplayedMin(dmoModifiersLEOBound)
                                            ' Displayed starts as False for each new group added
                                            ' to the Min set.
                                            vboolModifierRequiredDisplayedMin(dmoModifiersLEOBound - 1) = False

                                            vboolModifierArrayEmpty = False
                                            Try
                                                dmoModifiersLEOBound = UBound(vboolModifierRequiredDeletedMin)
                                            Catch ex As Exception

                                                vboolModifierArrayEmpty = True
                                                If Err.Number = 9 Then
                                                    dmoModifiersLEOBound = 1
                                                Else
                                                    dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                                End If

                                            End Try
                                            If Not vboolModifierArrayEmpty Then
                                                dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                            End If

                                            ReDim Preserve vboolModifierRequiredDeletedMin(dmoModifiersLEOBound)
                                            ' Deleted starts as False, like Displayed above, for
                                            ' each new Min entry.
                                            vboolModifierRequiredDeletedMin(dmoModifiersLEOBound - 1) = False

                                        End If

                                        vintLogTrackErrorCounter = 29
                                        If dmoAddRequirement Then
                                            ' 100 is the fixed maximum for every group loaded
                                            ' through the SQL Server path.
                                            vlngModifiersMaximum = 100

                                            vboolModifierArrayEmpty = False
                                            Try
                                                ' The Max set is probed from its own arrays, so its
                                                ' bound does not depend on how long the Min arrays
                                                ' are.
                                                dmoModifiersLEOBound = UBound(vlngModifiersMaximumItem)
                                            Catch ex As Exception

                                                vboolModifierArrayEmpty = True
                                                If Err.Number = 9 Then
                                                    dmoModifiersLEOBound = 1
                                                Else
                                                    dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                                End If

                                            End Try
                                            If Not vboolModifierArrayEmpty Then
                                                dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                            End If

                                            vintLogTrackErrorCounter = 30
                                            ReDim Preserve vlngModifiersMaximumItem(dmoModifiersLEOBound)
                                            ' The literal 100 here matches vlngModifiersMaximum
                                            ' set at the start of this block.
                                            vlngModifiersMaximumItem(dmoModifiersLEOBound - 1) = 100

                                            ' vlngModifiersMaximumItemAdded and
                                            ' vlngModifiersMaximumItemCompleted reuse the bound
                                            ' worked out for vlngModifiersMaximumItem. All three
                                            ' must keep the same length, so never extend one of
                                            ' them alone.
                                            ReDim Preserve vlngModifiersMaximumItemAdded(dmoModifiersLEOBound)
                                            ' The Added counter of a new Max entry starts at 0.
                                            vlngModifiersMaximumItemAdded(dmoModifiersLEOBound - 1) = 0

                                            ReDim Preserve vlngModifiersMaximumItemCompleted(dmoModifiersLEOBound)
                                            ' This Completed entry starts as False, while the Min
                                            ' set's Completed entry for the same group starts as
                                            ' 0.
                                            vlngModifiersMaximumItemCompleted(dmoModifiersLEOBound - 1) = False

                                            vboolModifierArrayEmpty = False
                                            Try
                                                dmoModifiersLEOBound = UBound(vlngModifiersRequiredItemIdMax)
                                            Catch ex As Exception

                                                vboolModifierArrayEmpty = True
                                                If Err.Number = 9 Then
                                                    dmoModifiersLEOBound = 1
                                                Else
                                                    dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                                End If

                                            End Try
                                            If Not vboolModifierArrayEmpty Then
                                                dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                            End If

                                            vintLogTrackErrorCounter = 31
                                            ReDim Preserve vlngModifiersRequiredItemIdMax(dmoModifiersLEOBound)
                                            ' Each limit set keeps its own copy of the item report
                                            ' number, so a Max entry can be tied to the item
                                            ' without the Min set.
                                            vlngModifiersRequiredItemIdMax(dmoModifiersLEOBound - 1) = dmoItemRprtNo.Trim

                                            vboolModifierArrayEmpty = False
                                            Try
                                                dmoModifiersLEOBound = UBound(vstrModifiersRequiredRndDocMax)
                                            Catch ex As Exception

                                                vboolModifierArrayEmpty = True
                                                If Err.Number = 9 Then
                                                    dmoModifiersLEOBound = 1
                                                Else
                                                    dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                                End If

                                            End Try
                                            If Not vboolModifierArrayEmpty Then
                                                dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                            End If

                                            vintLogTrackErrorCounter = 32
                                            ReDim Preserve vstrModifiersRequiredRndDocMax(dmoModifiersLEOBound)
                                            ' The RndDoc entry of the Max set starts empty, as in
                                            ' the Min set.
                                            vstrModifiersRequiredRndDocMax(dmoModifiersLEOBound - 1) = ""

                                            vboolModifierArrayEmpty = False
                                            Try
                                                dmoModifiersLEOBound = UBound(vlngModifiersRequiredModNameMax)
                                            Catch ex As Exception

                                                vboolModifierArrayEmpty = True
                                                If Err.Number = 9 Then
                                                    dmoModifiersLEOBound = 1
                                                Else
                                                    dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                                End If

                                            End Try
                                            If Not vboolModifierArrayEmpty Then
                                                dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                            End If

                                            vintLogTrackErrorCounter = 33
                                            ReDim Preserve vlngModifiersRequiredModNameMax(dmoModifiersLEOBound)
                                            ' As in the Min set, this is the name before character
                                            ' filtering.
                                            vlngModifiersRequiredModNameMax(dmoModifiersLEOBound - 1) = dmoAttributeName.Trim

                                            vboolModifierArrayEmpty = False
                                            Try
                                                dmoModifiersLEOBound = UBound(vlngModifiersRequiredGroupIdMax)
                                            Catch ex As Exception

                                                vboolModifierArrayEmpty = True
                                                If Err.Number = 9 Then
                                                    dmoModifiersLEOBound = 1
                                                Else
                                                    dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                                End If

                                            End Try
                                            If Not vboolModifierArrayEmpty Then
                                                dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                            End If

                                            vintLogTrackErrorCounter = 34
                                            ReDim Preserve vlngModifiersRequiredGroupIdMax(dmoModifiersLEOBound)
                                            ' The group code is the same value stored in the Min
                                            ' set, so the two sets can be matched on it.
                                            vlngModifiersRequiredGroupIdMax(dmoModifiersLEOBound - 1) = vA1.Trim

                                            vboolModifierArrayEmpty = False
                                            Try
                                                dmoModifiersLEOBound = UBound(vboolModifierRequiredDisplayedMax)
                                            Catch ex As Exception

                                                vboolModifierArrayEmpty = True
                                                If Err.Number = 9 Then
                                                    dmoModifiersLEOBound = 1
                                                Else
                                                    dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                                End If

                                            End Try
                                            If Not vboolModifierArrayEmpty Then
                                                dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                            End If

                                            vintLogTrackErrorCounter = 35
                                            ReDim Preserve vboolModifierRequiredDisplayedMax(dmoModifiersLEOBound)
                                            ' Displayed starts as False for each new Max entry.
                                            vboolModifierRequiredDisplayedMax(dmoModifiersLEOBound - 1) = False

                                            vboolModifierArrayEmpty = False
                                            Try
                                                dmoModifiersLEOBound = UBound(vboolModifierRequiredDeletedMax)
                                            Catch ex As Exception

                                                vboolModifierArrayEmpty = True
                                                If Err.Number = 9 Then
                                                    dmoModifiersLEOBound = 1
                                                Else
                                                    dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                                End If

                                            End Try
                                            If Not vboolModifierArrayEmpty Then
                                                dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                            End If

                                            ReDim Preserve vboolModifierRequiredDeletedMax(dmoModifiersLEOBound)
                                            ' Deleted starts as False for each new Max entry.
                                            vboolModifierRequiredDeletedMax(dmoModifiersLEOBound - 1) = False

                                            vintLogTrackErrorCounter = 36
                                            vboolModifierArrayEmpty = False
                                            Try
                                                dmoModifiersLEOBound = UBound(vlngModifiersRowCountItemSelMax)
                                            Catch ex As Exception

                                                vboolModifierArrayEmpty = True
                                                If Err.Number = 9 Then
                                                    dmoModifiersLEOBound = 1
                                                Else
                                                    dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                                End If

                                            End Try
                                            If Not vboolModifierArrayEmpty Then
                                                dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                            End If
                                            ReDim Preserve vlngModifiersRowCountItemSelMax(dmoModifiersLEOBound)
                                            ' The selection row count of a new Max entry starts at
                                            ' 0.
                                            vlngModifiersRowCountItemSelMax(dmoModifiersLEOBound - 1) = 0

                                        End If

                                        vintLogTrackErrorCounter = 38
                                        If dmoAddRequirement Then
                                            ' Free choices default to 0 for every group in this
                                            ' path.
                                            vlngModifiersFree = 0

                                            vboolModifierArrayEmpty = False
                                            Try
                                                ' The Free set is probed from its own arrays,
                                                ' independent of the Min and Max bounds.
                                                dmoModifiersLEOBound = UBound(vlngModifiersFreeItem)
                                            Catch ex As Exception

                                                vboolModifierArrayEmpty = True
                                                If Err.Number = 9 Then
                                                    dmoModifiersLEOBound = 1
                                                Else
                                                    dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                                End If

                                            End Try
                                            If Not vboolModifierArrayEmpty Then
                                                dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                            End If

                                            vintLogTrackErrorCounter = 39
                                            ReDim Preserve vlngModifiersFreeItem(dmoModifiersLEOBound)
                                            ' The literal 0 matches vlngModifiersFree set at the
                                            ' start of this block.
                                            vlngModifiersFreeItem(dmoModifiersLEOBound - 1) = 0
                                            ' vlngModifiersFreeItemAdded reuses the bound of
                                            ' vlngModifiersFreeItem and must stay the same length
                                            ' as it.
                                            ReDim Preserve vlngModifiersFreeItemAdded(dmoModifiersLEOBound)
                                            ' The Added counter of a new Free entry starts at 0.
                                            vlngModifiersFreeItemAdded(dmoModifiersLEOBound - 1) = 0

                                            vboolModifierArrayEmpty = False
                                            Try
                                                dmoModifiersLEOBound = UBound(vlngModifiersRequiredItemIdFree)
                                            Catch ex As Exception

                                                vboolModifierArrayEmpty = True
                                                If Err.Number = 9 Then
                                                    dmoModifiersLEOBound = 1
                                                Else
                                                    dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                                End If

                                            End Try
                                            If Not vboolModifierArrayEmpty Then
                                                dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                            End If

                                            vintLogTrackErrorCounter = 40
                                            ReDim Preserve vlngModifiersRequiredItemIdFree(dmoModifiersLEOBound)
                                            ' The item report number is stored again for the Free
                                            ' set, trimmed as in the other sets.
                                            vlngModifiersRequiredItemIdFree(dmoModifiersLEOBound - 1) = dmoItemRprtNo.Trim

                                            vboolModifierArrayEmpty = False
                                            Try
                                                dmoModifiersLEOBound = UBound(vstrModifiersRequiredRndDocFree)
                                            Catch ex As Exception

                                                vboolModifierArrayEmpty = True
                                                If Err.Number = 9 Then
                                                    dmoModifiersLEOBound = 1
                                                Else
                                                    dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                                End If

                                            End Try
                                            If Not vboolModifierArrayEmpty Then
                                                dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                            End If

                                            vintLogTrackErrorCounter = 41
                                            ReDim Preserve vstrModifiersRequiredRndDocFree(dmoModifiersLEOBound)
                                            ' The RndDoc entry of the Free set starts empty.
                                            vstrModifiersRequiredRndDocFree(dmoModifiersLEOBound - 1) = ""

                                            vboolModifierArrayEmpty = False
                                            Try
                                                dmoModifiersLEOBound = UBound(vlngModifiersRequiredModNameFree)
                                            Catch ex As Exception

                                                vboolModifierArrayEmpty = True
                                                If Err.Number = 9 Then
                                                    dmoModifiersLEOBound = 1
                                                Else
                                                    dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                                End If

                                            End Try
                                            If Not vboolModifierArrayEmpty Then
                                                dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                            End If

                                            vintLogTrackErrorCounter = 42
                                            ReDim Preserve vlngModifiersRequiredModNameFree(dmoModifiersLEOBound)
                                            ' This is the unfiltered name, the same value the Min
                                            ' and Max sets received for this group.
                                            vlngModifiersRequiredModNameFree(dmoModifiersLEOBound - 1) = dmoAttributeName.Trim

                                            vboolModifierArrayEmpty = False
                                            Try
                                                dmoModifiersLEOBound = UBound(vlngModifiersRequiredGroupIdFree)
                                            Catch ex As Exception

                                                vboolModifierArrayEmpty = True
                                                If Err.Number = 9 Then
                                                    dmoModifiersLEOBound = 1
                                                Else
                                                    dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                                End If

                                            End Try
                                            If Not vboolModifierArrayEmpty Then
                                                dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                            End If

                                            vintLogTrackErrorCounter = 44
                                            ReDim Preserve vlngModifiersRequiredGroupIdFree(dmoModifiersLEOBound)
                                            ' The same slot code stored in the Min and Max GroupId
                                            ' arrays, so all three sets can be matched on it.
                                            vlngModifiersRequiredGroupIdFree(dmoModifiersLEOBound - 1) = vA1.Trim

                                            vboolModifierArrayEmpty = False
                                            Try
                                                dmoModifiersLEOBound = UBound(vlngModifiersRowCountItemSelFree)
                                            Catch ex As Exception

                                                vboolModifierArrayEmpty = True
                                                If Err.Number = 9 Then
                                                    dmoModifiersLEOBound = 1
                                                Else
                                                    dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                                End If

                                            End Try
                                            If Not vboolModifierArrayEmpty Then
                                                dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                            End If
                                            ReDim Preserve vlngModifiersRowCountItemSelFree(dmoModifiersLEOBound)
                                            ' The selection row count of a new Free entry starts
                                            ' at 0.
                                            vlngModifiersRowCountItemSelFree(dmoModifiersLEOBound - 1) = 0

                                        End If

                                        vintLogTrackErrorCounter = 45
                                        ' In this path the name is never blank here. It is either
                                        ' the slot code, which passed the filter above, or a
                                        ' trimmed non-blank MdShNm. So every accepted slot gets a
                                        ' button.
                                        If dmoAttributeName.Trim <> "" Then

                                            vintLogTrackErrorCounter = 46
                                            ' One new button is made for each accepted slot, in
                                            ' the order the slots are walked.
                                            Dim MenuItem As New ToolStripButton
                                            MenuItem.Text = dmoAttributeName.Trim
                                            ' BottomLeft puts the button text at the lower left of
                                            ' the button area.
                                            MenuItem.TextAlign = ContentAlignment.BottomLeft
                                            ' The same number is used as the button Tag, the XML
                                            ' element suffix, <grp>, <idmnu> and the IdMnu written
                                            ' to the database. Any change to how it is computed
                                            ' must keep all of these in step. The Tag holds a
                                            ' boxed Integer.
                                            MenuItem.Tag = vIntCallTransactLine

                                            vintLogTrackErrorCounter = 47
                                            ' Buttons are appended at the end of Items, so on the
                                            ' toolbar they follow the same order as the group
                                            ' numbers.
                                            ctToolBarModifiers.Items.Add(MenuItem)
                                            ' Every group button gets the same handler. The Tag
                                            ' value set above is what tells the buttons apart.
                                            AddHandler MenuItem.Click, AddressOf ToolStripButtonBarModifiers_Click

                                            'Array For the different Modifiers
                                            vintLogTrackErrorCounter = 48
                                            ' The procedure stores this group's number against the
                                            ' pair vMdIdmenu and vMdId. Parameters bind by
                                            ' position in the order @pid, @pmdId, @pIdmnu.
                                            strsqlSP4 = "{call SpUpdatedMenuId75106b (?,?,?)}"

                                            ' Ex6 is used only for this update, so it is never
                                            ' holding a reader when it is opened here.
                                            sqlcmdInsertDestinationTable = New Odbc.OdbcCommand(strsqlSP4, ModuloConexion.sqlConncnConEvviTix6)
                                            sqlcmdInsertDestinationTable.CommandType = CommandType.StoredProcedure

                                            vintLogTrackErrorCounter = 49
                                            Try
                                                ' If the lookup found no Id, -1 is what goes into
                                                ' @pid.
                                                sqlcmdInsertDestinationTable.Parameters.Add("@pid", OdbcType.Int).Value = vMdIdmenu
                                                sqlcmdInsertDestinationTable.Parameters.Add("@pmdId", OdbcType.NVarChar, 20).Value = vMdId.Trim
                                                vintLogTrackErrorCounter = 50
                                                sqlcmdInsertDestinationTable.Parameters.Add("@pIdmnu", OdbcType.Int).Value = vIntCallTransactLine
                                            Catch ex As Exception
                                                ' Disposing releases only the command. The button
                                                ' for this group is already on the toolbar when the
                                                ' method returns.
                                                sqlcmdInsertDestinationTable.Dispose()
                                                ' Returning here ends the whole method. Later slots
                                                ' and rows are not loaded, and modifier.xml, already
                                                ' deleted, is not written.
                                                Return
                                            End Try

                                            vintLogTrackErrorCounter = 51
                                            Try
                                                ' A failed update is swallowed. The button and XML
                                                ' element for this group are still added, so the
                                                ' database position can lag behind the screen.
                                                ModuloConexion.sqlConncnConEvviTix6.Open()
                                                ' Ex6 is opened and closed around this single call,
                                                ' so it is closed again before the next group opens
                                                ' it.
                                                sqlcmdInsertDestinationTable.ExecuteNonQuery()
                                                ModuloConexion.sqlConncnConEvviTix6.Close()
                                            Catch ex As Exception

                                                ' Closing in the catch covers a failed Open or a
                                                ' failed execution, either of which would otherwise
                                                ' leave Ex6 in an unknown state for the next group.
                                                ModuloConexion.sqlConncnConEvviTix6.Close()

                                            End Try

                                            vintLogTrackErrorCounter = 52

                                            'Keep letters, digits and spaces of the modifier name
                                            Dim strCustModifierName As String
                                            strCustModifierName = ""
                                            ' Holds one character at a time from the trimmed name.
                                            Dim strValidatemodifier As String = ""
                                            ' Mid counts characters from 1. Only ASCII letters,
                                            ' digits and spaces are kept, and a hyphen becomes a
                                            ' space. Example: "Xtra-Cheese!" gives "Xtra Cheese".
                                            ' This keeps markup characters out of <moddsc> in this
                                            ' path.
                                            For i = 1 To dmoAttributeName.Trim.Length

                                                ' Mid with length 1 takes a single character, and i
                                                ' runs from 1 to the trimmed length, so each
                                                ' character is checked once.
                                                strValidatemodifier = Mid(dmoAttributeName.Trim, i, 1)
                                                ' Asc gives the character code. The four tests
                                                ' accept A to Z, a to z, 0 to 9 and the space.
                                                ' Accented letters and other symbols fall outside
                                                ' these ranges and are dropped.
                                                If (Asc(strValidatemodifier) >= 65 And Asc(strValidatemodifier) <= 90) Or
                                                    (Asc(strValidatemodifier) >= 97 And Asc(strValidatemodifier) <= 122) Or
                                                    (Asc(strValidatemodifier) >= 48 And Asc(strValidatemodifier) <= 57) Or
                                                        (Asc(strValidatemodifier) = 32) Then
                                                    strCustModifierName = strCustModifierName & strValidatemodifier
                                                ElseIf strValidatemodifier.Trim = "-" Then
                                                    strCustModifierName = strCustModifierName & " "
                                                End If

                                            Next i

                                            ' If no character survives, the original name is kept
                                            ' unchanged.
                                            If strCustModifierName.Trim <> "" Then
                                                ' Example: a name of "!!!" keeps no character, so
                                                ' the name stays "!!!". The escape on <moddsc> below
                                                ' still keeps such a name from breaking the
                                                ' document.
                                                dmoAttributeName = strCustModifierName.Trim
                                            End If

                                            ' Each group gets a uniquely named element, such as
                                            ' Modifier3, rather than a repeated Modifier tag. A
                                            ' reader must find groups by name prefix or by
                                            ' position under the root.
                                            vstrXML = vstrXML & "<Modifier" & vIntCallTransactLine.ToString.Trim & ">"
                                            ' <id> holds the looked-up Id, or -1 when none was
                                            ' found.
                                            vstrXML = vstrXML & "<id>" & vMdIdmenu.ToString.Trim & "</id>"
                                            vstrXML = vstrXML & "<grp>" & vIntCallTransactLine.ToString.Trim & "</grp>"
                                            ' SecurityElement.Escape turns <, >, &, quotation
                                            ' marks and apostrophes into entity references, so a
                                            ' code containing them still parses.
                                            vstrXML = vstrXML & "<mdid>" & System.Security.SecurityElement.Escape(vMdId.Trim) & "</mdid>"
                                            vstrXML = vstrXML & "<idmnu>" & vIntCallTransactLine.ToString.Trim & "</idmnu>"
                                            ' After the filter the name holds only letters, digits
                                            ' and spaces, or an unfiltered name with no such
                                            ' characters, which the escape now covers.
                                            vstrXML = vstrXML & "<moddsc>" & System.Security.SecurityElement.Escape(dmoAttributeName.Trim) & "</moddsc>"

                                            ' With dmoAddRequirement True, these three values in
                                            ' this path are always 100, 0 and 0.
                                            vstrXML = vstrXML & "<max>" & vlngModifiersMaximum.ToString.Trim & "</max>"
                                            vstrXML = vstrXML & "<min>" & vlngModifiersMinumum.ToString.Trim & "</min>"
                                            vstrXML = vstrXML & "<free>" & vlngModifiersFree.ToString.Trim & "</free>"
                                            vstrXML = vstrXML & "</Modifier" & vIntCallTransactLine.ToString.Trim & ">"

                                            vintLogTrackErrorCounter = 53
                                            ' The number advances only after a button and element
                                            ' exist, so rejected slots use no number.
                                            vIntCallTransactLine = vIntCallTransactLine + 1

                                            ' When fewer rows have been counted than the slot
                                            ' number held in vWgt, one group number is skipped.
                                            ' Example: the first row fills slots 1 and 2, so vWgt
                                            ' = 2 and mdCount = 1. Slot 1 gets number 1, the
                                            ' counter goes to 2, and because 1 < 2 it goes on to
                                            ' 3. Slot 2 gets 3, and the next group starts at 5.
                                            ' Numbers are therefore not always consecutive.
                                            If mdCount < vWgt Then
                                                vIntCallTransactLine = vIntCallTransactLine + 1
                                            End If

                                        End If
                                        vintLogTrackErrorCounter = 54
                                    End If

                                Next
                                vintLogTrackErrorCounter = 55
                            End If
                        Loop
                    End If
                    ' Closing Ex5 after a complete read leaves it closed, so the next call's Open
                    ' can succeed.
                    ModuloConexion.sqlConncnConEvviTix5.Close()

                Catch ex As Exception
                    ' Groups added before the error keep their buttons and XML text, and the
                    ' method still goes on to write the file with them.
                    ModuloConexion.sqlConncnConEvviTix5.Close()
                End Try

            Else
                vintLogTrackErrorCounter = 60
                ' As in the SQL Server path, the groups are those named in the five slots of the
                ' report's rows. Each becomes a candidate group in descending MdId order, and each
                ' is recorded against dmoItemRprtNo.
                strsql2 = "select m.* from dtRtModL75106 m, dtRtPxCt75801 r where r.rprtno = ? and (m.MdId = r.mdfsc1 or m.MdId = r.mdfsc2 or m.MdId = r.mdfsc3 or m.MdId = r.mdfsc4 or m.MdId = r.mdfsc5) order by m.MdId DESC"
                Try
                    ' A fresh connection object is assigned to the shared field on every call. If
                    ' creating it throws, the field keeps its earlier value and the command below
                    ' uses that.
                    ModuloConexion.OledbConnEvviTix5 = New OleDbConnection(EvviTixVariables.gStrConnectionStringDB1)
                Catch ex As Exception
                End Try
                cmdSelect = New OleDbCommand(strsql2, ModuloConexion.OledbConnEvviTix5)
                cmdSelect.CommandType = CommandType.Text
                ' The one placeholder takes the report number. OleDb fills placeholders by
                ' position, so the name @rprtno is only a label.
                cmdSelect.Parameters.Add("@rprtno", OleDbType.VarWChar).Value = dmoItemRprtNo
                ' Open connection.
                Try
                    ' Because a new connection object was usually assigned just above, Open starts
                    ' from a closed connection. Only when that assignment failed is the earlier
                    ' object reused.
                    ModuloConexion.OledbConnEvviTix5.Open()
                    ' A group named in two slots of one report row matches that row only once. A
                    ' group named in two rows for the same report comes back twice and gets two
                    ' buttons.
                    sqlReader = cmdSelect.ExecuteReader
                    vintLogTrackErrorCounter = 4
                    If sqlReader.HasRows Then
                        ' As in the ODBC path, the flag is only ever set to True here.
                        vboolModifiersItemDisplayed = True

                        Do While sqlReader.Read
                            ' Rows with an empty MdId are skipped and are not counted in mdCount.
                            If Not String.IsNullOrEmpty(sqlReader("MdId").ToString()) Then

                                ' Each counted row is one group record, but mdCount only feeds the
                                ' gap test, which never passes in this path.
                                mdCount += 1

                                ' vA1 is stored in the GroupId arrays, while vMdId goes to the
                                ' update and to <mdid>. Both are trimmed MdId.
                                vA1 = sqlReader("MdId").ToString.Trim
                                vMdId = sqlReader("MdId").ToString.Trim

                                ' Each row carries its own id, so no separate lookup is needed. A
                                ' null id reads as empty and gives -1; any other value must
                                ' convert to Long.
                                If Not String.IsNullOrEmpty(sqlReader("id").ToString()) Then
                                    vMdIdmenu = CType(sqlReader("id"), Long)
                                Else
                                    vMdIdmenu = -1
                                End If

                                ' There is no fallback to the group code here. A blank short name
                                ' leaves the name empty, which later means no button for the row.
                                If Not String.IsNullOrEmpty(sqlReader("mdshnm").ToString()) Then
                                    dmoAttributeName = sqlReader("mdshnm").ToString.Trim
                                Else
                                    dmoAttributeName = ""
                                End If

                                ' Each limit set is extended only when its own column holds a
                                ' value. A row with a minimum but no maximum therefore adds to the
                                ' ...Min arrays and not to the ...Max arrays, so the Min, Max and
                                ' Free sets can differ in length. Match entries across sets by the
                                ' group code in the GroupId arrays, not by index. An empty column
                                ' goes into the XML as 0.
                                vlngModifiersMinumum = 0
                                vlngModifiersMaximum = 0
                                vlngModifiersFree = 0
                                ' The conversion sits inside the dmoAddRequirement test. When that
                                ' is False, vlngModifiersMinumum stays at the 0 set above, and
                                ' <min> is 0 whatever the column holds. The same holds for maximum
                                ' and free.
                                If Not String.IsNullOrEmpty(sqlReader("minimum").ToString()) Then

                                    'Entering all modifiers ID and Names for the division by groups of modifiers for each defined item
                                    If dmoAddRequirement Then
                                        ' The minimum must convert to Long. A non-numeric value
                                        ' throws, the catch below closes the connection, and the
                                        ' groups already read are still written to the XML.
                                        vlngModifiersMinumum = CType(sqlReader("minimum"), Long)

                                        ' The grow steps below match the ODBC path array for
                                        ' array. Only the stored limit values and the skipped rows
                                        ' differ.
                                        vboolModifierArrayEmpty = False
                                        Try
                                            ' Same grow-by-one step as the SQL Server path, but
                                            ' the stored minimum comes from the row instead of 0.
                                            dmoModifiersLEOBound = UBound(vlngModifiersMinumumItem)
                                        Catch ex As Exception

                                            vboolModifierArrayEmpty = True
                                            If Err.Number = 9 Then
                                                dmoModifiersLEOBound = 1
                                            Else
                                                dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                            End If

                                        End Try
                                        If Not vboolModifierArrayEmpty Then
                                            dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                        End If
                                        ReDim Preserve vlngModifiersMinumumItem(dmoModifiersLEOBound)
                                        ' The column is converted a second time. It yields the
                                        ' same value already held in vlngModifiersMinumum.
                                        vlngModifiersMinumumItem(dmoModifiersLEOBound - 1) = CType(sqlReader("minimum"), Long)

                                        vboolModifierArrayEmpty = False
                                        Try
                                            dmoModifiersLEOBound = UBound(vlngModifiersRequiredItemIdMin)
                                        Catch ex As Exception

                                            vboolModifierArrayEmpty = True
                                            If Err.Number = 9 Then
                                                dmoModifiersLEOBound = 1
                                            Else
                                                dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                            End If

                                        End Try
                                        If Not vboolModifierArrayEmpty Then
                                            dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                        End If
                                        ReDim Preserve vlngModifiersRequiredItemIdMin(dmoModifiersLEOBound)
                                        ' The Min set receives the report number only for rows
                                        ' that have a minimum. Its length counts such rows, not
                                        ' all groups.
                                        vlngModifiersRequiredItemIdMin(dmoModifiersLEOBound - 1) = dmoItemRprtNo.Trim

                                        vboolModifierArrayEmpty = False
                                        Try
                                            dmoModifiersLEOBound = UBound(vstrModifiersRequiredRndDocMin)
                                        Catch ex As Exception

                                            vboolModifierArrayEmpty = True
                                            If Err.Number = 9 Then
                                                dmoModifiersLEOBound = 1
                                            Else
                                                dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                            End If

                                        End Try
                                        If Not vboolModifierArrayEmpty Then
                                            dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                        End If
                                        ReDim Preserve vstrModifiersRequiredRndDocMin(dmoModifiersLEOBound)
                                        ' The RndDoc entry starts empty, as in the ODBC path.
                                        vstrModifiersRequiredRndDocMin(dmoModifiersLEOBound - 1) = ""

                                        vboolModifierArrayEmpty = False
                                        Try
                                            dmoModifiersLEOBound = UBound(vlngModifiersRequiredModNameMin)
                                        Catch ex As Exception

                                            vboolModifierArrayEmpty = True
                                            If Err.Number = 9 Then
                                                dmoModifiersLEOBound = 1
                                            Else
                                                dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                            End If

                                        End Try
                                        If Not vboolModifierArrayEmpty Then
                                            dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                        End If
                                        ReDim Preserve vlngModifiersRequiredModNameMin(dmoModifiersLEOBound)
                                        ' A row with a blank short name still stores an empty name
                                        ' here.
                                        vlngModifiersRequiredModNameMin(dmoModifiersLEOBound - 1) = dmoAttributeName.Trim

                                        vboolModifierArrayEmpty = False
                                        Try
                                            dmoModifiersLEOBound = UBound(vlngModifiersRequiredGroupIdMin)
                                        Catch ex As Exception

                                            vboolModifierArrayEmpty = True
                                            If Err.Number = 9 Then
                                                dmoModifiersLEOBound = 1
                                            Else
                                                dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                            End If

                                        End Try
                                        If Not vboolModifierArrayEmpty Then
                                            dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                        End If
                                        ReDim Preserve vlngModifiersRequiredGroupIdMin(dmoModifiersLEOBound)
                                        ' The group code comes from MdId, not from a slot column
                                        ' of the report row.
                                        vlngModifiersRequiredGroupIdMin(dmoModifiersLEOBound - 1) = vA1.Trim

                                        vboolModifierArrayEmpty = False
                                        Try
                                            dmoModifiersLEOBound = UBound(vlngModifiersRowCountItemSelMin)
                                        Catch ex As Exception

                                            vboolModifierArrayEmpty = True
                                            If Err.Number = 9 Then
                                                dmoModifiersLEOBound = 1
                                            Else
                                                dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                            End If

                                        End Try
                                        If Not vboolModifierArrayEmpty Then
                                            dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                        End If
                                        ReDim Preserve vlngModifiersRowCountItemSelMin(dmoModifiersLEOBound)
                                        ' The selection row count of the new Min entry starts at
                                        ' 0.
                                        vlngModifiersRowCountItemSelMin(dmoModifiersLEOBound - 1) = 0

                                        vboolModifierArrayEmpty = False
                                        Try
                                            dmoModifiersLEOBound = UBound(vboolModifierRequiredAddedMin)
                                        Catch ex As Exception

                                            vboolModifierArrayEmpty = True
                                            If Err.Number = 9 Then
                                                dmoModifiersLEOBound = 1
                                            Else
                                                dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                            End If

                                        End Try
                                        If Not vboolModifierArrayEmpty Then
                                            dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                        End If
                                        ReDim Preserve vboolModifierRequiredAddedMin(dmoModifiersLEOBound)
                                        vboolModifierRequiredAddedMin(dmoModifiersLEOBound - 1) = False
                                        ReDim Preserve vlngModifierRequiredCompletedMin(dmoModifiersLEOBound)
                                        ' This array shares the bound of
                                        ' vboolModifierRequiredAddedMin, as in the ODBC path.
                                        vlngModifierRequiredCompletedMin(dmoModifiersLEOBound - 1) = 0

                                        vboolModifierArrayEmpty = False
                                        Try
                                            dmoModifiersLEOBound = UBound(vboolModifierRequiredDisplayedMin)
                                        Catch ex As Exception

                                            vboolModifierArrayEmpty = True
                                            If Err.Number = 9 Then
                                                dmoModifiersLEOBound = 1
                                            Else
                                                dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                            End If

                                        End Try
                                        If Not vboolModifierArrayEmpty Then
                                            dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                        End If
                                        ReDim Preserve vboolModifierRequiredDisplayedMin(dmoModifiersLEOBound)
                                        ' Displayed starts as False for the new Min entry.
                                        vboolModifierRequiredDisplayedMin(dmoModifiersLEOBound - 1) = False

                                        vboolModifierArrayEmpty = False
                                        Try
                                            dmoModifiersLEOBound = UBound(vboolModifierRequiredDeletedMin)
                                        Catch ex As Exception

                                            vboolModifierArrayEmpty = True
                                            If Err.Number = 9 Then
                                                dmoModifiersLEOBound = 1
                                            Else
                                                dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                            End If

                                        End Try
                                        If Not vboolModifierArrayEmpty Then
                                            dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                        End If

                                        ReDim Preserve vboolModifierRequiredDeletedMin(dmoModifiersLEOBound)
                                        ' Deleted starts as False for the new Min entry.
                                        vboolModifierRequiredDeletedMin(dmoModifiersLEOBound - 1) = False

                                    End If
                                End If

                                ' If this column is empty, vlngModifiersMaximum keeps the 0 set
                                ' above for this row, and so does <max> in the XML. The same
                                ' applies to minimum and free.
                                If Not String.IsNullOrEmpty(sqlReader("maximum").ToString()) Then

                                    ' With dmoAddRequirement False, the maximum is never read, and
                                    ' <max> for this row stays 0.
                                    If dmoAddRequirement Then
                                        ' The maximum must convert to Long. A failure here ends
                                        ' the read in the same way as for the minimum.
                                        vlngModifiersMaximum = CType(sqlReader("maximum"), Long)
                                        vboolModifierArrayEmpty = False

                                        Try
                                            dmoModifiersLEOBound = UBound(vlngModifiersMaximumItem)
                                        Catch ex As Exception

                                            vboolModifierArrayEmpty = True
                                            If Err.Number = 9 Then
                                                dmoModifiersLEOBound = 1
                                            Else
                                                dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                            End If

                                        End Try
                                        If Not vboolModifierArrayEmpty Then
                                            dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                        End If
                                        ReDim Preserve vlngModifiersMaximumItem(dmoModifiersLEOBound)
                                        ' The second conversion gives the same value already held
                                        ' in vlngModifiersMaximum.
                                        vlngModifiersMaximumItem(dmoModifiersLEOBound - 1) = CType(sqlReader("maximum"), Long)
                                        ReDim Preserve vlngModifiersMaximumItemAdded(dmoModifiersLEOBound)
                                        ' The Added counter of the new Max entry starts at 0.
                                        vlngModifiersMaximumItemAdded(dmoModifiersLEOBound - 1) = 0
                                        ReDim Preserve vlngModifiersMaximumItemCompleted(dmoModifiersLEOBound)
                                        ' The Completed entry of the new Max entry starts as
                                        ' False.
                                        vlngModifiersMaximumItemCompleted(dmoModifiersLEOBound - 1) = False

                                        vboolModifierArrayEmpty = False
                                        Try
                                            dmoModifiersLEOBound = UBound(vlngModifiersRequiredItemIdMax)
                                        Catch ex As Exception

                                            vboolModifierArrayEmpty = True
                                            If Err.Number = 9 Then
                                                dmoModifiersLEOBound = 1
                                            Else
                                                dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                            End If

                                        End Try
                                        If Not vboolModifierArrayEmpty Then
                                            dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                        End If
                                        ReDim Preserve vlngModifiersRequiredItemIdMax(dmoModifiersLEOBound)
                                        ' Like the Min set, the Max set is extended only for rows
                                        ' with a maximum.
                                        vlngModifiersRequiredItemIdMax(dmoModifiersLEOBound - 1) = dmoItemRprtNo.Trim

                                        vboolModifierArrayEmpty = False
                                        Try
                                            dmoModifiersLEOBound = UBound(vstrModifiersRequiredRndDocMax)
                                        Catch ex As Exception

                                            vboolModifierArrayEmpty = True
                                            If Err.Number = 9 Then
                                                dmoModifiersLEOBound = 1
                                            Else
                                                dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                            End If

                                        End Try
                                        If Not vboolModifierArrayEmpty Then
                                            dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                        End If
                                        ReDim Preserve vstrModifiersRequiredRndDocMax(dmoModifiersLEOBound)
                                        ' The RndDoc entry of the new Max entry starts empty.
                                        vstrModifiersRequiredRndDocMax(dmoModifiersLEOBound - 1) = ""

                                        vboolModifierArrayEmpty = False
                                        Try
                                            dmoModifiersLEOBound = UBound(vlngModifiersRequiredModNameMax)
                                        Catch ex As Exception

                                            vboolModifierArrayEmpty = True
                                            If Err.Number = 9 Then
                                                dmoModifiersLEOBound = 1
                                            Else
                                                dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                            End If

                                        End Try
                                        If Not vboolModifierArrayEmpty Then
                                            dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                        End If

                                        ReDim Preserve vlngModifiersRequiredModNameMax(dmoModifiersLEOBound)
                                        ' No Trim is applied here, but the name was already
                                        ' trimmed when read, so the stored value matches the other
                                        ' sets.
                                        vlngModifiersRequiredModNameMax(dmoModifiersLEOBound - 1) = dmoAttributeName
                                        vboolModifierArrayEmpty = False
                                        Try
                                            dmoModifiersLEOBound = UBound(vlngModifiersRequiredGroupIdMax)
                                        Catch ex As Exception

                                            vboolModifierArrayEmpty = True
                                            If Err.Number = 9 Then
                                                dmoModifiersLEOBound = 1
                                            Else
                                                dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                            End If

                                        End Try
                                        If Not vboolModifierArrayEmpty Then
                                            dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                        End If
                                        ReDim Preserve vlngModifiersRequiredGroupIdMax(dmoModifiersLEOBound)
                                        ' The same MdId value stored in the Min GroupId array, so
                                        ' entries can be matched across the sets by code.
                                        vlngModifiersRequiredGroupIdMax(dmoModifiersLEOBound - 1) = vA1.Trim

                                        vboolModifierArrayEmpty = False
                                        Try
                                            dmoModifiersLEOBound = UBound(vboolModifierRequiredDisplayedMax)
                                        Catch ex As Exception

                                            vboolModifierArrayEmpty = True
                                            If Err.Number = 9 Then
                                                dmoModifiersLEOBound = 1
                                            Else
                                                dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                            End If

                                        End Try
                                        If Not vboolModifierArrayEmpty Then
                                            dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                        End If
                                        ReDim Preserve vboolModifierRequiredDisplayedMax(dmoModifiersLEOBound)
                                        ' Displayed starts as False for the new Max entry.
                                        vboolModifierRequiredDisplayedMax(dmoModifiersLEOBound - 1) = False

                                        vboolModifierArrayEmpty = False
                                        Try
                                            dmoModifiersLEOBound = UBound(vboolModifierRequiredDeletedMax)
                                        Catch ex As Exception

                                            vboolModifierArrayEmpty = True
                                            If Err.Number = 9 Then
                                                dmoModifiersLEOBound = 1
                                            Else
                                                dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                            End If

                                        End Try
                                        If Not vboolModifierArrayEmpty Then
                                            dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                        End If
                                        ReDim Preserve vboolModifierRequiredDeletedMax(dmoModifiersLEOBound)
                                        ' Deleted starts as False for the new Max entry.
                                        vboolModifierRequiredDeletedMax(dmoModifiersLEOBound - 1) = False

                                        vboolModifierArrayEmpty = False
                                        Try
                                            dmoModifiersLEOBound = UBound(vlngModifiersRowCountItemSelMax)
                                        Catch ex As Exception

                                            vboolModifierArrayEmpty = True
                                            If Err.Number = 9 Then
                                                dmoModifiersLEOBound = 1
                                            Else
                                                dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                            End If

                                        End Try
                                        If Not vboolModifierArrayEmpty Then
                                            dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                        End If
                                        ReDim Preserve vlngModifiersRowCountItemSelMax(dmoModifiersLEOBound)
                                        ' The selection row count of the new Max entry starts at
                                        ' 0.
                                        vlngModifiersRowCountItemSelMax(dmoModifiersLEOBound - 1) = 0

                                    End If

                                End If

                                ' An empty free column leaves vlngModifiersFree at 0 and the Free
                                ' arrays unchanged for this row.
                                If Not String.IsNullOrEmpty(sqlReader("free").ToString()) Then

                                    'Entering all modifiers ID and Names for free grouping of modifiers for each defined item
                                    If dmoAddRequirement Then
                                        ' The free count must convert to Long. As with the other
                                        ' limits, a failure ends the read but keeps the earlier
                                        ' groups.
                                        vlngModifiersFree = CType(sqlReader("free"), Long)
                                        vboolModifierArrayEmpty = False
                                        Try
                                            dmoModifiersLEOBound = UBound(vlngModifiersFreeItem)
                                        Catch ex As Exception

                                            vboolModifierArrayEmpty = True
                                            If Err.Number = 9 Then
                                                dmoModifiersLEOBound = 1
                                            Else
                                                dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                            End If

                                        End Try
                                        If Not vboolModifierArrayEmpty Then
                                            dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                        End If
                                        ReDim Preserve vlngModifiersFreeItem(dmoModifiersLEOBound)
                                        ' The second conversion gives the same value already held
                                        ' in vlngModifiersFree.
                                        vlngModifiersFreeItem(dmoModifiersLEOBound - 1) = CType(sqlReader("free"), Long)
                                        ReDim Preserve vlngModifiersFreeItemAdded(dmoModifiersLEOBound)
                                        ' This array takes the bound worked out for
                                        ' vlngModifiersFreeItem, as in the ODBC path.
                                        vlngModifiersFreeItemAdded(dmoModifiersLEOBound - 1) = 0

                                        vboolModifierArrayEmpty = False
                                        Try
                                            dmoModifiersLEOBound = UBound(vlngModifiersRequiredItemIdFree)
                                        Catch ex As Exception

                                            vboolModifierArrayEmpty = True
                                            If Err.Number = 9 Then
                                                dmoModifiersLEOBound = 1
                                            Else
                                                dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                            End If

                                        End Try
                                        If Not vboolModifierArrayEmpty Then
                                            dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                        End If
                                        ReDim Preserve vlngModifiersRequiredItemIdFree(dmoModifiersLEOBound)
                                        ' The Free set is extended only for rows with a free
                                        ' value, so its length can differ from the other sets.
                                        vlngModifiersRequiredItemIdFree(dmoModifiersLEOBound - 1) = dmoItemRprtNo.Trim

                                        vboolModifierArrayEmpty = False
                                        Try
                                            dmoModifiersLEOBound = UBound(vstrModifiersRequiredRndDocFree)
                                        Catch ex As Exception

                                            vboolModifierArrayEmpty = True
                                            If Err.Number = 9 Then
                                                dmoModifiersLEOBound = 1
                                            Else
                                                dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                            End If

                                        End Try
                                        If Not vboolModifierArrayEmpty Then
                                            dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                        End If
                                        ReDim Preserve vstrModifiersRequiredRndDocFree(dmoModifiersLEOBound)
                                        ' The RndDoc entry of the new Free entry starts empty.
                                        vstrModifiersRequiredRndDocFree(dmoModifiersLEOBound - 1) = ""

                                        vboolModifierArrayEmpty = False
                                        Try
                                            dmoModifiersLEOBound = UBound(vlngModifiersRequiredModNameFree)
                                        Catch ex As Exception

                                            vboolModifierArrayEmpty = True
                                            If Err.Number = 9 Then
                                                dmoModifiersLEOBound = 1
                                            Else
                                                dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                            End If

                                        End Try
                                        If Not vboolModifierArrayEmpty Then
                                            dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                        End If
                                        ReDim Preserve vlngModifiersRequiredModNameFree(dmoModifiersLEOBound)
                                        ' The trimmed short name, possibly empty, as in the other
                                        ' two sets.
                                        vlngModifiersRequiredModNameFree(dmoModifiersLEOBound - 1) = dmoAttributeName.Trim
                                        vboolModifierArrayEmpty = False
                                        Try
                                            dmoModifiersLEOBound = UBound(vlngModifiersRequiredGroupIdFree)
                                        Catch ex As Exception

                                            vboolModifierArrayEmpty = True
                                            If Err.Number = 9 Then
                                                dmoModifiersLEOBound = 1
                                            Else
                                                dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                            End If

                                        End Try
                                        If Not vboolModifierArrayEmpty Then
                                            dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                        End If
                                        ReDim Preserve vlngModifiersRequiredGroupIdFree(dmoModifiersLEOBound)
                                        ' The same MdId value stored in the other GroupId arrays
                                        ' for this row.
                                        vlngModifiersRequiredGroupIdFree(dmoModifiersLEOBound - 1) = vA1.Trim

                                        'Set Quantity Count for Free Item
                                        '--------------------------------
                                        vboolModifierArrayEmpty = False
                                        Try
                                            dmoModifiersLEOBound = UBound(vlngModifiersRowCountItemSelFree)
                                        Catch ex As Exception

                                            vboolModifierArrayEmpty = True
                                            If Err.Number = 9 Then
                                                dmoModifiersLEOBound = 1
                                            Else
                                                dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                            End If

                                        End Try
                                        If Not vboolModifierArrayEmpty Then
                                            dmoModifiersLEOBound = dmoModifiersLEOBound + 1
                                        End If
                                        ReDim Preserve vlngModifiersRowCountItemSelFree(dmoModifiersLEOBound)
                                        ' The selection row count of the new Free entry starts at
                                        ' 0.
                                        vlngModifiersRowCountItemSelFree(dmoModifiersLEOBound - 1) = 0

                                    End If

                                End If

                                ' A row with a blank short name still extended the limit arrays
                                ' above. It gets no button, no IdMnu update and no XML element,
                                ' and it does not use up a group number. Its entries in the limit
                                ' arrays therefore have no matching button.
                                If dmoAttributeName <> "" Then

                                    ' Access names are shown as read, with no character filter, so
                                    ' hyphens and punctuation stay on the button and in <moddsc>.
                                    Dim MenuItem2 As New ToolStripButton
                                    MenuItem2.Text = dmoAttributeName.Trim
                                    MenuItem2.TextAlign = ContentAlignment.BottomLeft
                                    ' As in the ODBC path, the Tag holds the same number used for
                                    ' IdMnu and the XML element.
                                    MenuItem2.Tag = vIntCallTransactLine
                                    ctToolBarModifiers.Items.Add(MenuItem2)
                                    ' All Access buttons share the handler used in the ODBC path.
                                    AddHandler MenuItem2.Click, AddressOf ToolStripButtonBarModifiers_Click

                                    ' OleDb binds "?" placeholders by position. Parameters must be
                                    ' added in the order IdMnu, id, mdId, which differs from the
                                    ' SQL Server procedure's order.
                                    strsql2 = "Update dtRtModL75106 set IdMnu = ? where id = ? and mdId = ?"

                                    'Array For the different Modifiers
                                    Try
                                        ' A new connection object replaces the shared field for
                                        ' each group and is opened and closed around one update.
                                        ModuloConexion.OledbConnEvviTix6 = New OleDbConnection(EvviTixVariables.gStrConnectionStringDB1)
                                    Catch ex As Exception
                                        ' As in the SQL Server path, this Return skips the rest of
                                        ' the rows and the XML file.
                                        Return
                                    End Try
                                    ' This command runs while the select reader is still open,
                                    ' which is why it uses a separate connection.
                                    cmdInsert = New OleDbCommand(strsql2, ModuloConexion.OledbConnEvviTix6)
                                    cmdInsert.CommandType = CommandType.Text
                                    ' The first placeholder takes the new menu position, the group
                                    ' number about to be used for the button and the XML.
                                    cmdInsert.Parameters.Add("@IdMnu", OleDbType.Integer).Value = vIntCallTransactLine
                                    ' The id read from the row, or -1 when it was empty. With -1,
                                    ' the update matches only a row whose id is -1.
                                    cmdInsert.Parameters.Add("@id", OleDbType.Integer).Value = vMdIdmenu
                                    ' The trimmed group code, the same value later written to
                                    ' <mdid>.
                                    cmdInsert.Parameters.Add("@mdId", OleDbType.VarWChar).Value = vMdId
                                    Try
                                        ModuloConexion.OledbConnEvviTix6.Open()
                                        cmdInsert.ExecuteNonQuery()
                                        ModuloConexion.OledbConnEvviTix6.Close()
                                    Catch ex As Exception
                                        ' A failed update is swallowed, as in the ODBC path. The
                                        ' button stays, and the XML element is still added.
                                        ModuloConexion.OledbConnEvviTix6.Close()
                                    End Try

                                    vstrXML = vstrXML & "<Modifier" & vIntCallTransactLine.ToString.Trim & ">"
                                    vstrXML = vstrXML & "<id>" & vMdIdmenu.ToString.Trim & "</id>"
                                    vstrXML = vstrXML & "<grp>" & vIntCallTransactLine.ToString.Trim & "</grp>"
                                    ' Escape keeps markup characters in the code from breaking
                                    ' LoadXml.
                                    vstrXML = vstrXML & "<mdid>" & System.Security.SecurityElement.Escape(vMdId.Trim) & "</mdid>"
                                    vstrXML = vstrXML & "<idmnu>" & vIntCallTransactLine.ToString.Trim & "</idmnu>"
                                    ' Here the escape does real work, because the name was not
                                    ' filtered. For example, "&" becomes an entity reference
                                    ' instead of making the text invalid.
                                    vstrXML = vstrXML & "<moddsc>" & System.Security.SecurityElement.Escape(dmoAttributeName.Trim) & "</moddsc>"

                                    ' These limits come from this row only. Each is 0 when its
                                    ' column was empty or dmoAddRequirement is False.
                                    vstrXML = vstrXML & "<max>" & vlngModifiersMaximum.ToString.Trim & "</max>"
                                    vstrXML = vstrXML & "<min>" & vlngModifiersMinumum.ToString.Trim & "</min>"
                                    vstrXML = vstrXML & "<free>" & vlngModifiersFree.ToString.Trim & "</free>"
                                    vstrXML = vstrXML & "</Modifier" & vIntCallTransactLine.ToString.Trim & ">"

                                    ' The number advances only for rows that got a button, so rows
                                    ' with blank names leave no gap.
                                    vIntCallTransactLine = vIntCallTransactLine + 1

                                    ' vWgt is only ever set in the SQL Server path and stays 0
                                    ' here, while mdCount is at least 1. This test never passes in
                                    ' this path, so Access groups are numbered 1, 2, 3 with no
                                    ' gaps.
                                    If mdCount < vWgt Then
                                        vIntCallTransactLine = vIntCallTransactLine + 1
                                    End If

                                End If

                            End If
                        Loop
                    End If
                    ' Reached only when the read finishes without an error. On an error the catch
                    ' closes the connection instead.
                    ModuloConexion.OledbConnEvviTix5.Close()
                    ' Call Close when done reading.
                    sqlReader.Close()

                Catch ex As Exception
                    ' On a read error, the groups added before it keep their buttons and XML text,
                    ' and the file below is still written with them.
                    ModuloConexion.OledbConnEvviTix5.Close()
                End Try

            End If

            'Write the XML file

            vintLogTrackErrorCounter = 63

            ' The closing tag is added whichever path ran, even after a caught read error, so the
            ' document always has one root.
            vstrXML = vstrXML & "</Submodifiers>"

            ' From here on, a failure reaches the outer catch, and the message shows 64 for a
            ' parse failure.
            vintLogTrackErrorCounter = 64

            ' LoadXml rejects text holding markup characters such as "&" or "<". The group code in
            ' <mdid> and the name in <moddsc> are escaped when added. On
            ' a rejection nothing is saved and the message reports step 64; a failed Save reports
            ' 65.
            vwXMLdocument.LoadXml(vstrXML)
            ' Reaching 65 means the text parsed. A failure now comes from writing the file.
            vintLogTrackErrorCounter = 65
            ' Save creates modifier.xml in the current directory. The old file was deleted at the
            ' start, so this is the only write on this call.
            vwXMLdocument.Save(System.IO.Directory.GetCurrentDirectory() & "\modifier.xml")

        Catch ex As Exception
            ' Failures inside either read loop are caught by the inner handlers and never reach
            ' here. This message covers steps outside them, such as the XML parse and save. The
            ' counter shows the last step reached.
            MsgBox("Error #445462" & Err.Description & ". Please contact your system manager. " & vintLogTrackErrorCounter)
        End Try

    End Sub

End Class
