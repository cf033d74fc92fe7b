Partial Module ModuloControl

    ''' <summary>
    ''' Checks one control against one table and field and, on a match, writes the value into it.
    ''' The tag must be longer than 10 characters and have "S" as its 5th character. Everything
    ''' after the first 10 characters is read as "table@field", split at the first "@". Only a
    ''' written control sets the result to True and returns at once. Every other path leaves the
    ''' result at its default, including a caught error.
    ''' </summary>
    Function FillControlsCtrlDetails(ByVal fcdControlSelected As Control, ByVal fcdNombreTabla As String, _
                                     ByVal fcdNombreCampo As String, ByVal fcdValorCampo As Object)

        ' Despite its name, this holds the whole tag after its first 10 characters, that is, both
        ' names with the "@" between them. The loop below splits it. For the tag
        ' "DxxxSxxxxxOrders@Total" it holds "Orders@Total", and the split does not change it.
        Dim strTagNombreTabla As String = ""
        ' Receives the part after the first "@". When the remainder has no "@", it keeps its empty
        ' start value, and that empty string is what gets compared with the field argument.
        Dim strTagNombreCampo As String = ""
        ' Collects the table name one character at a time while the loop walks the remainder. Its
        ' final length also fixes where the field begins: one character past it, so the "@" itself
        ' is skipped.
        Dim strTagNombreOtraTabla As String = ""
        ' Filled from the control's runtime type before the Select Case reads it, so it needs no
        ' starting value.
        Dim strNombreControl As String
        ' Created on every call. Only the COMBOBOX case uses it, to look up the value's index in
        ' the list.
        Dim clsDataControles As New ClassDataControles

        ' These typed references are set by DirectCast only in the RADIOBUTTON, CHECKBOX and
        ' COMBOBOX cases, because Checked, CheckState, Items and SelectedIndex are not members of
        ' Control. Every other case works through the Control reference alone, using Text and
        ' Refresh.
        Dim rbSeleccion As RadioButton
        Dim chkSeleccion As CheckBox
        Dim cmbFill As ComboBox

        ' Used only by the COMBOBOX case. There it ends as either the position BuscarIndiceCombo
        ' reports or the position Items.Add returns, and it is then written to SelectedIndex.
        Dim intIndiceCombo As Integer = 0  '15-10-13

        ' This outer Try guards only code outside the per-type blocks. Each case has its own Try,
        ' so an error while filling one control is reported and swallowed inside that case and
        ' never reaches the catch at the end.
        Try

            ' Matching is on the runtime class name alone, upper-cased and without namespace. A
            ' subclass with any other name falls past every case and is left untouched. A class
            ' with a listed name from any library is handled by that case.
            strNombreControl = fcdControlSelected.GetType.Name.ToUpperInvariant

            ' Each Case label is written in capitals to match the upper-cased name exactly. There
            ' is no Case Else, so an unlisted type leaves both the control and the result
            ' untouched, and a call runs at most one case. DATAGRID and BUTTON have no body, which
            ' has the same effect as not listing them.
            Select Case strNombreControl

                ' The tag test, the split at "@" and the name comparison are repeated inside every
                ' case that follows. A change to the tag format has to be made in each copy. Each
                ' copy must also keep its case's choice between the trimmed Mid form and the
                ' untrimmed Right form, since the two give different names for tags with
                ' surrounding spaces.
                Case "TEXTBOX"
                    ' The inner Try turns every failure in this case into a message box, which
                    ' waits for the user before the function returns. Each failing call therefore
                    ' shows its own box, even when many controls are filled one after another.
                    Try

                        ' And evaluates both sides, so Mid runs even on short tags. Mid with a
                        ' start past the end returns an empty string, so a tag of 4 characters or
                        ' fewer simply fails this test.
                        If Len(fcdControlSelected.Tag) > 10 And Mid(fcdControlSelected.Tag, 5, 1) = "S" Then
                            ' Worked example: the tag "DxxxSxxxxxOrders@Total" has 22 characters,
                            ' so Mid from position 11 keeps 22 - 10 = 12 of them, giving
                            ' "Orders@Total". The tag is trimmed first, so spaces around it do
                            ' not reach the names.
                            strTagNombreTabla = Mid(Trim(fcdControlSelected.Tag), 11)

                            ' The characters before the first "@" form the table name. For
                            ' "Orders@Total" the loop stops at the "@" holding "Orders". With no
                            ' "@" the whole remainder becomes the table name and the field stays
                            ' empty, so such a tag matches only an empty field name.
                            For Each strAscii In strTagNombreTabla
                                ' Characters are tested in order, so only the first "@" ends the
                                ' table name. A remainder starting with "@", such as "@Total",
                                ' gives an empty table name. The field is then Right("@Total", 6 -
                                ' (0 + 1)), which is "Total".
                                If strAscii = "@" Then
                                    ' The field is what follows the first "@". For "Orders@Total"
                                    ' that is 12 - (6 + 1) = 5 characters, "Total". Any later "@"
                                    ' stays part of the field name.
                                    strTagNombreCampo = Right(strTagNombreTabla, Len(strTagNombreTabla) - (Len(strTagNombreOtraTabla) + 1))
                                    ' Leaving the loop here keeps the "@" and everything after it
                                    ' out of the table name. Without the exit, the rest of the
                                    ' remainder would be appended, and the table name would no
                                    ' longer equal the bare name before the "@".
                                    Exit For
                                End If
                                ' This name is built by appending, so it has to start empty. The
                                ' resets after each branch keep that true.
                                strTagNombreOtraTabla = strTagNombreOtraTabla & strAscii
                            Next

                            ' Both sides are upper-cased before comparing, so "orders" matches
                            ' "ORDERS". A Nothing table or field name argument throws here and
                            ' ends in the catch below.
                            If strTagNombreOtraTabla.ToUpper = fcdNombreTabla.ToUpper And _
                                        strTagNombreCampo.ToUpper = fcdNombreCampo.ToUpper Then
                                ' The value is converted to String late-bound. A DBNull value
                                ' cannot convert, so it ends in the catch below with a message,
                                ' leaving the control unchanged and the result at its default.
                                ' Nothing leaves the text empty.
                                fcdControlSelected.Text = fcdValorCampo
                                ' A tag starting with "D" or "d" is formatted after the raw value
                                ' is written, so FormatoValorTextBox works on the new text.
                                If Left(fcdControlSelected.Tag, 1).ToUpper = "D" Then
                                    ' FormatoValorTextBox receives the control rather than the
                                    ' value, so it works from the Text just written. If it throws,
                                    ' the raw value stays in the box and the catch shows the
                                    ' message. The result is not set in that case, because the
                                    ' True assignment comes after this call.
                                    FormatoValorTextBox(fcdControlSelected)
                                End If
                                ' Refresh repaints at once, so the new value shows even while the
                                ' caller keeps the UI thread busy filling other controls.
                                fcdControlSelected.Refresh()
                                ' Assigning to the function name sets the return value. With no As
                                ' clause the result is an Object. It holds True here and Nothing
                                ' on every path that never reaches such an assignment.
                                FillControlsCtrlDetails = True
                                strTagNombreCampo = ""
                                strTagNombreOtraTabla = ""
                                ' Returning here skips all later work. A control is written at
                                ' most once per call.
                                Exit Function
                            Else
                                ' After these resets, execution falls out of the Select Case and
                                ' then out of the function with the result still at its default.
                                ' Fresh locals are declared on the next call, so nothing from this
                                ' tag carries over.
                                strTagNombreCampo = ""
                                strTagNombreOtraTabla = ""
                            End If
                        End If
                    Catch ex As Exception
                        ' Any error in this branch is shown as a message and swallowed. The
                        ' function then returns its default, which the caller cannot tell apart
                        ' from a tag that did not match.
                        MsgBox(Err.Description)
                    End Try


                ' Same tag rules as the TEXTBOX case, including the "D" formatting flag and the
                ' trimmed offset.
                Case "LABEL"

                    ' LABEL uses the trimmed Mid form and the "D" check like TEXTBOX, so a label
                    ' and a text box tagged the same way end up with the same formatted text.
                    Try

                        ' The length test and the "S" test read the raw tag, while the names come
                        ' from the trimmed tag. With two leading spaces, the "S" must sit at raw
                        ' position 5, yet the names begin at raw position 13, because trimming
                        ' moves the start by two. The "S" test follows the file's Option Compare
                        ' setting. Under the default binary compare, a lower-case "s" fails.
                        If Len(fcdControlSelected.Tag) > 10 And Mid(fcdControlSelected.Tag, 5, 1) = "S" Then
                            ' When trimming leaves 10 or fewer characters, Mid from position 11
                            ' returns an empty string. For example, "DxxxSxxx" followed by four
                            ' spaces passes the length test with 12 characters but trims to 8.
                            ' Both names then stay empty, and only a call whose table and field
                            ' arguments are both empty matches.
                            strTagNombreTabla = Mid(Trim(fcdControlSelected.Tag), 11)

                            ' For Each over a String yields its characters one at a time. The
                            ' split is therefore a single pass, but it builds a new table-name
                            ' string for every character appended.
                            For Each strAscii In strTagNombreTabla
                                If strAscii = "@" Then
                                    ' For a tag ending in "@", such as the remainder "Orders@",
                                    ' the field takes Right of 7 - (6 + 1) = 0 characters. That is
                                    ' an empty string, so this tag matches only an empty field
                                    ' argument.
                                    strTagNombreCampo = Right(strTagNombreTabla, Len(strTagNombreTabla) - (Len(strTagNombreOtraTabla) + 1))
                                    Exit For
                                End If
                                strTagNombreOtraTabla = strTagNombreOtraTabla & strAscii
                            Next

                            ' Both sides go through the same culture-aware ToUpper, so letter case
                            ' never blocks a match. Any other difference, such as a space inside a
                            ' name, does block it.
                            If strTagNombreOtraTabla.ToUpper = fcdNombreTabla.ToUpper And _
                                        strTagNombreCampo.ToUpper = fcdNombreCampo.ToUpper Then

                                fcdControlSelected.Text = fcdValorCampo
                                ' Left reads the untrimmed tag, so a tag that starts with a space
                                ' never triggers formatting, even though its names are still read
                                ' from the trimmed text.
                                If Left(fcdControlSelected.Tag, 1).ToUpper = "D" Then
                                    FormatoValorTextBox(fcdControlSelected)
                                End If
                                fcdControlSelected.Refresh()
                                FillControlsCtrlDetails = True
                                strTagNombreCampo = ""
                                strTagNombreOtraTabla = ""
                                Exit Function
                            Else
                                strTagNombreCampo = ""
                                strTagNombreOtraTabla = ""
                            End If
                        End If

                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try

                ' Same tag rules as the TEXTBOX case, including the "D" formatting flag.
                Case "MASKEDTEXTBOX"
                    ' MASKEDTEXTBOX keeps the "D" check, so FormatoValorTextBox runs on whatever
                    ' Text the control holds right after the write.
                    Try

                        If Len(fcdControlSelected.Tag) > 10 And Mid(fcdControlSelected.Tag, 5, 1) = "S" Then
                            ' Mid with no length returns everything from position 11 on. Without
                            ' surrounding spaces, this equals the Right(tag, Len(tag) - 10) form
                            ' used in the untrimmed cases. With surrounding spaces, the two forms
                            ' give different names.
                            strTagNombreTabla = Mid(Trim(fcdControlSelected.Tag), 11)

                            For Each strAscii In strTagNombreTabla
                                If strAscii = "@" Then
                                    strTagNombreCampo = Right(strTagNombreTabla, Len(strTagNombreTabla) - (Len(strTagNombreOtraTabla) + 1))
                                    Exit For
                                End If
                                strTagNombreOtraTabla = strTagNombreOtraTabla & strAscii
                            Next

                            If strTagNombreOtraTabla.ToUpper = fcdNombreTabla.ToUpper And _
                                        strTagNombreCampo.ToUpper = fcdNombreCampo.ToUpper Then
                                fcdControlSelected.Text = fcdValorCampo
                                If Left(fcdControlSelected.Tag, 1).ToUpper = "D" Then
                                    FormatoValorTextBox(fcdControlSelected)
                                End If
                                fcdControlSelected.Refresh()
                                FillControlsCtrlDetails = True
                                strTagNombreCampo = ""
                                strTagNombreOtraTabla = ""
                                Exit Function
                            Else
                                strTagNombreCampo = ""
                                strTagNombreOtraTabla = ""
                            End If
                        End If

                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try

                ' A match here selects a list entry instead of writing Text. A value that
                ' BuscarIndiceCombo does not find is added to Items first, so the list can grow by
                ' one entry per call. A value that is empty or reads as "null" is never added and
                ' simply clears the selection.
                Case "COMBOBOX"

                    Try

                        ' The tag test reads the raw tag, and the untrimmed Right form below also
                        ' counts from the raw first character. The "S" position and the start of
                        ' the names therefore stay aligned even when the tag has leading spaces.
                        If Len(fcdControlSelected.Tag) > 10 And Mid(fcdControlSelected.Tag, 5, 1) = "S" Then
                            ' Unlike the text cases, the tag is not trimmed before the offset of
                            ' 10 is applied. Any leading spaces count toward the prefix.
                            strTagNombreTabla = Right(fcdControlSelected.Tag, Len(fcdControlSelected.Tag) - 10)

                            ' The remainder is not trimmed here, so trailing spaces stay in the
                            ' field name. A remainder "Orders@Total " of 13 characters keeps 13 -
                            ' (6 + 1) = 6 characters as its field, "Total " with a space, and that
                            ' does not match "Total".
                            For Each strAscii In strTagNombreTabla
                                If strAscii = "@" Then
                                    strTagNombreCampo = Right(strTagNombreTabla, Len(strTagNombreTabla) - (Len(strTagNombreOtraTabla) + 1))
                                    Exit For
                                End If
                                strTagNombreOtraTabla = strTagNombreOtraTabla & strAscii
                            Next

                            ' As in the text cases, a Nothing table or field argument throws at
                            ' ToUpper. Here that happens before BuscarIndiceCombo runs, so no item
                            ' is added and the selection is unchanged.
                            If strTagNombreOtraTabla.ToUpper = fcdNombreTabla.ToUpper And _
                                        strTagNombreCampo.ToUpper = fcdNombreCampo.ToUpper Then

                                ' DirectCast succeeds only when the object is of the ComboBox type
                                ' this file refers to, or derives from it. A same-named class from
                                ' another library throws InvalidCastException here, and the catch
                                ' below leaves the combo untouched.
                                cmbFill = DirectCast(fcdControlSelected, ComboBox)

                                ' Items.Add returns the index the item actually received. In a
                                ' sorted list that is its sorted place, not the end. Adding
                                ' "Banana" to a sorted ["Apple", "Cherry"] returns 1, so the
                                ' SelectedIndex set below still lands on the added item.
                                intIndiceCombo = 0
                                ' A result of -1 is treated as "not in the list" by the check
                                ' below.
                                intIndiceCombo = clsDataControles.BuscarIndiceCombo(cmbFill, fcdValorCampo)  '15-10-13

                                ' And evaluates every operand, so ToString runs even when an index
                                ' was found. A Nothing value throws here and ends in the catch
                                ' below. DBNull gives an empty string, and the text "null" in any
                                ' case or padding, such as " NULL ", is also refused. Neither is
                                ' added as an item.
                                If intIndiceCombo = -1 And Not String.IsNullOrEmpty(fcdValorCampo.ToString) And fcdValorCampo.ToString.Trim.ToLower <> "null" Then

                                    ' The value object itself is added, not its string form.
                                    intIndiceCombo = cmbFill.Items.Add(fcdValorCampo)

                                End If
                                ' The index used is the one found, or that of the item just added. A
                                ' value of -1 clears the selection.
                                cmbFill.SelectedIndex = intIndiceCombo

                                ' Setting SelectedIndex raises the combo's SelectedIndexChanged
                                ' event when the index changes. Handlers of that event run before
                                ' this repaint and before the result is set to True.
                                fcdControlSelected.Refresh()
                                ' True is reported even when the index stayed at -1, for a value
                                ' such as "null" that was neither found nor added. The selection
                                ' was still cleared in that case.
                                FillControlsCtrlDetails = True
                                strTagNombreCampo = ""
                                strTagNombreOtraTabla = ""
                                Exit Function
                            End If
                        End If
                        ' Reached whenever the tag does not match; the result stays at its
                        ' default.
                        strTagNombreCampo = ""
                        strTagNombreOtraTabla = ""

                    Catch ex As Exception
                        ' An error thrown by a selection event handler arrives here after
                        ' Items.Add may already have run. An added item then stays in the list,
                        ' although the result remains at its default.
                        MsgBox(Err.Description)
                    End Try
                ' Like COMBOBOX, this case takes the tag untrimmed. A match sets Value rather than
                ' Text, so the picker shows the date in its own format instead of the value's
                ' string form.
                Case "DATETIMEPICKER"
                    Try

                        If Len(fcdControlSelected.Tag) > 10 And Mid(fcdControlSelected.Tag, 5, 1) = "S" Then
                            strTagNombreTabla = Right(fcdControlSelected.Tag, Len(fcdControlSelected.Tag) - 10)

                            For Each strAscii In strTagNombreTabla
                                If strAscii = "@" Then
                                    strTagNombreCampo = Right(strTagNombreTabla, Len(strTagNombreTabla) - (Len(strTagNombreOtraTabla) + 1))
                                    Exit For
                                End If
                                strTagNombreOtraTabla = strTagNombreOtraTabla & strAscii
                            Next

                            If strTagNombreOtraTabla.ToUpper = fcdNombreTabla.ToUpper And _
                                        strTagNombreCampo.ToUpper = fcdNombreCampo.ToUpper Then

                                ' The cast needs an object of the DateTimePicker type this file
                                ' refers to, or one derived from it. A same-named class from
                                ' another library throws InvalidCastException, which is caught
                                ' below.
                                Dim dtp As DateTimePicker = DirectCast(fcdControlSelected, DateTimePicker)
                                ' The value is converted to Date. DBNull or text that is not a
                                ' date throws, and a date outside MinDate to MaxDate throws
                                ' ArgumentOutOfRangeException. Both end in the catch below with
                                ' the picker unchanged.
                                dtp.Value = fcdValorCampo
                                ' Setting Value raises ValueChanged when the date differs. Its
                                ' handlers run before this repaint. An exception from them lands
                                ' in the catch, and the result is left at its default.
                                dtp.Refresh()
                                ' True is reported as soon as Value has been assigned, whether or
                                ' not the date actually differed from the one already shown.
                                FillControlsCtrlDetails = True
                                strTagNombreCampo = ""
                                strTagNombreOtraTabla = ""
                                Exit Function
                            End If
                        End If
                        ' Reached whenever the tag does not match; the result stays at its
                        ' default.
                        strTagNombreCampo = ""
                        strTagNombreOtraTabla = ""

                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "DATAGRID"

                ' The tag is taken untrimmed, as in COMBOBOX. A match sets the check state from
                ' the value instead of writing text.
                Case "CHECKBOX"
                    Try

                        If Len(fcdControlSelected.Tag) > 10 And Mid(fcdControlSelected.Tag, 5, 1) = "S" Then
                            strTagNombreTabla = Right(fcdControlSelected.Tag, Len(fcdControlSelected.Tag) - 10)

                            For Each strAscii In strTagNombreTabla
                                If strAscii = "@" Then
                                    strTagNombreCampo = Right(strTagNombreTabla, Len(strTagNombreTabla) - (Len(strTagNombreOtraTabla) + 1))
                                    Exit For
                                End If
                                strTagNombreOtraTabla = strTagNombreOtraTabla & strAscii
                            Next

                            If strTagNombreOtraTabla.ToUpper = fcdNombreTabla.ToUpper And _
                                        strTagNombreCampo.ToUpper = fcdNombreCampo.ToUpper Then

                                ' The test below compares the value with True late-bound. When the
                                ' value is a number, True is widened to -1. A stored 1 therefore
                                ' leaves the box unchecked, and only -1 checks it.
                                chkSeleccion = DirectCast(fcdControlSelected, CheckBox)

                                ' Late-bound comparison with True. Any value that does not compare
                                ' equal to True unchecks the box, False included. Only Checked and
                                ' Unchecked are set, never Indeterminate.
                                If fcdValorCampo = True Then
                                    chkSeleccion.CheckState = CheckState.Checked
                                Else
                                    chkSeleccion.CheckState = CheckState.Unchecked
                                End If

                                ' Setting CheckState also updates Checked and raises the box's
                                ' change events. Their handlers run before this repaint and before
                                ' the result becomes True.
                                fcdControlSelected.Refresh()
                                FillControlsCtrlDetails = True
                                strTagNombreCampo = ""
                                strTagNombreOtraTabla = ""
                                Exit Function
                            End If
                        End If
                        ' The resets sit after the If rather than in an Else. They therefore run
                        ' both after a name mismatch and when the tag test fails.
                        strTagNombreCampo = ""
                        strTagNombreOtraTabla = ""

                    Catch ex As Exception
                        ' A DBNull value ends here. The late-bound = has no rule for DBNull
                        ' against Boolean and throws, so the box keeps its previous state.
                        MsgBox(Err.Description)
                    End Try
                ' Handled like CHECKBOX: the tag is untrimmed and the same late-bound test against
                ' True applies. A numeric 1 therefore also clears the button, while -1 checks it.
                Case "RADIOBUTTON"

                    Try

                        If Len(fcdControlSelected.Tag) > 10 And Mid(fcdControlSelected.Tag, 5, 1) = "S" Then
                            strTagNombreTabla = Right(fcdControlSelected.Tag, Len(fcdControlSelected.Tag) - 10)

                            For Each strAscii In strTagNombreTabla
                                If strAscii = "@" Then
                                    strTagNombreCampo = Right(strTagNombreTabla, Len(strTagNombreTabla) - (Len(strTagNombreOtraTabla) + 1))
                                    Exit For
                                End If
                                strTagNombreOtraTabla = strTagNombreOtraTabla & strAscii
                            Next

                            If strTagNombreOtraTabla.ToUpper = fcdNombreTabla.ToUpper And _
                                        strTagNombreCampo.ToUpper = fcdNombreCampo.ToUpper Then

                                ' The cast comes before the value is tested. An object that merely
                                ' carries this class name fails here, and the value is never read.
                                rbSeleccion = DirectCast(fcdControlSelected, RadioButton)

                                ' Setting Checked to True also clears other radio buttons with
                                ' AutoCheck in the same container. When several in one group
                                ' receive True, the one filled last stays checked. Setting False
                                ' never checks another button.
                                If fcdValorCampo = True Then
                                    rbSeleccion.Checked = True
                                Else
                                    rbSeleccion.Checked = False
                                End If

                                fcdControlSelected.Refresh()
                                ' A False value also reports True, because the button was still
                                ' set, even if it was already unchecked.
                                FillControlsCtrlDetails = True
                                strTagNombreCampo = ""
                                strTagNombreOtraTabla = ""
                                Exit Function
                            End If
                        End If
                        strTagNombreCampo = ""
                        strTagNombreOtraTabla = ""

                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try

                ' Same tag rules as the TEXTBOX case, including the "D" formatting flag.
                Case "TEXTBOXEXT"
                    Try

                        If Len(fcdControlSelected.Tag) > 10 And Mid(fcdControlSelected.Tag, 5, 1) = "S" Then
                            ' TEXTBOXEXT is matched by its own name. The Select compares names
                            ' rather than types, so a class derived from TextBox is not handled by
                            ' the TEXTBOX case and needs a case of its own, like this one.
                            strTagNombreTabla = Mid(Trim(fcdControlSelected.Tag), 11)

                            For Each strAscii In strTagNombreTabla
                                If strAscii = "@" Then
                                    strTagNombreCampo = Right(strTagNombreTabla, Len(strTagNombreTabla) - (Len(strTagNombreOtraTabla) + 1))
                                    Exit For
                                End If
                                strTagNombreOtraTabla = strTagNombreOtraTabla & strAscii
                            Next


                            If strTagNombreOtraTabla.ToUpper = fcdNombreTabla.ToUpper And _
                                        strTagNombreCampo.ToUpper = fcdNombreCampo.ToUpper Then
                                fcdControlSelected.Text = fcdValorCampo
                                If Left(fcdControlSelected.Tag, 1).ToUpper = "D" Then
                                    FormatoValorTextBox(fcdControlSelected)
                                End If
                                fcdControlSelected.Refresh()
                                FillControlsCtrlDetails = True
                                strTagNombreCampo = ""
                                strTagNombreOtraTabla = ""
                                Exit Function
                            Else
                                strTagNombreCampo = ""
                                strTagNombreOtraTabla = ""
                            End If
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try

                ' Unlike TEXTBOX, there is no "D" check here and no call to FormatoValorTextBox;
                ' the value goes in as its converted text. The PERCENTTEXTBOX, MASKEDEDITBOX,
                ' CURRENCYEDIT and DOMAINUPDOWNEXT cases behave the same way.
                Case "CURRENCYTEXTBOX"
                    ' As in TEXTBOX, Nothing writes an empty text and DBNull ends in the catch.
                    ' Since no formatting follows here, the text shown is exactly the converted
                    ' value.
                    Try

                        If Len(fcdControlSelected.Tag) > 10 And Mid(fcdControlSelected.Tag, 5, 1) = "S" Then
                            strTagNombreTabla = Mid(Trim(fcdControlSelected.Tag), 11)

                            For Each strAscii In strTagNombreTabla
                                If strAscii = "@" Then
                                    strTagNombreCampo = Right(strTagNombreTabla, Len(strTagNombreTabla) - (Len(strTagNombreOtraTabla) + 1))
                                    Exit For
                                End If
                                strTagNombreOtraTabla = strTagNombreOtraTabla & strAscii
                            Next


                            If strTagNombreOtraTabla.ToUpper = fcdNombreTabla.ToUpper And _
                                        strTagNombreCampo.ToUpper = fcdNombreCampo.ToUpper Then
                                ' The late-bound String conversion uses the current culture. A
                                ' Decimal 1234.5 is written as "1234.5" or "1234,5", depending on
                                ' the decimal separator in use.
                                fcdControlSelected.Text = fcdValorCampo
                                fcdControlSelected.Refresh()
                                FillControlsCtrlDetails = True
                                strTagNombreCampo = ""
                                strTagNombreOtraTabla = ""
                                Exit Function
                            Else
                                strTagNombreCampo = ""
                                strTagNombreOtraTabla = ""
                            End If
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try

                ' The value is only converted to String, so a fraction such as 0.15 is written as
                ' "0.15", not as "15".
                Case "PERCENTTEXTBOX"
                    Try

                        If Len(fcdControlSelected.Tag) > 10 And Mid(fcdControlSelected.Tag, 5, 1) = "S" Then
                            strTagNombreTabla = Mid(Trim(fcdControlSelected.Tag), 11)

                            For Each strAscii In strTagNombreTabla
                                If strAscii = "@" Then
                                    strTagNombreCampo = Right(strTagNombreTabla, Len(strTagNombreTabla) - (Len(strTagNombreOtraTabla) + 1))
                                    Exit For
                                End If
                                strTagNombreOtraTabla = strTagNombreOtraTabla & strAscii
                            Next


                            If strTagNombreOtraTabla.ToUpper = fcdNombreTabla.ToUpper And _
                                        strTagNombreCampo.ToUpper = fcdNombreCampo.ToUpper Then
                                fcdControlSelected.Text = fcdValorCampo
                                fcdControlSelected.Refresh()
                                FillControlsCtrlDetails = True
                                strTagNombreCampo = ""
                                strTagNombreOtraTabla = ""
                                Exit Function
                            Else
                                strTagNombreCampo = ""
                                strTagNombreOtraTabla = ""
                            End If
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try

                ' Unlike MASKEDTEXTBOX, this case has no "D" check. FormatoValorTextBox is never
                ' called here, even when the tag starts with "D".
                Case "MASKEDEDITBOX"
                    Try

                        If Len(fcdControlSelected.Tag) > 10 And Mid(fcdControlSelected.Tag, 5, 1) = "S" Then
                            strTagNombreTabla = Mid(Trim(fcdControlSelected.Tag), 11)

                            For Each strAscii In strTagNombreTabla
                                If strAscii = "@" Then
                                    strTagNombreCampo = Right(strTagNombreTabla, Len(strTagNombreTabla) - (Len(strTagNombreOtraTabla) + 1))
                                    Exit For
                                End If
                                strTagNombreOtraTabla = strTagNombreOtraTabla & strAscii
                            Next


                            If strTagNombreOtraTabla.ToUpper = fcdNombreTabla.ToUpper And _
                                        strTagNombreCampo.ToUpper = fcdNombreCampo.ToUpper Then
                                fcdControlSelected.Text = fcdValorCampo
                                fcdControlSelected.Refresh()
                                FillControlsCtrlDetails = True
                                strTagNombreCampo = ""
                                strTagNombreOtraTabla = ""
                                Exit Function
                            Else
                                strTagNombreCampo = ""
                                strTagNombreOtraTabla = ""
                            End If
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "CURRENCYEDIT"
                    Try

                        If Len(fcdControlSelected.Tag) > 10 And Mid(fcdControlSelected.Tag, 5, 1) = "S" Then
                            strTagNombreTabla = Mid(Trim(fcdControlSelected.Tag), 11)

                            For Each strAscii In strTagNombreTabla
                                If strAscii = "@" Then
                                    strTagNombreCampo = Right(strTagNombreTabla, Len(strTagNombreTabla) - (Len(strTagNombreOtraTabla) + 1))
                                    Exit For
                                End If
                                strTagNombreOtraTabla = strTagNombreOtraTabla & strAscii
                            Next


                            If strTagNombreOtraTabla.ToUpper = fcdNombreTabla.ToUpper And _
                                        strTagNombreCampo.ToUpper = fcdNombreCampo.ToUpper Then
                                fcdControlSelected.Text = fcdValorCampo
                                fcdControlSelected.Refresh()
                                FillControlsCtrlDetails = True
                                strTagNombreCampo = ""
                                strTagNombreOtraTabla = ""
                                Exit Function
                            Else
                                strTagNombreCampo = ""
                                strTagNombreOtraTabla = ""
                            End If
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "COMBOBOXBASE"
                    Try

                        If Len(fcdControlSelected.Tag) > 10 And Mid(fcdControlSelected.Tag, 5, 1) = "S" Then
                            strTagNombreTabla = Right(fcdControlSelected.Tag, Len(fcdControlSelected.Tag) - 10)

                            For Each strAscii In strTagNombreTabla
                                If strAscii = "@" Then
                                    strTagNombreCampo = Right(strTagNombreTabla, Len(strTagNombreTabla) - (Len(strTagNombreOtraTabla) + 1))
                                    Exit For
                                End If
                                strTagNombreOtraTabla = strTagNombreOtraTabla & strAscii
                            Next

                            If strTagNombreOtraTabla.ToUpper = fcdNombreTabla.ToUpper And _
                                        strTagNombreCampo.ToUpper = fcdNombreCampo.ToUpper Then



                            End If
                        End If
                        ' In this case and the later combo-style cases, the resets follow the If
                        ' instead of sitting in an Else. They run after a match, after a mismatch,
                        ' and when the tag test fails.
                        strTagNombreCampo = ""
                        strTagNombreOtraTabla = ""

                    Catch ex As Exception
                        ' Errors here can come only from the tag test, the split or the ToUpper
                        ' comparison, for example a Nothing table or field argument.
                        MsgBox(Err.Description)
                    End Try
                Case "COMBODROPDOWN"
                    Try

                        If Len(fcdControlSelected.Tag) > 10 And Mid(fcdControlSelected.Tag, 5, 1) = "S" Then
                            strTagNombreTabla = Right(fcdControlSelected.Tag, Len(fcdControlSelected.Tag) - 10)

                            For Each strAscii In strTagNombreTabla
                                If strAscii = "@" Then
                                    strTagNombreCampo = Right(strTagNombreTabla, Len(strTagNombreTabla) - (Len(strTagNombreOtraTabla) + 1))
                                    Exit For
                                End If
                                strTagNombreOtraTabla = strTagNombreOtraTabla & strAscii
                            Next

                            If strTagNombreOtraTabla.ToUpper = fcdNombreTabla.ToUpper And _
                                        strTagNombreCampo.ToUpper = fcdNombreCampo.ToUpper Then



                            End If
                        End If
                        strTagNombreCampo = ""
                        strTagNombreOtraTabla = ""

                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "COMBOBOXADV"
                    Try

                        If Len(fcdControlSelected.Tag) > 10 And Mid(fcdControlSelected.Tag, 5, 1) = "S" Then
                            strTagNombreTabla = Right(fcdControlSelected.Tag, Len(fcdControlSelected.Tag) - 10)

                            For Each strAscii In strTagNombreTabla
                                If strAscii = "@" Then
                                    strTagNombreCampo = Right(strTagNombreTabla, Len(strTagNombreTabla) - (Len(strTagNombreOtraTabla) + 1))
                                    Exit For
                                End If
                                strTagNombreOtraTabla = strTagNombreOtraTabla & strAscii
                            Next

                            If strTagNombreOtraTabla.ToUpper = fcdNombreTabla.ToUpper And _
                                        strTagNombreCampo.ToUpper = fcdNombreCampo.ToUpper Then



                            End If
                        End If
                        strTagNombreCampo = ""
                        strTagNombreOtraTabla = ""

                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "COMBOBOXAUTOCOMPLETE"
                    Try

                        If Len(fcdControlSelected.Tag) > 10 And Mid(fcdControlSelected.Tag, 5, 1) = "S" Then
                            strTagNombreTabla = Right(fcdControlSelected.Tag, Len(fcdControlSelected.Tag) - 10)

                            For Each strAscii In strTagNombreTabla
                                If strAscii = "@" Then
                                    strTagNombreCampo = Right(strTagNombreTabla, Len(strTagNombreTabla) - (Len(strTagNombreOtraTabla) + 1))
                                    Exit For
                                End If
                                strTagNombreOtraTabla = strTagNombreOtraTabla & strAscii
                            Next

                            If strTagNombreOtraTabla.ToUpper = fcdNombreTabla.ToUpper And _
                                        strTagNombreCampo.ToUpper = fcdNombreCampo.ToUpper Then



                            End If
                        End If
                        strTagNombreCampo = ""
                        strTagNombreOtraTabla = ""

                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "MULTICOLUMNCOMBOBOX"
                    Try

                        If Len(fcdControlSelected.Tag) > 10 And Mid(fcdControlSelected.Tag, 5, 1) = "S" Then
                            strTagNombreTabla = Right(fcdControlSelected.Tag, Len(fcdControlSelected.Tag) - 10)

                            For Each strAscii In strTagNombreTabla
                                If strAscii = "@" Then
                                    strTagNombreCampo = Right(strTagNombreTabla, Len(strTagNombreTabla) - (Len(strTagNombreOtraTabla) + 1))
                                    Exit For
                                End If
                                strTagNombreOtraTabla = strTagNombreOtraTabla & strAscii
                            Next

                            If strTagNombreOtraTabla.ToUpper = fcdNombreTabla.ToUpper And _
                                        strTagNombreCampo.ToUpper = fcdNombreCampo.ToUpper Then



                            End If
                        End If
                        strTagNombreCampo = ""
                        strTagNombreOtraTabla = ""

                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "DATETIMEPICKERADV"
                    Try

                        If Len(fcdControlSelected.Tag) > 10 And Mid(fcdControlSelected.Tag, 5, 1) = "S" Then
                            strTagNombreTabla = Right(fcdControlSelected.Tag, Len(fcdControlSelected.Tag) - 10)

                            For Each strAscii In strTagNombreTabla
                                If strAscii = "@" Then
                                    strTagNombreCampo = Right(strTagNombreTabla, Len(strTagNombreTabla) - (Len(strTagNombreOtraTabla) + 1))
                                    Exit For
                                End If
                                strTagNombreOtraTabla = strTagNombreOtraTabla & strAscii
                            Next

                            If strTagNombreOtraTabla.ToUpper = fcdNombreTabla.ToUpper And _
                                        strTagNombreCampo.ToUpper = fcdNombreCampo.ToUpper Then



                            End If
                        End If
                        strTagNombreCampo = ""
                        strTagNombreOtraTabla = ""

                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "CHECKBOXADV"
                    Try

                        If Len(fcdControlSelected.Tag) > 10 And Mid(fcdControlSelected.Tag, 5, 1) = "S" Then
                            strTagNombreTabla = Right(fcdControlSelected.Tag, Len(fcdControlSelected.Tag) - 10)

                            For Each strAscii In strTagNombreTabla
                                If strAscii = "@" Then
                                    strTagNombreCampo = Right(strTagNombreTabla, Len(strTagNombreTabla) - (Len(strTagNombreOtraTabla) + 1))
                                    Exit For
                                End If
                                strTagNombreOtraTabla = strTagNombreOtraTabla & strAscii
                            Next

                            If strTagNombreOtraTabla.ToUpper = fcdNombreTabla.ToUpper And _
                                        strTagNombreCampo.ToUpper = fcdNombreCampo.ToUpper Then



                            End If
                        End If
                        strTagNombreCampo = ""
                        strTagNombreOtraTabla = ""

                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "RADIOBUTTONADV"
                    Try

                        If Len(fcdControlSelected.Tag) > 10 And Mid(fcdControlSelected.Tag, 5, 1) = "S" Then
                            strTagNombreTabla = Right(fcdControlSelected.Tag, Len(fcdControlSelected.Tag) - 10)

                            For Each strAscii In strTagNombreTabla
                                If strAscii = "@" Then
                                    strTagNombreCampo = Right(strTagNombreTabla, Len(strTagNombreTabla) - (Len(strTagNombreOtraTabla) + 1))
                                    Exit For
                                End If
                                strTagNombreOtraTabla = strTagNombreOtraTabla & strAscii
                            Next

                            If strTagNombreOtraTabla.ToUpper = fcdNombreTabla.ToUpper And _
                                        strTagNombreCampo.ToUpper = fcdNombreCampo.ToUpper Then



                            End If
                        End If
                        strTagNombreCampo = ""
                        strTagNombreOtraTabla = ""

                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "MONTHCALENDARADV"
                    Try

                        If Len(fcdControlSelected.Tag) > 10 And Mid(fcdControlSelected.Tag, 5, 1) = "S" Then
                            strTagNombreTabla = Right(fcdControlSelected.Tag, Len(fcdControlSelected.Tag) - 10)

                            For Each strAscii In strTagNombreTabla
                                If strAscii = "@" Then
                                    strTagNombreCampo = Right(strTagNombreTabla, Len(strTagNombreTabla) - (Len(strTagNombreOtraTabla) + 1))
                                    Exit For
                                End If
                                strTagNombreOtraTabla = strTagNombreOtraTabla & strAscii
                            Next

                            If strTagNombreOtraTabla.ToUpper = fcdNombreTabla.ToUpper And _
                                        strTagNombreCampo.ToUpper = fcdNombreCampo.ToUpper Then



                            End If
                        End If
                        strTagNombreCampo = ""
                        strTagNombreOtraTabla = ""

                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "FONTCOMBOBOX"
                    Try

                        If Len(fcdControlSelected.Tag) > 10 And Mid(fcdControlSelected.Tag, 5, 1) = "S" Then
                            strTagNombreTabla = Right(fcdControlSelected.Tag, Len(fcdControlSelected.Tag) - 10)

                            For Each strAscii In strTagNombreTabla
                                If strAscii = "@" Then
                                    strTagNombreCampo = Right(strTagNombreTabla, Len(strTagNombreTabla) - (Len(strTagNombreOtraTabla) + 1))
                                    Exit For
                                End If
                                strTagNombreOtraTabla = strTagNombreOtraTabla & strAscii
                            Next

                            If strTagNombreOtraTabla.ToUpper = fcdNombreTabla.ToUpper And _
                                        strTagNombreCampo.ToUpper = fcdNombreCampo.ToUpper Then

                                ' A match in this case writes nothing to the control and does not
                                ' read fcdValorCampo. It only repaints the control and reports
                                ' True, which still ends the call at once.
                                fcdControlSelected.Refresh()
                                FillControlsCtrlDetails = True
                                strTagNombreCampo = ""
                                strTagNombreOtraTabla = ""
                                Exit Function

                            End If
                        End If
                        strTagNombreCampo = ""
                        strTagNombreOtraTabla = ""

                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "FONTLISTBOX"
                    Try

                        If Len(fcdControlSelected.Tag) > 10 And Mid(fcdControlSelected.Tag, 5, 1) = "S" Then
                            strTagNombreTabla = Right(fcdControlSelected.Tag, Len(fcdControlSelected.Tag) - 10)

                            For Each strAscii In strTagNombreTabla
                                If strAscii = "@" Then
                                    strTagNombreCampo = Right(strTagNombreTabla, Len(strTagNombreTabla) - (Len(strTagNombreOtraTabla) + 1))
                                    Exit For
                                End If
                                strTagNombreOtraTabla = strTagNombreOtraTabla & strAscii
                            Next

                            If strTagNombreOtraTabla.ToUpper = fcdNombreTabla.ToUpper And _
                                        strTagNombreCampo.ToUpper = fcdNombreCampo.ToUpper Then

                                ' As in FONTCOMBOBOX, a match repaints the control and returns
                                ' True without reading the value.
                                fcdControlSelected.Refresh()
                                FillControlsCtrlDetails = True
                                strTagNombreCampo = ""
                                strTagNombreOtraTabla = ""
                                Exit Function

                            End If
                        End If
                        strTagNombreCampo = ""
                        strTagNombreOtraTabla = ""

                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "TRACKBAREX"
                    Try

                        If Len(fcdControlSelected.Tag) > 10 And Mid(fcdControlSelected.Tag, 5, 1) = "S" Then
                            strTagNombreTabla = Right(fcdControlSelected.Tag, Len(fcdControlSelected.Tag) - 10)

                            For Each strAscii In strTagNombreTabla
                                If strAscii = "@" Then
                                    strTagNombreCampo = Right(strTagNombreTabla, Len(strTagNombreTabla) - (Len(strTagNombreOtraTabla) + 1))
                                    Exit For
                                End If
                                strTagNombreOtraTabla = strTagNombreOtraTabla & strAscii
                            Next

                            If strTagNombreOtraTabla.ToUpper = fcdNombreTabla.ToUpper And _
                                        strTagNombreCampo.ToUpper = fcdNombreCampo.ToUpper Then



                            End If
                        End If
                        strTagNombreCampo = ""
                        strTagNombreOtraTabla = ""

                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' The tag is trimmed here as in the text cases.
                Case "DOMAINUPDOWNEXT"
                    Try

                        If Len(fcdControlSelected.Tag) > 10 And Mid(fcdControlSelected.Tag, 5, 1) = "S" Then
                            strTagNombreTabla = Mid(Trim(fcdControlSelected.Tag), 11)

                            For Each strAscii In strTagNombreTabla
                                If strAscii = "@" Then
                                    strTagNombreCampo = Right(strTagNombreTabla, Len(strTagNombreTabla) - (Len(strTagNombreOtraTabla) + 1))
                                    Exit For
                                End If
                                strTagNombreOtraTabla = strTagNombreOtraTabla & strAscii
                            Next

                            If strTagNombreOtraTabla.ToUpper = fcdNombreTabla.ToUpper And _
                                        strTagNombreCampo.ToUpper = fcdNombreCampo.ToUpper Then
                                ' Text is written directly here. Unlike COMBOBOX, there is no
                                ' lookup in an item list and nothing is added.
                                fcdControlSelected.Text = fcdValorCampo
                                fcdControlSelected.Refresh()
                                FillControlsCtrlDetails = True
                                strTagNombreCampo = ""
                                strTagNombreOtraTabla = ""
                                Exit Function
                            Else
                                strTagNombreCampo = ""
                                strTagNombreOtraTabla = ""
                            End If
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try

                Case "COLORUICONTROL"
                    Try

                        If Len(fcdControlSelected.Tag) > 10 And Mid(fcdControlSelected.Tag, 5, 1) = "S" Then
                            strTagNombreTabla = Right(fcdControlSelected.Tag, Len(fcdControlSelected.Tag) - 10)

                            For Each strAscii In strTagNombreTabla
                                If strAscii = "@" Then
                                    strTagNombreCampo = Right(strTagNombreTabla, Len(strTagNombreTabla) - (Len(strTagNombreOtraTabla) + 1))
                                    Exit For
                                End If
                                strTagNombreOtraTabla = strTagNombreOtraTabla & strAscii
                            Next

                            If strTagNombreOtraTabla.ToUpper = fcdNombreTabla.ToUpper And _
                                        strTagNombreCampo.ToUpper = fcdNombreCampo.ToUpper Then



                            End If
                        End If
                        strTagNombreCampo = ""
                        strTagNombreOtraTabla = ""

                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "GRIDAWARETEXTBOX"
                    Try

                        If Len(fcdControlSelected.Tag) > 10 And Mid(fcdControlSelected.Tag, 5, 1) = "S" Then
                            ' The tag is taken untrimmed here, unlike TEXTBOX and TEXTBOXEXT, so
                            ' trailing spaces stay in the field name.
                            strTagNombreTabla = Right(fcdControlSelected.Tag, Len(fcdControlSelected.Tag) - 10)

                            For Each strAscii In strTagNombreTabla
                                If strAscii = "@" Then
                                    strTagNombreCampo = Right(strTagNombreTabla, Len(strTagNombreTabla) - (Len(strTagNombreOtraTabla) + 1))
                                    Exit For
                                End If
                                strTagNombreOtraTabla = strTagNombreOtraTabla & strAscii
                            Next

                            If strTagNombreOtraTabla.ToUpper = fcdNombreTabla.ToUpper And _
                                        strTagNombreCampo.ToUpper = fcdNombreCampo.ToUpper Then



                            End If
                        End If
                        strTagNombreCampo = ""
                        strTagNombreOtraTabla = ""

                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "BUTTON"

            End Select


        Catch ex As Exception
            ' Only an error outside the per-type Try blocks reaches here, such as a Nothing
            ' control failing at GetType. The message carries no error detail, and the result
            ' stays at its default.
            MessageBox.Show("Evaluating controls")
        End Try


    End Function

End Module
