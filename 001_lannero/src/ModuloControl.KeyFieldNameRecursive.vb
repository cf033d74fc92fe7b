' Searches a control tree depth first, in child index order, and returns the first non-Nothing
' result. Each control whose type name is in a fixed list is passed to SetKeyTableCtrlDetail, and
' every other control is searched recursively in the same way.
Imports System.Data.SqlClient
Imports System.Web.HttpUtility
Imports System.Web.Script.Serialization
Imports System.Data.Linq

Partial Module ModuloControl

    Public Function fnAssignKeyTableRecursive(ByRef lcwControlSel As System.Windows.Forms.Control, ByVal bcStrTipoKey As String) As Object
        Try
            If lcwControlSel.Controls.Count > 0 Then
                Dim lcwControlLop As Object
                For lnI = 0 To lcwControlSel.Controls.Count - 1
                    ' The match uses the runtime type's short name in upper case, so a class
                    ' derived from TextBox, for example, takes the recursive branch instead.
                    Select Case lcwControlSel.Controls(lnI).GetType.Name.ToUpperInvariant.Trim
                        Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON", "LABEL"
                            lcwControlLop = SetKeyTableCtrlDetail(lcwControlSel.Controls(lnI), bcStrTipoKey)
                            If lcwControlLop Is Nothing Then
                            Else
                                Return lcwControlLop
                            End If
                        Case Else
                            ' If a child's subtree gives Nothing, the loop moves on to that
                            ' child's next sibling.
                            lcwControlLop = fnAssignKeyTableRecursive(lcwControlSel.Controls(lnI), bcStrTipoKey)
                            If lcwControlLop Is Nothing Then
                            Else
                                Return lcwControlLop
                            End If

                    End Select
                Next
            Else
                Return Nothing
            End If
        Catch ex As Exception

        End Try
        ' This is also reached when no control matches, or when an exception is caught and
        ' discarded.
        Return Nothing
    End Function
End Module
