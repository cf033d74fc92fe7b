' Walks a form's control tree along a fixed set of container paths and passes each recognised
' input control to SetControlsFieldsCtrlDetail, together with the action flag, table name and
' field name it was given. Each control is matched by the upper-cased short name of its runtime
' type. Tab controls lead into their tab pages, and group boxes, panels and XPANDER containers
' lead into their children. Some of these paths allow one or two more nested containers. Controls
' below the depths these paths reach, or inside container types not listed, are never visited. Any
' exception ends the walk and is reported in a message box.
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient

Partial Module ModuloControl


    ''' <summary>
    ''' The same BAccion, bcStrNombreTabla and bcStrNombreCampo values go unchanged to every
    ''' SetControlsFieldsCtrlDetail call. Controls are visited in the index order of each Controls
    ''' collection, parents before the children they contain. A Nothing form raises inside the Try,
    ''' so it ends up in the message box rather than escaping.
    ''' </summary>
    Public Sub SetearControlesCampo(ByVal BAccion As Boolean, _
                                       ByVal lcwFormulario As Form, _
                                       ByVal bcStrNombreTabla As String, _
                                       ByVal bcStrNombreCampo As String)
        'La llamo con el formulario dentro del load
        'BAccion funciona como bacdd, de acuerdo a la clsConnDb.vb

        Dim i, w, x, j, k, xTotalForms, v As Integer
        ' The counters are shared by sibling branches, for example x and j. Each For assigns its
        ' counter before use, so nothing carries from one branch to another, and the initial 0 on
        ' y and z is overwritten before it is read.
        Dim y As Integer = 0
        Dim z As Integer = 0


        Try
            xTotalForms = lcwFormulario.Controls.Count
            ' A form with no controls returns at once, with no call and no message.
            If xTotalForms > 0 Then
                For i = 0 To xTotalForms - 1
                    'El primer for es por si el control lo contiene una tabcontrol
                    Select Case lcwFormulario.Controls(i).GetType().Name.ToUpperInvariant
                        ' GetType().Name gives only the class name, without namespace, so a
                        ' control of a derived class with another name is not matched. For
                        ' example, MaskedTextBox becomes "MASKEDTEXTBOX" and matches, but a
                        ' subclass named MiTexto becomes "MITEXTO" and is skipped. Buttons, check
                        ' boxes and radio buttons are passed on as well as data-entry controls.
                        ' This same list is repeated in every branch, so adding a type means
                        ' editing each copy.
                        Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                            SetControlsFieldsCtrlDetail(lcwFormulario.Controls(i), BAccion, bcStrNombreTabla, bcStrNombreCampo)
                        ' XPANDER is the deepest branch. Its children may be leaf controls, a
                        ' nested XPANDER whose direct children are checked, or an XPANDERLIST that
                        ' can hold one more XPANDER.
                        Case "XPANDER"
                            For w = 0 To lcwFormulario.Controls(i).Controls.Count - 1
                                Select Case lcwFormulario.Controls(i).Controls(w).GetType().Name.ToUpperInvariant
                                    Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                        SetControlsFieldsCtrlDetail(lcwFormulario.Controls(i).Controls(w), BAccion, bcStrNombreTabla, bcStrNombreCampo)
                                    Case "XPANDER"
                                        ' Inside an XPANDER nested in another XPANDER, only direct
                                        ' leaf controls count. A container found at this depth is
                                        ' ignored.
                                        For z = 0 To lcwFormulario.Controls(i).Controls(w).Controls.Count - 1
                                            Select Case lcwFormulario.Controls(i).Controls(w).Controls(z).GetType().Name.ToUpperInvariant
                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                    SetControlsFieldsCtrlDetail(lcwFormulario.Controls(i).Controls(w).Controls(z), BAccion, bcStrNombreTabla, bcStrNombreCampo)
                                            End Select
                                        Next
                                    ' Reached only when an XPANDERLIST sits directly inside a
                                    ' top-level XPANDER. Leaf controls found here are handed on
                                    ' directly.
                                    Case "XPANDERLIST"
                                        For v = 0 To lcwFormulario.Controls(i).Controls(w).Controls.Count - 1
                                            Select Case lcwFormulario.Controls(i).Controls(w).Controls(v).GetType().Name.ToUpperInvariant
                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                    SetControlsFieldsCtrlDetail(lcwFormulario.Controls(i).Controls(w).Controls(v), BAccion, bcStrNombreTabla, bcStrNombreCampo)
                                                Case "XPANDER"
                                                    ' The deepest path in the method is Form, XPANDER,
                                                    ' XPANDERLIST, XPANDER, control. That is four
                                                    ' levels, and anything below it is not visited.
                                                    For y = 0 To lcwFormulario.Controls(i).Controls(w).Controls(v).Controls.Count - 1
                                                        Select Case lcwFormulario.Controls(i).Controls(w).Controls(v).Controls(y).GetType().Name.ToUpperInvariant
                                                            Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                                SetControlsFieldsCtrlDetail(lcwFormulario.Controls(i).Controls(w).Controls(v).Controls(y), BAccion, bcStrNombreTabla, bcStrNombreCampo)
                                                        End Select
                                                    Next
                                            End Select
                                        Next
                                End Select
                            Next
                        ' Only children whose type name is exactly TABPAGE are entered. Any other
                        ' child of the tab control is skipped without a check.
                        Case "TABCONTROL"
                            'Vuelvo a buscar por si hay algun Tabpage
                            For j = 0 To lcwFormulario.Controls(i).Controls.Count - 1
                                If lcwFormulario.Controls(i).Controls(j).GetType().Name.ToUpperInvariant = "TABPAGE" Then
                                    For k = 0 To lcwFormulario.Controls(i).Controls(j).Controls.Count - 1
                                        Select Case lcwFormulario.Controls(i).Controls(j).Controls(k).GetType().Name.ToUpperInvariant
                                            Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                SetControlsFieldsCtrlDetail(lcwFormulario.Controls(i).Controls(j).Controls(k), BAccion, bcStrNombreTabla, bcStrNombreCampo)
                                            ' A group box on a tab page at the form's top level
                                            ' has its direct leaf controls checked. Panels or
                                            ' further group boxes inside it are not entered.
                                            Case "GROUPBOX"
                                                'Revisar si hay algun textbox o combobox para asignarle los datos
                                                For x = 0 To lcwFormulario.Controls(i).Controls(j).Controls(k).Controls.Count - 1
                                                    Select Case lcwFormulario.Controls(i).Controls(j).Controls(k).Controls(x).GetType().Name.ToUpperInvariant
                                                        Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                            SetControlsFieldsCtrlDetail(lcwFormulario.Controls(i).Controls(j).Controls(k).Controls(x), BAccion, bcStrNombreTabla, bcStrNombreCampo)
                                                    End Select
                                                Next
                                        End Select
                                    Next
                                End If
                            Next
                        ' A top-level group box checks its direct leaf controls. It also enters
                        ' one level of tab control, panel or group box found among its children.
                        Case "GROUPBOX"
                            For x = 0 To lcwFormulario.Controls(i).Controls.Count - 1
                                Select Case lcwFormulario.Controls(i).Controls(x).GetType().Name.ToUpperInvariant
                                    Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                        SetControlsFieldsCtrlDetail(lcwFormulario.Controls(i).Controls(x), BAccion, bcStrNombreTabla, bcStrNombreCampo)
                                    ' In a tab control inside a group box, only the direct leaf
                                    ' controls of each tab page are checked. Unlike the top-level
                                    ' TABCONTROL branch, group boxes on those pages are not
                                    ' entered.
                                    Case "TABCONTROL"
                                        'Vuelvo a buscar por si hay algun Tabpage
                                        For j = 0 To lcwFormulario.Controls(i).Controls(x).Controls.Count - 1
                                            If lcwFormulario.Controls(i).Controls(x).Controls(j).GetType().Name.ToUpperInvariant = "TABPAGE" Then
                                                For k = 0 To lcwFormulario.Controls(i).Controls(x).Controls(j).Controls.Count - 1
                                                    Select Case lcwFormulario.Controls(i).Controls(x).Controls(j).Controls(k).GetType().Name.ToUpperInvariant
                                                        Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                            SetControlsFieldsCtrlDetail(lcwFormulario.Controls(i).Controls(x).Controls(j).Controls(k), BAccion, bcStrNombreTabla, bcStrNombreCampo)
                                                    End Select
                                                Next
                                            End If
                                        Next
                                    ' A panel inside a group box contributes only its direct leaf
                                    ' controls.
                                    Case "PANEL"
                                        For j = 0 To lcwFormulario.Controls(i).Controls(x).Controls.Count - 1
                                            Select Case lcwFormulario.Controls(i).Controls(x).Controls(j).GetType().Name.ToUpperInvariant
                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                    SetControlsFieldsCtrlDetail(lcwFormulario.Controls(i).Controls(x).Controls(j), BAccion, bcStrNombreTabla, bcStrNombreCampo)
                                            End Select
                                        Next
                                    ' A group box inside a group box contributes only its direct
                                    ' leaf controls. A third level of nesting is not searched.
                                    Case "GROUPBOX"
                                        For j = 0 To lcwFormulario.Controls(i).Controls(x).Controls.Count - 1
                                            Select Case lcwFormulario.Controls(i).Controls(x).Controls(j).GetType().Name.ToUpperInvariant
                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                    SetControlsFieldsCtrlDetail(lcwFormulario.Controls(i).Controls(x).Controls(j), BAccion, bcStrNombreTabla, bcStrNombreCampo)
                                            End Select
                                        Next
                                End Select
                            Next
                        ' A top-level panel is handled in the same way as a top-level group box.
                        ' It checks its own leaves and enters one level of tab control, panel or
                        ' group box.
                        Case "PANEL"
                            For x = 0 To lcwFormulario.Controls(i).Controls.Count - 1
                                Select Case lcwFormulario.Controls(i).Controls(x).GetType().Name.ToUpperInvariant
                                    Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                        SetControlsFieldsCtrlDetail(lcwFormulario.Controls(i).Controls(x), BAccion, bcStrNombreTabla, bcStrNombreCampo)
                                    ' This branch is the same as the group box case. Tab pages
                                    ' under a panel have only their direct leaf controls checked.
                                    Case "TABCONTROL"
                                        'Vuelvo a buscar por si hay algun Tabpage
                                        For j = 0 To lcwFormulario.Controls(i).Controls(x).Controls.Count - 1
                                            If lcwFormulario.Controls(i).Controls(x).Controls(j).GetType().Name.ToUpperInvariant = "TABPAGE" Then
                                                For k = 0 To lcwFormulario.Controls(i).Controls(x).Controls(j).Controls.Count - 1
                                                    Select Case lcwFormulario.Controls(i).Controls(x).Controls(j).Controls(k).GetType().Name.ToUpperInvariant
                                                        Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                            SetControlsFieldsCtrlDetail(lcwFormulario.Controls(i).Controls(x).Controls(j).Controls(k), BAccion, bcStrNombreTabla, bcStrNombreCampo)
                                                    End Select
                                                Next
                                            End If
                                        Next
                                    ' A panel inside a panel contributes only its direct leaf
                                    ' controls.
                                    Case "PANEL"
                                        For j = 0 To lcwFormulario.Controls(i).Controls(x).Controls.Count - 1
                                            Select Case lcwFormulario.Controls(i).Controls(x).Controls(j).GetType().Name.ToUpperInvariant
                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                    SetControlsFieldsCtrlDetail(lcwFormulario.Controls(i).Controls(x).Controls(j), BAccion, bcStrNombreTabla, bcStrNombreCampo)
                                            End Select
                                        Next
                                    ' A group box inside a panel contributes only its direct leaf
                                    ' controls.
                                    Case "GROUPBOX"
                                        For j = 0 To lcwFormulario.Controls(i).Controls(x).Controls.Count - 1
                                            Select Case lcwFormulario.Controls(i).Controls(x).Controls(j).GetType().Name.ToUpperInvariant
                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                    SetControlsFieldsCtrlDetail(lcwFormulario.Controls(i).Controls(x).Controls(j), BAccion, bcStrNombreTabla, bcStrNombreCampo)
                                            End Select
                                        Next
                                End Select
                            Next
                    End Select
                Next

            End If
        Catch ex As Exception
            ' The field name is upper-cased and joined to the exception text with no separator.
            ' For example, field "nombre" with message "Falla" shows "...por tablas NOMBREFalla".
            ' If bcStrNombreCampo is Nothing, ToUpper throws inside the Catch itself, and that
            ' exception leaves the method. Any controls that were not yet visited when the error
            ' occurred stay unprocessed.
            MessageBox.Show("Error seteando los controles por tablas " & bcStrNombreCampo.ToUpper & ex.Message)
        End Try
    End Sub


End Module
