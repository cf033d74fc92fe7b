Imports System.Data.SqlClient
Imports System.Windows.Forms.Form

Partial Module ModuloControl

    ''' <summary>
    ''' Clears one control to its empty value when its Tag says it belongs to table ctdNombreTabla.
    ''' The Tag is read this way: position 1 is the value kind, position 7 must be "S", and the
    ''' table name runs from position 11 to the first "@" or to the end of the Tag. Positions 2 to 6
    ''' and 8 to 10 are never read. No return type is declared, so the result is Object. It is True
    ''' when a control was cleared and Nothing in every other case, including after a caught error.
    ''' </summary>
    Public Function ClearControlsTableCtrlDetail(ByVal ctdControlSelected As Control, ByVal ctdNombreTabla As String)

        ' ctdNombreCampo collects the table name read from the Tag. It is local, so every call
        ' starts from an empty string, and the resets below only matter within one call.
        Dim ctdNombreCampo As String = ""
        ' ctdCampoTabla receives the part of the Tag from position 11 onward, and it is the string
        ' each For Each loop walks. Only the one Case chosen by the Select assigns it, so within a
        ' call it never carries text over from another branch.
        Dim ctdCampoTabla As String = ""


        ' A Nothing control makes GetType throw. The empty outer Catch swallows it, so the caller
        ' gets Nothing and no message is shown.
        Try

            ' letraCampo is declared once for the whole Select and is reused as the loop variable
            ' of every For Each below. Each pass holds one Char of ctdCampoTabla. It is compared
            ' exactly with the one-character literal "@", so no other character ends the name.
            Dim letraCampo As Char

            ' The match uses only the runtime class name, without namespace. A subclass with its
            ' own name falls to Case Else and is left untouched. Any class whose name matches a
            ' listed one is handled here, whatever its namespace.
            Select Case (ctdControlSelected.GetType.Name.ToUpperInvariant)

                ' A TextBox changes only when both Tag tests pass and the text before the first
                ' "@" equals ctdNombreTabla. In every other case its Text is left as it was, no
                ' message appears, and the call returns Nothing.
                Case "TEXTBOX"
                    Try
                        ' With Option Strict Off, the Object Tag is converted to String here. If
                        ' the Tag holds an object that has no conversion to String, this line
                        ' throws and control reaches this branch's Catch, which shows the message
                        ' naming the control.
                        Dim nombretag As String = ctdControlSelected.Tag
                        ' The length test requires at least one character after position 10, so
                        ' the table name is never empty. And evaluates both sides even when the
                        ' first is false. Mid past the end of the string returns an empty string,
                        ' so a short Tag fails the test instead of throwing.
                        If (Len(ctdControlSelected.Tag) > 10 And Mid(ctdControlSelected.Tag, 7, 1) = "S") Then


                            ' Worked example: Tag "IabcdeSfghORDERS@QTY" has length 20 and an "S"
                            ' at position 7. Mid from position 11 keeps "ORDERS@QTY", and
                            ' the loop below yields the table name "ORDERS".
                            ctdCampoTabla = Mid(Trim(ctdControlSelected.Tag), 11)
                            ' Characters are copied into ctdNombreCampo up to the first "@", and
                            ' everything after it is ignored. When there is no "@", the whole
                            ' remainder becomes the table name.
                            For Each letraCampo In ctdCampoTabla
                                ' The first "@" ends the name even when it is the very first
                                ' character of the remainder. Tag "IabcdeSfgh@QTY" has 14
                                ' characters and passes both tests. Its remainder is "@QTY", so
                                ' the name stays empty and equals only an empty ctdNombreTabla.
                                If (letraCampo = "@") Then
                                    Microsoft.VisualBasic.Right(ctdCampoTabla, Microsoft.VisualBasic.Len(ctdCampoTabla) - (Microsoft.VisualBasic.Len(ctdNombreCampo) + 1))
                                    Exit For

                                Else
                                    ctdNombreCampo = ctdNombreCampo & letraCampo
                                End If
                            Next

                            ' Both sides are upper-cased, so the table match ignores case. A
                            ' Nothing ctdNombreTabla throws here and lands in the Catch below,
                            ' which shows the message.
                            If (ctdNombreCampo.ToUpper = ctdNombreTabla.ToUpper()) Then

                                ' The first Tag character picks the empty value. "D" gives "0.00",
                                ' "I" gives "0", and anything else gives a blank. Upper-casing
                                ' lets "d" and "i" count too. In the example above the Tag starts
                                ' with "I", so the box is set to "0".
                                If (Microsoft.VisualBasic.Left(ctdControlSelected.Tag, 1).ToUpper = "D") Then
                                    ' "0.00" is a fixed literal with a period, not a number
                                    ' formatted for the current culture, so the box shows the same
                                    ' text on every regional setting.
                                    ctdControlSelected.Text = "0.00"
                                Else
                                    ' The "I" test runs only after the "D" test has failed. A Tag
                                    ' starting with any other letter, a digit or a space falls
                                    ' through to the blank text below.
                                    If (Microsoft.VisualBasic.Left(ctdControlSelected.Tag, 1).ToUpper = "I") Then
                                        ctdControlSelected.Text = "0"
                                    Else
                                        ctdControlSelected.Text = ""
                                    End If
                                End If


                                ' Refresh repaints the control at once instead of waiting for the
                                ' message loop.
                                ctdControlSelected.Refresh()
                                ' Only a matched control returns True, and Exit Function stops the
                                ' work at this one control.
                                ClearControlsTableCtrlDetail = True
                                ctdNombreCampo = ""

                                Exit Function
                            End If

                            ' Control reaches this point when the Tag passes both tests but names
                            ' another table. The control keeps its text, and the function runs to
                            ' its end returning Nothing, the same result as a Tag that failed the
                            ' tests.
                            ctdNombreCampo = ""

                        End If


                    Catch
                        ' Any error in this branch shows a message naming the control. The
                        ' function then runs on to its end and returns Nothing, not True.
                        MsgBox("Error Iniciando TextBox, " & ctdControlSelected.Name)
                    End Try

                ' Combo boxes take the name from the raw Tag, with no Trim. A Tag that ends in
                ' spaces keeps them in the name, so it fails to equal a table name that has none.
                Case "COMBOBOX"
                    Try

                        ' With Option Compare Binary, the default, this test is case-sensitive, so
                        ' a lowercase "s" at position 7 fails it. The later table comparison is
                        ' different, because it upper-cases both sides.
                        If (Len(ctdControlSelected.Tag) > 10 And Mid(ctdControlSelected.Tag, 7, 1) = "S") Then

                            ' Right keeps the last Len - 10 characters, which is the same span as
                            ' position 11 to the end. For "DxxxxxSxxxPAGOS", Len is 15, Len - 10
                            ' is 5 and the result is "PAGOS". Because the length test requires
                            ' more than 10 characters, the count passed to Right is always at
                            ' least 1.
                            ctdCampoTabla = Microsoft.VisualBasic.Right(ctdControlSelected.Tag, Len(ctdControlSelected.Tag) - 10)
                            For Each letraCampo In ctdCampoTabla
                                If (letraCampo = "@") Then
                                    Microsoft.VisualBasic.Right(ctdCampoTabla, Microsoft.VisualBasic.Len(ctdCampoTabla) - (Microsoft.VisualBasic.Len(ctdNombreCampo) + 1))
                                    Exit For

                                Else
                                    ' Characters are appended in Tag order. For a remainder of
                                    ' "PAGOS@X", the loop appends five characters and leaves on
                                    ' the sixth, giving "PAGOS".
                                    ctdNombreCampo = ctdNombreCampo & letraCampo
                                End If
                            Next

                            ' ToUpper with no argument follows the current culture, while the
                            ' class-name match above uses the invariant culture. Letters whose
                            ' upper case differs by culture are therefore compared with the user's
                            ' rules here.
                            If (ctdNombreCampo.ToUpper = ctdNombreTabla.ToUpper()) Then

                                ' SelectedIndex is set before Text, since clearing the selection
                                ' also empties the text.
                                CType(ctdControlSelected, ComboBox).SelectedIndex = -1
                                ' The kind letter is read from the untrimmed Tag. A Tag with a
                                ' leading space therefore gets the blank text, even when "D" or
                                ' "I" follows that space.
                                If (Microsoft.VisualBasic.Left(ctdControlSelected.Tag, 1).ToUpper = "D") Then
                                    ctdControlSelected.Text = "0.00"
                                Else
                                    If (Microsoft.VisualBasic.Left(ctdControlSelected.Tag, 1).ToUpper = "I") Then
                                        ctdControlSelected.Text = "0"
                                    Else
                                        ctdControlSelected.Text = ""
                                    End If
                                End If

                                ' Refresh comes after both the selection and the text are set, so
                                ' the forced repaint shows the final state of the combo.
                                ctdControlSelected.Refresh()
                                ClearControlsTableCtrlDetail = True
                                ctdNombreCampo = ""
                                Exit Function
                            End If
                        End If
                        ' Here the reset follows the Tag If, so it also runs when the Tag failed
                        ' its tests. In the text-box branch it runs only after a failed table
                        ' match. In either case ctdNombreCampo is not read again afterward.
                        ctdNombreCampo = ""


                    Catch
                        ' An exception from the ComboBox cast, the Tag handling or the ToUpper
                        ' calls lands here. The message names the control, and the function then
                        ' returns Nothing.
                        MsgBox("Error  Iniciando Combo, " & ctdControlSelected.Name)
                    End Try


                ' No statements follow this Case. A control whose class is named AxMaskedBox is
                ' neither read nor changed, and the call returns Nothing.
                Case "AXMASKEDBOX"


                ' A DataGrid is matched and skipped the same way. Its Tag is not examined and its
                ' data is left untouched.
                Case "DATAGRID"


                ' A matched picker is reset, repainted and unticked, in that order. The call
                ' returns True only when all three steps complete.
                Case "DATETIMEPICKER"
                    Try

                        ' Same Tag rule as the text boxes, but a date takes no kind letter, so
                        ' position 1 is not read here.
                        If (Len(ctdControlSelected.Tag) > 10 And Mid(ctdControlSelected.Tag, 7, 1) = "S") Then
                            ' The Tag is used untrimmed here, as in the combo branch. For Tag
                            ' "xxxxxxSxxxVENTAS@FECHA" of 22 characters, Right keeps 12, giving
                            ' "VENTAS@FECHA". The loop stops at "@" and leaves the name "VENTAS".
                            ctdCampoTabla = Microsoft.VisualBasic.Right(ctdControlSelected.Tag, Len(ctdControlSelected.Tag) - 10)
                            For Each letraCampo In ctdCampoTabla
                                If (letraCampo = "@") Then
                                    Microsoft.VisualBasic.Right(ctdCampoTabla, Microsoft.VisualBasic.Len(ctdCampoTabla) - (Microsoft.VisualBasic.Len(ctdNombreCampo) + 1))
                                    Exit For

                                Else

                                    ctdNombreCampo = ctdNombreCampo & letraCampo
                                End If
                            Next

                            ' This comparison lies outside the inner Try. A Nothing ctdNombreTabla
                            ' therefore throws into the outer Catch and shows the "Fecha" message
                            ' instead of failing silently.
                            If (ctdNombreCampo.ToUpper = ctdNombreTabla.ToUpper()) Then
                                ' This inner Catch shows no message and sets no True. On a failure
                                ' here the function returns Nothing.
                                Try
                                    ' Assigning a Control to a DateTimePicker variable is an
                                    ' implicit narrowing cast, which compiles only with Option
                                    ' Strict Off. A class that is named DateTimePicker but has
                                    ' another type would throw here.
                                    Dim fechaDate As DateTimePicker = ctdControlSelected
                                    fechaDate.ResetText()
                                    fechaDate.Refresh()
                                    ' When ShowCheckBox is on, this unticks the picker's box, so
                                    ' the date reads as not chosen.
                                    fechaDate.Checked = False

                                    ' A throw from ResetText, Refresh or the Checked change skips
                                    ' this line, so a picker that was only partly reset still
                                    ' yields Nothing.
                                    ClearControlsTableCtrlDetail = True
                                    ctdNombreCampo = ""
                                    Exit Function
                                Catch ee As Exception
                                End Try


                            End If
                        End If
                        ctdNombreCampo = ""
                    Catch
                        ' Errors from the Tag handling or the table comparison reach this message.
                        ' Errors from the picker calls themselves stop at the inner Catch and show
                        ' nothing.
                        MsgBox("Error  Iniciando Fecha, " & ctdControlSelected.Name)
                    End Try

                ' A matched check box is only unticked. No Text is written, so its caption stays
                ' as it was and the kind letter plays no part.
                Case "CHECKBOX"
                    Try

                        ' Check boxes use only the table match. The kind letter at position 1
                        ' plays no part.
                        If (Len(ctdControlSelected.Tag) > 10 And Mid(ctdControlSelected.Tag, 7, 1) = "S") Then

                            ' For Tag "xxxxxxSxxxACTIVO", Len is 16 and Right keeps 6 characters,
                            ' giving "ACTIVO". There is no Trim here, so the same Tag with one
                            ' trailing space yields "ACTIVO " and does not match "ACTIVO".
                            ctdCampoTabla = Microsoft.VisualBasic.Right(ctdControlSelected.Tag, Len(ctdControlSelected.Tag) - 10)
                            For Each letraCampo In ctdCampoTabla
                                If (letraCampo = "@") Then
                                    Microsoft.VisualBasic.Right(ctdCampoTabla, Microsoft.VisualBasic.Len(ctdCampoTabla) - (Microsoft.VisualBasic.Len(ctdNombreCampo) + 1))
                                    Exit For

                                Else

                                    ctdNombreCampo = ctdNombreCampo & letraCampo
                                End If
                            Next

                            ' Because the match is by class name, any control whose class is named
                            ' CheckBox arrives here. If it is not of the CheckBox type the cast
                            ' below expects, the cast throws and the check box message is shown.
                            If (ctdNombreCampo.ToUpper = ctdNombreTabla.ToUpper()) Then

                                ' Setting Checked to False also sets CheckState to Unchecked, so a
                                ' three-state box loses its Indeterminate state as well.
                                CType(ctdControlSelected, CheckBox).Checked = False

                                ctdControlSelected.Refresh()
                                ClearControlsTableCtrlDetail = True
                                ctdNombreCampo = ""

                                Exit Function
                            End If

                        End If
                        ctdNombreCampo = ""
                    Catch
                        MsgBox("Error  Iniciando CheckBox, " & ctdControlSelected.Name)
                    End Try


                ' Radio buttons follow the check box path. They use the same untrimmed extraction
                ' and get no Text change, and only the Checked state of this one button is
                ' touched.
                Case "RADIOBUTTON"

                    Try

                        If (Len(ctdControlSelected.Tag) > 10 And Mid(ctdControlSelected.Tag, 7, 1) = "S") Then
                            ' The extra parentheses change nothing. With a Tag of exactly 11
                            ' characters, Len - 10 is 1 and the name is the single last character,
                            ' so "xxxxxxSxxxA" gives "A".
                            ctdCampoTabla = Microsoft.VisualBasic.Right(ctdControlSelected.Tag, (Len(ctdControlSelected.Tag) - 10))
                            For Each letraCampo In ctdCampoTabla
                                If (letraCampo = "@") Then
                                    Microsoft.VisualBasic.Right(ctdCampoTabla, Microsoft.VisualBasic.Len(ctdCampoTabla) - (Microsoft.VisualBasic.Len(ctdNombreCampo) + 1))
                                    Exit For

                                Else

                                    ctdNombreCampo = ctdNombreCampo & letraCampo
                                End If
                            Next

                            If (ctdNombreCampo.ToUpper = ctdNombreTabla.ToUpper()) Then

                                ' Unchecking in code does not check another button, so the group
                                ' can be left with none selected.
                                CType(ctdControlSelected, RadioButton).Checked = False

                                ctdControlSelected.Refresh()
                                ClearControlsTableCtrlDetail = True
                                ctdNombreCampo = ""

                                Exit Function
                            End If


                        End If
                        ctdNombreCampo = ""
                    Catch
                        MsgBox("Error  Iniciando RadioBotton, " & ctdControlSelected.Name)
                    End Try
                ' This branch touches only Control members: Tag, Text, Refresh and Name. It needs
                ' no cast, so it works the same for any control whose class is named TextBoxExt.
                Case "TEXTBOXEXT"
                    Try
                        Dim nombretag As String = ctdControlSelected.Tag
                        If (Len(ctdControlSelected.Tag) > 10 And Mid(ctdControlSelected.Tag, 7, 1) = "S") Then


                            ' TEXTBOXEXT follows the same "D", "I" or blank rule as TEXTBOX.
                            ctdCampoTabla = Microsoft.VisualBasic.Mid(Trim(ctdControlSelected.Tag), 11)
                            For Each letraCampo In ctdCampoTabla
                                If (letraCampo = "@") Then
                                    Microsoft.VisualBasic.Right(ctdCampoTabla, Microsoft.VisualBasic.Len(ctdCampoTabla) - (Microsoft.VisualBasic.Len(ctdNombreCampo) + 1))
                                    Exit For

                                Else

                                    ctdNombreCampo = ctdNombreCampo & letraCampo
                                End If
                            Next

                            If (ctdNombreCampo.ToUpper = ctdNombreTabla.ToUpper()) Then


                                If (Microsoft.VisualBasic.Left(ctdControlSelected.Tag, 1).ToUpper = "D") Then
                                    ctdControlSelected.Text = "0.00"
                                Else
                                    If (Microsoft.VisualBasic.Left(ctdControlSelected.Tag, 1).ToUpper = "I") Then
                                        ctdControlSelected.Text = "0"
                                    Else
                                        ctdControlSelected.Text = ""
                                    End If
                                End If
                                ctdControlSelected.Refresh()
                                ClearControlsTableCtrlDetail = True
                                ctdNombreCampo = ""

                                Exit Function
                            End If

                            ctdNombreCampo = ""
                        End If
                    Catch
                        ' The message text is the same as in the TEXTBOX branch. Only the control
                        ' name in it shows which control failed.
                        MsgBox("Error Iniciando TextBox, " & ctdControlSelected.Name)
                    End Try

                ' Like the text boxes, this branch writes Text through Control with no cast. Any
                ' control whose class has this name is handled the same way.
                Case "CURRENCYTEXTBOX"
                    Try
                        Dim cad As String = ctdControlSelected.Tag
                        If (Len(ctdControlSelected.Tag) > 10 And Mid(ctdControlSelected.Tag, 7, 1) = "S") Then


                            ' Trim removes trailing spaces before the name is copied.
                            ' "xxxxxxSxxxPRECIO  " therefore yields "PRECIO" and matches, where
                            ' the untrimmed combo path would keep the spaces.
                            ctdCampoTabla = Microsoft.VisualBasic.Mid(Trim(ctdControlSelected.Tag), 11)
                            For Each letraCampo In ctdCampoTabla
                                If (letraCampo = "@") Then
                                    Microsoft.VisualBasic.Right(ctdCampoTabla, Microsoft.VisualBasic.Len(ctdCampoTabla) - (Microsoft.VisualBasic.Len(ctdNombreCampo) + 1))
                                    Exit For

                                Else

                                    ctdNombreCampo = ctdNombreCampo & letraCampo
                                End If
                            Next

                            If (ctdNombreCampo.ToUpper = ctdNombreTabla.ToUpper()) Then


                                ' Currency boxes are always blanked, whatever the first Tag
                                ' character is. "0.00" is never written here.
                                ctdControlSelected.Text = ""

                                ctdControlSelected.Refresh()
                                ClearControlsTableCtrlDetail = True
                                ctdNombreCampo = ""

                                Exit Function
                            End If

                            ctdNombreCampo = ""
                        End If
                    Catch
                        MsgBox("Error Iniciando TextBox, " & ctdControlSelected.Name)
                    End Try

                ' The percent, masked edit and currency edit boxes below follow the currency text
                ' box path step for step. They use the same Tag tests and the trimmed extraction,
                ' then blank the Text, call Refresh and return True.
                Case "PERCENTTEXTBOX"
                    Try
                        Dim cad As String = ctdControlSelected.Tag
                        If (Len(ctdControlSelected.Tag) > 10 And Mid(ctdControlSelected.Tag, 7, 1) = "S") Then


                            ctdCampoTabla = Microsoft.VisualBasic.Mid(Trim(ctdControlSelected.Tag), 11)
                            For Each letraCampo In ctdCampoTabla
                                If (letraCampo = "@") Then
                                    Microsoft.VisualBasic.Right(ctdCampoTabla, Microsoft.VisualBasic.Len(ctdCampoTabla) - (Microsoft.VisualBasic.Len(ctdNombreCampo) + 1))
                                    Exit For

                                Else

                                    ctdNombreCampo = ctdNombreCampo & letraCampo
                                End If
                            Next

                            If (ctdNombreCampo.ToUpper = ctdNombreTabla.ToUpper()) Then


                                ' Percent boxes are blanked too, and the kind letter at position 1
                                ' is not read.
                                ctdControlSelected.Text = ""

                                ctdControlSelected.Refresh()
                                ClearControlsTableCtrlDetail = True
                                ctdNombreCampo = ""

                                Exit Function
                            End If

                            ctdNombreCampo = ""
                        End If
                    Catch
                        MsgBox("Error Iniciando TextBox, " & ctdControlSelected.Name)
                    End Try

                Case "MASKEDEDITBOX"


                    Try
                        Dim cad As String = ctdControlSelected.Tag
                        If (Len(ctdControlSelected.Tag) > 10 And Mid(ctdControlSelected.Tag, 7, 1) = "S") Then


                            ' For Tag "xxxxxxSxxxTELEFONO@MASK" of 23 characters, Mid from
                            ' position 11 keeps "TELEFONO@MASK". The loop stops at "@", leaving
                            ' "TELEFONO".
                            ctdCampoTabla = Microsoft.VisualBasic.Mid(Trim(ctdControlSelected.Tag), 11)
                            For Each letraCampo In ctdCampoTabla
                                If (letraCampo = "@") Then
                                    Microsoft.VisualBasic.Right(ctdCampoTabla, Microsoft.VisualBasic.Len(ctdCampoTabla) - (Microsoft.VisualBasic.Len(ctdNombreCampo) + 1))
                                    Exit For

                                Else

                                    ctdNombreCampo = ctdNombreCampo & letraCampo
                                End If
                            Next

                            If (ctdNombreCampo.ToUpper = ctdNombreTabla.ToUpper()) Then


                                ' Masked edit boxes get blank text only, with no "0" or "0.00"
                                ' from the kind letter.
                                ctdControlSelected.Text = ""

                                ctdControlSelected.Refresh()
                                ClearControlsTableCtrlDetail = True
                                ctdNombreCampo = ""

                                Exit Function
                            End If

                            ctdNombreCampo = ""
                        End If
                    Catch
                        MsgBox("Error Iniciando TextBox, " & ctdControlSelected.Name)
                    End Try

                Case "CURRENCYEDIT"


                    Try
                        Dim cad As String = ctdControlSelected.Tag
                        If (Len(ctdControlSelected.Tag) > 10 And Mid(ctdControlSelected.Tag, 7, 1) = "S") Then


                            ctdCampoTabla = Microsoft.VisualBasic.Mid(Trim(ctdControlSelected.Tag), 11)
                            For Each letraCampo In ctdCampoTabla
                                If (letraCampo = "@") Then
                                    Microsoft.VisualBasic.Right(ctdCampoTabla, Microsoft.VisualBasic.Len(ctdCampoTabla) - (Microsoft.VisualBasic.Len(ctdNombreCampo) + 1))
                                    Exit For

                                Else

                                    ctdNombreCampo = ctdNombreCampo & letraCampo
                                End If
                            Next

                            If (ctdNombreCampo.ToUpper = ctdNombreTabla.ToUpper()) Then


                                ' Blank text again, regardless of the kind letter.
                                ctdControlSelected.Text = ""
                                ' Here ctdNombreCampo is cleared before Refresh, not after as in
                                ' the other branches. This does not affect the result, because the
                                ' name is not read again.
                                ctdNombreCampo = ""

                                ctdControlSelected.Refresh()
                                ClearControlsTableCtrlDetail = True

                                Exit Function
                            End If

                            ctdNombreCampo = ""
                        End If
                    Catch
                        MsgBox("Error Iniciando TextBox, " & ctdControlSelected.Name)
                    End Try

                ' This branch and the similar ones below extract the name as the combo branch
                ' does, from the untrimmed Tag with Right. Trailing spaces in the Tag stay in the
                ' name.
                Case "COMBOBOXBASE"
                    Try

                        If (Len(ctdControlSelected.Tag) > 10 And Mid(ctdControlSelected.Tag, 7, 1) = "S") Then

                            ctdCampoTabla = Microsoft.VisualBasic.Right(ctdControlSelected.Tag, Len(ctdControlSelected.Tag) - 10)
                            For Each letraCampo In ctdCampoTabla
                                If (letraCampo = "@") Then
                                    Microsoft.VisualBasic.Right(ctdCampoTabla, Microsoft.VisualBasic.Len(ctdCampoTabla) - (Microsoft.VisualBasic.Len(ctdNombreCampo) + 1))
                                    Exit For

                                Else

                                    ctdNombreCampo = ctdNombreCampo & letraCampo
                                End If
                            Next

                            If (ctdNombreCampo.ToUpper = ctdNombreTabla.ToUpper()) Then

                            End If
                        End If
                        ctdNombreCampo = ""


                    Catch
                        ' This message appears, for example, when the Tag passes both tests but
                        ' ctdNombreTabla is Nothing. The comparison above then calls ToUpper on
                        ' Nothing and throws.
                        MsgBox("Error  Iniciando Combo, " & ctdControlSelected.Name)
                    End Try
                Case "COMBODROPDOWN"
                    Try

                        If (Len(ctdControlSelected.Tag) > 10 And Mid(ctdControlSelected.Tag, 7, 1) = "S") Then

                            ctdCampoTabla = Microsoft.VisualBasic.Right(ctdControlSelected.Tag, Len(ctdControlSelected.Tag) - 10)
                            For Each letraCampo In ctdCampoTabla
                                If (letraCampo = "@") Then
                                    Microsoft.VisualBasic.Right(ctdCampoTabla, Microsoft.VisualBasic.Len(ctdCampoTabla) - (Microsoft.VisualBasic.Len(ctdNombreCampo) + 1))
                                    Exit For

                                Else

                                    ctdNombreCampo = ctdNombreCampo & letraCampo
                                End If
                            Next

                            If (ctdNombreCampo.ToUpper = ctdNombreTabla.ToUpper()) Then


                            End If
                        End If
                        ctdNombreCampo = ""


                    Catch
                        MsgBox("Error  Iniciando Combo, " & ctdControlSelected.Name)
                    End Try


                Case "COMBOBOXADV"


                    Try

                        If (Len(ctdControlSelected.Tag) > 10 And Mid(ctdControlSelected.Tag, 7, 1) = "S") Then

                            ctdCampoTabla = Microsoft.VisualBasic.Right(ctdControlSelected.Tag, Len(ctdControlSelected.Tag) - 10)
                            For Each letraCampo In ctdCampoTabla
                                If (letraCampo = "@") Then
                                    Microsoft.VisualBasic.Right(ctdCampoTabla, Microsoft.VisualBasic.Len(ctdCampoTabla) - (Microsoft.VisualBasic.Len(ctdNombreCampo) + 1))
                                    Exit For

                                Else

                                    ctdNombreCampo = ctdNombreCampo & letraCampo
                                End If
                            Next

                            If (ctdNombreCampo.ToUpper = ctdNombreTabla.ToUpper()) Then


                            End If
                        End If
                        ctdNombreCampo = ""


                    Catch
                        MsgBox("Error  Iniciando Combo, " & ctdControlSelected.Name)
                    End Try


                Case "COMBOBOXAUTOCOMPLETE"
                    Try

                        If (Len(ctdControlSelected.Tag) > 10 And Mid(ctdControlSelected.Tag, 7, 1) = "S") Then

                            ctdCampoTabla = Microsoft.VisualBasic.Right(ctdControlSelected.Tag, Len(ctdControlSelected.Tag) - 10)
                            For Each letraCampo In ctdCampoTabla
                                If (letraCampo = "@") Then
                                    Microsoft.VisualBasic.Right(ctdCampoTabla, Microsoft.VisualBasic.Len(ctdCampoTabla) - (Microsoft.VisualBasic.Len(ctdNombreCampo) + 1))
                                    Exit For

                                Else

                                    ctdNombreCampo = ctdNombreCampo & letraCampo
                                End If
                            Next

                            If (ctdNombreCampo.ToUpper = ctdNombreTabla.ToUpper()) Then


                            End If
                        End If
                        ctdNombreCampo = ""


                    Catch
                        MsgBox("Error  Iniciando Combo, " & ctdControlSelected.Name)
                    End Try


                Case "MULTICOLUMNCOMBOBOX"
                    Try

                        If (Len(ctdControlSelected.Tag) > 10 And Mid(ctdControlSelected.Tag, 7, 1) = "S") Then

                            ctdCampoTabla = Microsoft.VisualBasic.Right(ctdControlSelected.Tag, Len(ctdControlSelected.Tag) - 10)
                            For Each letraCampo In ctdCampoTabla
                                If (letraCampo = "@") Then
                                    Microsoft.VisualBasic.Right(ctdCampoTabla, Microsoft.VisualBasic.Len(ctdCampoTabla) - (Microsoft.VisualBasic.Len(ctdNombreCampo) + 1))
                                    Exit For

                                Else

                                    ctdNombreCampo = ctdNombreCampo & letraCampo
                                End If
                            Next

                            If (ctdNombreCampo.ToUpper = ctdNombreTabla.ToUpper()) Then


                            End If
                        End If
                        ctdNombreCampo = ""


                    Catch
                        MsgBox("Error  Iniciando Combo, " & ctdControlSelected.Name)
                    End Try

                ' Unlike the DATETIMEPICKER branch, this one has no inner Try and casts nothing.
                ' Any error here shows the message that contains the word "Combo".
                Case "DATETIMEPICKERADV"


                    Try

                        If (Len(ctdControlSelected.Tag) > 10 And Mid(ctdControlSelected.Tag, 7, 1) = "S") Then

                            ctdCampoTabla = Microsoft.VisualBasic.Right(ctdControlSelected.Tag, Len(ctdControlSelected.Tag) - 10)
                            For Each letraCampo In ctdCampoTabla
                                If (letraCampo = "@") Then
                                    Microsoft.VisualBasic.Right(ctdCampoTabla, Microsoft.VisualBasic.Len(ctdCampoTabla) - (Microsoft.VisualBasic.Len(ctdNombreCampo) + 1))
                                    Exit For

                                Else

                                    ctdNombreCampo = ctdNombreCampo & letraCampo
                                End If
                            Next

                            If (ctdNombreCampo.ToUpper = ctdNombreTabla.ToUpper()) Then


                            End If
                        End If
                        ctdNombreCampo = ""


                    Catch
                        MsgBox("Error  Iniciando Combo, " & ctdControlSelected.Name)
                    End Try

                Case "CHECKBOXADV"
                    Try

                        If (Len(ctdControlSelected.Tag) > 10 And Mid(ctdControlSelected.Tag, 7, 1) = "S") Then

                            ctdCampoTabla = Microsoft.VisualBasic.Right(ctdControlSelected.Tag, Len(ctdControlSelected.Tag) - 10)
                            For Each letraCampo In ctdCampoTabla
                                If (letraCampo = "@") Then
                                    Microsoft.VisualBasic.Right(ctdCampoTabla, Microsoft.VisualBasic.Len(ctdCampoTabla) - (Microsoft.VisualBasic.Len(ctdNombreCampo) + 1))
                                    Exit For

                                Else

                                    ctdNombreCampo = ctdNombreCampo & letraCampo
                                End If
                            Next

                            If (ctdNombreCampo.ToUpper = ctdNombreTabla.ToUpper()) Then


                            End If
                        End If
                        ctdNombreCampo = ""


                    Catch
                        MsgBox("Error  Iniciando CheckBox, " & ctdControlSelected.Name)
                    End Try

                Case "RADIOBUTTONADV"


                    Try

                        If (Len(ctdControlSelected.Tag) > 10 And Mid(ctdControlSelected.Tag, 7, 1) = "S") Then

                            ctdCampoTabla = Microsoft.VisualBasic.Right(ctdControlSelected.Tag, Len(ctdControlSelected.Tag) - 10)
                            For Each letraCampo In ctdCampoTabla
                                If (letraCampo = "@") Then
                                    Microsoft.VisualBasic.Right(ctdCampoTabla, Microsoft.VisualBasic.Len(ctdCampoTabla) - (Microsoft.VisualBasic.Len(ctdNombreCampo) + 1))
                                    Exit For

                                Else

                                    ctdNombreCampo = ctdNombreCampo & letraCampo
                                End If
                            Next

                            If (ctdNombreCampo.ToUpper = ctdNombreTabla.ToUpper()) Then


                            End If
                        End If
                        ctdNombreCampo = ""


                    Catch
                        MsgBox("Error  Iniciando RadioBotton, " & ctdControlSelected.Name)
                    End Try

                Case "MONTHCALENDARADV"


                    Try

                        If (Len(ctdControlSelected.Tag) > 10 And Mid(ctdControlSelected.Tag, 7, 1) = "S") Then

                            ctdCampoTabla = Microsoft.VisualBasic.Right(ctdControlSelected.Tag, Len(ctdControlSelected.Tag) - 10)
                            For Each letraCampo In ctdCampoTabla
                                If (letraCampo = "@") Then
                                    Microsoft.VisualBasic.Right(ctdCampoTabla, Microsoft.VisualBasic.Len(ctdCampoTabla) - (Microsoft.VisualBasic.Len(ctdNombreCampo) + 1))
                                    Exit For

                                Else

                                    ctdNombreCampo = ctdNombreCampo & letraCampo
                                End If
                            Next

                            If (ctdNombreCampo.ToUpper = ctdNombreTabla.ToUpper()) Then


                            End If
                        End If
                        ctdNombreCampo = ""


                    Catch
                        MsgBox("Error  Iniciando Combo, " & ctdControlSelected.Name)
                    End Try


                Case "FONTCOMBOBOX"
                    Try

                        If (Len(ctdControlSelected.Tag) > 10 And Mid(ctdControlSelected.Tag, 7, 1) = "S") Then

                            ctdCampoTabla = Microsoft.VisualBasic.Right(ctdControlSelected.Tag, Len(ctdControlSelected.Tag) - 10)
                            For Each letraCampo In ctdCampoTabla
                                If (letraCampo = "@") Then
                                    Microsoft.VisualBasic.Right(ctdCampoTabla, Microsoft.VisualBasic.Len(ctdCampoTabla) - (Microsoft.VisualBasic.Len(ctdNombreCampo) + 1))
                                    Exit For

                                Else

                                    ctdNombreCampo = ctdNombreCampo & letraCampo
                                End If
                            Next

                            If (ctdNombreCampo.ToUpper = ctdNombreTabla.ToUpper()) Then


                            End If
                        End If
                        ctdNombreCampo = ""


                    Catch
                        MsgBox("Error  Iniciando Combo, " & ctdControlSelected.Name)
                    End Try


                Case "FONTLISTBOX"
                    Try

                        If (Len(ctdControlSelected.Tag) > 10 And Mid(ctdControlSelected.Tag, 7, 1) = "S") Then

                            ctdCampoTabla = Microsoft.VisualBasic.Right(ctdControlSelected.Tag, Len(ctdControlSelected.Tag) - 10)
                            For Each letraCampo In ctdCampoTabla
                                If (letraCampo = "@") Then
                                    Microsoft.VisualBasic.Right(ctdCampoTabla, Microsoft.VisualBasic.Len(ctdCampoTabla) - (Microsoft.VisualBasic.Len(ctdNombreCampo) + 1))
                                    Exit For

                                Else

                                    ctdNombreCampo = ctdNombreCampo & letraCampo
                                End If
                            Next

                            If (ctdNombreCampo.ToUpper = ctdNombreTabla.ToUpper()) Then


                            End If
                        End If
                        ctdNombreCampo = ""


                    Catch
                        MsgBox("Error  Iniciando Combo, " & ctdControlSelected.Name)
                    End Try


                Case "TRACKBAREX"
                    Try

                        If (Len(ctdControlSelected.Tag) > 10 And Mid(ctdControlSelected.Tag, 7, 1) = "S") Then

                            ctdCampoTabla = Microsoft.VisualBasic.Right(ctdControlSelected.Tag, Len(ctdControlSelected.Tag) - 10)
                            For Each letraCampo In ctdCampoTabla
                                If (letraCampo = "@") Then
                                    Microsoft.VisualBasic.Right(ctdCampoTabla, Microsoft.VisualBasic.Len(ctdCampoTabla) - (Microsoft.VisualBasic.Len(ctdNombreCampo) + 1))
                                    Exit For

                                Else

                                    ctdNombreCampo = ctdNombreCampo & letraCampo
                                End If
                            Next

                            If (ctdNombreCampo.ToUpper = ctdNombreTabla.ToUpper()) Then


                            End If
                        End If
                        ctdNombreCampo = ""


                    Catch
                        MsgBox("Error  Iniciando Combo, " & ctdControlSelected.Name)
                    End Try


                Case "DOMAINUPDOWNEXT"
                    Try

                        If (Len(ctdControlSelected.Tag) > 10 And Mid(ctdControlSelected.Tag, 7, 1) = "S") Then

                            ctdCampoTabla = Microsoft.VisualBasic.Right(ctdControlSelected.Tag, Len(ctdControlSelected.Tag) - 10)
                            For Each letraCampo In ctdCampoTabla
                                If (letraCampo = "@") Then
                                    Microsoft.VisualBasic.Right(ctdCampoTabla, Microsoft.VisualBasic.Len(ctdCampoTabla) - (Microsoft.VisualBasic.Len(ctdNombreCampo) + 1))
                                    Exit For

                                Else

                                    ctdNombreCampo = ctdNombreCampo & letraCampo
                                End If
                            Next

                            If (ctdNombreCampo.ToUpper = ctdNombreTabla.ToUpper()) Then


                            End If
                        End If
                        ctdNombreCampo = ""


                    Catch
                        MsgBox("Error  Iniciando Combo, " & ctdControlSelected.Name)
                    End Try


                Case "COLORUICONTROL"
                    Try

                        If (Len(ctdControlSelected.Tag) > 10 And Mid(ctdControlSelected.Tag, 7, 1) = "S") Then

                            ctdCampoTabla = Microsoft.VisualBasic.Right(ctdControlSelected.Tag, Len(ctdControlSelected.Tag) - 10)
                            For Each letraCampo In ctdCampoTabla
                                If (letraCampo = "@") Then
                                    Microsoft.VisualBasic.Right(ctdCampoTabla, Microsoft.VisualBasic.Len(ctdCampoTabla) - (Microsoft.VisualBasic.Len(ctdNombreCampo) + 1))
                                    Exit For

                                Else

                                    ctdNombreCampo = ctdNombreCampo & letraCampo
                                End If
                            Next

                            If (ctdNombreCampo.ToUpper = ctdNombreTabla.ToUpper()) Then


                            End If
                        End If
                        ctdNombreCampo = ""


                    Catch
                        MsgBox("Error  Iniciando Combo, " & ctdControlSelected.Name)
                    End Try

                ' Although the class is named as a text box, this branch uses the untrimmed Right
                ' extraction of the combo branch, not the trimmed Mid of the TEXTBOX branch.
                ' Trailing spaces in its Tag stay in the name and prevent a match.
                Case "GRIDAWARETEXTBOX"


                    Try

                        If (Len(ctdControlSelected.Tag) > 10 And Mid(ctdControlSelected.Tag, 7, 1) = "S") Then

                            ctdCampoTabla = Microsoft.VisualBasic.Right(ctdControlSelected.Tag, Len(ctdControlSelected.Tag) - 10)
                            For Each letraCampo In ctdCampoTabla
                                If (letraCampo = "@") Then
                                    Microsoft.VisualBasic.Right(ctdCampoTabla, Microsoft.VisualBasic.Len(ctdCampoTabla) - (Microsoft.VisualBasic.Len(ctdNombreCampo) + 1))
                                    Exit For

                                Else

                                    ctdNombreCampo = ctdNombreCampo & letraCampo
                                End If
                            Next

                            If (ctdNombreCampo.ToUpper = ctdNombreTabla.ToUpper()) Then


                            End If
                        End If
                        ctdNombreCampo = ""


                    Catch
                        MsgBox("Error  Iniciando Combo, " & ctdControlSelected.Name)
                    End Try

                ' Buttons, and any class not listed here such as Label, reach an arm with no
                ' statements. Their Tag is never read, even if it follows the table layout.
                Case "BUTTON"
                    ' ignore command buttons
                Case Else
            End Select


        Catch
        Finally

        End Try

    End Function


End Module
