' Walks a form's control tree depth-first. Each control whose class name is in a fixed list goes
' to ClearControlsTableCtrlDetail with the trimmed table name, and every other control is searched
' in turn, stopping early when a nested call returns something.
Imports System.Data.Common
Imports MySql.Data.MySqlClient

Partial Module ModuloControl
    Public Function fnClearControlsTableRecursive(ByRef lcwControlSel As Control, _
                                                        ByVal bcStrNombreTabla As String) As Object
        Try
            If lcwControlSel.Controls.Count > 0 Then
                Dim lnControl As Object
                For k As Integer = 0 To lcwControlSel.Controls.Count - 1
                    ' Matching uses the exact runtime class name, uppercased, so a derived class
                    ' such as a TextBox subclass falls to Case Else and is searched as a container
                    ' instead.
                    Select Case lcwControlSel.Controls(k).GetType.Name.ToUpperInvariant.Trim
                        Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON", "LABEL"
                            lnControl = ClearControlsTableCtrlDetail(lcwControlSel.Controls.Item(k), bcStrNombreTabla.Trim)
                        Case Else
                            lnControl = fnClearControlsTableRecursive(lcwControlSel.Controls.Item(k), bcStrNombreTabla)
                            If lnControl Is Nothing Then
                            Else
                                Return lnControl
                            End If
                    End Select
                Next
            Else
                Return Nothing
            End If
        Catch ex As Exception
        End Try
        ' An exception anywhere in the walk is caught and ignored, and the caller then gets
        ' Nothing.
        Return Nothing
    End Function
End Module
