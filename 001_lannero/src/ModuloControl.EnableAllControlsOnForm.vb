' Walks the controls of a Windows Forms form by their runtime type names. Each control whose type
' name is one of nine input-style names is handed to SetearControlesCtrlDetail together with the
' caller's Boolean. Containers are not searched recursively. Each container branch of the Select
' Case goes down a fixed number of levels for a fixed set of container names, so a control is
' reached only if its chain of parents matches one of those paths. Controls are visited
' depth-first in Controls index order, and the module keeps no state between calls.
Imports System.Data.Common
Imports System.Data.OleDb
Imports System.IO.StringWriter



Partial Module ModuloControl
    ''' <summary>
    ''' BAccion is never read here; it is only passed on unchanged to each SetearControlesCtrlDetail
    ''' call. wformulario must not be null, because its Controls collection is read at once. How
    ''' deep the walk goes is set by the nested loops below, not by how deeply the form's controls
    ''' are actually nested.
    ''' </summary>
    Sub SetearControles(ByVal BAccion As Boolean, ByVal wformulario As System.Windows.Forms.Form)
        Dim l_tab As Integer
        ' The count is read once, so the loop bound does not follow later changes to the form's
        ' top-level Controls collection.
        Dim wcontroles As Integer = wformulario.Controls.Count
        ' A form with no child controls skips the walk, and the method returns without making any
        ' call.
        If wcontroles > 0 Then
            For wlcontrol = 0 To wcontroles - 1
                ' Matching uses the simple class name from GetType().Name, upper-cased with the
                ' invariant culture. A derived class with a different name, for example a subclass
                ' named MyTextBox, matches no Case and is skipped together with everything inside
                ' it.
                Select Case wformulario.Controls.Item(wlcontrol).GetType().Name.ToUpperInvariant
                    ' The same nine names form the leaf list at every level. A matching control is
                    ' passed on, and its own children are not examined. Types that appear neither
                    ' here nor as a container, such as Label, are ignored.
                    Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "DATAGRID", "CHECKBOX", "DATETIMEPICKER", "RADIOBUTTON", "BUTTON", "AXMASKEDBOX"
                        SetearControlesCtrlDetail(wformulario.Controls.Item(wlcontrol), BAccion)
                    ' An expander or expander list is entered. A nested expander or expander list
                    ' inside it is entered one more level, and an expander inside that list one
                    ' level further.
                    Case "XPANDERLIST", "XPANDER"
                        ' Only the direct children of the expander or list are indexed here; each
                        ' child is then sorted by its own type name.
                        For l_i = 0 To wformulario.Controls.Item(wlcontrol).Controls.Count - 1
                            Select Case wformulario.Controls.Item(wlcontrol).Controls.Item(l_i).GetType().Name.ToUpperInvariant
                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "DATAGRID", "CHECKBOX", "DATETIMEPICKER", "RADIOBUTTON", "BUTTON", "AXMASKEDBOX"
                                    SetearControlesCtrlDetail(wformulario.Controls.Item(wlcontrol).Controls.Item(l_i), BAccion)
                                Case "XPANDER"
                                    ' Children of an expander at this level are only checked
                                    ' against the leaf list, and any container among them is not
                                    ' entered.
                                    For l_j = 0 To wformulario.Controls.Item(wlcontrol).Controls.Item(l_i).Controls.Count - 1
                                        Select Case wformulario.Controls.Item(wlcontrol).Controls.Item(l_i).Controls.Item(l_j).GetType().Name.ToUpperInvariant
                                            Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "DATAGRID", "CHECKBOX", "DATETIMEPICKER", "RADIOBUTTON", "BUTTON", "AXMASKEDBOX"
                                                SetearControlesCtrlDetail(wformulario.Controls.Item(wlcontrol).Controls.Item(l_i).Controls.Item(l_j), BAccion)
                                        End Select
                                    Next
                                Case "XPANDERLIST"
                                    For l_j = 0 To wformulario.Controls.Item(wlcontrol).Controls.Item(l_i).Controls.Count - 1
                                        Select Case wformulario.Controls.Item(wlcontrol).Controls.Item(l_i).Controls.Item(l_j).GetType().Name.ToUpperInvariant
                                            Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "DATAGRID", "CHECKBOX", "DATETIMEPICKER", "RADIOBUTTON", "BUTTON", "AXMASKEDBOX"
                                                SetearControlesCtrlDetail(wformulario.Controls.Item(wlcontrol).Controls.Item(l_i).Controls.Item(l_j), BAccion)
                                            ' An expander inside a nested list is the deepest
                                            ' point of this branch. Form > XpanderList >
                                            ' XpanderList > Xpander > TextBox reaches the text box
                                            ' at the fourth level of nesting, and nothing below
                                            ' that is visited.
                                            Case "XPANDER"
                                                For l_k = 0 To wformulario.Controls.Item(wlcontrol).Controls.Item(l_i).Controls.Item(l_j).Controls.Count - 1
                                                    Select Case wformulario.Controls.Item(wlcontrol).Controls.Item(l_i).Controls.Item(l_j).Controls.Item(l_k).GetType().Name.ToUpperInvariant
                                                        Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "DATAGRID", "CHECKBOX", "DATETIMEPICKER", "RADIOBUTTON", "BUTTON", "AXMASKEDBOX"
                                                            SetearControlesCtrlDetail(wformulario.Controls.Item(wlcontrol).Controls.Item(l_i).Controls.Item(l_j).Controls.Item(l_k), BAccion)
                                                    End Select
                                                Next l_k
                                        End Select
                                    Next l_j
                            End Select
                        Next l_i
                    ' A tab control's direct children are entered only when their type is named
                    ' TABPAGE; any other type directly under it is skipped.
                    Case "TABCONTROL"
                        For c_t = 0 To wformulario.Controls.Item(wlcontrol).Controls.Count - 1
                            Select Case wformulario.Controls.Item(wlcontrol).Controls.Item(c_t).GetType().Name.ToUpperInvariant
                                Case "TABPAGE"
                                    For t_p = 0 To wformulario.Controls.Item(wlcontrol).Controls.Item(c_t).Controls.Count - 1
                                        Select Case wformulario.Controls.Item(wlcontrol).Controls.Item(c_t).Controls.Item(t_p).GetType().Name.ToUpperInvariant
                                            Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "DATAGRID", "CHECKBOX", "DATETIMEPICKER", "RADIOBUTTON", "BUTTON", "AXMASKEDBOX"
                                                SetearControlesCtrlDetail(wformulario.Controls.Item(wlcontrol).Controls.Item(c_t).Controls.Item(t_p), BAccion)
                                            ' This is the only tab page that looks inside a group
                                            ' box. The tab pages reached through the GROUPBOX and
                                            ' PANEL branches stop at the page's direct children.
                                            Case "GROUPBOX"
                                                For c_gr = 0 To wformulario.Controls.Item(wlcontrol).Controls.Item(c_t).Controls.Item(t_p).Controls.Count - 1
                                                    Select Case wformulario.Controls.Item(wlcontrol).Controls.Item(c_t).Controls.Item(t_p).Controls.Item(c_gr).GetType().Name.ToUpperInvariant
                                                        Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "DATAGRID", "CHECKBOX", "DATETIMEPICKER", "RADIOBUTTON", "BUTTON", "AXMASKEDBOX"
                                                            SetearControlesCtrlDetail(wformulario.Controls.Item(wlcontrol).Controls.Item(c_t).Controls.Item(t_p).Controls.Item(c_gr), BAccion)
                                                    End Select
                                                Next c_gr
                                        End Select
                                    Next t_p
                            End Select
                        Next c_t
                    ' A form-level group box accepts leaves and enters a tab control, a panel or
                    ' another group box. For example, Form > GroupBox > Panel > CheckBox reaches
                    ' the check box through the PANEL case below, while a check box one container
                    ' deeper is never visited.
                    Case "GROUPBOX"
                        For g_rb = 0 To wformulario.Controls.Item(wlcontrol).Controls.Count - 1
                            Select Case wformulario.Controls.Item(wlcontrol).Controls.Item(g_rb).GetType().Name.ToUpperInvariant
                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "DATAGRID", "CHECKBOX", "DATETIMEPICKER", "RADIOBUTTON", "BUTTON", "AXMASKEDBOX"
                                    SetearControlesCtrlDetail(wformulario.Controls.Item(wlcontrol).Controls.Item(g_rb), BAccion)
                                ' Under a group box a tab control is followed only to its tab
                                ' pages' direct leaves, so a group box on such a page is skipped.
                                Case "TABCONTROL"
                                    For c_t = 0 To wformulario.Controls.Item(wlcontrol).Controls.Item(g_rb).Controls.Count - 1
                                        Select Case wformulario.Controls.Item(wlcontrol).Controls.Item(g_rb).Controls.Item(c_t).GetType().Name.ToUpperInvariant
                                            Case "TABPAGE"
                                                For t_p = 0 To wformulario.Controls.Item(wlcontrol).Controls.Item(g_rb).Controls.Item(c_t).Controls.Count - 1
                                                    Select Case wformulario.Controls.Item(wlcontrol).Controls.Item(g_rb).Controls.Item(c_t).Controls.Item(t_p).GetType().Name.ToUpperInvariant
                                                        Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "DATAGRID", "CHECKBOX", "DATETIMEPICKER", "RADIOBUTTON", "BUTTON", "AXMASKEDBOX"
                                                            SetearControlesCtrlDetail(wformulario.Controls.Item(wlcontrol).Controls.Item(g_rb).Controls.Item(c_t).Controls.Item(t_p), BAccion)
                                                    End Select
                                                Next t_p
                                        End Select
                                    Next c_t
                                Case "PANEL"
                                    For g_pa = 0 To wformulario.Controls.Item(wlcontrol).Controls.Item(g_rb).Controls.Count - 1
                                        Select Case wformulario.Controls.Item(wlcontrol).Controls.Item(g_rb).Controls.Item(g_pa).GetType().Name.ToUpperInvariant
                                            Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "DATAGRID", "CHECKBOX", "DATETIMEPICKER", "RADIOBUTTON", "BUTTON", "AXMASKEDBOX"
                                                SetearControlesCtrlDetail(wformulario.Controls.Item(wlcontrol).Controls.Item(g_rb).Controls.Item(g_pa), BAccion)
                                        End Select
                                    Next g_pa
                                ' A group box nested in a group box is searched only for leaves,
                                ' and any container inside it is skipped.
                                Case "GROUPBOX"
                                    For g_gr = 0 To wformulario.Controls.Item(wlcontrol).Controls.Item(g_rb).Controls.Count - 1
                                        Select Case wformulario.Controls.Item(wlcontrol).Controls.Item(g_rb).Controls.Item(g_gr).GetType().Name.ToUpperInvariant
                                            Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "DATAGRID", "CHECKBOX", "DATETIMEPICKER", "RADIOBUTTON", "BUTTON", "AXMASKEDBOX"
                                                SetearControlesCtrlDetail(wformulario.Controls.Item(wlcontrol).Controls.Item(g_rb).Controls.Item(g_gr), BAccion)
                                        End Select
                                    Next g_gr
                            End Select
                        Next g_rb
                    ' A form-level panel uses the same four cases as the GROUPBOX branch: leaves,
                    ' tab control to tab page, nested panel and nested group box.
                    Case "PANEL"
                        For p_a = 0 To wformulario.Controls.Item(wlcontrol).Controls.Count - 1
                            Select Case wformulario.Controls.Item(wlcontrol).Controls.Item(p_a).GetType().Name.ToUpperInvariant
                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "DATAGRID", "CHECKBOX", "DATETIMEPICKER", "RADIOBUTTON", "BUTTON", "AXMASKEDBOX"
                                    SetearControlesCtrlDetail(wformulario.Controls.Item(wlcontrol).Controls.Item(p_a), BAccion)
                                Case "TABCONTROL"
                                    For c_t = 0 To wformulario.Controls.Item(wlcontrol).Controls.Item(p_a).Controls.Count - 1
                                        Select Case wformulario.Controls.Item(wlcontrol).Controls.Item(p_a).Controls.Item(c_t).GetType().Name.ToUpperInvariant
                                            Case "TABPAGE"
                                                For t_p = 0 To wformulario.Controls.Item(wlcontrol).Controls.Item(p_a).Controls.Item(c_t).Controls.Count - 1
                                                    Select Case wformulario.Controls.Item(wlcontrol).Controls.Item(p_a).Controls.Item(c_t).Controls.Item(t_p).GetType().Name.ToUpperInvariant
                                                        Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "DATAGRID", "CHECKBOX", "DATETIMEPICKER", "RADIOBUTTON", "BUTTON", "AXMASKEDBOX"
                                                            SetearControlesCtrlDetail(wformulario.Controls.Item(wlcontrol).Controls.Item(p_a).Controls.Item(c_t).Controls.Item(t_p), BAccion)
                                                    End Select
                                                Next t_p
                                        End Select
                                    Next c_t
                                Case "PANEL"
                                    ' Here t_p indexes the children of a nested panel, not tab
                                    ' pages. For example, Form > Panel > Panel > ComboBox produces
                                    ' the call two lines below with the combo box, while a
                                    ' GroupBox inside that inner panel fails the leaf match and is
                                    ' skipped.
                                    For t_p = 0 To wformulario.Controls.Item(wlcontrol).Controls.Item(p_a).Controls.Count - 1
                                        Select Case wformulario.Controls.Item(wlcontrol).Controls.Item(p_a).Controls.Item(t_p).GetType().Name.ToUpperInvariant
                                            Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "DATAGRID", "CHECKBOX", "DATETIMEPICKER", "RADIOBUTTON", "BUTTON", "AXMASKEDBOX"
                                                SetearControlesCtrlDetail(wformulario.Controls.Item(wlcontrol).Controls.Item(p_a).Controls.Item(t_p), BAccion)
                                        End Select
                                    Next t_p
                                ' Traced example: Form > Panel > GroupBox > TextBox matches PANEL
                                ' in the outer Select, GROUPBOX here and TEXTBOX in the inner
                                ' Select, so for that chain the text box is the one control passed
                                ' on.
                                Case "GROUPBOX"
                                    For g_rp = 0 To wformulario.Controls.Item(wlcontrol).Controls.Item(p_a).Controls.Count - 1
                                        Select Case wformulario.Controls.Item(wlcontrol).Controls.Item(p_a).Controls.Item(g_rp).GetType().Name.ToUpperInvariant
                                            Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "DATAGRID", "CHECKBOX", "DATETIMEPICKER", "RADIOBUTTON", "BUTTON", "AXMASKEDBOX"
                                                ' At this depth a container is not entered, so
                                                ' leaves are reached at most three levels below the
                                                ' form on this path.
                                                SetearControlesCtrlDetail(wformulario.Controls.Item(wlcontrol).Controls.Item(p_a).Controls.Item(g_rp), BAccion)
                                        End Select
                                    Next g_rp
                            End Select
                        Next p_a
                End Select
            Next wlcontrol
        End If
    End Sub

End Module
