' Builds the toolbar of allowed sub-modifier buttons for one required modifier id and writes a
' matching modallow.xml file in the current directory. It first collects the MdId values allowed
' for dmoMdId for which CheckIfReqModifierHasItems returns 1. On SQL Server it reads them from a
' cached DataTable, falling back to a stored procedure; on Access it uses an OleDb query. From
' these ids it builds a where clause of positional MdId placeholders. It then reads the
' sub-modifier rows for those ids and adds one ToolStripButton per named row, appending the MdId
' to vstrModifierAllowedList and an XML entry whose group number matches the button's Tag; on the
' database paths that number is also passed to SpUpdatedMenuId75106b or written to IdMnu by an
' UPDATE. The old XML file is deleted before any lookup, so a return after that point without
' reaching the save leaves no file behind.
Imports System.Data.SqlClient
Imports System.Data
Imports System.Data.Odbc
Imports System.Math
Imports System.IO
Imports System.Xml
Imports System.Xml.XPath
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports Microsoft.VisualBasic

Partial Public Class frmLanneRo
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' dmoMdId is the required modifier id whose allowed sub-modifiers are shown; it must convert
  ''' with CInt, because every lookup filters MdreqAllwd by that integer. When pTypeMultiCpny is 1,
  ''' the SQL Server lookups also filter by pCpnyID.
  ''' </summary>
  Public Sub DisplayMenuModifierAllowedItemMics(ByVal dmoMdId As String, ByVal dmoAddRequirement As Boolean, ByVal dmoRecNo As Long, ByVal dmoRndDoc As String, ByVal pTypeMultiCpny As Integer, _
                                             ByVal pCpnyID As Integer)


    Dim strDisplayIdmenuModifierListDoc As String
    Dim strDisplayIdmenuModifierListDocQuery As String
    Dim strDisplayIdmenuModifierListDocQuery2 As String
    Dim resVcrResources As System.Resources.ResourceManager
    Dim arrayModIds() As String
    Dim intArrayModId As Integer
    Dim strItmNm As String
    Dim mdIdWithItemsExists As Boolean
    Dim intLine As Integer

    Dim objReader As OleDbDataReader

    Dim objReader2 As OdbcDataReader

    Dim cmd As OdbcCommand

    Dim strSQL As String

    Dim counter As Integer
    Dim counter3 As Integer

    Dim strmenuCateg As String

    Dim strMdId As String
    Dim strMdId2 As String


    Dim vlngMnuId As Long

    Dim sqlStrMenuMdIsel As String

    Dim counter2 As Integer
    Dim counterGrupo As Integer

    Dim strSQLSelect As String

    Dim myXmlDoc As System.Xml.XmlDocument

    Dim rowiModDef As Integer

    Dim mdIdExistsInListOfModifiers As Boolean

    Dim sqlStrMnuwith100s As String
    Dim vlngindex As Long

    Dim pathXmlAllowedModifiers As String
    Const XmFileName As String = "modallow.xml"

    Dim lstAccessMdIds As New List(Of String)


    ' A blank or whitespace id returns at once, before the XML file is deleted and before the
    ' toolbar is touched.
    If dmoMdId.Trim = "" Then

      Exit Sub
    End If
    strDisplayIdmenuModifierListDoc = ""
    strDisplayIdmenuModifierListDocQuery2 = ""
    strDisplayIdmenuModifierListDocQuery = ""
    intArrayModId = 0
    strItmNm = ""
    mdIdWithItemsExists = False
    intLine = 0
    strMdId = ""
    counter2 = 0
    vlngindex = 0
    counterGrupo = 0
    strMdId2 = ""
    strSQLSelect = ""
    strSQL = ""
    resVcrResources = My.Resources.ResourceManager
    sqlStrMenuMdIsel = ""
    vlngMnuId = 0
    strmenuCateg = ""
    myXmlDoc = New XmlDocument
    pathXmlAllowedModifiers = ""

    ' The previous output file is removed first. Any later early return, such as when no
    ' qualifying ids are found, therefore leaves no modallow.xml rather than a stale one.
    If File.Exists(Directory.GetCurrentDirectory() + ("\" & XmFileName)) Then

      File.Delete(Directory.GetCurrentDirectory() + ("\" & XmFileName))
    End If

    ' The XML is assembled as a plain string and only parsed at the end. Text values pass through
    ' SecurityElement.Escape so that characters such as & or < cannot break the markup.
    pathXmlAllowedModifiers = "<Submodifiers>"
    ' The allowed groups carry no minimum, maximum or free rule, so each entry records 0 rather
    ' than the rule of an earlier group.
    vlngModifiersMinumum = 0
    vlngModifiersMaximum = 0
    vlngModifiersFree = 0
    rowiModDef = 0

    ' The literal " where " acts as a sentinel. While the clause still equals it, the next id is
    ' appended without "or", and after the lookups a clause still equal to it means no id
    ' qualified.
    strDisplayIdmenuModifierListDoc = " where "
    strDisplayIdmenuModifierListDoc = " where "
    strDisplayIdmenuModifierListDocQuery2 = ""


    Try
      Try
        ' A value of 1 selects the SQL Server path (ODBC plus cached DataTables); any other value
        ' uses Access through OleDb.
        If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
          ' intLine records how far the method got and is appended to every error message, so the
          ' number shown in a message identifies the step that failed.
          intLine = 443

          mdIdExistsInListOfModifiers = False
          counter3 = 0

          intLine = 3
          Dim drModDefn As DataRow()
          Try
            If pTypeMultiCpny = 1 Then
              ' Rows are sorted by MdreqAllwd then id, so ids are collected in id order. A
              ' non-numeric dmoMdId makes CInt throw here, which is reported by the handler below
              ' and leaves mdIdExistsInListOfModifiers False.
              drModDefn = dtRtMdMi75110ComboModDef_DT.Select("MdreqAllwd = " & CInt(dmoMdId) & " and CpnyID = " & pCpnyID, "MdreqAllwd,id")
            Else
              drModDefn = dtRtMdMi75110ComboModDef_DT.Select("MdreqAllwd = " & CInt(dmoMdId), "MdreqAllwd,id")

            End If

            intLine = 4
            If Not drModDefn Is Nothing Then
              Try
                For counter3 = 0 To drModDefn.Length() - 1
                  intLine = 7
                  If Not String.IsNullOrEmpty(drModDefn(counter3)("MdreqAllwd").ToString()) Then
                    intLine = 8
                    If Not String.IsNullOrEmpty(drModDefn(counter3)("mdId").ToString()) Then
                      If Not String.IsNullOrEmpty(drModDefn(counter3)("mdId").ToString()) Then
                        strMdId = drModDefn(counter3)("mdId").ToString.Trim
                      Else
                        strMdId = ""
                      End If
                      ' An id is kept only when CheckIfReqModifierHasItems returns 1; other ids
                      ' add nothing to the where clause.
                      If CheckIfReqModifierHasItems(strMdId) = 1 Then
                        intLine = 14
                        Try
                          ' On the first qualifying id, arrayModIds is still Nothing, so IndexOf
                          ' throws and the catch turns that into -1, meaning not yet seen. Later
                          ' calls search the filled array, so a repeated MdId is skipped.
                          rowiModDef = Array.IndexOf(arrayModIds, strMdId.Trim)
                        Catch ex As Exception
                          rowiModDef = -1
                        End Try

                        If rowiModDef < 0 Then
                          intArrayModId = intArrayModId + 1
                          ' ReDim Preserve to index intArrayModId gives intArrayModId + 1 slots,
                          ' while the id goes into slot intArrayModId - 1. The last slot therefore
                          ' stays Nothing, and the first intArrayModId slots hold the ids in
                          ' placeholder order.
                          ReDim Preserve arrayModIds(intArrayModId)

                          intLine = 15
                          ' Three clauses grow in step. For ids A and B, the first becomes " where
                          ' MdId = ? or MdId = ?" and the third becomes " MdId = 'A' or MdId =
                          ' 'B'". The quoted form is the one DataTable.Select can evaluate, since
                          ' it has no parameters.
                          If strDisplayIdmenuModifierListDoc = " where " Then
                            strDisplayIdmenuModifierListDoc = strDisplayIdmenuModifierListDoc & " MdId = ?"
                            strDisplayIdmenuModifierListDocQuery = strDisplayIdmenuModifierListDocQuery & " MdId = ?"
                            strDisplayIdmenuModifierListDocQuery2 = strDisplayIdmenuModifierListDocQuery2 & " MdId = '" & strMdId.Trim & "'"
                            arrayModIds(intArrayModId - 1) = strMdId.Trim
                          Else
                            strDisplayIdmenuModifierListDoc = strDisplayIdmenuModifierListDoc & " or MdId = ?"
                            strDisplayIdmenuModifierListDocQuery = strDisplayIdmenuModifierListDocQuery & " or MdId = ?"
                            strDisplayIdmenuModifierListDocQuery2 = strDisplayIdmenuModifierListDocQuery2 & " or MdId = '" & strMdId.Trim & "'"
                            arrayModIds(intArrayModId - 1) = strMdId.Trim
                          End If

                        End If

                        ' This flag is raised only on the cached-table path, which is also the
                        ' only path that fills the quoted clause. It later decides whether that
                        ' clause is used to read the cached sub-modifier rows.
                        mdIdWithItemsExists = True
                        intLine = 16
                      End If
                    End If
                    'Why bother to filter if the row is populated for this MdreqAllwd.
                    mdIdExistsInListOfModifiers = True
                  End If
                Next counter3
              Catch ex As Exception
                MsgBox("Error #565218, " & Err.Description & ". Please contact your system manager. " & intLine)
              End Try
            End If
          Catch ex As Exception
            MsgBox("Error #515234, " & Err.Description & ". Please contact your system manager. " & intLine)
          End Try

          ' The stored procedure is queried only when the cached table returned no row for
          ' dmoMdId. The multi-company variant takes the extra CpnyID argument, so the parameter
          ' count matches the call text.
          If Not mdIdExistsInListOfModifiers Then
            'Identify
            If pTypeMultiCpny = 1 Then
              strSQL = "{call spGetSQLSpdtRtMdMi75110srcExt2Cpny (?,?)}"
            Else
              strSQL = "{call spGetSQLSpdtRtMdMi75110srcExt2 (?)}"
            End If
            cmd = New OdbcCommand(strSQL, sqlConncnConEvviTixObj)
            cmd.CommandType = System.Data.CommandType.StoredProcedure
            Try
              cmd.Parameters.Add("@MdreqAllwd", OdbcType.Int).Value = CInt(dmoMdId)
              If pTypeMultiCpny = 1 Then
                cmd.Parameters.Add("@CpnyID", OdbcType.Int).Value = pCpnyID
              End If
            Catch ex As Exception
              MsgBox("Error #341719 " & Err.Description & ". Please contact your system manager." & intLine)
            End Try
            Try
              sqlConncnConEvviTixObj.Open()
              objReader2 = cmd.ExecuteReader()
              intLine = 4
              If objReader2.HasRows Then
                intLine = 9
                Do While objReader2.Read()
                  intLine = 11
                  If Not String.IsNullOrEmpty(objReader2("mdId").ToString()) Then
                    intLine = 12
                    If Not String.IsNullOrEmpty(objReader2("mdId").ToString()) Then
                      strMdId = CStr(objReader2("mdId"))
                    Else
                      strMdId = ""
                    End If
                    intLine = 13
                    ' The fallback applies the same item check and duplicate test as the cached
                    ' path. It fills only the placeholder clauses and arrayModIds, so
                    ' mdIdWithItemsExists stays False and the ODBC select below is used to read
                    ' the sub-modifiers.
                    If CheckIfReqModifierHasItems(strMdId) = 1 Then

                      intLine = 14
                      Try
                        rowiModDef = Array.IndexOf(arrayModIds, strMdId.Trim)
                      Catch ex As Exception
                        rowiModDef = -1
                      End Try

                      If rowiModDef < 0 Then
                        intArrayModId = intArrayModId + 1
                        ReDim Preserve arrayModIds(intArrayModId)

                        intLine = 15
                        If strDisplayIdmenuModifierListDoc = " where " Then
                          strDisplayIdmenuModifierListDoc = strDisplayIdmenuModifierListDoc & " MdId = ?"
                          strDisplayIdmenuModifierListDocQuery = strDisplayIdmenuModifierListDocQuery & " MdId = ?"
                          arrayModIds(intArrayModId - 1) = strMdId.Trim
                        Else
                          strDisplayIdmenuModifierListDoc = strDisplayIdmenuModifierListDoc & " or MdId = ?"
                          strDisplayIdmenuModifierListDocQuery = strDisplayIdmenuModifierListDocQuery & " or MdId = ?"
                          arrayModIds(intArrayModId - 1) = strMdId.Trim
                        End If
                      End If

                      intLine = 16
                    End If
                  End If
                Loop
              End If
              sqlConncnConEvviTixObj.Close()

            Catch ex As Exception

              MsgBox("Error #341720 " & Err.Description & ". Please contact your system manager." & intLine)
              sqlConncnConEvviTixObj.Close()
            End Try
          End If


          intLine = 450
        Else 'Else not sql server.

          ' On Access there is no cache; allowed ids come straight from dtRtMdMi75110, with the
          ' converted integer placed directly into the SQL text.
          strSQLSelect = "select * from dtRtMdMi75110 where MdreqAllwd = " & CInt(dmoMdId) & " order by MdreqAllwd"

          Try
            OledbConnEvviTix1 = New OleDbConnection(gStrConnectionStringDB1)
          Catch ex As Exception
            MsgBox("Error #3417289 " & Err.Description & ". Please contact your system manager." & intLine)
          End Try

          Dim cmd3 As New OleDbCommand(strSQLSelect, OledbConnEvviTix1)
          cmd3.CommandType = System.Data.CommandType.Text
          Try
            OledbConnEvviTix1.Open()
            objReader = cmd3.ExecuteReader()
            intLine = 4
            If objReader.HasRows Then
              intLine = 9
              Do While objReader.Read()
                If Not String.IsNullOrEmpty(objReader("mdId").ToString()) Then

                  If Not String.IsNullOrEmpty(objReader("mdId").ToString()) Then
                    strMdId = CStr(objReader("mdId"))
                  Else
                    strMdId = ""
                  End If
                  If CheckIfReqModifierHasItems(strMdId) = 1 Then
                    If strDisplayIdmenuModifierListDoc = " where " Then
                      strDisplayIdmenuModifierListDoc = strDisplayIdmenuModifierListDoc & " MdId = ?"
                    Else
                      strDisplayIdmenuModifierListDoc = strDisplayIdmenuModifierListDoc & " or MdId = ?"
                    End If
                    ' lstAccessMdIds gains one entry per appended placeholder, in the same order
                    ' and including repeats. The Access select below binds this list positionally,
                    ' so its length must equal the placeholder count.
                    lstAccessMdIds.Add(strMdId.Trim)
                  End If
                End If
              Loop
            End If

            OledbConnEvviTix1.Close()
            objReader.Close()

          Catch ex As Exception
            OledbConnEvviTix1.Close()
            MsgBox("Error #3417290 " & Err.Description & ". Please contact your system manager." & intLine)
          End Try
        End If

      Catch ex As Exception
        MsgBox("Error #3417292 " & Err.Description & ". Please contact your system manager." & intLine)

      End Try

      ' If no id qualified, the clause is still the sentinel and the method returns. The toolbar
      ' and vstrModifierAllowedList keep their earlier contents, and the XML file stays deleted.
      If strDisplayIdmenuModifierListDoc.Trim.ToLower = "where" Then
        Exit Sub
      End If

      sqlStrMnuwith100s = "select COUNT(*) from dtRtModL75106 " & strDisplayIdmenuModifierListDoc
      counterGrupo = 1

      ' vlngindex is the number of distinct ids held in arrayModIds, or in lstAccessMdIds on the
      ' Access path. It also caps the extra step in the group numbering.
      vlngindex = intArrayModId
      If m_gvintWorkingDatabaseType_SQLServer_Access <> 1 Then
        vlngindex = lstAccessMdIds.Distinct().Count
      End If

      ' With no ids counted there is nothing to show, so the method returns before the toolbar is
      ' cleared.
      If vlngindex <= 0 Then
        Exit Sub
      End If

    Catch ex As Exception
      UpdateLog("Error 681001 " & ex.Message, CurDir().Trim & "\Logfile.txt")
      MsgBox("Error #341728 " & Err.Description & ". Please contact your system manager." & intLine)
    End Try

    ' State from any previous display is reset only after at least one qualifying id has been
    ' found, so a lookup that finds nothing leaves the previous buttons in place.
    vstrModifierAllowedList = ""
    sClearidmenumodifiers()


    ctToolBarGral4.Items.Clear()

    Try

      If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
        Dim vblnMnuWIth100Exist As Boolean
        vblnMnuWIth100Exist = False

        ' The quoted clause is non-empty only when this flag is True, so the cached sub-modifier
        ' table is filtered only in that case.
        If mdIdWithItemsExists Then

          counter = 0

          intLine = 3
          Dim drmdllw As DataRow()
          ' The quoted clause selects every cached sub-modifier row whose MdId is one of the
          ' collected ids, sorted by MdId then id, so buttons and group numbers follow that order.
          Try
            'With this query we are bringing all submodifiers for the required modifiers.
            'Though each modifier group will show once we process the catalog for the submodifiers, we must filter by not filtered because otherwise we will end up showing unnecessary multiple times the output.

            drmdllw = dtRtModL75106ModifierList_DT.Select(strDisplayIdmenuModifierListDocQuery2, "MdId,id")
            intLine = 4
            If Not drmdllw Is Nothing Then
              Try

                For counter = 0 To drmdllw.Length() - 1

                  intLine = 7
                  If Not String.IsNullOrEmpty(drmdllw(counter)("MdId").ToString()) Then
                    intLine = 8
                    ' counter2 counts every row with a non-empty MdId, including rows later
                    ' skipped for an empty or repeated name. It is the count compared against
                    ' vlngindex when numbering groups.
                    counter2 = counter2 + 1

                    If Not String.IsNullOrEmpty(drmdllw(counter)("MdId").ToString()) Then
                      strMdId2 = drmdllw(counter)("MdId").ToString.Trim
                    Else
                      strMdId2 = ""
                    End If


                    ' Once any cached row is found, the ODBC select against dtRtModL75106 is
                    ' skipped.
                    vblnMnuWIth100Exist = True

                    'Find vlngMnuId to insert in the menu (/Submodifiers/Modifier).
                    'It should contain modifier id, group, mdId and idmnu.
                    strmenuCateg = strMdId2.Trim

                    If Not String.IsNullOrEmpty(drmdllw(counter)("Id").ToString()) Then
                      ' An empty Id is recorded as -1 in the XML entry instead of failing the CLng
                      ' conversion.
                      vlngMnuId = CLng(drmdllw(counter)("Id"))
                    Else
                      vlngMnuId = -1
                    End If


                    If Not String.IsNullOrEmpty(drmdllw(counter)("mdlngNm").ToString()) Then
                      strItmNm = drmdllw(counter)("mdlngNm").ToString.Trim
                      ' mgvstrMenuCondsAllowed is overwritten on every row, so after the loop it
                      ' holds the name from the last row processed, whether or not a button was
                      ' added for it.
                      mgvstrMenuCondsAllowed = drmdllw(counter)("mdlngNm").ToString.Trim
                    Else
                      strItmNm = ""
                      mgvstrMenuCondsAllowed = ""
                    End If


                    If strItmNm.Trim <> "" Then
                      'Check if option has been already added before adding
                      Try
                        ' rowiModDef is reused here as a flag: 1 means add the button, and -1
                        ' means a toolbar button already has the same trimmed text. A failure
                        ' during the scan falls back to adding it.
                        rowiModDef = 1
                        For Each objControl As ToolStripItem In ctToolBarGral4.Items
                          If TypeOf objControl Is ToolStripButton Then
                            If DirectCast(objControl, ToolStripButton).Text.Trim = strItmNm.Trim Then
                              rowiModDef = -1
                              Exit For
                            End If
                          End If
                        Next
                      Catch ex As Exception
                        rowiModDef = 1
                      End Try
                    End If
                    ' A button is added only for a non-empty name that is not already on the
                    ' toolbar. Two rows with the same name therefore yield one button and one XML
                    ' entry.
                    If strItmNm.Trim <> "" And rowiModDef >= 0 Then


                      Dim BtnRequiredModifiers As New ToolStripButton


                      BtnRequiredModifiers.Text = strItmNm.Trim


                      BtnRequiredModifiers.TextAlign = ContentAlignment.BottomLeft

                      ' The Tag holds the same counterGrupo value written to grp and idmnu in this
                      ' row's XML entry, which ties the clicked button to its entry.
                      BtnRequiredModifiers.Tag = counterGrupo

                      ctToolBarGral4.Items.Add(BtnRequiredModifiers)

                      AddHandler BtnRequiredModifiers.Click, AddressOf Me.ToolStripButtonToolBarGral4_Click


                      ' vstrModifierAllowedList is a comma-terminated list, such as "A,B,". A MdId
                      ' appears once for each button added under it, so it can repeat.
                      vstrModifierAllowedList = vstrModifierAllowedList & strmenuCateg & ","

                      'Modifier department or the like.
                      pathXmlAllowedModifiers = pathXmlAllowedModifiers & "<Modifier" & counterGrupo.ToString.Trim & ">"
                      ' Each entry's element name carries its group number, for example
                      ' <Modifier3>, so entries under the root have distinct tag names.
                      pathXmlAllowedModifiers = pathXmlAllowedModifiers & "<id>" & vlngMnuId.ToString.Trim & "</id>"
                      pathXmlAllowedModifiers = pathXmlAllowedModifiers & "<grp>" & counterGrupo.ToString.Trim & "</grp>"
                      pathXmlAllowedModifiers = pathXmlAllowedModifiers & "<mdid>" & System.Security.SecurityElement.Escape(strmenuCateg.Trim) & "</mdid>"
                      pathXmlAllowedModifiers = pathXmlAllowedModifiers & "<idmnu>" & counterGrupo.ToString.Trim & "</idmnu>"

                      'Tag to be changed after the modifier has been purchased, holding the modifier dsc.
                      pathXmlAllowedModifiers = pathXmlAllowedModifiers & "<moddsc>" & System.Security.SecurityElement.Escape(strItmNm.Trim) & "</moddsc>"
                      ' max, min and free come from form fields, set to 0 above for every entry
                      ' written by this call.
                      pathXmlAllowedModifiers = pathXmlAllowedModifiers & "<max>" & vlngModifiersMaximum.ToString.Trim & "</max>"
                      pathXmlAllowedModifiers = pathXmlAllowedModifiers & "<min>" & vlngModifiersMinumum.ToString.Trim & "</min>"
                      pathXmlAllowedModifiers = pathXmlAllowedModifiers & "<free>" & vlngModifiersFree.ToString.Trim & "</free>"

                      pathXmlAllowedModifiers = pathXmlAllowedModifiers & "</Modifier" & counterGrupo.ToString.Trim & ">"
                      counterGrupo = counterGrupo + 1
                      ' Groups advance by 2 while counter2 is below the distinct-id count, and by
                      ' 1 after that. For example, with vlngindex 2 and three rows, the groups are
                      ' 1, 3 and 4, because counter2 is 1 (<2), then 2, then 3.
                      If counter2 < vlngindex Then

                        counterGrupo = counterGrupo + 1

                      End If

                    End If

                  End If
                Next counter
              Catch ex As Exception
                MsgBox("Error #575218, " & Err.Description & ". Please contact your system manager. " & intLine)
              End Try


            End If

          Catch ex As Exception
            MsgBox("Error #515235, " & Err.Description & ". Please contact your system manager. " & intLine)
          End Try
        End If

        intLine = 443
        ' This select is reached when the cached table supplied no sub-modifier rows, including
        ' every case where the ids came from the stored procedure fallback.
        If Not vblnMnuWIth100Exist Then

          strSQL = "select * from dtRtModL75106 " & strDisplayIdmenuModifierListDoc.Trim & " order by MdId "

          cmd = New OdbcCommand(strSQL, sqlConncnConEvviTixObj2)
          cmd.CommandType = System.Data.CommandType.StoredProcedure
          Dim params(intArrayModId) As System.Data.Odbc.OdbcParameter
          Dim paramCounter As Integer
          paramCounter = 0
          Try

            ' One parameter is bound per collected id, in arrayModIds order, which is the order
            ' its "MdId = ?" placeholders were appended. ODBC placeholders are positional, so this
            ' order is what maps each id to its placeholder.
            For paramCounter = 0 To intArrayModId - 1
              params(paramCounter) = cmd.Parameters.Add("@MdId", OdbcType.NVarChar, 20)
              params(paramCounter).Value = arrayModIds(paramCounter).Trim
            Next
          Catch ex As Exception
            MsgBox("Error #341729 " & Err.Description & ". Please contact your system manager." & intLine)
          End Try
          Try
            ' vboolModifiersItemDisplayed is set only on this ODBC path, before the query runs, so
            ' it is True even if the query then fails.
            vboolModifiersItemDisplayed = True
            sqlConncnConEvviTixObj2.Open()
            objReader2 = cmd.ExecuteReader()
            intLine = 4
            If objReader2.HasRows Then
              intLine = 9
              Do While objReader2.Read()
                If Not String.IsNullOrEmpty(objReader2("MdId").ToString()) Then


                  counter2 = counter2 + 1

                  If Not String.IsNullOrEmpty(objReader2("MdId").ToString()) Then
                    strMdId2 = CStr(objReader2("MdId"))
                  Else
                    strMdId2 = ""
                  End If

                  'Find vlngMnuId to insert in the menu (/Submodifiers/Modifier).
                  'It should contain modifier id, group, mdId and idmnu.
                  strmenuCateg = strMdId2

                  If Not String.IsNullOrEmpty(objReader2("id").ToString()) Then
                    vlngMnuId = CLng(objReader2("id"))
                  Else
                    vlngMnuId = -1
                  End If
                  ' With the POS online interface in use and a multi-company call, the long name
                  ' mdlngNm labels the button; otherwise the short name mdshnm does. The name
                  ' chosen also drives the duplicate check below.
                  If m_gvintPOSOnlineInterfaceInUse = 1 And pTypeMultiCpny = 1 Then
                    If Not String.IsNullOrEmpty(objReader2("mdlngNm").ToString()) Then
                      strItmNm = objReader2("mdlngNm").ToString.Trim
                      mgvstrMenuCondsAllowed = objReader2("mdlngNm").ToString.Trim
                    Else
                      strItmNm = ""
                      mgvstrMenuCondsAllowed = ""
                    End If
                  Else
                    If Not String.IsNullOrEmpty(objReader2("mdshnm").ToString()) Then
                      strItmNm = objReader2("mdshnm").ToString.Trim
                      mgvstrMenuCondsAllowed = objReader2("mdshnm").ToString.Trim
                    Else
                      strItmNm = ""
                      mgvstrMenuCondsAllowed = ""
                    End If

                  End If

                  If strItmNm.Trim <> "" Then
                    'Check if option has been already added before adding
                    Try
                      rowiModDef = 1
                      For Each objControl As ToolStripItem In ctToolBarGral4.Items
                        If TypeOf objControl Is ToolStripButton Then
                          If DirectCast(objControl, ToolStripButton).Text.Trim = strItmNm.Trim Then
                            rowiModDef = -1
                            Exit For

                          End If

                        End If
                      Next
                    Catch ex As Exception
                      rowiModDef = 1
                    End Try
                  End If
                  If strItmNm.Trim <> "" And rowiModDef >= 0 Then
                    Dim BtnRequiredModifiers As New ToolStripButton
                    BtnRequiredModifiers.Text = strItmNm.Trim
                    BtnRequiredModifiers.TextAlign = ContentAlignment.BottomLeft
                    BtnRequiredModifiers.Tag = counterGrupo

                    ctToolBarGral4.Items.Add(BtnRequiredModifiers)
                    AddHandler BtnRequiredModifiers.Click, AddressOf Me.ToolStripButtonToolBarGral4_Click

                    vstrModifierAllowedList = vstrModifierAllowedList & strmenuCateg & ","

                    ' SpUpdatedMenuId75106b receives the row id, its MdId and the group number
                    ' assigned to this button, in the order of its three placeholders.
                    sqlStrMenuMdIsel = "{call SpUpdatedMenuId75106b (?,?,?)}"


                    Dim cmd3 As New OdbcCommand(sqlStrMenuMdIsel, sqlConncnConEvviTix4)
                    cmd3.CommandType = System.Data.CommandType.StoredProcedure
                    Try
                      'The id is needed so the stored procedure can operate properly.
                      cmd3.Parameters.Add("@pid", OdbcType.Int).Value = vlngMnuId
                      'pdepartmnt is substituted by MdId.
                      cmd3.Parameters.Add("@pmdId", OdbcType.NVarChar, 20).Value = strmenuCateg.Trim
                      'pIdmnu is the id menu: a consecutive grouping field by menu category and area, part of the root modifier record.
                      cmd3.Parameters.Add("@pIdmnu", OdbcType.Int).Value = CInt(counterGrupo)
                    Catch ex As Exception
                      cmd3.Dispose()
                      MsgBox("Error #341730 " & Err.Description & ". Please contact your system manager." & intLine)
                      ' Leaving here skips the rest of the rows and the final save. The toolbar
                      ' keeps the buttons added so far, and no modifier XML file is written.
                      Exit Sub
                    End Try

                    Try
                      ' Each call opens and closes sqlConncnConEvviTix4 around one statement,
                      ' separately from sqlConncnConEvviTixObj2, which the reader keeps open
                      ' during the loop. A failure is reported and the loop continues with the
                      ' next row.
                      sqlConncnConEvviTix4.Open()
                      cmd3.ExecuteNonQuery()
                      sqlConncnConEvviTix4.Close()
                    Catch ex As Exception
                      sqlConncnConEvviTix4.Close()
                      MsgBox("Error #341731 " & Err.Description & ". Please contact your system manager." & intLine)
                    End Try

                    'Modifier department or the like.
                    pathXmlAllowedModifiers = pathXmlAllowedModifiers & "<Modifier" & counterGrupo.ToString.Trim & ">"
                    pathXmlAllowedModifiers = pathXmlAllowedModifiers & "<id>" & vlngMnuId.ToString.Trim & "</id>"
                    pathXmlAllowedModifiers = pathXmlAllowedModifiers & "<grp>" & counterGrupo.ToString.Trim & "</grp>"
                    pathXmlAllowedModifiers = pathXmlAllowedModifiers & "<mdid>" & System.Security.SecurityElement.Escape(strmenuCateg.Trim) & "</mdid>"
                    pathXmlAllowedModifiers = pathXmlAllowedModifiers & "<idmnu>" & counterGrupo.ToString.Trim & "</idmnu>"

                    'Tag to be changed after the modifier has been purchased, holding the modifier dsc.
                    pathXmlAllowedModifiers = pathXmlAllowedModifiers & "<moddsc>" & System.Security.SecurityElement.Escape(strItmNm.Trim) & "</moddsc>"
                    pathXmlAllowedModifiers = pathXmlAllowedModifiers & "<max>" & vlngModifiersMaximum.ToString.Trim & "</max>"
                    pathXmlAllowedModifiers = pathXmlAllowedModifiers & "<min>" & vlngModifiersMinumum.ToString.Trim & "</min>"
                    pathXmlAllowedModifiers = pathXmlAllowedModifiers & "<free>" & vlngModifiersFree.ToString.Trim & "</free>"

                    pathXmlAllowedModifiers = pathXmlAllowedModifiers & "</Modifier" & counterGrupo.ToString.Trim & ">"

                    counterGrupo = counterGrupo + 1
                    If counter2 < vlngindex Then

                      counterGrupo = counterGrupo + 1

                    End If
                  End If

                End If
              Loop
            End If
            sqlConncnConEvviTixObj2.Close()
          Catch ex As Exception
            sqlConncnConEvviTixObj2.Close()
            MsgBox("Error #341732 " & Err.Description & ". Please contact your system manager." & intLine)
          End Try
        End If
        intLine = 450
      Else
        ' The Access select reuses the placeholder clause built earlier, and the loop below binds
        ' lstAccessMdIds to it in the same order.
        strSQLSelect = "select * from dtRtModL75106 " & strDisplayIdmenuModifierListDoc.Trim & " order by MdId"


        Try
          OledbConnEvviTix1 = New OleDbConnection(gStrConnectionStringDB1)
        Catch ex As Exception
          MsgBox("Error #341733 " & Err.Description & ". Please contact your system manager." & intLine)
        End Try

        Dim cmd2 As New OleDbCommand(strSQLSelect, OledbConnEvviTix1)
        cmd2.CommandType = System.Data.CommandType.Text
        ' OleDb ignores the parameter names and binds by position, so every parameter can share
        ' the name @MdId as long as the list order matches the placeholders.
        For Each strAccessMdId As String In lstAccessMdIds
          cmd2.Parameters.AddWithValue("@MdId", strAccessMdId)
        Next
        Try
          OledbConnEvviTix1.Open()
          objReader = cmd2.ExecuteReader()
          intLine = 4
          If objReader.HasRows Then
            intLine = 9
            Do While objReader.Read()
              If Not String.IsNullOrEmpty(objReader("MdId").ToString()) Then


                counter2 = counter2 + 1

                If Not String.IsNullOrEmpty(objReader("MdId").ToString()) Then
                  strMdId2 = CStr(objReader("MdId"))
                Else
                  strMdId2 = ""
                End If

                'Find vlngMnuId to insert in the menu (/Submodifiers/Modifier).
                'It should contain modifier id, group, mdId and idmnu.
                strmenuCateg = strMdId2

                If Not String.IsNullOrEmpty(objReader("id").ToString()) Then
                  vlngMnuId = CLng(objReader("id"))
                Else
                  vlngMnuId = -1
                End If
                If Not String.IsNullOrEmpty(objReader("mdshnm").ToString()) Then
                  strItmNm = objReader("mdshnm").ToString.Trim
                  mgvstrMenuCondsAllowed = objReader("mdshnm").ToString.Trim
                Else
                  strItmNm = ""
                  mgvstrMenuCondsAllowed = ""
                End If

                ' Unlike the SQL Server paths, Access adds a button for every non-empty name
                ' without checking the toolbar. Rows with the same name produce separate buttons
                ' and entries here.
                If strItmNm.Trim <> "" Then
                  Dim BtnRequiredModifiers As New ToolStripButton

                  BtnRequiredModifiers.Text = strItmNm.Trim

                  BtnRequiredModifiers.TextAlign = ContentAlignment.BottomLeft
                  BtnRequiredModifiers.Tag = counterGrupo
                  ctToolBarGral4.Items.Add(BtnRequiredModifiers)
                  AddHandler BtnRequiredModifiers.Click, AddressOf Me.ToolStripButtonToolBarGral4_Click

                  vstrModifierAllowedList = vstrModifierAllowedList & strmenuCateg & ","

                  ' The UPDATE stores this button's group number in IdMnu for the row matching
                  ' both id and mdId.
                  strSQLSelect = "Update dtRtModL75106 set IdMnu = ? where id = ? and mdId = ?"

                  Try
                    OledbConnEvviTix5 = New OleDbConnection(gStrConnectionStringDB1)
                  Catch ex As Exception
                    MsgBox("Error #341734 " & Err.Description & ". Please contact your system manager." & intLine)
                    ' A connection that cannot be created ends the method, skipping the remaining
                    ' rows and the final save.
                    Exit Sub
                  End Try

                  Dim cmd3 As New OleDbCommand(strSQLSelect, OledbConnEvviTix5)
                  cmd3.CommandType = System.Data.CommandType.Text
                  ' The parameters are added in the order of the placeholders (IdMnu, id, mdId),
                  ' since OleDb binds by position rather than by name.
                  cmd3.Parameters.Add("@pIdmnu", OleDbType.Integer).Value = counterGrupo
                  cmd3.Parameters.Add("@pid", OleDbType.Integer).Value = vlngMnuId
                  cmd3.Parameters.Add("@pmdId", OleDbType.VarWChar).Value = strmenuCateg
                  Try
                    OledbConnEvviTix5.Open()
                    cmd3.ExecuteNonQuery()
                    OledbConnEvviTix5.Close()
                  Catch ex As Exception
                    OledbConnEvviTix5.Close()
                    MsgBox("Error #341735 " & Err.Description & ". Please contact your system manager." & intLine)
                  End Try

                  'Modifier department or the like.
                  pathXmlAllowedModifiers = pathXmlAllowedModifiers & "<Modifier" & counterGrupo.ToString.Trim & ">"
                  pathXmlAllowedModifiers = pathXmlAllowedModifiers & "<id>" & vlngMnuId.ToString.Trim & "</id>"
                  pathXmlAllowedModifiers = pathXmlAllowedModifiers & "<grp>" & counterGrupo.ToString.Trim & "</grp>"
                  pathXmlAllowedModifiers = pathXmlAllowedModifiers & "<mdid>" & System.Security.SecurityElement.Escape(strmenuCateg.Trim) & "</mdid>"
                  pathXmlAllowedModifiers = pathXmlAllowedModifiers & "<idmnu>" & counterGrupo.ToString.Trim & "</idmnu>"

                  'Tag to be changed after the modifier has been purchased, holding the modifier dsc.
                  pathXmlAllowedModifiers = pathXmlAllowedModifiers & "<moddsc>" & System.Security.SecurityElement.Escape(strItmNm.Trim) & "</moddsc>"
                  pathXmlAllowedModifiers = pathXmlAllowedModifiers & "<max>" & vlngModifiersMaximum.ToString.Trim & "</max>"
                  pathXmlAllowedModifiers = pathXmlAllowedModifiers & "<min>" & vlngModifiersMinumum.ToString.Trim & "</min>"
                  pathXmlAllowedModifiers = pathXmlAllowedModifiers & "<free>" & vlngModifiersFree.ToString.Trim & "</free>"

                  pathXmlAllowedModifiers = pathXmlAllowedModifiers & "</Modifier" & counterGrupo.ToString.Trim & ">"

                  counterGrupo = counterGrupo + 1
                  If counter2 < vlngindex Then

                    counterGrupo = counterGrupo + 1

                  End If
                End If

              End If
            Loop
          End If

          OledbConnEvviTix1.Close()
          objReader.Close()

        Catch ex As Exception
          OledbConnEvviTix1.Close()
          MsgBox("Error #341736 " & Err.Description & ". Please contact your system manager." & intLine)
        End Try
      End If

      ' LoadXml parses the assembled string, so markup that is not well-formed throws here; the
      ' handler below reports it, and no file is saved.
      pathXmlAllowedModifiers = pathXmlAllowedModifiers & "</Submodifiers>"
      myXmlDoc.LoadXml(pathXmlAllowedModifiers)
      ' The file goes to the same current-directory path that was deleted at the start. If the
      ' working directory has changed since then, the delete and the save refer to different
      ' folders.
      myXmlDoc.Save(Directory.GetCurrentDirectory() + ("\" & XmFileName))
    Catch ex As Exception
      MsgBox("Error #341737 " & Err.Description & ". Please contact your system manager." & intLine)
    End Try


  End Sub

End Class
