' Walks a control tree depth-first, passing each child of a listed leaf type to
' SetControlsTableCtrlDetail with the same flag and table name, and recursing into all other
' children.
Partial Module ModuloControl

#Region " Seteos "
#Region " Controles en blanco "

    Public Function fnSetEnabledDisableControlsTableRecursive(ByRef lcwControlSel As System.Windows.Forms.Control, ByVal BAccion As Boolean, ByVal bcStrNombreTabla As String)
        Try
            Dim lvObjReturn As Object

            If lcwControlSel.Controls.Count > 0 Then
                For lc As Integer = 0 To lcwControlSel.Controls.Count - 1
                    ' Matching uses the exact class name, so a subclass with a different name
                    ' falls to Case Else and is searched as a container.
                    Select Case lcwControlSel.Controls(lc).GetType().Name.ToUpperInvariant.Trim
                        Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON", "LABEL"
                            ' This result is not returned; the loop continues with later siblings.
                            lvObjReturn = SetControlsTableCtrlDetail(lcwControlSel.Controls(lc), BAccion, bcStrNombreTabla)
                        Case Else
                            lvObjReturn = fnSetEnabledDisableControlsTableRecursive(lcwControlSel.Controls(lc), BAccion, bcStrNombreTabla)
                            If lvObjReturn Is Nothing Then
                            Else
                                Return lvObjReturn
                            End If
                    End Select
                Next
            Else
                Return Nothing
            End If
        Catch ex As Exception
        End Try

        ' An exception anywhere in the walk is swallowed and ends it with Nothing.
        Return Nothing
    End Function
#End Region
#End Region

End Module
