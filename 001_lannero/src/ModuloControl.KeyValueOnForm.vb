''' <summary>
''' Searches a Windows Forms form for the first input control that yields a key value, and returns
''' that value as a string. AsignarValorKeyTabla walks the form's control tree depth-first,
''' following the order of each Controls collection. It hands every recognised input control,
''' together with the unchanged key type, to SetValueKeyTableCtrlDetail. A result of "-1" after
''' trimming means "not this control", so the walk moves on. Any other result ends the search at
''' once. Only fixed container shapes are followed (XPANDER, XPANDERLIST, TABCONTROL/TABPAGE,
''' GROUPBOX, PANEL), each to a set depth.
''' </summary>
Module ModuloControl

    'BUSCA EL CONTROL EN EL FORMULARIO PARA SACAR EL CAMPO CORRESPONDIENTE A LA KEY DE LA TABLA
    Function AsignarValorKeyTabla(ByVal lcwFormulario As System.Windows.Forms.Form, ByVal bcStrTipoKey As String) As String

        ' Holds the latest helper result; it decides whether the walk continues or returns.
        Dim lcStrValorKey As String
        ' One loop index per nesting position. liI_K, liI_L and liI_N are reused by sibling
        ' branches, which works because those loops never run at the same time.
        Dim liI_H As Integer
        Dim liI_I As Integer
        Dim liI_J As Integer
        Dim liI_K As Integer
        Dim liI_L As Integer
        Dim liI_M As Integer
        Dim liI_N As Integer
        Dim liI_O As Integer


        ' Any exception thrown during the walk, including one from SetValueKeyTableCtrlDetail,
        ' lands in the Catch below and ends the search.
        Try

            ' Controls are checked in collection order and the first non-"-1" result wins. For
            ' example, if Controls(0) and Controls(1) would both yield a value, only Controls(0)'s
            ' value is returned and Controls(1) is never passed to the helper.
            For liI_I = 0 To lcwFormulario.Controls.Count - 1

                ' Matching uses only the short class name, uppercased with the invariant culture.
                ' The namespace is ignored, and a subclass whose class name differs from these
                ' strings falls through every Case and is skipped.
                Select Case lcwFormulario.Controls(liI_I).GetType.Name.ToUpperInvariant

                    ' The same leaf-type list is repeated at every depth below, so a new input
                    ' type must be added to each copy to be found everywhere.
                    Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                        lcStrValorKey = SetValueKeyTableCtrlDetail(lcwFormulario.Controls(liI_I), bcStrTipoKey)
                        ' Trim makes " -1 " count as the skip value too. An empty string is not
                        ' "-1", so it is returned as a found key.
                        If lcStrValorKey.Trim = "-1" Then
                            ' Inside Select Case, Continue For targets the innermost enclosing
                            ' For, which here is the top-level loop, so the next sibling control
                            ' is tried.
                            Continue For
                        Else
                            Return lcStrValorKey
                        End If

                    ' Under an XPANDER, direct leaves are checked, then a nested XPANDER's leaves,
                    ' then an XPANDERLIST's leaves and the leaves of any XPANDER inside that list.
                    Case "XPANDER"

                        For liI_M = 0 To lcwFormulario.Controls(liI_I).Controls.Count - 1
                            Select Case lcwFormulario.Controls(liI_I).Controls(liI_M).GetType.Name.ToUpperInvariant

                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                    lcStrValorKey = SetValueKeyTableCtrlDetail(lcwFormulario.Controls(liI_I).Controls(liI_M), bcStrTipoKey)
                                    If lcStrValorKey.Trim = "-1" Then
                                        ' This Continue For advances liI_M, the loop over the
                                        ' XPANDER's children.
                                        Continue For
                                    Else
                                        Return lcStrValorKey
                                    End If

                                Case "XPANDER"
                                    ' A nested XPANDER is scanned for leaf controls only; any
                                    ' container inside it matches no Case and is skipped.
                                    For liI_N = 0 To lcwFormulario.Controls(liI_I).Controls(liI_M).Controls.Count - 1
                                        Select Case lcwFormulario.Controls(liI_I).Controls(liI_M).Controls(liI_N).GetType.Name.ToUpperInvariant

                                            Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                lcStrValorKey = SetValueKeyTableCtrlDetail(lcwFormulario.Controls(liI_I).Controls(liI_M).Controls(liI_N), bcStrTipoKey)
                                                If lcStrValorKey.Trim = "-1" Then
                                                    Continue For
                                                Else
                                                    Return lcStrValorKey
                                                End If

                                        End Select
                                    Next

                                ' An XPANDERLIST is scanned with its own index, liI_O, because
                                ' liI_N is still needed for an XPANDER nested inside the list.
                                Case "XPANDERLIST"
                                    For liI_O = 0 To lcwFormulario.Controls(liI_I).Controls(liI_M).Controls.Count - 1
                                        Select Case lcwFormulario.Controls(liI_I).Controls(liI_M).Controls(liI_O).GetType.Name.ToUpperInvariant

                                            Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                lcStrValorKey = SetValueKeyTableCtrlDetail(lcwFormulario.Controls(liI_I).Controls(liI_M).Controls(liI_O), bcStrTipoKey)
                                                If lcStrValorKey.Trim = "-1" Then
                                                    Continue For
                                                Else
                                                    Return lcStrValorKey
                                                End If

                                            Case "XPANDER"
                                                ' Here liI_N is reused for the XPANDER inside the
                                                ' list; the loop at the nested-XPANDER branch above
                                                ' cannot be running at the same time.
                                                For liI_N = 0 To lcwFormulario.Controls(liI_I).Controls(liI_M).Controls(liI_O).Controls.Count - 1
                                                    Select Case lcwFormulario.Controls(liI_I).Controls(liI_M).Controls(liI_O).Controls(liI_N).GetType.Name.ToUpperInvariant

                                                        Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                            lcStrValorKey = SetValueKeyTableCtrlDetail(lcwFormulario.Controls(liI_I).Controls(liI_M).Controls(liI_O).Controls(liI_N), bcStrTipoKey)
                                                            If lcStrValorKey.Trim = "-1" Then
                                                                Continue For
                                                            Else
                                                                Return lcStrValorKey
                                                            End If

                                                        ' Has the same effect as having no Case Else: the
                                                        ' next child of this XPANDER is tried.
                                                        Case Else
                                                            Continue For
                                                    End Select
                                                Next

                                            ' Any other type inside the XPANDERLIST is skipped.
                                            Case Else
                                                Continue For
                                        End Select
                                    Next
                                ' Any other type directly under the top-level XPANDER, for example
                                ' a GROUPBOX, is skipped without looking inside it.
                                Case Else
                                    Continue For
                            End Select
                        Next

                    ' Only TABPAGE children of a TabControl are examined. Inside each page, leaves
                    ' are checked and GroupBoxes are opened one level further.
                    Case "TABCONTROL"

                        For liI_J = 0 To lcwFormulario.Controls(liI_I).Controls.Count - 1
                            ' Only children whose class name is TABPAGE are examined; the type
                            ' test uses the same short-name rule as the Select Case statements.
                            If lcwFormulario.Controls(liI_I).Controls(liI_J).GetType.Name.ToUpperInvariant = "TABPAGE" Then
                                For liI_K = 0 To lcwFormulario.Controls(liI_I).Controls(liI_J).Controls.Count - 1
                                    Select Case lcwFormulario.Controls(liI_I).Controls(liI_J).Controls(liI_K).GetType.Name.ToUpperInvariant
                                        Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                            lcStrValorKey = SetValueKeyTableCtrlDetail(lcwFormulario.Controls(liI_I).Controls(liI_J).Controls(liI_K), bcStrTipoKey)
                                            If lcStrValorKey.Trim = "-1" Then
                                                Continue For
                                            Else
                                                Return lcStrValorKey
                                            End If

                                        ' A GroupBox on a tab page is scanned for leaf controls
                                        ' only; containers inside it are ignored.
                                        Case "GROUPBOX"
                                            For liI_L = 0 To lcwFormulario.Controls(liI_I).Controls(liI_J).Controls(liI_K).Controls.Count - 1
                                                Select Case lcwFormulario.Controls(liI_I).Controls(liI_J).Controls(liI_K).Controls(liI_L).GetType.Name.ToUpperInvariant

                                                    Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                        lcStrValorKey = SetValueKeyTableCtrlDetail(lcwFormulario.Controls(liI_I).Controls(liI_J).Controls(liI_K).Controls(liI_L), bcStrTipoKey)
                                                        If lcStrValorKey.Trim = "-1" Then
                                                            Continue For
                                                        Else
                                                            Return lcStrValorKey
                                                        End If

                                                End Select
                                            Next
                                    End Select
                                Next

                            End If
                        Next

                    ' A top-level GroupBox is scanned for leaves, for TabControls (leaves on their
                    ' pages only) and for Panels (leaves only). A GroupBox nested in it matches no
                    ' Case and is not opened.
                    Case "GROUPBOX"

                        For liI_H = 0 To lcwFormulario.Controls(liI_I).Controls.Count - 1
                            Select Case lcwFormulario.Controls(liI_I).Controls(liI_H).GetType.Name.ToUpperInvariant

                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                    lcStrValorKey = SetValueKeyTableCtrlDetail(lcwFormulario.Controls(liI_I).Controls(liI_H), bcStrTipoKey)
                                    If lcStrValorKey.Trim = "-1" Then
                                        Continue For
                                    Else
                                        Return lcStrValorKey
                                    End If

                                ' A TabControl inside a GroupBox is only followed into its TABPAGE
                                ' children, and on each page only leaf controls are checked.
                                Case "TABCONTROL"
                                    For liI_K = 0 To lcwFormulario.Controls(liI_I).Controls(liI_H).Controls.Count - 1
                                        If lcwFormulario.Controls(liI_I).Controls(liI_H).Controls(liI_K).GetType.Name.ToUpperInvariant = "TABPAGE" Then
                                            For liI_L = 0 To lcwFormulario.Controls(liI_I).Controls(liI_H).Controls(liI_K).Controls.Count - 1
                                                Select Case lcwFormulario.Controls(liI_I).Controls(liI_H).Controls(liI_K).Controls(liI_L).GetType.Name.ToUpperInvariant
                                                    Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                        lcStrValorKey = SetValueKeyTableCtrlDetail(lcwFormulario.Controls(liI_I).Controls(liI_H).Controls(liI_K).Controls(liI_L), bcStrTipoKey)
                                                        If lcStrValorKey.Trim = "-1" Then
                                                            Continue For
                                                        Else
                                                            Return lcStrValorKey
                                                        End If

                                                End Select
                                            Next
                                        End If
                                    Next

                                ' A Panel inside a GroupBox is scanned one level deep for leaf
                                ' controls.
                                Case "PANEL"
                                    For liI_K = 0 To lcwFormulario.Controls(liI_I).Controls(liI_H).Controls.Count - 1
                                        Select Case lcwFormulario.Controls(liI_I).Controls(liI_H).Controls(liI_K).GetType.Name.ToUpperInvariant
                                            Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                lcStrValorKey = SetValueKeyTableCtrlDetail(lcwFormulario.Controls(liI_I).Controls(liI_H).Controls(liI_K), bcStrTipoKey)
                                                If lcStrValorKey.Trim = "-1" Then
                                                    Continue For
                                                Else
                                                    Return lcStrValorKey
                                                End If

                                        End Select
                                    Next

                                ' Any other child type is skipped, and the loop moves to the next
                                ' child of the GroupBox.
                                Case Else

                            End Select
                        Next

                    ' A top-level Panel is scanned for leaves, TabControls, Panels and GroupBoxes,
                    ' and each nested container is opened one level. For example, if a Panel at
                    ' index 0 holds a TextBox yielding "-1" and then a ComboBox yielding "15", the
                    ' TextBox is skipped, "15" is returned, and later top-level controls are never
                    ' visited.
                    Case "PANEL"

                        For liI_H = 0 To lcwFormulario.Controls(liI_I).Controls.Count - 1

                            Select Case lcwFormulario.Controls(liI_I).Controls(liI_H).GetType.Name.ToUpperInvariant

                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                    lcStrValorKey = SetValueKeyTableCtrlDetail(lcwFormulario.Controls(liI_I).Controls(liI_H), bcStrTipoKey)
                                    If lcStrValorKey.Trim = "-1" Then
                                        Continue For
                                    Else
                                        Return lcStrValorKey
                                    End If

                                ' For a TabControl inside a Panel, only its TABPAGE children are
                                ' opened, and on each page only leaf controls are checked.
                                Case "TABCONTROL"
                                    For liI_K = 0 To lcwFormulario.Controls(liI_I).Controls(liI_H).Controls.Count - 1
                                        If lcwFormulario.Controls(liI_I).Controls(liI_H).Controls(liI_K).GetType.Name.ToUpperInvariant = "TABPAGE" Then
                                            For liI_L = 0 To lcwFormulario.Controls(liI_I).Controls(liI_H).Controls(liI_K).Controls.Count - 1
                                                Select Case lcwFormulario.Controls(liI_I).Controls(liI_H).Controls(liI_K).Controls(liI_L).GetType.Name.ToUpperInvariant

                                                    Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                        lcStrValorKey = SetValueKeyTableCtrlDetail(lcwFormulario.Controls(liI_I).Controls(liI_H).Controls(liI_K).Controls(liI_L), bcStrTipoKey)
                                                        If lcStrValorKey.Trim = "-1" Then
                                                            Continue For
                                                        Else
                                                            Return lcStrValorKey
                                                        End If

                                                End Select
                                            Next
                                        End If
                                    Next

                                ' A Panel nested in a Panel is checked for leaves only.
                                Case "PANEL"
                                    For liI_K = 0 To lcwFormulario.Controls(liI_I).Controls(liI_H).Controls.Count - 1
                                        Select Case lcwFormulario.Controls(liI_I).Controls(liI_H).Controls(liI_K).GetType.Name.ToUpperInvariant
                                            Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                lcStrValorKey = SetValueKeyTableCtrlDetail(lcwFormulario.Controls(liI_I).Controls(liI_H).Controls(liI_K), bcStrTipoKey)
                                                If lcStrValorKey.Trim = "-1" Then
                                                    Continue For
                                                Else
                                                    Return lcStrValorKey
                                                End If

                                        End Select
                                    Next

                                ' A GroupBox inside a Panel is checked for leaves only; unlike the
                                ' GroupBox on a tab page, nothing below it is opened.
                                Case "GROUPBOX"
                                    For liI_K = 0 To lcwFormulario.Controls(liI_I).Controls(liI_H).Controls.Count - 1
                                        Select Case lcwFormulario.Controls(liI_I).Controls(liI_H).Controls(liI_K).GetType.Name.ToUpperInvariant
                                            Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                lcStrValorKey = SetValueKeyTableCtrlDetail(lcwFormulario.Controls(liI_I).Controls(liI_H).Controls(liI_K), bcStrTipoKey)
                                                If lcStrValorKey.Trim = "-1" Then
                                                    Continue For
                                                Else
                                                    Return lcStrValorKey
                                                End If

                                        End Select
                                    Next
                            End Select
                        Next
                End Select

            Next

        Catch ex As Exception
            ' The user is shown the exception text. Execution then leaves the Catch and reaches
            ' Return Nothing, so the caller gets the same result as when no key was found.
            MessageBox.Show("Error buscando el campo " & ex.Message)
        End Try

        ' Reached when the form has no controls, when every recognised control yielded "-1", or
        ' after an exception. Callers must test for Nothing, because no error value is returned.
        Return Nothing

    End Function

End Module
