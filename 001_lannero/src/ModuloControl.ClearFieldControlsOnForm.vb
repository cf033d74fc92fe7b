' Walks the controls of a Windows Forms form and passes each data-entry control it finds to
' ClearControlsFieldsCtrlDetail, along with the table name and field name the caller supplies.
' Each control is classified by its runtime type name in upper case. Leaf kinds such as TextBox,
' ComboBox, DateTimePicker, CheckBox, RadioButton and Button are forwarded directly. XPander,
' XPanderList, TabControl, GroupBox and Panel containers are opened by hand-written nested loops
' instead of recursion, so each branch reaches only a fixed depth and only through the container
' kinds it lists. An exception that reaches this method ends the walk and is reported in a message
' box rather than passed to the caller.
Imports System
Imports Microsoft.Win32
Imports System.Windows.Forms
Imports MySql.Data.MySqlClient
Imports MySql.Data


Partial Module ModuloControl


    ''' <summary>
    ''' lcwFormulario supplies the root Controls collection. bcStrNombreTabla is only forwarded to
    ''' every ClearControlsFieldsCtrlDetail call. bcStrNombreCampo is forwarded the same way and is
    ''' also used in the error message.
    ''' </summary>
    Public Sub LimpiarControlesCampo(ByVal lcwFormulario As Form, ByVal bcStrNombreTabla As String, ByVal bcStrNombreCampo As String)
        Dim lnIndice As Integer
        Dim linControl As Integer
        Dim lcStrNombreControl As String
        ' j, r and k are declared at method level and reused across the XPander loops. Both the
        ' XPANDER and XPANDERLIST branches count with j, but only one of them runs for a given
        ' child, so they never share a value.
        Dim j As Integer = 0
        Dim r As Integer
        Dim k As Integer = 0
        Try
            ' The top-level count is read once, and the loop then reads each child by its position
            ' in the collection.
            linControl = lcwFormulario.Controls.Count

            ' A form with no controls does nothing and shows no message.
            If linControl > 0 Then
                For lnIndice = 0 To linControl - 1
                    ' GetType().Name is the short class name without namespace, so only the exact
                    ' class names below match. For example, a class derived from TextBox but named
                    ' differently matches no case and is skipped. Upper-casing turns a name like
                    ' TextBox into TEXTBOX before comparing.
                    lcStrNombreControl = lcwFormulario.Controls(lnIndice).GetType().Name.ToUpperInvariant

                    Select Case lcStrNombreControl
                        ' The same nine leaf type names recur in every branch below. Supporting
                        ' another control type means adding it to each of these lists, or controls
                        ' of that type at that position are silently ignored.
                        Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", _
                        "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                            ' The control object itself is passed, not its value. What is done
                            ' with it, and how the table and field names are used, is decided
                            ' inside ClearControlsFieldsCtrlDetail.
                            ClearControlsFieldsCtrlDetail(lcwFormulario.Controls(lnIndice), bcStrNombreTabla, bcStrNombreCampo)

                        ' From the form, an XPander path reaches at most four levels. These are
                        ' the XPander's own leaves, the leaves of an XPander inside it, and an
                        ' XPanderList's leaves or the leaves of an XPander inside that list.
                        Case "XPANDER"

                            '-----------------------------------------------------------
                            'Empieza simulacion de recorrido recursivo en XPander
                            '-----------------------------------------------------------
                            For r = 0 To lcwFormulario.Controls(lnIndice).Controls.Count - 1
                                Dim lcStrNombreControl2 As String = lcwFormulario.Controls(lnIndice).Controls(r).GetType().Name.ToUpperInvariant
                                Select Case lcStrNombreControl2
                                    Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", _
                                      "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                        ClearControlsFieldsCtrlDetail(lcwFormulario.Controls(lnIndice).Controls(r), bcStrNombreTabla, bcStrNombreCampo)

                                    ' A nested XPander is opened one level only: its leaf children
                                    ' are forwarded, and any container inside it is not examined.
                                    Case "XPANDER"

                                        For j = 0 To lcwFormulario.Controls(lnIndice).Controls(r).Controls.Count - 1
                                            Dim lcStrNombreControl23 As String = lcwFormulario.Controls(lnIndice).Controls(r).Controls(j).GetType().Name.ToUpperInvariant
                                            Select Case lcStrNombreControl23
                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", _
                                                  "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                    ClearControlsFieldsCtrlDetail(lcwFormulario.Controls(lnIndice).Controls(r).Controls(j), bcStrNombreTabla, bcStrNombreCampo)

                                            End Select
                                        Next j

                                    ' An XPanderList inside an XPander is the only place where a
                                    ' third container level is opened, and only when that level is
                                    ' an XPander.
                                    Case "XPANDERLIST"

                                        For j = 0 To lcwFormulario.Controls(lnIndice).Controls(r).Controls.Count - 1
                                            Dim lcStrNombreControl34 As String = lcwFormulario.Controls(lnIndice).Controls(r).Controls(j).GetType().Name.ToUpperInvariant
                                            Select Case lcStrNombreControl34
                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                    ClearControlsFieldsCtrlDetail(lcwFormulario.Controls(lnIndice).Controls(r).Controls(j), bcStrNombreTabla, bcStrNombreCampo)


                                                Case "XPANDER"


                                                    ' Deepest XPander level: the children here sit four
                                                    ' levels below the form, only leaves are forwarded,
                                                    ' and nothing beneath them is examined.
                                                    For k = 0 To lcwFormulario.Controls(lnIndice).Controls(r).Controls(j).Controls.Count - 1
                                                        Dim lcStrNombreControl345 As String = lcwFormulario.Controls(lnIndice).Controls(r).Controls(j).Controls(k).GetType().Name.ToUpperInvariant
                                                        Select Case lcStrNombreControl345
                                                            Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", _
                                                              "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                                ClearControlsFieldsCtrlDetail(lcwFormulario.Controls(lnIndice).Controls(r).Controls(j).Controls(k), bcStrNombreTabla, bcStrNombreCampo)

                                                        End Select
                                                    Next k

                                            End Select
                                        Next j

                                End Select
                            Next r

                        ' A top-level TabControl is searched through its TabPages. On each page,
                        ' leaves are forwarded and a GroupBox contributes its direct leaf
                        ' children. A Panel or TabControl placed on a page is not searched.
                        Case "TABCONTROL"
                            '-----------------------------------------------------------
                            'Empieza simulacion de recorrido recursivo en TAbControl
                            '-----------------------------------------------------------
                            For auxTabControl As Integer = 0 To lcwFormulario.Controls(lnIndice).Controls.Count - 1
                                Dim lcStrNombreControl2 As String = lcwFormulario.Controls(lnIndice).Controls(auxTabControl).GetType().Name.ToUpperInvariant

                                ' Children of the TabControl that are not TabPages are skipped
                                ' entirely.
                                If lcStrNombreControl2 = "TABPAGE" Then
                                    For auxTabPage As Integer = 0 To lcwFormulario.Controls(lnIndice).Controls(auxTabControl).Controls.Count - 1
                                        Dim lcStrNombreControl3 As String = lcwFormulario.Controls(lnIndice).Controls(auxTabControl).Controls(auxTabPage).GetType().Name.ToUpperInvariant

                                        Select Case lcStrNombreControl3
                                            Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", _
                                              "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                ClearControlsFieldsCtrlDetail(lcwFormulario.Controls(lnIndice).Controls(auxTabControl).Controls(auxTabPage), bcStrNombreTabla, bcStrNombreCampo)

                                            ' Example: a form holding TabControl, then TabPage,
                                            ' then GroupBox, then TextBox reaches
                                            ' ClearControlsFieldsCtrlDetail here, with the TextBox
                                            ' four levels down.
                                            Case "GROUPBOX"

                                                For aux_GroupBox As Integer = 0 To lcwFormulario.Controls(lnIndice).Controls(auxTabControl).Controls(auxTabPage).Controls.Count - 1
                                                    Dim lcStrNombreControl9 As String = lcwFormulario.Controls(lnIndice).Controls(auxTabControl).Controls(auxTabPage).Controls(aux_GroupBox).GetType().Name.ToUpperInvariant


                                                    Select Case lcStrNombreControl9
                                                        Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", _
                                                          "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                            ClearControlsFieldsCtrlDetail(lcwFormulario.Controls(lnIndice).Controls(auxTabControl).Controls(auxTabPage).Controls(aux_GroupBox), bcStrNombreTabla, bcStrNombreCampo)

                                                    End Select
                                                Next aux_GroupBox

                                        End Select
                                    Next auxTabPage

                                End If
                            Next auxTabControl

                        ' A top-level GroupBox forwards its leaf children. It then opens one more
                        ' level into a TabControl's pages, a Panel or a GroupBox, mirroring the
                        ' Panel branch below.
                        Case "GROUPBOX"

                            For aux_GroupBox As Integer = 0 To lcwFormulario.Controls(lnIndice).Controls.Count - 1
                                Dim lcStrNombreControl9 As String = lcwFormulario.Controls(lnIndice).Controls(aux_GroupBox).GetType().Name.ToUpperInvariant


                                Select Case lcStrNombreControl9
                                    Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", _
                                      "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                        ClearControlsFieldsCtrlDetail(lcwFormulario.Controls(lnIndice).Controls(aux_GroupBox), bcStrNombreTabla, bcStrNombreCampo)

                                    ' Inside a GroupBox, a TabControl's pages contribute only the
                                    ' leaves placed directly on them. A GroupBox on such a page is
                                    ' skipped, unlike the top-level TabControl branch.
                                    Case "TABCONTROL"

                                        For aux_TabControl As Integer = 0 To lcwFormulario.Controls(lnIndice).Controls(aux_GroupBox).Controls.Count - 1
                                            Dim lcStrNombreControl2 As String = lcwFormulario.Controls(lnIndice).Controls(aux_GroupBox).Controls(aux_TabControl).GetType().Name.ToUpperInvariant

                                            ' Only TabPage children are opened, which matches the
                                            ' top-level TabControl branch.
                                            If lcStrNombreControl2 = "TABPAGE" Then
                                                For auxTabPage As Integer = 0 To lcwFormulario.Controls(lnIndice).Controls(aux_GroupBox).Controls(aux_TabControl).Controls.Count - 1
                                                    Dim lcStrNombreControl3 As String = lcwFormulario.Controls(lnIndice).Controls(aux_GroupBox).Controls(aux_TabControl).Controls(auxTabPage).GetType().Name.ToUpperInvariant

                                                    Select Case lcStrNombreControl3
                                                        Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", _
                                                          "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                            ClearControlsFieldsCtrlDetail(lcwFormulario.Controls(lnIndice).Controls(aux_GroupBox).Controls(aux_TabControl).Controls(auxTabPage), bcStrNombreTabla, bcStrNombreCampo)

                                                    End Select
                                                Next auxTabPage
                                            End If
                                        Next aux_TabControl


                                    ' A Panel inside a GroupBox is opened one level; containers
                                    ' inside that Panel are not searched.
                                    Case "PANEL"
                                        For aux_Panel As Integer = 0 To lcwFormulario.Controls(lnIndice).Controls(aux_GroupBox).Controls.Count - 1
                                            Dim lcStrNombreControl2 As String = lcwFormulario.Controls(lnIndice).Controls(aux_GroupBox).Controls(aux_Panel).GetType().Name.ToUpperInvariant

                                            Select Case lcStrNombreControl2
                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", _
                                                  "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                    ClearControlsFieldsCtrlDetail(lcwFormulario.Controls(lnIndice).Controls(aux_GroupBox).Controls(aux_Panel), bcStrNombreTabla, bcStrNombreCampo)

                                            End Select
                                        Next aux_Panel

                                    ' A GroupBox inside a GroupBox is likewise opened one level,
                                    ' so a third GroupBox level is never reached.
                                    Case "GROUPBOX"
                                        For aux_GroupBox0 As Integer = 0 To lcwFormulario.Controls(lnIndice).Controls(aux_GroupBox).Controls.Count - 1
                                            Dim lcStrNombreControl2 As String = lcwFormulario.Controls(lnIndice).Controls(aux_GroupBox).Controls(aux_GroupBox0).GetType().Name.ToUpperInvariant

                                            Select Case lcStrNombreControl2
                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", _
                                                  "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                    ClearControlsFieldsCtrlDetail(lcwFormulario.Controls(lnIndice).Controls(aux_GroupBox).Controls(aux_GroupBox0), bcStrNombreTabla, bcStrNombreCampo)

                                            End Select
                                        Next aux_GroupBox0

                                End Select
                            Next aux_GroupBox

                        ' A top-level Panel is handled exactly like a top-level GroupBox. Its
                        ' leaves are forwarded, and TabControl pages, nested Panels and nested
                        ' GroupBoxes are opened one more level for leaves only.
                        Case "PANEL"

                            For aux_Panel As Integer = 0 To lcwFormulario.Controls(lnIndice).Controls.Count - 1
                                Dim lcStrNombreControl2 As String = lcwFormulario.Controls(lnIndice).Controls(aux_Panel).GetType().Name.ToUpperInvariant
                                Select Case lcStrNombreControl2
                                    Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", _
                                       "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                        ClearControlsFieldsCtrlDetail(lcwFormulario.Controls(lnIndice).Controls(aux_Panel), bcStrNombreTabla, bcStrNombreCampo)

                                    ' A TabControl inside a Panel reaches three levels below the
                                    ' Panel: Panel, then TabControl, then TabPage, then the leaf.
                                    Case "TABCONTROL"
                                        For auxTabControl As Integer = 0 To lcwFormulario.Controls(lnIndice).Controls(aux_Panel).Controls.Count - 1
                                            Dim lcStrNombreControl3 As String = lcwFormulario.Controls(lnIndice).Controls(aux_Panel).Controls(auxTabControl).GetType().Name.ToUpperInvariant

                                            If lcStrNombreControl3 = "TABPAGE" Then
                                                For auxTabPage0 As Integer = 0 To lcwFormulario.Controls(lnIndice).Controls(aux_Panel).Controls(auxTabControl).Controls.Count - 1
                                                    Dim lcStrNombreControl32 As String = lcwFormulario.Controls(lnIndice).Controls(aux_Panel).Controls(auxTabControl).Controls(auxTabPage0).GetType().Name.ToUpperInvariant

                                                    ' Example: a TextBox under Panel, then TabControl,
                                                    ' then TabPage is forwarded here. The same TextBox
                                                    ' placed one level deeper, inside a GroupBox on that
                                                    ' page, is never reached, because this loop checks
                                                    ' only for leaf types.
                                                    Select Case lcStrNombreControl32
                                                        Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", _
                                                         "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                            ClearControlsFieldsCtrlDetail(lcwFormulario.Controls(lnIndice).Controls(aux_Panel).Controls(auxTabControl).Controls(auxTabPage0), bcStrNombreTabla, bcStrNombreCampo)

                                                    End Select
                                                Next auxTabPage0
                                            End If
                                        Next auxTabControl

                                    ' A Panel inside a Panel contributes only its direct leaf
                                    ' children.
                                    Case "PANEL"
                                        For aux_Panel0 As Integer = 0 To lcwFormulario.Controls(lnIndice).Controls(aux_Panel).Controls.Count - 1
                                            Dim lcStrNombreControl3 As String = lcwFormulario.Controls(lnIndice).Controls(aux_Panel).Controls(aux_Panel0).GetType().Name.ToUpperInvariant

                                            Select Case lcStrNombreControl3
                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", _
                                                 "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                    ClearControlsFieldsCtrlDetail(lcwFormulario.Controls(lnIndice).Controls(aux_Panel).Controls(aux_Panel0), bcStrNombreTabla, bcStrNombreCampo)

                                            End Select
                                        Next aux_Panel0

                                    ' A GroupBox inside a Panel contributes only its direct leaf
                                    ' children.
                                    Case "GROUPBOX"
                                        For aux_GroupBox0 As Integer = 0 To lcwFormulario.Controls(lnIndice).Controls(aux_Panel).Controls.Count - 1
                                            Dim lcStrNombreControl3 As String = lcwFormulario.Controls(lnIndice).Controls(aux_Panel).Controls(aux_GroupBox0).GetType().Name.ToUpperInvariant

                                            Select Case lcStrNombreControl3
                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", _
                                                 "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                    ClearControlsFieldsCtrlDetail(lcwFormulario.Controls(lnIndice).Controls(aux_Panel).Controls(aux_GroupBox0), bcStrNombreTabla, bcStrNombreCampo)

                                            End Select
                                        Next aux_GroupBox0

                                End Select
                            Next aux_Panel
                    End Select


                Next
            End If

        Catch ex As Exception
            ' The message is the field name in upper case followed directly by the exception text.
            ' After the box is closed, the method returns normally without rethrowing, so controls
            ' after the failing one are not visited.
            MessageBox.Show("Error buscando el campo " & bcStrNombreCampo.ToUpper & ex.Message)
        End Try
    End Sub

End Module
