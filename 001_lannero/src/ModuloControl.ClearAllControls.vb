' Resets Windows Forms input controls to an empty or zero state, either one control at a time or
' across a whole container tree. ClearControlsCtrlDetails picks a reset by the control's
' upper-cased class name and, for text-like controls, by the first letter of its Tag.
' fnClearControlsRecursive walks a container's children, hands a fixed set of standard types to
' ClearControlsCtrlDetails and descends into every other child. Errors are shown in a message box
' or swallowed rather than raised to the caller.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Windows.Forms.Keys
Imports MySql.Data.MySqlClient
Imports System.Resources

Partial Module ModuloControl

   ''' <summary>
   ''' Returns True when a reset ran. It returns Nothing when the type is unlisted, when its case
   ''' has no body, or when the reset threw and a message box was shown.
   ''' </summary>
   Public Function ClearControlsCtrlDetails(ByVal lcdControlSelected As Windows.Forms.Control) As Object
      Try

         ' Only the bare class name is matched, without the namespace, so any class named TextBox
         ' from any library takes the TEXTBOX branch.
         Dim lvString As String = lcdControlSelected.GetType().Name.ToString.ToUpper
         Select Case lvString
            Case "TEXTBOX", "MASKEDTEXTBOX"
               Try
                  ' The first character of Tag selects the empty value. A Tag of "D2" gives
                  ' "0.00", a Tag of "Int" gives "0", and any other first letter gives an empty
                  ' text.
                  If Microsoft.VisualBasic.Left(lcdControlSelected.Tag, 1) = "D" Then
                     lcdControlSelected.Text = "0.00"
                  ElseIf Microsoft.VisualBasic.Left(lcdControlSelected.Tag, 1) = "I" Then
                     lcdControlSelected.Text = "0"
                  Else
                     lcdControlSelected.Text = ""
                  End If

                  Return True
               Catch ex As Exception
                  ' After the message, control leaves the Select and reaches the final Return
                  ' Nothing, so a failure looks the same to the caller as an unhandled type.
                  MsgBox(Err.Description)
               End Try

            Case "COMBOBOX"
               Try
                  ' The index is cleared before the text, since clearing it also empties the text.
                  DirectCast(lcdControlSelected, Windows.Forms.ComboBox).SelectedIndex = -1
                  If Microsoft.VisualBasic.Left(lcdControlSelected.Tag, 1) = "D" Then
                     lcdControlSelected.Text = "0.00"
                  ElseIf Microsoft.VisualBasic.Left(lcdControlSelected.Tag, 1) = "I" Then
                     lcdControlSelected.Text = "0"
                  Else
                     lcdControlSelected.Text = ""
                  End If

                  Return True
               Catch ex As Exception
                  MsgBox(Err.Description)
               End Try

            Case "AXMASKEDBOX"
               Try
                  lcdControlSelected.Text = ""
                  Return True
               Catch ex As Exception
                  MsgBox(Err.Description)
               End Try

            ' DATAGRID is matched but left unchanged, so it returns Nothing.
            Case "DATAGRID"

            Case "DATETIMEPICKER"
               Try
                  ' ResetText restores the picker's default text instead of assigning a fixed
                  ' value.
                  DirectCast(lcdControlSelected, Windows.Forms.DateTimePicker).ResetText()
                  Return True
               Catch ex As Exception
                  MsgBox(Err.Description)
               End Try

            Case "CHECKBOX"
               Try
                  DirectCast(lcdControlSelected, Windows.Forms.CheckBox).Checked = False
                  Return True
               Catch ex As Exception
                  MsgBox(Err.Description)
               End Try

            Case "RADIOBUTTON"
               Try
                  With DirectCast(lcdControlSelected, Windows.Forms.RadioButton)
                     .Checked = False
                     ' Refresh repaints the button at once so the cleared state shows immediately.
                     .Refresh()
                     Return True
                  End With
               Catch ex As Exception
                  MsgBox(Err.Description)
               End Try

            Case "TEXTBOXEXT"
               Try
                  If Microsoft.VisualBasic.Left(lcdControlSelected.Tag, 1) = "D" Then
                     lcdControlSelected.Text = "0.00"
                  ElseIf Microsoft.VisualBasic.Left(lcdControlSelected.Tag, 1) = "I" Then
                     lcdControlSelected.Text = "0"
                  Else
                     lcdControlSelected.Text = ""
                  End If

                  Return True
               Catch ex As Exception
                  MsgBox(Err.Description)
               End Try

            Case "CURRENCYTEXTBOX"
               Try
                  lcdControlSelected.Text = ""
                  Return True
               Catch ex As Exception
                  MsgBox(Err.Description)
               End Try

            Case "PERCENTTEXTBOX"
               Try
                  lcdControlSelected.Text = ""
                  Return True
               Catch ex As Exception
                  MsgBox(Err.Description)
               End Try

            Case "MASKEDEDITBOX"
               Try
                  lcdControlSelected.Text = ""
                  Return True
               Catch ex As Exception
                  MsgBox(Err.Description)
               End Try

            Case "CURRENCYEDIT"
               Try
                  lcdControlSelected.Text = ""
                  Return True
               Catch ex As Exception
                  MsgBox(Err.Description)
               End Try

            Case "COMBOBOXBASE"
               Try
                  lcdControlSelected.Text = ""
                  Return True
               Catch ex As Exception
                  MsgBox(Err.Description)
               End Try

            ' These types report success without changing the control.
            Case "COMBODROPDOWN"
               Try
                  Return True
               Catch ex As Exception
                  MsgBox(Err.Description)
               End Try

            Case "COMBOBOXADV"
               Try
                  Return True
               Catch ex As Exception
                  MsgBox(Err.Description)
               End Try

            Case "COMBOBOXAUTOCOMPLETE"
               Try
                  Return True
               Catch ex As Exception
                  MsgBox(Err.Description)
               End Try

            Case "MULTICOLUMNCOMBOBOX"
               Try
                  Return True
               Catch ex As Exception
                  MsgBox(Err.Description)
               End Try

            Case "DATETIMEPICKERADV"
               Try
                  Return True
               Catch ex As Exception
                  MsgBox(Err.Description)
               End Try

            Case "CHECKBOXADV"
               Try
                  Return True
               Catch ex As Exception
                  MsgBox(Err.Description)
               End Try

            ' Names with an empty case return Nothing, exactly like names not listed at all.
            Case "RADIOBUTTONADV"

            Case "NAVIGATIONVIEW"

            Case "MONTHCALENDARADV"

            Case "FONTCOMBOBOX"

            Case "FONTLISTBOX"

            Case "TRACKBAREX"

            Case "DOMAINUPDOWNEXT"

            Case "COLORUICONTROL"

            Case "GRIDAWARETEXTBOX"

            Case "BUTTON"

         End Select
      Catch ex As Exception
      End Try
      ' Reached by every path that did not return True, including an exception caught by the outer
      ' Try.
      Return Nothing
   End Function

   ''' <summary>
   ''' Clears only the children of the given control, never the control itself. A leaf such as a
   ''' TextBox passed in directly is left unchanged.
   ''' </summary>
   Public Function fnClearControlsRecursive(ByRef lcwControlSel As System.Windows.Forms.Control) As Object
      Dim lvResult As Object ' //Para almacenar si se ocurrio una exception dentro del control.
      Try
         If lcwControlSel.Controls.Count > 0 Then
            For lvCnt As Integer = 0 To lcwControlSel.Controls.Count - 1
               ' This key uses the invariant uppercase and a trim, while ClearControlsCtrlDetails
               ' uses the current-culture ToUpper.
               Select Case lcwControlSel.Controls(lvCnt).GetType().Name.ToUpperInvariant.Trim
                  ' LABEL and BUTTON go to ClearControlsCtrlDetails, which changes neither of
                  ' them, so their children are never visited. Names such as TEXTBOXEXT fall to
                  ' Case Else, which descends into their children instead of clearing them.
                  Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON", "LABEL"
                     lvResult = ClearControlsCtrlDetails(lcwControlSel.Controls(lvCnt))
                     ' The result is not acted on, so a failed reset does not stop the loop over
                     ' the remaining siblings.
                     If Not lvResult Is Nothing Then
                     End If
                  Case Else
                     lvResult = fnClearControlsRecursive(lcwControlSel.Controls(lvCnt))
                     ' A non-Nothing result from a nested call would end the walk early. Every
                     ' return in this function yields Nothing, so the loop goes on to the next
                     ' child.
                     If Not lvResult Is Nothing Then
                        Return lvResult
                     End If
               End Select


            Next
         Else
            ' A control with no children ends the recursion.
            Return Nothing
         End If
      Catch ex As Exception

      End Try
      ' Also reached after an exception, which leaves any siblings not yet visited at this level
      ' uncleared.
      Return Nothing
   End Function


End Module
