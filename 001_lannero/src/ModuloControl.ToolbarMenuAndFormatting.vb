' Formats numeric text in text and combo boxes, enables or disables toolbar buttons and menu
' entries according to an authorization string, left-pads strings, looks up stored procedure names
' in the module-level array m_lArrayStoreProceduresLinkedFields, and reads a stored procedure's
' source from SQL Server to pull out its select list. In the enabling routines an empty
' authorization string leaves every control untouched; otherwise each visited item is enabled or
' disabled by matching its text, name or image index against that string. SetStoreProcLinks has to
' run before FindStoreProcFieldLink, because the lookup only reads the array that
' SetStoreProcLinks fills.
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Module ModuloControl

    ''' <summary>
    ''' Empty text is left alone. Otherwise CDbl parses the text with the current culture, and
    ''' non-numeric text throws. The value is then rewritten with grouping and two decimals, so
    ''' 1234.5 becomes 1,234.50 and 0.5 becomes 0.50 under an English culture. Text that is already
    ''' formatted parses again, so repeated calls keep the same value.
    ''' </summary>
    Public Sub FormatoValorTextBox(ByVal varTextBox As TextBox)
        If varTextBox.Text <> "" Then
            varTextBox.Text = String.Format("{0:###,###,##0.00}", CDbl(varTextBox.Text))
            varTextBox.Refresh()
        End If
    End Sub
    ''' <summary>
    ''' Follows the same rule as FormatoValorTextBox, applied to the editable text of a ComboBox.
    ''' </summary>
    Public Sub FormatoValorComboBox(ByVal varComboBox As ComboBox)
        If varComboBox.Text <> "" Then
            varComboBox.Text = String.Format("{0:###,###,##0.00}", CDbl(varComboBox.Text))
            varComboBox.Refresh()
        End If
    End Sub
    ''' <summary>
    ''' Mode 1 matches each button's uppercased text and mode 2 matches its ImageIndex as a string.
    ''' Any other mode leaves the buttons unchanged.
    ''' </summary>
    Public Sub xxSetearToolBarPrincipal(ByVal stbpToolbar As ToolBar, ByVal stbpBotones As String, _
                                                         ByVal stbpComparacion As Int32) 'Toma de que botones está autorizado
        Dim stbpCantidadBotones As Int32
        Dim stbpIndice As Integer

        If stbpBotones <> "" Then
            stbpCantidadBotones = stbpToolbar.Buttons.Count
            If stbpCantidadBotones > 0 Then
                For stbpIndice = 0 To stbpCantidadBotones - 1
                    If stbpComparacion = 1 Then
                        ' InStr does a case-insensitive substring search, so "ALTA" is enabled by
                        ' a list holding "ALTAS". A button with empty text gets 1 back from InStr
                        ' and is always enabled.
                        If InStr(stbpBotones, stbpToolbar.Buttons(stbpIndice).Text.ToUpper, CompareMethod.Text) <> 0 Then
                            stbpToolbar.Buttons(stbpIndice).Enabled = True
                        Else
                            stbpToolbar.Buttons(stbpIndice).Enabled = False
                        End If
                    ElseIf stbpComparacion = 2 Then
                        ' Substring matching also applies to image indexes: index 1 is enabled by
                        ' a list containing "12", and a button with no image compares as "-1".
                        If InStr(stbpBotones, stbpToolbar.Buttons(stbpIndice).ImageIndex.ToString.Trim, CompareMethod.Text) <> 0 Then
                            stbpToolbar.Buttons(stbpIndice).Enabled = True
                        Else
                            stbpToolbar.Buttons(stbpIndice).Enabled = False
                        End If
                    End If
                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' Works like xxSetearToolBarPrincipal but on ToolStrip items. Mode 2 matches the uppercased
    ''' item Name instead of an image index, and items with empty text, such as separators, are
    ''' enabled in mode 1.
    ''' </summary>
    Public Sub SetearToolBarPrincipal(ByVal gpxpPanelToolBar As ToolStrip, _
                                                         ByVal stbpBotones As String, _
                                                         ByVal stbpComparacion As Int32) 'Toma de que botones está autorizado
        Dim stbpCantidadBotones As Int32
        Dim stbpIndice As Integer

        If stbpBotones <> "" Then
            stbpCantidadBotones = gpxpPanelToolBar.Items.Count
            If stbpCantidadBotones > 0 Then
                For stbpIndice = 0 To stbpCantidadBotones - 1
                    If stbpComparacion = 1 Then
                        If InStr(stbpBotones, gpxpPanelToolBar.Items(stbpIndice).Text.ToUpper, CompareMethod.Text) <> 0 Then
                            gpxpPanelToolBar.Items(stbpIndice).Enabled = True
                        Else
                            gpxpPanelToolBar.Items(stbpIndice).Enabled = False
                        End If
                    ElseIf stbpComparacion = 2 Then
                        If InStr(stbpBotones, gpxpPanelToolBar.Items(stbpIndice).Name.ToUpper, CompareMethod.Text) <> 0 Then
                            gpxpPanelToolBar.Items(stbpIndice).Enabled = True
                        Else
                            gpxpPanelToolBar.Items(stbpIndice).Enabled = False
                        End If
                    End If
                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' Only the second level is touched: the drop-down entries of either the named top-level item
    ''' or, when the name is blank, every top-level item that has drop-downs. Top-level items keep
    ''' their state.
    ''' </summary>
    Public Sub SetearToolBarStripItems(ByVal smiMainToolBarStrip As ToolStrip, _
                                  ByVal smiMenuTopOptionToSet As String, _
                                  ByVal smiMenuItemsTobeSet As String)
        If smiMenuItemsTobeSet <> "" Then
            Dim tsmi As ToolStripMenuItem
            Dim tsmio As ToolStripItem
            ' The array holds 101 slots, so a list with more than 101 semicolon-separated entries
            ' throws IndexOutOfRangeException.
            Dim arrayOpciones(100) As String
            ' The appended ";" makes the last token get stored. For example, "ALTA; BAJA" yields
            ' {"ALTA","BAJA"}, and an input ending in ";" adds an empty entry that matches items
            ' with empty text.
            Dim vmenu As String = smiMenuItemsTobeSet & ";"
            Dim Indice As Integer = 0
            Dim vopcion As String = ""
            Dim c As Char
            For Each c In vmenu.ToString.Trim
                If c.ToString = ";" Then
                    arrayOpciones(Indice) = vopcion.Trim
                    Indice = Indice + 1
                    vopcion = ""
                Else
                    vopcion = vopcion + CStr(c)
                End If
            Next
            If smiMainToolBarStrip.Items.Count > 0 Then
                'indices de los items
                For Each tsmi In smiMainToolBarStrip.Items 'menu principal
                    If tsmi.DropDownItems.Count > 0 AndAlso (smiMenuTopOptionToSet.Trim.ToUpper = tsmi.Text.ToUpper.Trim Or smiMenuTopOptionToSet.Trim.ToUpper = "") Then
                        For Each tsmio In tsmi.DropDownItems 'opciones
                            ' The match is exact and case-sensitive against the item's uppercased,
                            ' untrimmed text, so list entries must be written in upper case.
                            ' Unused slots are Nothing and match no text.
                            If Array.IndexOf(arrayOpciones, tsmio.Text.ToUpper) <> -1 Then
                                tsmio.Enabled = True
                            Else
                                tsmio.Enabled = False
                            End If
                        Next
                    End If
                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' Uses the same parsing and matching as SetearToolBarStripItems, applied to a MenuStrip's
    ''' drop-down entries.
    ''' </summary>
    Public Sub SetearMenuStripItems(ByVal smiMainMenu As MenuStrip, _
                                  ByVal smiMenuTopOptionToSet As String, _
                                  ByVal smiMenuItemsTobeSet As String)
        If smiMenuItemsTobeSet <> "" Then
            Dim tsmi As ToolStripMenuItem
            Dim tsmio As ToolStripItem
            Dim arrayOpciones(100) As String
            Dim vmenu As String = smiMenuItemsTobeSet & ";"
            Dim Indice As Integer = 0
            Dim vopcion As String = ""
            Dim c As Char
            For Each c In vmenu.ToString.Trim
                If c.ToString = ";" Then
                    arrayOpciones(Indice) = vopcion.Trim
                    Indice = Indice + 1
                    vopcion = ""
                Else
                    vopcion = vopcion + CStr(c)
                End If
            Next
            If smiMainMenu.Items.Count > 0 Then
                'indices de los items
                For Each tsmi In smiMainMenu.Items 'menu principal
                    If tsmi.DropDownItems.Count > 0 AndAlso (smiMenuTopOptionToSet.Trim.ToUpper = tsmi.Text.ToUpper.Trim Or smiMenuTopOptionToSet.Trim.ToUpper = "") Then
                        For Each tsmio In tsmi.DropDownItems 'opciones
                            If Array.IndexOf(arrayOpciones, tsmio.Text.ToUpper) <> -1 Then
                                tsmio.Enabled = True
                            Else
                                tsmio.Enabled = False
                            End If
                        Next
                    End If
                Next
            End If
        End If
    End Sub
    Public Sub SetearStripItems(ByVal smiToolStripMenuItem As ToolStripMenuItem, _
                                ByVal smiToolStripMenuItems As String)
        ' The whole string is compared as one name, with no splitting on ";". At most the entries
        ' whose uppercased text equals it stay enabled, and every other direct drop-down entry is
        ' disabled.
        If smiToolStripMenuItems <> "" Then
            Dim tsmio As ToolStripItem
            'opciones
            For Each tsmio In smiToolStripMenuItem.DropDownItems
                If smiToolStripMenuItems.Trim.ToUpper = tsmio.Text.ToUpper Then
                    tsmio.Enabled = True
                Else
                    tsmio.Enabled = False
                End If
            Next
        End If
    End Sub
    Public Sub SetearMenuItems(ByVal smiMainMenu As MainMenu, ByVal smiMenuItems As String)
        If smiMenuItems <> "" Then
            Dim cantOpciones As Integer
            Dim cantsubOpciones As Integer
            Dim Indice As Integer
            Dim indice2 As Integer
            Dim IndiceSub2 As Integer
            Dim arrayOpciones(100) As String
            Dim vmenu As String = smiMenuItems & ";"
            Dim Indice3 As Integer = 0
            Dim vopcion As String = ""
            Dim c As Char
            For Each c In vmenu.ToString.Trim
                If c.ToString = ";" Then
                    ' The first three characters of each trimmed token are dropped before storing
                    ' it, so "01-ALTA" is stored as "ALTA". A token shorter than three characters
                    ' gives Right a negative length and throws.
                    arrayOpciones(Indice3) = Right(vopcion.Trim, Len(vopcion.Trim) - 3)
                    Indice3 = Indice3 + 1
                    vopcion = ""
                Else
                    vopcion = vopcion + CStr(c)
                End If
            Next
            ' The top-level items are never changed. Each second-level item is set by an exact
            ' match against the stripped tokens. Its children and grandchildren are set by
            ' SetearItems, which uses a substring match against the raw, unstripped list.
            cantOpciones = smiMainMenu.MenuItems.Count
            If cantOpciones > 0 Then
                For Indice = 0 To cantOpciones - 1 'menu principal
                    For indice2 = 0 To smiMainMenu.MenuItems.Item(Indice).MenuItems.Count - 1 'desplegables del menu principal
                        ' This call enables the third-level entries under this drop-down before
                        ' the drop-down itself is evaluated at the next check.
                        SetearItems(smiMainMenu.MenuItems.Item(Indice).MenuItems.Item(indice2), smiMenuItems)
                        'sub-desplegables del menu principal
                        cantsubOpciones = smiMainMenu.MenuItems.Item(Indice).MenuItems.Item(indice2).MenuItems.Count
                        If Array.IndexOf(arrayOpciones, smiMainMenu.MenuItems.Item(Indice).MenuItems.Item(indice2).Text.ToUpper.Trim) <> -1 Then
                            smiMainMenu.MenuItems.Item(Indice).MenuItems.Item(indice2).Enabled = True
                        Else
                            smiMainMenu.MenuItems.Item(Indice).MenuItems.Item(indice2).Enabled = False
                        End If
                        If cantsubOpciones > 0 Then
                            For IndiceSub2 = 0 To cantsubOpciones - 1
                                SetearItems(smiMainMenu.MenuItems.Item(Indice).MenuItems.Item(indice2).MenuItems.Item(IndiceSub2), smiMenuItems)
                            Next
                        End If
                    Next
                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' Covers only the direct children of smiMenuItem. Each child's uppercased text is searched
    ''' case-insensitively inside the whole unsplit list, so prefixes and separators in the list
    ''' still count toward a match.
    ''' </summary>
    Public Sub SetearItems(ByVal smiMenuItem As MenuItem, ByVal smiMenuItems As String)
        If smiMenuItems <> "" Then
            Dim cantOpciones As Integer
            Dim Indice As Integer
            cantOpciones = smiMenuItem.MenuItems.Count
            If cantOpciones > 0 Then
                For Indice = 0 To cantOpciones - 1
                    If InStr(smiMenuItems, smiMenuItem.MenuItems.Item(Indice).Text.ToUpper, CompareMethod.Text) <> 0 Then
                        smiMenuItem.MenuItems.Item(Indice).Enabled = True
                    Else
                        smiMenuItem.MenuItems.Item(Indice).Enabled = False
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Left-pads the trimmed, uppercased value with the trimmed, uppercased filler once for each
    ''' missing character. For example, PADL2(" 7","0",3) loops for I = 2 to 3 and returns "007".
    ''' Longer input is not cut, a multi-character filler overshoots LONGITUD, and a space filler
    ''' trims to "" so no padding is added.
    ''' </summary>
    Public Function PADL2(ByVal BUSQUEDA1 As String, ByVal RELLENO As String, ByVal LONGITUD As Integer)
        Dim CONTENIDO2, CONTENIDO As String
        Dim I, INICIO As Integer
        CONTENIDO = ""
        INICIO = Len(Trim(BUSQUEDA1)) + 1 '--encontro la cantidad de espacios
        For I = INICIO To LONGITUD
            CONTENIDO = CONTENIDO + Trim(VB.UCase(RELLENO))
        Next
        CONTENIDO2 = Trim(CONTENIDO)
        BUSQUEDA1 = CONTENIDO2 + UCase(Trim(BUSQUEDA1))
        PADL2 = BUSQUEDA1
    End Function

    ''' <summary>
    ''' Each first index groups procedure names. Slots that are not assigned here stay Nothing, and
    ''' FindStoreProcFieldLink skips them.
    ''' </summary>
    Public Sub SetStoreProcLinks()
        'Vinculando campos desde la BD a SPSs para actualizar o insertar datos en SQL
        '---------------------------------------------------------------
        m_lArrayStoreProceduresLinkedFields(0, 0) = "UpdateData1"
        m_lArrayStoreProceduresLinkedFields(0, 1) = "UpdateData2"
        m_lArrayStoreProceduresLinkedFields(0, 2) = "UpdateData3"
        '---------------------------------------------------------------
        m_lArrayStoreProceduresLinkedFields(1, 0) = "UpdateDataA"
        '---------------------------------------------------------------
        m_lArrayStoreProceduresLinkedFields(2, 0) = "InserdataData1"
        m_lArrayStoreProceduresLinkedFields(2, 1) = "InserdataData3"

    End Sub
    ''' <summary>
    ''' An index of -1 returns False at once, and any other index must be a valid row. Names are
    ''' compared after trimming both sides, case-sensitively, so (2, "InserdataData3 ") returns
    ''' True.
    ''' </summary>
    Public Function FindStoreProcFieldLink(ByVal fplIndex As Integer, ByVal fplStoreProcName As String) As Boolean
        Dim fplFound As Boolean = False
        Dim fplInd As Integer = 0

        If fplIndex = -1 Then
            Return fplFound
        End If

        'next loop may change when an array is populated with a real life database
        For fplInd = 0 To m_lArrayStoreProceduresLinkedFields.GetUpperBound(1)
            If Not String.IsNullOrEmpty(m_lArrayStoreProceduresLinkedFields(fplIndex, fplInd)) Then
                If m_lArrayStoreProceduresLinkedFields(fplIndex, fplInd).Trim.ToString() = fplStoreProcName.Trim() Then
                    fplFound = True
                    Exit For
                End If
            End If
        Next
        Return fplFound
    End Function

    Public Function getMetaData(ByVal spName As String, ByVal SpqlConexion As System.Data.SqlClient.SqlConnection) As String()

        ' A separate connection is built from the caller's connection string, so the caller's
        ' connection object is neither opened nor closed here.
        Dim pSpqlConexion As New SqlConnection(SpqlConexion.ConnectionString)
        pSpqlConexion.Open()
        ' sp_helptext returns the procedure's source text as rows, one fragment per row, in column
        ' 0.
        Dim vCmd As SqlCommand = New SqlCommand("sp_helptext", pSpqlConexion)
        vCmd.CommandType = CommandType.StoredProcedure
        vCmd.Parameters.AddWithValue("@objname", spName)
        Dim dataAdap As New SqlDataAdapter(vCmd)
        Dim dt As New DataTable
        Dim V_SQL As String = String.Empty
        Dim SelectFields As String() = Nothing
        Dim pc As String = String.Empty
        Try
            dataAdap.Fill(dt)
        Finally
            dataAdap.Dispose()
            vCmd.Dispose()
            pSpqlConexion.Dispose()
        End Try
        If dt.Rows.Count > 0 Then
            For Each row As DataRow In dt.Rows
                V_SQL += row(0)
                ' A modal message box is shown for every row of the source, so the call blocks
                ' until the user has dismissed each one.
                MsgBox(row(0))
            Next
        End If

        If V_SQL <> "" Then

            ' The pattern has no word boundaries and [^<]* is greedy, so one match can run from
            ' the first "select" to the last "from" in the text, provided no "<" appears in
            ' between. The captured groups of all matches are joined with no separator.
            Dim expresion As Regex = New Regex("select([^<]*)from", RegexOptions.IgnoreCase)

            Dim emparejamientos As MatchCollection = expresion.Matches(V_SQL)

            For Each match As Match In emparejamientos
                pc += match.Groups(1).Value
            Next

            If pc <> "" Then
                ' Splitting on commas also breaks expressions such as ISNULL(a,0) into two
                ' entries. For example, "SELECT a, b FROM t" gives {"a","b"}.
                SelectFields = pc.Split(",")
                For i As Integer = 0 To SelectFields.Length - 1
                    SelectFields(i) = SelectFields(i).Trim
                Next
            End If

        End If

        ' Returns Nothing when the procedure has no text or no select…from span is found.
        Return SelectFields

    End Function


End Module
