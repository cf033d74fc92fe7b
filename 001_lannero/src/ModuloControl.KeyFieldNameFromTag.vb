Imports MySql.Data.MySqlClient


Partial Module ModuloControl

    ''' <summary>
    ''' There is no As clause, so the result is an Object: a String holding the text after the first
    ''' "@" in the tag, or Nothing. The assumed tag layout is 10 leading characters with the key
    ''' type at position 4, then the table text, "@" and the field. For example,
    ''' "ABCKEFGHIJORDERS@TOTAL" with key type "K" has length 22. Dropping 10 characters leaves
    ''' "ORDERS@TOTAL", and "TOTAL" is returned. Nothing is also returned for unlisted types, empty
    ''' cases, a key type mismatch, tags of 10 characters or fewer, and any error, so callers cannot
    ''' tell these apart.
    ''' </summary>
    Public Function SetKeyTableCtrlDetail(ByVal stdControlSelected As Control, ByVal stdTipoKey As String)

        ' Holds the tag text that follows its first 10 characters. The scan for "@" runs over this
        ' string, and the two lengths below are measured against its length.
        Dim stdTablaCampo As String
        ' Collects the characters in front of the first "@". Only its length is used afterwards:
        ' subtracted from the remainder's length, it gives how many characters the suffix keeps.
        Dim stdTablaTran As String
        ' Receives the remainder from the first "@" onward. When the remainder has no "@" it keeps
        ' its starting value, and that value decides whether the last Right call of a case can
        ' run.
        Dim stdKeyCampoTran As String

        ' Each local starts as an empty string, and only one Case runs per call, so every case
        ' begins with lengths of 0. With no "@" in the remainder, Len(stdKeyCampoTran) - 1 is
        ' therefore 0 - 1 = -1.
        stdTablaCampo = ""
        stdTablaTran = ""
        stdKeyCampoTran = ""

        ' This outer Catch is empty. A Nothing control makes GetType throw here, and the function
        ' returns Nothing without showing any message, unlike the inner Catch blocks.
        Try


            ' The match is on the runtime class name without its namespace, upper-cased with the
            ' invariant culture. A class derived from a listed type under another name is not
            ' matched and yields Nothing. Any class carrying a listed name is matched, whatever
            ' library it comes from. The result does not depend on the current culture.
            Select Case stdControlSelected.GetType.Name.ToUpperInvariant

                ' Every Case below repeats this same parsing. A change to the tag layout has to be
                ' made in each of them.
                Case "TEXTBOX"
                    ' The inner Try keeps a parsing failure within this case. The Catch below
                    ' reports it and the function still ends at Return Nothing. The outer Catch
                    ' only receives errors raised outside a case's own Try.
                    Try

                        ' The tag must be longer than 10 characters because the first 10 are
                        ' dropped below. And does not short-circuit, so Mid also runs on short
                        ' tags. Mid returns an empty string when position 4 is past the end. The
                        ' key type is trimmed here and in the MaskedTextBox and ComboBox cases
                        ' only. So a key type with surrounding spaces can match only these three
                        ' control types.
                        If (Len(stdControlSelected.Tag) > 10) And (Mid(stdControlSelected.Tag, 4, 1) = stdTipoKey.Trim) Then
                            ' The Tag is trimmed before its first 10 characters are dropped, so
                            ' spaces around it do not move the cut.
                            stdTablaCampo = Mid(Trim(stdControlSelected.Tag), 11)
                            ' The characters before the first "@" collect in stdTablaTran. Only
                            ' the first "@" splits, so any later "@" stays in the returned field
                            ' name.
                            For Each stdChar As Char In stdTablaCampo
                                ' For Each walks the string left to right and compares each Char
                                ' with the one-character string "@". For "ORDERS@TOTAL" the first
                                ' six characters go to stdTablaTran and the seventh is the match,
                                ' so stdTablaTran has length 6 when the split is made.
                                If stdChar = "@" Then
                                    ' stdTablaTran's length equals the offset of the "@" in the
                                    ' remainder, so this keeps the suffix starting at the "@",
                                    ' e.g. "@TOTAL" from "ORDERS@TOTAL".
                                    stdKeyCampoTran = Right(stdTablaCampo.Trim, stdTablaCampo.Trim.Length - stdTablaTran.Trim.Length)
                                    ' Leaving at the first "@" fixes the split. If the loop went
                                    ' on, the "@" would not be added to stdTablaTran while later
                                    ' characters would, so a second "@" would recompute the suffix
                                    ' from a wrong offset. For "ORDERS@TOTAL@X" (14 characters),
                                    ' stdTablaTran would end as "ORDERSTOTAL" (11) and the suffix
                                    ' would be "L@X" instead of "@TOTAL@X".
                                    Exit For
                                Else
                                    ' Only characters ahead of the first "@" reach this line, so
                                    ' once the "@" is found, stdTablaTran's length equals that
                                    ' "@"'s zero-based index in stdTablaCampo.
                                    stdTablaTran = stdTablaTran + stdChar
                                End If
                            Next
                            ' The Trim calls in this case also absorb a space in front of the "@".
                            ' For "ORDERS @TOTAL" (13 characters), stdTablaTran is "ORDERS ",
                            ' trimmed to length 6, so the suffix above is the last 7 characters, "
                            ' @TOTAL". The Trim below turns it into "@TOTAL", and "TOTAL" is
                            ' returned. A space after the "@" is kept: "ORDERS@ TOTAL" gives "
                            ' TOTAL".
                            Dim StdReturn As String
                            ' This strips the "@". If the remainder has no "@", stdKeyCampoTran is
                            ' still "" and Right is given a length of -1. That raises an
                            ' ArgumentException, the Catch below shows it, and the function
                            ' returns Nothing. If "@" is the last character, the result is an
                            ' empty string, not Nothing.
                            StdReturn = Right(stdKeyCampoTran.Trim, stdKeyCampoTran.Trim.Length - 1)
                            Return StdReturn

                        Else
                            stdKeyCampoTran = ""
                            stdTablaTran = ""
                        End If

                    Catch stdExcepcion As Exception
                        ' The Catch block fills Err, so this shows the caught exception's text in
                        ' a modal box. Execution then leaves the Select and the function returns
                        ' Nothing.
                        MsgBox(Err.Description)
                    End Try
                ' This case takes the same steps as the TextBox case, with the key type trimmed
                ' and the tag trimmed before the cut. All lengths come from Len without Trim.
                Case "MASKEDTEXTBOX"
                    Try

                        ' If stdTipoKey is Nothing, stdTipoKey.Trim raises a
                        ' NullReferenceException. Because And evaluates both operands, this
                        ' happens even for a tag of 10 characters or fewer. The Catch below then
                        ' shows the message and the function returns Nothing. The TextBox and
                        ' ComboBox cases behave the same way.
                        If (Len(stdControlSelected.Tag) > 10) And (Mid(stdControlSelected.Tag, 4, 1) = stdTipoKey.Trim) Then
                            ' The key type is read from position 4 of the untrimmed tag, while the
                            ' cut is made on the trimmed one, so leading spaces shift only the
                            ' check. For " ABCKEFGHIJORDERS@TOTAL", position 4 holds "C", so a key
                            ' type of "K" does not match, even though the trimmed tag would still
                            ' give "ORDERS@TOTAL".
                            stdTablaCampo = Mid(Trim(stdControlSelected.Tag), 11)
                            For Each stdChar As Char In stdTablaCampo
                                If stdChar = "@" Then
                                    ' Len(stdTablaTran) counts any spaces in the table text, and
                                    ' so does Len(stdTablaCampo), since neither is trimmed.
                                    ' "ORDERS @TOTAL" gives 13 - 7 = 6 characters, "@TOTAL". That
                                    ' is the same suffix the TextBox case reaches through its Trim
                                    ' calls.
                                    stdKeyCampoTran = Right(stdTablaCampo, Len(stdTablaCampo) - Len(stdTablaTran))
                                    Exit For
                                Else
                                    stdTablaTran = stdTablaTran + stdChar
                                End If
                            Next
                            Dim StdReturn As String
                            ' This keeps all but the first character, which is the "@". "@TOTAL"
                            ' has length 6, so the last 5 characters, "TOTAL", are returned.
                            StdReturn = Right(stdKeyCampoTran, Len(stdKeyCampoTran) - 1)
                            Return StdReturn

                        Else
                            stdKeyCampoTran = ""
                            stdTablaTran = ""
                        End If
                    Catch stdExcepcion As Exception
                        MsgBox(Err.Description)
                    End Try

                ' The class name must match exactly, so this case serves ComboBox only. Classes
                ' named ComboBoxBase or ComboBoxAdv get their own cases further down, and those
                ' trim the tag but not the key type.
                Case "COMBOBOX"
                    Try

                        If (Len(stdControlSelected.Tag) > 10) And (Mid(stdControlSelected.Tag, 4, 1) = stdTipoKey.Trim) Then
                            ' Tag is not trimmed here, nor in the DateTimePicker, CheckBox and
                            ' RadioButton cases, so the cut always falls exactly after the 10th
                            ' character.
                            stdTablaCampo = Right(stdControlSelected.Tag, Len(stdControlSelected.Tag) - 10)
                            ' With a leading space, the untrimmed cut lands one character earlier.
                            ' " ABCKEFGHIJORDERS@TOTAL" (23 characters) keeps its last 13,
                            ' "JORDERS@TOTAL". Only the table text changes, to "JORDERS", so the
                            ' field name is still "TOTAL". Position 4 now holds "C", though, and
                            ' must equal the key type for this to run.
                            For Each stdChar As Char In stdTablaCampo
                                If stdChar = "@" Then
                                    stdKeyCampoTran = Right(stdTablaCampo, Len(stdTablaCampo) - Len(stdTablaTran))
                                    Exit For
                                Else
                                    stdTablaTran = stdTablaTran + stdChar
                                End If
                            Next
                            Dim StdReturn As String
                            ' Trailing tag spaces survive in this case. "ABCKEFGHIJORDERS@TOTAL  "
                            ' (24 characters) leaves "ORDERS@TOTAL  ", and the suffix is its last
                            ' 14 - 6 = 8 characters. The field name returned is "TOTAL  " with
                            ' both spaces, where the TextBox and MaskedTextBox cases return
                            ' "TOTAL".
                            StdReturn = Right(stdKeyCampoTran, Len(stdKeyCampoTran) - 1)
                            Return StdReturn
                        Else
                            stdKeyCampoTran = ""
                            stdTablaTran = ""
                        End If
                    Catch stdExcepcion As Exception
                        MsgBox(Err.Description)
                    End Try
                ' AxMaskedBox, DataGrid and Button are listed with no body, so they behave like
                ' unlisted types and the function returns Nothing.
                Case "AXMASKEDBOX"

                Case "DATAGRID"

                Case "DATETIMEPICKER"
                    ' This comparison uses stdTipoKey without calling Trim, so a Nothing key type
                    ' raises no error. Visual Basic compares Nothing as an empty string, and the
                    ' one-character Mid result never equals it, so the function returns Nothing
                    ' without a message box. The same holds in every case below.
                    Try

                        ' From this case on the key type is compared as passed, without trimming.
                        If (Len(stdControlSelected.Tag) > 10) And (Mid(stdControlSelected.Tag, 4, 1) = stdTipoKey) Then
                            ' This line runs only after the length test has passed, so Len(Tag) -
                            ' 10 is at least 1. An 11-character tag leaves only its final
                            ' character. That character must be "@" for anything but Nothing to
                            ' come back, and the result is then an empty field name.
                            stdTablaCampo = Right(stdControlSelected.Tag, Len(stdControlSelected.Tag) - 10)
                            For Each stdChar As Char In stdTablaCampo
                                If stdChar = "@" Then
                                    stdKeyCampoTran = Right(stdTablaCampo, Len(stdTablaCampo) - Len(stdTablaTran))
                                    Exit For
                                Else
                                    stdTablaTran = stdTablaTran + stdChar
                                End If
                            Next
                            Dim StdReturn As String
                            StdReturn = Right(stdKeyCampoTran, Len(stdKeyCampoTran) - 1)
                            Return StdReturn
                        Else
                            stdKeyCampoTran = ""
                            stdTablaTran = ""
                        End If
                    Catch stdExcepcion As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "CHECKBOX"
                    Try

                        ' Whenever the length test passes, Mid(Tag, 4, 1) yields a single
                        ' character, so only a one-character key type can match. A key type such
                        ' as "KK" never matches, in this case or any other, because Trim removes
                        ' only surrounding spaces.
                        If (Len(stdControlSelected.Tag) > 10) And (Mid(stdControlSelected.Tag, 4, 1) = stdTipoKey) Then
                            stdTablaCampo = Right(stdControlSelected.Tag, Len(stdControlSelected.Tag) - 10)
                            ' Only the first "@" splits. "ABCKEFGHIJORDERS@TOTAL@X" (24
                            ' characters) leaves "ORDERS@TOTAL@X" (14), and stdTablaTran ends as
                            ' "ORDERS" (6). The suffix is the last 8 characters, "@TOTAL@X", and
                            ' "TOTAL@X" is returned.
                            For Each stdChar As Char In stdTablaCampo
                                If stdChar = "@" Then
                                    stdKeyCampoTran = Right(stdTablaCampo, Len(stdTablaCampo) - Len(stdTablaTran))
                                    Exit For
                                Else
                                    stdTablaTran = stdTablaTran + stdChar
                                End If
                            Next
                            Dim StdReturn As String
                            StdReturn = Right(stdKeyCampoTran, Len(stdKeyCampoTran) - 1)
                            Return StdReturn
                        Else
                            stdKeyCampoTran = ""
                            stdTablaTran = ""
                        End If
                    Catch stdExcepcion As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "RADIOBUTTON"
                    Try

                        If (Len(stdControlSelected.Tag) > 10) And (Mid(stdControlSelected.Tag, 4, 1) = stdTipoKey) Then
                            ' An "@" among the first 10 characters never splits, because those
                            ' characters are cut off before the scan. "AB@KEFGHIJORDERS@TOTAL"
                            ' passes with key type "K", since position 4 holds "K", and still
                            ' yields "TOTAL".
                            stdTablaCampo = Right(stdControlSelected.Tag, Len(stdControlSelected.Tag) - 10)
                            For Each stdChar As Char In stdTablaCampo
                                If stdChar = "@" Then
                                    stdKeyCampoTran = Right(stdTablaCampo, Len(stdTablaCampo) - Len(stdTablaTran))
                                    Exit For
                                Else
                                    stdTablaTran = stdTablaTran + stdChar
                                End If
                            Next
                            Dim StdReturn As String
                            StdReturn = Right(stdKeyCampoTran, Len(stdKeyCampoTran) - 1)
                            Return StdReturn
                        Else
                            stdKeyCampoTran = ""
                            stdTablaTran = ""
                        End If
                    Catch stdExcepcion As Exception
                        MsgBox(Err.Description)
                    End Try
                ' TextBoxExt and every case after it, down to GridAwareTextBox, trim the tag
                ' before the cut, as the MaskedTextBox case does. Unlike MaskedTextBox, they
                ' compare the key type as passed.
                Case "TEXTBOXEXT"
                    Try

                        If (Len(stdControlSelected.Tag) > 10) And (Mid(stdControlSelected.Tag, 4, 1) = stdTipoKey) Then
                            stdTablaCampo = Mid(Trim(stdControlSelected.Tag), 11)
                            For Each stdChar As Char In stdTablaCampo
                                If stdChar = "@" Then
                                    stdKeyCampoTran = Right(stdTablaCampo, Len(stdTablaCampo) - Len(stdTablaTran))
                                    Exit For
                                Else
                                    stdTablaTran = stdTablaTran + stdChar
                                End If
                            Next
                            Dim StdReturn As String
                            StdReturn = Right(stdKeyCampoTran, Len(stdKeyCampoTran) - 1)
                            Return StdReturn
                        Else
                            stdKeyCampoTran = ""
                            stdTablaTran = ""
                        End If
                    Catch stdExcepcion As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "CURRENCYTEXTBOX"
                    Try

                        If (Len(stdControlSelected.Tag) > 10) And (Mid(stdControlSelected.Tag, 4, 1) = stdTipoKey) Then
                            ' Trimming before the cut removes trailing tag spaces that the
                            ' ComboBox case keeps. "ABCKEFGHIJORDERS@TOTAL  " becomes
                            ' "ORDERS@TOTAL" here and returns "TOTAL".
                            stdTablaCampo = Mid(Trim(stdControlSelected.Tag), 11)
                            For Each stdChar As Char In stdTablaCampo
                                If stdChar = "@" Then
                                    stdKeyCampoTran = Right(stdTablaCampo, Len(stdTablaCampo) - Len(stdTablaTran))
                                    Exit For
                                Else
                                    stdTablaTran = stdTablaTran + stdChar
                                End If
                            Next
                            Dim StdReturn As String
                            StdReturn = Right(stdKeyCampoTran, Len(stdKeyCampoTran) - 1)
                            Return StdReturn
                        Else
                            stdKeyCampoTran = ""
                            stdTablaTran = ""
                        End If
                    Catch stdExcepcion As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "PERCENTTEXTBOX"
                    Try

                        If (Len(stdControlSelected.Tag) > 10) And (Mid(stdControlSelected.Tag, 4, 1) = stdTipoKey) Then
                            ' The length test sees the untrimmed tag, but the cut works on the
                            ' trimmed one. "ABCKEFGHIJ  " is 12 characters and passes, trimming
                            ' leaves 10, and Mid from position 11 returns "". The loop then never
                            ' runs, the final Right gets a length of -1, and the error is shown
                            ' before Nothing is returned.
                            stdTablaCampo = Mid(Trim(stdControlSelected.Tag), 11)
                            For Each stdChar As Char In stdTablaCampo
                                If stdChar = "@" Then
                                    stdKeyCampoTran = Right(stdTablaCampo, Len(stdTablaCampo) - Len(stdTablaTran))
                                    Exit For
                                Else
                                    stdTablaTran = stdTablaTran + stdChar
                                End If
                            Next
                            Dim StdReturn As String
                            StdReturn = Right(stdKeyCampoTran, Len(stdKeyCampoTran) - 1)
                            Return StdReturn
                        Else
                            stdKeyCampoTran = ""
                            stdTablaTran = ""
                        End If
                    Catch stdExcepcion As Exception
                        MsgBox(Err.Description)
                    End Try
                ' MaskedEditBox is a different class name from MaskedTextBox and gets a different
                ' comparison: the MaskedTextBox case trims the key type, and this one does not.
                Case "MASKEDEDITBOX"
                    Try

                        If (Len(stdControlSelected.Tag) > 10) And (Mid(stdControlSelected.Tag, 4, 1) = stdTipoKey) Then
                            stdTablaCampo = Mid(Trim(stdControlSelected.Tag), 11)
                            For Each stdChar As Char In stdTablaCampo
                                If stdChar = "@" Then
                                    stdKeyCampoTran = Right(stdTablaCampo, Len(stdTablaCampo) - Len(stdTablaTran))
                                    Exit For
                                Else
                                    stdTablaTran = stdTablaTran + stdChar
                                End If
                            Next
                            Dim StdReturn As String
                            StdReturn = Right(stdKeyCampoTran, Len(stdKeyCampoTran) - 1)
                            Return StdReturn
                        Else
                            stdKeyCampoTran = ""
                            stdTablaTran = ""
                        End If
                    Catch stdExcepcion As Exception
                        MsgBox(Err.Description)
                    End Try
                ' Each case keeps its own copy of the scan. Changing the parsing here affects only
                ' controls whose class is named CurrencyEdit, not those handled by the
                ' CurrencyTextBox or PercentTextBox cases.
                Case "CURRENCYEDIT"
                    Try

                        If (Len(stdControlSelected.Tag) > 10) And (Mid(stdControlSelected.Tag, 4, 1) = stdTipoKey) Then
                            stdTablaCampo = Mid(Trim(stdControlSelected.Tag), 11)
                            For Each stdChar As Char In stdTablaCampo
                                If stdChar = "@" Then
                                    stdKeyCampoTran = Right(stdTablaCampo, Len(stdTablaCampo) - Len(stdTablaTran))
                                    Exit For
                                Else
                                    stdTablaTran = stdTablaTran + stdChar
                                End If
                            Next
                            Dim StdReturn As String
                            StdReturn = Right(stdKeyCampoTran, Len(stdKeyCampoTran) - 1)
                            Return StdReturn
                        Else
                            stdKeyCampoTran = ""
                            stdTablaTran = ""
                        End If
                    Catch stdExcepcion As Exception
                        MsgBox(Err.Description)
                    End Try
                ' ComboBoxBase, ComboBoxAdv and ComboBoxAutoComplete are matched by name alone,
                ' separately from the ComboBox case. A tag with trailing spaces returns "TOTAL"
                ' from these cases but "TOTAL  " from a ComboBox.
                Case "COMBOBOXBASE"
                    Try

                        If (Len(stdControlSelected.Tag) > 10) And (Mid(stdControlSelected.Tag, 4, 1) = stdTipoKey) Then
                            stdTablaCampo = Mid(Trim(stdControlSelected.Tag), 11)
                            For Each stdChar As Char In stdTablaCampo
                                If stdChar = "@" Then
                                    stdKeyCampoTran = Right(stdTablaCampo, Len(stdTablaCampo) - Len(stdTablaTran))
                                    Exit For
                                Else
                                    stdTablaTran = stdTablaTran + stdChar
                                End If
                            Next
                            Dim StdReturn As String
                            StdReturn = Right(stdKeyCampoTran, Len(stdKeyCampoTran) - 1)
                            Return StdReturn
                        Else
                            stdKeyCampoTran = ""
                            stdTablaTran = ""
                        End If
                    Catch stdExcepcion As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "COMBODROPDOWN"
                    Try

                        If (Len(stdControlSelected.Tag) > 10) And (Mid(stdControlSelected.Tag, 4, 1) = stdTipoKey) Then
                            stdTablaCampo = Mid(Trim(stdControlSelected.Tag), 11)
                            For Each stdChar As Char In stdTablaCampo
                                If stdChar = "@" Then
                                    stdKeyCampoTran = Right(stdTablaCampo, Len(stdTablaCampo) - Len(stdTablaTran))
                                    Exit For
                                Else
                                    stdTablaTran = stdTablaTran + stdChar
                                End If
                            Next
                            Dim StdReturn As String
                            StdReturn = Right(stdKeyCampoTran, Len(stdKeyCampoTran) - 1)
                            Return StdReturn
                        Else
                            stdKeyCampoTran = ""
                            stdTablaTran = ""
                        End If
                    Catch stdExcepcion As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "COMBOBOXADV"
                    Try

                        If (Len(stdControlSelected.Tag) > 10) And (Mid(stdControlSelected.Tag, 4, 1) = stdTipoKey) Then
                            stdTablaCampo = Mid(Trim(stdControlSelected.Tag), 11)
                            For Each stdChar As Char In stdTablaCampo
                                If stdChar = "@" Then
                                    stdKeyCampoTran = Right(stdTablaCampo, Len(stdTablaCampo) - Len(stdTablaTran))
                                    Exit For
                                Else
                                    stdTablaTran = stdTablaTran + stdChar
                                End If
                            Next
                            Dim StdReturn As String
                            StdReturn = Right(stdKeyCampoTran, Len(stdKeyCampoTran) - 1)
                            Return StdReturn
                        Else
                            stdKeyCampoTran = ""
                            stdTablaTran = ""
                        End If
                    Catch stdExcepcion As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "COMBOBOXAUTOCOMPLETE"
                    Try

                        If (Len(stdControlSelected.Tag) > 10) And (Mid(stdControlSelected.Tag, 4, 1) = stdTipoKey) Then
                            stdTablaCampo = Mid(Trim(stdControlSelected.Tag), 11)
                            For Each stdChar As Char In stdTablaCampo
                                If stdChar = "@" Then
                                    stdKeyCampoTran = Right(stdTablaCampo, Len(stdTablaCampo) - Len(stdTablaTran))
                                    Exit For
                                Else
                                    stdTablaTran = stdTablaTran + stdChar
                                End If
                            Next
                            Dim StdReturn As String
                            StdReturn = Right(stdKeyCampoTran, Len(stdKeyCampoTran) - 1)
                            Return StdReturn
                        Else
                            stdKeyCampoTran = ""
                            stdTablaTran = ""
                        End If
                    Catch stdExcepcion As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "MULTICOLUMNCOMBOBOX"
                    Try

                        If (Len(stdControlSelected.Tag) > 10) And (Mid(stdControlSelected.Tag, 4, 1) = stdTipoKey) Then
                            stdTablaCampo = Mid(Trim(stdControlSelected.Tag), 11)
                            For Each stdChar As Char In stdTablaCampo
                                If stdChar = "@" Then
                                    stdKeyCampoTran = Right(stdTablaCampo, Len(stdTablaCampo) - Len(stdTablaTran))
                                    Exit For
                                Else
                                    stdTablaTran = stdTablaTran + stdChar
                                End If
                            Next
                            Dim StdReturn As String
                            StdReturn = Right(stdKeyCampoTran, Len(stdKeyCampoTran) - 1)
                            Return StdReturn
                        Else
                            stdKeyCampoTran = ""
                            stdTablaTran = ""
                        End If
                    Catch stdExcepcion As Exception
                        MsgBox(Err.Description)
                    End Try
                ' DateTimePickerAdv trims the tag, while the DateTimePicker case does not. Both
                ' compare the key type untrimmed, so their results can differ only when the tag
                ' has surrounding spaces.
                Case "DATETIMEPICKERADV"
                    Try

                        If (Len(stdControlSelected.Tag) > 10) And (Mid(stdControlSelected.Tag, 4, 1) = stdTipoKey) Then
                            stdTablaCampo = Mid(Trim(stdControlSelected.Tag), 11)
                            For Each stdChar As Char In stdTablaCampo
                                If stdChar = "@" Then
                                    stdKeyCampoTran = Right(stdTablaCampo, Len(stdTablaCampo) - Len(stdTablaTran))
                                    Exit For
                                Else
                                    stdTablaTran = stdTablaTran + stdChar
                                End If
                            Next
                            Dim StdReturn As String
                            StdReturn = Right(stdKeyCampoTran, Len(stdKeyCampoTran) - 1)
                            Return StdReturn
                        Else
                            stdKeyCampoTran = ""
                            stdTablaTran = ""
                        End If
                    Catch stdExcepcion As Exception
                        MsgBox(Err.Description)
                    End Try
                ' CheckBoxAdv likewise differs from CheckBox only through the trimmed tag. The
                ' same holds for RadioButtonAdv against RadioButton.
                Case "CHECKBOXADV"
                    Try

                        If (Len(stdControlSelected.Tag) > 10) And (Mid(stdControlSelected.Tag, 4, 1) = stdTipoKey) Then
                            stdTablaCampo = Mid(Trim(stdControlSelected.Tag), 11)
                            For Each stdChar As Char In stdTablaCampo
                                If stdChar = "@" Then
                                    stdKeyCampoTran = Right(stdTablaCampo, Len(stdTablaCampo) - Len(stdTablaTran))
                                    Exit For
                                Else
                                    stdTablaTran = stdTablaTran + stdChar
                                End If
                            Next
                            Dim StdReturn As String
                            StdReturn = Right(stdKeyCampoTran, Len(stdKeyCampoTran) - 1)
                            Return StdReturn
                        Else
                            stdKeyCampoTran = ""
                            stdTablaTran = ""
                        End If
                    Catch stdExcepcion As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "RADIOBUTTONADV"
                    Try

                        If (Len(stdControlSelected.Tag) > 10) And (Mid(stdControlSelected.Tag, 4, 1) = stdTipoKey) Then
                            stdTablaCampo = Mid(Trim(stdControlSelected.Tag), 11)
                            For Each stdChar As Char In stdTablaCampo
                                If stdChar = "@" Then
                                    stdKeyCampoTran = Right(stdTablaCampo, Len(stdTablaCampo) - Len(stdTablaTran))
                                    Exit For
                                Else
                                    stdTablaTran = stdTablaTran + stdChar
                                End If
                            Next
                            Dim StdReturn As String
                            StdReturn = Right(stdKeyCampoTran, Len(stdKeyCampoTran) - 1)
                            Return StdReturn
                        Else
                            stdKeyCampoTran = ""
                            stdTablaTran = ""
                        End If
                    Catch stdExcepcion As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "MONTHCALENDARADV"
                    Try

                        If (Len(stdControlSelected.Tag) > 10) And (Mid(stdControlSelected.Tag, 4, 1) = stdTipoKey) Then
                            stdTablaCampo = Mid(Trim(stdControlSelected.Tag), 11)
                            For Each stdChar As Char In stdTablaCampo
                                If stdChar = "@" Then
                                    stdKeyCampoTran = Right(stdTablaCampo, Len(stdTablaCampo) - Len(stdTablaTran))
                                    Exit For
                                Else
                                    stdTablaTran = stdTablaTran + stdChar
                                End If
                            Next
                            Dim StdReturn As String
                            StdReturn = Right(stdKeyCampoTran, Len(stdKeyCampoTran) - 1)
                            Return StdReturn
                        Else
                            stdKeyCampoTran = ""
                            stdTablaTran = ""
                        End If
                    Catch stdExcepcion As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "FONTCOMBOBOX"
                    Try

                        If (Len(stdControlSelected.Tag) > 10) And (Mid(stdControlSelected.Tag, 4, 1) = stdTipoKey) Then
                            stdTablaCampo = Mid(Trim(stdControlSelected.Tag), 11)
                            For Each stdChar As Char In stdTablaCampo
                                If stdChar = "@" Then
                                    stdKeyCampoTran = Right(stdTablaCampo, Len(stdTablaCampo) - Len(stdTablaTran))
                                    Exit For
                                Else
                                    stdTablaTran = stdTablaTran + stdChar
                                End If
                            Next
                            Dim StdReturn As String
                            StdReturn = Right(stdKeyCampoTran, Len(stdKeyCampoTran) - 1)
                            Return StdReturn
                        Else
                            stdKeyCampoTran = ""
                            stdTablaTran = ""
                        End If
                    Catch stdExcepcion As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "FONTLISTBOX"
                    Try

                        If (Len(stdControlSelected.Tag) > 10) And (Mid(stdControlSelected.Tag, 4, 1) = stdTipoKey) Then
                            stdTablaCampo = Mid(Trim(stdControlSelected.Tag), 11)
                            For Each stdChar As Char In stdTablaCampo
                                If stdChar = "@" Then
                                    stdKeyCampoTran = Right(stdTablaCampo, Len(stdTablaCampo) - Len(stdTablaTran))
                                    Exit For
                                Else
                                    stdTablaTran = stdTablaTran + stdChar
                                End If
                            Next
                            Dim StdReturn As String
                            StdReturn = Right(stdKeyCampoTran, Len(stdKeyCampoTran) - 1)
                            Return StdReturn
                        Else
                            stdKeyCampoTran = ""
                            stdTablaTran = ""
                        End If
                    Catch stdExcepcion As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "TRACKBAREX"
                    Try

                        If (Len(stdControlSelected.Tag) > 10) And (Mid(stdControlSelected.Tag, 4, 1) = stdTipoKey) Then
                            stdTablaCampo = Mid(Trim(stdControlSelected.Tag), 11)
                            For Each stdChar As Char In stdTablaCampo
                                If stdChar = "@" Then
                                    ' The suffix starts at the first "@" even when another "@"
                                    ' follows it at once. For "ABCKEFGHIJ@@X", the remainder "@@X"
                                    ' leaves stdTablaTran with length 0, the suffix is all 3
                                    ' characters, and "@X" is returned.
                                    stdKeyCampoTran = Right(stdTablaCampo, Len(stdTablaCampo) - Len(stdTablaTran))
                                    Exit For
                                Else
                                    stdTablaTran = stdTablaTran + stdChar
                                End If
                            Next
                            Dim StdReturn As String
                            StdReturn = Right(stdKeyCampoTran, Len(stdKeyCampoTran) - 1)
                            Return StdReturn
                        Else
                            stdKeyCampoTran = ""
                            stdTablaTran = ""
                        End If
                    Catch stdExcepcion As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "DOMAINUPDOWNEXT"
                    Try

                        If (Len(stdControlSelected.Tag) > 10) And (Mid(stdControlSelected.Tag, 4, 1) = stdTipoKey) Then
                            stdTablaCampo = Mid(Trim(stdControlSelected.Tag), 11)
                            For Each stdChar As Char In stdTablaCampo
                                If stdChar = "@" Then
                                    stdKeyCampoTran = Right(stdTablaCampo, Len(stdTablaCampo) - Len(stdTablaTran))
                                    Exit For
                                Else
                                    stdTablaTran = stdTablaTran + stdChar
                                End If
                            Next
                            Dim StdReturn As String
                            StdReturn = Right(stdKeyCampoTran, Len(stdKeyCampoTran) - 1)
                            Return StdReturn
                        Else
                            stdKeyCampoTran = ""
                            stdTablaTran = ""
                        End If
                    Catch stdExcepcion As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "COLORUICONTROL"
                    Try

                        If (Len(stdControlSelected.Tag) > 10) And (Mid(stdControlSelected.Tag, 4, 1) = stdTipoKey) Then
                            stdTablaCampo = Mid(Trim(stdControlSelected.Tag), 11)
                            For Each stdChar As Char In stdTablaCampo
                                If stdChar = "@" Then
                                    stdKeyCampoTran = Right(stdTablaCampo, Len(stdTablaCampo) - Len(stdTablaTran))
                                    Exit For
                                Else
                                    stdTablaTran = stdTablaTran + stdChar
                                End If
                            Next
                            Dim StdReturn As String
                            StdReturn = Right(stdKeyCampoTran, Len(stdKeyCampoTran) - 1)
                            Return StdReturn
                        Else
                            stdKeyCampoTran = ""
                            stdTablaTran = ""
                        End If
                    Catch stdExcepcion As Exception
                        MsgBox(Err.Description)
                    End Try
                ' GridAwareTextBox is the last case with a body. Its parse matches the TextBoxExt
                ' case, so the same tag and key type give the same field name for either class.
                Case "GRIDAWARETEXTBOX"
                    Try

                        If (Len(stdControlSelected.Tag) > 10) And (Mid(stdControlSelected.Tag, 4, 1) = stdTipoKey) Then
                            stdTablaCampo = Mid(Trim(stdControlSelected.Tag), 11)
                            For Each stdChar As Char In stdTablaCampo
                                If stdChar = "@" Then
                                    stdKeyCampoTran = Right(stdTablaCampo, Len(stdTablaCampo) - Len(stdTablaTran))
                                    Exit For
                                Else
                                    stdTablaTran = stdTablaTran + stdChar
                                End If
                            Next
                            Dim StdReturn As String
                            StdReturn = Right(stdKeyCampoTran, Len(stdKeyCampoTran) - 1)
                            Return StdReturn
                        Else
                            stdKeyCampoTran = ""
                            stdTablaTran = ""
                        End If
                    Catch stdExcepcion As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "BUTTON"

            End Select

        Catch stdExcepcion As Exception
        End Try

        ' Every path that does not return a field name ends here: no match, an empty case, a short
        ' tag, a key type mismatch, or a caught error.
        Return Nothing
    End Function

End Module
