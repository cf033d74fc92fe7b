Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Math
Imports System.Web
Imports System.Web.UI.WebControls
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.Reflection
Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports lannero.My
Imports lannero.My.Resources
Imports System.Drawing.Text
Imports System.Drawing.Imaging
Imports System.MarshalByRefObject
Imports MySql.Data.MySqlClient
Imports NAudio.Wave

Partial Module ModuloControl


    ''' <summary>
    ''' Clears one control when its Tag names the given table and field. The Tag is read as a
    ''' ten-character header followed by "table@field", and only header characters 1 and 7 are
    ''' examined. Returns True when the control was cleared. The result is never set to False, so a
    ''' control that does not match, an unhandled type, or a caught error all return the default
    ''' value, Nothing, since no return type is declared.
    ''' </summary>
    Public Function ClearControlsFieldsCtrlDetail(ByVal cfdControlSelected As Control, ByVal cfdNombreTabla As String, ByVal cfdNombreCampo As String)
        ' Holds one character of the Tag's tail at a time while the table name is scanned.
        ' Whichever Case runs uses it, and only one Case runs per call.
        Dim cfdChar As Char
        ' Field name parsed from the Tag. It is written only when an "@" is found in the tail, so
        ' otherwise its starting "" is the value that gets compared.
        Dim cfdNomcampo As String = ""
        ' Table name parsed from the Tag. It must start as "" because it is built by appending,
        ' one at a time, each character that comes before the first "@".
        Dim cfdNomTabla As String = ""
        ' The Tag with its ten header characters removed, expected to read "table@field". The
        ' text-box Cases cut it from the trimmed Tag and the other Cases from the raw Tag, so
        ' trailing spaces end up in the field name for some control types and not for others.
        Dim cfdClearControl As String = ""
        ' Anything the per-type handlers do not catch lands here, for example a Nothing control
        ' failing at GetType. The call then ends with no result and no message.
        Try

            ' Dispatch is on the short name of the runtime type, upper-cased. A subclass with its
            ' own name is not matched. A same-named type from another namespace is matched by name
            ' alone. An unlisted type falls through and nothing is cleared.
            Select Case cfdControlSelected.GetType().Name.ToUpperInvariant

                ' Traced for a TextBox whose Tag is "DxxxxxSxxxORDERS@QTY" (20 characters), called
                ' with "orders" and "qty". The length is over 10 and character 7 is "S". The tail
                ' is "ORDERS@QTY", and the scan gives table "ORDERS" and field "QTY". Both names
                ' match when case is ignored, and the leading "D" sets the text to "0.00" before
                ' True is returned.
                Case "TEXTBOX"

                    ' Each type has its own handler. A parsing or assignment error is shown in a
                    ' message box, and the function then ends without returning True, so the
                    ' caller is not told the error occurred.
                    Try
                        ' To be eligible, the Tag must be longer than ten characters, so at least
                        ' one character of "table@field" follows the header. Its seventh character
                        ' (1-based) must also be "S". Both tests are always evaluated because And
                        ' does not short-circuit.
                        If Len(cfdControlSelected.Tag) > 10 And Mid(cfdControlSelected.Tag, 7, 1) = "S" Then
                            ' Drops the ten header characters. For example, a 20-character Tag
                            ' leaves its last 10 characters, such as "ORDERS@QTY".
                            cfdClearControl = Mid(Trim(cfdControlSelected.Tag), 11)
                            ' Splits the tail at its first "@". The characters before it form the
                            ' table name. With no "@" the whole tail becomes the table name and
                            ' the field name stays "", so it can only match a call that passes ""
                            ' as the field.
                            For Each cfdChar In cfdClearControl
                                ' The "@" test comes before the append below, so the separator
                                ' never becomes part of the table name. When "@" is the tail's
                                ' first character, the table name stays "" and the Right count is
                                ' the tail length minus one.
                                If cfdChar = "@" Then
                                    ' Everything after the first "@" is the field name, later "@"
                                    ' characters included. For the tail "ORDERS@QTY" (10
                                    ' characters) the table name is 6 long, so Right takes 10 - 7
                                    ' = 3 characters, giving "QTY". For "A@B@C" the table is "A"
                                    ' and the field is "B@C".
                                    cfdNomcampo = Microsoft.VisualBasic.Right(cfdClearControl, Len(cfdClearControl) - (Len(cfdNomTabla) + 1))
                                    ' Stops at the first "@". Without this, the field characters
                                    ' would keep being appended to the table name.
                                    Exit For
                                End If
                                ' The table name is built up from the empty string it was declared
                                ' with. Only one Case runs per call, so a name never carries over
                                ' from another control.
                                cfdNomTabla = cfdNomTabla & cfdChar
                            Next
                            ' Both names are compared case-insensitively, so "orders" matches
                            ' "ORDERS". A Nothing table or field argument fails at ToUpper and is
                            ' reported by the handler below.
                            If cfdNomTabla.ToUpper = cfdNombreTabla.ToUpper And cfdNomcampo.ToUpper = cfdNombreCampo.ToUpper Then
                                ' The first Tag character is a type code, read case-insensitively.
                                ' "D" resets the control to "0.00", "I" to "0", and anything else
                                ' to an empty string. The literal "0.00" is written as it stands
                                ' and is not formatted for the current culture.
                                If Microsoft.VisualBasic.Left(cfdControlSelected.Tag, 1).ToUpper = "D" Then
                                    cfdControlSelected.Text = "0.00"
                                ElseIf Microsoft.VisualBasic.Left(cfdControlSelected.Tag, 1).ToUpper = "I" Then
                                    cfdControlSelected.Text = "0"
                                Else
                                    ' Any other first character lands here, for instance "S", "X"
                                    ' or a space, so the box is emptied rather than set to zero.
                                    cfdControlSelected.Text = ""
                                End If
                                ' Repaints at once, so the cleared value shows even if the caller
                                ' keeps the UI thread busy afterwards.
                                cfdControlSelected.Refresh()
                                ' True is returned only from this point and from the matching
                                ' branches of the other clearing types. Exit Function leaves the
                                ' Select at once, so a single control is cleared per call.
                                ClearControlsFieldsCtrlDetail = True
                                cfdNomcampo = ""
                                cfdNomTabla = ""
                                Exit Function
                            Else
                                cfdNomcampo = ""
                                cfdNomTabla = ""
                            End If
                        End If
                    Catch EX As Exception
                        ' Err.Description carries the message of the exception just caught.
                        MsgBox(Err.Description)
                    End Try


                Case "MASKEDTEXTBOX"

                    Try
                        If Len(cfdControlSelected.Tag) > 10 And Mid(cfdControlSelected.Tag, 7, 1) = "S" Then
                            ' The length test above measures the untrimmed Tag, but the tail is
                            ' cut from the trimmed one. A 12-character Tag such as "DxxxxxSxxx"
                            ' followed by two spaces passes the test. Trim leaves 10 characters
                            ' and Mid from 11 gives "", so table and field are both "" and only a
                            ' call passing "" for both matches.
                            cfdClearControl = Mid(Trim(cfdControlSelected.Tag), 11)
                            For Each cfdChar In cfdClearControl
                                If cfdChar = "@" Then
                                    ' If "@" is the tail's last character, as in "ORDERS@" (7
                                    ' characters), the count is 7 - (6 + 1) = 0. Right then
                                    ' returns "", so the field is empty and only a call that
                                    ' passes "" as the field matches.
                                    cfdNomcampo = Microsoft.VisualBasic.Right(cfdClearControl, Len(cfdClearControl) - (Len(cfdNomTabla) + 1))
                                    Exit For
                                End If
                                ' With a tail such as "@QTY", the first character is "@", so this
                                ' append never runs. The table name stays "" and the field is
                                ' Right("@QTY", 4 - 1) = "QTY".
                                cfdNomTabla = cfdNomTabla & cfdChar
                            Next
                            ' And evaluates both sides, so the field comparison runs even when the
                            ' table names already differ. A Nothing field argument therefore
                            ' raises for any eligible Tag, not only for a Tag whose table matches.
                            If cfdNomTabla.ToUpper = cfdNombreTabla.ToUpper And cfdNomcampo.ToUpper = cfdNombreCampo.ToUpper Then
                                ' The type code comes from the raw Tag, not from the trimmed copy
                                ' used for the tail. A Tag that starts with a space therefore has
                                ' the code " ", and the box is emptied.
                                If Microsoft.VisualBasic.Left(cfdControlSelected.Tag, 1).ToUpper = "D" Then
                                    cfdControlSelected.Text = "0.00"
                                ElseIf Microsoft.VisualBasic.Left(cfdControlSelected.Tag, 1).ToUpper = "I" Then
                                    cfdControlSelected.Text = "0"
                                Else
                                    cfdControlSelected.Text = ""
                                End If
                                cfdControlSelected.Refresh()
                                ClearControlsFieldsCtrlDetail = True
                                cfdNomcampo = ""
                                cfdNomTabla = ""
                                Exit Function
                            Else
                                cfdNomcampo = ""
                                cfdNomTabla = ""
                            End If
                        End If
                    Catch EX As Exception
                        MsgBox(Err.Description)
                    End Try

                ' Only a control whose runtime type is named exactly ComboBox comes here. The
                ' other combo-like names further down, such as ComboBoxBase or ComboBoxAdv, each
                ' have their own Case and their own behaviour.
                Case "COMBOBOX"

                    Try
                        ' Inside this If the Tag is longer than ten characters, so the count Len -
                        ' 10 passed to Right below is always at least 1.
                        If Len(cfdControlSelected.Tag) > 10 And Mid(cfdControlSelected.Tag, 7, 1) = "S" Then

                            ' Unlike the text-box Cases, the tail here comes from the untrimmed
                            ' Tag. Right counts the ten header characters off its full length.
                            ' Trailing spaces therefore stay in the field name: a Tag ending
                            ' "ORDERS@QTY " gives field "QTY ", which does not equal "QTY", while
                            ' a TextBox with the same Tag would match.
                            cfdClearControl = Microsoft.VisualBasic.Right(cfdControlSelected.Tag, Len(cfdControlSelected.Tag) - 10)
                            For Each cfdChar In cfdClearControl
                                If cfdChar = "@" Then
                                    cfdNomcampo = Microsoft.VisualBasic.Right(cfdClearControl, Len(cfdClearControl) - (Len(cfdNomTabla) + 1))
                                    Exit For
                                End If
                                cfdNomTabla = cfdNomTabla & cfdChar
                            Next
                            If cfdNomTabla.ToUpper = cfdNombreTabla.ToUpper And cfdNomcampo.ToUpper = cfdNombreCampo.ToUpper Then


                                ' Clearing the selection also empties the text, so it is cleared
                                ' before the type code is applied to Text, as for the text boxes.
                                ' The cast fails, and the handler below reports it, if a type from
                                ' another namespace that is also named ComboBox reaches this Case.
                                CType(cfdControlSelected, ComboBox).SelectedIndex = -1
                                If Microsoft.VisualBasic.Left(cfdControlSelected.Tag, 1).ToUpper = "D" Then
                                    cfdControlSelected.Text = "0.00"
                                ElseIf Microsoft.VisualBasic.Left(cfdControlSelected.Tag, 1).ToUpper = "I" Then
                                    cfdControlSelected.Text = "0"
                                Else
                                    cfdControlSelected.Text = ""
                                End If


                                cfdControlSelected.Refresh()

                                ClearControlsFieldsCtrlDetail = True
                                cfdNomcampo = ""
                                cfdNomTabla = ""


                                Exit Function
                            Else
                                cfdNomcampo = ""
                                cfdNomTabla = ""
                            End If
                        Else
                            cfdNomcampo = ""
                            cfdNomTabla = ""
                        End If
                    Catch EX As Exception
                        MsgBox(Err.Description)
                    End Try

                ' AxMaskedBox and DataGrid are listed with no statements. Such a control leaves
                ' the Select unchanged, and the call returns Nothing, the same as for a type that
                ' has no Case.
                Case "AXMASKEDBOX"

                Case "DATAGRID"

                ' A DateTimePicker uses the combo-style parse, so its tail keeps any trailing
                ' spaces of the Tag. On a match the picker is reset instead of receiving a
                ' type-code value.
                Case "DATETIMEPICKER"

                    Try
                        ' A Tag of exactly ten characters, such as "DxxxxxSxxx", fails the length
                        ' test even though its seventh character is "S", so a header with no tail
                        ' never matches. Mid is still evaluated here, and it returns "" rather
                        ' than failing when the position lies past the end of a shorter Tag.
                        If Len(cfdControlSelected.Tag) > 10 And Mid(cfdControlSelected.Tag, 7, 1) = "S" Then
                            cfdClearControl = Microsoft.VisualBasic.Right(cfdControlSelected.Tag, Len(cfdControlSelected.Tag) - 10)
                            For Each cfdChar In cfdClearControl
                                If cfdChar = "@" Then
                                    cfdNomcampo = Microsoft.VisualBasic.Right(cfdClearControl, Len(cfdClearControl) - (Len(cfdNomTabla) + 1))
                                    Exit For
                                End If
                                cfdNomTabla = cfdNomTabla & cfdChar
                            Next
                            If cfdNomTabla.ToUpper = cfdNombreTabla.ToUpper And cfdNomcampo.ToUpper = cfdNombreCampo.ToUpper Then
                                ' A date picker ignores the Tag's type code and is reset through
                                ' ResetText instead of being given a zero or empty value.
                                With CType(cfdControlSelected, DateTimePicker)
                                    .ResetText()
                                    .Refresh()
                                End With

                                ClearControlsFieldsCtrlDetail = True
                                cfdNomcampo = ""
                                cfdNomTabla = ""

                                Exit Function
                            Else
                                cfdNomcampo = ""
                                cfdNomTabla = ""
                            End If
                        Else
                            cfdNomcampo = ""
                            cfdNomTabla = ""
                        End If
                    Catch EX As Exception
                        MsgBox(Err.Description)
                    End Try


                ' The cast in this Case names the Windows Forms CheckBox in full. The imported
                ' System.Web.UI.WebControls namespace also declares a CheckBox, so the short name
                ' would be ambiguous.
                Case "CHECKBOX"

                    Try
                        If Len(cfdControlSelected.Tag) > 10 And Mid(cfdControlSelected.Tag, 7, 1) = "S" Then
                            cfdClearControl = Microsoft.VisualBasic.Right(cfdControlSelected.Tag, Len(cfdControlSelected.Tag) - 10)
                            For Each cfdChar In cfdClearControl
                                If cfdChar = "@" Then
                                    cfdNomcampo = Microsoft.VisualBasic.Right(cfdClearControl, Len(cfdClearControl) - (Len(cfdNomTabla) + 1))
                                    Exit For
                                End If
                                cfdNomTabla = cfdNomTabla & cfdChar
                            Next
                            ' Both names must match. For the tail "ORDERS@PAID", a call with
                            ' "ORDERS" and "" fails, because the parsed field is "PAID". The box
                            ' keeps its state and the call returns Nothing.
                            If cfdNomTabla.ToUpper = cfdNombreTabla.ToUpper And cfdNomcampo.ToUpper = cfdNombreCampo.ToUpper Then
                                ' Check boxes ignore the type code and always end unchecked.
                                ' Setting Checked to False also moves a three-state box out of
                                ' Indeterminate.
                                CType(cfdControlSelected, Windows.Forms.CheckBox).Checked = False
                                cfdControlSelected.Refresh()
                                ClearControlsFieldsCtrlDetail = True
                                cfdNomcampo = ""
                                cfdNomTabla = ""
                                Exit Function
                            Else
                                cfdNomcampo = ""
                                cfdNomTabla = ""
                            End If
                        Else
                            cfdNomcampo = ""
                            cfdNomTabla = ""
                        End If
                    Catch EX As Exception
                        MsgBox(Err.Description)
                    End Try

                ' As with CheckBox, the cast below is written as Windows.Forms.RadioButton because
                ' the imported web-controls namespace has a RadioButton of its own. The parse is
                ' the combo-style one, so trailing Tag spaces stay in the field name.
                Case "RADIOBUTTON"

                    Try
                        If Len(cfdControlSelected.Tag) > 10 And Mid(cfdControlSelected.Tag, 7, 1) = "S" Then
                            cfdClearControl = Microsoft.VisualBasic.Right(cfdControlSelected.Tag, Len(cfdControlSelected.Tag) - 10)
                            For Each cfdChar In cfdClearControl
                                If cfdChar = "@" Then
                                    cfdNomcampo = Microsoft.VisualBasic.Right(cfdClearControl, Len(cfdClearControl) - (Len(cfdNomTabla) + 1))
                                    Exit For
                                End If
                                cfdNomTabla = cfdNomTabla & cfdChar
                            Next
                            If cfdNomTabla.ToUpper = cfdNombreTabla.ToUpper And cfdNomcampo.ToUpper = cfdNombreCampo.ToUpper Then
                                ' Unchecking a radio button does not check another button in its
                                ' group, so the group can be left with none selected.
                                CType(cfdControlSelected, Windows.Forms.RadioButton).Checked = False
                                cfdControlSelected.Refresh()
                                ClearControlsFieldsCtrlDetail = True
                                cfdNomcampo = ""
                                cfdNomTabla = ""
                                Exit Function
                            Else
                                cfdNomcampo = ""
                                cfdNomTabla = ""
                            End If
                        Else
                            cfdNomcampo = ""
                            cfdNomTabla = ""
                        End If
                    Catch EX As Exception
                        MsgBox(Err.Description)
                    End Try


                ' TextBoxExt follows the TextBox rules, including the type code.
                Case "TEXTBOXEXT"

                    Try
                        If Len(cfdControlSelected.Tag) > 10 And Mid(cfdControlSelected.Tag, 7, 1) = "S" Then
                            ' Like TextBox, this Case cuts the tail from the trimmed Tag, so
                            ' spaces after the field name are dropped. "DxxxxxSxxxORDERS@QTY"
                            ' followed by two spaces still yields field "QTY" and matches a call
                            ' with "QTY".
                            cfdClearControl = Mid(Trim(cfdControlSelected.Tag), 11)
                            For Each cfdChar In cfdClearControl
                                If cfdChar = "@" Then
                                    cfdNomcampo = Microsoft.VisualBasic.Right(cfdClearControl, Len(cfdClearControl) - (Len(cfdNomTabla) + 1))
                                    Exit For
                                End If
                                cfdNomTabla = cfdNomTabla & cfdChar
                            Next
                            If cfdNomTabla.ToUpper = cfdNombreTabla.ToUpper And cfdNomcampo.ToUpper = cfdNombreCampo.ToUpper Then
                                If Microsoft.VisualBasic.Left(cfdControlSelected.Tag, 1).ToUpper = "D" Then
                                    cfdControlSelected.Text = "0.00"
                                ElseIf Microsoft.VisualBasic.Left(cfdControlSelected.Tag, 1).ToUpper = "I" Then
                                    cfdControlSelected.Text = "0"
                                Else
                                    cfdControlSelected.Text = ""
                                End If
                                cfdControlSelected.Refresh()
                                ClearControlsFieldsCtrlDetail = True
                                cfdNomcampo = ""
                                cfdNomTabla = ""
                                Exit Function
                            Else
                                cfdNomcampo = ""
                                cfdNomTabla = ""
                            End If
                        End If
                    Catch EX As Exception
                        MsgBox(Err.Description)
                    End Try


                ' The parse is the trimmed text-box one, but the reset differs. A Tag such as
                ' "DxxxxxSxxxORDERS@TOTAL" leaves this box with "" and returns True, whereas the
                ' same Tag on a TextBox gives "0.00".
                Case "CURRENCYTEXTBOX"

                    Try
                        If Len(cfdControlSelected.Tag) > 10 And Mid(cfdControlSelected.Tag, 7, 1) = "S" Then
                            cfdClearControl = Mid(Trim(cfdControlSelected.Tag), 11)
                            For Each cfdChar In cfdClearControl
                                If cfdChar = "@" Then
                                    cfdNomcampo = Microsoft.VisualBasic.Right(cfdClearControl, Len(cfdClearControl) - (Len(cfdNomTabla) + 1))
                                    Exit For
                                End If
                                cfdNomTabla = cfdNomTabla & cfdChar
                            Next
                            If cfdNomTabla.ToUpper = cfdNombreTabla.ToUpper And cfdNomcampo.ToUpper = cfdNombreCampo.ToUpper Then
                                ' Currency, percent and masked-edit boxes and CurrencyEdit ignore
                                ' the type code and are always emptied, never set to zero.
                                cfdControlSelected.Text = ""
                                cfdControlSelected.Refresh()
                                ClearControlsFieldsCtrlDetail = True
                                cfdNomcampo = ""
                                cfdNomTabla = ""
                                Exit Function
                            Else
                                cfdNomcampo = ""
                                cfdNomTabla = ""
                            End If
                        End If
                    Catch EX As Exception
                        MsgBox(Err.Description)
                    End Try


                ' PercentTextBox takes the same path as CurrencyTextBox: trimmed tail,
                ' case-insensitive comparison of table and field, then an empty Text and True.
                Case "PERCENTTEXTBOX"

                    Try
                        If Len(cfdControlSelected.Tag) > 10 And Mid(cfdControlSelected.Tag, 7, 1) = "S" Then
                            cfdClearControl = Mid(Trim(cfdControlSelected.Tag), 11)
                            For Each cfdChar In cfdClearControl
                                If cfdChar = "@" Then
                                    cfdNomcampo = Microsoft.VisualBasic.Right(cfdClearControl, Len(cfdClearControl) - (Len(cfdNomTabla) + 1))
                                    Exit For
                                End If
                                cfdNomTabla = cfdNomTabla & cfdChar
                            Next
                            If cfdNomTabla.ToUpper = cfdNombreTabla.ToUpper And cfdNomcampo.ToUpper = cfdNombreCampo.ToUpper Then
                                cfdControlSelected.Text = ""
                                cfdControlSelected.Refresh()
                                ClearControlsFieldsCtrlDetail = True
                                cfdNomcampo = ""
                                cfdNomTabla = ""
                                Exit Function
                            Else
                                cfdNomcampo = ""
                                cfdNomTabla = ""
                            End If
                        End If
                    Catch EX As Exception
                        MsgBox(Err.Description)
                    End Try

                Case "MASKEDEDITBOX"

                    Try
                        If Len(cfdControlSelected.Tag) > 10 And Mid(cfdControlSelected.Tag, 7, 1) = "S" Then
                            cfdClearControl = Mid(Trim(cfdControlSelected.Tag), 11)
                            For Each cfdChar In cfdClearControl
                                If cfdChar = "@" Then
                                    cfdNomcampo = Microsoft.VisualBasic.Right(cfdClearControl, Len(cfdClearControl) - (Len(cfdNomTabla) + 1))
                                    Exit For
                                End If
                                cfdNomTabla = cfdNomTabla & cfdChar
                            Next
                            If cfdNomTabla.ToUpper = cfdNombreTabla.ToUpper And cfdNomcampo.ToUpper = cfdNombreCampo.ToUpper Then
                                cfdControlSelected.Text = ""
                                cfdControlSelected.Refresh()
                                ClearControlsFieldsCtrlDetail = True
                                cfdNomcampo = ""
                                cfdNomTabla = ""
                                Exit Function
                            Else
                                cfdNomcampo = ""
                                cfdNomTabla = ""
                            End If
                        End If
                    Catch EX As Exception
                        MsgBox(Err.Description)
                    End Try


                ' CurrencyEdit is matched by its own name and handled like the three boxes above.
                ' A matched control always ends with empty text whatever its Tag's first character
                ' is.
                Case "CURRENCYEDIT"

                    Try
                        If Len(cfdControlSelected.Tag) > 10 And Mid(cfdControlSelected.Tag, 7, 1) = "S" Then
                            cfdClearControl = Mid(Trim(cfdControlSelected.Tag), 11)
                            For Each cfdChar In cfdClearControl
                                If cfdChar = "@" Then
                                    cfdNomcampo = Microsoft.VisualBasic.Right(cfdClearControl, Len(cfdClearControl) - (Len(cfdNomTabla) + 1))
                                    Exit For
                                End If
                                cfdNomTabla = cfdNomTabla & cfdChar
                            Next
                            If cfdNomTabla.ToUpper = cfdNombreTabla.ToUpper And cfdNomcampo.ToUpper = cfdNombreCampo.ToUpper Then
                                cfdControlSelected.Text = ""
                                cfdControlSelected.Refresh()
                                ClearControlsFieldsCtrlDetail = True
                                cfdNomcampo = ""
                                cfdNomTabla = ""
                                Exit Function
                            Else
                                cfdNomcampo = ""
                                cfdNomTabla = ""
                            End If
                        End If
                    Catch EX As Exception
                        MsgBox(Err.Description)
                    End Try

                ' Dispatch uses the runtime name only. A plain ComboBox is handled by its own Case
                ' above and never reaches this one, even though the names overlap.
                Case "COMBOBOXBASE"

                    Try
                        If Len(cfdControlSelected.Tag) > 10 And Mid(cfdControlSelected.Tag, 7, 1) = "S" Then
                            ' For the shortest eligible Tag, 11 characters such as "DxxxxxSxxxA",
                            ' Right takes 11 - 10 = 1 character. The tail is "A", the table is "A"
                            ' and the field is "".
                            cfdClearControl = Microsoft.VisualBasic.Right(cfdControlSelected.Tag, Len(cfdControlSelected.Tag) - 10)
                            For Each cfdChar In cfdClearControl
                                If cfdChar = "@" Then
                                    cfdNomcampo = Microsoft.VisualBasic.Right(cfdClearControl, Len(cfdClearControl) - (Len(cfdNomTabla) + 1))
                                    Exit For
                                End If
                                cfdNomTabla = cfdNomTabla & cfdChar
                            Next
                            If cfdNomTabla.ToUpper = cfdNombreTabla.ToUpper And cfdNomcampo.ToUpper = cfdNombreCampo.ToUpper Then

                            End If
                        End If
                        ' These resets sit after the If, so they run on every path through this
                        ' Case that does not throw, whether or not the Tag was eligible.
                        cfdNomTabla = ""
                        cfdNomcampo = ""
                    Catch EX As Exception
                        ' An eligible Tag combined with a Nothing table or field argument raises
                        ' at ToUpper and lands here. The user then sees the error message, and the
                        ' call returns Nothing.
                        MsgBox(Err.Description)
                    End Try

                Case "COMBODROPDOWN"

                    Try
                        If Len(cfdControlSelected.Tag) > 10 And Mid(cfdControlSelected.Tag, 7, 1) = "S" Then
                            cfdClearControl = Microsoft.VisualBasic.Right(cfdControlSelected.Tag, Len(cfdControlSelected.Tag) - 10)
                            For Each cfdChar In cfdClearControl
                                If cfdChar = "@" Then
                                    ' A tail made only of "@" gives table "". With a count of 1 -
                                    ' (0 + 1) = 0 the field is also "", so such a Tag matches only
                                    ' a call that passes "" for both names.
                                    cfdNomcampo = Microsoft.VisualBasic.Right(cfdClearControl, Len(cfdClearControl) - (Len(cfdNomTabla) + 1))
                                    Exit For
                                End If
                                cfdNomTabla = cfdNomTabla & cfdChar
                            Next
                            If cfdNomTabla.ToUpper = cfdNombreTabla.ToUpper And cfdNomcampo.ToUpper = cfdNombreCampo.ToUpper Then

                            End If
                        End If
                        cfdNomTabla = ""
                        cfdNomcampo = ""
                    Catch EX As Exception
                        MsgBox(Err.Description)
                    End Try

                Case "COMBOBOXADV"

                    Try
                        If Len(cfdControlSelected.Tag) > 10 And Mid(cfdControlSelected.Tag, 7, 1) = "S" Then
                            cfdClearControl = Microsoft.VisualBasic.Right(cfdControlSelected.Tag, Len(cfdControlSelected.Tag) - 10)
                            For Each cfdChar In cfdClearControl
                                If cfdChar = "@" Then
                                    ' The tail is not split on spaces. "ORDERS@ QTY" gives field "
                                    ' QTY" with its leading space, which does not equal "QTY".
                                    ' Trim, in the Cases that use it, only touches the two ends of
                                    ' the whole Tag.
                                    cfdNomcampo = Microsoft.VisualBasic.Right(cfdClearControl, Len(cfdClearControl) - (Len(cfdNomTabla) + 1))
                                    Exit For
                                End If
                                ' A space before the "@" likewise stays in the table name. "ORDERS
                                ' @QTY" gives table "ORDERS ", which does not match "ORDERS".
                                cfdNomTabla = cfdNomTabla & cfdChar
                            Next
                            If cfdNomTabla.ToUpper = cfdNombreTabla.ToUpper And cfdNomcampo.ToUpper = cfdNombreCampo.ToUpper Then

                            End If
                        End If
                        cfdNomTabla = ""
                        cfdNomcampo = ""
                    Catch EX As Exception
                        MsgBox(Err.Description)
                    End Try

                Case "COMBOBOXAUTOCOMPLETE"

                    Try
                        If Len(cfdControlSelected.Tag) > 10 And Mid(cfdControlSelected.Tag, 7, 1) = "S" Then
                            cfdClearControl = Microsoft.VisualBasic.Right(cfdControlSelected.Tag, Len(cfdControlSelected.Tag) - 10)
                            For Each cfdChar In cfdClearControl
                                If cfdChar = "@" Then
                                    ' For the tail "CUSTOMERS@NAME" (14 characters) the table name
                                    ' is 9 long. Right takes 14 - (9 + 1) = 4 characters, so the
                                    ' field is "NAME".
                                    cfdNomcampo = Microsoft.VisualBasic.Right(cfdClearControl, Len(cfdClearControl) - (Len(cfdNomTabla) + 1))
                                    Exit For
                                End If
                                cfdNomTabla = cfdNomTabla & cfdChar
                            Next
                            If cfdNomTabla.ToUpper = cfdNombreTabla.ToUpper And cfdNomcampo.ToUpper = cfdNombreCampo.ToUpper Then

                            End If
                        End If
                        cfdNomTabla = ""
                        cfdNomcampo = ""
                    Catch EX As Exception
                        MsgBox(Err.Description)
                    End Try

                Case "MULTICOLUMNCOMBOBOX"

                    Try
                        ' There is no Trim in this parse, and the "S" test reads the raw Tag in
                        ' every Case, so a leading space shifts the whole header. In "
                        ' DxxxxxSxxxORDERS@QTY" the "S" sits at position 8 and position 7 holds
                        ' "x", so the Tag is skipped.
                        If Len(cfdControlSelected.Tag) > 10 And Mid(cfdControlSelected.Tag, 7, 1) = "S" Then
                            cfdClearControl = Microsoft.VisualBasic.Right(cfdControlSelected.Tag, Len(cfdControlSelected.Tag) - 10)
                            For Each cfdChar In cfdClearControl
                                If cfdChar = "@" Then
                                    cfdNomcampo = Microsoft.VisualBasic.Right(cfdClearControl, Len(cfdClearControl) - (Len(cfdNomTabla) + 1))
                                    Exit For
                                End If
                                cfdNomTabla = cfdNomTabla & cfdChar
                            Next
                            If cfdNomTabla.ToUpper = cfdNombreTabla.ToUpper And cfdNomcampo.ToUpper = cfdNombreCampo.ToUpper Then

                            End If
                        End If
                        cfdNomTabla = ""
                        cfdNomcampo = ""
                    Catch EX As Exception
                        MsgBox(Err.Description)
                    End Try

                ' DateTimePickerAdv is not routed to the DateTimePicker Case, even if it derives
                ' from it, because dispatch compares the exact runtime name. The ResetText step of
                ' that Case is not part of this path.
                Case "DATETIMEPICKERADV"

                    Try
                        If Len(cfdControlSelected.Tag) > 10 And Mid(cfdControlSelected.Tag, 7, 1) = "S" Then
                            cfdClearControl = Microsoft.VisualBasic.Right(cfdControlSelected.Tag, Len(cfdControlSelected.Tag) - 10)
                            For Each cfdChar In cfdClearControl
                                If cfdChar = "@" Then
                                    cfdNomcampo = Microsoft.VisualBasic.Right(cfdClearControl, Len(cfdClearControl) - (Len(cfdNomTabla) + 1))
                                    Exit For
                                End If
                                cfdNomTabla = cfdNomTabla & cfdChar
                            Next
                            If cfdNomTabla.ToUpper = cfdNombreTabla.ToUpper And cfdNomcampo.ToUpper = cfdNombreCampo.ToUpper Then

                            End If
                        End If
                        cfdNomTabla = ""
                        cfdNomcampo = ""
                    Catch EX As Exception
                        MsgBox(Err.Description)
                    End Try

                ' Unlike the CheckBox Case, this one performs no cast. A CheckBoxAdv from any
                ' namespace therefore cannot fail on a type conversion here.
                Case "CHECKBOXADV"

                    Try
                        If Len(cfdControlSelected.Tag) > 10 And Mid(cfdControlSelected.Tag, 7, 1) = "S" Then
                            cfdClearControl = Microsoft.VisualBasic.Right(cfdControlSelected.Tag, Len(cfdControlSelected.Tag) - 10)
                            For Each cfdChar In cfdClearControl
                                If cfdChar = "@" Then
                                    cfdNomcampo = Microsoft.VisualBasic.Right(cfdClearControl, Len(cfdClearControl) - (Len(cfdNomTabla) + 1))
                                    Exit For
                                End If
                                cfdNomTabla = cfdNomTabla & cfdChar
                            Next
                            If cfdNomTabla.ToUpper = cfdNombreTabla.ToUpper And cfdNomcampo.ToUpper = cfdNombreCampo.ToUpper Then

                            End If
                        End If
                        cfdNomTabla = ""
                        cfdNomcampo = ""
                    Catch EX As Exception
                        MsgBox(Err.Description)
                    End Try

                ' As with CheckBoxAdv there is no cast, so the class behind the name
                ' RadioButtonAdv does not matter to this Case. Only its Tag and the two name
                ' arguments are used.
                Case "RADIOBUTTONADV"

                    Try
                        If Len(cfdControlSelected.Tag) > 10 And Mid(cfdControlSelected.Tag, 7, 1) = "S" Then
                            cfdClearControl = Microsoft.VisualBasic.Right(cfdControlSelected.Tag, Len(cfdControlSelected.Tag) - 10)
                            For Each cfdChar In cfdClearControl
                                If cfdChar = "@" Then
                                    cfdNomcampo = Microsoft.VisualBasic.Right(cfdClearControl, Len(cfdClearControl) - (Len(cfdNomTabla) + 1))
                                    Exit For
                                End If
                                cfdNomTabla = cfdNomTabla & cfdChar
                            Next
                            If cfdNomTabla.ToUpper = cfdNombreTabla.ToUpper And cfdNomcampo.ToUpper = cfdNombreCampo.ToUpper Then

                            End If
                        End If
                        cfdNomTabla = ""
                        cfdNomcampo = ""
                    Catch EX As Exception
                        MsgBox(Err.Description)
                    End Try

                ' The type code in the Tag's first character is never read in this Case, nor in
                ' any Case from ComboBoxBase down. Only the length, character 7 and the tail are
                ' used.
                Case "MONTHCALENDARADV"

                    Try
                        If Len(cfdControlSelected.Tag) > 10 And Mid(cfdControlSelected.Tag, 7, 1) = "S" Then
                            cfdClearControl = Microsoft.VisualBasic.Right(cfdControlSelected.Tag, Len(cfdControlSelected.Tag) - 10)
                            For Each cfdChar In cfdClearControl
                                If cfdChar = "@" Then
                                    cfdNomcampo = Microsoft.VisualBasic.Right(cfdClearControl, Len(cfdClearControl) - (Len(cfdNomTabla) + 1))
                                    Exit For
                                End If
                                cfdNomTabla = cfdNomTabla & cfdChar
                            Next
                            If cfdNomTabla.ToUpper = cfdNombreTabla.ToUpper And cfdNomcampo.ToUpper = cfdNombreCampo.ToUpper Then

                            End If
                        End If
                        cfdNomTabla = ""
                        cfdNomcampo = ""
                    Catch EX As Exception
                        MsgBox(Err.Description)
                    End Try

                ' FontComboBox is not sent to the ComboBox or ComboBoxBase Case even if it
                ' descends from one, since only the exact runtime name is compared.
                Case "FONTCOMBOBOX"

                    Try
                        If Len(cfdControlSelected.Tag) > 10 And Mid(cfdControlSelected.Tag, 7, 1) = "S" Then
                            cfdClearControl = Microsoft.VisualBasic.Right(cfdControlSelected.Tag, Len(cfdControlSelected.Tag) - 10)
                            For Each cfdChar In cfdClearControl
                                If cfdChar = "@" Then
                                    cfdNomcampo = Microsoft.VisualBasic.Right(cfdClearControl, Len(cfdClearControl) - (Len(cfdNomTabla) + 1))
                                    Exit For
                                End If
                                cfdNomTabla = cfdNomTabla & cfdChar
                            Next
                            If cfdNomTabla.ToUpper = cfdNombreTabla.ToUpper And cfdNomcampo.ToUpper = cfdNombreCampo.ToUpper Then

                            End If
                        End If
                        cfdNomTabla = ""
                        cfdNomcampo = ""
                    Catch EX As Exception
                        MsgBox(Err.Description)
                    End Try

                ' No Case names ListBox, so a standard ListBox falls through the Select untouched.
                ' FontListBox is the only list-type name handled here.
                Case "FONTLISTBOX"

                    Try
                        If Len(cfdControlSelected.Tag) > 10 And Mid(cfdControlSelected.Tag, 7, 1) = "S" Then
                            cfdClearControl = Microsoft.VisualBasic.Right(cfdControlSelected.Tag, Len(cfdControlSelected.Tag) - 10)
                            For Each cfdChar In cfdClearControl
                                If cfdChar = "@" Then
                                    cfdNomcampo = Microsoft.VisualBasic.Right(cfdClearControl, Len(cfdClearControl) - (Len(cfdNomTabla) + 1))
                                    Exit For
                                End If
                                cfdNomTabla = cfdNomTabla & cfdChar
                            Next
                            If cfdNomTabla.ToUpper = cfdNombreTabla.ToUpper And cfdNomcampo.ToUpper = cfdNombreCampo.ToUpper Then

                            End If
                        End If
                        cfdNomTabla = ""
                        cfdNomcampo = ""
                    Catch EX As Exception
                        MsgBox(Err.Description)
                    End Try

                ' No Case names TrackBar, so a standard TrackBar is left as it is. Only a control
                ' whose runtime name is TrackBarEx reaches this parse.
                Case "TRACKBAREX"

                    Try
                        If Len(cfdControlSelected.Tag) > 10 And Mid(cfdControlSelected.Tag, 7, 1) = "S" Then
                            cfdClearControl = Microsoft.VisualBasic.Right(cfdControlSelected.Tag, Len(cfdControlSelected.Tag) - 10)
                            For Each cfdChar In cfdClearControl
                                If cfdChar = "@" Then
                                    cfdNomcampo = Microsoft.VisualBasic.Right(cfdClearControl, Len(cfdClearControl) - (Len(cfdNomTabla) + 1))
                                    Exit For
                                End If
                                cfdNomTabla = cfdNomTabla & cfdChar
                            Next
                            If cfdNomTabla.ToUpper = cfdNombreTabla.ToUpper And cfdNomcampo.ToUpper = cfdNombreCampo.ToUpper Then

                            End If
                        End If
                        cfdNomTabla = ""
                        cfdNomcampo = ""
                    Catch EX As Exception
                        MsgBox(Err.Description)
                    End Try

                ' Likewise neither DomainUpDown nor NumericUpDown has a Case, so standard up-down
                ' controls are never changed by this function.
                Case "DOMAINUPDOWNEXT"

                    Try
                        If Len(cfdControlSelected.Tag) > 10 And Mid(cfdControlSelected.Tag, 7, 1) = "S" Then
                            cfdClearControl = Microsoft.VisualBasic.Right(cfdControlSelected.Tag, Len(cfdControlSelected.Tag) - 10)
                            For Each cfdChar In cfdClearControl
                                If cfdChar = "@" Then
                                    cfdNomcampo = Microsoft.VisualBasic.Right(cfdClearControl, Len(cfdClearControl) - (Len(cfdNomTabla) + 1))
                                    Exit For
                                End If
                                cfdNomTabla = cfdNomTabla & cfdChar
                            Next
                            If cfdNomTabla.ToUpper = cfdNombreTabla.ToUpper And cfdNomcampo.ToUpper = cfdNombreCampo.ToUpper Then

                            End If
                        End If
                        cfdNomTabla = ""
                        cfdNomcampo = ""
                    Catch EX As Exception
                        MsgBox(Err.Description)
                    End Try

                Case "COLORUICONTROL"

                    Try
                        If Len(cfdControlSelected.Tag) > 10 And Mid(cfdControlSelected.Tag, 7, 1) = "S" Then
                            cfdClearControl = Microsoft.VisualBasic.Right(cfdControlSelected.Tag, Len(cfdControlSelected.Tag) - 10)
                            For Each cfdChar In cfdClearControl
                                If cfdChar = "@" Then
                                    cfdNomcampo = Microsoft.VisualBasic.Right(cfdClearControl, Len(cfdClearControl) - (Len(cfdNomTabla) + 1))
                                    Exit For
                                End If
                                cfdNomTabla = cfdNomTabla & cfdChar
                            Next
                            If cfdNomTabla.ToUpper = cfdNombreTabla.ToUpper And cfdNomcampo.ToUpper = cfdNombreCampo.ToUpper Then

                            End If
                        End If
                        cfdNomTabla = ""
                        cfdNomcampo = ""
                    Catch EX As Exception
                        MsgBox(Err.Description)
                    End Try

                ' Despite its name, GridAwareTextBox uses the combo-style untrimmed parse, not the
                ' TextBox one. The TextBox rule of dropping trailing Tag spaces does not apply: a
                ' Tag ending in "QTY " gives field "QTY ".
                Case "GRIDAWARETEXTBOX"

                    Try
                        If Len(cfdControlSelected.Tag) > 10 And Mid(cfdControlSelected.Tag, 7, 1) = "S" Then
                            cfdClearControl = Microsoft.VisualBasic.Right(cfdControlSelected.Tag, Len(cfdControlSelected.Tag) - 10)
                            For Each cfdChar In cfdClearControl
                                If cfdChar = "@" Then
                                    cfdNomcampo = Microsoft.VisualBasic.Right(cfdClearControl, Len(cfdClearControl) - (Len(cfdNomTabla) + 1))
                                    Exit For
                                End If
                                cfdNomTabla = cfdNomTabla & cfdChar
                            Next
                            If cfdNomTabla.ToUpper = cfdNombreTabla.ToUpper And cfdNomcampo.ToUpper = cfdNombreCampo.ToUpper Then

                            End If
                        End If
                        cfdNomTabla = ""
                        cfdNomcampo = ""
                    Catch EX As Exception
                        MsgBox(Err.Description)
                    End Try
                ' Buttons are listed with no statements. Like AxMaskedBox and DataGrid, they leave
                ' the Select untouched, and the call returns Nothing.
                Case "BUTTON"
            End Select

        Catch EX As Exception
            ' Nothing follows the Try, so leaving here has the same effect as falling out of End
            ' Try. True is only assigned immediately before an Exit Function, so a call that
            ' reaches this handler returns Nothing.
            Exit Function

        End Try
    End Function


End Module
