' Walks a form's control tree to a fixed depth and passes each input-type control it finds to
' ClearControlsCtrlDetails. LimpiarControles matches each control by the upper-cased name of its
' runtime type and descends only through a fixed set of container paths: XPANDER and XPANDERLIST
' chains, TABCONTROL to TABPAGE (and from there into GROUPBOX, XPANDER and XPANDERLIST), GROUPBOX,
' and PANEL. A control is reached only if its chain of parents matches one of those spelled-out
' paths. Any exception stops the whole walk and is reported in a message box that carries the
' top-level control index.
Partial Module ModuloControl
    Public Sub LimpiarControles(ByVal wformulario As Form)
        ' i is declared outside the Try so the Catch block can still read it and report which
        ' top-level control was being processed when the failure happened; m is declared here too
        ' and serves as a loop index inside the XPANDERLIST and TABPAGE branches.
        Dim i, m As Int32
        Try

            ' These indexes are shared by several branches. Each branch runs to completion before
            ' another starts, so reusing j, k, contador and m in different branches does not
            ' clash.
            Dim j, k, contador, idxExp, idxSub, idxLista, idxItem, idxHijo, idxNieto As Int32


            ' With an empty form the loop is skipped and the method returns without showing
            ' anything.
            If wformulario.Controls.Count > 0 Then
                ' Only the form's own Controls collection is walked here. Children are reached
                ' solely through the nested Select Case branches below, not by recursion, so the
                ' nesting depth handled is exactly what those branches spell out.
                For i = 0 To wformulario.Controls.Count - 1
                    Dim nombrecontrol As String = wformulario.Controls(i).Name
                    ' Matching is on GetType.Name, the simple class name. A derived control with a
                    ' different class name falls through every Case and is ignored, and so are all
                    ' of its children.
                    Select Case wformulario.Controls(i).GetType.Name.ToString.ToUpper
                        ' The same nine leaf type names are repeated at every level. Adding a new
                        ' clearable type means adding it to each of these lists, or it will be
                        ' cleared at some depths and skipped at others. DATAGRID matches a type
                        ' named exactly DataGrid, so a DataGridView does not match.
                        Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                            ClearControlsCtrlDetails(wformulario.Controls(i))
                        ' An XPANDER at form level is searched for leaves, for nested XPANDERs and
                        ' for XPANDERLISTs. Other containers inside it, such as a GROUPBOX or
                        ' PANEL, are not entered.
                        Case "XPANDER"
                            For idxExp = 0 To wformulario.Controls(i).Controls.Count - 1
                                Dim nombrecontrolj As String = wformulario.Controls(i).Controls(idxExp).Name
                                ' From this depth down, the type name is upper-cased with
                                ' ToUpperInvariant, while the top level uses ToUpper.
                                Select Case wformulario.Controls(i).Controls(idxExp).GetType.Name.ToUpperInvariant
                                    Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                        ClearControlsCtrlDetails(wformulario.Controls(i).Controls(idxExp))
                                    ' An XPANDER inside an XPANDER is searched for leaves only, so
                                    ' a third XPANDER level is not visited.
                                    Case "XPANDER"
                                        ' The path here is form, then XPANDER, then XPANDER, with
                                        ' idxSub indexing the innermost children.
                                        For idxSub = 0 To wformulario.Controls(i).Controls(idxExp).Controls.Count - 1
                                            Dim nombrecontrolk As String = wformulario.Controls(i).Controls(idxExp).Controls(idxSub).Name
                                            Select Case wformulario.Controls(i).Controls(idxExp).Controls(idxSub).GetType.Name.ToUpperInvariant
                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                    ClearControlsCtrlDetails(wformulario.Controls(i).Controls(idxExp).Controls(idxSub))
                                            End Select
                                        Next
                                    ' An XPANDERLIST inside an XPANDER is searched for leaves and
                                    ' for XPANDER children, one level further down.
                                    Case "XPANDERLIST"
                                        For idxLista = 0 To wformulario.Controls(i).Controls(idxExp).Controls.Count - 1
                                            Dim nombrecontrolk As String = wformulario.Controls(i).Controls(idxExp).Controls(idxLista).Name
                                            Select Case wformulario.Controls(i).Controls(idxExp).Controls(idxLista).GetType.Name.ToUpperInvariant
                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                    ClearControlsCtrlDetails(wformulario.Controls(i).Controls(idxExp).Controls(idxLista))
                                                ' The path here is form, then XPANDER, then
                                                ' XPANDERLIST, then XPANDER, and its children are
                                                ' checked for leaves only. This is the deepest level
                                                ' reached on the XPANDER side.
                                                Case "XPANDER"
                                                    ' m is reused here as the index of the innermost
                                                    ' XPANDER's children.
                                                    For m = 0 To wformulario.Controls(i).Controls(idxExp).Controls(idxLista).Controls.Count - 1
                                                        Dim nombrecontrolm As String = wformulario.Controls(i).Controls(idxExp).Controls(idxLista).Controls(m).Name
                                                        Select Case wformulario.Controls(i).Controls(idxExp).Controls(idxLista).Controls(m).GetType.Name.ToUpperInvariant
                                                            Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                                ClearControlsCtrlDetails(wformulario.Controls(i).Controls(idxExp).Controls(idxLista).Controls(m))
                                                        End Select
                                                    Next
                                            End Select
                                        Next
                                End Select
                            Next
                        ' Under a TABCONTROL, only children whose type name is TABPAGE are
                        ' entered. Any other direct child of the tab control is ignored.
                        Case "TABCONTROL"
                            ' j indexes the tab pages and k indexes the controls on each page.
                            For j = 0 To wformulario.Controls(i).Controls.Count - 1
                                Dim nombrecontrolj As String = wformulario.Controls(i).Controls(j).Name
                                Select Case wformulario.Controls(i).Controls(j).GetType.Name.ToUpperInvariant
                                    Case "TABPAGE"
                                        ' On each page, leaves are cleared directly, while
                                        ' GROUPBOX and XPANDER children are entered. A PANEL on a
                                        ' tab page is not entered, so its contents are left as
                                        ' they are.
                                        For k = 0 To wformulario.Controls(i).Controls(j).Controls.Count - 1
                                            Dim nombrecontrolk As String = wformulario.Controls(i).Controls(j).Controls(k).Name
                                            Select Case wformulario.Controls(i).Controls(j).Controls(k).GetType.Name.ToUpperInvariant
                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                    ClearControlsCtrlDetails(wformulario.Controls(i).Controls(j).Controls(k))
                                                ' A GROUPBOX on a tab page is searched for leaves
                                                ' only. Example: a TextBox at
                                                ' form.TabControl.TabPage.GroupBox is reached
                                                ' through i, j, k and contador.
                                                Case "GROUPBOX"
                                                    For contador = 0 To wformulario.Controls(i).Controls(j).Controls(k).Controls.Count - 1
                                                        Dim nombrecontrolcontador As String = wformulario.Controls(i).Controls(j).Controls(k).Controls(contador).Name
                                                        Select Case wformulario.Controls(i).Controls(j).Controls(k).Controls(contador).GetType.Name.ToUpperInvariant
                                                            Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                                ClearControlsCtrlDetails(wformulario.Controls(i).Controls(j).Controls(k).Controls(contador))
                                                        End Select
                                                    Next
                                                ' An XPANDER on a tab page is searched for leaves,
                                                ' nested XPANDERs and XPANDERLISTs, the same pattern
                                                ' used for XPANDER at form level but one level
                                                ' deeper.
                                                Case "XPANDER"
                                                    For m = 0 To wformulario.Controls(i).Controls(j).Controls(k).Controls.Count - 1
                                                        Dim nombrecontrolm As String = wformulario.Controls(i).Controls(j).Controls(k).Controls(m).Name
                                                        Select Case wformulario.Controls(i).Controls(j).Controls(k).Controls(m).GetType.Name.ToUpperInvariant
                                                            Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                                ClearControlsCtrlDetails(wformulario.Controls(i).Controls(j).Controls(k).Controls(m))
                                                            ' The path here is form, TABCONTROL, TABPAGE,
                                                            ' XPANDER, then XPANDER, and the innermost children,
                                                            ' indexed by idxHijo, are checked for leaves only.
                                                            Case "XPANDER"
                                                                For idxHijo = 0 To wformulario.Controls(i).Controls(j).Controls(k).Controls(m).Controls.Count - 1
                                                                    Dim nombrecontrolhijo As String = wformulario.Controls(i).Controls(j).Controls(k).Controls(m).Controls(idxHijo).Name
                                                                    Select Case wformulario.Controls(i).Controls(j).Controls(k).Controls(m).Controls(idxHijo).GetType.Name.ToUpperInvariant
                                                                        Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                                            ClearControlsCtrlDetails(wformulario.Controls(i).Controls(j).Controls(k).Controls(m).Controls(idxHijo))
                                                                    End Select
                                                                Next
                                                            ' An XPANDERLIST inside an XPANDER on a tab page is
                                                            ' searched for leaves and for XPANDER children.
                                                            Case "XPANDERLIST"
                                                                For idxItem = 0 To wformulario.Controls(i).Controls(j).Controls(k).Controls(m).Controls.Count - 1
                                                                    Dim nombrecontrolitem As String = wformulario.Controls(i).Controls(j).Controls(k).Controls(m).Controls(idxItem).Name
                                                                    Select Case wformulario.Controls(i).Controls(j).Controls(k).Controls(m).Controls(idxItem).GetType.Name.ToUpperInvariant
                                                                        Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                                            ClearControlsCtrlDetails(wformulario.Controls(i).Controls(j).Controls(k).Controls(m).Controls(idxItem))
                                                                        ' This is the deepest level the method visits: form,
                                                                        ' TABCONTROL, TABPAGE, XPANDER, XPANDERLIST,
                                                                        ' XPANDER, then the leaf. That makes six container
                                                                        ' levels, and anything nested further is not
                                                                        ' reached.
                                                                        Case "XPANDER"
                                                                            ' idxNieto indexes the children of that innermost
                                                                            ' XPANDER, and only leaf types are acted on there.
                                                                            For idxNieto = 0 To wformulario.Controls(i).Controls(j).Controls(k).Controls(m).Controls(idxItem).Controls.Count - 1
                                                                                Dim nombrecontrolnieto As String = wformulario.Controls(i).Controls(j).Controls(k).Controls(m).Controls(idxItem).Controls(idxNieto).Name
                                                                                Select Case wformulario.Controls(i).Controls(j).Controls(k).Controls(m).Controls(idxItem).Controls(idxNieto).GetType.Name.ToUpperInvariant
                                                                                    Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                                                        ClearControlsCtrlDetails(wformulario.Controls(i).Controls(j).Controls(k).Controls(m).Controls(idxItem).Controls(idxNieto))
                                                                                End Select
                                                                            Next
                                                                    End Select
                                                                Next
                                                        End Select
                                                    Next

                                            End Select
                                        Next
                                End Select
                            Next
                        ' A GROUPBOX at form level is searched for leaves and for TABCONTROLs. A
                        ' PANEL, GROUPBOX or XPANDER inside it is not entered. For example, a
                        ' TextBox at form.GroupBox.Panel is never cleared.
                        Case "GROUPBOX"
                            For contador = 0 To wformulario.Controls(i).Controls.Count - 1
                                Dim nombrecontrolcontador As String = wformulario.Controls(i).Controls(contador).Name
                                Select Case wformulario.Controls(i).Controls(contador).GetType.Name.ToUpperInvariant
                                    Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                        ClearControlsCtrlDetails(wformulario.Controls(i).Controls(contador))
                                    ' A TABCONTROL inside a GROUPBOX reuses j and k for pages and
                                    ' page children. Here only leaves on each page are cleared,
                                    ' unlike a form-level TABCONTROL, which also enters GROUPBOX
                                    ' and XPANDER children on its pages.
                                    Case "TABCONTROL"
                                        For j = 0 To wformulario.Controls(i).Controls(contador).Controls.Count - 1
                                            Dim nombrecontrolj As String = wformulario.Controls(i).Controls(contador).Controls(j).Name
                                            Select Case wformulario.Controls(i).Controls(contador).Controls(j).GetType.Name.ToUpperInvariant
                                                ' Non-TABPAGE children of this nested tab control
                                                ' are ignored, just as at form level.
                                                Case "TABPAGE"
                                                    For k = 0 To wformulario.Controls(i).Controls(contador).Controls(j).Controls.Count - 1
                                                        Dim nombrecontrolk As String = wformulario.Controls(i).Controls(contador).Controls(j).Controls(k).Name
                                                        Select Case wformulario.Controls(i).Controls(contador).Controls(j).Controls(k).GetType.Name.ToUpperInvariant
                                                            Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                                ClearControlsCtrlDetails(wformulario.Controls(i).Controls(contador).Controls(j).Controls(k))

                                                        End Select
                                                    Next
                                            End Select
                                        Next
                                End Select
                            Next
                        ' A PANEL at form level is searched for leaves and for TABCONTROL, PANEL
                        ' and GROUPBOX children, each one level deep. It does not handle XPANDER
                        ' children.
                        Case "PANEL"
                            For contador = 0 To wformulario.Controls(i).Controls.Count - 1
                                Dim nombrecontrolcontador As String = wformulario.Controls(i).Controls(contador).Name
                                Select Case wformulario.Controls(i).Controls(contador).GetType.Name.ToUpperInvariant
                                    Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                        ClearControlsCtrlDetails(wformulario.Controls(i).Controls(contador))
                                    ' A TABCONTROL inside a PANEL has its pages searched for
                                    ' leaves only, so a GROUPBOX on such a page is not entered.
                                    Case "TABCONTROL"
                                        For j = 0 To wformulario.Controls(i).Controls(contador).Controls.Count - 1
                                            Dim nombrecontrolj As String = wformulario.Controls(i).Controls(contador).Controls(j).Name
                                            Select Case wformulario.Controls(i).Controls(contador).Controls(j).GetType.Name.ToUpperInvariant
                                                Case "TABPAGE"
                                                    For k = 0 To wformulario.Controls(i).Controls(contador).Controls(j).Controls.Count - 1
                                                        Dim nombrecontrolk As String = wformulario.Controls(i).Controls(contador).Controls(j).Controls(k).Name
                                                        Select Case wformulario.Controls(i).Controls(contador).Controls(j).Controls(k).GetType.Name.ToUpperInvariant
                                                            Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                                ClearControlsCtrlDetails(wformulario.Controls(i).Controls(contador).Controls(j).Controls(k))
                                                        End Select
                                                    Next
                                            End Select
                                        Next
                                    ' A PANEL inside a PANEL is searched for leaves only, so a
                                    ' third PANEL level is ignored.
                                    Case "PANEL"
                                        For j = 0 To wformulario.Controls(i).Controls(contador).Controls.Count - 1
                                            Dim nombrecontrolj As String = wformulario.Controls(i).Controls(contador).Controls(j).Name
                                            Select Case wformulario.Controls(i).Controls(contador).Controls(j).GetType.Name.ToUpperInvariant
                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                    ClearControlsCtrlDetails(wformulario.Controls(i).Controls(contador).Controls(j))
                                            End Select
                                        Next
                                    ' A GROUPBOX inside a PANEL is searched for leaves only.
                                    ' Example: a CheckBox at form.Panel.GroupBox is reached
                                    ' through i, contador and j.
                                    Case "GROUPBOX"
                                        For j = 0 To wformulario.Controls(i).Controls(contador).Controls.Count - 1
                                            Dim nombrecontrolj As String = wformulario.Controls(i).Controls(contador).Controls(j).Name
                                            Select Case wformulario.Controls(i).Controls(contador).Controls(j).GetType.Name.ToUpperInvariant
                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                    ClearControlsCtrlDetails(wformulario.Controls(i).Controls(contador).Controls(j))
                                            End Select
                                        Next
                                End Select
                            Next
                    End Select
                Next
            End If


        Catch ex As Exception
            ' The message includes i, the index in the form's own Controls collection of the
            ' top-level control whose subtree was being walked, not the index of the nested
            ' control that failed. Controls after that point in the walk are not processed.
            MessageBox.Show(" Error Grave. Llamar a Informatica. " & i & "  MENSAGE : " & ex.Message & " " & ex.Source.ToString & " " & ex.ToString & " " & ex.TargetSite.Name)
        End Try
    End Sub


End Module
