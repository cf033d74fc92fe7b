' Walks a form's controls down to a fixed set of container depths. Each control whose class name
' is one of eight input or button kinds is passed to AsignarControlBuscadoCtrlDetail, together
' with the table and field names received. The walk descends only through containers named
' XPANDER, XPANDERLIST, TABCONTROL, TABPAGE, GROUPBOX and PANEL, and only in the pairings written
' out in the nested Select Case blocks. It is not recursive, so any control outside those paths is
' never visited. Controls are visited depth-first in Controls collection order, and every match
' gets its own call, so one search can pass several controls. An exception stops the walk and is
' reported in a message box.
Imports lannero.ClassConstantes
Imports lannero.ModuloGeneral
Imports lannero.classBaseDato
Imports System.Data.OleDb
Imports System.Net.Mail
Imports lannero.claseRegistry
Imports System.IO.File
Imports NAudio.Wave
Imports lannero.claseUtilidad

Partial Module ModuloControl

    ''' <summary>
    ''' No return type is declared, so the result is typed Object. The table and field names are not
    ''' read here; they are only forwarded unchanged with each matching control. A caller gets an
    ''' empty string back both when the walk finishes and when an exception was caught and shown.
    ''' </summary>
    Public Function AsignarControlBuscado(ByVal lcwFormulario As Form, ByVal bcStrNombreTabla As String, ByVal bcStrNombreCampo As String)
        ' The Try wraps the whole walk. A failure on any control, such as a Nothing form or an
        ' exception raised inside AsignarControlBuscadoCtrlDetail, abandons every control not yet
        ' visited. Calls already made are not undone.
        Try
            ' Each index variable belongs to one nesting level of the walk. lnIndexCtrlC, lnIndex2
            ' and lnIndex3 are reused in branches that never run at the same time, so sharing them
            ' does not disturb an outer loop.
            Dim lnIndexPadre, lnIndex, lnIndex2, lnIndex3, lnIndexCtrl, lnIndexCtrlN, lnIndexCtrlC, lnIndexCtrlT,
                lnIndexCtrlTP, lnIndexCtrlP, lnIndexCtrlG As Integer
            ' With no controls on the form, nothing is visited and the function falls through to
            ' its empty-string return. The For loop below would also run zero times in that case,
            ' because 0 To -1 is an empty range.
            If lcwFormulario.Controls.Count > 0 Then
                For lnIndexPadre = 0 To lcwFormulario.Controls.Count - 1

                    ' Matching uses the simple class name of the runtime type, upper-cased with
                    ' invariant culture. A subclass with its own name, for example a class called
                    ' TextBoxEx, yields TEXTBOXEX and is skipped. Likewise DataGridView yields
                    ' DATAGRIDVIEW, which matches neither DATAGRID nor any container case.
                    Select Case lcwFormulario.Controls.Item(lnIndexPadre).GetType.Name.ToUpperInvariant
                        ' These eight names are the only controls ever passed on. A Label or a
                        ' ListBox, for example, falls through every Select Case here and at every
                        ' deeper level. It is ignored without error.
                        Case Is = "TEXTBOX", "COMBOBOX", "MASKEDTEXTBOX",
                                "DATAGRID", "DATETIMEPICKER",
                                "CHECKBOX", "RADIOBUTTON",
                                "BUTTON"

                            ' A matching control at the top level is handed over directly. There
                            ' is no early exit after a match, so the loop goes on and may pass
                            ' further controls for the same table and field.
                            AsignarControlBuscadoCtrlDetail(lcwFormulario.Controls(lnIndexPadre), bcStrNombreTabla, bcStrNombreCampo)
                        ' An XPANDER at the top level is searched one level down. Its XPANDER and
                        ' XPANDERLIST children are opened one further level.
                        Case "XPANDER"
                            For lnIndexCtrlN = 0 To lcwFormulario.Controls.Item(lnIndexPadre).Controls.Count - 1

                                Select Case lcwFormulario.Controls.Item(lnIndexPadre).Controls(lnIndexCtrlN).GetType.Name.ToUpperInvariant
                                    Case Is = "TEXTBOX", "COMBOBOX", "MASKEDTEXTBOX",
                                            "DATAGRID", "DATETIMEPICKER",
                                            "CHECKBOX", "RADIOBUTTON",
                                            "BUTTON"

                                        AsignarControlBuscadoCtrlDetail(lcwFormulario.Controls(lnIndexPadre).Controls(lnIndexCtrlN), bcStrNombreTabla, bcStrNombreCampo)
                                    ' An XPANDER inside an XPANDER is searched for leaf controls
                                    ' only. Containers inside it are not opened.
                                    Case "XPANDER"
                                        For lnIndexCtrlC = 0 To lcwFormulario.Controls.Item(lnIndexPadre).Controls.Item(lnIndexCtrlN).Controls.Count - 1

                                            Select Case lcwFormulario.Controls.Item(lnIndexPadre).Controls.Item(lnIndexCtrlN).Controls(lnIndexCtrlC).GetType.Name.ToUpperInvariant
                                                Case Is = "TEXTBOX", "COMBOBOX", "MASKEDTEXTBOX",
                                                    "DATAGRID", "DATETIMEPICKER",
                                                    "CHECKBOX", "RADIOBUTTON",
                                                    "BUTTON"

                                                    AsignarControlBuscadoCtrlDetail(lcwFormulario.Controls(lnIndexPadre).Controls.Item(lnIndexCtrlN).Controls(lnIndexCtrlC), bcStrNombreTabla, bcStrNombreCampo)
                                            End Select
                                        Next
                                    ' An XPANDERLIST inside an XPANDER allows one more XPANDER
                                    ' level under it. This gives a deepest path of form, XPANDER,
                                    ' XPANDERLIST, XPANDER, then the control.
                                    Case "XPANDERLIST"
                                        For lnIndexCtrlT = 0 To lcwFormulario.Controls.Item(lnIndexPadre).Controls.Item(lnIndexCtrlN).Controls.Count - 1

                                            Select Case lcwFormulario.Controls.Item(lnIndexPadre).Controls.Item(lnIndexCtrlN).Controls(lnIndexCtrlT).GetType.Name.ToUpperInvariant
                                                Case Is = "TEXTBOX", "COMBOBOX", "MASKEDTEXTBOX",
                                                    "DATAGRID", "DATETIMEPICKER",
                                                    "CHECKBOX", "RADIOBUTTON",
                                                    "BUTTON"

                                                    AsignarControlBuscadoCtrlDetail(lcwFormulario.Controls(lnIndexPadre).Controls.Item(lnIndexCtrlN).Controls(lnIndexCtrlT), bcStrNombreTabla, bcStrNombreCampo)
                                                ' This is the fourth level of the XPANDER path.
                                                ' lnIndexCtrlC can be reused here because the branch
                                                ' at 38 holds it only when the child is an XPANDER,
                                                ' not an XPANDERLIST.
                                                Case "XPANDER"
                                                    For lnIndexCtrlC = 0 To lcwFormulario.Controls.Item(lnIndexPadre).Controls.Item(lnIndexCtrlN).Controls.Item(lnIndexCtrlT).Controls.Count - 1

                                                        Select Case lcwFormulario.Controls.Item(lnIndexPadre).Controls.Item(lnIndexCtrlN).Controls.Item(lnIndexCtrlT).Controls(lnIndexCtrlC).GetType.Name.ToUpperInvariant
                                                            Case Is = "TEXTBOX", "COMBOBOX", "MASKEDTEXTBOX",
                                                            "DATAGRID", "DATETIMEPICKER",
                                                            "CHECKBOX", "RADIOBUTTON",
                                                            "BUTTON"

                                                                AsignarControlBuscadoCtrlDetail(lcwFormulario.Controls(lnIndexPadre).Controls.Item(lnIndexCtrlN).Controls.Item(lnIndexCtrlT).Controls(lnIndexCtrlC), bcStrNombreTabla, bcStrNombreCampo)
                                                        End Select
                                                    Next
                                            End Select
                                        Next

                                End Select
                            Next

                        ' A TABCONTROL is opened only through its TABPAGE children. Any other
                        ' direct child type of the tab control is skipped.
                        Case "TABCONTROL"
                            For lnIndex = 0 To lcwFormulario.Controls.Item(lnIndexPadre).Controls.Count - 1
                                Select Case lcwFormulario.Controls.Item(lnIndexPadre).Controls.Item(lnIndex).GetType.Name.ToUpperInvariant
                                    Case Is = "TABPAGE"
                                        For lnIndex2 = 0 To lcwFormulario.Controls.Item(lnIndexPadre).Controls.Item(lnIndex).Controls.Count - 1

                                            ' Within a tab page, only leaf controls, GROUPBOX and
                                            ' XPANDER are opened. For example, a TextBox inside a
                                            ' Panel on a tab page is never reached, because PANEL
                                            ' has no case at this level.
                                            Select Case lcwFormulario.Controls.Item(lnIndexPadre).Controls.Item(lnIndex).Controls.Item(lnIndex2).GetType.Name.ToUpperInvariant
                                                Case Is = "TEXTBOX", "COMBOBOX", "MASKEDTEXTBOX",
                                                    "DATAGRID", "DATETIMEPICKER",
                                                    "CHECKBOX", "RADIOBUTTON",
                                                    "BUTTON"

                                                    AsignarControlBuscadoCtrlDetail(lcwFormulario.Controls.Item(lnIndexPadre).Controls.Item(lnIndex).Controls.Item(lnIndex2), bcStrNombreTabla, bcStrNombreCampo)
                                                ' A GROUPBOX on a tab page is searched one level
                                                ' down for leaf controls only. For example, a
                                                ' TextBox at form, TabControl, TabPage, GroupBox is
                                                ' reached through lnIndexPadre, lnIndex, lnIndex2
                                                ' and lnIndexCtrlG.
                                                Case "GROUPBOX"
                                                    For lnIndexCtrlG = 0 To lcwFormulario.Controls.Item(lnIndexPadre).Controls.Item(lnIndex).Controls.Item(lnIndex2).Controls.Count - 1

                                                        Select Case lcwFormulario.Controls.Item(lnIndexPadre).Controls.Item(lnIndex).Controls.Item(lnIndex2).Controls(lnIndexCtrlG).GetType.Name.ToUpperInvariant
                                                            Case Is = "TEXTBOX", "COMBOBOX", "MASKEDTEXTBOX",
                                                                "DATAGRID", "DATETIMEPICKER",
                                                                "CHECKBOX", "RADIOBUTTON",
                                                                "BUTTON"

                                                                AsignarControlBuscadoCtrlDetail(lcwFormulario.Controls.Item(lnIndexPadre).Controls.Item(lnIndex).Controls.Item(lnIndex2).Controls.Item(lnIndexCtrlG), bcStrNombreTabla, bcStrNombreCampo)
                                                        End Select
                                                    Next

                                                ' An XPANDER on a tab page starts the deepest path
                                                ' in the method. That path runs TabControl, TabPage,
                                                ' XPANDER, XPANDERLIST, XPANDER and then the
                                                ' control, six levels below the form.
                                                Case "XPANDER"
                                                    For lnIndexCtrlC = 0 To lcwFormulario.Controls.Item(lnIndexPadre).Controls.Item(lnIndex).Controls.Item(lnIndex2).Controls.Count - 1

                                                        Select Case lcwFormulario.Controls.Item(lnIndexPadre).Controls.Item(lnIndex).Controls.Item(lnIndex2).Controls(lnIndexCtrlC).GetType.Name.ToUpperInvariant
                                                            Case Is = "TEXTBOX", "COMBOBOX", "MASKEDTEXTBOX",
                                                            "DATAGRID", "DATETIMEPICKER",
                                                            "CHECKBOX", "RADIOBUTTON",
                                                            "BUTTON"

                                                                AsignarControlBuscadoCtrlDetail(lcwFormulario.Controls.Item(lnIndexPadre).Controls.Item(lnIndex).Controls.Item(lnIndex2).Controls.Item(lnIndexCtrlC), bcStrNombreTabla, bcStrNombreCampo)
                                                            ' An XPANDERLIST inside a tab-page XPANDER is
                                                            ' searched for leaf controls and for one more
                                                            ' XPANDER. Other containers inside it are not
                                                            ' opened.
                                                            Case "XPANDERLIST"
                                                                For lnIndexCtrlT = 0 To lcwFormulario.Controls(lnIndexPadre).Controls.Item(lnIndex).Controls.Item(lnIndex2).Controls.Item(lnIndexCtrlC).Controls.Count - 1

                                                                    Select Case lcwFormulario.Controls(lnIndexPadre).Controls.Item(lnIndex).Controls.Item(lnIndex2).Controls.Item(lnIndexCtrlC).Controls.Item(lnIndexCtrlT).GetType.Name.ToUpperInvariant
                                                                        Case Is = "TEXTBOX", "COMBOBOX", "MASKEDTEXTBOX",
                                                                    "DATAGRID", "DATETIMEPICKER",
                                                                    "CHECKBOX", "RADIOBUTTON",
                                                                    "BUTTON"

                                                                            AsignarControlBuscadoCtrlDetail(lcwFormulario.Controls.Item(lnIndexPadre).Controls.Item(lnIndex).Controls.Item(lnIndex2).Controls.Item(lnIndexCtrlC).Controls.Item(lnIndexCtrlT), bcStrNombreTabla, bcStrNombreCampo)
                                                                        ' This is the innermost XPANDER. Only leaf controls
                                                                        ' here are passed on, and nothing below it is
                                                                        ' searched.
                                                                        Case "XPANDER"
                                                                            For lnIndexCtrlP = 0 To lcwFormulario.Controls(lnIndexPadre).Controls.Item(lnIndex).Controls.Item(lnIndex2).Controls.Item(lnIndexCtrlC).Controls.Item(lnIndexCtrlT).Controls.Count - 1

                                                                                Select Case lcwFormulario.Controls.Item(lnIndexPadre).Controls.Item(lnIndex).Controls.Item(lnIndex2).Controls.Item(lnIndexCtrlC).Controls.Item(lnIndexCtrlT).Controls(lnIndexCtrlP).GetType.Name.ToUpperInvariant
                                                                                    Case Is = "TEXTBOX", "COMBOBOX", "MASKEDTEXTBOX",
                                                                                    "DATAGRID", "DATETIMEPICKER",
                                                                                    "CHECKBOX", "RADIOBUTTON",
                                                                                    "BUTTON"

                                                                                        AsignarControlBuscadoCtrlDetail(lcwFormulario.Controls.Item(lnIndexPadre).Controls.Item(lnIndex).Controls.Item(lnIndex2).Controls.Item(lnIndexCtrlC).Controls.Item(lnIndexCtrlT).Controls(lnIndexCtrlP), bcStrNombreTabla, bcStrNombreCampo)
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
                        ' A GROUPBOX at the top level is searched for leaf controls and can open a
                        ' TABCONTROL, PANEL or GROUPBOX child. Each of those is opened only as far
                        ' as the blocks below go.
                        Case "GROUPBOX"
                            For lnIndex = 0 To lcwFormulario.Controls.Item(lnIndexPadre).Controls.Count - 1

                                Select Case lcwFormulario.Controls.Item(lnIndexPadre).Controls.Item(lnIndex).GetType.Name.ToUpperInvariant
                                    Case Is = "TEXTBOX", "COMBOBOX", "MASKEDTEXTBOX",
                                            "DATAGRID", "DATETIMEPICKER",
                                            "CHECKBOX", "RADIOBUTTON",
                                            "BUTTON"

                                        AsignarControlBuscadoCtrlDetail(lcwFormulario.Controls(lnIndexPadre).Controls(lnIndex), bcStrNombreTabla, bcStrNombreCampo)
                                    ' A TABCONTROL inside a top-level GROUPBOX is opened through
                                    ' its TABPAGE children. Each tab page is searched for leaf
                                    ' controls only, with no further containers opened.
                                    Case "TABCONTROL"
                                        For lnIndex2 = 0 To lcwFormulario.Controls.Item(lnIndexPadre).Controls.Item(lnIndex).Controls.Count - 1

                                            Select Case lcwFormulario.Controls.Item(lnIndexPadre).Controls.Item(lnIndex).Controls.Item(lnIndex2).GetType.Name.ToUpperInvariant
                                                Case Is = "TABPAGE"
                                                    For lnIndex3 = 0 To lcwFormulario.Controls.Item(lnIndexPadre).Controls.Item(lnIndex).Controls.Item(lnIndex2).Controls.Count - 1

                                                        Select Case lcwFormulario.Controls.Item(lnIndexPadre).Controls.Item(lnIndex).Controls.Item(lnIndex2).Controls.Item(lnIndex3).GetType.Name.ToUpperInvariant
                                                            Case Is = "TEXTBOX", "COMBOBOX", "MASKEDTEXTBOX",
                                                                "DATAGRID", "DATETIMEPICKER",
                                                                "CHECKBOX", "RADIOBUTTON",
                                                                "BUTTON"

                                                                AsignarControlBuscadoCtrlDetail(lcwFormulario.Controls.Item(lnIndexPadre).Controls.Item(lnIndex).Controls.Item(lnIndex2).Controls.Item(lnIndex3), bcStrNombreTabla, bcStrNombreCampo)
                                                        End Select
                                                    Next
                                            End Select
                                        Next

                                    ' A PANEL inside a top-level GROUPBOX is searched for leaf
                                    ' controls only, one level down.
                                    Case "PANEL"
                                        For lnIndex2 = 0 To lcwFormulario.Controls.Item(lnIndexPadre).Controls.Item(lnIndex).Controls.Count - 1

                                            Select Case lcwFormulario.Controls.Item(lnIndexPadre).Controls.Item(lnIndex).Controls.Item(lnIndex2).GetType.Name.ToUpperInvariant
                                                Case Is = "TEXTBOX", "COMBOBOX", "MASKEDTEXTBOX",
                                                        "DATAGRID", "DATETIMEPICKER",
                                                        "CHECKBOX", "RADIOBUTTON",
                                                        "BUTTON"

                                                    AsignarControlBuscadoCtrlDetail(lcwFormulario.Controls.Item(lnIndexPadre).Controls.Item(lnIndex).Controls.Item(lnIndex2), bcStrNombreTabla, bcStrNombreCampo)
                                            End Select
                                        Next

                                    ' A GROUPBOX inside a GROUPBOX is searched one level down,
                                    ' again for leaf controls only.
                                    Case "GROUPBOX"
                                        For lnIndex2 = 0 To lcwFormulario.Controls.Item(lnIndexPadre).Controls.Item(lnIndex).Controls.Count - 1

                                            Select Case lcwFormulario.Controls.Item(lnIndexPadre).Controls.Item(lnIndex).Controls.Item(lnIndex2).GetType.Name.ToUpperInvariant
                                                Case Is = "TEXTBOX", "COMBOBOX", "MASKEDTEXTBOX",
                                                        "DATAGRID", "DATETIMEPICKER",
                                                        "CHECKBOX", "RADIOBUTTON",
                                                        "BUTTON"

                                                    AsignarControlBuscadoCtrlDetail(lcwFormulario.Controls.Item(lnIndexPadre).Controls.Item(lnIndex).Controls.Item(lnIndex2), bcStrNombreTabla, bcStrNombreCampo)
                                            End Select
                                        Next
                                End Select

                            Next
                        ' A top-level PANEL is handled exactly like a top-level GROUPBOX. It can
                        ' contain leaf controls, and can open a TABCONTROL with its tab pages, a
                        ' PANEL or a GROUPBOX.
                        Case "PANEL"
                            For lnIndex = 0 To lcwFormulario.Controls.Item(lnIndexPadre).Controls.Count - 1

                                Select Case lcwFormulario.Controls.Item(lnIndexPadre).Controls.Item(lnIndex).GetType.Name.ToUpperInvariant
                                    Case Is = "TEXTBOX", "COMBOBOX", "MASKEDTEXTBOX",
                                            "DATAGRID", "DATETIMEPICKER",
                                            "CHECKBOX", "RADIOBUTTON",
                                            "BUTTON"

                                        AsignarControlBuscadoCtrlDetail(lcwFormulario.Controls(lnIndexPadre).Controls(lnIndex), bcStrNombreTabla, bcStrNombreCampo)
                                    ' A TABCONTROL inside a top-level PANEL goes down through
                                    ' TABPAGE to leaf controls only. A GroupBox on such a page is
                                    ' therefore not opened.
                                    Case "TABCONTROL"
                                        For lnIndex2 = 0 To lcwFormulario.Controls.Item(lnIndexPadre).Controls.Item(lnIndex).Controls.Count - 1

                                            Select Case lcwFormulario.Controls.Item(lnIndexPadre).Controls.Item(lnIndex).Controls.Item(lnIndex2).GetType.Name.ToUpperInvariant
                                                Case Is = "TABPAGE"
                                                    For lnIndex3 = 0 To lcwFormulario.Controls.Item(lnIndexPadre).Controls.Item(lnIndex).Controls.Item(lnIndex2).Controls.Count - 1

                                                        Select Case lcwFormulario.Controls.Item(lnIndexPadre).Controls.Item(lnIndex).Controls.Item(lnIndex2).Controls.Item(lnIndex3).GetType.Name.ToUpperInvariant
                                                            Case Is = "TEXTBOX", "COMBOBOX", "MASKEDTEXTBOX",
                                                                "DATAGRID", "DATETIMEPICKER",
                                                                "CHECKBOX", "RADIOBUTTON",
                                                                "BUTTON"

                                                                AsignarControlBuscadoCtrlDetail(lcwFormulario.Controls.Item(lnIndexPadre).Controls.Item(lnIndex).Controls.Item(lnIndex2).Controls.Item(lnIndex3), bcStrNombreTabla, bcStrNombreCampo)
                                                        End Select
                                                    Next
                                            End Select
                                        Next

                                    ' A PANEL inside a PANEL is searched one level down for leaf
                                    ' controls only. A third nested panel is never opened.
                                    Case "PANEL"
                                        For lnIndex2 = 0 To lcwFormulario.Controls.Item(lnIndexPadre).Controls.Item(lnIndex).Controls.Count - 1

                                            Select Case lcwFormulario.Controls.Item(lnIndexPadre).Controls.Item(lnIndex).Controls.Item(lnIndex2).GetType.Name.ToUpperInvariant
                                                Case Is = "TEXTBOX", "COMBOBOX", "MASKEDTEXTBOX",
                                                        "DATAGRID", "DATETIMEPICKER",
                                                        "CHECKBOX", "RADIOBUTTON",
                                                        "BUTTON"

                                                    AsignarControlBuscadoCtrlDetail(lcwFormulario.Controls.Item(lnIndexPadre).Controls.Item(lnIndex).Controls.Item(lnIndex2), bcStrNombreTabla, bcStrNombreCampo)
                                            End Select
                                        Next

                                    ' A GROUPBOX inside a top-level PANEL is searched one level
                                    ' down for leaf controls only.
                                    Case "GROUPBOX"
                                        For lnIndex2 = 0 To lcwFormulario.Controls.Item(lnIndexPadre).Controls.Item(lnIndex).Controls.Count - 1

                                            Select Case lcwFormulario.Controls.Item(lnIndexPadre).Controls.Item(lnIndex).Controls.Item(lnIndex2).GetType.Name.ToUpperInvariant
                                                Case Is = "TEXTBOX", "COMBOBOX", "MASKEDTEXTBOX",
                                                        "DATAGRID", "DATETIMEPICKER",
                                                        "CHECKBOX", "RADIOBUTTON",
                                                        "BUTTON"

                                                    AsignarControlBuscadoCtrlDetail(lcwFormulario.Controls.Item(lnIndexPadre).Controls.Item(lnIndex).Controls.Item(lnIndex2), bcStrNombreTabla, bcStrNombreCampo)
                                            End Select
                                        Next
                                End Select

                            Next
                    End Select
                Next
            End If
        Catch ex As Exception
            ' The field name is upper-cased and joined straight onto the exception text, with no
            ' separator between them. The message therefore reads as one run of text ending in the
            ' exception message. After the box is dismissed, execution continues to the return
            ' below.
            MessageBox.Show("Error buscando el campo " & bcStrNombreCampo.ToUpper & ex.Message)
        End Try
        ' Reached both after a complete walk and after a caught exception. A caller cannot tell
        ' from this value whether any control matched or whether the walk failed.
        Return ""
    End Function


End Module
