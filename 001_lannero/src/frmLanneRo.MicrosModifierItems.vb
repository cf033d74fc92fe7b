Imports System.Runtime.InteropServices
Imports System.IO
Imports Microsoft.Win32
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports Microsoft.DirectX.AudioVideoPlayback
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports NAudio
Imports NAudio.CoreAudioApi
Imports System.Xml
Imports System.Web.Script.Serialization
Imports AxVAXSIPUSERAGENTOCXLib

Partial Public Class frmLanneRo
    Inherits Form


#Region "Class Modifier & ModifierItem"

    ''' <summary>
    ''' Builds the modifier toolbar for the item dmoMdId. It first collects the modifier group ids
    ''' allowed for the item, keeping only groups for which CheckIfReqModifierHasItems returns 1. It
    ''' then reads each group's row and adds one button per distinct short name. When
    ''' dmoAddRequirement is True, it appends one entry per group to the form-level Min, Max and
    ''' Free requirement arrays. Finally it writes the button list to modifier.xml. A blank dmoMdId
    ''' changes nothing. A dmoMdId that CInt cannot convert shows an error and ends with an empty
    ''' toolbar. pCpnyID is used only when pTypeMultiCpny is 1.
    ''' </summary>
    Public Sub DisplayMenuModifiersItemsMics(ByVal dmoMdId As String, ByVal dmoAddRequirement As Boolean, ByVal dmoRecNo As Long, ByVal dmoRndDoc As String, ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer)

        'This block of code is to crate the modifiers on the toolbar

        Dim intReturnStep As Integer = 0, strSqlString As String = "", strSqlMDConsult As String = ""
        Dim strSqlUpdateMenuId As String = ""
        ' One OleDb reader and one ODBC reader are reused through the whole call. The OleDb one
        ' serves both Access queries, and the ODBC one serves the stored procedure and the
        ' modifier-list query.
        Dim drMCO_dtRtMdMi75110 As OleDb.OleDbDataReader, dtrMCO_dtRtMdMi75110 As Odbc.OdbcDataReader
        ' strSqlString2 holds the ?-joined MdId terms without the where keyword. strWhereMdId
        ' holds the same terms after " where " in the ODBC branches, and quoted literal ids in the
        ' Access branch, which leaves strSqlString2 untouched.
        Dim strSqlString2 As String = "", strWhereMdId As String = ""
        ' Index shared by every requirement-array append. It is reloaded from each array's UBound
        ' before use, and it keeps an older value only when UBound throws with an error other than
        ' 9.
        Dim intNextItemArrayModifier As Integer = 0
        ' Distinct group ids in the order they were found. The ODBC modifier-list query binds its
        ' ? marks from this array in the same order.
        Dim arrayTempModifiers() As String
        Dim arrayTempRowCount As Integer = 0
        Dim strShortName As String = ""
        Dim arrayTempModifiersControl As Boolean = False
        Dim booComboArrayDivided As Boolean = False
        ' The XML is built as plain text in strXmlModifiers and parsed into this document only
        ' once, just before it is saved.
        Dim xmlModifiers As XmlDocument
        Dim strXmlModifiers As String = ""
        Dim intNextNumberOrder As Integer = 1
        Dim intNextNumberGroup As Integer = 0

        ' intReturnStep is a progress marker only; every error box appends its current value.
        ' Several values (3, 4, 7, 8, 77, 78 and others) are set in more than one place, so a step
        ' number narrows down where an error happened but does not always point to one line.
        intReturnStep = 1
        ' True when the last UBound probe threw. In that case intNextItemArrayModifier already
        ' holds the new upper bound and must not be increased again.
        Dim booNextArrayItem As Boolean
        ' For each modifier-list row, strNewModifierId and strCurrentModifierId get the same
        ' trimmed MdId. The first goes into the GroupId requirement arrays, and the second goes
        ' into the XML and the IdMnu update.
        Dim strNewModifierId As String = ""
        ' Group id read in the lookup phase, either from a cached requirement row, a
        ' stored-procedure row or an Access row. It is then checked with
        ' CheckIfReqModifierHasItems.
        Dim strReqModifierId As String = ""
        Dim intRowCountControl As Integer = 0
        Dim intAuxMositorModifier As Long = 0
        ' Reused for two tests. In the lookup phase it holds the Array.IndexOf result, where
        ' negative means a new id. In the button phase it holds 1 or -1, where -1 means a button
        ' with the same name exists.
        Dim intAutoSequential1 As Integer = 0
        Dim lngModifierRowId As Long = 0
        Dim intNextArrayItemId As Integer = 0
        Dim strCurrentModifierId As String = ""
        Dim strSqlString3 As String = ""
        ' Text of the ODBC call to the requirement stored procedure. It is filled only when the
        ' cache gave no answer.
        Dim strSqlsPcGtRtMdMi75110C8srcExt As String

        ' A blank or all-space dmoMdId skips everything. The toolbar, the requirement arrays and
        ' any existing modifier.xml are left exactly as they were.
        If dmoMdId.Trim <> "" Then
            ' dmoMdId must not be Nothing. The Trim in the test above runs outside any Try, so a
            ' Nothing value throws straight to the caller.
            intReturnStep = 0
            strSqlMDConsult = ""
            strSqlString = ""
            strSqlUpdateMenuId = ""
            intReturnStep = 1
            booNextArrayItem = False
            strWhereMdId = ""
            strSqlString2 = ""
            arrayTempRowCount = 0
            strShortName = ""
            booComboArrayDivided = False
            ' A new XmlDocument for each call, so no content from an earlier item can leak into
            ' the saved file.
            xmlModifiers = New XmlDocument
            strXmlModifiers = ""

            'We can delete the file Modifier.xml only in the moment we show it as a modifier menu button too
            If File.Exists(Directory.GetCurrentDirectory & "\modifier.xml") Then
                ' This delete runs before the outer Try. If the file is locked, the exception goes
                ' to the caller instead of a message box, and nothing else in the method runs.
                File.Delete(Directory.GetCurrentDirectory & "\modifier.xml")
            End If

            ' Root element of the file. Each group that gets a button appends one child, and the
            ' root is closed just before LoadXml. If no button is made, the saved file holds only
            ' an empty Submodifiers element.
            strXmlModifiers = "<Submodifiers>"
            intNextNumberOrder = 1
            intNextNumberGroup = 0

            intReturnStep = 2
            strReqModifierId = ""
            intRowCountControl = 0
            intAuxMositorModifier = 0
            intNextArrayItemId = 0
            intNextItemArrayModifier = 0
            strNewModifierId = ""
            strSqlsPcGtRtMdMi75110C8srcExt = ""

            'We open the conditional variable 1
            intReturnStep = 3

            ' Cleared before the lookup, so the early Exit Sub when no group is found leaves an
            ' empty toolbar instead of the previous item's buttons.
            ctToolBarModifiers.Items.Clear()

            ' strWhereMdId still being exactly " where " after the lookup means that no group with
            ' items was found. The check after the lookup compares against this same text, so the
            ' two must change together.
            strWhereMdId = " where "

            intAutoSequential1 = 0
            strSqlString3 = ""
            arrayTempModifiersControl = False

            Try

                ' This inner Try covers only the group lookup. Its handler reports error 181856,
                ' and the empty-where check that follows then decides whether the button phase
                ' runs.
                Try

                    ' A value of 1 selects the ODBC path with the cached DataTables and stored
                    ' procedures. Any other value uses OleDb with gStrConnectionStringDB1.
                    If EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then

                        intReturnStep = 4

                        Dim arrayFoundrRows As DataRow()
                        Dim booAllwdFounded As Boolean = False
                        Dim intArrayCounter As Integer = 0
                        ' Declared here, but the command is created only when the stored-procedure
                        ' path runs.
                        Dim cmdTemp75020D9srcExt As Odbc.OdbcCommand

                        intReturnStep = 3

                        Try

                            If pTypeMultiCpny = 1 Then
                                ' CInt turns dmoMdId into a numeric literal for the filter. A
                                ' non-numeric value throws and is reported below as error 515233.
                                ' Rows are ordered by MdreqAllwd then id, which fixes the order in
                                ' which group ids are collected. When pTypeMultiCpny is not 1,
                                ' rows of every company match.
                                arrayFoundrRows = EvviTixVariables.dtRtMdMi75110ComboModDef_DT.Select("MdreqAllwd = " & CInt(dmoMdId) & " and CpnyID = " & pCpnyID, "MdreqAllwd,id")
                            Else
                                arrayFoundrRows = EvviTixVariables.dtRtMdMi75110ComboModDef_DT.Select("MdreqAllwd = " & CInt(dmoMdId), "MdreqAllwd,id")
                            End If

                            intReturnStep = 4

                            ' When no cached row matches, the loop does not run and
                            ' booAllwdFounded stays False. That sends the lookup to the stored
                            ' procedure below.
                            If Not arrayFoundrRows Is Nothing Then
                                Try
                                    ' Every row matched the same MdreqAllwd value, so the sort key
                                    ' in effect orders the rows by id.
                                    For intArrayCounter = 0 To arrayFoundrRows.Length - 1

                                        intReturnStep = 7
                                        'checking that the field is not empty
                                        If Not String.IsNullOrEmpty((arrayFoundrRows(intArrayCounter).Item("MdreqAllwd").ToString)) Then

                                            intReturnStep = 8
                                            If Not String.IsNullOrEmpty((arrayFoundrRows(intArrayCounter).Item("mdId").ToString)) Then

                                                ' The id is trimmed here and again at each later
                                                ' use, so the value stored and compared is always
                                                ' the trimmed text.
                                                strReqModifierId = arrayFoundrRows(intArrayCounter).Item("mdId").ToString.Trim

                                                ' Only groups for which CheckIfReqModifierHasItems
                                                ' returns 1 are collected. Other groups get no
                                                ' button and no requirement entry.
                                                If CheckIfReqModifierHasItems(strReqModifierId.Trim) = 1 Then

                                                    Try
                                                        ' arrayTempModifiers is Nothing until the first id
                                                        ' is added, and Array.IndexOf throws on Nothing, so
                                                        ' the catch turns that first call into "not found".
                                                        ' An id that is already in the array returns its
                                                        ' index and is not added again. A group named by
                                                        ' several rows is therefore listed once.
                                                        intAutoSequential1 = Array.IndexOf(arrayTempModifiers, strReqModifierId.Trim)
                                                    Catch ex As Exception
                                                        intAutoSequential1 = -1
                                                    End Try

                                                    If intAutoSequential1 < 0 Then
                                                        arrayTempRowCount = arrayTempRowCount + 1
                                                        ' The upper bound is set to the new count, so the
                                                        ' array always keeps one spare slot at the end.
                                                        ' Example: after ids A and B are added, the array is
                                                        ' (A, B, Nothing) and arrayTempRowCount is 2. The
                                                        ' new id goes to index count - 1.
                                                        ReDim Preserve arrayTempModifiers(arrayTempRowCount)

                                                        ' The first id is written without a leading "or".
                                                        ' Example for ids A and B: strWhereMdId becomes "
                                                        ' where  MdId = ? or MdId = ?", strSqlString2
                                                        ' becomes " MdId = ? or MdId = ?", and strSqlString3
                                                        ' becomes " MdId = 'A' or MdId = 'B'". strSqlString2
                                                        ' gets one ? per id in array order, and the
                                                        ' parameter loop before the ODBC query relies on
                                                        ' that.
                                                        If strWhereMdId = " where " Then
                                                            strWhereMdId = strWhereMdId & " MdId = ?"
                                                            strSqlString2 = strSqlString2 & " MdId = ?"
                                                            ' strSqlString3 is started fresh with the first id
                                                            ' rather than appended to. It is later used as a
                                                            ' DataTable.Select filter on the cached modifier
                                                            ' list.
                                                            strSqlString3 = " MdId = '" & strReqModifierId.Trim & "'"
                                                            arrayTempModifiers(arrayTempRowCount - 1) = strReqModifierId.Trim
                                                        Else
                                                            strWhereMdId = strWhereMdId & " or MdId = ?"
                                                            strSqlString2 = strSqlString2 & " or MdId = ?"
                                                            strSqlString3 = strSqlString3 & " or MdId = '" & strReqModifierId.Trim & "'"
                                                            arrayTempModifiers(arrayTempRowCount - 1) = strReqModifierId.Trim
                                                        End If
                                                        ' Only this cached branch sets this flag and extends
                                                        ' strSqlString3. Groups found through the stored
                                                        ' procedure are therefore read later through the
                                                        ' ODBC query, not from the cached modifier list.
                                                        arrayTempModifiersControl = True
                                                    End If
                                                End If
                                            End If

                                            ' This is set for any row with a non-empty MdreqAllwd,
                                            ' even when its mdId is empty or its group has no
                                            ' items. One such row is enough to skip the stored
                                            ' procedure, even if no group came from the cache.
                                            booAllwdFounded = True

                                        End If

                                    Next
                                Catch ex As Exception
                                    ' Ids collected before the failure are kept. If
                                    ' booAllwdFounded was already set, the stored procedure is
                                    ' skipped and the list stays as far as it got.
                                    MsgBox("Error #545218, " & Err.Description & ". Please contact your system manager. " & intReturnStep)
                                End Try
                            End If

                        Catch ex As Exception
                            ' A failing Select, for example one caused by a non-numeric dmoMdId,
                            ' leaves booAllwdFounded False, so the stored procedure below is tried
                            ' next.
                            MsgBox("Error #515233, " & Err.Description & ". Please contact your system manager. " & intReturnStep)
                        End Try


                        ' Reached when the cache had no row with a non-empty MdreqAllwd for this
                        ' item, or when the cached lookup threw before setting the flag.
                        If booAllwdFounded = False Then
                            If pTypeMultiCpny = 1 Then
                                ' ODBC call escape syntax. The number of ? marks must equal the
                                ' number of parameters added below: two for the company variant,
                                ' one otherwise.
                                strSqlsPcGtRtMdMi75110C8srcExt = "{call spGetSQLSpdtRtMdMi75110srcExt2Cpny (?,?)}"
                            Else
                                strSqlsPcGtRtMdMi75110C8srcExt = "{call spGetSQLSpdtRtMdMi75110srcExt2 (?)}"
                            End If

                            ' The command is bound to the shared connection sqlConncnConEvviTix,
                            ' which is opened only inside the Try below.
                            cmdTemp75020D9srcExt = New Odbc.OdbcCommand(strSqlsPcGtRtMdMi75110C8srcExt, ModuloConexion.sqlConncnConEvviTix)
                            cmdTemp75020D9srcExt.CommandType = CommandType.StoredProcedure

                            intReturnStep = 5

                            Try
                                intReturnStep = 6
                                ' ODBC binds these by position, so MdreqAllwd must be added before
                                ' cpnyID to match the procedure's parameter order. A non-numeric
                                ' dmoMdId fails here with error 181850.
                                cmdTemp75020D9srcExt.Parameters.Add("@MdreqAllwd", Odbc.OdbcType.Int).Value = CInt(dmoMdId)
                                If pTypeMultiCpny = 1 Then
                                    cmdTemp75020D9srcExt.Parameters.Add("@cpnyID", Odbc.OdbcType.Int).Value = pCpnyID
                                End If
                            Catch ex As Exception

                                ' After this message, execution still goes on to the procedure
                                ' call below with whatever parameters were added before the
                                ' failure.
                                MsgBox("Error #181850 " & Err.Description & ". Please contact your system manager. " & intReturnStep)

                            End Try


                            intReturnStep = 7
                            Try
                                ' The shared connection must be closed on entry. Open on a
                                ' connection that is already open throws, and the catch then
                                ' reports error 181851 with no id read from the procedure.
                                ModuloConexion.sqlConncnConEvviTix.Open()
                                dtrMCO_dtRtMdMi75110 = cmdTemp75020D9srcExt.ExecuteReader

                                intReturnStep = 8

                                ' No rows here means no group was found. The method then ends at
                                ' the empty-where check after the lookup.
                                If dtrMCO_dtRtMdMi75110.HasRows Then

                                    intReturnStep = 9
                                    Do While dtrMCO_dtRtMdMi75110.Read()
                                        intReturnStep = 10

                                        ' Rows with an empty mdId are skipped without stopping the
                                        ' loop.
                                        If Not String.IsNullOrEmpty((dtrMCO_dtRtMdMi75110.Item("mdId").ToString)) Then

                                            intReturnStep = 11

                                            strReqModifierId = dtrMCO_dtRtMdMi75110.Item("mdId").ToString.Trim
                                            intReturnStep = 12

                                            If CheckIfReqModifierHasItems(strReqModifierId) = 1 Then

                                                Try

                                                    ' Same duplicate check as the cached branch. An id
                                                    ' that is already collected is skipped, so a group
                                                    ' named by several procedure rows is listed once.
                                                    intAutoSequential1 = Array.IndexOf(arrayTempModifiers, strReqModifierId.Trim)
                                                Catch ex As Exception
                                                    intAutoSequential1 = -1
                                                End Try

                                                If intAutoSequential1 < 0 Then
                                                    arrayTempRowCount = arrayTempRowCount + 1
                                                    ReDim Preserve arrayTempModifiers(arrayTempRowCount)

                                                    ' Same building rule as the cached branch, except
                                                    ' that strSqlString3 is not extended and
                                                    ' arrayTempModifiersControl stays False.
                                                    If strWhereMdId = " where " Then
                                                        strWhereMdId = strWhereMdId & " MdId = ?"
                                                        strSqlString2 = strSqlString2 & " MdId = ?"
                                                        arrayTempModifiers(arrayTempRowCount - 1) = strReqModifierId.Trim
                                                    Else
                                                        strWhereMdId = strWhereMdId & " or MdId = ?"
                                                        strSqlString2 = strSqlString2 & " or MdId = ?"
                                                        arrayTempModifiers(arrayTempRowCount - 1) = strReqModifierId.Trim
                                                    End If
                                                End If

                                            End If
                                        End If

                                    Loop

                                End If
                                ' Closed on the success path before the empty-where check runs, so
                                ' the connection is closed again for the next call.
                                ModuloConexion.sqlConncnConEvviTix.Close()

                            Catch ex As Exception
                                ' Close is called on the error path too, so the shared connection
                                ' is not left open for the next call. Closing a connection that is
                                ' already closed does not throw.
                                ModuloConexion.sqlConncnConEvviTix.Close()
                                MsgBox("Error #181851 " & Err.Description & ". Please contact your system manager. " & intReturnStep)
                            End Try

                        End If

                        intReturnStep = 13

                    Else

                        intReturnStep = 14

                        ' CInt keeps the id a numeric literal inside the SQL text. A non-numeric
                        ' dmoMdId throws here and is reported by the outer catch as error 181856.
                        ' The empty-where check then ends the method.
                        strSqlMDConsult = "select * from dtRtMdMi75110 where MdreqAllwd = " & CInt(dmoMdId)

                        Try

                            ' A new connection object is created from gStrConnectionStringDB1 on
                            ' every call and stored in the module field that the command below
                            ' uses.
                            ModuloConexion.OledbConnEvviTix1 = New Data.OleDb.OleDbConnection(EvviTixVariables.gStrConnectionStringDB1)

                        Catch ex As Exception
                            ' If creating the connection throws, OledbConnEvviTix1 keeps whatever
                            ' object it held before, possibly Nothing, and the command below is
                            ' built on it.
                            MsgBox("Error #181853 " & Err.Description & ". Please contact your system manager. " & intReturnStep)
                        End Try

                        intReturnStep = 15

                        Dim cmdTemp71010D9 As Data.OleDb.OleDbCommand = New Data.OleDb.OleDbCommand(strSqlMDConsult, ModuloConexion.OledbConnEvviTix1)
                        cmdTemp71010D9.CommandType = CommandType.Text

                        Try

                            ' A new connection object was just created, so this Open starts from a
                            ' closed connection. The ODBC path instead depends on the shared
                            ' connection having been closed.
                            ModuloConexion.OledbConnEvviTix1.Open()

                            drMCO_dtRtMdMi75110 = cmdTemp71010D9.ExecuteReader

                            intReturnStep = 16

                            ' With no rows, strWhereMdId stays " where ", and the method ends at
                            ' the check after the lookup.
                            If drMCO_dtRtMdMi75110.HasRows Then
                                intReturnStep = 17

                                Do While drMCO_dtRtMdMi75110.Read()

                                    intReturnStep = 19

                                    If Not String.IsNullOrEmpty((drMCO_dtRtMdMi75110.Item("mdId").ToString)) Then

                                        strReqModifierId = drMCO_dtRtMdMi75110.Item("mdId").ToString.Trim
                                        intReturnStep = 20

                                        ' Same item check as the ODBC branches. Here the ids are
                                        ' written into the where clause as literals instead of ?
                                        ' marks. A group named by several rows is added each time;
                                        ' the repeated terms do not change the result of an
                                        ' or-joined filter.
                                        If CheckIfReqModifierHasItems(strReqModifierId) = 1 Then
                                            Try
                                                intAutoSequential1 = Array.IndexOf(arrayTempModifiers, strReqModifierId.Trim)
                                            Catch ex As Exception
                                                intAutoSequential1 = -1
                                            End Try
                                            ' In this branch the array only counts distinct ids
                                            ' for intAuxMositorModifier. The Access query of the
                                            ' button phase reads the ids from strWhereMdId, not
                                            ' from this array.
                                            If intAutoSequential1 < 0 Then
                                                arrayTempRowCount = arrayTempRowCount + 1
                                                ReDim Preserve arrayTempModifiers(arrayTempRowCount)
                                                arrayTempModifiers(arrayTempRowCount - 1) = strReqModifierId.Trim
                                            End If
                                            If strWhereMdId = " where " Then
                                                ' Single quotes inside the id are doubled so the SQL
                                                ' literal stays closed. Example: the id O'K is
                                                ' written as 'O''K'.
                                                strWhereMdId = strWhereMdId & " MdId = '" & strReqModifierId.Trim.Replace("'", "''") & "'"
                                            Else
                                                strWhereMdId = strWhereMdId & " or MdId = '" & strReqModifierId.Trim.Replace("'", "''") & "'"
                                            End If
                                        End If

                                    End If

                                Loop

                            End If

                            ModuloConexion.OledbConnEvviTix1.Close()
                            drMCO_dtRtMdMi75110.Close()

                        Catch ex As Exception
                            ModuloConexion.OledbConnEvviTix1.Close()
                            MsgBox("Error #181855 " & Err.Description & ". Please contact your system manager. " & intReturnStep)
                        End Try

                    End If

                Catch ex As Exception

                    ' After this message, execution continues with the empty-where check. A where
                    ' clause that was partly built before the failure is still used for the button
                    ' phase.
                    MsgBox("Error #181856 " & Err.Description & ". Please contact your system manager. " & intReturnStep)

                End Try


                intReturnStep = 55
                ' No group with items was found in any source. The toolbar is already empty and
                ' modifier.xml is already deleted. sClearidmenumodifiers and the requirement
                ' arrays are not touched.
                If strWhereMdId = " where " Then
                    Exit Sub
                End If

                'First we get all the modifiers that this item supports
                intReturnStep = 51

                ' Called only after at least one group id was found, and before any button is
                ' added.
                sClearidmenumodifiers()

                ' The row counter, row id and current id are reset before the button phase, so
                ' nothing from the lookup phase carries into them.
                intRowCountControl = 0
                lngModifierRowId = 0

                strCurrentModifierId = ""


                intReturnStep = 52
                strSqlMDConsult = "select COUNT(*) from dtRtModL75106 " & strWhereMdId


                ' Menu ids start at 1 on every call, so numbering does not continue from an
                ' earlier item's toolbar.
                intNextArrayItemId = 1

                intReturnStep = 66
                ' Number of distinct group ids held in arrayTempModifiers. It decides whether any
                ' button is built, and it is compared with the running row count to space the menu
                ' ids.
                intAuxMositorModifier = arrayTempRowCount


                ' With no ids in arrayTempModifiers nothing below runs: no button, no requirement
                ' entry, and no modifier.xml in this call.
                If intAuxMositorModifier > 0 Then
                    ' The toolbar was already cleared before the lookup. Clearing it again just
                    ' before the buttons are built starts this phase from an empty bar.
                    ctToolBarModifiers.Items.Clear()

                    intReturnStep = 67

                    ' The same setting chose the lookup branch, so the button phase reads the same
                    ' kind of source as the lookup did.
                    If EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then

                        ' A new local, separate from the flag of the lookup phase. Here True means
                        ' that the cached modifier list produced at least one row with a MdId.
                        Dim booAllwdFounded As Boolean = False
                        Dim intArrayCounter As Integer = 0

                        intReturnStep = 3

                        ' This is True only when the ids came from the cached requirement table.
                        ' Ids from the stored procedure leave it False and go straight to the ODBC
                        ' query below.
                        If arrayTempModifiersControl = True Then
                            Try

                                Dim arrayFoundrRows As DataRow()

                                ' strSqlString3 holds the quoted ids joined with "or" (see the
                                ' example where it is built). Sorting by id sets the button order
                                ' in this branch.
                                arrayFoundrRows = EvviTixVariables.dtRtModL75106ModifierList_DT.Select(strSqlString3, "id")

                                intReturnStep = 4

                                ' DataTable.Select returns an empty array, not Nothing, when no
                                ' row matches, so this test passes even then.
                                ' vboolModifiersItemDisplayed is then set with no button made,
                                ' booAllwdFounded stays False, and the ODBC query below runs.
                                If Not arrayFoundrRows Is Nothing Then
                                    vboolModifiersItemDisplayed = True
                                    Try
                                        For intArrayCounter = 0 To arrayFoundrRows.Length - 1

                                            intReturnStep = 7
                                            'checking that the field is not empty
                                            If Not String.IsNullOrEmpty((arrayFoundrRows(intArrayCounter).Item("MdId").ToString)) Then

                                                intReturnStep = 8
                                                ' Counts every row that has a MdId, whether or not
                                                ' it later gets a button. This count is compared
                                                ' with intAuxMositorModifier to decide the gap
                                                ' between menu ids.
                                                intRowCountControl = intRowCountControl + 1

                                                ' If the loop throws after some rows, the entries
                                                ' and buttons made for the earlier rows remain.
                                                strNewModifierId = arrayFoundrRows(intArrayCounter).Item("MdId").ToString.Trim

                                                strCurrentModifierId = strNewModifierId.Trim
                                                ' A row without an id is recorded as -1, and -1 is
                                                ' also what goes into the XML id field for it.
                                                If Not String.IsNullOrEmpty((arrayFoundrRows(intArrayCounter).Item("id").ToString)) Then
                                                    ' The id column is converted implicitly to Long. A
                                                    ' value that cannot be converted throws, and the
                                                    ' loop stops with error 555218.
                                                    lngModifierRowId = arrayFoundrRows(intArrayCounter).Item("id")
                                                Else
                                                    lngModifierRowId = -1
                                                End If
                                                intReturnStep = 77
                                                'does not exist field description
                                                If Not String.IsNullOrEmpty((arrayFoundrRows(intArrayCounter).Item("mdshnm").ToString)) Then
                                                    strShortName = arrayFoundrRows(intArrayCounter).Item("mdshnm").ToString.Trim
                                                Else
                                                    strShortName = ""
                                                End If
                                                intReturnStep = 78
                                                ' Runs once per row while the last item came from a
                                                ' combo. The flag keeps the result of the last call
                                                ' and decides whether
                                                ' UnifyDividedArrayComboRequiredMicros runs after
                                                ' the XML is saved.
                                                If _vboolLastItemComeFromCombo Then
                                                    booComboArrayDivided = DivideArrayComboRequiredMicrosInit()
                                                End If

                                                ' intNextNumberOrder is set to 1 at the start and
                                                ' never changed in this method. This test therefore
                                                ' always passes, and the block depends only on
                                                ' dmoAddRequirement.
                                                If intNextNumberOrder > 0 Then

                                                    intReturnStep = 79

                                                    ' When dmoAddRequirement is False, this group gets
                                                    ' no Min entry, but vlngModifiersMinumum is still
                                                    ' set for its XML entry.
                                                    ' Every group in this branch gets a minimum of 1,
                                                    ' because the cached and ODBC rows are not read for
                                                    ' a minimum value.
                                                    vlngModifiersMinumum = intNextNumberOrder
                                                    ' With dmoAddRequirement False, no Min, Max or Free
                                                    ' array grows for this group. Only the form-level
                                                    ' values used for the XML entry are set.
                                                    If dmoAddRequirement = True Then


                                                        ' Cleared before every UBound probe, because a True
                                                        ' left over from the previous probe would skip the
                                                        ' +1 below and put the value into the wrong slot.
                                                        booNextArrayItem = False

                                                        ' Growth pattern used for every requirement array
                                                        ' below. UBound throws for an array that has never
                                                        ' been allocated, and the catch treats error 9 as
                                                        ' that case and starts at 1. Otherwise the new upper
                                                        ' bound is the old one plus 1. Example: on the first
                                                        ' call the array is ReDimmed to (1) and the value
                                                        ' goes to index 0; on the second call UBound is 1,
                                                        ' the array becomes (2) and the value goes to index
                                                        ' 1. After k groups the upper bound is k, entries 0
                                                        ' to k-1 are filled and index k is a spare slot. Any
                                                        ' other error adds one to whatever value
                                                        ' intNextItemArrayModifier still holds.
                                                        Try
                                                            intNextItemArrayModifier = UBound(vlngModifiersMinumumItem, 1)
                                                        Catch ex As Exception
                                                            booNextArrayItem = True
                                                            If Err.Number = 9 Then
                                                                intNextItemArrayModifier = 1
                                                            Else
                                                                intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                            End If
                                                        End Try


                                                        If booNextArrayItem = False Then
                                                            intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                        End If

                                                        intReturnStep = 80
                                                        ' ReDim Preserve keeps the existing entries. The new
                                                        ' group's value goes to the slot just below the new
                                                        ' upper bound, so index k - 1 belongs to the k-th
                                                        ' group added.
                                                        ReDim Preserve vlngModifiersMinumumItem(intNextItemArrayModifier)
                                                        vlngModifiersMinumumItem(intNextItemArrayModifier - 1) = 1

                                                        ' Each array takes its slot from its own upper
                                                        ' bound. The Min arrays share one index per group
                                                        ' only because every one of them grows exactly once
                                                        ' in this block. Appending to one of them without
                                                        ' the others would put every later entry out of
                                                        ' step.
                                                        booNextArrayItem = False

                                                        Try
                                                            intNextItemArrayModifier = UBound(vlngModifiersRequiredItemIdMin, 1)
                                                        Catch ex As Exception
                                                            booNextArrayItem = True
                                                            If Err.Number = 9 Then
                                                                intNextItemArrayModifier = 1
                                                            Else
                                                                intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                            End If
                                                        End Try

                                                        If booNextArrayItem = False Then
                                                            intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                        End If

                                                        intReturnStep = 81
                                                        ' The item id, dmoRndDoc and dmoRecNo are copied
                                                        ' into each group's entry. All groups added in one
                                                        ' call carry the same three values; only the name
                                                        ' and the group id differ between them.
                                                        ReDim Preserve vlngModifiersRequiredItemIdMin(intNextItemArrayModifier)
                                                        vlngModifiersRequiredItemIdMin(intNextItemArrayModifier - 1) = dmoMdId.Trim

                                                        booNextArrayItem = False
                                                        Try
                                                            intNextItemArrayModifier = UBound(vstrModifiersRequiredRndDocMin, 1)
                                                        Catch ex As Exception
                                                            booNextArrayItem = True
                                                            If Err.Number = 9 Then
                                                                intNextItemArrayModifier = 1
                                                            Else
                                                                intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                            End If
                                                        End Try
                                                        If booNextArrayItem = False Then
                                                            intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                        End If

                                                        intReturnStep = 82
                                                        ReDim Preserve vstrModifiersRequiredRndDocMin(intNextItemArrayModifier)
                                                        ' When dmoAddRequirement is True, dmoRndDoc must not
                                                        ' be Nothing. Trim on Nothing throws, and the row
                                                        ' loop of whichever branch is running stops with its
                                                        ' error message.
                                                        vstrModifiersRequiredRndDocMin(intNextItemArrayModifier - 1) = dmoRndDoc.Trim

                                                        booNextArrayItem = False
                                                        Try
                                                            intNextItemArrayModifier = UBound(vlngModifiersRequiredModNameMin, 1)
                                                        Catch ex As Exception
                                                            booNextArrayItem = True
                                                            If Err.Number = 9 Then
                                                                intNextItemArrayModifier = 1
                                                            Else
                                                                intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                            End If
                                                        End Try
                                                        If booNextArrayItem = False Then
                                                            intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                        End If

                                                        intReturnStep = 83
                                                        ReDim Preserve vlngModifiersRequiredModNameMin(intNextItemArrayModifier)
                                                        vlngModifiersRequiredModNameMin(intNextItemArrayModifier - 1) = strShortName.Trim

                                                        booNextArrayItem = False
                                                        Try
                                                            intNextItemArrayModifier = UBound(vlngModifiersRequiredGroupIdMin, 1)
                                                        Catch ex As Exception
                                                            booNextArrayItem = True
                                                            If Err.Number = 9 Then
                                                                intNextItemArrayModifier = 1
                                                            Else
                                                                intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                            End If
                                                        End Try
                                                        If booNextArrayItem = False Then
                                                            intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                        End If

                                                        intReturnStep = 84
                                                        ' This holds the modifier list's MdId, while the
                                                        ' item id array above holds dmoMdId. The two must
                                                        ' not be swapped.
                                                        ReDim Preserve vlngModifiersRequiredGroupIdMin(intNextItemArrayModifier)
                                                        vlngModifiersRequiredGroupIdMin(intNextItemArrayModifier - 1) = strNewModifierId.Trim

                                                        booNextArrayItem = False
                                                        Try
                                                            intNextItemArrayModifier = UBound(vlngModifiersRowCountItemSelMin, 1)
                                                        Catch ex As Exception
                                                            booNextArrayItem = True
                                                            If Err.Number = 9 Then
                                                                intNextItemArrayModifier = 1
                                                            Else
                                                                intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                            End If
                                                        End Try
                                                        If booNextArrayItem = False Then
                                                            intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                        End If
                                                        intReturnStep = 85
                                                        ReDim Preserve vlngModifiersRowCountItemSelMin(intNextItemArrayModifier)
                                                        vlngModifiersRowCountItemSelMin(intNextItemArrayModifier - 1) = dmoRecNo

                                                        intReturnStep = 86
                                                        booNextArrayItem = False
                                                        Try
                                                            intNextItemArrayModifier = UBound(vboolModifierRequiredAddedMin, 1)
                                                        Catch ex As Exception
                                                            booNextArrayItem = True
                                                            If Err.Number = 9 Then
                                                                intNextItemArrayModifier = 1
                                                            Else
                                                                intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                            End If
                                                        End Try
                                                        If booNextArrayItem = False Then
                                                            intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                        End If

                                                        intReturnStep = 87
                                                        ReDim Preserve vboolModifierRequiredAddedMin(intNextItemArrayModifier)
                                                        vboolModifierRequiredAddedMin(intNextItemArrayModifier - 1) = False
                                                        ' vlngModifierRequiredCompletedMin is sized from the
                                                        ' count of vboolModifierRequiredAddedMin, not from
                                                        ' its own upper bound. It stays index-aligned with
                                                        ' that array only while the two are always resized
                                                        ' together.
                                                        ReDim Preserve vlngModifierRequiredCompletedMin(intNextItemArrayModifier)
                                                        vlngModifierRequiredCompletedMin(intNextItemArrayModifier - 1) = 0

                                                        intReturnStep = 88
                                                        booNextArrayItem = False
                                                        Try
                                                            intNextItemArrayModifier = UBound(vboolModifierRequiredDisplayedMin, 1)
                                                        Catch ex As Exception
                                                            booNextArrayItem = True
                                                            If Err.Number = 9 Then
                                                                intNextItemArrayModifier = 1
                                                            Else
                                                                intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                            End If
                                                        End Try
                                                        If booNextArrayItem = False Then
                                                            intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                        End If

                                                        intReturnStep = 89
                                                        ' Added, Completed, Displayed and Deleted all start
                                                        ' cleared, as False or 0, for each new group.
                                                        ReDim Preserve vboolModifierRequiredDisplayedMin(intNextItemArrayModifier)
                                                        vboolModifierRequiredDisplayedMin(intNextItemArrayModifier - 1) = False

                                                        intReturnStep = 90
                                                        booNextArrayItem = False
                                                        Try
                                                            intNextItemArrayModifier = UBound(vboolModifierRequiredDeletedMin, 1)
                                                        Catch ex As Exception
                                                            booNextArrayItem = True
                                                            If Err.Number = 9 Then
                                                                intNextItemArrayModifier = 1
                                                            Else
                                                                intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                            End If
                                                        End Try
                                                        If booNextArrayItem = False Then
                                                            intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                        End If

                                                        ReDim Preserve vboolModifierRequiredDeletedMin(intNextItemArrayModifier)
                                                        vboolModifierRequiredDeletedMin(intNextItemArrayModifier - 1) = False

                                                        booNextArrayItem = False
                                                        Try
                                                            intNextItemArrayModifier = UBound(vlngComboModTypeRequiredItemIdMin, 1)
                                                        Catch ex As Exception
                                                            booNextArrayItem = True
                                                            If Err.Number = 9 Then
                                                                intNextItemArrayModifier = 1
                                                            Else
                                                                intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                            End If
                                                        End Try
                                                        If booNextArrayItem = False Then
                                                            intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                        End If

                                                        ReDim Preserve vlngComboModTypeRequiredItemIdMin(intNextItemArrayModifier)
                                                        vlngComboModTypeRequiredItemIdMin(intNextItemArrayModifier) = 0

                                                    End If
                                                End If

                                                intReturnStep = 91

                                                If intNextNumberOrder > 0 Then

                                                    ' Every group in this branch gets a maximum of 30.
                                                    ' The row's own limits are not read here.
                                                    vlngModifiersMaximum = 30
                                                    If dmoAddRequirement = True Then


                                                        booNextArrayItem = False

                                                        Try
                                                            intNextItemArrayModifier = UBound(vlngModifiersMaximumItem, 1)
                                                        Catch ex As Exception
                                                            booNextArrayItem = True
                                                            If Err.Number = 9 Then
                                                                intNextItemArrayModifier = 1
                                                            Else
                                                                intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                            End If
                                                        End Try

                                                        If booNextArrayItem = False Then
                                                            intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                        End If

                                                        intReturnStep = 96
                                                        ' As on the Min side, vlngModifiersMaximumItemAdded
                                                        ' and vlngModifiersMaximumItemCompleted are sized
                                                        ' from the count of vlngModifiersMaximumItem, not
                                                        ' from their own upper bounds.
                                                        ReDim Preserve vlngModifiersMaximumItem(intNextItemArrayModifier)
                                                        vlngModifiersMaximumItem(intNextItemArrayModifier - 1) = 30
                                                        ReDim Preserve vlngModifiersMaximumItemAdded(intNextItemArrayModifier)
                                                        vlngModifiersMaximumItemAdded(intNextItemArrayModifier) = 0
                                                        ReDim Preserve vlngModifiersMaximumItemCompleted(intNextItemArrayModifier)
                                                        vlngModifiersMaximumItemCompleted(intNextItemArrayModifier - 1) = False

                                                        booNextArrayItem = False
                                                        Try
                                                            intNextItemArrayModifier = UBound(vlngModifiersRequiredItemIdMax, 1)
                                                        Catch ex As Exception
                                                            booNextArrayItem = True
                                                            If Err.Number = 9 Then
                                                                intNextItemArrayModifier = 1
                                                            Else
                                                                intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                            End If
                                                        End Try
                                                        If booNextArrayItem = False Then
                                                            intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                        End If

                                                        intReturnStep = 98
                                                        ' Entry k of the Max arrays and entry k of the Min
                                                        ' arrays describe the same group only while both
                                                        ' sides have been appended the same number of times.
                                                        ReDim Preserve vlngModifiersRequiredItemIdMax(intNextItemArrayModifier)
                                                        vlngModifiersRequiredItemIdMax(intNextItemArrayModifier - 1) = dmoMdId.Trim

                                                        booNextArrayItem = False
                                                        Try
                                                            intNextItemArrayModifier = UBound(vstrModifiersRequiredRndDocMax, 1)
                                                        Catch ex As Exception
                                                            booNextArrayItem = True
                                                            If Err.Number = 9 Then
                                                                intNextItemArrayModifier = 1
                                                            Else
                                                                intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                            End If
                                                        End Try
                                                        If booNextArrayItem = False Then
                                                            intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                        End If

                                                        intReturnStep = 99
                                                        ReDim Preserve vstrModifiersRequiredRndDocMax(intNextItemArrayModifier)
                                                        vstrModifiersRequiredRndDocMax(intNextItemArrayModifier - 1) = dmoRndDoc.Trim

                                                        booNextArrayItem = False
                                                        Try
                                                            intNextItemArrayModifier = UBound(vlngModifiersRequiredModNameMax, 1)
                                                        Catch ex As Exception
                                                            booNextArrayItem = True
                                                            If Err.Number = 9 Then
                                                                intNextItemArrayModifier = 1
                                                            Else
                                                                intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                            End If
                                                        End Try
                                                        If booNextArrayItem = False Then
                                                            intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                        End If

                                                        ReDim Preserve vlngModifiersRequiredModNameMax(intNextItemArrayModifier)
                                                        ' strShortName was already trimmed when read from
                                                        ' the row, so this matches the trimmed name stored
                                                        ' on the Min side.
                                                        vlngModifiersRequiredModNameMax(intNextItemArrayModifier - 1) = strShortName

                                                        booNextArrayItem = False
                                                        Try
                                                            intNextItemArrayModifier = UBound(vlngModifiersRequiredGroupIdMax, 1)
                                                        Catch ex As Exception
                                                            booNextArrayItem = True
                                                            If Err.Number = 9 Then
                                                                intNextItemArrayModifier = 1
                                                            Else
                                                                intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                            End If
                                                        End Try
                                                        If booNextArrayItem = False Then
                                                            intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                        End If

                                                        ReDim Preserve vlngModifiersRequiredGroupIdMax(intNextItemArrayModifier)
                                                        vlngModifiersRequiredGroupIdMax(intNextItemArrayModifier - 1) = strNewModifierId.Trim

                                                        booNextArrayItem = False
                                                        Try
                                                            intNextItemArrayModifier = UBound(vboolModifierRequiredDisplayedMax, 1)
                                                        Catch ex As Exception
                                                            booNextArrayItem = True
                                                            If Err.Number = 9 Then
                                                                intNextItemArrayModifier = 1
                                                            Else
                                                                intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                            End If
                                                        End Try

                                                        If booNextArrayItem = False Then
                                                            intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                        End If

                                                        intReturnStep = 110
                                                        ReDim Preserve vboolModifierRequiredDisplayedMax(intNextItemArrayModifier)
                                                        vboolModifierRequiredDisplayedMax(intNextItemArrayModifier - 1) = False

                                                        booNextArrayItem = False
                                                        Try
                                                            intNextItemArrayModifier = UBound(vboolModifierRequiredDeletedMax, 1)
                                                        Catch ex As Exception
                                                            booNextArrayItem = True
                                                            If Err.Number = 9 Then
                                                                intNextItemArrayModifier = 1
                                                            Else
                                                                intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                            End If
                                                        End Try

                                                        If booNextArrayItem = False Then
                                                            intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                        End If

                                                        ReDim Preserve vboolModifierRequiredDeletedMax(intNextItemArrayModifier)
                                                        vboolModifierRequiredDeletedMax(intNextItemArrayModifier - 1) = False

                                                        booNextArrayItem = False
                                                        Try
                                                            intNextItemArrayModifier = UBound(vlngModifiersRowCountItemSelMax, 1)
                                                        Catch ex As Exception
                                                            booNextArrayItem = True
                                                            If Err.Number = 9 Then
                                                                intNextItemArrayModifier = 1
                                                            Else
                                                                intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                            End If
                                                        End Try
                                                        If booNextArrayItem = False Then
                                                            intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                        End If
                                                        intReturnStep = 111
                                                        ReDim Preserve vlngModifiersRowCountItemSelMax(intNextItemArrayModifier)
                                                        vlngModifiersRowCountItemSelMax(intNextItemArrayModifier - 1) = dmoRecNo

                                                        booNextArrayItem = False
                                                        Try
                                                            intNextItemArrayModifier = UBound(vlngComboModTypeRequiredItemIdMax, 1)
                                                        Catch ex As Exception
                                                            booNextArrayItem = True
                                                            If Err.Number = 9 Then
                                                                intNextItemArrayModifier = 1
                                                            Else
                                                                intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                            End If
                                                        End Try
                                                        If booNextArrayItem = False Then
                                                            intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                        End If

                                                        ReDim Preserve vlngComboModTypeRequiredItemIdMax(intNextItemArrayModifier)
                                                        vlngComboModTypeRequiredItemIdMax(intNextItemArrayModifier) = 0

                                                    End If

                                                End If

                                                intReturnStep = 112
                                                If intNextNumberOrder > 0 Then

                                                    ' Free side of the same group. Like min and max, the
                                                    ' value is fixed here.
                                                    vlngModifiersFree = 1
                                                    If dmoAddRequirement = True Then

                                                        intReturnStep = 113

                                                        booNextArrayItem = False
                                                        Try
                                                            intNextItemArrayModifier = UBound(vlngModifiersFreeItem, 1)
                                                        Catch ex As Exception
                                                            booNextArrayItem = True
                                                            If Err.Number = 9 Then
                                                                intNextItemArrayModifier = 1
                                                            Else
                                                                intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                            End If
                                                        End Try
                                                        If booNextArrayItem = False Then
                                                            intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                        End If
                                                        intReturnStep = 114
                                                        ReDim Preserve vlngModifiersFreeItem(intNextItemArrayModifier)
                                                        vlngModifiersFreeItem(intNextItemArrayModifier - 1) = 1
                                                        ' vlngModifiersFreeItemAdded is sized from the count
                                                        ' of vlngModifiersFreeItem and gets 0 at the same
                                                        ' index.
                                                        ReDim Preserve vlngModifiersFreeItemAdded(intNextItemArrayModifier)
                                                        vlngModifiersFreeItemAdded(intNextItemArrayModifier - 1) = 0

                                                        intReturnStep = 115
                                                        booNextArrayItem = False
                                                        Try
                                                            intNextItemArrayModifier = UBound(vlngModifiersRequiredItemIdFree, 1)
                                                        Catch ex As Exception
                                                            booNextArrayItem = True
                                                            If Err.Number = 9 Then
                                                                intNextItemArrayModifier = 1
                                                            Else
                                                                intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                            End If
                                                        End Try
                                                        If booNextArrayItem = False Then
                                                            intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                        End If

                                                        intReturnStep = 116
                                                        ReDim Preserve vlngModifiersRequiredItemIdFree(intNextItemArrayModifier)
                                                        vlngModifiersRequiredItemIdFree(intNextItemArrayModifier - 1) = dmoMdId.Trim

                                                        booNextArrayItem = False
                                                        Try
                                                            intNextItemArrayModifier = UBound(vstrModifiersRequiredRndDocFree, 1)
                                                        Catch ex As Exception
                                                            booNextArrayItem = True
                                                            If Err.Number = 9 Then
                                                                intNextItemArrayModifier = 1
                                                            Else
                                                                intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                            End If
                                                        End Try
                                                        If booNextArrayItem = False Then
                                                            intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                        End If

                                                        intReturnStep = 117
                                                        ReDim Preserve vstrModifiersRequiredRndDocFree(intNextItemArrayModifier)
                                                        vstrModifiersRequiredRndDocFree(intNextItemArrayModifier - 1) = dmoRndDoc.Trim

                                                        booNextArrayItem = False
                                                        Try
                                                            intNextItemArrayModifier = UBound(vlngModifiersRequiredModNameFree, 1)
                                                        Catch ex As Exception
                                                            booNextArrayItem = True
                                                            If Err.Number = 9 Then
                                                                intNextItemArrayModifier = 1
                                                            Else
                                                                intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                            End If
                                                        End Try
                                                        If booNextArrayItem = False Then
                                                            intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                        End If

                                                        intReturnStep = 118
                                                        ReDim Preserve vlngModifiersRequiredModNameFree(intNextItemArrayModifier)
                                                        vlngModifiersRequiredModNameFree(intNextItemArrayModifier - 1) = strShortName.Trim

                                                        booNextArrayItem = False
                                                        Try
                                                            intNextItemArrayModifier = UBound(vlngModifiersRequiredGroupIdFree, 1)
                                                        Catch ex As Exception
                                                            booNextArrayItem = True
                                                            If Err.Number = 9 Then
                                                                intNextItemArrayModifier = 1
                                                            Else
                                                                intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                            End If
                                                        End Try
                                                        If booNextArrayItem = False Then
                                                            intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                        End If

                                                        intReturnStep = 119
                                                        ReDim Preserve vlngModifiersRequiredGroupIdFree(intNextItemArrayModifier)
                                                        vlngModifiersRequiredGroupIdFree(intNextItemArrayModifier - 1) = strNewModifierId.Trim

                                                        booNextArrayItem = False
                                                        Try
                                                            intNextItemArrayModifier = UBound(vlngModifiersRowCountItemSelFree, 1)
                                                        Catch ex As Exception
                                                            booNextArrayItem = True
                                                            If Err.Number = 9 Then
                                                                intNextItemArrayModifier = 1
                                                            Else
                                                                intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                            End If
                                                        End Try
                                                        If booNextArrayItem = False Then
                                                            intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                        End If
                                                        ReDim Preserve vlngModifiersRowCountItemSelFree(intNextItemArrayModifier)
                                                        vlngModifiersRowCountItemSelFree(intNextItemArrayModifier - 1) = dmoRecNo

                                                        booNextArrayItem = False
                                                        Try
                                                            intNextItemArrayModifier = UBound(vlngComboModTypeRequiredItemIdFree, 1)
                                                        Catch ex As Exception
                                                            booNextArrayItem = True
                                                            If Err.Number = 9 Then
                                                                intNextItemArrayModifier = 1
                                                            Else
                                                                intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                            End If
                                                        End Try
                                                        If booNextArrayItem = False Then
                                                            intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                        End If

                                                        ReDim Preserve vlngComboModTypeRequiredItemIdFree(intNextItemArrayModifier)
                                                        vlngComboModTypeRequiredItemIdFree(intNextItemArrayModifier) = 0

                                                    End If
                                                End If

                                                intReturnStep = 125

                                                ' A button is skipped when one with the same trimmed
                                                ' text is already on the toolbar. The requirement
                                                ' entries above were already added for this group. A
                                                ' group with an empty name also gets entries but no
                                                ' button. Array indexes and button tags therefore do
                                                ' not correspond one to one.
                                                If strShortName.Trim <> "" Then

                                                    Try
                                                        ' 1 means add the button, and -1 means a button with
                                                        ' this name already exists. If walking the toolbar
                                                        ' throws, the button is added anyway.
                                                        intAutoSequential1 = 1
                                                        ' Only ToolStripButton items are compared, so other
                                                        ' kinds of toolbar item never count as duplicates.
                                                        For Each newToolSTtripItem As ToolStripItem In ctToolBarModifiers.Items
                                                            If TypeOf newToolSTtripItem Is ToolStripButton Then
                                                                If CType(newToolSTtripItem, ToolStripButton).Text.Trim = strShortName.Trim Then
                                                                    intAutoSequential1 = -1
                                                                    Exit For
                                                                End If
                                                            End If
                                                        Next
                                                    Catch ex As Exception
                                                        intAutoSequential1 = 1
                                                    End Try


                                                End If


                                                ' With an empty name, whatever value
                                                ' intAutoSequential1 holds from an earlier step does
                                                ' not matter, because the name test already fails.
                                                If strShortName.Trim <> "" And intAutoSequential1 >= 0 Then

                                                    intReturnStep = 126
                                                    Dim newModifierButton As New ToolStripButton
                                                    newModifierButton.Text = strShortName.Trim
                                                    newModifierButton.TextAlign = ContentAlignment.BottomLeft
                                                    ' The tag holds the same number that is written to
                                                    ' grp, idmnu and the element name below, so a button
                                                    ' can be matched to its XML entry.
                                                    newModifierButton.Tag = intNextArrayItemId
                                                    intReturnStep = 127

                                                    ctToolBarModifiers.Items.Add(newModifierButton)
                                                    ' AddHandler is called once on each newly created
                                                    ' button, so no button gets the handler twice within
                                                    ' a call.
                                                    AddHandler newModifierButton.Click, AddressOf ToolStripButtonBarModifiers_Click

                                                    intReturnStep = 128

                                                    intReturnStep = 133
                                                    ' The menu id is part of the element name
                                                    ' (Modifier1, Modifier3, ...), so no two entries
                                                    ' share a name, and each name starts with a letter
                                                    ' as XML requires.
                                                    strXmlModifiers = strXmlModifiers & "<Modifier" & intNextArrayItemId.ToString.Trim & ">"
                                                    strXmlModifiers = strXmlModifiers & "<id>" & lngModifierRowId.ToString.Trim & "</id>"
                                                    strXmlModifiers = strXmlModifiers & "<grp>" & intNextArrayItemId.ToString.Trim & "</grp>"
                                                    ' The MdId is escaped like the name because it is
                                                    ' free text from the row and could hold characters
                                                    ' that would break the document.
                                                    strXmlModifiers = strXmlModifiers & "<mdid>" & System.Security.SecurityElement.Escape(strCurrentModifierId.Trim) & "</mdid>"
                                                    strXmlModifiers = strXmlModifiers & "<idmnu>" & intNextArrayItemId.ToString.Trim & "</idmnu>"
                                                    ' Escape replaces <, >, &, " and ' with entity
                                                    ' references, so a short name cannot break the
                                                    ' document.
                                                    strXmlModifiers = strXmlModifiers & "<moddsc>" & System.Security.SecurityElement.Escape(strShortName.Trim) & "</moddsc>"
                                                    ' max, min and free come from the form-level values
                                                    ' assigned for this group above, whether or not
                                                    ' dmoAddRequirement is True.
                                                    strXmlModifiers = strXmlModifiers & "<max>" & vlngModifiersMaximum.ToString.Trim & "</max>"
                                                    strXmlModifiers = strXmlModifiers & "<min>" & vlngModifiersMinumum.ToString.Trim & "</min>"
                                                    strXmlModifiers = strXmlModifiers & "<free>" & vlngModifiersFree.ToString.Trim & "</free>"
                                                    strXmlModifiers = strXmlModifiers & "</Modifier" & intNextArrayItemId.ToString.Trim & ">"

                                                    ' Menu ids advance by 2 between groups and by 1
                                                    ' after the last counted row. Example with three
                                                    ' group ids and three named rows: row 1 gets 1, and
                                                    ' count 1 < 3 so the next id is 3. Row 2 gets 3 and
                                                    ' the next id is 5. Row 3 gets 5, and count 3 is not
                                                    ' < 3 so the next id is 6. The ids used are 1, 3 and
                                                    ' 5.
                                                    intNextArrayItemId = intNextArrayItemId + 1

                                                    ' intRowCountControl counts rows read from the
                                                    ' modifier list, not buttons, while
                                                    ' intAuxMositorModifier counts distinct group ids.
                                                    ' When the list holds more rows than there are
                                                    ' groups, the later ids advance by 1 only. A row
                                                    ' that gets no button raises the row count but does
                                                    ' not move the id.
                                                    If intRowCountControl < intAuxMositorModifier Then
                                                        intNextArrayItemId = intNextArrayItemId + 1
                                                    End If

                                                End If

                                                ' Marks that the cached list produced at least one
                                                ' row with a MdId. The ODBC query below then does
                                                ' not run.
                                                booAllwdFounded = True

                                            End If

                                        Next
                                    Catch ex As Exception
                                        ' If the failure came before the first row finished,
                                        ' booAllwdFounded is still False, and the ODBC query below
                                        ' runs for the same ids. After that the XML is still saved
                                        ' with the entries built so far.
                                        MsgBox("Error #555218, " & Err.Description & ". Please contact your system manager. " & intReturnStep)
                                    End Try
                                End If
                            Catch ex As Exception
                                ' A failing Select, for example on a filter that cannot be parsed,
                                ' also leaves booAllwdFounded False and falls through to the ODBC
                                ' query.
                                MsgBox("Error #555219, " & Err.Description & ". Please contact your system manager. " & intReturnStep)
                            End Try
                        End If

                        ' Runs when the cached filter was not used because the ids came from the
                        ' stored procedure. It also runs when the filter returned no row with a
                        ' MdId, or threw before the first such row.
                        If booAllwdFounded = False Then

                            ' Example with two ids: "select * from dtRtModL75106 where  MdId = ?
                            ' or MdId = ?". There is no order by, so the button order follows the
                            ' order in which the server returns the rows.
                            strSqlString = "select * from dtRtModL75106 where " & strSqlString2


                            ' This query runs on sqlConncnConEvviTix5. That connection is
                            ' different from sqlConncnConEvviTix, used by the lookup, and from
                            ' sqlConncnConEvviTix6, used by the per-button update.
                            Dim cmdTemp75020D7 As Odbc.OdbcCommand = New Odbc.OdbcCommand(strSqlString, ModuloConexion.sqlConncnConEvviTix5)
                            cmdTemp75020D7.CommandType = CommandType.Text
                            intReturnStep = 68
                            ' One slot more than needed, following the same bound-equals-count
                            ' rule as arrayTempModifiers.
                            Dim parmTemp75020D7(arrayTempRowCount) As Odbc.OdbcParameter
                            Dim intAUXReadData As Integer = 0
                            Try
                                ' This adds exactly one parameter per ? in strSqlString2, in the
                                ' order the ids were collected. ODBC binds parameters by position,
                                ' so repeating the name @MdId does not matter, but the order must
                                ' match the placeholders.
                                For intAUXReadData = 0 To arrayTempRowCount - 1
                                    parmTemp75020D7(intAUXReadData) = cmdTemp75020D7.Parameters.Add("@MdId", Odbc.OdbcType.NVarChar, 20)
                                    ' The loop stops at count - 1 and never reaches the spare slot
                                    ' at index count, so Trim is never called on an empty slot.
                                    parmTemp75020D7(intAUXReadData).Value = arrayTempModifiers(intAUXReadData).Trim
                                Next
                            Catch ex As Exception

                            End Try
                            Try
                                intReturnStep = 69
                            Catch ex As Exception
                            End Try

                            intReturnStep = 70

                            Try
                                ' The shared connection must be closed on entry. Open on a
                                ' connection that is already open throws, and error 181873 is
                                ' shown with no buttons built.
                                ModuloConexion.sqlConncnConEvviTix5.Open()
                                dtrMCO_dtRtMdMi75110 = cmdTemp75020D7.ExecuteReader

                                intReturnStep = 74

                                ' vboolModifiersItemDisplayed is set only when the query returns
                                ' rows.
                                If dtrMCO_dtRtMdMi75110.HasRows Then
                                    vboolModifiersItemDisplayed = True
                                    Do While dtrMCO_dtRtMdMi75110.Read()

                                        intReturnStep = 75

                                        If Not String.IsNullOrEmpty((dtrMCO_dtRtMdMi75110.Item("MdId").ToString)) Then

                                            ' Same row counting as the cached branch. Together
                                            ' with intAuxMositorModifier it drives the menu id
                                            ' spacing.
                                            intRowCountControl = intRowCountControl + 1

                                            strNewModifierId = dtrMCO_dtRtMdMi75110.Item("MdId").ToString.Trim

                                            intReturnStep = 76
                                            strCurrentModifierId = dtrMCO_dtRtMdMi75110.Item("MdId").ToString.Trim
                                            If Not String.IsNullOrEmpty((dtrMCO_dtRtMdMi75110.Item("id").ToString)) Then
                                                ' The id column is converted implicitly to Long. A
                                                ' value that cannot be converted throws, the reader
                                                ' loop stops, and error 181873 is shown.
                                                lngModifierRowId = dtrMCO_dtRtMdMi75110.Item("id")
                                            Else
                                                lngModifierRowId = -1
                                            End If
                                            intReturnStep = 77
                                            'does not exist field description
                                            If Not String.IsNullOrEmpty((dtrMCO_dtRtMdMi75110.Item("mdshnm").ToString)) Then
                                                strShortName = dtrMCO_dtRtMdMi75110.Item("mdshnm").ToString.Trim
                                            Else
                                                strShortName = ""
                                            End If
                                            ' This branch does not call
                                            ' DivideArrayComboRequiredMicrosInit itself. The unify
                                            ' call after the save therefore runs only if the
                                            ' cached branch set booComboArrayDivided before
                                            ' falling through to this query.
                                            intReturnStep = 78

                                            ' The requirement blocks in this branch repeat the
                                            ' cached branch: min 1, max 30 and free 1 for every
                                            ' group. Each array gets one entry per group and grows
                                            ' by the pattern described there.
                                            If intNextNumberOrder > 0 Then

                                                intReturnStep = 79
                                                vlngModifiersMinumum = intNextNumberOrder
                                                If dmoAddRequirement = True Then

                                                    booNextArrayItem = False
                                                    ' An array that has never been allocated starts at
                                                    ' upper bound 1. Otherwise the bound goes up by one,
                                                    ' and the value lands at bound - 1.
                                                    Try
                                                        intNextItemArrayModifier = UBound(vlngModifiersMinumumItem, 1)
                                                    Catch ex As Exception
                                                        booNextArrayItem = True
                                                        If Err.Number = 9 Then
                                                            intNextItemArrayModifier = 1
                                                        Else
                                                            intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                        End If
                                                    End Try
                                                    If booNextArrayItem = False Then
                                                        intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                    End If

                                                    intReturnStep = 80
                                                    ' ReDim Preserve allocates a new array and copies
                                                    ' the old entries into it, so every append copies
                                                    ' the whole array once.
                                                    ReDim Preserve vlngModifiersMinumumItem(intNextItemArrayModifier)
                                                    vlngModifiersMinumumItem(intNextItemArrayModifier - 1) = 1

                                                    booNextArrayItem = False
                                                    Try
                                                        intNextItemArrayModifier = UBound(vlngModifiersRequiredItemIdMin, 1)
                                                    Catch ex As Exception
                                                        booNextArrayItem = True
                                                        If Err.Number = 9 Then
                                                            intNextItemArrayModifier = 1
                                                        Else
                                                            intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                        End If
                                                    End Try
                                                    If booNextArrayItem = False Then
                                                        intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                    End If

                                                    intReturnStep = 81
                                                    ReDim Preserve vlngModifiersRequiredItemIdMin(intNextItemArrayModifier)
                                                    vlngModifiersRequiredItemIdMin(intNextItemArrayModifier - 1) = dmoMdId.Trim

                                                    booNextArrayItem = False
                                                    Try
                                                        intNextItemArrayModifier = UBound(vstrModifiersRequiredRndDocMin, 1)
                                                    Catch ex As Exception
                                                        booNextArrayItem = True
                                                        If Err.Number = 9 Then
                                                            intNextItemArrayModifier = 1
                                                        Else
                                                            intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                        End If
                                                    End Try
                                                    If booNextArrayItem = False Then
                                                        intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                    End If

                                                    intReturnStep = 82
                                                    ReDim Preserve vstrModifiersRequiredRndDocMin(intNextItemArrayModifier)
                                                    vstrModifiersRequiredRndDocMin(intNextItemArrayModifier - 1) = dmoRndDoc.Trim

                                                    booNextArrayItem = False
                                                    Try
                                                        intNextItemArrayModifier = UBound(vlngModifiersRequiredModNameMin, 1)
                                                    Catch ex As Exception
                                                        booNextArrayItem = True
                                                        If Err.Number = 9 Then
                                                            intNextItemArrayModifier = 1
                                                        Else
                                                            intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                        End If
                                                    End Try
                                                    If booNextArrayItem = False Then
                                                        intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                    End If

                                                    intReturnStep = 83
                                                    ReDim Preserve vlngModifiersRequiredModNameMin(intNextItemArrayModifier)
                                                    vlngModifiersRequiredModNameMin(intNextItemArrayModifier - 1) = strShortName.Trim

                                                    booNextArrayItem = False
                                                    Try
                                                        intNextItemArrayModifier = UBound(vlngModifiersRequiredGroupIdMin, 1)
                                                    Catch ex As Exception
                                                        booNextArrayItem = True
                                                        If Err.Number = 9 Then
                                                            intNextItemArrayModifier = 1
                                                        Else
                                                            intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                        End If
                                                    End Try
                                                    If booNextArrayItem = False Then
                                                        intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                    End If

                                                    intReturnStep = 84
                                                    ReDim Preserve vlngModifiersRequiredGroupIdMin(intNextItemArrayModifier)
                                                    vlngModifiersRequiredGroupIdMin(intNextItemArrayModifier - 1) = strNewModifierId.Trim

                                                    booNextArrayItem = False
                                                    Try
                                                        intNextItemArrayModifier = UBound(vlngModifiersRowCountItemSelMin, 1)
                                                    Catch ex As Exception
                                                        booNextArrayItem = True
                                                        If Err.Number = 9 Then
                                                            intNextItemArrayModifier = 1
                                                        Else
                                                            intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                        End If
                                                    End Try
                                                    If booNextArrayItem = False Then
                                                        intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                    End If
                                                    intReturnStep = 85
                                                    ReDim Preserve vlngModifiersRowCountItemSelMin(intNextItemArrayModifier)
                                                    vlngModifiersRowCountItemSelMin(intNextItemArrayModifier - 1) = dmoRecNo

                                                    intReturnStep = 86
                                                    booNextArrayItem = False
                                                    Try
                                                        intNextItemArrayModifier = UBound(vboolModifierRequiredAddedMin, 1)
                                                    Catch ex As Exception
                                                        booNextArrayItem = True
                                                        If Err.Number = 9 Then
                                                            intNextItemArrayModifier = 1
                                                        Else
                                                            intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                        End If
                                                    End Try
                                                    If booNextArrayItem = False Then
                                                        intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                    End If

                                                    intReturnStep = 87
                                                    ReDim Preserve vboolModifierRequiredAddedMin(intNextItemArrayModifier)
                                                    vboolModifierRequiredAddedMin(intNextItemArrayModifier - 1) = False
                                                    ' Sized from the count of
                                                    ' vboolModifierRequiredAddedMin, so both stay the
                                                    ' same length.
                                                    ReDim Preserve vlngModifierRequiredCompletedMin(intNextItemArrayModifier)
                                                    vlngModifierRequiredCompletedMin(intNextItemArrayModifier - 1) = 0

                                                    intReturnStep = 88
                                                    booNextArrayItem = False
                                                    Try
                                                        intNextItemArrayModifier = UBound(vboolModifierRequiredDisplayedMin, 1)
                                                    Catch ex As Exception
                                                        booNextArrayItem = True
                                                        If Err.Number = 9 Then
                                                            intNextItemArrayModifier = 1
                                                        Else
                                                            intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                        End If
                                                    End Try
                                                    If booNextArrayItem = False Then
                                                        intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                    End If

                                                    intReturnStep = 89
                                                    ReDim Preserve vboolModifierRequiredDisplayedMin(intNextItemArrayModifier)
                                                    vboolModifierRequiredDisplayedMin(intNextItemArrayModifier - 1) = False

                                                    intReturnStep = 90
                                                    booNextArrayItem = False
                                                    Try
                                                        intNextItemArrayModifier = UBound(vboolModifierRequiredDeletedMin, 1)
                                                    Catch ex As Exception
                                                        booNextArrayItem = True
                                                        If Err.Number = 9 Then
                                                            intNextItemArrayModifier = 1
                                                        Else
                                                            intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                        End If
                                                    End Try
                                                    If booNextArrayItem = False Then
                                                        intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                    End If

                                                    ReDim Preserve vboolModifierRequiredDeletedMin(intNextItemArrayModifier)
                                                    vboolModifierRequiredDeletedMin(intNextItemArrayModifier - 1) = False

                                                    booNextArrayItem = False
                                                    Try
                                                        intNextItemArrayModifier = UBound(vlngComboModTypeRequiredItemIdMin, 1)
                                                    Catch ex As Exception
                                                        booNextArrayItem = True
                                                        If Err.Number = 9 Then
                                                            intNextItemArrayModifier = 1
                                                        Else
                                                            intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                        End If
                                                    End Try
                                                    If booNextArrayItem = False Then
                                                        intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                    End If

                                                    ReDim Preserve vlngComboModTypeRequiredItemIdMin(intNextItemArrayModifier)
                                                    vlngComboModTypeRequiredItemIdMin(intNextItemArrayModifier) = 0

                                                End If
                                            End If

                                            intReturnStep = 91

                                            If intNextNumberOrder > 0 Then

                                                ' Fixed maximum of 30 here too. The maximum column
                                                ' of the row is not read in this branch.
                                                vlngModifiersMaximum = 30
                                                If dmoAddRequirement = True Then


                                                    booNextArrayItem = False

                                                    Try
                                                        intNextItemArrayModifier = UBound(vlngModifiersMaximumItem, 1)
                                                    Catch ex As Exception
                                                        booNextArrayItem = True
                                                        If Err.Number = 9 Then
                                                            intNextItemArrayModifier = 1
                                                        Else
                                                            intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                        End If
                                                    End Try

                                                    If booNextArrayItem = False Then
                                                        intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                    End If
                                                    intReturnStep = 96
                                                    ReDim Preserve vlngModifiersMaximumItem(intNextItemArrayModifier)
                                                    vlngModifiersMaximumItem(intNextItemArrayModifier - 1) = 30

                                                    ReDim Preserve vlngModifiersMaximumItemAdded(intNextItemArrayModifier)
                                                    vlngModifiersMaximumItemAdded(intNextItemArrayModifier) = 0

                                                    ReDim Preserve vlngModifiersMaximumItemCompleted(intNextItemArrayModifier)
                                                    vlngModifiersMaximumItemCompleted(intNextItemArrayModifier - 1) = False


                                                    booNextArrayItem = False
                                                    Try
                                                        intNextItemArrayModifier = UBound(vlngModifiersRequiredItemIdMax, 1)
                                                    Catch ex As Exception
                                                        booNextArrayItem = True
                                                        If Err.Number = 9 Then
                                                            intNextItemArrayModifier = 1
                                                        Else
                                                            intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                        End If
                                                    End Try
                                                    If booNextArrayItem = False Then
                                                        intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                    End If

                                                    intReturnStep = 98
                                                    ReDim Preserve vlngModifiersRequiredItemIdMax(intNextItemArrayModifier)
                                                    vlngModifiersRequiredItemIdMax(intNextItemArrayModifier - 1) = dmoMdId.Trim

                                                    booNextArrayItem = False
                                                    Try
                                                        intNextItemArrayModifier = UBound(vstrModifiersRequiredRndDocMax, 1)
                                                    Catch ex As Exception
                                                        booNextArrayItem = True
                                                        If Err.Number = 9 Then
                                                            intNextItemArrayModifier = 1
                                                        Else
                                                            intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                        End If
                                                    End Try
                                                    If booNextArrayItem = False Then
                                                        intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                    End If

                                                    intReturnStep = 99
                                                    ReDim Preserve vstrModifiersRequiredRndDocMax(intNextItemArrayModifier)
                                                    vstrModifiersRequiredRndDocMax(intNextItemArrayModifier - 1) = dmoRndDoc.Trim

                                                    booNextArrayItem = False
                                                    Try
                                                        intNextItemArrayModifier = UBound(vlngModifiersRequiredModNameMax, 1)
                                                    Catch ex As Exception
                                                        booNextArrayItem = True
                                                        If Err.Number = 9 Then
                                                            intNextItemArrayModifier = 1
                                                        Else
                                                            intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                        End If
                                                    End Try
                                                    If booNextArrayItem = False Then
                                                        intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                    End If

                                                    ReDim Preserve vlngModifiersRequiredModNameMax(intNextItemArrayModifier)
                                                    vlngModifiersRequiredModNameMax(intNextItemArrayModifier - 1) = strShortName.Trim

                                                    booNextArrayItem = False
                                                    Try
                                                        intNextItemArrayModifier = UBound(vlngModifiersRequiredGroupIdMax, 1)
                                                    Catch ex As Exception
                                                        booNextArrayItem = True
                                                        If Err.Number = 9 Then
                                                            intNextItemArrayModifier = 1
                                                        Else
                                                            intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                        End If
                                                    End Try
                                                    If booNextArrayItem = False Then
                                                        intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                    End If

                                                    ReDim Preserve vlngModifiersRequiredGroupIdMax(intNextItemArrayModifier)
                                                    vlngModifiersRequiredGroupIdMax(intNextItemArrayModifier - 1) = strNewModifierId.Trim

                                                    booNextArrayItem = False
                                                    Try
                                                        intNextItemArrayModifier = UBound(vboolModifierRequiredDisplayedMax, 1)
                                                    Catch ex As Exception
                                                        booNextArrayItem = True
                                                        If Err.Number = 9 Then
                                                            intNextItemArrayModifier = 1
                                                        Else
                                                            intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                        End If
                                                    End Try

                                                    If booNextArrayItem = False Then
                                                        intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                    End If

                                                    intReturnStep = 110
                                                    ReDim Preserve vboolModifierRequiredDisplayedMax(intNextItemArrayModifier)
                                                    vboolModifierRequiredDisplayedMax(intNextItemArrayModifier - 1) = False

                                                    booNextArrayItem = False
                                                    Try
                                                        intNextItemArrayModifier = UBound(vboolModifierRequiredDeletedMax, 1)
                                                    Catch ex As Exception
                                                        booNextArrayItem = True
                                                        If Err.Number = 9 Then
                                                            intNextItemArrayModifier = 1
                                                        Else
                                                            intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                        End If
                                                    End Try

                                                    If booNextArrayItem = False Then
                                                        intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                    End If

                                                    ReDim Preserve vboolModifierRequiredDeletedMax(intNextItemArrayModifier)
                                                    vboolModifierRequiredDeletedMax(intNextItemArrayModifier - 1) = False

                                                    booNextArrayItem = False
                                                    Try
                                                        intNextItemArrayModifier = UBound(vlngModifiersRowCountItemSelMax, 1)
                                                    Catch ex As Exception
                                                        booNextArrayItem = True
                                                        If Err.Number = 9 Then
                                                            intNextItemArrayModifier = 1
                                                        Else
                                                            intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                        End If
                                                    End Try
                                                    If booNextArrayItem = False Then
                                                        intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                    End If
                                                    intReturnStep = 111
                                                    ReDim Preserve vlngModifiersRowCountItemSelMax(intNextItemArrayModifier)
                                                    vlngModifiersRowCountItemSelMax(intNextItemArrayModifier - 1) = dmoRecNo

                                                    booNextArrayItem = False
                                                    Try
                                                        intNextItemArrayModifier = UBound(vlngComboModTypeRequiredItemIdMax, 1)
                                                    Catch ex As Exception
                                                        booNextArrayItem = True
                                                        If Err.Number = 9 Then
                                                            intNextItemArrayModifier = 1
                                                        Else
                                                            intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                        End If
                                                    End Try
                                                    If booNextArrayItem = False Then
                                                        intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                    End If

                                                    ReDim Preserve vlngComboModTypeRequiredItemIdMax(intNextItemArrayModifier)
                                                    vlngComboModTypeRequiredItemIdMax(intNextItemArrayModifier) = 0

                                                End If

                                            End If

                                            intReturnStep = 112
                                            If intNextNumberOrder > 0 Then

                                                ' Fixed free count of 1. The free item value stored
                                                ' below is also 1 in this branch.
                                                vlngModifiersFree = 1
                                                If dmoAddRequirement = True Then

                                                    intReturnStep = 113

                                                    booNextArrayItem = False
                                                    Try
                                                        intNextItemArrayModifier = UBound(vlngModifiersFreeItem, 1)
                                                    Catch ex As Exception
                                                        booNextArrayItem = True
                                                        If Err.Number = 9 Then
                                                            intNextItemArrayModifier = 1
                                                        Else
                                                            intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                        End If
                                                    End Try
                                                    If booNextArrayItem = False Then
                                                        intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                    End If
                                                    intReturnStep = 114
                                                    ReDim Preserve vlngModifiersFreeItem(intNextItemArrayModifier)
                                                    vlngModifiersFreeItem(intNextItemArrayModifier - 1) = 1
                                                    ReDim Preserve vlngModifiersFreeItemAdded(intNextItemArrayModifier)
                                                    vlngModifiersFreeItemAdded(intNextItemArrayModifier - 1) = 0

                                                    intReturnStep = 115
                                                    booNextArrayItem = False
                                                    Try
                                                        intNextItemArrayModifier = UBound(vlngModifiersRequiredItemIdFree, 1)
                                                    Catch ex As Exception
                                                        booNextArrayItem = True
                                                        If Err.Number = 9 Then
                                                            intNextItemArrayModifier = 1
                                                        Else
                                                            intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                        End If
                                                    End Try
                                                    If booNextArrayItem = False Then
                                                        intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                    End If
                                                    intReturnStep = 116
                                                    ReDim Preserve vlngModifiersRequiredItemIdFree(intNextItemArrayModifier)
                                                    vlngModifiersRequiredItemIdFree(intNextItemArrayModifier - 1) = dmoMdId.Trim

                                                    booNextArrayItem = False
                                                    Try
                                                        intNextItemArrayModifier = UBound(vstrModifiersRequiredRndDocFree, 1)
                                                    Catch ex As Exception
                                                        booNextArrayItem = True
                                                        If Err.Number = 9 Then
                                                            intNextItemArrayModifier = 1
                                                        Else
                                                            intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                        End If
                                                    End Try
                                                    If booNextArrayItem = False Then
                                                        intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                    End If

                                                    intReturnStep = 117
                                                    ReDim Preserve vstrModifiersRequiredRndDocFree(intNextItemArrayModifier)
                                                    vstrModifiersRequiredRndDocFree(intNextItemArrayModifier - 1) = dmoRndDoc.Trim

                                                    booNextArrayItem = False
                                                    Try
                                                        intNextItemArrayModifier = UBound(vlngModifiersRequiredModNameFree, 1)
                                                    Catch ex As Exception
                                                        booNextArrayItem = True
                                                        If Err.Number = 9 Then
                                                            intNextItemArrayModifier = 1
                                                        Else
                                                            intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                        End If
                                                    End Try
                                                    If booNextArrayItem = False Then
                                                        intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                    End If

                                                    intReturnStep = 118
                                                    ReDim Preserve vlngModifiersRequiredModNameFree(intNextItemArrayModifier)
                                                    vlngModifiersRequiredModNameFree(intNextItemArrayModifier - 1) = strShortName.Trim

                                                    booNextArrayItem = False
                                                    Try
                                                        intNextItemArrayModifier = UBound(vlngModifiersRequiredGroupIdFree, 1)
                                                    Catch ex As Exception
                                                        booNextArrayItem = True
                                                        If Err.Number = 9 Then
                                                            intNextItemArrayModifier = 1
                                                        Else
                                                            intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                        End If
                                                    End Try
                                                    If booNextArrayItem = False Then
                                                        intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                    End If

                                                    intReturnStep = 119
                                                    ReDim Preserve vlngModifiersRequiredGroupIdFree(intNextItemArrayModifier)
                                                    vlngModifiersRequiredGroupIdFree(intNextItemArrayModifier - 1) = strNewModifierId.Trim

                                                    booNextArrayItem = False
                                                    Try
                                                        intNextItemArrayModifier = UBound(vlngModifiersRowCountItemSelFree, 1)
                                                    Catch ex As Exception
                                                        booNextArrayItem = True
                                                        If Err.Number = 9 Then
                                                            intNextItemArrayModifier = 1
                                                        Else
                                                            intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                        End If
                                                    End Try
                                                    If booNextArrayItem = False Then
                                                        intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                    End If
                                                    ReDim Preserve vlngModifiersRowCountItemSelFree(intNextItemArrayModifier)
                                                    vlngModifiersRowCountItemSelFree(intNextItemArrayModifier - 1) = dmoRecNo

                                                    booNextArrayItem = False
                                                    Try
                                                        intNextItemArrayModifier = UBound(vlngComboModTypeRequiredItemIdFree, 1)
                                                    Catch ex As Exception
                                                        booNextArrayItem = True
                                                        If Err.Number = 9 Then
                                                            intNextItemArrayModifier = 1
                                                        Else
                                                            intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                        End If
                                                    End Try
                                                    If booNextArrayItem = False Then
                                                        intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                    End If

                                                    ReDim Preserve vlngComboModTypeRequiredItemIdFree(intNextItemArrayModifier)
                                                    vlngComboModTypeRequiredItemIdFree(intNextItemArrayModifier) = 0

                                                End If


                                            End If

                                            intReturnStep = 125

                                            ' Same name check as the cached branch. A repeated
                                            ' name gets no button, no database update and no XML
                                            ' entry, but its requirement entries above are already
                                            ' in place.
                                            If strShortName.Trim <> "" Then

                                                Try
                                                    intAutoSequential1 = 1
                                                    For Each newToolSTtripItem As ToolStripItem In ctToolBarModifiers.Items
                                                        If TypeOf newToolSTtripItem Is ToolStripButton Then
                                                            If CType(newToolSTtripItem, ToolStripButton).Text.Trim = strShortName.Trim Then
                                                                intAutoSequential1 = -1
                                                                Exit For
                                                            End If
                                                        End If
                                                    Next
                                                Catch ex As Exception
                                                    intAutoSequential1 = 1
                                                End Try

                                            End If

                                            If strShortName.Trim <> "" And intAutoSequential1 >= 0 Then

                                                intReturnStep = 126
                                                Dim newModifierButton As New ToolStripButton
                                                newModifierButton.Text = strShortName.Trim
                                                newModifierButton.TextAlign = ContentAlignment.BottomLeft
                                                ' Same value as the IdMnu written to the database
                                                ' and as the grp and idmnu fields of the XML.
                                                newModifierButton.Tag = intNextArrayItemId
                                                intReturnStep = 127

                                                ctToolBarModifiers.Items.Add(newModifierButton)
                                                AddHandler newModifierButton.Click, AddressOf ToolStripButtonBarModifiers_Click

                                                intReturnStep = 128

                                                ' Writes the menu id of this button back to the
                                                ' modifier list row, keyed by row id and MdId. Only
                                                ' this ODBC branch does that; when the cached branch
                                                ' builds the buttons, IdMnu is left unchanged.
                                                If pTypeMultiCpny = 1 Then
                                                    strSqlUpdateMenuId = "{call SpUpdatedMenuId75106bCpny (?,?,?,?)}"
                                                Else
                                                    strSqlUpdateMenuId = "{call SpUpdatedMenuId75106b (?,?,?)}"
                                                End If

                                                ' The update runs on sqlConncnConEvviTix6, a different
                                                ' connection, while the reader loop stays open on
                                                ' sqlConncnConEvviTix5.
                                                Dim cmdTemp75020D8 As Odbc.OdbcCommand = New Odbc.OdbcCommand(strSqlUpdateMenuId, ModuloConexion.sqlConncnConEvviTix6)
                                                cmdTemp75020D8.CommandType = CommandType.StoredProcedure

                                                intReturnStep = 129
                                                Try
                                                    intReturnStep = 130
                                                    ' The positional order must match the procedure: id,
                                                    ' MdId, menu id, then cpnyID for the company
                                                    ' variant. A row without an id sends -1.
                                                    cmdTemp75020D8.Parameters.Add("@pid", Odbc.OdbcType.Int).Value = lngModifierRowId
                                                    cmdTemp75020D8.Parameters.Add("@pmdId", Odbc.OdbcType.NVarChar, 20).Value = strCurrentModifierId.Trim
                                                    intReturnStep = 131
                                                    cmdTemp75020D8.Parameters.Add("@pIdmnu", Odbc.OdbcType.Int).Value = intNextArrayItemId
                                                    If pTypeMultiCpny = 1 Then
                                                        cmdTemp75020D8.Parameters.Add("@cpnyID", Odbc.OdbcType.Int).Value = pCpnyID
                                                    End If
                                                Catch ex As Exception

                                                    ' If a parameter cannot be set, the method ends
                                                    ' here. Buttons added so far stay on the toolbar,
                                                    ' and the requirement arrays keep the entries
                                                    ' already added. No modifier.xml is written.
                                                    cmdTemp75020D8.Dispose()
                                                    MsgBox("Error #181870 " & Err.Description & ". Please contact your system manager. " & intReturnStep)
                                                    Exit Sub
                                                End Try

                                                Try

                                                    intReturnStep = 132
                                                    ' The update connection is opened and closed around
                                                    ' each single update, once per button, while the
                                                    ' reader loop keeps sqlConncnConEvviTix5 open.
                                                    ModuloConexion.sqlConncnConEvviTix6.Open()
                                                    cmdTemp75020D8.ExecuteNonQuery()
                                                    ModuloConexion.sqlConncnConEvviTix6.Close()
                                                Catch ex As Exception

                                                    ' A failed update is only reported. The button is
                                                    ' already on the toolbar, and the XML entry below is
                                                    ' still written for it.
                                                    ModuloConexion.sqlConncnConEvviTix6.Close()
                                                    MsgBox("Error #181872 " & Err.Description & ". Please contact your system manager. " & intReturnStep)
                                                End Try


                                                intReturnStep = 133
                                                strXmlModifiers = strXmlModifiers & "<Modifier" & intNextArrayItemId.ToString.Trim & ">"
                                                strXmlModifiers = strXmlModifiers & "<id>" & lngModifierRowId.ToString.Trim & "</id>"
                                                strXmlModifiers = strXmlModifiers & "<grp>" & intNextArrayItemId.ToString.Trim & "</grp>"
                                                strXmlModifiers = strXmlModifiers & "<mdid>" & System.Security.SecurityElement.Escape(strCurrentModifierId.Trim) & "</mdid>"
                                                strXmlModifiers = strXmlModifiers & "<idmnu>" & intNextArrayItemId.ToString.Trim & "</idmnu>"
                                                strXmlModifiers = strXmlModifiers & "<moddsc>" & System.Security.SecurityElement.Escape(strShortName.Trim) & "</moddsc>"
                                                strXmlModifiers = strXmlModifiers & "<max>" & vlngModifiersMaximum.ToString.Trim & "</max>"
                                                strXmlModifiers = strXmlModifiers & "<min>" & vlngModifiersMinumum.ToString.Trim & "</min>"
                                                strXmlModifiers = strXmlModifiers & "<free>" & vlngModifiersFree.ToString.Trim & "</free>"
                                                strXmlModifiers = strXmlModifiers & "</Modifier" & intNextArrayItemId.ToString.Trim & ">"

                                                ' Same spacing rule as the cached branch: 1, 3, 5
                                                ' and so on while the row count stays below the
                                                ' group count.
                                                intNextArrayItemId = intNextArrayItemId + 1

                                                If intRowCountControl < intAuxMositorModifier Then
                                                    intNextArrayItemId = intNextArrayItemId + 1
                                                End If

                                            End If


                                        End If

                                    Loop
                                Else
                                    ' Shown when the query for the collected ids returns no rows.
                                    ' The toolbar stays empty, but a modifier.xml holding only the
                                    ' empty root is still written below.
                                    MsgBox("real finding not found")
                                End If
                                ' Closed only after the reader loop has finished. The updates made
                                ' inside the loop used their own connection.
                                ModuloConexion.sqlConncnConEvviTix5.Close()

                            Catch ex As Exception
                                ' Closing on the error path keeps the shared connection from
                                ' staying open for the next call.
                                ModuloConexion.sqlConncnConEvviTix5.Close()
                                ' After this message, the method still goes on to save
                                ' modifier.xml with the entries built before the failure.
                                MsgBox("Error #181873 " & Err.Description & ". Please contact your system manager. " & intReturnStep)
                            End Try
                        End If
                    Else


                        ' Access branch of the button phase. Unlike the ODBC branches, it reads
                        ' minimum, maximum and free from each row. It does not look for an
                        ' existing button with the same name, and it writes IdMnu through an
                        ' UPDATE built as text.
                        intReturnStep = 140
                        ' strWhereMdId already holds " where " and the quoted ids joined with
                        ' "or". For ids A and B the query becomes select * from dtRtModL75106
                        ' where  MdId = 'A' or MdId = 'B' order by MdId, so buttons here are
                        ' ordered by MdId.
                        strSqlMDConsult = "select * from dtRtModL75106 " & strWhereMdId & " order by MdId"

                        Try

                            ' A new connection object is made on every call and stored in
                            ' OledbConnEvviTix5. If creating it throws, the command below uses the
                            ' object the field held before.
                            ModuloConexion.OledbConnEvviTix5 = New Data.OleDb.OleDbConnection(EvviTixVariables.gStrConnectionStringDB1)

                        Catch ex As Exception
                            MsgBox("Error # " & Err.Description & ". Please contact your system manager. " & intReturnStep)
                        End Try

                        intReturnStep = 141
                        Dim cmdTemp71020D8 As Data.OleDb.OleDbCommand = New Data.OleDb.OleDbCommand(strSqlMDConsult, ModuloConexion.OledbConnEvviTix5)
                        cmdTemp71020D8.CommandType = CommandType.Text

                        Try

                            ' Opened here and closed after the loop or in the catch. The IdMnu
                            ' updates inside the loop use separate connection objects in
                            ' OledbConnEvviTix6.
                            ModuloConexion.OledbConnEvviTix5.Open()

                            drMCO_dtRtMdMi75110 = cmdTemp71020D8.ExecuteReader

                            intReturnStep = 144

                            ' With no rows there is no button, no requirement entry and no
                            ' message. The modifier.xml saved below holds only the empty root, and
                            ' vboolModifiersItemDisplayed is not set.
                            If drMCO_dtRtMdMi75110.HasRows Then
                                vboolModifiersItemDisplayed = True
                                Do While drMCO_dtRtMdMi75110.Read()

                                    ' Rows without a MdId are skipped and are not counted in
                                    ' intRowCountControl, so they do not affect menu id spacing.
                                    If Not String.IsNullOrEmpty((drMCO_dtRtMdMi75110.Item("MdId").ToString)) Then
                                        intReturnStep = 145
                                        intRowCountControl = intRowCountControl + 1

                                        strNewModifierId = drMCO_dtRtMdMi75110.Item("MdId").ToString.Trim

                                        strCurrentModifierId = drMCO_dtRtMdMi75110.Item("MdId").ToString.Trim
                                        If Not String.IsNullOrEmpty((drMCO_dtRtMdMi75110.Item("id").ToString)) Then
                                            ' Implicit conversion to Long. A value that cannot be
                                            ' converted throws, and the loop stops with error
                                            ' 181877.
                                            lngModifierRowId = drMCO_dtRtMdMi75110.Item("id")
                                        Else
                                            lngModifierRowId = -1
                                        End If
                                        'does not exist field description
                                        If Not String.IsNullOrEmpty((drMCO_dtRtMdMi75110.Item("mdshnm").ToString)) Then
                                            strShortName = drMCO_dtRtMdMi75110.Item("mdshnm").ToString.Trim
                                        Else
                                            strShortName = ""
                                        End If

                                        ' As in the ODBC query branch,
                                        ' DivideArrayComboRequiredMicrosInit is not called here.
                                        intReturnStep = 149

                                        ' A rule the row lacks goes to the XML as 0.
                                        vlngModifiersMinumum = 0
                                        vlngModifiersMaximum = 0
                                        vlngModifiersFree = 0
                                        ' Min entries are added only when the row's minimum column
                                        ' is non-empty. A row with a minimum but no maximum gets
                                        ' Min entries and no Max entries, so in this branch the
                                        ' Min, Max and Free arrays can end up with different
                                        ' counts.
                                        If Not String.IsNullOrEmpty((drMCO_dtRtMdMi75110.Item("minimum").ToString)) Then
                                            intReturnStep = 150
                                            ' The column value is assigned with implicit
                                            ' conversion. A value that cannot be converted throws,
                                            ' and the loop stops with error 181877.
                                            vlngModifiersMinumum = drMCO_dtRtMdMi75110.Item("minimum")
                                            If dmoAddRequirement = True Then

                                                booNextArrayItem = False
                                                Try
                                                    intNextItemArrayModifier = UBound(vlngModifiersMinumumItem, 1)
                                                Catch ex As Exception
                                                    booNextArrayItem = True
                                                    If Err.Number = 9 Then
                                                        intNextItemArrayModifier = 1
                                                    Else
                                                        intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                    End If
                                                End Try
                                                If booNextArrayItem = False Then
                                                    intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                End If

                                                intReturnStep = 151
                                                ReDim Preserve vlngModifiersMinumumItem(intNextItemArrayModifier)
                                                ' Unlike the ODBC branches, the stored minimum is
                                                ' the row's own value, not a fixed 1. Example: a row
                                                ' with minimum 2 stores 2 here and also writes
                                                ' <min>2</min> to the XML.
                                                vlngModifiersMinumumItem(intNextItemArrayModifier - 1) = drMCO_dtRtMdMi75110.Item("minimum")

                                                intReturnStep = 152
                                                booNextArrayItem = False
                                                Try
                                                    intNextItemArrayModifier = UBound(vlngModifiersRequiredItemIdMin, 1)
                                                Catch ex As Exception
                                                    booNextArrayItem = True
                                                    If Err.Number = 9 Then
                                                        intNextItemArrayModifier = 1
                                                    Else
                                                        intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                    End If
                                                End Try
                                                If booNextArrayItem = False Then
                                                    intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                End If

                                                intReturnStep = 154
                                                ReDim Preserve vlngModifiersRequiredItemIdMin(intNextItemArrayModifier)
                                                vlngModifiersRequiredItemIdMin(intNextItemArrayModifier - 1) = dmoMdId.Trim

                                                booNextArrayItem = False
                                                Try
                                                    intNextItemArrayModifier = UBound(vstrModifiersRequiredRndDocMin, 1)
                                                Catch ex As Exception
                                                    booNextArrayItem = True
                                                    If Err.Number = 9 Then
                                                        intNextItemArrayModifier = 1
                                                    Else
                                                        intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                    End If
                                                End Try
                                                If booNextArrayItem = False Then
                                                    intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                End If

                                                ReDim Preserve vstrModifiersRequiredRndDocMin(intNextItemArrayModifier)
                                                vstrModifiersRequiredRndDocMin(intNextItemArrayModifier - 1) = dmoRndDoc.Trim

                                                intReturnStep = 155

                                                booNextArrayItem = False
                                                Try
                                                    intNextItemArrayModifier = UBound(vlngModifiersRequiredModNameMin, 1)
                                                Catch ex As Exception
                                                    booNextArrayItem = True
                                                    If Err.Number = 9 Then
                                                        intNextItemArrayModifier = 1
                                                    Else
                                                        intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                    End If
                                                End Try
                                                If booNextArrayItem = False Then
                                                    intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                End If

                                                intReturnStep = 158
                                                ReDim Preserve vlngModifiersRequiredModNameMin(intNextItemArrayModifier)
                                                vlngModifiersRequiredModNameMin(intNextItemArrayModifier - 1) = strShortName.Trim

                                                booNextArrayItem = False
                                                Try
                                                    intNextItemArrayModifier = UBound(vlngModifiersRequiredGroupIdMin, 1)
                                                Catch ex As Exception
                                                    booNextArrayItem = True
                                                    If Err.Number = 9 Then
                                                        intNextItemArrayModifier = 1
                                                    Else
                                                        intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                    End If
                                                End Try
                                                If booNextArrayItem = False Then
                                                    intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                End If

                                                intReturnStep = 158
                                                ReDim Preserve vlngModifiersRequiredGroupIdMin(intNextItemArrayModifier)
                                                vlngModifiersRequiredGroupIdMin(intNextItemArrayModifier - 1) = strNewModifierId.Trim

                                                booNextArrayItem = False
                                                Try
                                                    intNextItemArrayModifier = UBound(vlngModifiersRowCountItemSelMin, 1)
                                                Catch ex As Exception
                                                    booNextArrayItem = True
                                                    If Err.Number = 9 Then
                                                        intNextItemArrayModifier = 1
                                                    Else
                                                        intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                    End If
                                                End Try
                                                If booNextArrayItem = False Then
                                                    intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                End If

                                                intReturnStep = 160
                                                ReDim Preserve vlngModifiersRowCountItemSelMin(intNextItemArrayModifier)
                                                vlngModifiersRowCountItemSelMin(intNextItemArrayModifier - 1) = dmoRecNo

                                                booNextArrayItem = False
                                                Try
                                                    intNextItemArrayModifier = UBound(vboolModifierRequiredAddedMin, 1)
                                                Catch ex As Exception
                                                    booNextArrayItem = True
                                                    If Err.Number = 9 Then
                                                        intNextItemArrayModifier = 1
                                                    Else
                                                        intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                    End If
                                                End Try
                                                If booNextArrayItem = False Then
                                                    intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                End If

                                                intReturnStep = 162
                                                ReDim Preserve vboolModifierRequiredAddedMin(intNextItemArrayModifier)
                                                vboolModifierRequiredAddedMin(intNextItemArrayModifier - 1) = False
                                                ReDim Preserve vlngModifierRequiredCompletedMin(intNextItemArrayModifier)
                                                vlngModifierRequiredCompletedMin(intNextItemArrayModifier - 1) = 0


                                                booNextArrayItem = False
                                                Try
                                                    intNextItemArrayModifier = UBound(vboolModifierRequiredDisplayedMin, 1)
                                                Catch ex As Exception
                                                    booNextArrayItem = True
                                                    If Err.Number = 9 Then
                                                        intNextItemArrayModifier = 1
                                                    Else
                                                        intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                    End If
                                                End Try
                                                If booNextArrayItem = False Then
                                                    intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                End If

                                                intReturnStep = 170
                                                ReDim Preserve vboolModifierRequiredDisplayedMin(intNextItemArrayModifier)
                                                vboolModifierRequiredDisplayedMin(intNextItemArrayModifier - 1) = False


                                                booNextArrayItem = False
                                                Try
                                                    intNextItemArrayModifier = UBound(vboolModifierRequiredDeletedMin, 1)
                                                Catch ex As Exception
                                                    booNextArrayItem = True
                                                    If Err.Number = 9 Then
                                                        intNextItemArrayModifier = 1
                                                    Else
                                                        intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                    End If
                                                End Try
                                                If booNextArrayItem = False Then
                                                    intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                End If

                                                intReturnStep = 172
                                                ReDim Preserve vboolModifierRequiredDeletedMin(intNextItemArrayModifier)
                                                vboolModifierRequiredDeletedMin(intNextItemArrayModifier - 1) = False

                                                booNextArrayItem = False
                                                Try
                                                    intNextItemArrayModifier = UBound(vlngComboModTypeRequiredItemIdMin, 1)
                                                Catch ex As Exception
                                                    booNextArrayItem = True
                                                    If Err.Number = 9 Then
                                                        intNextItemArrayModifier = 1
                                                    Else
                                                        intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                    End If
                                                End Try
                                                If booNextArrayItem = False Then
                                                    intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                End If

                                                ReDim Preserve vlngComboModTypeRequiredItemIdMin(intNextItemArrayModifier)
                                                vlngComboModTypeRequiredItemIdMin(intNextItemArrayModifier) = 0

                                            End If
                                        End If

                                        ' Same rule for the maximum. An empty column leaves
                                        ' vlngModifiersMaximum at 0 and adds no Max entries for
                                        ' the row.
                                        If Not String.IsNullOrEmpty((drMCO_dtRtMdMi75110.Item("maximum").ToString)) Then

                                            vlngModifiersMaximum = drMCO_dtRtMdMi75110.Item("maximum")
                                            If dmoAddRequirement = True Then



                                                intReturnStep = 174
                                                booNextArrayItem = False
                                                Try
                                                    intNextItemArrayModifier = UBound(vlngModifiersMaximumItem, 1)
                                                Catch ex As Exception
                                                    booNextArrayItem = True
                                                    If Err.Number = 9 Then
                                                        intNextItemArrayModifier = 1
                                                    Else
                                                        intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                    End If
                                                End Try
                                                If booNextArrayItem = False Then
                                                    intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                End If

                                                intReturnStep = 176
                                                ReDim Preserve vlngModifiersMaximumItem(intNextItemArrayModifier)
                                                ' The row's own maximum is stored here, instead of
                                                ' the fixed 30 used by the ODBC branches.
                                                vlngModifiersMaximumItem(intNextItemArrayModifier - 1) = drMCO_dtRtMdMi75110.Item("maximum")
                                                ReDim Preserve vlngModifiersMaximumItemAdded(intNextItemArrayModifier)
                                                vlngModifiersMaximumItemAdded(intNextItemArrayModifier - 1) = 0
                                                ReDim Preserve vlngModifiersMaximumItemCompleted(intNextItemArrayModifier)
                                                vlngModifiersMaximumItemCompleted(intNextItemArrayModifier - 1) = False

                                                intReturnStep = 177
                                                booNextArrayItem = False
                                                Try
                                                    intNextItemArrayModifier = UBound(vlngModifiersRequiredItemIdMax, 1)
                                                Catch ex As Exception
                                                    booNextArrayItem = True
                                                    If Err.Number = 9 Then
                                                        intNextItemArrayModifier = 1
                                                    Else
                                                        intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                    End If
                                                End Try
                                                If booNextArrayItem = False Then
                                                    intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                End If

                                                intReturnStep = 178
                                                ReDim Preserve vlngModifiersRequiredItemIdMax(intNextItemArrayModifier)
                                                vlngModifiersRequiredItemIdMax(intNextItemArrayModifier - 1) = dmoMdId.Trim

                                                booNextArrayItem = False
                                                Try
                                                    intNextItemArrayModifier = UBound(vstrModifiersRequiredRndDocMax, 1)
                                                Catch ex As Exception
                                                    booNextArrayItem = True
                                                    If Err.Number = 9 Then
                                                        intNextItemArrayModifier = 1
                                                    Else
                                                        intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                    End If
                                                End Try
                                                If booNextArrayItem = False Then
                                                    intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                End If

                                                intReturnStep = 179
                                                ReDim Preserve vstrModifiersRequiredRndDocMax(intNextItemArrayModifier)
                                                vstrModifiersRequiredRndDocMax(intNextItemArrayModifier - 1) = dmoRndDoc.Trim

                                                booNextArrayItem = False
                                                Try
                                                    intNextItemArrayModifier = UBound(vlngModifiersRequiredModNameMax, 1)
                                                Catch ex As Exception
                                                    booNextArrayItem = True
                                                    If Err.Number = 9 Then
                                                        intNextItemArrayModifier = 1
                                                    Else
                                                        intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                    End If
                                                End Try
                                                If booNextArrayItem = False Then
                                                    intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                End If

                                                intReturnStep = 180
                                                ReDim Preserve vlngModifiersRequiredModNameMax(intNextItemArrayModifier)
                                                vlngModifiersRequiredModNameMax(intNextItemArrayModifier - 1) = strShortName

                                                booNextArrayItem = False
                                                Try
                                                    intNextItemArrayModifier = UBound(vlngModifiersRequiredGroupIdMax, 1)
                                                Catch ex As Exception
                                                    booNextArrayItem = True
                                                    If Err.Number = 9 Then
                                                        intNextItemArrayModifier = 1
                                                    Else
                                                        intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                    End If
                                                End Try
                                                If booNextArrayItem = False Then
                                                    intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                End If

                                                ReDim Preserve vlngModifiersRequiredGroupIdMax(intNextItemArrayModifier)
                                                vlngModifiersRequiredGroupIdMax(intNextItemArrayModifier - 1) = strNewModifierId.Trim

                                                booNextArrayItem = False
                                                Try
                                                    intNextItemArrayModifier = UBound(vboolModifierRequiredDisplayedMax, 1)
                                                Catch ex As Exception
                                                    booNextArrayItem = True
                                                    If Err.Number = 9 Then
                                                        intNextItemArrayModifier = 1
                                                    Else
                                                        intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                    End If
                                                End Try

                                                If booNextArrayItem = False Then
                                                    intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                End If

                                                intReturnStep = 183
                                                ReDim Preserve vboolModifierRequiredDisplayedMax(intNextItemArrayModifier)
                                                vboolModifierRequiredDisplayedMax(intNextItemArrayModifier - 1) = False

                                                booNextArrayItem = False
                                                Try
                                                    intNextItemArrayModifier = UBound(vboolModifierRequiredDeletedMax, 1)
                                                Catch ex As Exception
                                                    booNextArrayItem = True
                                                    If Err.Number = 9 Then
                                                        intNextItemArrayModifier = 1
                                                    Else
                                                        intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                    End If
                                                End Try

                                                If booNextArrayItem = False Then
                                                    intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                End If

                                                intReturnStep = 184
                                                ReDim Preserve vboolModifierRequiredDeletedMax(intNextItemArrayModifier)
                                                vboolModifierRequiredDeletedMax(intNextItemArrayModifier - 1) = False

                                                booNextArrayItem = False
                                                Try
                                                    intNextItemArrayModifier = UBound(vlngModifiersRowCountItemSelMax, 1)
                                                Catch ex As Exception
                                                    booNextArrayItem = True
                                                    If Err.Number = 9 Then
                                                        intNextItemArrayModifier = 1
                                                    Else
                                                        intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                    End If
                                                End Try
                                                If booNextArrayItem = False Then
                                                    intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                End If
                                                ReDim Preserve vlngModifiersRowCountItemSelMax(intNextItemArrayModifier)
                                                vlngModifiersRowCountItemSelMax(intNextItemArrayModifier - 1) = dmoRecNo

                                                booNextArrayItem = False
                                                Try
                                                    intNextItemArrayModifier = UBound(vlngComboModTypeRequiredItemIdMax, 1)
                                                Catch ex As Exception
                                                    booNextArrayItem = True
                                                    If Err.Number = 9 Then
                                                        intNextItemArrayModifier = 1
                                                    Else
                                                        intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                    End If
                                                End Try
                                                If booNextArrayItem = False Then
                                                    intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                End If

                                                ReDim Preserve vlngComboModTypeRequiredItemIdMax(intNextItemArrayModifier)
                                                vlngComboModTypeRequiredItemIdMax(intNextItemArrayModifier) = 0

                                            End If
                                        End If
                                        intReturnStep = 185

                                        ' Same rule for free. An empty column leaves
                                        ' vlngModifiersFree at 0 and adds no Free entries.
                                        If Not String.IsNullOrEmpty((drMCO_dtRtMdMi75110.Item("free").ToString)) Then

                                            vlngModifiersFree = drMCO_dtRtMdMi75110.Item("free")
                                            If dmoAddRequirement = True Then


                                                intReturnStep = 186
                                                booNextArrayItem = False
                                                Try
                                                    intNextItemArrayModifier = UBound(vlngModifiersFreeItem, 1)
                                                Catch ex As Exception
                                                    booNextArrayItem = True
                                                    If Err.Number = 9 Then
                                                        intNextItemArrayModifier = 1
                                                    Else
                                                        intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                    End If
                                                End Try
                                                If booNextArrayItem = False Then
                                                    intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                End If

                                                intReturnStep = 187
                                                ReDim Preserve vlngModifiersFreeItem(intNextItemArrayModifier)
                                                ' The row's own free value is stored here, while the
                                                ' ODBC branches store 1.
                                                vlngModifiersFreeItem(intNextItemArrayModifier - 1) = drMCO_dtRtMdMi75110.Item("free")
                                                ReDim Preserve vlngModifiersFreeItemAdded(intNextItemArrayModifier)
                                                vlngModifiersFreeItemAdded(intNextItemArrayModifier - 1) = 0

                                                intReturnStep = 188
                                                booNextArrayItem = False
                                                Try
                                                    intNextItemArrayModifier = UBound(vlngModifiersRequiredItemIdFree, 1)
                                                Catch ex As Exception
                                                    booNextArrayItem = True
                                                    If Err.Number = 9 Then
                                                        intNextItemArrayModifier = 1
                                                    Else
                                                        intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                    End If
                                                End Try
                                                If booNextArrayItem = False Then
                                                    intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                End If

                                                intReturnStep = 189
                                                ReDim Preserve vlngModifiersRequiredItemIdFree(intNextItemArrayModifier)
                                                vlngModifiersRequiredItemIdFree(intNextItemArrayModifier - 1) = dmoMdId.Trim

                                                booNextArrayItem = False
                                                Try
                                                    intNextItemArrayModifier = UBound(vstrModifiersRequiredRndDocFree, 1)
                                                Catch ex As Exception
                                                    booNextArrayItem = True
                                                    If Err.Number = 9 Then
                                                        intNextItemArrayModifier = 1
                                                    Else
                                                        intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                    End If
                                                End Try
                                                If booNextArrayItem = False Then
                                                    intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                End If

                                                intReturnStep = 186
                                                ReDim Preserve vstrModifiersRequiredRndDocFree(intNextItemArrayModifier)
                                                vstrModifiersRequiredRndDocFree(intNextItemArrayModifier - 1) = dmoRndDoc.Trim

                                                booNextArrayItem = False
                                                Try
                                                    intNextItemArrayModifier = UBound(vlngModifiersRequiredModNameFree, 1)
                                                Catch ex As Exception
                                                    booNextArrayItem = True
                                                    If Err.Number = 9 Then
                                                        intNextItemArrayModifier = 1
                                                    Else
                                                        intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                    End If
                                                End Try
                                                If booNextArrayItem = False Then
                                                    intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                End If

                                                intReturnStep = 188
                                                ReDim Preserve vlngModifiersRequiredModNameFree(intNextItemArrayModifier)
                                                vlngModifiersRequiredModNameFree(intNextItemArrayModifier - 1) = strShortName.Trim

                                                booNextArrayItem = False
                                                Try
                                                    intNextItemArrayModifier = UBound(vlngModifiersRequiredGroupIdFree, 1)
                                                Catch ex As Exception
                                                    booNextArrayItem = True
                                                    If Err.Number = 9 Then
                                                        intNextItemArrayModifier = 1
                                                    Else
                                                        intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                    End If
                                                End Try
                                                If booNextArrayItem = False Then
                                                    intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                End If

                                                intReturnStep = 189
                                                ReDim Preserve vlngModifiersRequiredGroupIdFree(intNextItemArrayModifier)
                                                vlngModifiersRequiredGroupIdFree(intNextItemArrayModifier - 1) = strNewModifierId.Trim

                                                booNextArrayItem = False
                                                Try
                                                    intNextItemArrayModifier = UBound(vlngModifiersRowCountItemSelFree, 1)
                                                Catch ex As Exception
                                                    booNextArrayItem = True
                                                    If Err.Number = 9 Then
                                                        intNextItemArrayModifier = 1
                                                    Else
                                                        intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                    End If
                                                End Try
                                                If booNextArrayItem = False Then
                                                    intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                End If
                                                ReDim Preserve vlngModifiersRowCountItemSelFree(intNextItemArrayModifier)
                                                vlngModifiersRowCountItemSelFree(intNextItemArrayModifier - 1) = dmoRecNo

                                                booNextArrayItem = False
                                                Try
                                                    intNextItemArrayModifier = UBound(vlngComboModTypeRequiredItemIdFree, 1)
                                                Catch ex As Exception
                                                    booNextArrayItem = True
                                                    If Err.Number = 9 Then
                                                        intNextItemArrayModifier = 1
                                                    Else
                                                        intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                    End If
                                                End Try
                                                If booNextArrayItem = False Then
                                                    intNextItemArrayModifier = intNextItemArrayModifier + 1
                                                End If

                                                ReDim Preserve vlngComboModTypeRequiredItemIdFree(intNextItemArrayModifier)
                                                vlngComboModTypeRequiredItemIdFree(intNextItemArrayModifier) = 0

                                            End If
                                        End If
                                        intReturnStep = 190

                                        ' Only an empty name is rejected. No search is made for an
                                        ' existing button with the same text, so two rows with the
                                        ' same short name each get a button, an update and an XML
                                        ' entry.
                                        If strShortName <> "" Then

                                            intReturnStep = 191
                                            Dim newModifierButton As New ToolStripButton
                                            newModifierButton.Text = strShortName.Trim
                                            newModifierButton.TextAlign = ContentAlignment.BottomLeft
                                            ' The tag is the same menu id that the UPDATE below
                                            ' writes to IdMnu and that the XML uses for grp, idmnu
                                            ' and the element name.
                                            newModifierButton.Tag = intNextArrayItemId
                                            ctToolBarModifiers.Items.Add(newModifierButton)
                                            AddHandler newModifierButton.Click, AddressOf ToolStripButtonBarModifiers_Click

                                            intReturnStep = 192
                                            ' The menu id and the row id are numbers written as
                                            ' literals, and the MdId is quoted with its single
                                            ' quotes doubled. Example: menu id 3, row id 12 and
                                            ' MdId O'K give Update dtRtModL75106 set IdMnu = 3
                                            ' where id = 12 and mdId = 'O''K'. A row without an id
                                            ' writes id = -1.
                                            strSqlMDConsult = "Update dtRtModL75106 set IdMnu = " & intNextArrayItemId & " where id = " & lngModifierRowId & " and mdId = '" & strCurrentModifierId.Replace("'", "''") & "'"

                                            intReturnStep = 193
                                            Try

                                                ModuloConexion.OledbConnEvviTix6 = New Data.OleDb.OleDbConnection(EvviTixVariables.gStrConnectionStringDB1)

                                            Catch ex As Exception
                                                MsgBox("Error #181874 " & Err.Description & ". Please contact your system manager. " & intReturnStep)
                                                ' Ending here keeps the buttons and requirement
                                                ' entries made so far, but no modifier.xml is
                                                ' written in this call.
                                                Exit Sub
                                            End Try

                                            intReturnStep = 194
                                            Dim cmdTemp71020D5 As Data.OleDb.OleDbCommand = New Data.OleDb.OleDbCommand(strSqlMDConsult, ModuloConexion.OledbConnEvviTix6)
                                            cmdTemp71020D5.CommandType = CommandType.Text

                                            intReturnStep = 195
                                            Try

                                                ' A new connection is created, opened and closed for
                                                ' each button, separate from the one that holds the
                                                ' reader.
                                                ModuloConexion.OledbConnEvviTix6.Open()
                                                cmdTemp71020D5.ExecuteNonQuery()
                                                ModuloConexion.OledbConnEvviTix6.Close()

                                            Catch ex As Exception
                                                ModuloConexion.OledbConnEvviTix6.Close()
                                                ' A failed update is only reported. The button stays
                                                ' on the toolbar, and its XML entry below is still
                                                ' written.
                                                MsgBox("Error #181875 " & Err.Description & ". Please contact your system manager. " & intReturnStep)
                                            End Try

                                            intReturnStep = 196
                                            ' Same element layout as the ODBC branches, but min,
                                            ' max and free are the row's own values, or 0 where
                                            ' the column was empty.
                                            strXmlModifiers = strXmlModifiers & "<Modifier" & intNextArrayItemId.ToString.Trim & ">"
                                            strXmlModifiers = strXmlModifiers & "<id>" & lngModifierRowId.ToString.Trim & "</id>"
                                            strXmlModifiers = strXmlModifiers & "<grp>" & intNextArrayItemId.ToString.Trim & "</grp>"
                                            strXmlModifiers = strXmlModifiers & "<mdid>" & System.Security.SecurityElement.Escape(strCurrentModifierId.Trim) & "</mdid>"
                                            strXmlModifiers = strXmlModifiers & "<idmnu>" & intNextArrayItemId.ToString.Trim & "</idmnu>"
                                            strXmlModifiers = strXmlModifiers & "<moddsc>" & System.Security.SecurityElement.Escape(strShortName.Trim) & "</moddsc>"
                                            strXmlModifiers = strXmlModifiers & "<max>" & vlngModifiersMaximum.ToString.Trim & "</max>"
                                            strXmlModifiers = strXmlModifiers & "<min>" & vlngModifiersMinumum.ToString.Trim & "</min>"
                                            strXmlModifiers = strXmlModifiers & "<free>" & vlngModifiersFree.ToString.Trim & "</free>"
                                            strXmlModifiers = strXmlModifiers & "</Modifier" & intNextArrayItemId.ToString.Trim & ">"

                                            ' Example with two group ids and four rows: row 1 gets
                                            ' 1, and count 1 < 2, so the next id is 3. Row 2 gets
                                            ' 3, and count 2 is not < 2, so the next id is 4. Rows
                                            ' 3 and 4 get 4 and 5, so the ids used are 1, 3, 4 and
                                            ' 5.
                                            intNextArrayItemId = intNextArrayItemId + 1

                                            If intRowCountControl < intAuxMositorModifier Then
                                                intNextArrayItemId = intNextArrayItemId + 1
                                            End If

                                        End If

                                    End If

                                Loop

                            End If

                            ModuloConexion.OledbConnEvviTix5.Close()
                            drMCO_dtRtMdMi75110.Close()


                        Catch ex As Exception
                            ModuloConexion.OledbConnEvviTix5.Close()
                            ' The loop stops at the failing row. Buttons and entries made before
                            ' it remain, and the XML below is still saved with the entries built
                            ' so far.
                            MsgBox("Error #181877 " & Err.Description & ". Please contact your system manager. " & intReturnStep)

                        End Try
                    End If


                    ' Closes the root opened at the start. Everything between the two tags is the
                    ' Modifier entries added together with buttons.
                    strXmlModifiers = strXmlModifiers & "</Submodifiers>"

                    ' Parsing before saving means a malformed string throws here and nothing is
                    ' written. The file deleted at the start then stays absent.
                    xmlModifiers.LoadXml(strXmlModifiers)
                    ' Both the delete at the start and this save resolve against the process's
                    ' current directory, which need not be the application folder.
                    xmlModifiers.Save(Directory.GetCurrentDirectory & "\modifier.xml")

                    ' The divide and unify calls are paired. A True result from
                    ' DivideArrayComboRequiredMicrosInit leads to one unify call here, after the
                    ' XML is saved. An exception that leaves the Try earlier skips this call.
                    If booComboArrayDivided = True Then
                        booComboArrayDivided = False
                        UnifyDividedArrayComboRequiredMicros()
                    End If

                End If

            Catch ex As Exception
                ' Catches anything not handled inside, including a LoadXml failure. The toolbar
                ' keeps the buttons added so far.
                MsgBox("Error #181878 " & Err.Description & ". Please contact your system manager. " & intReturnStep)
            End Try

        End If

    End Sub

#End Region


End Class
