' Enables or disables a form's input controls as a group, walking the control tree and switching
' each recognised control to a requested state. The recursive walker goes through each container's
' children and hands the listed types to SetearControlesCtrlDetail. Every other child is treated
' as a container and descended into. SetearControlesCtrlDetail picks a rule by the control's
' runtime type name. Grids and buttons tagged "N" receive the opposite of the requested state.
' Errors are swallowed at both levels, so a call never raises to its caller.
Option Strict Off
Option Explicit On
Imports System
Imports System.DateTime
Imports System.io
Imports MySql.Data.MySqlClient

Module ModuloControl

    Public m_lvStrNombreControlErrorCtrl As String

    ''' <summary>
    ''' Sets Enabled on one control from scdBAccion, but only when its runtime class name matches a
    ''' case below. Unmatched types are left exactly as they were.
    ''' </summary>
    Public Function SetearControlesCtrlDetail(ByVal scdControlSelected As Control, ByVal scdBAccion As Boolean)
        Try
            Dim txtType As String
            ' Matching uses the class name alone, without namespace, upper-cased, so the cases
            ' must be written in capitals and a subclass with a different name falls through to no
            ' case.
            txtType = scdControlSelected.GetType.Name.ToUpperInvariant

            Select Case txtType
                Case "TEXTBOX", "MASKEDTEXTBOX"
                    scdControlSelected.Enabled = scdBAccion
                Case "COMBOBOX"

                    scdControlSelected.Enabled = scdBAccion
                Case "AXMASKEDBOX"
                    scdControlSelected.Enabled = scdBAccion

                Case "DATAGRID"
                    ' A Tag of "N" inverts the request for this control. For example, with
                    ' scdBAccion True the grid becomes disabled, and with False it becomes
                    ' enabled, so it is always in the opposite state to the surrounding fields.
                    ' Any other Tag simply follows scdBAccion.
                    If scdControlSelected.Tag = "N" Then
                        If scdBAccion Then
                            scdControlSelected.Enabled = False
                        Else
                            scdControlSelected.Enabled = True
                        End If
                    Else
                        scdControlSelected.Enabled = scdBAccion
                    End If

                Case "GRIDGROUPINGCONTROL"
                    ' Same inverted rule as the data grid above.
                    If scdControlSelected.Tag = "N" Then
                        If scdBAccion Then
                            scdControlSelected.Enabled = False
                        Else
                            scdControlSelected.Enabled = True
                        End If
                    Else
                        scdControlSelected.Enabled = scdBAccion
                    End If

                Case "GRIDCONTROL"
                    ' Same inverted rule for this grid type.
                    If scdControlSelected.Tag = "N" Then
                        If scdBAccion Then
                            scdControlSelected.Enabled = False
                        Else
                            scdControlSelected.Enabled = True
                        End If
                    Else
                        scdControlSelected.Enabled = scdBAccion
                    End If

                Case "GRIDLISTCONTROL"
                    If scdControlSelected.Tag = "N" Then
                        If scdBAccion Then
                            scdControlSelected.Enabled = False
                        Else
                            scdControlSelected.Enabled = True
                        End If
                    Else
                        scdControlSelected.Enabled = scdBAccion
                    End If
                Case "GRIDDATABOUNDGRID"
                    If scdControlSelected.Tag = "N" Then
                        If scdBAccion Then
                            scdControlSelected.Enabled = False
                        Else
                            scdControlSelected.Enabled = True
                        End If
                    Else
                        scdControlSelected.Enabled = scdBAccion
                    End If


                ' From here down, every case except the two buttons at the end copies scdBAccion
                ' straight into Enabled.
                Case "CHECKBOX"
                    scdControlSelected.Enabled = scdBAccion
                Case "DATETIMEPICKER"
                    scdControlSelected.Enabled = scdBAccion
                Case "RADIOBUTTON"
                    scdControlSelected.Enabled = scdBAccion

                Case "TEXTBOXEXT"
                    scdControlSelected.Enabled = scdBAccion
                Case "CURRENCYTEXTBOX"
                    scdControlSelected.Enabled = scdBAccion
                Case "PERCENTTEXTBOX"
                    scdControlSelected.Enabled = scdBAccion
                Case "MASKEDEDITBOX"
                    scdControlSelected.Enabled = scdBAccion
                Case "CURRENCYEDIT"
                    scdControlSelected.Enabled = scdBAccion
                Case "COMBOBOXBASE"
                    scdControlSelected.Enabled = scdBAccion
                Case "COMBODROPDOWN"
                    scdControlSelected.Enabled = scdBAccion
                Case "COMBOBOXADV"
                    scdControlSelected.Enabled = scdBAccion
                Case "COMBOBOXAUTOCOMPLETE"
                    scdControlSelected.Enabled = scdBAccion
                Case "MULTICOLUMNCOMBOBOX"
                    scdControlSelected.Enabled = scdBAccion
                Case "DATETIMEPICKERADV"
                    scdControlSelected.Enabled = scdBAccion
                Case "CHECKBOXADV"
                    scdControlSelected.Enabled = scdBAccion
                Case "RADIOBUTTONADV"
                    scdControlSelected.Enabled = scdBAccion
                Case "NAVIGATIONVIEW"
                    scdControlSelected.Enabled = scdBAccion
                Case "MONTHCALENDARADV"
                    scdControlSelected.Enabled = scdBAccion
                Case "FONTCOMBOBOX"
                    scdControlSelected.Enabled = scdBAccion
                Case "FONTLISTBOX"
                    scdControlSelected.Enabled = scdBAccion
                Case "TRACKBAREX"
                    scdControlSelected.Enabled = scdBAccion
                Case "DOMAINUPDOWNEXT"
                    scdControlSelected.Enabled = scdBAccion
                Case "COLORUICONTROL"
                    scdControlSelected.Enabled = scdBAccion
                Case "GRIDAWARETEXTBOX"
                    scdControlSelected.Enabled = scdBAccion
                ' Buttons follow the same Tag "N" inversion as the grids, so a button tagged "N"
                ' is disabled while fields are enabled, and the reverse.
                Case "BUTTON"
                    If scdControlSelected.Tag = "N" Then
                        If scdBAccion Then
                            scdControlSelected.Enabled = False
                        Else
                            scdControlSelected.Enabled = True
                        End If
                    Else
                        scdControlSelected.Enabled = scdBAccion
                    End If


                Case "BUTTONADV"
                    If scdControlSelected.Tag = "N" Then
                        If scdBAccion Then
                            scdControlSelected.Enabled = False
                        Else
                            scdControlSelected.Enabled = True
                        End If
                    Else
                        scdControlSelected.Enabled = scdBAccion
                    End If

            End Select
        Catch lcwErr As Exception
        End Try
        ' The result is True whether or not a case matched or an exception was caught, so it
        ' carries no success information.
        Return (True)
    End Function

    ''' <summary>
    ''' Depth-first walk over lcwControlSel's children that applies BAccion through
    ''' SetearControlesCtrlDetail. The container passed in is never changed itself, only its
    ''' descendants.
    ''' </summary>
    Public Function fnSetEnabledDisableControlsRecursive(ByRef lcwControlSel As Control, ByVal BAccion As Boolean)
        Try
            ' A control with no children ends the recursion here.
            If lcwControlSel.Controls.Count > 0 Then
                For i As Integer = 0 To lcwControlSel.Controls.Count - 1
                    Dim tiposalvet As String
                    ' Types in the first case are leaves. Types outside it, including grid and
                    ' advanced types that SetearControlesCtrlDetail also knows, are not toggled on
                    ' this path. Only their children are visited.
                    tiposalvet = lcwControlSel.Controls(i).GetType.Name.ToUpperInvariant.Trim
                    Select Case tiposalvet
                        ' Only these types are handed to SetearControlesCtrlDetail. It has no case
                        ' for LABEL, so labels keep their current state.
                        Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON", "LABEL"
                            Dim lcwResultSet As Object
                            lcwResultSet = SetearControlesCtrlDetail(lcwControlSel.Controls(i), BAccion)
                        Case Else
                            Dim lcwResultSet1 As Object
                            ' Each return path of this function yields Nothing, so the check below
                            ' does not stop the loop, and the walk goes on to the next sibling.
                            lcwResultSet1 = fnSetEnabledDisableControlsRecursive(lcwControlSel.Controls(i), BAccion)
                            If lcwResultSet1 IsNot Nothing Then
                                Return (lcwResultSet1)
                            End If
                    End Select
                Next i
            Else
                Return (Nothing)
            End If
        Catch lcwErr As Exception
        End Try
        ' An exception inside this Try ends the loop, leaving later siblings at this level
        ' untouched. The function still returns Nothing.
        Return (Nothing)
    End Function
End Module
