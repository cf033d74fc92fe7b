Partial Module ModuloControl

    ''' <summary>
    ''' Checks the listed input types on wformulario and inside its containers. Returns True when
    ''' every check passes; otherwise shows a critical message box naming the control and returns
    ''' False.
    ''' </summary>
    Public Function ControlesReady(ByVal wformulario As Form) As Boolean
        Dim lvstrControl As String = ""
        Dim lvintCantCtrl As Integer, llintI As Integer, llintK As Integer, llintT As Integer, llintD As Integer, llintE As Integer
        Dim llintA As Integer, llintAC As Integer, llintAD As Integer, llintS As Integer, llintSA As Integer, llintSS As Integer, llintSD As Integer
        Dim lvboolControlReady As Boolean

        lvintCantCtrl = wformulario.Controls.Count  'capturo cantidad de controles x formulario 
        ' Starts True, so a form with no controls, or with none of the listed types, passes
        ' without a message.
        lvboolControlReady = True 'se asume que el control esta en true
        If lvintCantCtrl > 0 Then

            ' The walk goes a fixed number of levels deep. Each container type opens only the
            ' nesting listed below it, and controls deeper than those levels are never checked.
            For llintI = 0 To lvintCantCtrl - 1  'ciclo para visualizar controles que no tienen tabpage
                '***************para no TABCONTROL******************************************************
                Select Case wformulario.Controls(llintI).GetType().Name.ToUpperInvariant  'nombre como nombre del textbox o boton ... 
                    Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                        lvstrControl = CheckIfControlReadyCtrlDetail(wformulario.Controls(llintI))
                        ' The outcome is read from the module field m_lvboolControlReady right
                        ' after the call, not from the call's return value, which only supplies
                        ' the text for the message. That field must describe the control just
                        ' passed in.
                        lvboolControlReady = m_lvboolControlReady
                        If lvboolControlReady = False Then
                            ' At form level, Exit For ends the whole scan. The remaining top-level
                            ' controls are not checked, and the message names this one.
                            Exit For
                        End If
                    Case "XPANDER"

                        For llintA = 0 To wformulario.Controls(llintI).Controls.Count - 1  'ciclo para visualizar controles que no tienen tabpage
                            '***************para no TABCONTROL******************************************************
                            Select Case wformulario.Controls(llintI).Controls(llintA).GetType().Name.ToUpperInvariant  'nombre como nombre del textbox o boton ... 
                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                    lvstrControl = CheckIfControlReadyCtrlDetail(wformulario.Controls(llintI).Controls(llintA))
                                    lvboolControlReady = m_lvboolControlReady
                                    If lvboolControlReady = False Then
                                        GoTo end_rut
                                    End If

                                Case "XPANDER"

                                    For llintAC = 0 To wformulario.Controls(llintI).Controls(llintA).Controls.Count - 1  'ciclo para visualizar controles que no tienen tabpage
                                        '***************para no TABCONTROL******************************************************
                                        Select Case wformulario.Controls(llintI).Controls(llintA).Controls(llintAC).GetType().Name.ToUpperInvariant  'nombre como nombre del textbox o boton ... 
                                            Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                lvstrControl = CheckIfControlReadyCtrlDetail(wformulario.Controls(llintI).Controls(llintA).Controls(llintAC))
                                                lvboolControlReady = m_lvboolControlReady
                                                If lvboolControlReady = False Then
                                                    GoTo end_rut
                                                End If
                                        End Select
                                    Next

                                ' XpanderList is recognized only inside a top-level Xpander. At
                                ' form level it matches no case and its children are not checked.
                                Case "XPANDERLIST"

                                    For llintS = 0 To wformulario.Controls(llintI).Controls(llintA).Controls.Count - 1  'ciclo para visualizar controles que no tienen tabpage
                                        '***************para no TABCONTROL******************************************************
                                        Select Case wformulario.Controls(llintI).Controls(llintA).Controls(llintS).GetType().Name.ToUpperInvariant  'nombre como nombre del textbox o boton ... 
                                            Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                lvstrControl = CheckIfControlReadyCtrlDetail(wformulario.Controls(llintI).Controls(llintA).Controls(llintS))
                                                lvboolControlReady = m_lvboolControlReady
                                                If lvboolControlReady = False Then
                                                    GoTo end_rut
                                                End If

                                            ' An Xpander inside an XpanderList is opened one more
                                            ' level, and only its direct children are checked.
                                            Case "XPANDER"

                                                For llintAD = 0 To wformulario.Controls(llintI).Controls(llintA).Controls(llintS).Controls.Count - 1
                                                    Select Case wformulario.Controls(llintI).Controls(llintA).Controls(llintS).Controls(llintAD).GetType().Name.ToUpperInvariant  'nombre como nombre del textbox o boton ... 
                                                        Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                            lvstrControl = CheckIfControlReadyCtrlDetail(wformulario.Controls(llintI).Controls(llintA).Controls(llintS).Controls(llintAD))
                                                            lvboolControlReady = m_lvboolControlReady
                                                            If lvboolControlReady = False Then
                                                                GoTo end_rut
                                                            End If
                                                    End Select
                                                Next
                                        End Select
                                    Next
                            End Select
                        Next

                    Case "TABCONTROL"

                        For llintK = 0 To wformulario.Controls(llintI).Controls.Count - 1  'ciclo 2 para visualizar controles de los tipo tabpage
                            Select Case wformulario.Controls(llintI).Controls(llintK).GetType().Name.ToUpperInvariant  'nombre como nombre del textbox o boton ... 
                                ' A TabControl's children are its pages. Every page is walked, not
                                ' only the selected one, so fields on tabs not in view are checked
                                ' as well.
                                Case "TABPAGE"
                                    For llintT = 0 To wformulario.Controls(llintI).Controls(llintK).Controls.Count - 1  'ciclo 3 para visualizar controles de los tipo tabpage
                                        Select Case wformulario.Controls(llintI).Controls(llintK).Controls(llintT).GetType().Name.ToUpperInvariant  'nombre como nombre del textbox o boton ... 
                                            Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                lvstrControl = CheckIfControlReadyCtrlDetail(wformulario.Controls(llintI).Controls(llintK).Controls(llintT))
                                                lvboolControlReady = m_lvboolControlReady
                                                If lvboolControlReady = False Then
                                                    GoTo end_rut
                                                End If

                                            ' A GroupBox on a tab page is opened one level; a
                                            ' Panel on a tab page matches no case and its fields
                                            ' are not checked.
                                            Case "GROUPBOX"

                                                For d = 0 To wformulario.Controls(llintI).Controls(llintK).Controls(llintT).Controls.Count - 1    'ciclo 4 para visualizar controles de los tipo tabpage
                                                    Select Case wformulario.Controls(llintI).Controls(llintK).Controls(llintT).Controls(d).GetType().Name.ToUpperInvariant  'nombre como nombre del textbox o boton ... 
                                                        Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                            lvstrControl = CheckIfControlReadyCtrlDetail(wformulario.Controls(llintI).Controls(llintK).Controls(llintT).Controls(d))
                                                            lvboolControlReady = m_lvboolControlReady
                                                            If lvboolControlReady = False Then
                                                                GoTo end_rut
                                                            End If
                                                    End Select
                                                Next
                                        End Select
                                    Next
                            End Select
                        Next
                    ' A GroupBox at form level opens its direct fields, plus TabControls (pages,
                    ' then fields), Panels and GroupBoxes one level down; nothing below those is
                    ' reached.
                    Case "GROUPBOX"


                        For llintD = 0 To wformulario.Controls(llintI).Controls.Count - 1
                            Select Case wformulario.Controls(llintI).Controls(llintD).GetType().Name.ToUpperInvariant  'nombre como nombre del textbox o boton ... 
                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                    lvstrControl = CheckIfControlReadyCtrlDetail(wformulario.Controls(llintI).Controls(llintD))
                                    lvboolControlReady = m_lvboolControlReady
                                    If lvboolControlReady = False Then
                                        GoTo end_rut
                                    End If

                                Case "TABCONTROL"

                                    For llintSA = 0 To wformulario.Controls(llintI).Controls(llintD).Controls.Count - 1  'ciclo 2 para visualizar controles de los tipo tabpage
                                        Select Case wformulario.Controls(llintI).Controls(llintD).Controls(llintSA).GetType().Name.ToUpperInvariant  'nombre como nombre del textbox o boton ... 
                                            Case "TABPAGE"
                                                For llintSS = 0 To wformulario.Controls(llintI).Controls(llintD).Controls(llintSA).Controls.Count - 1  'ciclo 3 para visualizar controles de los tipo tabpage
                                                    Select Case wformulario.Controls(llintI).Controls(llintD).Controls(llintSA).Controls(llintSS).GetType().Name.ToUpperInvariant  'nombre como nombre del textbox o boton ... 
                                                        Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                            lvstrControl = CheckIfControlReadyCtrlDetail(wformulario.Controls(llintI).Controls(llintD).Controls(llintSA).Controls(llintSS))
                                                            lvboolControlReady = m_lvboolControlReady
                                                            If lvboolControlReady = False Then
                                                                GoTo end_rut
                                                            End If

                                                    End Select
                                                Next

                                        End Select
                                    Next

                                Case "PANEL"

                                    For llintSD = 0 To wformulario.Controls(llintI).Controls(llintD).Controls.Count - 1
                                        Select Case wformulario.Controls(llintI).Controls(llintD).Controls(llintSD).GetType().Name.ToUpperInvariant  'nombre como nombre del textbox o boton ... 
                                            Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                lvstrControl = CheckIfControlReadyCtrlDetail(wformulario.Controls(llintI).Controls(llintD).Controls(llintSD))
                                                lvboolControlReady = m_lvboolControlReady
                                                If lvboolControlReady = False Then
                                                    GoTo end_rut
                                                End If
                                        End Select
                                    Next

                                Case "GROUPBOX"

                                    For llintSD = 0 To wformulario.Controls(llintI).Controls(llintD).Controls.Count - 1
                                        Select Case wformulario.Controls(llintI).Controls(llintD).Controls(llintSD).GetType().Name.ToUpperInvariant  'nombre como nombre del textbox o boton ... 
                                            Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                lvstrControl = CheckIfControlReadyCtrlDetail(wformulario.Controls(llintI).Controls(llintD).Controls(llintSD))
                                                lvboolControlReady = m_lvboolControlReady
                                                If lvboolControlReady = False Then
                                                    GoTo end_rut
                                                End If
                                        End Select
                                    Next
                            End Select
                        Next

                    ' A Panel at form level opens the same nesting as a GroupBox: direct fields,
                    ' TabControl pages, and one level of Panel or GroupBox.
                    Case "PANEL"


                        For llintE = 0 To wformulario.Controls(llintI).Controls.Count - 1
                            Select Case wformulario.Controls(llintI).Controls(llintE).GetType().Name.ToUpperInvariant  'nombre como nombre del textbox o boton ... 
                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                    lvstrControl = CheckIfControlReadyCtrlDetail(wformulario.Controls(llintI).Controls(llintE))
                                    lvboolControlReady = m_lvboolControlReady
                                    If lvboolControlReady = False Then
                                        GoTo end_rut
                                    End If

                                Case "TABCONTROL"

                                    For llintSA = 0 To wformulario.Controls(llintI).Controls(llintE).Controls.Count - 1  'ciclo 2 para visualizar controles de los tipo tabpage
                                        Select Case wformulario.Controls(llintI).Controls(llintE).Controls(llintSA).GetType().Name.ToUpperInvariant  'nombre como nombre del textbox o boton ... 
                                            Case "TABPAGE"
                                                For llintSS = 0 To wformulario.Controls(llintI).Controls(llintE).Controls(llintSA).Controls.Count - 1  'ciclo 3 para visualizar controles de los tipo tabpage
                                                    Select Case wformulario.Controls(llintI).Controls(llintE).Controls(llintSA).Controls(llintSS).GetType().Name.ToUpperInvariant  'nombre como nombre del textbox o boton ... 
                                                        Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                            lvstrControl = CheckIfControlReadyCtrlDetail(wformulario.Controls(llintI).Controls(llintE).Controls(llintSA).Controls(llintSS))
                                                            lvboolControlReady = m_lvboolControlReady
                                                            If lvboolControlReady = False Then
                                                                GoTo end_rut
                                                            End If

                                                    End Select
                                                Next

                                        End Select
                                    Next

                                Case "PANEL"

                                    For llintSD = 0 To wformulario.Controls(llintI).Controls(llintE).Controls.Count - 1
                                        Select Case wformulario.Controls(llintI).Controls(llintE).Controls(llintSD).GetType().Name.ToUpperInvariant  'nombre como nombre del textbox o boton ... 
                                            Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                lvstrControl = CheckIfControlReadyCtrlDetail(wformulario.Controls(llintI).Controls(llintE).Controls(llintSD))
                                                lvboolControlReady = m_lvboolControlReady
                                                If lvboolControlReady = False Then
                                                    GoTo end_rut
                                                End If
                                        End Select
                                    Next

                                Case "GROUPBOX"

                                    For llintSD = 0 To wformulario.Controls(llintI).Controls(llintE).Controls.Count - 1
                                        Select Case wformulario.Controls(llintI).Controls(llintE).Controls(llintSD).GetType().Name.ToUpperInvariant  'nombre como nombre del textbox o boton ... 
                                            Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                lvstrControl = CheckIfControlReadyCtrlDetail(wformulario.Controls(llintI).Controls(llintE).Controls(llintSD))
                                                lvboolControlReady = m_lvboolControlReady
                                                If lvboolControlReady = False Then
                                                    GoTo end_rut
                                                End If
                                        End Select
                                    Next
                            End Select
                        Next

                End Select

            Next
' Target of the GoTo jumps out of the nested branches. It sits after the top-level loop, so the
' jump leaves every loop and the scan stops at the control that failed.
end_rut:

        End If


        ' The flag and lvstrControl are both overwritten by every check. So when the flag ends
        ' False, the name shown comes from the same call that set it. Trim drops padding around
        ' that text.
        If lvboolControlReady = False Then
            MsgBox("El control : " & lvstrControl.Trim & " requiere de algun valor para terminar la operación. Por favor Revise.", vbCritical)
        End If
        Return (lvboolControlReady)

    End Function


End Module
