' Finds the first data-entry control on a form that produces a key value for the requested key
' type, and returns that value, or Nothing when no control does. AsignarKeyTabla walks the form's
' Controls collection depth first, in index order, through a fixed set of container shapes:
' Xpander, XpanderList, TabControl with TabPage, GroupBox and Panel. Each control whose type name
' is in the data-control list goes to SetKeyTableCtrlDetail together with the key type. A result
' of "-1" after trimming means that control did not apply and the walk goes on, while any other
' result ends the search at once. Any exception during the walk is shown in a message box, and the
' function then returns Nothing.
Partial Module ModuloControl


    ''' <summary>
    ''' The key type string goes unchanged to SetKeyTableCtrlDetail and is never read here, so any
    ''' handling of "N", "C" or "T" happens only in that call. Callers get Nothing in three cases,
    ''' which they cannot tell apart: an empty form, a walk where every control refused, or an
    ''' exception.
    ''' </summary>
    Function AsignarKeyTabla(ByVal lcwFormulario As System.Windows.Forms.Form, ByVal bcStrTipoKey As String) As String
        'Rutina para asignar nuevo valor de numero principalmente para el ingreso de registros. Recibe la tabla y el tipo de key a colocar, "N" para valor entero, "C" para valor 
        'caracter y pade con ceros, "T" para guardar la fecha y hora actual
        Try 'Controlar los objetos de tipo textbox
            Dim liNumDet, m1, m2, m3, m4, m5, m6, m7 As Integer
            Dim lcResultado As String
            ' Like every For bound below, this count is read once when its loop starts, so each
            ' level scans the children that exist at the moment that level is entered.
            Dim liLimite As Integer = lcwFormulario.Controls.Count
            ' A form with no direct child controls returns Nothing at once, the same value a
            ' fruitless search gives.
            If liLimite > 0 Then 'Verificar que haya por lo menos un elemento en el formulario 
                For m1 = 0 To liLimite - 1 'Comenzar a revisar desde el primer elemento del formulario hasta el último
                    'Buscar en los controles del formulario elementos de control de datos.
                    Select Case lcwFormulario.Controls(m1).GetType.Name.ToUpperInvariant()
                        ' Matching uses the exact runtime class name, upper-cased, so a control
                        ' derived from TextBox under another class name falls through every Case
                        ' and is neither asked for a key nor searched inside. The same nine names
                        ' are repeated at every nesting level, so adding a control type means
                        ' editing each of these Case lines.
                        Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                            ' Controls are tried in collection index order, and a control is tried
                            ' before any container that comes after it, so the first accepting
                            ' control in that order decides the key.
                            lcResultado = SetKeyTableCtrlDetail(lcwFormulario.Controls(m1), bcStrTipoKey)
                            ' Trim strips surrounding spaces, so " -1 " also counts as a refusal.
                            ' Trim turns Nothing into an empty string, which differs from "-1", so
                            ' a Nothing from the helper also stops the search and is returned as
                            ' is.
                            If Trim(lcResultado) <> "-1" Then
                                Return lcResultado
                            End If
                        ' Only the Xpander's direct children are examined. A child Xpander or
                        ' XpanderList is opened one level further, but a GroupBox, Panel or
                        ' TabControl inside an Xpander is not entered.
                        Case "XPANDER"
                            For m2 = 0 To lcwFormulario.Controls(m1).Controls.Count - 1
                                Select Case lcwFormulario.Controls(m1).Controls(m2).GetType.Name.ToUpperInvariant()
                                    Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                        lcResultado = SetKeyTableCtrlDetail(lcwFormulario.Controls(m1).Controls(m2), bcStrTipoKey)
                                        If Trim(lcResultado) <> "-1" Then
                                            Return lcResultado
                                        End If
                                    ' Example path: form, then Xpander, then Xpander, then
                                    ' TextBox; the TextBox reaches the helper as
                                    ' Controls(m1).Controls(m2).Controls(m3). Containers inside
                                    ' this inner Xpander are not opened.
                                    Case "XPANDER"
                                        'Xpander dentro de xpander
                                        For m3 = 0 To lcwFormulario.Controls(m1).Controls(m2).Controls.Count - 1
                                            Select Case lcwFormulario.Controls(m1).Controls(m2).Controls(m3).GetType.Name.ToUpperInvariant()
                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                    lcResultado = SetKeyTableCtrlDetail(lcwFormulario.Controls(m1).Controls(m2).Controls(m3), bcStrTipoKey)
                                                    If Trim(lcResultado) <> "-1" Then
                                                        Return lcResultado
                                                    End If
                                            End Select
                                        Next
                                    ' Inside an XpanderList that sits in an Xpander, data controls
                                    ' are tried directly and each child Xpander is opened one more
                                    ' level. This gives the deepest path in the routine: form,
                                    ' Xpander, XpanderList, Xpander, control.
                                    Case "XPANDERLIST"
                                        'Xpander dentro de xpander list anidado en Xpander
                                        For m2A = 0 To lcwFormulario.Controls(m1).Controls(m2).Controls.Count - 1
                                            Select Case lcwFormulario.Controls(m1).Controls(m2).Controls(m2A).GetType.Name.ToUpperInvariant()
                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                    lcResultado = SetKeyTableCtrlDetail(lcwFormulario.Controls(m1).Controls(m2).Controls(m2A), bcStrTipoKey)
                                                    If Trim(lcResultado) <> "-1" Then
                                                        Return lcResultado
                                                    End If
                                                Case "XPANDER"
                                                    For m2B = 0 To lcwFormulario.Controls(m1).Controls(m2).Controls(m2A).Controls.Count - 1
                                                        Select Case lcwFormulario.Controls(m1).Controls(m2).Controls(m2A).Controls(m2B).GetType.Name.ToUpperInvariant()
                                                            Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                                lcResultado = SetKeyTableCtrlDetail(lcwFormulario.Controls(m1).Controls(m2).Controls(m2A).Controls(m2B), bcStrTipoKey)
                                                                If Trim(lcResultado) <> "-1" Then
                                                                    Return lcResultado
                                                                End If
                                                        End Select
                                                    Next
                                            End Select
                                        Next
                                End Select
                            Next
                        ' Only TabPage children of a TabControl are examined. Every page is
                        ' scanned in index order, not just the selected one, so a matching control
                        ' on a hidden tab is still found.
                        Case "TABCONTROL"
                            For m2 = 0 To lcwFormulario.Controls(m1).Controls.Count - 1
                                Select Case lcwFormulario.Controls(m1).Controls(m2).GetType.Name.ToUpperInvariant()
                                    Case "TABPAGE"
                                        For m3 = 0 To lcwFormulario.Controls(m1).Controls(m2).Controls.Count - 1
                                            Select Case lcwFormulario.Controls(m1).Controls(m2).Controls(m3).GetType.Name.ToUpperInvariant()
                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                    lcResultado = SetKeyTableCtrlDetail(lcwFormulario.Controls(m1).Controls(m2).Controls(m3), bcStrTipoKey)
                                                    If Trim(lcResultado) <> "-1" Then
                                                        Return lcResultado
                                                    End If
                                                ' A GroupBox placed on a tab page is opened one
                                                ' level only, so containers inside it are not
                                                ' searched.
                                                Case "GROUPBOX"
                                                    'GROUPBOX DENTRO DE TABCONTROL
                                                    For m4 = 0 To lcwFormulario.Controls(m1).Controls(m2).Controls(m3).Controls.Count - 1
                                                        Select Case lcwFormulario.Controls(m1).Controls(m2).Controls(m3).Controls(m4).GetType.Name.ToUpperInvariant()
                                                            Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                                lcResultado = SetKeyTableCtrlDetail(lcwFormulario.Controls(m1).Controls(m2).Controls(m3).Controls(m4), bcStrTipoKey)
                                                                If Trim(lcResultado) <> "-1" Then
                                                                    Return lcResultado
                                                                End If
                                                        End Select
                                                    Next
                                            End Select
                                        Next
                                End Select
                            Next
                        ' A top-level GroupBox may hold data controls directly, or a TabControl,
                        ' Panel or GroupBox whose contents are scanned one level further.
                        Case "GROUPBOX"
                            For m2A = 0 To lcwFormulario.Controls(m1).Controls.Count - 1
                                Select Case lcwFormulario.Controls(m1).Controls(m2A).GetType.Name.ToUpperInvariant()
                                    Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                        lcResultado = SetKeyTableCtrlDetail(lcwFormulario.Controls(m1).Controls(m2A), bcStrTipoKey)
                                        If Trim(lcResultado) <> "-1" Then
                                            Return lcResultado
                                        End If
                                    ' Example path: form, GroupBox, TabControl, TabPage, TextBox.
                                    ' The TextBox reaches the helper as
                                    ' Controls(m1).Controls(m2A).Controls(m2B).Controls(m2C), and
                                    ' only TabPage children of this TabControl are looked into.
                                    Case "TABCONTROL"
                                        'Tabcontrol dentro de Groupbox
                                        For m2B = 0 To lcwFormulario.Controls(m1).Controls(m2A).Controls.Count - 1
                                            Select Case lcwFormulario.Controls(m1).Controls(m2A).Controls(m2B).GetType.Name.ToUpperInvariant()
                                                Case "TABPAGE"
                                                    For m2C = 0 To lcwFormulario.Controls(m1).Controls(m2A).Controls(m2B).Controls.Count - 1
                                                        Select Case lcwFormulario.Controls(m1).Controls(m2A).Controls(m2B).Controls(m2C).GetType.Name.ToUpperInvariant()
                                                            Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                                lcResultado = SetKeyTableCtrlDetail(lcwFormulario.Controls(m1).Controls(m2A).Controls(m2B).Controls(m2C), bcStrTipoKey)
                                                                If Trim(lcResultado) <> "-1" Then
                                                                    Return lcResultado
                                                                End If
                                                        End Select
                                                    Next
                                            End Select
                                        Next
                                    ' The Panel's direct children are tried in order, and any
                                    ' container inside this Panel is skipped.
                                    Case "PANEL"
                                        'Panel dentro de Groupbox
                                        For m2B = 0 To lcwFormulario.Controls(m1).Controls(m2A).Controls.Count - 1
                                            Select Case lcwFormulario.Controls(m1).Controls(m2A).Controls(m2B).GetType.Name.ToUpperInvariant()
                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                    lcResultado = SetKeyTableCtrlDetail(lcwFormulario.Controls(m1).Controls(m2A).Controls(m2B), bcStrTipoKey)
                                                    If Trim(lcResultado) <> "-1" Then
                                                        Return lcResultado
                                                    End If
                                            End Select
                                        Next
                                    ' This runs the same one-level scan as the Panel case above,
                                    ' so a container inside the inner GroupBox is not reached.
                                    Case "GROUPBOX"
                                        'Groupbox dentro de Groupbox
                                        For m2B = 0 To lcwFormulario.Controls(m1).Controls(m2A).Controls.Count - 1
                                            Select Case lcwFormulario.Controls(m1).Controls(m2A).Controls(m2B).GetType.Name.ToUpperInvariant()
                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                    lcResultado = SetKeyTableCtrlDetail(lcwFormulario.Controls(m1).Controls(m2A).Controls(m2B), bcStrTipoKey)
                                                    If Trim(lcResultado) <> "-1" Then
                                                        Return lcResultado
                                                    End If
                                            End Select
                                        Next
                                End Select
                            Next
                        ' A top-level Panel mirrors the GroupBox case, accepting TabControl, Panel
                        ' and GroupBox children. It uses m2 for the first level and m2A and m2B
                        ' below it.
                        Case "PANEL"
                            For m2 = 0 To lcwFormulario.Controls(m1).Controls.Count - 1
                                Select Case lcwFormulario.Controls(m1).Controls(m2).GetType.Name.ToUpperInvariant()
                                    Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                        lcResultado = SetKeyTableCtrlDetail(lcwFormulario.Controls(m1).Controls(m2), bcStrTipoKey)
                                        If Trim(lcResultado) <> "-1" Then
                                            Return lcResultado
                                        End If
                                    ' Example: form, Panel, TabControl, TabPage, ComboBox. If the
                                    ' helper returns "-1" for that ComboBox, the walk moves to the
                                    ' next control on the same page, then to the next page, then
                                    ' to the next child of the Panel.
                                    Case "TABCONTROL"
                                        'TabControl dentro de Panel
                                        For m2A = 0 To lcwFormulario.Controls(m1).Controls(m2).Controls.Count - 1
                                            Select Case lcwFormulario.Controls(m1).Controls(m2).Controls(m2A).GetType.Name.ToUpperInvariant()
                                                Case "TABPAGE"
                                                    For m2B = 0 To lcwFormulario.Controls(m1).Controls(m2).Controls(m2A).Controls.Count - 1
                                                        Select Case lcwFormulario.Controls(m1).Controls(m2).Controls(m2A).Controls(m2B).GetType.Name.ToUpperInvariant()
                                                            Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                                lcResultado = SetKeyTableCtrlDetail(lcwFormulario.Controls(m1).Controls(m2).Controls(m2A).Controls(m2B), bcStrTipoKey)
                                                                If Trim(lcResultado) <> "-1" Then
                                                                    Return lcResultado
                                                                End If
                                                        End Select
                                                    Next
                                            End Select
                                        Next
                                    ' Only the inner Panel's direct data controls are tried, and
                                    ' deeper containers are not opened.
                                    Case "PANEL"
                                        'Panel dentro de Panel
                                        For m2A = 0 To lcwFormulario.Controls(m1).Controls(m2).Controls.Count - 1
                                            Select Case lcwFormulario.Controls(m1).Controls(m2).Controls(m2A).GetType.Name.ToUpperInvariant()
                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                    lcResultado = SetKeyTableCtrlDetail(lcwFormulario.Controls(m1).Controls(m2).Controls(m2A), bcStrTipoKey)
                                                    If Trim(lcResultado) <> "-1" Then
                                                        Return lcResultado
                                                    End If
                                            End Select
                                        Next
                                    ' This is the same one-level scan for a GroupBox inside a
                                    ' Panel. A TabControl or Panel placed in this GroupBox is not
                                    ' entered.
                                    Case "GROUPBOX"
                                        'Groupbox dentro de Panel
                                        For m2A = 0 To lcwFormulario.Controls(m1).Controls(m2).Controls.Count - 1
                                            Select Case lcwFormulario.Controls(m1).Controls(m2).Controls(m2A).GetType.Name.ToUpperInvariant()
                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                    lcResultado = SetKeyTableCtrlDetail(lcwFormulario.Controls(m1).Controls(m2).Controls(m2A), bcStrTipoKey)
                                                    If Trim(lcResultado) <> "-1" Then
                                                        Return lcResultado
                                                    End If
                                            End Select
                                        Next
                                End Select
                            Next
                    End Select
                Next
            Else
                ' Reached only when the form has no controls at all, before any call to the
                ' helper.
                Return Nothing
            End If
        Catch ex As Exception
            ' The message shows only the exception text. The error is not rethrown, so execution
            ' falls through to the final Return and the caller sees the same Nothing as a search
            ' that found nothing.
            MessageBox.Show("Error buscando el campo " + ex.Message)
        End Try
        ' Reached after the full walk finds no accepting control, or after an exception has been
        ' reported, so Nothing here always means that no key was obtained.
        Return Nothing
    End Function

  
End Module
