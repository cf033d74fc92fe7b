' Searches a form's control tree depth-first and returns the first non-Nothing value that
' FillControlsCtrlDetails gives for a listed input-type control; it recurses into every other
' control, and any exception ends the search with Nothing.
Imports MySql.Data.MySqlClient
Imports System.Windows.Forms
Imports NAudio
Imports System.Web.Script.Serialization

Partial Module ModuloControl

  Function fnFillControlsRecursive(ByRef lcwControlSel As System.Windows.Forms.Control, ByVal bcStrNombreTabla As String, ByVal bcStrNombreCampo As String, ByVal bcStrValorCampo As Object)
    Try
      If lcwControlSel.Controls.Count > 0 Then
        Dim lvObjValor As Object
        Dim i As Integer
        For i = 0 To lcwControlSel.Controls.Count - 1
          ' Matching is on the exact runtime class name, so a subclass such as MyTextBox falls to
          ' Case Else and is searched as a container.
          Select Case lcwControlSel.Controls.Item(i).GetType.Name.ToUpperInvariant.Trim
            Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON", "LABEL"
              lvObjValor = FillControlsCtrlDetails(lcwControlSel.Controls.Item(i), bcStrNombreTabla, bcStrNombreCampo, bcStrValorCampo)
              If lvObjValor IsNot Nothing Then Return lvObjValor
            Case Else
              ' Recursion returns Nothing for childless controls.
              lvObjValor = fnFillControlsRecursive(lcwControlSel.Controls.Item(i), bcStrNombreTabla, bcStrNombreCampo, bcStrValorCampo)
              If lvObjValor IsNot Nothing Then Return lvObjValor
          End Select
        Next
      Else
        Return Nothing
      End If
    Catch ex As Exception
    End Try
    ' Reached when no child produced a value or an exception was swallowed.
    Return Nothing
  End Function

End Module
