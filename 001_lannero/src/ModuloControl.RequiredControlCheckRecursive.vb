' Walks a form's control tree depth-first, either to find the first input control that fails a
' readiness check or to clear the OrangeRed highlight from controls. Both functions sort each
' child by its upper-cased type name: listed leaf types are handled directly, and every other
' child is treated as a container and searched recursively. Any exception ends the walk and yields
' Nothing.
Imports System.Data.SqlClient
Imports System.Math
Imports lannero.ClsConstDB
Imports System.Data.OleDb
Imports System.Web.Script.Serialization
Partial Module ModuloControl
    ''' <summary>
    ''' Returns the first non-Nothing result from CheckIfControlReadyCtrlDetail that is paired with
    ''' a False m_lvboolControlReady. Children are checked in collection order, and a container's
    ''' subtree is checked before the siblings that follow it.
    ''' </summary>
    Public Function fnCheckIfCtrlReadyRecursive(ByRef lcwControlSel As Control) As Object
        Try
            Dim lcrsult As Object
            Dim liCout As Integer

            If lcwControlSel.Controls.Count > 0 Then
                For liCout = 0 To lcwControlSel.Controls.Count - 1
                    ' Matching is by exact class name, so a subclass with a different name falls
                    ' to Case Else and is searched as a container.
                    Select Case lcwControlSel.Controls(liCout).GetType().Name.ToUpperInvariant.Trim
                        Case "TEXTBOX", "COMBOBOX", "MASKEDTEXTBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON", "LABEL"
                            lcrsult = CheckIfControlReadyCtrlDetail(lcwControlSel.Controls(liCout))
                            If Not lcrsult Is Nothing Then
                                ' A detail result alone is not enough; the module-level flag read
                                ' right after the call must also be False.
                                If Not m_lvboolControlReady Then
                                    Dim VstLvStr As String = lcrsult.ToString
                                    VstLvStr = VstLvStr.Trim
                                    Return lcrsult
                                End If
                            End If
                        Case Else
                            ' Nested containers such as panels return their first failing control
                            ' straight up to the caller.
                            Dim lcrsult2 = fnCheckIfCtrlReadyRecursive(lcwControlSel.Controls(liCout))
                            If Not lcrsult2 Is Nothing Then
                                Return lcrsult2
                            End If
                    End Select
                Next liCout
            Else
                Return Nothing
            End If
        Catch ex As Exception

        End Try
        ' Also reached when no child failed or an exception was caught.
        Return Nothing
    End Function

    ''' <summary>
    ''' Turns every OrangeRed leaf control under the given control back to White. The only values
    ''' any path returns are Nothing or a recursive result, so the result is always Nothing and the
    ''' whole tree is visited.
    ''' </summary>
    Public Function fnResetColorCtrlReadyRecursive(ByRef lcwControlSel As Control) As Object
        Try
            Dim lcrsult As Object
            Dim liCout As Integer

            If lcwControlSel.Controls.Count > 0 Then
                For liCout = 0 To lcwControlSel.Controls.Count - 1
                    Select Case lcwControlSel.Controls(liCout).GetType().Name.ToUpperInvariant.Trim
                        Case "TEXTBOX", "COMBOBOX", "MASKEDTEXTBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON", "LABEL"
                            ' Controls with any other back colour are left unchanged.
                            If lcwControlSel.Controls(liCout).BackColor = Color.OrangeRed Then
                                lcwControlSel.Controls(liCout).BackColor = Color.White
                                lcrsult = True
                            End If
                            If Not lcrsult Is Nothing Then
                                Continue For
                            End If
                        Case Else
                            Dim lcrsult2 = fnResetColorCtrlReadyRecursive(lcwControlSel.Controls(liCout))
                            If Not lcrsult2 Is Nothing Then
                                Return lcrsult2
                            End If
                    End Select
                Next liCout
            Else
                Return Nothing
            End If
        Catch ex As Exception

        End Try
        Return Nothing
    End Function
End Module
