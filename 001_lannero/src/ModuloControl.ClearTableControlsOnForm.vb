' Walks a form's control tree to a fixed depth and passes each control whose runtime type name is
' on a fixed list to ClearControlsTableCtrlDetail, together with the table name the caller
' supplies. Matching compares the upper-cased type name, so derived classes with other names are
' not matched and are not descended into. Containers are entered only along set paths: XPANDER,
' TABCONTROL to TABPAGE, GROUPBOX and PANEL, each with its own limited nesting. Any exception ends
' the whole walk, and the loop indices reached so far are shown in a message box.
Partial Module ModuloControl

    ''' <summary>
    ''' The same table name goes with every matched control, so one call handles all matching
    ''' controls on the form at once. Controls nested below the depths handled here are never
    ''' visited, whatever their type.
    ''' </summary>
    Public Sub LimpiarControlesTabla(ByVal lcwFormulario As Form, ByVal bcStrNombreTabla As String)
        ' The index variables are declared once and reused across branches, and they are not reset
        ' between branches. After a walk, llIndxGrp or lltbc may still hold a value from an
        ' earlier GROUPBOX, PANEL or TABCONTROL branch, and the error message shows these values.
        Dim llIndx, llIndxGrp, lltbc, lltbp, lltbc1, lltbc2, lltbc3, llNumCtrl As Integer

        ' Apart from its starting value, this variable serves only as the loop counter for an
        ' XPANDER nested inside a top-level XPANDER.
        Dim llintGrpCtr As Integer = 0     'Para ontrolar el grupo de controles
        'Recorre todos los controles del formulario
        Try

            ' The count is read once before the loop. The For bound is fixed at the start, and the
            ' loop then reads Controls(llIndx) by position on each pass.
            llNumCtrl = lcwFormulario.Controls.Count

            ' An empty form skips the loop entirely, and ClearControlsTableCtrlDetail is never
            ' called.
            If llNumCtrl > 0 Then
                For llIndx = 0 To llNumCtrl - 1

                    ' ToUpperInvariant makes the comparison case-insensitive and independent of
                    ' culture. For example, a System.Windows.Forms.TextBox has the type name
                    ' "TextBox", which becomes "TEXTBOX" and falls into the first Case.
                    Select Case lcwFormulario.Controls(llIndx).GetType().Name.ToUpperInvariant()

                        ' This is the list of leaf types. It is repeated in every nested branch,
                        ' so a control type added here must also be added to each inner Case to be
                        ' found inside containers.
                        Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                            ClearControlsTableCtrlDetail(lcwFormulario.Controls(llIndx), bcStrNombreTabla)
                        ' XPANDER children are checked for leaf types, for a nested XPANDER one
                        ' level down, and for an XPANDERLIST. A top-level XPANDERLIST has no Case
                        ' of its own, so it is skipped.
                        Case "XPANDER"

                            For lltbc1 = 0 To lcwFormulario.Controls(llIndx).Controls.Count - 1
                                Select Case lcwFormulario.Controls(llIndx).Controls(lltbc1).GetType().Name.ToUpperInvariant()
                                    Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                        ClearControlsTableCtrlDetail(lcwFormulario.Controls(llIndx).Controls(lltbc1), bcStrNombreTabla)
                                    ' An XPANDER inside an XPANDER is entered only one level.
                                    ' Containers inside it are not matched, because this inner
                                    ' Select lists leaf types alone.
                                    Case "XPANDER"
                                        For llintGrpCtr = 0 To lcwFormulario.Controls(llIndx).Controls(lltbc1).Controls.Count - 1
                                            Select Case lcwFormulario.Controls(llIndx).Controls(lltbc1).Controls(llintGrpCtr).GetType().Name.ToUpperInvariant()
                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                    ClearControlsTableCtrlDetail(lcwFormulario.Controls(llIndx).Controls(lltbc1).Controls(llintGrpCtr), bcStrNombreTabla)
                                            End Select
                                        Next
                                    ' An XPANDERLIST is searched only when it sits inside a
                                    ' top-level XPANDER. Its children may be leaves, or XPANDERs
                                    ' whose direct leaf children are handled at the next level.
                                    Case "XPANDERLIST"
                                        For lltbc2 = 0 To lcwFormulario.Controls(llIndx).Controls(lltbc1).Controls.Count - 1

                                            Select Case lcwFormulario.Controls(llIndx).Controls(lltbc1).Controls(lltbc2).GetType().Name.ToUpperInvariant()

                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                    ClearControlsTableCtrlDetail(lcwFormulario.Controls(llIndx).Controls(lltbc1).Controls(lltbc2), bcStrNombreTabla)
                                                ' This is the deepest level the XPANDER path
                                                ' reaches: form, XPANDER, XPANDERLIST, XPANDER, then
                                                ' the leaf control.
                                                Case "XPANDER"
                                                    For lltbc3 = 0 To lcwFormulario.Controls(llIndx).Controls(lltbc1).Controls(lltbc2).Controls.Count - 1
                                                        Select Case lcwFormulario.Controls(llIndx).Controls(lltbc1).Controls(lltbc2).Controls(lltbc3).GetType().Name.ToUpperInvariant()
                                                            Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                                ClearControlsTableCtrlDetail(lcwFormulario.Controls(llIndx).Controls(lltbc1).Controls(lltbc2).Controls(lltbc3), bcStrNombreTabla)
                                                        End Select

                                                    Next
                                            End Select
                                        Next
                                End Select
                            Next

                        ' Only TABPAGE children of the tab control are entered. On each page,
                        ' leaves are passed on, and a GROUPBOX is searched one more level. For
                        ' example, a TextBox in a GroupBox on a TabPage follows this Case, then
                        ' TABPAGE, then GROUPBOX, and then reaches the call inside it.
                        Case "TABCONTROL" 'Recorre los controles que se encuentran en tabpages

                            For lltbc = 0 To lcwFormulario.Controls(llIndx).Controls.Count - 1
                                Select Case lcwFormulario.Controls(llIndx).Controls(lltbc).GetType().Name.ToUpperInvariant()
                                    ' A PANEL or TABCONTROL placed directly on a tab page has no
                                    ' Case here, so its contents are not visited.
                                    Case "TABPAGE"
                                        For lltbp = 0 To lcwFormulario.Controls(llIndx).Controls(lltbc).Controls.Count - 1
                                            Select Case lcwFormulario.Controls(llIndx).Controls(lltbc).Controls(lltbp).GetType().Name.ToUpperInvariant()
                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                    ClearControlsTableCtrlDetail(lcwFormulario.Controls(llIndx).Controls(lltbc).Controls(lltbp), bcStrNombreTabla)
                                                ' This reuses llIndxGrp, the same counter as the
                                                ' top-level GROUPBOX and PANEL branches. That is
                                                ' possible because those branches are exclusive at
                                                ' this level.
                                                Case "GROUPBOX"
                                                    For llIndxGrp = 0 To lcwFormulario.Controls(llIndx).Controls(lltbc).Controls(lltbp).Controls.Count - 1
                                                        Select Case lcwFormulario.Controls(llIndx).Controls(lltbc).Controls(lltbp).Controls(llIndxGrp).GetType().Name.ToUpperInvariant()
                                                            Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                                ClearControlsTableCtrlDetail(lcwFormulario.Controls(llIndx).Controls(lltbc).Controls(lltbp).Controls(llIndxGrp), bcStrNombreTabla)
                                                        End Select
                                                    Next
                                            End Select
                                        Next
                                End Select
                            Next
                        ' Inside a top-level GROUPBOX, leaves are passed on, and TABCONTROL, PANEL
                        ' and GROUPBOX children are each searched exactly one level further.
                        Case "GROUPBOX" 'Recorre los controles que se encuentran en groupbox

                            For llIndxGrp = 0 To lcwFormulario.Controls(llIndx).Controls.Count - 1
                                Select Case lcwFormulario.Controls(llIndx).Controls(llIndxGrp).GetType().Name.ToUpperInvariant()
                                    Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                        ClearControlsTableCtrlDetail(lcwFormulario.Controls(llIndx).Controls(llIndxGrp), bcStrNombreTabla)
                                    ' Only leaf controls that sit directly on the tab pages are
                                    ' reached here. A GROUPBOX on one of these pages is not
                                    ' entered, unlike in the top-level TABCONTROL branch.
                                    Case "TABCONTROL"
                                        For lltbc = 0 To lcwFormulario.Controls(llIndx).Controls(llIndxGrp).Controls.Count - 1
                                            Select Case lcwFormulario.Controls(llIndx).Controls(llIndxGrp).Controls(lltbc).GetType().Name.ToUpperInvariant()
                                                Case "TABPAGE"
                                                    For lltbp = 0 To lcwFormulario.Controls(llIndx).Controls(llIndxGrp).Controls(lltbc).Controls.Count - 1
                                                        Select Case lcwFormulario.Controls(llIndx).Controls(llIndxGrp).Controls(lltbc).Controls(lltbp).GetType().Name.ToUpperInvariant()
                                                            Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                                ClearControlsTableCtrlDetail(lcwFormulario.Controls(llIndx).Controls(llIndxGrp).Controls(lltbc).Controls(lltbp), bcStrNombreTabla)
                                                        End Select
                                                    Next
                                            End Select
                                        Next

                                    ' A PANEL inside a GROUPBOX reuses lltbc as its loop counter.
                                    ' Only its direct leaf children are handled.
                                    Case "PANEL"

                                        For lltbc = 0 To lcwFormulario.Controls(llIndx).Controls(llIndxGrp).Controls.Count - 1
                                            Select Case lcwFormulario.Controls(llIndx).Controls(llIndxGrp).Controls(lltbc).GetType().Name.ToUpperInvariant()
                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                    ClearControlsTableCtrlDetail(lcwFormulario.Controls(llIndx).Controls(llIndxGrp).Controls(lltbc), bcStrNombreTabla)
                                            End Select
                                        Next

                                    ' A GROUPBOX nested inside a GROUPBOX is searched for direct
                                    ' leaves only. A third level of group boxes is not visited.
                                    Case "GROUPBOX"
                                        For lltbc = 0 To lcwFormulario.Controls(llIndx).Controls(llIndxGrp).Controls.Count - 1
                                            Select Case lcwFormulario.Controls(llIndx).Controls(llIndxGrp).Controls(lltbc).GetType().Name.ToUpperInvariant()
                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                    ClearControlsTableCtrlDetail(lcwFormulario.Controls(llIndx).Controls(llIndxGrp).Controls(lltbc), bcStrNombreTabla)
                                            End Select
                                        Next
                                End Select
                            Next
                        ' This branch has the same three sub-cases as the top-level GROUPBOX
                        ' branch, so PANEL and GROUPBOX containers behave alike once at least one
                        ' of them sits at the top level.
                        Case "PANEL" 'Recorre los controles que se encuentran en panel

                            For llIndxGrp = 0 To lcwFormulario.Controls(llIndx).Controls.Count - 1
                                Select Case lcwFormulario.Controls(llIndx).Controls(llIndxGrp).GetType().Name.ToUpperInvariant()

                                    Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                        ClearControlsTableCtrlDetail(lcwFormulario.Controls(llIndx).Controls(llIndxGrp), bcStrNombreTabla)
                                    ' As in the GROUPBOX branch, tab pages found under a panel are
                                    ' searched for direct leaf controls only.
                                    Case "TABCONTROL"
                                        For lltbc = 0 To lcwFormulario.Controls(llIndx).Controls(llIndxGrp).Controls.Count - 1
                                            Select Case lcwFormulario.Controls(llIndx).Controls(llIndxGrp).Controls(lltbc).GetType().Name.ToUpperInvariant()
                                                Case "TABPAGE"
                                                    For lltbp = 0 To lcwFormulario.Controls(llIndx).Controls(llIndxGrp).Controls(lltbc).Controls.Count - 1
                                                        Select Case lcwFormulario.Controls(llIndx).Controls(llIndxGrp).Controls(lltbc).Controls(lltbp).GetType().Name.ToUpperInvariant()
                                                            Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                                ClearControlsTableCtrlDetail(lcwFormulario.Controls(llIndx).Controls(llIndxGrp).Controls(lltbc).Controls(lltbp), bcStrNombreTabla)
                                                        End Select
                                                    Next
                                            End Select
                                        Next

                                    ' A PANEL inside a PANEL is handled one level deep, the same
                                    ' way as a PANEL inside a GROUPBOX.
                                    Case "PANEL"

                                        For lltbc = 0 To lcwFormulario.Controls(llIndx).Controls(llIndxGrp).Controls.Count - 1
                                            Select Case lcwFormulario.Controls(llIndx).Controls(llIndxGrp).Controls(lltbc).GetType().Name.ToUpperInvariant()
                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                    ClearControlsTableCtrlDetail(lcwFormulario.Controls(llIndx).Controls(llIndxGrp).Controls(lltbc), bcStrNombreTabla)
                                            End Select
                                        Next

                                    ' A GROUPBOX inside a PANEL is handled one level deep, and its
                                    ' leaf children are passed to ClearControlsTableCtrlDetail.
                                    Case "GROUPBOX"
                                        For lltbc = 0 To lcwFormulario.Controls(llIndx).Controls(llIndxGrp).Controls.Count - 1
                                            Select Case lcwFormulario.Controls(llIndx).Controls(llIndxGrp).Controls(lltbc).GetType().Name.ToUpperInvariant()
                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                    ClearControlsTableCtrlDetail(lcwFormulario.Controls(llIndx).Controls(llIndxGrp).Controls(lltbc), bcStrNombreTabla)
                                            End Select
                                        Next

                                End Select

                            Next
                    End Select
                Next
            End If

        Catch ex As Exception
            ' After any exception, including one raised inside ClearControlsTableCtrlDetail, the
            ' remaining controls are not visited. The message shows the four indices llIndx,
            ' llIndxGrp, lltbc and lltbp as they stood at that moment, but not lltbc1, lltbc2,
            ' lltbc3 or llintGrpCtr. Nothing is rethrown, so the caller cannot tell that the walk
            ' stopped early.
            MsgBox(" indx " & llIndx & " indgrp " & llIndxGrp & " tbc " & lltbc & "  tbp " & lltbp)
        End Try
    End Sub

End Module
