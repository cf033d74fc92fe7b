' Walks a control tree depth-first, passing each control of a listed type, with the table and
' field names, to ClearControlsFieldsCtrlDetail and recursing into every other control. The first
' non-Nothing result stops the walk and returns up through every level; otherwise Nothing comes
' back.
Imports MySql.Data.MySqlClient

Imports System.Data.Odbc
Imports NAudio
Imports NAudio.Wave
Imports Microsoft.DirectX.AudioVideoPlayback


Partial Module ModuloControl

#Region "Propiedades y Metodos"
#End Region 'Propiedades y Metodos

#Region "Control Recursivo de Carga"
    Public Function fnClearControlsTableFieldsRecursive(ByRef lcwControlSel As Windows.Forms.Control, ByVal bcStrNombreTabla As String, ByVal bcStrNombreCampo As String) As Object
        Try

            Dim lvFncNombre As Object
            Dim lvStrNombreControl As String
            Dim lvTotalControls As Integer

            lvTotalControls = lcwControlSel.Controls.Count

            If lvTotalControls > 0 Then

                For lvIndice As Integer = 0 To lvTotalControls - 1

                    ' Matching uses the runtime type's short name in upper case, so a subclass
                    ' such as MyTextBox falls to Case Else and is recursed into instead.
                    lvStrNombreControl = lcwControlSel.Controls.Item(lvIndice).GetType.Name.ToUpperInvariant.Trim

                    Select Case lvStrNombreControl

                        Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON", "LABEL"

                            lvFncNombre = ClearControlsFieldsCtrlDetail(lcwControlSel.Controls.Item(lvIndice), bcStrNombreTabla, bcStrNombreCampo)

                            If Not lvFncNombre Is Nothing Then
                                Return lvFncNombre
                            End If

                        ' Containers such as a Panel land here, so a TextBox inside a Panel is
                        ' reached one level down.
                        Case Else

                            lvFncNombre = fnClearControlsTableFieldsRecursive(lcwControlSel.Controls.Item(lvIndice), bcStrNombreTabla, bcStrNombreCampo)

                            If Not lvFncNombre Is Nothing Then
                                Return lvFncNombre
                            End If

                    End Select

                Next

                Return Nothing

            Else

                Return Nothing

            End If

        Catch ex As Exception

        End Try
        ' An exception from any level is swallowed and gives Nothing, the same as no match.
        Return Nothing
    End Function
#End Region 'Control Recursivo de Carga

End Module
