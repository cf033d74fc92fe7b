' Walks a control's child tree depth-first, passing each recognised control type to
' SetDataControlsCtrlDetails with the table and field names, and returns the first non-Nothing
' result. Other children are searched recursively in index order, so the earliest match in tree
' order wins.
#Region "Imports"
Imports System
Imports Microsoft.VisualBasic
Imports MySql.Data.MySqlClient
Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports Microsoft.DirectX.AudioVideoPlayback
Imports System.Reflection
Imports System.Web.Script.Serialization
#End Region


Partial Module ModuloControl

#Region "Declaraciones Internas"

#End Region

#Region "Funciones Usadas en Todos el Proyecto"

#Region "Funciones Referentes a Controles y Formularios"


    ''' <summary>
    ''' A control without children yields Nothing even if its own type is recognised; only
    ''' descendants are checked.
    ''' </summary>
    Public Function fnAssignDataControlRecursive(ByRef lcwControlSel As Control _
                                                 , ByVal bcStrNombreTabla As String _
                                                 , ByVal bcStrNombreCampo As String) As Object
        Try
            Dim lcyObjResultado As Object
            If (lcwControlSel.Controls.Count > 0) Then
                For i = 0 To lcwControlSel.Controls.Count - 1
                    ' Matching uses the runtime class name, so a subclass with another name goes
                    ' to the recursive branch.
                    Select Case lcwControlSel.Controls.Item(i).GetType.Name.ToUpperInvariant.Trim
                        ' Children of these listed types are never searched.
                        Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON", "LABEL"
                            lcyObjResultado = SetDataControlsCtrlDetails(lcwControlSel.Controls.Item(i), bcStrNombreTabla, bcStrNombreCampo)
                            If (Not m_lvStrNombreControlErrorCtrl Is Nothing) Then

                            End If
                            If (Not lcyObjResultado Is Nothing) Then
                                Return lcyObjResultado
                            End If
                        Case Else
                            lcyObjResultado = fnAssignDataControlRecursive(lcwControlSel.Controls.Item(i), bcStrNombreTabla, bcStrNombreCampo)
                            If (Not lcyObjResultado Is Nothing) Then
                                Return lcyObjResultado
                            End If
                    End Select
                Next
            Else
                Return Nothing
            End If
        Catch ex As Exception

        End Try

        ' Reached on no match or a swallowed exception, which callers cannot tell apart.
        Return Nothing

    End Function

#End Region

#End Region

#Region "Funciones Usadas en Formularios Sobre Reportes"

#End Region

End Module
