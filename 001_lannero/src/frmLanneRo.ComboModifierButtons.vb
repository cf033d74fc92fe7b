' Loads the combo definition of one menu item, finds the matching combo modifier list entry, and
' shows that entry as a toolbar button. It also writes the entry to modifier.xml in the current
' working directory. Work runs in three phases that share local state: the item code yields
' cbogrp, cboseq and itmcbods; "C" plus cbogrp yields the modifier id; those values then fill the
' form's minimum, maximum and free arrays (only when a requirement is added), update IdMnu in the
' database and build the XML. With working database type 1 each lookup tries a cached DataTable
' first and falls back to an ODBC stored procedure. Any other type uses OLE DB with inline
' parameterised SQL. The method ends by passing cboseq to DisplayMenuModComboItemsMicsSide.
Imports System.IO
Imports System.Data.Odbc
Imports System.Xml
Imports System.Data.OleDb

Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' dmoItemCode selects the combo definition. dmoAddRequirement decides whether the min, max and
    ''' free arrays get a new slot. dmoRecNo and dmoRndDoc are copied into those slots.
    ''' pTypeMultiCpny = 1 adds pCpnyID to every lookup and to the update. Every error is shown with
    ''' MsgBox and then swallowed, so callers never see an exception. The only early returns are in
    ''' the IdMnu update, and they skip both the XML save and the side call.
    ''' </summary>
    Public Sub DisplayMenuModComboItemsMics(ByVal dmoItemCode As String, ByVal dmoMdId As String, ByVal dmoAddRequirement As Boolean, ByVal dmoRecNo As Long, ByVal dmoRndDoc As String, ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer)

        ' StrSpName holds the stored procedure call text for the two lookups. strSpName1 holds the
        ' call text for the IdMnu update.
        Dim StrSpName As String = ""
        Dim strSpName1 As String = ""
        Dim sqlCmd1 As OdbcCommand
        Dim dtrEvviTix0Modifier As OdbcDataReader
        ' Two reader variables because the SQL Server path reads through ODBC and the other path
        ' reads through OLE DB.
        Dim dtrEvviTix0ModifierO As OleDbDataReader

        ' Reused by each array-growth block below. It records whether UBound raised, which decides
        ' how lngModVisible is advanced.
        Dim vboolDisplayModifierEmptyLabel As Boolean = False
        Dim strModListTextCode As String = ""
        Dim lngMessageLastCommand As Integer = 0
        ' Holds the slot count computed for the array currently being grown. It carries over from
        ' one block to the next, and the Catch branches rely on that.
        Dim lngModVisible As Integer = 0
        Dim lngRowCount As Integer = 0
        Dim lngIdModifier As Long = 0
        ' Starts at 0 and is never loaded from data. On this path the button tag, the IdMnu
        ' written back and the XML element name therefore all use 0. It is only incremented after
        ' the XML element is built.
        Dim intIdMnu As Integer = 0
        Dim strModDsc As String = ""
        Dim strModId As String = ""
        Dim strModGrp As String = ""
        ' Reset to 0 in several places and compared with lngRowCount only at the very end.
        Dim lngModGroup As Long = 0
        ' Breadcrumb appended to every error message, so a report shows the last step reached. The
        ' same values (3, 4, 38 to 47, 443, 450) are reused in several sections, so read it
        ' together with the error number.
        lngMessageLastCommand = 1

        Dim strPoGrp As String = ""
        Dim strPoSeq As String = ""


        ' Declared Long despite its prefix. No step before the check below changes it, so that
        ' check always turns 0 into 1, and min, max and free all end up as 1.
        Dim dblMin As Long = 0

        ' Used only at the end to parse the built string and save it to disk.
        Dim xmlDoc As XmlDocument
        xmlDoc = New XmlDocument
        Dim xmlString_CallManagedKitchen As String = ""

        '----------------------------
        ' This function will write the modifier request to the CallManagedKitchen system
        '----------------------------

        If System.IO.File.Exists(System.IO.Directory.GetCurrentDirectory() & "\modifier.xml") = True Then
            ' The previous file is removed first. A call that exits before the save then leaves no
            ' file rather than an earlier call's content.
            System.IO.File.Delete(System.IO.Directory.GetCurrentDirectory() & "\modifier.xml")
        End If

        ' The root element is opened here and closed after the optional Modifier element. With no
        ' element added the saved file is just <Submodifiers></Submodifiers>.
        xmlString_CallManagedKitchen = "<Submodifiers>"

        ' Phase one reads cbogrp, cboseq and itmcbods for dmoItemCode. A failure in any branch
        ' shows a message and leaves strPoGrp, strPoSeq and strModDsc at whatever was read so far
        ' (empty if nothing was). Phases two and three then run on those values.
        Try

            ' 1 means SQL Server: cached DataTables first, then ODBC stored procedures on
            ' sqlConncnConEvviTix5. Any other value uses a new OLE DB connection from
            ' gStrConnectionStringDB1 with inline SQL.
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                ' if working database = sql server

                ' VVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVV
                ' VVVVVVVVVV.. load the information of the combo modifier  ...VVVVVVVVVVV
                ' VVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVV

                lngMessageLastCommand = 443

                ' Set once a cached row is taken. If it stays False, the ODBC stored procedure
                ' below is queried instead of relying on the cache.
                Dim SaasfoundRow_dtRtMiCb95101ComboDef As Boolean = False
                Dim SaasfoundRows_dtRtMiCb95101ComboDef() As System.Data.DataRow
                Dim SaasrowCount_dtRtMiCb95101ComboDef As Integer = 0

                lngMessageLastCommand = 3
                Try

                    '+++ SAAS Start +++
                    If pTypeMultiCpny = 1 Then
                        ' DataTable.Select filter. Doubling apostrophes keeps the literal intact,
                        ' so an item code O'K becomes 'O''K'. CpnyID is compared unquoted because
                        ' pCpnyID is an Integer. Results are sorted by itmcd.
                        SaasfoundRows_dtRtMiCb95101ComboDef = dtRtMiCb95101ComboDefList_DT.Select("itmcd = '" & dmoItemCode.Trim.Replace("'", "''") & "' and CpnyID = " & pCpnyID, "itmcd")
                    Else
                        SaasfoundRows_dtRtMiCb95101ComboDef = dtRtMiCb95101ComboDefList_DT.Select("itmcd = '" & dmoItemCode.Trim.Replace("'", "''") & "'", "itmcd")
                    End If
                    '+++ SAAS End +++

                    lngMessageLastCommand = 4
                    ' Select returns an empty array, not Nothing, when no row matches. The loop
                    ' body then never runs and the found flag stays False.
                    If Not SaasfoundRows_dtRtMiCb95101ComboDef Is Nothing Then

                        Try
                            ' Only the first row whose itmcd is not empty is used. Rows with an
                            ' empty itmcd are skipped and the loop moves on to the next.
                            For SaasrowCount_dtRtMiCb95101ComboDef = 0 To SaasfoundRows_dtRtMiCb95101ComboDef.Length - 1

                                lngMessageLastCommand = 7
                                'Execute your request here.
                                If Not String.IsNullOrEmpty(SaasfoundRows_dtRtMiCb95101ComboDef(SaasrowCount_dtRtMiCb95101ComboDef)("itmcd").ToString()) Then

                                    lngMessageLastCommand = 8
                                    ' Each column is converted with ToString. An empty or DBNull
                                    ' value becomes "", anything else is trimmed.
                                    If Not String.IsNullOrEmpty(SaasfoundRows_dtRtMiCb95101ComboDef(SaasrowCount_dtRtMiCb95101ComboDef)("cbogrp").ToString()) Then
                                        strPoGrp = SaasfoundRows_dtRtMiCb95101ComboDef(SaasrowCount_dtRtMiCb95101ComboDef)("cbogrp").ToString().Trim()
                                    Else
                                        strPoGrp = ""
                                    End If
                                    If Not String.IsNullOrEmpty(SaasfoundRows_dtRtMiCb95101ComboDef(SaasrowCount_dtRtMiCb95101ComboDef)("cboseq").ToString()) Then
                                        strPoSeq = SaasfoundRows_dtRtMiCb95101ComboDef(SaasrowCount_dtRtMiCb95101ComboDef)("cboseq").ToString().Trim()
                                    Else
                                        strPoSeq = ""
                                    End If
                                    If Not String.IsNullOrEmpty(SaasfoundRows_dtRtMiCb95101ComboDef(SaasrowCount_dtRtMiCb95101ComboDef)("itmcbods").ToString()) Then
                                        strModDsc = SaasfoundRows_dtRtMiCb95101ComboDef(SaasrowCount_dtRtMiCb95101ComboDef)("itmcbods").ToString().Trim()
                                    Else
                                        strModDsc = ""
                                    End If
                                    ' Marks the cache hit. The Exit For just below stops the scan
                                    ' at this row.
                                    SaasfoundRow_dtRtMiCb95101ComboDef = True
                                End If

                                If SaasfoundRow_dtRtMiCb95101ComboDef Then
                                    Exit For
                                End If

                            Next
                        Catch exp As Exception
                            ' Shown and swallowed. Values read before the failure are kept, and
                            ' the found flag decides whether the database is still queried.
                            MsgBox("Error #584224, " & Err.Description & ". Please contact your system manager. " & lngMessageLastCommand)
                        End Try
                        'SAAS CODE END

                    End If

                Catch objException As Exception
                    MsgBox("Error #515236, " & Err.Description & ". Please contact your system manager. " & lngMessageLastCommand)
                End Try

                ' Cache miss: ask the database directly through the shared ODBC connection.
                If SaasfoundRow_dtRtMiCb95101ComboDef = False Then

                    ' Saas End
                    '---- Define wstored procure
                    If pTypeMultiCpny = 1 Then
                        ' ODBC call syntax binds the question marks by position. The Cpny variant
                        ' needs two parameters, added below in the order item code, then company.
                        StrSpName = "{call spGetSQLSpdtRtMiCb95101srcExtCpny (?,?)}"
                    Else
                        StrSpName = "{call spGetSQLSpdtRtMiCb95101srcExt (?)}"
                    End If

                    '----Define SQL COmand
                    sqlCmd1 = New OdbcCommand(StrSpName, sqlConncnConEvviTix5)
                    ' The call text uses the ODBC escape form {call ...}. The command runs as a
                    ' stored procedure.
                    sqlCmd1.CommandType = CommandType.StoredProcedure
                    '----Using For SQL Command Object Add Parameters
                    Try
                        ' The trimmed item code is sent as an NVarChar of size 20.
                        sqlCmd1.Parameters.Add("@itmcd", OdbcType.NVarChar, 20).Value = dmoItemCode.Trim
                        If pTypeMultiCpny = 1 Then
                            sqlCmd1.Parameters.Add("@CpnyID", OdbcType.Int).Value = pCpnyID
                        End If
                    Catch exp As Exception
                        MsgBox("Error #1459400, " & Err.Description & ". Please contact your system manager. " & lngMessageLastCommand)
                    End Try
                    '----Try To Connect and Execute SAP
                    Try
                        ' The shared sqlConncnConEvviTix5 is opened only for this query and closed
                        ' both after reading and in the Catch. Phase two can then open it again.
                        sqlConncnConEvviTix5.Open()
                        dtrEvviTix0Modifier = sqlCmd1.ExecuteReader()
                        lngMessageLastCommand = 4
                        ' With no rows the three strings keep their previous values, which on this
                        ' path are the initial empty strings.
                        If dtrEvviTix0Modifier.HasRows Then
                            lngMessageLastCommand = 9
                            lngModGroup = 0
                            ' Unlike the cache path, every returned row is read. The last row's
                            ' values overwrite those of earlier rows.
                            While dtrEvviTix0Modifier.Read
                                '--.. Read a record ...
                                If Not String.IsNullOrEmpty(dtrEvviTix0Modifier("cbogrp").ToString()) Then
                                    ' Values are taken untrimmed here. Later uses trim strPoGrp
                                    ' and strPoSeq, but the ModName arrays store the description
                                    ' exactly as read.
                                    strPoGrp = (dtrEvviTix0Modifier("cbogrp"))
                                Else
                                    strPoGrp = ""
                                End If
                                If Not String.IsNullOrEmpty(dtrEvviTix0Modifier("cboseq").ToString()) Then
                                    strPoSeq = (dtrEvviTix0Modifier("cboseq"))
                                Else
                                    strPoSeq = ""
                                End If
                                If Not String.IsNullOrEmpty(dtrEvviTix0Modifier("itmcbods").ToString()) Then
                                    strModDsc = (dtrEvviTix0Modifier("itmcbods"))
                                Else
                                    strModDsc = ""
                                End If
                            End While
                        End If
                        ' The reader is not closed separately. Closing the connection ends this
                        ' query.
                        sqlConncnConEvviTix5.Close()
                    Catch exp As Exception
                        ' Closed again in the Catch so a failed query does not leave the shared
                        ' connection open for phase two.
                        sqlConncnConEvviTix5.Close()
                        MsgBox("Error 1459410, " & Err.Description & ". Please contact your system manager. " & lngMessageLastCommand)
                    End Try
                End If
                lngMessageLastCommand = 450


            Else

                ' VVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVV
                ' VVVVVVVVVV.. load the information of the combo modifier  ...VVVVVVVVVVV
                ' VVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVVV

                '--.. get the data from table RtMiCb95101
                sqlString = "select * from dtRtMiCb95101 where itmcd = ?"
                Dim oledbCmd As OleDbCommand

                ' Other database type. The SQL uses a ? placeholder, which OLE DB binds by
                ' position rather than by the @itmcd name given below.
                Try
                    ' A new connection object is built from gStrConnectionStringDB1 for each query
                    ' and stored in the shared OledbConnEvviTix5 field.
                    OledbConnEvviTix5 = New OleDbConnection(gStrConnectionStringDB1)
                Catch exp As Exception
                    MsgBox("Error 1459411, " & Err.Description & ". Please contact your system manager. " & lngMessageLastCommand)
                End Try

                lngModGroup = 0
                oledbCmd = New OleDbCommand(sqlString, OledbConnEvviTix5)
                oledbCmd.CommandType = CommandType.Text
                ' AddWithValue infers the parameter type from the trimmed string.
                oledbCmd.Parameters.AddWithValue("@itmcd", dmoItemCode.Trim)

                Try
                    OledbConnEvviTix5.Open()
                    dtrEvviTix0ModifierO = oledbCmd.ExecuteReader()
                    lngMessageLastCommand = 4
                    ' As in the ODBC fallback, every matching row is read and the last one wins.
                    ' This branch has no company filter, so pTypeMultiCpny has no effect here.
                    If dtrEvviTix0ModifierO.HasRows Then
                        lngMessageLastCommand = 38
                        ' get the description of the combo modifier
                        Do While dtrEvviTix0ModifierO.Read

                            lngMessageLastCommand = 40
                            If Not String.IsNullOrEmpty(dtrEvviTix0ModifierO("cbogrp").ToString()) Then
                                ' Column values are assigned without Trim. Empty or DBNull columns
                                ' are turned into "" by the checks around each assignment.
                                strPoGrp = dtrEvviTix0ModifierO("cbogrp")
                            Else
                                strPoGrp = ""
                            End If

                            lngMessageLastCommand = 41
                            If Not String.IsNullOrEmpty(dtrEvviTix0ModifierO("cboseq").ToString()) Then
                                strPoSeq = dtrEvviTix0ModifierO("cboseq")
                            Else
                                strPoSeq = ""
                            End If

                            lngMessageLastCommand = 42
                            If Not String.IsNullOrEmpty(dtrEvviTix0ModifierO("itmcbods").ToString()) Then
                                strModDsc = dtrEvviTix0ModifierO("itmcbods")
                            Else
                                strModDsc = ""
                            End If

                        Loop
                        lngMessageLastCommand = 43

                    End If
                    lngMessageLastCommand = 44
                    ' The connection is closed before the reader. The Catch closes only the
                    ' connection.
                    OledbConnEvviTix5.Close()
                    dtrEvviTix0ModifierO.Close()
                    lngMessageLastCommand = 45
                Catch exp As Exception
                    OledbConnEvviTix5.Close()
                    MsgBox("Error 1459411, " & Err.Description & ". Please contact your system manager. " & lngMessageLastCommand)
                End Try
                lngMessageLastCommand = 46

            End If

        Catch exp As Exception
            MsgBox("Error 1459300, " & Err.Description & ". Please contact your system manager. " & lngMessageLastCommand)
        End Try
        lngMessageLastCommand = 47

        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        ' load now the modifer mdid information
        lngMessageLastCommand = 65
        ' Phase two finds the modifier list row whose mdid is "C" plus the trimmed cbogrp, and
        ' takes its id. Example: cbogrp 12 gives mdid C12, and an empty cbogrp from phase one
        ' gives just C.
        Try

            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                ' if working database = sql server
                lngMessageLastCommand = 443

                ' Same cache-then-database pattern as phase one, this time against the modifier
                ' list cache.
                Dim SaasfoundRow_dtRtModL75106ModifierList As Boolean = False
                Dim SaasfoundRows_dtRtModL75106ModifierList() As System.Data.DataRow
                Dim SaasrowCount_dtRtModL75106ModifierList As Integer = 0

                lngMessageLastCommand = 3
                Try

                    '+++ SAAS Start +++
                    If pTypeMultiCpny = 1 Then
                        ' Apostrophes in cbogrp are doubled so the Select literal stays valid. The
                        ' C prefix sits inside the quoted literal.
                        SaasfoundRows_dtRtModL75106ModifierList = dtRtModL75106ModifierList_DT.Select("mdid = 'C" & strPoGrp.Trim.Replace("'", "''") & "' and CpnyID = " & pCpnyID, "mdid")
                    Else
                        SaasfoundRows_dtRtModL75106ModifierList = dtRtModL75106ModifierList_DT.Select("mdid = 'C" & strPoGrp.Trim.Replace("'", "''") & "'", "mdid")
                    End If
                    '+++ SAAS End +++

                    lngMessageLastCommand = 4
                    If Not SaasfoundRows_dtRtModL75106ModifierList Is Nothing Then

                        Try
                            For SaasrowCount_dtRtModL75106ModifierList = 0 To SaasfoundRows_dtRtModL75106ModifierList.Length - 1

                                lngMessageLastCommand = 7
                                'Execute your request here.
                                If Not String.IsNullOrEmpty(SaasfoundRows_dtRtModL75106ModifierList(SaasrowCount_dtRtModL75106ModifierList)("mdid").ToString()) Then

                                    lngMessageLastCommand = 8
                                    ' A found row with an empty id gives -1. When no row matches
                                    ' in any source, lngIdModifier keeps its initial 0. The update
                                    ' and the XML therefore receive 0 or -1 for different
                                    ' situations.
                                    If Not String.IsNullOrEmpty(SaasfoundRows_dtRtModL75106ModifierList(SaasrowCount_dtRtModL75106ModifierList)("id").ToString()) Then
                                        ' The id column value is converted implicitly to Long.
                                        lngIdModifier = SaasfoundRows_dtRtModL75106ModifierList(SaasrowCount_dtRtModL75106ModifierList)("id")
                                    Else
                                        lngIdModifier = -1
                                    End If
                                    ' Only the first row with a non-empty mdid counts. The Exit
                                    ' For below ends the scan there.
                                    SaasfoundRow_dtRtModL75106ModifierList = True
                                End If

                                If SaasfoundRow_dtRtModL75106ModifierList Then
                                    Exit For
                                End If

                            Next
                        Catch exp As Exception
                            MsgBox("Error #595218, " & Err.Description & ". Please contact your system manager. " & lngMessageLastCommand)
                        End Try
                        'SAAS CODE END

                    End If

                Catch objException As Exception
                    MsgBox("Error #515237, " & Err.Description & ". Please contact your system manager. " & lngMessageLastCommand)
                End Try

                ' Cache miss: query the srcExt2 stored procedure, with or without company.
                If SaasfoundRow_dtRtModL75106ModifierList = False Then

                    ' Saas End
                    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                    '.. Define the Stored Procedure and the header information
                    ' check if there is a modfier for the level 2


                    '---- Define wstored procure
                    If pTypeMultiCpny = 1 Then
                        StrSpName = "{call spGetSQLSpdtRtModL75106srcExt2Cpny (?,?)}"
                    Else
                        StrSpName = "{call spGetSQLSpdtRtModL75106srcExt2 (?)}"
                    End If

                    '----Define SQL COmand
                    sqlCmd1 = New OdbcCommand(StrSpName, sqlConncnConEvviTix5)
                    sqlCmd1.CommandType = CommandType.StoredProcedure
                    '----Using For SQL Command Object Add Parameters
                    Try
                        ' Same C prefix as the cache filter, so both sources look up the same key.
                        sqlCmd1.Parameters.Add("@mdid", OdbcType.NVarChar, 20).Value = "C" & strPoGrp.Trim
                        If pTypeMultiCpny = 1 Then
                            sqlCmd1.Parameters.Add("@CpnyID", OdbcType.Int).Value = pCpnyID
                        End If
                    Catch exp As Exception
                        MsgBox("Error 1459301, " & Err.Description & ". Please contact your system manager. " & lngMessageLastCommand)
                    End Try
                    '----Try To Connect and Execute SAP
                    Try
                        sqlConncnConEvviTix5.Open()
                        dtrEvviTix0Modifier = sqlCmd1.ExecuteReader()
                        lngMessageLastCommand = 4
                        If dtrEvviTix0Modifier.HasRows Then
                            lngMessageLastCommand = 29
                            lngModGroup = 0
                            ' All rows are read and the last id wins. With no rows lngIdModifier
                            ' stays 0.
                            While dtrEvviTix0Modifier.Read
                                '--.. Read a record ...
                                If Not String.IsNullOrEmpty(dtrEvviTix0Modifier("id").ToString()) Then
                                    lngIdModifier = (dtrEvviTix0Modifier("id"))
                                Else
                                    lngIdModifier = -1
                                End If
                            End While
                        End If
                        sqlConncnConEvviTix5.Close()
                    Catch exp As Exception
                        sqlConncnConEvviTix5.Close()
                        MsgBox("Error 1459302, " & Err.Description & ". Please contact your system manager. " & lngMessageLastCommand)
                    End Try

                End If
                lngMessageLastCommand = 450


            Else

                ' The ORDER BY is on the filtered column itself, so it gives no order among
                ' several matches. The row read last sets lngIdModifier.
                sqlString = "select * from dtRtModL75106 where mdid = ? order by mdid"
                Dim oledbCmd As OleDbCommand

                Try
                    OledbConnEvviTix5 = New OleDbConnection(gStrConnectionStringDB1)
                Catch exp As Exception
                    MsgBox("Error 1458305, " & Err.Description & ". Please contact your system manager. " & lngMessageLastCommand)
                End Try

                lngModGroup = 0
                oledbCmd = New OleDbCommand(sqlString, OledbConnEvviTix5)
                oledbCmd.CommandType = CommandType.Text
                ' Positional binding: this single value fills the only ? in the query.
                oledbCmd.Parameters.AddWithValue("@mdid", "C" & strPoGrp.Trim)

                Try
                    OledbConnEvviTix5.Open()
                    dtrEvviTix0ModifierO = oledbCmd.ExecuteReader()
                    lngMessageLastCommand = 4
                    If dtrEvviTix0ModifierO.HasRows Then
                        lngMessageLastCommand = 34
                        Do While dtrEvviTix0ModifierO.Read

                            lngMessageLastCommand = 35
                            If Not String.IsNullOrEmpty(dtrEvviTix0ModifierO("id").ToString()) Then
                                lngIdModifier = dtrEvviTix0ModifierO("id")
                            Else
                                ' An empty id marks the row with -1, matching the cache and ODBC
                                ' paths.
                                lngIdModifier = -1
                            End If

                        Loop

                    End If
                    lngMessageLastCommand = 36
                    OledbConnEvviTix5.Close()
                    dtrEvviTix0ModifierO.Close()
                Catch exp As Exception
                    OledbConnEvviTix5.Close()
                    MsgBox("Error 1458306, " & Err.Description & ". Please contact your system manager. " & lngMessageLastCommand)
                End Try
                lngMessageLastCommand = 37

            End If

        Catch exp As Exception
            MsgBox("Error 1458307, " & Err.Description & ". Please contact your system manager. " & lngMessageLastCommand)
        End Try

        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        ' if there is data then display it on the screen
        Try
            '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            lngMessageLastCommand = 38

            ' Phase three registers and displays exactly one combo modifier. lngRowCount becomes 1
            ' and is compared with lngModGroup only after the XML element is built.
            lngRowCount = 0
            ' The shared flag is set True on every call, even when phases one and two found
            ' nothing.
            vboolModifiersItemDisplayed = True

            lngRowCount = lngRowCount + 1
            lngMessageLastCommand = 39
            ' The group code serves as both group id and modifier id. The GroupId array entries
            ' and the C-prefixed mdid sent to the database and the XML all come from cbogrp.
            strModGrp = strPoGrp.Trim
            lngMessageLastCommand = 40
            strModId = strPoGrp.Trim

            lngMessageLastCommand = 41
            If dblMin = 0 Then

                dblMin = 1

            End If
            lngMessageLastCommand = 42
            ' The combo description becomes the button text and the XML moddsc. An empty
            ' description suppresses both further down.
            strModListTextCode = strModDsc

            ' Min group: each parallel Min array gets one new slot with the same growth pattern.
            ' Entries written by this call therefore land at the index each array's own upper
            ' bound gives.
            If dmoAddRequirement = True Then

                lngMessageLastCommand = 44
                ' The current minimum is kept in a form field and read again when the XML min
                ' element is built.
                vlngModifiersMinumum = dblMin

                lngMessageLastCommand = 45
                vboolDisplayModifierEmptyLabel = False
                ' Every array below is grown the same way. UBound gives the upper bound and
                ' lngModVisible becomes that plus one. ReDim Preserve then makes lngModVisible the
                ' new upper bound and the value goes to index lngModVisible - 1. Example: upper
                ' bound 3 gives lngModVisible 4, so the array holds indexes 0 to 4 and index 3 is
                ' written. The top slot stays at its default for the next call.
                Try
                    ' Get position of empty label to repeat
                    lngModVisible = UBound(vlngModifiersMinumumItem)
                Catch exc As Exception
                    vboolDisplayModifierEmptyLabel = True
                    ' Error 9 (subscript out of range) restarts at lngModVisible 1, so index 0 is
                    ' written. Any other error advances the value left by the previous block
                    ' instead.
                    If Err.Number = 9 Then
                        lngModVisible = 1
                    Else
                        lngModVisible = lngModVisible + 1
                    End If
                End Try
                ' The flag is False only when UBound succeeded, so the plus one is applied only to
                ' a real upper bound.
                If vboolDisplayModifierEmptyLabel = False Then
                    lngModVisible = lngModVisible + 1
                End If
                lngMessageLastCommand = 46
                ReDim Preserve vlngModifiersMinumumItem(lngModVisible)
                vlngModifiersMinumumItem(lngModVisible - 1) = dblMin

                lngMessageLastCommand = 47
                vboolDisplayModifierEmptyLabel = False
                Try
                    ' Get position of empty label to repeat
                    lngModVisible = UBound(vlngModifiersRequiredItemIdMin)
                Catch exc As Exception
                    vboolDisplayModifierEmptyLabel = True
                    If Err.Number = 9 Then
                        lngModVisible = 1
                    Else
                        lngModVisible = lngModVisible + 1
                    End If
                End Try
                If vboolDisplayModifierEmptyLabel = False Then
                    lngModVisible = lngModVisible + 1
                End If
                lngMessageLastCommand = 48
                ' Stores the trimmed group code, not an item id, in the ItemId slot.
                ReDim Preserve vlngModifiersRequiredItemIdMin(lngModVisible)
                ' use this to modify the item id, at the moment copy space over... 
                vlngModifiersRequiredItemIdMin(lngModVisible - 1) = strPoGrp.Trim


                lngMessageLastCommand = 49
                vboolDisplayModifierEmptyLabel = False
                Try
                    ' Get position of empty label to repeat
                    lngModVisible = UBound(vstrModifiersRequiredRndDocMin)
                Catch exc As Exception
                    vboolDisplayModifierEmptyLabel = True
                    If Err.Number = 9 Then
                        lngModVisible = 1
                    Else
                        lngModVisible = lngModVisible + 1
                    End If
                End Try

                If vboolDisplayModifierEmptyLabel = False Then
                    lngModVisible = lngModVisible + 1
                End If
                lngMessageLastCommand = 50
                ReDim Preserve vstrModifiersRequiredRndDocMin(lngModVisible)
                ' Stores the trimmed dmoRndDoc so each slot can be matched back to its document.
                vstrModifiersRequiredRndDocMin(lngModVisible - 1) = dmoRndDoc.Trim

                lngMessageLastCommand = 52
                vboolDisplayModifierEmptyLabel = False
                Try
                    ' Get position of empty label to repeat
                    lngModVisible = UBound(vlngModifiersRequiredModNameMin)
                Catch exc As Exception
                    vboolDisplayModifierEmptyLabel = True
                    If Err.Number = 9 Then
                        lngModVisible = 1
                    Else
                        lngModVisible = lngModVisible + 1
                    End If
                End Try
                If vboolDisplayModifierEmptyLabel = False Then
                    lngModVisible = lngModVisible + 1
                End If
                lngMessageLastCommand = 53
                ReDim Preserve vlngModifiersRequiredModNameMin(lngModVisible)
                ' Stores the combo description as read, untrimmed on the database paths.
                vlngModifiersRequiredModNameMin(lngModVisible - 1) = strModListTextCode

                vboolDisplayModifierEmptyLabel = False
                Try
                    ' Get position of empty label to repeat
                    lngModVisible = UBound(vlngModifiersRequiredGroupIdMin)
                Catch exc As Exception
                    vboolDisplayModifierEmptyLabel = True
                    If Err.Number = 9 Then
                        lngModVisible = 1
                    Else
                        lngModVisible = lngModVisible + 1
                    End If
                End Try
                If vboolDisplayModifierEmptyLabel = False Then
                    lngModVisible = lngModVisible + 1
                End If
                lngMessageLastCommand = 55
                ReDim Preserve vlngModifiersRequiredGroupIdMin(lngModVisible)
                ' strModGrp is already trimmed. The extra Trim changes nothing.
                vlngModifiersRequiredGroupIdMin(lngModVisible - 1) = strModGrp.Trim


                vboolDisplayModifierEmptyLabel = False
                Try
                    ' Get position of empty label to repeat
                    lngModVisible = UBound(vlngModifiersRowCountItemSelMin)
                Catch exc As Exception
                    vboolDisplayModifierEmptyLabel = True
                    If Err.Number = 9 Then
                        lngModVisible = 1
                    Else
                        lngModVisible = lngModVisible + 1
                    End If
                End Try
                If vboolDisplayModifierEmptyLabel = False Then
                    lngModVisible = lngModVisible + 1
                End If
                lngMessageLastCommand = 58
                ReDim Preserve vlngModifiersRowCountItemSelMin(lngModVisible)
                ' The record number from the caller ties this slot to a row of the caller's
                ' selection.
                vlngModifiersRowCountItemSelMin(lngModVisible - 1) = dmoRecNo

                vboolDisplayModifierEmptyLabel = False
                Try
                    ' Get position of empty label to repeat
                    lngModVisible = UBound(vboolModifierRequiredAddedMin)
                Catch exc As Exception
                    vboolDisplayModifierEmptyLabel = True
                    If Err.Number = 9 Then
                        lngModVisible = 1
                    Else
                        lngModVisible = lngModVisible + 1
                    End If
                End Try
                If vboolDisplayModifierEmptyLabel = False Then
                    lngModVisible = lngModVisible + 1
                End If
                lngMessageLastCommand = 59
                ' vlngModifierRequiredCompletedMin has no UBound step of its own. It is resized
                ' with the index computed for vboolModifierRequiredAddedMin, so both arrays grow
                ' to the same length together.
                ReDim Preserve vboolModifierRequiredAddedMin(lngModVisible)
                vboolModifierRequiredAddedMin(lngModVisible - 1) = False
                ReDim Preserve vlngModifierRequiredCompletedMin(lngModVisible)
                vlngModifierRequiredCompletedMin(lngModVisible - 1) = 0

                lngMessageLastCommand = 61
                vboolDisplayModifierEmptyLabel = False
                Try
                    ' Get position of empty label to repeat
                    lngModVisible = UBound(vboolModifierRequiredDisplayedMin)
                Catch exc As Exception
                    vboolDisplayModifierEmptyLabel = True
                    If Err.Number = 9 Then
                        lngModVisible = 1
                    Else
                        lngModVisible = lngModVisible + 1
                    End If
                End Try
                If vboolDisplayModifierEmptyLabel = False Then
                    lngModVisible = lngModVisible + 1
                End If
                lngMessageLastCommand = 63
                ReDim Preserve vboolModifierRequiredDisplayedMin(lngModVisible)
                ' A new slot starts as not displayed.
                vboolModifierRequiredDisplayedMin(lngModVisible - 1) = False

                vboolDisplayModifierEmptyLabel = False
                Try
                    ' Get position of empty label to repeat
                    lngModVisible = UBound(vboolModifierRequiredDeletedMin)
                Catch exc As Exception
                    vboolDisplayModifierEmptyLabel = True
                    If Err.Number = 9 Then
                        lngModVisible = 1
                    Else
                        lngModVisible = lngModVisible + 1
                    End If
                End Try
                If vboolDisplayModifierEmptyLabel = False Then
                    lngModVisible = lngModVisible + 1
                End If
                lngMessageLastCommand = 65
                ReDim Preserve vboolModifierRequiredDeletedMin(lngModVisible)
                ' A new slot starts as not deleted.
                vboolModifierRequiredDeletedMin(lngModVisible - 1) = False

                vboolDisplayModifierEmptyLabel = False
                Try
                    ' Get position of empty label to repeat
                    lngModVisible = UBound(vlngComboModTypeRequiredItemIdMin)
                Catch exc As Exception
                    vboolDisplayModifierEmptyLabel = True
                    If Err.Number = 9 Then
                        lngModVisible = 1
                    Else
                        lngModVisible = lngModVisible + 1
                    End If
                End Try
                If vboolDisplayModifierEmptyLabel = False Then
                    lngModVisible = lngModVisible + 1
                End If
                lngMessageLastCommand = 70
                ReDim Preserve vlngComboModTypeRequiredItemIdMin(lngModVisible)
                ' Each slot created by this method stores the constant 1 in its combo type array.
                vlngComboModTypeRequiredItemIdMin(lngModVisible - 1) = 1

                lngMessageLastCommand = 73

            End If


            lngMessageLastCommand = 75

            ' Max group, built only when a requirement is added, with the same growth pattern as
            ' the Min arrays.
            If dmoAddRequirement = True Then
                ' The maximum equals dblMin, which is 1 by this point, so min and max are both 1.
                vlngModifiersMaximum = dblMin

                lngMessageLastCommand = 77
                vboolDisplayModifierEmptyLabel = False
                Try
                    ' Get position of empty label to repeat
                    lngModVisible = UBound(vlngModifiersMaximumItem)
                Catch exc As Exception
                    vboolDisplayModifierEmptyLabel = True
                    If Err.Number = 9 Then
                        lngModVisible = 1
                    Else
                        lngModVisible = lngModVisible + 1
                    End If
                End Try
                If vboolDisplayModifierEmptyLabel = False Then
                    lngModVisible = lngModVisible + 1
                End If
                lngMessageLastCommand = 79
                ReDim Preserve vlngModifiersMaximumItem(lngModVisible)
                vlngModifiersMaximumItem(lngModVisible - 1) = dblMin
                ' vlngModifiersMaximumItemAdded and vlngModifiersMaximumItemCompleted reuse the
                ' index computed for vlngModifiersMaximumItem. The three arrays therefore always
                ' have the same length.
                ReDim Preserve vlngModifiersMaximumItemAdded(lngModVisible)
                vlngModifiersMaximumItemAdded(lngModVisible - 1) = 0
                ReDim Preserve vlngModifiersMaximumItemCompleted(lngModVisible)
                vlngModifiersMaximumItemCompleted(lngModVisible - 1) = False

                lngMessageLastCommand = 81
                ' get the modifier number by reading record itemid
                vboolDisplayModifierEmptyLabel = False
                Try
                    ' Get position of empty label to repeat
                    lngModVisible = UBound(vlngModifiersRequiredItemIdMax)
                Catch exc As Exception
                    vboolDisplayModifierEmptyLabel = True
                    If Err.Number = 9 Then
                        lngModVisible = 1
                    Else
                        lngModVisible = lngModVisible + 1
                    End If
                End Try

                If vboolDisplayModifierEmptyLabel = False Then
                    lngModVisible = lngModVisible + 1
                End If
                lngMessageLastCommand = 91
                ' As in the Min group, the trimmed group code goes into the ItemId slot.
                ReDim Preserve vlngModifiersRequiredItemIdMax(lngModVisible)
                ' use this to modify the item id, at the moment copy space over... 
                vlngModifiersRequiredItemIdMax(lngModVisible - 1) = strPoGrp.Trim

                vboolDisplayModifierEmptyLabel = False
                Try
                    ' Get position of empty label to repeat
                    lngModVisible = UBound(vstrModifiersRequiredRndDocMax)
                Catch exc As Exception
                    vboolDisplayModifierEmptyLabel = True
                    If Err.Number = 9 Then
                        lngModVisible = 1
                    Else
                        lngModVisible = lngModVisible + 1
                    End If
                End Try
                If vboolDisplayModifierEmptyLabel = False Then
                    lngModVisible = lngModVisible + 1
                End If
                lngMessageLastCommand = 92
                ' The document reference is stored again for the Max group.
                ReDim Preserve vstrModifiersRequiredRndDocMax(lngModVisible)
                ' use this to modify the item id, at the moment copy space over... 
                vstrModifiersRequiredRndDocMax(lngModVisible - 1) = dmoRndDoc.Trim

                vboolDisplayModifierEmptyLabel = False
                Try
                    ' Get position of empty label to repeat
                    lngModVisible = UBound(vlngModifiersRequiredModNameMax)
                Catch exc As Exception
                    vboolDisplayModifierEmptyLabel = True
                    If Err.Number = 9 Then
                        lngModVisible = 1
                    Else
                        lngModVisible = lngModVisible + 1
                    End If
                End Try
                If vboolDisplayModifierEmptyLabel = False Then
                    lngModVisible = lngModVisible + 1
                End If
                lngMessageLastCommand = 94
                ReDim Preserve vlngModifiersRequiredModNameMax(lngModVisible)
                ' The same description is stored in the Max group's name array.
                vlngModifiersRequiredModNameMax(lngModVisible - 1) = strModListTextCode

                vboolDisplayModifierEmptyLabel = False
                Try
                    ' Get position of empty label to repeat
                    lngModVisible = UBound(vlngModifiersRequiredGroupIdMax)
                Catch exc As Exception
                    vboolDisplayModifierEmptyLabel = True
                    If Err.Number = 9 Then
                        lngModVisible = 1
                    Else
                        lngModVisible = lngModVisible + 1
                    End If
                End Try
                If vboolDisplayModifierEmptyLabel = False Then
                    lngModVisible = lngModVisible + 1
                End If
                lngMessageLastCommand = 95
                ReDim Preserve vlngModifiersRequiredGroupIdMax(lngModVisible)
                vlngModifiersRequiredGroupIdMax(lngModVisible - 1) = strModGrp.Trim

                vboolDisplayModifierEmptyLabel = False
                Try
                    ' Get position of empty label to repeat
                    lngModVisible = UBound(vboolModifierRequiredDisplayedMax)
                Catch exc As Exception
                    vboolDisplayModifierEmptyLabel = True
                    If Err.Number = 9 Then
                        lngModVisible = 1
                    Else
                        lngModVisible = lngModVisible + 1
                    End If
                End Try
                If vboolDisplayModifierEmptyLabel = False Then
                    lngModVisible = lngModVisible + 1
                End If
                lngMessageLastCommand = 96
                ReDim Preserve vboolModifierRequiredDisplayedMax(lngModVisible)
                ' A new Max slot starts as not displayed.
                vboolModifierRequiredDisplayedMax(lngModVisible - 1) = False

                vboolDisplayModifierEmptyLabel = False
                Try
                    ' Get position of empty label to repeat
                    lngModVisible = UBound(vboolModifierRequiredDeletedMax)
                Catch exc As Exception
                    vboolDisplayModifierEmptyLabel = True
                    If Err.Number = 9 Then
                        lngModVisible = 1
                    Else
                        lngModVisible = lngModVisible + 1
                    End If
                End Try
                If vboolDisplayModifierEmptyLabel = False Then
                    lngModVisible = lngModVisible + 1
                End If
                lngMessageLastCommand = 97
                ReDim Preserve vboolModifierRequiredDeletedMax(lngModVisible)
                ' A new Max slot starts as not deleted.
                vboolModifierRequiredDeletedMax(lngModVisible - 1) = False

                vboolDisplayModifierEmptyLabel = False
                Try
                    ' Get position of empty label to repeat
                    lngModVisible = UBound(vlngModifiersRowCountItemSelMax)
                Catch exc As Exception
                    vboolDisplayModifierEmptyLabel = True
                    If Err.Number = 9 Then
                        lngModVisible = 1
                    Else
                        lngModVisible = lngModVisible + 1
                    End If
                End Try
                If vboolDisplayModifierEmptyLabel = False Then
                    lngModVisible = lngModVisible + 1
                End If
                lngMessageLastCommand = 98
                ReDim Preserve vlngModifiersRowCountItemSelMax(lngModVisible)
                ' The same record number as in the Min group links the two groups' entries.
                vlngModifiersRowCountItemSelMax(lngModVisible - 1) = dmoRecNo

                vboolDisplayModifierEmptyLabel = False
                Try
                    lngModVisible = UBound(vlngComboModTypeRequiredItemIdMax)
                Catch exc As Exception
                    vboolDisplayModifierEmptyLabel = True
                    If Err.Number = 9 Then
                        lngModVisible = 1
                    Else
                        lngModVisible = lngModVisible + 1
                    End If
                End Try
                If vboolDisplayModifierEmptyLabel = False Then
                    lngModVisible = lngModVisible + 1
                End If
                ReDim Preserve vlngComboModTypeRequiredItemIdMax(lngModVisible)
                ' The combo type marker is 1 here as in the Min group.
                vlngComboModTypeRequiredItemIdMax(lngModVisible - 1) = 1

            End If

            lngMessageLastCommand = 99
            '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            '   combo modifier free items
            '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            If dmoAddRequirement = True Then
                ' Free group: the free count also equals dblMin, which is 1.
                vlngModifiersFree = dblMin

                vboolDisplayModifierEmptyLabel = False
                Try
                    ' Get position of empty label to repeat
                    lngModVisible = UBound(vlngModifiersFreeItem)
                Catch exc As Exception
                    vboolDisplayModifierEmptyLabel = True
                    If Err.Number = 9 Then
                        lngModVisible = 1
                    Else
                        lngModVisible = lngModVisible + 1
                    End If
                End Try
                If vboolDisplayModifierEmptyLabel = False Then
                    lngModVisible = lngModVisible + 1
                End If
                lngMessageLastCommand = 100
                ReDim Preserve vlngModifiersFreeItem(lngModVisible)
                vlngModifiersFreeItem(lngModVisible - 1) = dblMin

                ' vlngModifiersFreeItemAdded reuses the index computed for vlngModifiersFreeItem,
                ' so both arrays have the same length and this counter starts at 0.
                ReDim Preserve vlngModifiersFreeItemAdded(lngModVisible)
                vlngModifiersFreeItemAdded(lngModVisible - 1) = 0

                vboolDisplayModifierEmptyLabel = False
                Try
                    ' Get position of empty label to repeat
                    lngModVisible = UBound(vlngModifiersRequiredItemIdFree)
                Catch exc As Exception
                    vboolDisplayModifierEmptyLabel = True
                    If Err.Number = 9 Then
                        lngModVisible = 1
                    Else
                        lngModVisible = lngModVisible + 1
                    End If
                End Try

                If vboolDisplayModifierEmptyLabel = False Then
                    lngModVisible = lngModVisible + 1
                End If
                lngMessageLastCommand = 101
                ReDim Preserve vlngModifiersRequiredItemIdFree(lngModVisible)
                ' use this to modify the item id, at the moment copy space over... 
                vlngModifiersRequiredItemIdFree(lngModVisible - 1) = strPoGrp.Trim

                vboolDisplayModifierEmptyLabel = False
                Try
                    ' Get position of empty label to repeat
                    lngModVisible = UBound(vstrModifiersRequiredRndDocFree)
                Catch exc As Exception
                    vboolDisplayModifierEmptyLabel = True
                    If Err.Number = 9 Then
                        lngModVisible = 1
                    Else
                        lngModVisible = lngModVisible + 1
                    End If
                End Try
                If vboolDisplayModifierEmptyLabel = False Then
                    lngModVisible = lngModVisible + 1
                End If
                lngMessageLastCommand = 102
                ReDim Preserve vstrModifiersRequiredRndDocFree(lngModVisible)
                ' The trimmed document reference is stored for the Free group.
                vstrModifiersRequiredRndDocFree(lngModVisible - 1) = dmoRndDoc.Trim

                vboolDisplayModifierEmptyLabel = False
                Try
                    ' Get position of empty label to repeat
                    lngModVisible = UBound(vlngModifiersRequiredModNameFree)
                Catch exc As Exception
                    vboolDisplayModifierEmptyLabel = True
                    If Err.Number = 9 Then
                        lngModVisible = 1
                    Else
                        lngModVisible = lngModVisible + 1
                    End If
                End Try
                If vboolDisplayModifierEmptyLabel = False Then
                    lngModVisible = lngModVisible + 1
                End If
                lngMessageLastCommand = 103
                ReDim Preserve vlngModifiersRequiredModNameFree(lngModVisible)
                ' The untrimmed description is stored for the Free group.
                vlngModifiersRequiredModNameFree(lngModVisible - 1) = strModListTextCode

                vboolDisplayModifierEmptyLabel = False
                Try
                    ' Get position of empty label to repeat
                    lngModVisible = UBound(vlngModifiersRequiredGroupIdFree)
                Catch exc As Exception
                    vboolDisplayModifierEmptyLabel = True
                    If Err.Number = 9 Then
                        lngModVisible = 1
                    Else
                        lngModVisible = lngModVisible + 1
                    End If
                End Try

                If vboolDisplayModifierEmptyLabel = False Then
                    lngModVisible = lngModVisible + 1
                End If
                lngMessageLastCommand = 105
                ReDim Preserve vlngModifiersRequiredGroupIdFree(lngModVisible)
                ' The trimmed group code is stored as the group id of the Free slot.
                vlngModifiersRequiredGroupIdFree(lngModVisible - 1) = strModGrp.Trim

                vboolDisplayModifierEmptyLabel = False
                Try
                    ' Get position of empty label to repeat
                    lngModVisible = UBound(vlngModifiersRowCountItemSelFree)
                Catch exc As Exception
                    vboolDisplayModifierEmptyLabel = True
                    If Err.Number = 9 Then
                        lngModVisible = 1
                    Else
                        lngModVisible = lngModVisible + 1
                    End If
                End Try

                If vboolDisplayModifierEmptyLabel = False Then
                    lngModVisible = lngModVisible + 1
                End If
                lngMessageLastCommand = 107
                ReDim Preserve vlngModifiersRowCountItemSelFree(lngModVisible)
                ' The record number is copied into the Free group as in the other two groups.
                vlngModifiersRowCountItemSelFree(lngModVisible - 1) = dmoRecNo

                vboolDisplayModifierEmptyLabel = False
                Try
                    lngModVisible = UBound(vlngComboModTypeRequiredItemIdFree)
                Catch exc As Exception
                    vboolDisplayModifierEmptyLabel = True
                    If Err.Number = 9 Then
                        lngModVisible = 1
                    Else
                        lngModVisible = lngModVisible + 1
                    End If
                End Try
                If vboolDisplayModifierEmptyLabel = False Then
                    lngModVisible = lngModVisible + 1
                End If
                lngMessageLastCommand = 109
                ReDim Preserve vlngComboModTypeRequiredItemIdFree(lngModVisible)
                ' The Free group's combo type marker is 1, like in the other two groups.
                vlngComboModTypeRequiredItemIdFree(lngModVisible - 1) = 1
            End If

            ' The steps from here run whether or not dmoAddRequirement was True.
            lngMessageLastCommand = 111

            ' Has a name
            If Not strModListTextCode = "" Then
                ' The button, the database update and the XML element are made only when the
                ' definition supplied a description. With an empty description the file still gets
                ' the empty root and the side call still runs.
                lngMessageLastCommand = 114
                ' Each call appends a new button to ctToolBarModifiers rather than reusing an
                ' existing one.
                Dim Tsb As New ToolStripButton
                Tsb.Text = strModListTextCode.Trim
                Tsb.TextAlign = ContentAlignment.BottomLeft
                ' The tag carries intIdMnu, which is 0 on this path.
                Tsb.Tag = intIdMnu
                ' The click handler is attached after the button is added, once per new button.
                ctToolBarModifiers.Items.Add(Tsb)
                '--.. Add the pointer to the procedure
                AddHandler Tsb.Click, AddressOf ToolStripButtonBarModifiers_Click

                lngMessageLastCommand = 116
                ' The menu index is written back to the modifier list row identified by id and
                ' C-prefixed mdid.
                If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                    ' if working database = sql server
                    lngMessageLastCommand = 117
                    'Call the stored procedure
                    If pTypeMultiCpny = 1 Then
                        ' The Cpny variant takes a fourth positional parameter for the company.
                        strSpName1 = "{call SpUpdatedMenuId75106bCpny (?,?,?,?)}"
                    Else
                        strSpName1 = "{call SpUpdatedMenuId75106b (?,?,?)}"
                    End If
                    'Call the stored procedure
                    sqlCmd1 = New OdbcCommand(strSpName1, sqlConncnConEvviTix6)
                    ' This update uses sqlConncnConEvviTix6, a different shared connection from
                    ' the one the lookups use.
                    sqlCmd1.CommandType = CommandType.StoredProcedure
                    lngMessageLastCommand = 118
                    Try
                        ' ODBC binds by position, so the order pid, pmdId, pIdmnu, CpnyID must
                        ' match the procedure's parameter list.
                        lngMessageLastCommand = 119
                        'Fill Parameters
                        sqlCmd1.Parameters.Add("@pid", OdbcType.Int).Value = lngIdModifier
                        ' mdId is rebuilt from strModId, which equals strPoGrp, so it matches the
                        ' key used in phase two.
                        sqlCmd1.Parameters.Add("@pmdId", OdbcType.NVarChar, 20).Value = "C" & strModId.Trim
                        sqlCmd1.Parameters.Add("@pIdmnu", OdbcType.Int).Value = intIdMnu
                        If pTypeMultiCpny = 1 Then
                            sqlCmd1.Parameters.Add("@CpnyID", OdbcType.Int).Value = pCpnyID
                        End If
                        lngMessageLastCommand = 120
                    Catch objException As Exception
                        'Failure
                        sqlCmd1.Dispose()
                        ' A failure while adding parameters returns silently. It also skips the
                        ' XML save and the side call, leaving no modifier.xml.
                        Exit Sub
                    End Try
                    lngMessageLastCommand = 122
                    'Execute the query
                    Try
                        ' The connection is opened only for the update and closed on both success
                        ' and failure.
                        sqlConncnConEvviTix6.Open()
                        sqlCmd1.ExecuteNonQuery()
                        sqlConncnConEvviTix6.Close()
                    Catch objException As Exception
                        sqlConncnConEvviTix6.Close()
                        MsgBox("Error 1458607, " & Err.Description & ". Please contact your system manager. " & lngMessageLastCommand)
                        ' When the update fails, the message is shown and the method returns
                        ' before the XML is saved.
                        Exit Sub
                    End Try
                    lngMessageLastCommand = 123
                Else
                    lngMessageLastCommand = 129
                    ' OLE DB binds ? by position. Parameters must be added in SET-then-WHERE
                    ' order: IdMnu, id, mdId. The names given to Add are not used for matching.
                    sqlString = "Update dtRtModL75106 set IdMnu = ? where id = ? and mdId = ?"
                    lngMessageLastCommand = 130
                    Try
                        OledbConnEvviTix5 = New OleDbConnection(gStrConnectionStringDB1)
                    Catch exp As Exception
                        MsgBox("Error 1458807, " & Err.Description & ". Please contact your system manager. " & lngMessageLastCommand)
                        ' If the connection cannot be built, the method returns without writing
                        ' the XML.
                        Exit Sub
                    End Try

                    Dim oledbCmd As OleDbCommand
                    oledbCmd = New OleDbCommand(sqlString, OledbConnEvviTix5)
                    oledbCmd.CommandType = CommandType.Text
                    ' Order here follows the ? order in the UPDATE, not the column order of the
                    ' table.
                    oledbCmd.Parameters.Add("@IdMnu", OleDbType.Integer).Value = intIdMnu
                    oledbCmd.Parameters.Add("@id", OleDbType.Integer).Value = lngIdModifier
                    oledbCmd.Parameters.AddWithValue("@mdId", "C" & strModId.Trim)
                    lngMessageLastCommand = 131
                    Try
                        OledbConnEvviTix5.Open()
                        oledbCmd.ExecuteNonQuery()
                        OledbConnEvviTix5.Close()

                    Catch exp As Exception
                        OledbConnEvviTix5.Close()
                        ' Unlike the SQL Server branch, a failed update is reported and the method
                        ' continues to the XML and the side call.
                        MsgBox("Error 1458607, " & Err.Description & ". Please contact your system manager. " & lngMessageLastCommand)
                    End Try

                End If

                lngMessageLastCommand = 132
                ' The element name embeds intIdMnu, so this call produces <Modifier0>. The id
                ' written is 0 or -1 when phase two found no usable row.
                xmlString_CallManagedKitchen = xmlString_CallManagedKitchen & "<Modifier" & intIdMnu.ToString.Trim & ">"
                xmlString_CallManagedKitchen = xmlString_CallManagedKitchen & "<id>" & lngIdModifier.ToString.Trim & "</id>"
                xmlString_CallManagedKitchen = xmlString_CallManagedKitchen & "<grp>" & intIdMnu.ToString.Trim & "</grp>"
                ' SecurityElement.Escape turns &, <, >, quotes and apostrophes into entities. A
                ' value like Fish & Chips then does not make LoadXml fail. The C prefix is written
                ' outside the escape.
                xmlString_CallManagedKitchen = xmlString_CallManagedKitchen & "<mdid>C" & System.Security.SecurityElement.Escape(strModId.Trim) & "</mdid>"
                xmlString_CallManagedKitchen = xmlString_CallManagedKitchen & "<idmnu>" & intIdMnu.ToString.Trim & "</idmnu>"
                xmlString_CallManagedKitchen = xmlString_CallManagedKitchen & "<moddsc>" & System.Security.SecurityElement.Escape(strModListTextCode.Trim) & "</moddsc>"
                ' These three values are read from form fields. They are set above only when
                ' dmoAddRequirement is True, otherwise the values left by an earlier call are
                ' written.
                xmlString_CallManagedKitchen = xmlString_CallManagedKitchen & "<max>" & vlngModifiersMaximum.ToString.Trim & "</max>"
                xmlString_CallManagedKitchen = xmlString_CallManagedKitchen & "<min>" & vlngModifiersMinumum.ToString.Trim & "</min>"
                xmlString_CallManagedKitchen = xmlString_CallManagedKitchen & "<free>" & vlngModifiersFree.ToString.Trim & "</free>"
                xmlString_CallManagedKitchen = xmlString_CallManagedKitchen & "</Modifier" & intIdMnu.ToString.Trim & ">"
                ' The increment only affects later use of intIdMnu within this call.
                intIdMnu = intIdMnu + 1

                ' lngModGroup is only ever set to 0 in this method and lngRowCount is 1 here, so
                ' this second increment is not taken on the paths shown.
                If lngRowCount < lngModGroup Then
                    intIdMnu = intIdMnu + 1
                End If

                lngMessageLastCommand = 133

            End If

            lngMessageLastCommand = 135

            ' Closing the root completes the document whether or not a Modifier element was added.
            xmlString_CallManagedKitchen = xmlString_CallManagedKitchen & "</Submodifiers>"

            ' LoadXml parses the built string. A malformed result throws into the Catch below,
            ' which skips both the save and the side call, so no file remains.
            xmlDoc.LoadXml(xmlString_CallManagedKitchen)
            ' The file is written to the current directory, the same path deleted at the start.
            ' Only after a successful save does the method call DisplayMenuModComboItemsMicsSide
            ' with the trimmed cboseq and the caller's flags.
            xmlDoc.Save(System.IO.Directory.GetCurrentDirectory() & "\modifier.xml")

            ' Add the modifier in the menu selection
            Call DisplayMenuModComboItemsMicsSide(strPoSeq.Trim, dmoAddRequirement, dmoRecNo, dmoRndDoc, pTypeMultiCpny, pCpnyID)

        Catch exp As Exception
            ' Final Catch for phase three. It covers the arrays, the toolbar button, the XML and
            ' the side call, and shows the last breadcrumb reached.
            MsgBox("Error 1458307, " & Err.Description & ". Please contact your system manager. " & lngMessageLastCommand)
        End Try
        lngMessageLastCommand = 136

    End Sub

End Class
