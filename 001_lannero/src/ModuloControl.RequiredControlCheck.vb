' Checks one control against a "required" marker and, when a required control is still empty,
' clears the shared module flag m_lvboolControlReady and returns the control's name. The rule is
' picked from the control's runtime class name. Text-like and combo-like controls count as empty
' when their text is "", "0" or "0.00". Check boxes and radio buttons count as empty when
' unchecked, and date pickers when their check box is cleared; a few types have a rule of their
' own. Every call resets the flag to True first, so a caller must read the flag or the returned
' name right after each call. An error inside a branch is shown in a message box and the call then
' returns Nothing.
Partial Module ModuloControl
    ''' <summary>
    ''' The function has no As clause, so it returns Object. The result is the control's Name when a
    ''' required control is found empty. It is Nothing for a control that passes, is not required,
    ''' has a type with no rule, or throws. One path returns the preset "-1" instead (see the month
    ''' calendar case below).
    ''' </summary>
    Public Function CheckIfControlReadyCtrlDetail(ByVal crdControlSelected As Control)
        ' Because the flag is reset on every call, it only describes the control passed in this
        ' call, never a whole form. A caller looping over controls must read it, or the return
        ' value, before the next call.
        m_lvboolControlReady = True
        ' "-1" is returned unchanged only by the MONTHCALENDARADV branch. Every other return
        ' either replaces it with the control's Name first or returns Nothing.
        Dim crdControlNome As String = "-1"
        Try
            Dim crdControlType As String
            ' Matching is on the exact runtime class name, upper-cased with the invariant culture.
            ' A subclass with a different name, for example a class deriving from TextBox named
            ' MyTextBox, matches no Case and passes. If the control is Nothing, GetType throws and
            ' the outer Catch swallows it, so the call returns Nothing.
            crdControlType = crdControlSelected.GetType.Name.ToUpperInvariant
            Select Case crdControlType
                Case "TEXTBOX"
                    Try
                        ' A control is required when the second character of its Tag is "S". For
                        ' example, a Tag of "xS" qualifies, while "S" alone or an empty or missing
                        ' Tag gives Mid no second character, so the control is optional. The same
                        ' test guards every branch below.
                        If Mid(crdControlSelected.Tag, 2, 1) = "S" Then
                            ' Only three strings count as empty: "", "0" and "0.00". The
                            ' comparison is exact, so "0.0", " 0" or "0,00" count as filled, while
                            ' a required box showing "0.00" fails and its Name is returned.
                            If (crdControlSelected.Text = "0.00") Or (crdControlSelected.Text = "") Or (crdControlSelected.Text = "0") Then
                                m_lvboolControlReady = False
                                crdControlNome = crdControlSelected.Name
                                Return crdControlNome
                            End If
                        End If
                    Catch ex As Exception
                        ' Inside a Catch, Err.Description holds the caught exception's message.
                        ' After the box is shown the Select ends and the method falls through to
                        ' return Nothing with the flag still True.
                        MsgBox(Err.Description)
                    End Try
                ' The Text of a MaskedTextBox depends on its TextMaskFormat. A mask whose literals
                ' are kept in Text, such as a date mask with slashes, may therefore not read as ""
                ' when left unfilled.
                Case "MASKEDTEXTBOX"
                    Try
                        If Mid(crdControlSelected.Tag, 2, 1) = "S" Then
                            If (crdControlSelected.Text = "0.00") Or (crdControlSelected.Text = "") Or (crdControlSelected.Text = "0") Then
                                m_lvboolControlReady = False
                                crdControlNome = crdControlSelected.Name
                                Return crdControlNome
                            End If

                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' The combo rule reads Text, not the selected index. A required combo with typed
                ' text but no selected item passes, and an item whose text is literally "0" is
                ' treated as empty.
                Case "COMBOBOX"
                    Try
                        If (Mid(crdControlSelected.Tag, 2, 1) = "S") Then
                            If ((crdControlSelected.Text = "") Or (crdControlSelected.Text = "0.00") Or (crdControlSelected.Text = "0")) Then
                                m_lvboolControlReady = False
                                crdControlNome = crdControlSelected.Name
                                Return crdControlNome
                            End If
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try

                ' AXMASKEDBOX, DATAGRID and BUTTON have empty cases, so they always pass whatever
                ' their Tag holds, exactly like a type with no case at all.
                Case "AXMASKEDBOX"

                Case "DATAGRID"

                Case "DATETIMEPICKER"
                    Try
                        If (Mid(crdControlSelected.Tag, 2, 1) = "S") Then
                            ' This cast works for DateTimePicker and classes derived from it. Any
                            ' other class named DATETIMEPICKER would throw here and end in the
                            ' Catch, passing.
                            Dim crdControlCurrentDate As DateTimePicker = (CType(crdControlSelected, DateTimePicker))
                            ' A picker always holds a value, so it only counts as empty when it
                            ' shows a check box and that box is cleared. A required picker without
                            ' a check box always passes.
                            If (crdControlCurrentDate.ShowCheckBox And Not crdControlCurrentDate.Checked) Then
                                ' Only this branch marks the failing control by colour; the
                                ' DATETIMEPICKERADV branch and all others leave its look
                                ' unchanged. Nothing in this method restores the colour once the
                                ' picker is filled.
                                crdControlSelected.BackColor = Color.OrangeRed
                                m_lvboolControlReady = False
                                crdControlNome = crdControlSelected.Name
                                Return crdControlNome
                            End If
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "CHECKBOX"
                    Try
                        If (Mid(crdControlSelected.Tag, 2, 1) = "S") Then
                            ' A required check box must be ticked. Checked is also True in the
                            ' Indeterminate state, so an indeterminate box passes.
                            If (CType(crdControlSelected, CheckBox).Checked = False) Then
                                m_lvboolControlReady = False
                                crdControlNome = crdControlSelected.Name
                                Return crdControlNome
                            End If
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "RADIOBUTTON"
                    Try
                        If (Mid(crdControlSelected.Tag, 2, 1) = "S") Then
                            ' Each radio button is judged on its own. When a sibling in the same
                            ' group is selected, every unselected required button checked here
                            ' still fails.
                            If ((CType(crdControlSelected, RadioButton).Checked = False)) Then
                                m_lvboolControlReady = False
                                crdControlNome = crdControlSelected.Name
                                Return crdControlNome
                            End If
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' TEXTBOXEXT, CURRENCYTEXTBOX, PERCENTTEXTBOX, MASKEDEDITBOX and CURRENCYEDIT use
                ' the same three-value rule on their Text. A formatted zero such as "0%" does not
                ' match and counts as filled.
                Case "TEXTBOXEXT"
                    Try
                        If (Mid(crdControlSelected.Tag, 2, 1) = "S") Then
                            If (crdControlSelected.Text = "0.00") Or (crdControlSelected.Text = "") Or (crdControlSelected.Text = "0") Then
                                m_lvboolControlReady = False
                                crdControlNome = crdControlSelected.Name
                                Return crdControlNome
                            End If
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try

                Case "CURRENCYTEXTBOX"
                    Try
                        If (Mid(crdControlSelected.Tag, 2, 1) = "S") Then
                            If (crdControlSelected.Text = "0.00") Or (crdControlSelected.Text = "") Or (crdControlSelected.Text = "0") Then
                                m_lvboolControlReady = False
                                crdControlNome = crdControlSelected.Name
                                Return crdControlNome
                            End If
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "PERCENTTEXTBOX"
                    Try
                        If (Mid(crdControlSelected.Tag, 2, 1) = "S") Then
                            If (crdControlSelected.Text = "0.00") Or (crdControlSelected.Text = "") Or (crdControlSelected.Text = "0") Then
                                m_lvboolControlReady = False
                                crdControlNome = crdControlSelected.Name
                                Return crdControlNome
                            End If
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "MASKEDEDITBOX"
                    Try
                        If (Mid(crdControlSelected.Tag, 2, 1) = "S") Then
                            If (crdControlSelected.Text = "0.00") Or (crdControlSelected.Text = "") Or (crdControlSelected.Text = "0") Then
                                m_lvboolControlReady = False
                                crdControlNome = crdControlSelected.Name
                                Return crdControlNome
                            End If
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "CURRENCYEDIT"
                    Try
                        If (Mid(crdControlSelected.Tag, 2, 1) = "S") Then
                            If (crdControlSelected.Text = "0.00") Or (crdControlSelected.Text = "") Or (crdControlSelected.Text = "0") Then
                                m_lvboolControlReady = False
                                crdControlNome = crdControlSelected.Name
                                Return crdControlNome
                            End If
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try

                Case "COMBOBOXBASE"
                    Try
                        If (Mid(crdControlSelected.Tag, 2, 1) = "S") Then
                            If ((crdControlSelected.Text = "") Or (crdControlSelected.Text = "0.00") Or (crdControlSelected.Text = "0")) Then
                                m_lvboolControlReady = False
                                crdControlNome = crdControlSelected.Name
                                Return crdControlNome
                            End If
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "COMBODROPDOWN"
                    Try
                        If (Mid(crdControlSelected.Tag, 2, 1) = "S") Then
                            ' Only this combo branch reads the text through a ComboBox cast. A
                            ' control named COMBODROPDOWN that does not derive from ComboBox
                            ' throws here and passes via the Catch.
                            Dim crdControlCombo As ComboBox = CType(crdControlSelected, ComboBox)
                            If ((crdControlCombo.Text = "") Or (crdControlCombo.Text = "0.00") Or (crdControlCombo.Text = "0")) Then
                                m_lvboolControlReady = False
                                crdControlNome = crdControlCombo.Name
                                Return crdControlNome
                            End If
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' COMBOBOXADV, COMBOBOXAUTOCOMPLETE and MULTICOLUMNCOMBOBOX read only the base
                ' Control.Text, so no cast can fail for them.
                Case "COMBOBOXADV"
                    Try
                        If (Mid(crdControlSelected.Tag, 2, 1) = "S") Then
                            If (crdControlSelected.Text = "") Or (crdControlSelected.Text = "0.00") Or (crdControlSelected.Text = "0") Then
                                m_lvboolControlReady = False
                                crdControlNome = crdControlSelected.Name
                                Return crdControlNome
                            End If
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try

                Case "COMBOBOXAUTOCOMPLETE"
                    Try
                        If (Mid(crdControlSelected.Tag, 2, 1) = "S") Then
                            If (crdControlSelected.Text = "") Or (crdControlSelected.Text = "0.00") Or (crdControlSelected.Text = "0") Then
                                m_lvboolControlReady = False
                                crdControlNome = crdControlSelected.Name
                                Return crdControlNome
                            End If
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "MULTICOLUMNCOMBOBOX"
                    Try
                        If (Mid(crdControlSelected.Tag, 2, 1) = "S") Then
                            If (crdControlSelected.Text = "") Or (crdControlSelected.Text = "0.00") Or (crdControlSelected.Text = "0") Then
                                m_lvboolControlReady = False
                                crdControlNome = crdControlSelected.Name
                                Return crdControlNome
                            End If
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "DATETIMEPICKERADV"
                    Try
                        If (Mid(crdControlSelected.Tag, 2, 1) = "S") Then
                            ' The advanced picker is cast to the standard DateTimePicker. If its
                            ' class does not derive from it, the cast throws, the message box
                            ' shows, and the control passes. Unlike the DATETIMEPICKER branch, a
                            ' failure here leaves the back colour alone.
                            Dim crdControlCurrentDate As DateTimePicker = (CType(crdControlSelected, DateTimePicker))
                            If (crdControlCurrentDate.ShowCheckBox And Not crdControlCurrentDate.Checked) Then
                                m_lvboolControlReady = False
                                crdControlNome = crdControlSelected.Name
                                Return crdControlNome
                            End If
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try

                Case "CHECKBOXADV"
                    Try
                        If (Mid(crdControlSelected.Tag, 2, 1) = "S") Then
                            ' Like CHECKBOX, but the control must derive from CheckBox for the
                            ' cast to succeed; otherwise the Catch runs and it passes.
                            If (CType(crdControlSelected, CheckBox).Checked = False) Then
                                m_lvboolControlReady = False
                                crdControlNome = crdControlSelected.Name
                                Return crdControlNome
                            End If
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "RADIOBUTTONADV"
                    Try
                        If (Mid(crdControlSelected.Tag, 2, 1) = "S") Then
                            ' The control must derive from RadioButton, or the cast throws and the
                            ' control passes through the Catch.
                            If (CType(crdControlSelected, RadioButton).Checked = False) Then
                                m_lvboolControlReady = False
                                crdControlNome = crdControlSelected.Name
                                Return crdControlNome
                            End If
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "MONTHCALENDARADV"
                    Try
                        If (Mid(crdControlSelected.Tag, 2, 1) = "S") Then
                            ' A month calendar is no date picker, so it is read as the plain control
                            ' it is. The flag stays True, so it counts as filled.
                            Dim crdControlCurrentDate As Control = (CType(crdControlSelected, Control))
                            ' A required calendar returns the preset "-1" with the flag left True.
                            ' This is the one result that is neither Nothing nor a control name.
                            ' An optional calendar falls through to return Nothing.
                            Return crdControlNome
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try

                Case "FONTCOMBOBOX"
                    Try
                        If (Mid(crdControlSelected.Tag, 2, 1) = "S") Then
                            If (crdControlSelected.Text = "") Or (crdControlSelected.Text = "0.00") Or (crdControlSelected.Text = "0") Then
                                m_lvboolControlReady = False
                                crdControlNome = crdControlSelected.Name
                                Return crdControlNome
                            End If
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' For a list box, Text is the selected item's text, which is "" when nothing is
                ' selected. So a required font list with no selection fails here.
                Case "FONTLISTBOX"
                    Try
                        If (Mid(crdControlSelected.Tag, 2, 1) = "S") Then
                            If (crdControlSelected.Text = "") Or (crdControlSelected.Text = "0.00") Or (crdControlSelected.Text = "0") Then
                                m_lvboolControlReady = False
                                crdControlNome = crdControlSelected.Name
                                Return crdControlNome
                            End If
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "TRACKBAREX"
                    Try
                        If (Mid(crdControlSelected.Tag, 2, 1) = "S") Then
                            ' A track bar is no text box, so it is read as the plain control it is,
                            ' and a required one is reported by name.
                            Dim crdControlTextBox As Control = CType(crdControlSelected, Control)
                            ' The bar's value is never read, so a required TRACKBAREX fails on
                            ' every call, whatever position it is in.
                            m_lvboolControlReady = False
                            crdControlNome = crdControlTextBox.Name
                            Return crdControlNome
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "DOMAINUPDOWNEXT"
                    Try
                        If (Mid(crdControlSelected.Tag, 2, 1) = "S") Then
                            ' Only an empty Text fails here, so "0" or "0.00" pass, unlike the
                            ' text and combo branches.
                            If (crdControlSelected.Text = "") Then
                                m_lvboolControlReady = False
                                crdControlNome = crdControlSelected.Name
                                Return crdControlNome
                            End If
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "COLORUICONTROL"
                    Try
                        If (Mid(crdControlSelected.Tag, 2, 1) = "S") Then
                            ' Same rule as DOMAINUPDOWNEXT: only "" fails, and any other text,
                            ' including "0", passes.
                            If (crdControlSelected.Text = "") Then
                                m_lvboolControlReady = False
                                crdControlNome = crdControlSelected.Name
                                Return crdControlNome
                            End If
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try

                Case "GRIDAWARETEXTBOX"
                    Try
                        If (Mid(crdControlSelected.Tag, 2, 1) = "S") Then
                            ' Same three-value rule as TEXTBOX, applied to the base Control.Text
                            ' without a cast.
                            If (crdControlSelected.Text = "") Or (crdControlSelected.Text = "0.00") Or (crdControlSelected.Text = "0") Then
                                m_lvboolControlReady = False
                                crdControlNome = crdControlSelected.Name
                                Return crdControlNome
                            End If
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try

                Case "BUTTON"
            End Select
        Catch ex As Exception

        End Try
        ' This line is reached when no branch returned a name. That covers an optional or filled
        ' control, a type without a case or with an empty case, and an exception caught in a
        ' branch or by the outer Catch. In each of these the flag stays True from the start of the
        ' call.
        Return Nothing
    End Function

End Module
