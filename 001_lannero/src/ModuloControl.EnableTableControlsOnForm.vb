' Walks a form's control tree to a fixed depth and hands every input-type control it finds to
' SetControlsTableCtrlDetail, together with the same flag and table name. Each level reads a
' control's runtime class name, upper-cased, and a Select Case decides whether the control is a
' leaf to process or a known container to open. Only the nesting paths written out below are
' visited: XPANDER, TABCONTROL, GROUPBOX and PANEL at the top, each with its own set of allowed
' inner containers. Controls under any other arrangement are never reached, and any exception ends
' the walk with a message box instead of being rethrown.
Partial Module ModuloControl

    ''' <summary>
    ''' BAccion and bcStrNombreTabla are not read here; they are passed unchanged to every
    ''' SetControlsTableCtrlDetail call. The counters i, j, k, m, n, o, ncountop and ncountconta are
    ''' shared by the whole method, so loops nested inside one another must each use a different
    ''' counter. Reusing an outer counter in an inner loop would overwrite the outer position and
    ''' skip or repeat siblings.
    ''' </summary>
    Public Sub SetearControlesTabla(ByVal BAccion As Boolean, ByVal lcwFormulario As Form, ByVal bcStrNombreTabla As String)

        Dim i As Integer, j As Integer, k As Integer, m As Integer, n As Integer, o As Integer, ncountop As Integer, ncountconta As Integer
        ncountconta = 0
        Dim nCantFilas As Integer
        Dim strMensajefila As String = ""
        Try
            ' The top-level count is read once before the loop, and only the form's direct
            ' children are counted here; deeper children are counted by the nested loops. For
            ' example, a form holding one Panel with three TextBoxes gives nCantFilas = 1, and the
            ' Panel branch then loops over its three children.
            nCantFilas = lcwFormulario.Controls.Count()
            ' An empty form skips the walk entirely, so nothing is passed on and no message is
            ' shown.
            If nCantFilas > 0 Then
                For i = 0 To nCantFilas - 1
                    Dim lcCtrlCollectionName As String = lcwFormulario.Controls(i).Name
                    ' GetType().Name is the exact class name without its namespace, so matching is
                    ' by concrete type only. A class derived from TextBox under another name will
                    ' not match "TEXTBOX" and is skipped. ToUpperInvariant turns "TextBox" into
                    ' "TEXTBOX" and "AxMaskedBox" into "AXMASKEDBOX" without depending on the
                    ' current culture, so the upper-case literals below match regardless of how
                    ' the class name is cased.
                    Dim lcCtrlName As String = lcwFormulario.Controls(i).GetType().Name.ToUpperInvariant
                    ' There is no Case Else at this or any level, so labels, pictures and
                    ' containers not listed fall through silently along with all their children.
                    Select Case lcCtrlName
                        ' This same list of nine leaf types is repeated at every level; a new
                        ' input type must be added to each copy, or it will be handled at some
                        ' depths and ignored at others.
                        Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                            '****************
                            'Start 
                            ' 1 nivel 
                            '****************
                            SetControlsTableCtrlDetail(lcwFormulario.Controls(i), BAccion, bcStrNombreTabla)

                        ' An XPANDER's direct children may be leaves, another XPANDER or an
                        ' XPANDERLIST. XPANDERLIST is recognised only inside an XPANDER, never
                        ' directly on the form.
                        Case "XPANDER"

                            For n = 0 To lcwFormulario.Controls(i).Controls.Count() - 1
                                Dim lcCtrlCollectionName1 As String = lcwFormulario.Controls(i).Controls(n).Name
                                Dim lcCtrlName1 As String = lcwFormulario.Controls(i).Controls(n).GetType().Name.ToUpperInvariant
                                ' At this second level a GROUPBOX, PANEL or TABCONTROL inside an
                                ' XPANDER is not matched, so its inputs are not processed.
                                Select Case lcCtrlName1
                                    Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                        '****************
                                        'Start 
                                        ' 2 nivel 
                                        '****************
                                        SetControlsTableCtrlDetail(lcwFormulario.Controls(i).Controls(n), BAccion, bcStrNombreTabla)
                                    ' An XPANDER inside an XPANDER is opened one more level, and
                                    ' only leaves are taken from it; a third nested XPANDER stops
                                    ' the walk.
                                    Case "XPANDER"
                                        '****************
                                        'Start 
                                        ' 3 nivel 
                                        '****************
                                        For ncountconta = 0 To lcwFormulario.Controls(i).Controls(n).Controls.Count() - 1
                                            Dim lcCtrlCollectionName2 As String = lcwFormulario.Controls(i).Controls(n).Controls(ncountconta).Name
                                            Dim lcCtrlName2 As String = lcwFormulario.Controls(i).Controls(n).Controls(ncountconta).GetType().Name.ToUpperInvariant
                                            Select Case lcCtrlName2
                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                    SetControlsTableCtrlDetail(lcwFormulario.Controls(i).Controls(n).Controls(ncountconta), BAccion, bcStrNombreTabla)
                                            End Select
                                        Next
                                    ' XPANDERLIST is the only path that reaches a fourth level:
                                    ' form, XPANDER, XPANDERLIST, XPANDER, leaf.
                                    Case "XPANDERLIST"
                                        For ncountop = 0 To lcwFormulario.Controls(i).Controls(n).Controls.Count() - 1
                                            Dim lcCtrlCollectionName2 As String = lcwFormulario.Controls(i).Controls(n).Controls(ncountop).Name
                                            Dim lcCtrlName2 As String = lcwFormulario.Controls(i).Controls(n).Controls(ncountop).GetType().Name.ToUpperInvariant
                                            Select Case lcCtrlName2
                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                    '****************
                                                    'Start 
                                                    ' 3 nivel 
                                                    '****************
                                                    SetControlsTableCtrlDetail(lcwFormulario.Controls(i).Controls(n).Controls(ncountop), BAccion, bcStrNombreTabla)
                                                ' An XPANDER found inside the list is opened once
                                                ' more; its own containers are not examined.
                                                Case "XPANDER"
                                                    '****************
                                                    'Start 
                                                    ' 4 nivel 
                                                    '****************
                                                    For o = 0 To lcwFormulario.Controls(i).Controls(n).Controls(ncountop).Controls.Count() - 1
                                                        Dim lcCtrlCollectionName3 As String = lcwFormulario.Controls(i).Controls(n).Controls(ncountop).Controls(o).Name
                                                        Dim lcCtrlName3 As String = lcwFormulario.Controls(i).Controls(n).Controls(ncountop).Controls(o).GetType().Name.ToUpperInvariant
                                                        Select Case lcCtrlName3
                                                            Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                                SetControlsTableCtrlDetail(lcwFormulario.Controls(i).Controls(n).Controls(ncountop).Controls(o), BAccion, bcStrNombreTabla)
                                                        End Select
                                                    Next
                                            End Select
                                        Next
                                End Select
                            Next
                        ' Only TABPAGE children of a TabControl are opened; any other child type
                        ' is ignored. Leaves directly on a TabControl are therefore never passed
                        ' on.
                        Case "TABCONTROL"
                            '****************
                            'Start ' 1 nivel 
                            '****************
                            For j = 0 To lcwFormulario.Controls(i).Controls.Count() - 1
                                Dim lcCtrlCollectionName1 As String = lcwFormulario.Controls(i).Controls(j).Name
                                Dim lcCtrlName1 As String = lcwFormulario.Controls(i).Controls(j).GetType().Name.ToUpperInvariant
                                Select Case lcCtrlName1
                                    ' Inside each page, leaves are handled directly, and a
                                    ' GROUPBOX is opened one further level. A PANEL or TABCONTROL
                                    ' on a page is not matched here.
                                    Case "TABPAGE"
                                        '****************
                                        'Start 
                                        ' 2 nivel 
                                        '****************
                                        For k = 0 To lcwFormulario.Controls(i).Controls(j).Controls.Count() - 1
                                            Dim lcCtrlCollectionName2 As String = lcwFormulario.Controls(i).Controls(j).Controls(k).Name
                                            Dim lcCtrlName2 As String = lcwFormulario.Controls(i).Controls(j).Controls(k).GetType().Name.ToUpperInvariant
                                            Select Case lcCtrlName2
                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                    '****************
                                                    'Start 
                                                    ' 3 nivel 
                                                    '****************
                                                    SetControlsTableCtrlDetail(lcwFormulario.Controls(i).Controls(j).Controls(k), BAccion, bcStrNombreTabla)
                                                ' m is free at this point because j and k hold the
                                                ' TabControl and page positions. For example, a
                                                ' TextBox in a GroupBox on the second page of a
                                                ' top-level TabControl is reached with j = 1, k at
                                                ' the GroupBox and m at the TextBox.
                                                Case "GROUPBOX"
                                                    '****************
                                                    'Start 
                                                    ' 3 nivel 
                                                    '****************
                                                    For m = 0 To lcwFormulario.Controls(i).Controls(j).Controls(k).Controls.Count() - 1
                                                        Dim lcCtrlCollectionName3 As String = lcwFormulario.Controls(i).Controls(j).Controls(k).Controls(m).Name
                                                        Dim lcCtrlName3 As String = lcwFormulario.Controls(i).Controls(j).Controls(k).Controls(m).GetType().Name.ToUpperInvariant
                                                        Select Case lcCtrlName3
                                                            ' A GroupBox on a tab page is opened only one level;
                                                            ' containers inside it are not examined.
                                                            Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                                '****************
                                                                'Start 
                                                                ' 4 nivel 
                                                                '****************
                                                                SetControlsTableCtrlDetail(lcwFormulario.Controls(i).Controls(j).Controls(k).Controls(m), BAccion, bcStrNombreTabla)
                                                        End Select
                                                    Next
                                            End Select
                                        Next

                                End Select
                            Next
                        ' A top-level GroupBox allows leaves and, one level down, a TABCONTROL,
                        ' PANEL or GROUPBOX. The counter order here is m, then j, then k, unlike
                        ' the TabControl branch, but each nested loop still has its own variable.
                        Case "GROUPBOX"
                            '****************
                            'Start 
                            ' 1 nivel 
                            '****************
                            For m = 0 To lcwFormulario.Controls(i).Controls.Count() - 1
                                Dim lcCtrlCollectionName1 As String = lcwFormulario.Controls(i).Controls(m).Name
                                Dim lcCtrlName1 As String = lcwFormulario.Controls(i).Controls(m).GetType().Name.ToUpperInvariant
                                Select Case lcCtrlName1
                                    Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                        '****************
                                        'Start 
                                        ' 2 nivel 
                                        '****************
                                        SetControlsTableCtrlDetail(lcwFormulario.Controls(i).Controls(m), BAccion, bcStrNombreTabla)
                                    ' On this path a TabControl inside a GroupBox is opened
                                    ' through its pages, and leaves on those pages are taken.
                                    Case "TABCONTROL"
                                        '****************
                                        'Start 
                                        ' 2 nivel 
                                        '****************
                                        For j = 0 To lcwFormulario.Controls(i).Controls(m).Controls.Count() - 1
                                            Dim lcCtrlCollectionName2 As String = lcwFormulario.Controls(i).Controls(m).Controls(j).Name
                                            Dim lcCtrlName2 As String = lcwFormulario.Controls(i).Controls(m).Controls(j).GetType().Name.ToUpperInvariant
                                            Select Case lcCtrlName2
                                                ' Only leaves on the page are handled at this depth;
                                                ' a GroupBox on a page inside a GroupBox is not
                                                ' opened, unlike the top-level TabControl case.
                                                Case "TABPAGE"
                                                    '****************
                                                    'Start 
                                                    ' 3 nivel 
                                                    '****************
                                                    For k = 0 To lcwFormulario.Controls(i).Controls(m).Controls(j).Controls.Count() - 1
                                                        Dim lcCtrlCollectionName3 As String = lcwFormulario.Controls(i).Controls(m).Controls(j).Controls(k).Name
                                                        Dim lcCtrlName3 As String = lcwFormulario.Controls(i).Controls(m).Controls(j).Controls(k).GetType().Name.ToUpperInvariant
                                                        Select Case lcCtrlName3
                                                            Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                                '****************
                                                                'Start 
                                                                ' 4 nivel 
                                                                '****************
                                                                SetControlsTableCtrlDetail(lcwFormulario.Controls(i).Controls(m).Controls(j).Controls(k), BAccion, bcStrNombreTabla)
                                                        End Select
                                                    Next
                                            End Select
                                        Next
                                    ' A Panel inside a GroupBox is scanned for leaves only.
                                    Case "PANEL"
                                        '****************
                                        'Start 
                                        ' 2 nivel 
                                        '****************
                                        For j = 0 To lcwFormulario.Controls(i).Controls(m).Controls.Count() - 1
                                            Dim lcCtrlCollectionName2 As String = lcwFormulario.Controls(i).Controls(m).Controls(j).Name
                                            Dim lcCtrlName2 As String = lcwFormulario.Controls(i).Controls(m).Controls(j).GetType().Name.ToUpperInvariant
                                            Select Case lcCtrlName2
                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                    SetControlsTableCtrlDetail(lcwFormulario.Controls(i).Controls(m).Controls(j), BAccion, bcStrNombreTabla)
                                            End Select
                                        Next
                                    ' A GroupBox nested in a GroupBox is scanned one level for
                                    ' leaves only; a third GroupBox inside it stops the walk.
                                    Case "GROUPBOX"
                                        '****************
                                        'Start 
                                        ' 2 nivel 
                                        '****************
                                        For j = 0 To lcwFormulario.Controls(i).Controls(m).Controls.Count() - 1
                                            Dim lcCtrlCollectionName2 As String = lcwFormulario.Controls(i).Controls(m).Controls(j).Name
                                            Dim lcCtrlName2 As String = lcwFormulario.Controls(i).Controls(m).Controls(j).GetType().Name.ToUpperInvariant
                                            Select Case lcCtrlName2
                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                    SetControlsTableCtrlDetail(lcwFormulario.Controls(i).Controls(m).Controls(j), BAccion, bcStrNombreTabla)
                                            End Select
                                        Next
                                End Select
                            Next
                        ' A top-level Panel uses the same inner pattern as a top-level GroupBox:
                        ' leaves, then TABCONTROL pages, PANEL and GROUPBOX one level down. For
                        ' example, a form with a Panel holding a GroupBox holding a ComboBox
                        ' reaches the ComboBox with i at the Panel, m at the GroupBox and j at the
                        ' ComboBox.
                        Case "PANEL"
                            ' nivel 0 

                            For m = 0 To lcwFormulario.Controls(i).Controls.Count() - 1
                                Dim lcCtrlCollectionName1 As String = lcwFormulario.Controls(i).Controls(m).Name
                                Dim lcCtrlName1 As String = lcwFormulario.Controls(i).Controls(m).GetType().Name.ToUpperInvariant
                                Select Case lcCtrlName1
                                    ' Leaves sitting directly on the Panel are passed on here,
                                    ' before any nested containers in the same Panel are visited,
                                    ' because children are processed in collection order.
                                    Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                        '****************
                                        'Start 
                                        ' 1 nivel 
                                        '****************
                                        SetControlsTableCtrlDetail(lcwFormulario.Controls(i).Controls(m), BAccion, bcStrNombreTabla)
                                    ' A TabControl inside a Panel is opened through its TABPAGE
                                    ' children only; leaves placed directly on the TabControl are
                                    ' skipped.
                                    Case "TABCONTROL"
                                        '****************
                                        'Start 
                                        ' 2 nivel 
                                        '****************
                                        For j = 0 To lcwFormulario.Controls(i).Controls(m).Controls.Count() - 1
                                            Dim lcCtrlCollectionName2 As String = lcwFormulario.Controls(i).Controls(m).Controls(j).Name
                                            Dim lcCtrlName2 As String = lcwFormulario.Controls(i).Controls(m).Controls(j).GetType().Name.ToUpperInvariant
                                            Select Case lcCtrlName2
                                                ' Page contents are taken one level deep; a GroupBox
                                                ' or Panel on such a page is not opened, so its
                                                ' inputs are left unchanged.
                                                Case "TABPAGE"
                                                    '****************
                                                    'Start 
                                                    ' 3 nivel 
                                                    '****************
                                                    For k = 0 To lcwFormulario.Controls(i).Controls(m).Controls(j).Controls.Count() - 1
                                                        Dim lcCtrlCollectionName3 As String = lcwFormulario.Controls(i).Controls(m).Controls(j).Controls(k).Name
                                                        Dim lcCtrlName3 As String = lcwFormulario.Controls(i).Controls(m).Controls(j).Controls(k).GetType().Name.ToUpperInvariant
                                                        Select Case lcCtrlName3
                                                            Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                                SetControlsTableCtrlDetail(lcwFormulario.Controls(i).Controls(m).Controls(j).Controls(k), BAccion, bcStrNombreTabla)
                                                        End Select
                                                    Next
                                            End Select

                                        Next
                                    ' A Panel inside a Panel is scanned for leaves only; deeper
                                    ' containers in it are not reached.
                                    Case "PANEL"
                                        '****************
                                        'Start 
                                        ' 2 nivel 
                                        '****************
                                        For j = 0 To lcwFormulario.Controls(i).Controls(m).Controls.Count() - 1
                                            Dim lcCtrlCollectionName2 As String = lcwFormulario.Controls(i).Controls(m).Controls(j).Name
                                            Dim lcCtrlName2 As String = lcwFormulario.Controls(i).Controls(m).Controls(j).GetType().Name.ToUpperInvariant
                                            Select Case lcCtrlName2
                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                    SetControlsTableCtrlDetail(lcwFormulario.Controls(i).Controls(m).Controls(j), BAccion, bcStrNombreTabla)
                                            End Select
                                        Next
                                    ' A GroupBox inside a Panel is handled the same way as a Panel
                                    ' inside a Panel: one level, leaves only.
                                    Case "GROUPBOX"
                                        '****************
                                        'Start 
                                        ' 2 nivel 
                                        '****************
                                        For j = 0 To lcwFormulario.Controls(i).Controls(m).Controls.Count() - 1
                                            Dim lcCtrlCollectionName2 As String = lcwFormulario.Controls(i).Controls(m).Controls(j).Name
                                            Dim lcCtrlName2 As String = lcwFormulario.Controls(i).Controls(m).Controls(j).GetType().Name.ToUpperInvariant
                                            Select Case lcCtrlName2
                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                    SetControlsTableCtrlDetail(lcwFormulario.Controls(i).Controls(m).Controls(j), BAccion, bcStrNombreTabla)
                                            End Select
                                        Next

                                End Select
                            Next

                    End Select
                Next
            End If


        Catch ex As Exception
            ' Any exception thrown during the walk, including one raised inside
            ' SetControlsTableCtrlDetail, ends the whole traversal. Controls already visited keep
            ' whatever changes they received, and later controls are left as they were. The caller
            ' gets no exception or return value, only this message box with the exception text.
            MessageBox.Show("Error seteando los controles por tablas " & strMensajefila & " control antes de error   " & ex.Message)
        End Try

    End Sub

End Module
