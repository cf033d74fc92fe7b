' Reads the value of one form control when the control's Tag says it is bound to a given table and
' field. The runtime type name of the control picks a branch. Most branches then run the same
' three steps: check the Tag header, split the rest of the Tag at the first '@' into a table part
' and a field part, and compare both parts with the arguments without regard to case. On a match,
' a branch returns the control's value. Text controls convert their Text by the type letter at the
' start of the Tag, and date, check and radio controls read Value or Checked. Errors inside a
' branch are shown in a message box, and any path that sets no value returns Nothing.
Imports System.ComponentModel
Imports System.Math
Partial Module ModuloControl
    ''' <summary>
    ''' Returns the value bound to bcStrNombreTabla and scdNombreCampo if scdControlSelected is
    ''' tagged for them, and Nothing otherwise. There is no As clause, so the result is an Object: a
    ''' Double, Int32, String, Boolean or Date, depending on the branch and the type letter.
    ''' scdTipoKeyTablas and scdTipoKeyCampos are the two characters accepted at position 4 of the
    ''' Tag, and either one passes. scdNombreCampo must include the leading '@', because the field
    ''' part cut from the Tag keeps it. Table and field are compared in upper case, so "orders"
    ''' matches "ORDERS".
    ''' </summary>
    Public Function SetDataControlsKeyCtrlDetail(ByVal scdControlSelected As System.Windows.Forms.Control, ByVal bcStrNombreTabla As String, ByVal scdNombreCampo As String, ByVal scdTipoKeyTablas As String, ByVal scdTipoKeyCampos As String)
        ' Holds the Tag text from the first '@' to its end, '@' included. It stays "" when the
        ' name part has no '@'.
        Dim lvStrAttributo As String = ""
        ' Collects the Tag characters after the 10-character header up to the first '@'. These
        ' form the table name compared with bcStrNombreTabla.
        Dim lvStrNombreTabla As String = ""
        Dim lvStrTmp As String = ""
        ' The single result slot, starting as Nothing. A mismatch, a failed gate, an empty or
        ' excluded Text, or an error caught in a branch leaves it unset, so each of those paths
        ' returns Nothing through the final Return.
        Dim lvTmpValue As Object = Nothing
        ' This outer Try has an empty Catch. An exception outside the per-branch Try blocks, such
        ' as GetType on a Nothing control, is absorbed silently and the function returns Nothing
        ' without a message.
        Try


            ' Matches the exact runtime class name, upper-cased with the invariant culture, not
            ' its base classes. A subclass of TextBox named differently matches no Case and
            ' returns Nothing. A new control type needs its own Case here before it can be read.
            Select Case scdControlSelected.GetType.Name.ToUpperInvariant

                Case "TEXTBOX"
                    ' The gate ahead needs a Tag longer than 10 characters, an 'S' at position 3,
                    ' and at position 4 one of the two key characters passed in. A Tag of Nothing
                    ' has length 0 and fails. Controls that fail are not bound to a key field of
                    ' the requested kind and yield Nothing.
                    Try


                        '-------
                        If (Len(scdControlSelected.Tag) > 10) And (Mid(scdControlSelected.Tag, 3, 1) = "S") And ((Mid(scdControlSelected.Tag, 4, 1) = scdTipoKeyCampos) Or (Mid(scdControlSelected.Tag, 4, 1) = scdTipoKeyTablas)) Then
                        Else
                            ' Resetting the locals before the jump has no effect on the result.
                            ' The GoTo leaves both the Try and the Select and lands on the final
                            ' Return with lvTmpValue still Nothing.
                            lvStrAttributo = ""
                            lvStrNombreTabla = ""
                            GoTo ExitSetDataControlsKeyCtrlDetail
                        End If

                        ' The first 10 characters are the header, and Mid keeps the rest of the
                        ' trimmed Tag, so the name part starts at character 11. Example:
                        ' "DASK000000ORDERS@TOTAL" has 22 characters, and Mid(..., 11) gives
                        ' "ORDERS@TOTAL".
                        lvStrTmp = Microsoft.VisualBasic.Mid(Microsoft.VisualBasic.Trim(CType(scdControlSelected.Tag, String)), 11)

                        ' Walks the name part one character at a time, adding each to
                        ' lvStrNombreTabla until the first '@'. Later '@' characters stay inside
                        ' the field part. Example: "T@A@B" gives table "T" and field "@A@B".
                        For Each lvChar As Char In lvStrTmp
                            If CStr(lvChar) = "@" Then
                                ' Right keeps the last (total length minus table length)
                                ' characters, so the '@' stays. Example: "ORDERS@TOTAL" has 12
                                ' characters and the table "ORDERS" has 6, so Right(…, 6) gives
                                ' "@TOTAL". That is why scdNombreCampo must be passed as "@TOTAL",
                                ' not "TOTAL".
                                lvStrAttributo = Microsoft.VisualBasic.Right(lvStrTmp, Len(lvStrTmp) - Len(lvStrNombreTabla))
                                Exit For
                            Else
                                ' If no '@' appears, the whole name part becomes the table name
                                ' and lvStrAttributo stays "". Such a Tag matches only when
                                ' scdNombreCampo is "".
                                lvStrNombreTabla = lvStrNombreTabla & lvChar
                            End If
                        Next

                        ' Both comparisons must hold, and And evaluates both. A Nothing
                        ' bcStrNombreTabla or scdNombreCampo throws on ToUpper inside this Try, so
                        ' the user sees a message box and gets Nothing back.
                        If (lvStrNombreTabla.ToUpper = bcStrNombreTabla.ToUpper) And (lvStrAttributo.ToUpper = scdNombreCampo.ToUpper) Then
                            ' The type letter is the first character of the untrimmed Tag,
                            ' upper-cased so "d" and "D" act alike. A letter other than D, I, S or
                            ' B picks no case, and the function returns Nothing even though the
                            ' control matched.
                            Select Case Left(scdControlSelected.Tag, 1).ToUpper
                                ' Double field: the texts "0.00" and "" both count as no value and
                                ' give Nothing, so a zero shown as "0.00" is not returned as 0.
                                ' Other zero spellings such as "0" or "0.0" pass and convert to
                                ' 0.0.
                                Case "D"
                                    '-- Campo de tipo Double
                                    If (scdControlSelected.Text <> "0.00") And (scdControlSelected.Text <> "") Then
                                        ' CDbl converts the text by the current culture. Text such
                                        ' as "12.50" gives 12.5 where '.' is the decimal
                                        ' separator. Text that is not a number throws
                                        ' InvalidCastException, which the Catch below reports.
                                        lvTmpValue = CDbl(scdControlSelected.Text)
                                    End If
                                ' Integer field: any non-empty text is converted. Unlike the
                                ' Double case, "0" is not excluded, so "0" gives 0.
                                Case "I"
                                    '-- Campo de tipo Int
                                    If (scdControlSelected.Text <> "") Then
                                        ' The conversion target is Double, so the boxed result is
                                        ' a Double. For example "42" gives 42.0 and "3.7" gives
                                        ' 3.7, with no rounding to a whole number.
                                        lvTmpValue = CType(scdControlSelected.Text, Double)
                                    End If
                                ' String field: an empty Text gives Nothing rather than "", so a
                                ' caller cannot tell an empty box from an unmatched control.
                                ' Spaces around the text are kept in this branch.
                                Case "S"
                                    '-- Campo de tipo String
                                    If (scdControlSelected.Text <> "") Then
                                        lvTmpValue = scdControlSelected.Text.ToString
                                    End If
                                ' Boolean field: CBool accepts "True" or "False" in any case, and
                                ' numeric strings too, where "0" gives False and "1" or "-2" give
                                ' True. Any other text throws and is reported by the Catch.
                                Case "B"
                                    '-- Campo de tipo Boolean
                                    If (scdControlSelected.Text <> "") Then
                                        lvTmpValue = CBool(scdControlSelected.Text)
                                    End If
                            End Select

                            '-- Campo enlazado el Control.
                            Return lvTmpValue
                        End If

                        ' Reached only when the gate passed but the table or field differs.
                        ' Execution then leaves the Select and returns Nothing through the final
                        ' Return.
                        lvStrAttributo = ""
                        lvStrNombreTabla = ""
                        '-------

                    Catch ex As Exception
                        ' Inside a Catch, Err holds the caught exception, so the message box shows
                        ' its message. The function does not rethrow. It continues to the final
                        ' Return, and lvTmpValue is still Nothing because each assignment comes
                        ' after its conversion.
                        MsgBox(Err.Description)
                    End Try
                Case "MASKEDTEXTBOX"
                    Try


                        '-------
                        If (Len(scdControlSelected.Tag) > 10) And (Mid(scdControlSelected.Tag, 3, 1) = "S") And ((Mid(scdControlSelected.Tag, 4, 1) = scdTipoKeyCampos) Or (Mid(scdControlSelected.Tag, 4, 1) = scdTipoKeyTablas)) Then
                        Else
                            lvStrAttributo = ""
                            lvStrNombreTabla = ""
                            GoTo ExitSetDataControlsKeyCtrlDetail
                        End If

                        ' Trimming the whole Tag before cutting off the 10-character header drops
                        ' trailing spaces from the field part. A Tag ending in "@TOTAL  " still
                        ' matches "@TOTAL".
                        lvStrTmp = Microsoft.VisualBasic.Mid(Microsoft.VisualBasic.Trim(CType(scdControlSelected.Tag, String)), 11)

                        For Each lvChar As Char In lvStrTmp
                            If CStr(lvChar) = "@" Then
                                ' With "CLIENTES@NOMBRE" the table part is 8 characters out of 15,
                                ' so the field part is the last 7, "@NOMBRE".
                                lvStrAttributo = Microsoft.VisualBasic.Right(lvStrTmp, Len(lvStrTmp) - Len(lvStrNombreTabla))
                                Exit For
                            Else
                                lvStrNombreTabla = lvStrNombreTabla & lvChar
                            End If
                        Next

                        If (lvStrNombreTabla.ToUpper = bcStrNombreTabla.ToUpper) And (lvStrAttributo.ToUpper = scdNombreCampo.ToUpper) Then
                            Select Case Left(scdControlSelected.Tag, 1).ToUpper
                                Case "D"
                                    '-- Campo de tipo Double
                                    If (scdControlSelected.Text <> "0.00") And (scdControlSelected.Text <> "") Then
                                        lvTmpValue = CDbl(scdControlSelected.Text)
                                    End If
                                Case "I"
                                    '-- Campo de tipo Int
                                    If (scdControlSelected.Text <> "") Then
                                        lvTmpValue = CType(scdControlSelected.Text, Double)
                                    End If
                                Case "S"
                                    '-- Campo de tipo String
                                    If (scdControlSelected.Text <> "") Then
                                        lvTmpValue = scdControlSelected.Text.ToString
                                    End If
                                ' The Boolean letter returns the raw Text string here with no
                                ' conversion and no empty check. An empty mask returns "" rather
                                ' than Nothing, and callers get a String such as "True", not a
                                ' Boolean.
                                Case "B"
                                    '-- Campo de tipo Boolean
                                    lvTmpValue = scdControlSelected.Text
                            End Select

                            '-- Campo enlazado el Control.
                            Return lvTmpValue
                        End If

                        ' A mismatch falls out of this Case, and the function returns Nothing.
                        lvStrAttributo = ""
                        lvStrNombreTabla = ""
                        '-------

                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' Differs from the TEXTBOX branch in four ways. The name part is cut with Right
                ' and not trimmed, the Double case excludes only "", the String case trims the
                ' text, and the Boolean case returns the raw Text.
                Case "COMBOBOX"  '-- Mejorado para ser entendido
                    Try


                        '-------
                        If (Len(scdControlSelected.Tag) > 10) And (Mid(scdControlSelected.Tag, 3, 1) = "S") And ((Mid(scdControlSelected.Tag, 4, 1) = scdTipoKeyCampos) Or (Mid(scdControlSelected.Tag, 4, 1) = scdTipoKeyTablas)) Then
                        Else
                            lvStrAttributo = ""
                            lvStrNombreTabla = ""
                            GoTo ExitSetDataControlsKeyCtrlDetail
                        End If

                        ' Right(Tag, Len − 10) keeps everything after the 10-character header
                        ' without trimming. Trailing spaces in the Tag stay in the field part:
                        ' "SASK000000T@F " gives "@F ", which matches only a scdNombreCampo of "@F
                        ' ".
                        lvStrTmp = Microsoft.VisualBasic.Right(CType(scdControlSelected.Tag, String), Len(scdControlSelected.Tag) - 10)

                        For Each lvChar As Char In lvStrTmp
                            If CStr(lvChar) = "@" Then
                                ' Same split rule as above: the field part keeps its '@' and
                                ' everything after it.
                                lvStrAttributo = Microsoft.VisualBasic.Right(lvStrTmp, Len(lvStrTmp) - Len(lvStrNombreTabla))
                                Exit For
                            Else
                                lvStrNombreTabla = lvStrNombreTabla & lvChar
                            End If
                        Next

                        ' The comparison is the same as in the other branches. The result type
                        ' comes from the Tag letter, not from the combo's items.
                        If (lvStrNombreTabla.ToUpper = bcStrNombreTabla.ToUpper) And (lvStrAttributo.ToUpper = scdNombreCampo.ToUpper) Then
                            Select Case Left(scdControlSelected.Tag, 1).ToUpper
                                ' In this branch "0.00" is not treated as empty. A combo showing
                                ' "0.00" returns 0.0, while an empty combo returns Nothing.
                                Case "D"
                                    '-- Campo de tipo Double
                                    If (scdControlSelected.Text <> "") Then
                                        ' Converts the displayed Text, not a selected value or
                                        ' item object. A combo showing "1,5" converts by the
                                        ' current culture's separators.
                                        lvTmpValue = CDbl(scdControlSelected.Text)
                                    End If
                                Case "I"
                                    '-- Campo de tipo Int
                                    If (scdControlSelected.Text <> "") Then
                                        lvTmpValue = CType(scdControlSelected.Text, Double)
                                    End If
                                Case "S"
                                    '-- Campo de tipo String
                                    If (scdControlSelected.Text <> "") Then
                                        ' Spaces around the text are removed, so "  ABC " gives
                                        ' "ABC". Text made only of spaces gives "" rather than
                                        ' Nothing, because the empty check runs before trimming.
                                        lvTmpValue = scdControlSelected.Text.ToString.Trim
                                    End If
                                ' As in the masked branch, the Boolean letter yields the Text
                                ' string unchanged, including "" for an empty combo.
                                Case "B"
                                    '-- Campo de tipo Boolean
                                    lvTmpValue = scdControlSelected.Text
                            End Select

                            '-- Campo enlazado el Control.
                            Return lvTmpValue
                        End If

                        lvStrAttributo = ""
                        lvStrNombreTabla = ""
                        '-------

                    Catch ex As Exception
                        ' Conversion errors, such as "abc" under letter D, end here and produce
                        ' Nothing after the message box.
                        MsgBox(Err.Description)
                    End Try
                Case "AXMASKEDBOX"  '-- no mejorado
                    Try

                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "DATAGRID"  '-- no mejorado
                    Try


                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' Uses the untrimmed Right cut like the COMBOBOX branch. On a match it ignores the
                ' Tag's type letter and always returns the picker's Value.
                Case "DATETIMEPICKER"  '-- Mejorado
                    Try
                        '-------
                        If (Len(scdControlSelected.Tag) > 10) And (Mid(scdControlSelected.Tag, 3, 1) = "S") And ((Mid(scdControlSelected.Tag, 4, 1) = scdTipoKeyCampos) Or (Mid(scdControlSelected.Tag, 4, 1) = scdTipoKeyTablas)) Then
                        Else
                            lvStrAttributo = ""
                            lvStrNombreTabla = ""
                            GoTo ExitSetDataControlsKeyCtrlDetail
                        End If

                        ' For a DATETIMEPICKER, a trailing space in the Tag would become part of
                        ' the field name, because nothing trims it.
                        lvStrTmp = Microsoft.VisualBasic.Right(CType(scdControlSelected.Tag, String), Len(scdControlSelected.Tag) - 10)

                        For Each lvChar As Char In lvStrTmp
                            If CStr(lvChar) = "@" Then
                                lvStrAttributo = Microsoft.VisualBasic.Right(lvStrTmp, Len(lvStrTmp) - Len(lvStrNombreTabla))
                                Exit For
                            Else
                                lvStrNombreTabla = lvStrNombreTabla & lvChar
                            End If
                        Next

                        ' The cast inside this block needs a control that is a DateTimePicker or
                        ' derives from one. Otherwise InvalidCastException is shown by the Catch.
                        If (lvStrNombreTabla.ToUpper = bcStrNombreTabla.ToUpper) And (lvStrAttributo.ToUpper = scdNombreCampo.ToUpper) Then
                            '-- Campo enlazado el Control.

                            lvTmpValue = CType(scdControlSelected, Windows.Forms.DateTimePicker).Value

                            ' Returns the boxed Date from Value. A picker always has a Value, so a
                            ' matched picker never yields Nothing here, even if the user left it
                            ' unchanged.
                            Return lvTmpValue
                        End If

                        lvStrAttributo = ""
                        lvStrNombreTabla = ""
                        '-------

                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' Untrimmed Right cut like COMBOBOX. On a match the result is the Checked state,
                ' whatever the type letter.
                Case "CHECKBOX"
                    Try

                        '-------
                        If (Len(scdControlSelected.Tag) > 10) And (Mid(scdControlSelected.Tag, 3, 1) = "S") And ((Mid(scdControlSelected.Tag, 4, 1) = scdTipoKeyCampos) Or (Mid(scdControlSelected.Tag, 4, 1) = scdTipoKeyTablas)) Then
                        Else
                            lvStrAttributo = ""
                            lvStrNombreTabla = ""
                            GoTo ExitSetDataControlsKeyCtrlDetail
                        End If

                        ' Example: Tag "BASK000000USERS@ACTIVE" (22 characters) keeps its last 12,
                        ' "USERS@ACTIVE", which splits into "USERS" and "@ACTIVE".
                        lvStrTmp = Microsoft.VisualBasic.Right(CType(scdControlSelected.Tag, String), Len(scdControlSelected.Tag) - 10)

                        For Each lvChar As Char In lvStrTmp
                            If CStr(lvChar) = "@" Then
                                lvStrAttributo = Microsoft.VisualBasic.Right(lvStrTmp, Len(lvStrTmp) - Len(lvStrNombreTabla))
                                Exit For
                            Else
                                lvStrNombreTabla = lvStrNombreTabla & lvChar
                            End If
                        Next

                        If (lvStrNombreTabla.ToUpper = bcStrNombreTabla.ToUpper) And (lvStrAttributo.ToUpper = scdNombreCampo.ToUpper) Then
                            ' Returns a Boolean, so an unchecked box gives False, not Nothing. The
                            ' indeterminate state of a three-state box also reads as Checked,
                            ' because Checked is true for it.
                            lvTmpValue = CType(scdControlSelected, Windows.Forms.CheckBox).Checked

                            Return lvTmpValue
                        End If

                        lvStrAttributo = ""
                        lvStrNombreTabla = ""
                        '-------

                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' Same steps as CHECKBOX. Each radio button is matched and read alone, so a group
                ' bound to one field is settled by whichever button the caller passes.
                Case "RADIOBUTTON"
                    Try


                        '-------
                        If (Len(scdControlSelected.Tag) > 10) And (Mid(scdControlSelected.Tag, 3, 1) = "S") And ((Mid(scdControlSelected.Tag, 4, 1) = scdTipoKeyCampos) Or (Mid(scdControlSelected.Tag, 4, 1) = scdTipoKeyTablas)) Then
                        Else
                            lvStrAttributo = ""
                            lvStrNombreTabla = ""
                            GoTo ExitSetDataControlsKeyCtrlDetail
                        End If

                        lvStrTmp = Microsoft.VisualBasic.Right(CType(scdControlSelected.Tag, String), Len(scdControlSelected.Tag) - 10)

                        For Each lvChar As Char In lvStrTmp
                            If CStr(lvChar) = "@" Then
                                lvStrAttributo = Microsoft.VisualBasic.Right(lvStrTmp, Len(lvStrTmp) - Len(lvStrNombreTabla))
                                Exit For
                            Else
                                lvStrNombreTabla = lvStrNombreTabla & lvChar
                            End If
                        Next

                        If (lvStrNombreTabla.ToUpper = bcStrNombreTabla.ToUpper) And (lvStrAttributo.ToUpper = scdNombreCampo.ToUpper) Then
                            ' Boxes the button's Checked flag. An unselected option returns False,
                            ' not Nothing.
                            lvTmpValue = CType(scdControlSelected, Windows.Forms.RadioButton).Checked

                            Return lvTmpValue
                        End If

                        lvStrAttributo = ""
                        lvStrNombreTabla = ""
                        '-------

                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try

                Case "TEXTBOXEXT"  '-- Mejorado para ser entendido
                    Try


                        '-------
                        If (Len(scdControlSelected.Tag) > 10) And (Mid(scdControlSelected.Tag, 3, 1) = "S") And ((Mid(scdControlSelected.Tag, 4, 1) = scdTipoKeyCampos) Or (Mid(scdControlSelected.Tag, 4, 1) = scdTipoKeyTablas)) Then
                        Else
                            lvStrAttributo = ""
                            lvStrNombreTabla = ""
                            GoTo ExitSetDataControlsKeyCtrlDetail
                        End If

                        ' Mid from position 11 of the trimmed Tag gives the part after the
                        ' 10-character header. A header-only Tag cannot get here, because the gate
                        ' needs more than 10 characters.
                        lvStrTmp = Microsoft.VisualBasic.Mid(Microsoft.VisualBasic.Trim(CType(scdControlSelected.Tag, String)), 11)

                        For Each lvChar As Char In lvStrTmp
                            If CStr(lvChar) = "@" Then
                                lvStrAttributo = Microsoft.VisualBasic.Right(lvStrTmp, Len(lvStrTmp) - Len(lvStrNombreTabla))
                                Exit For
                            Else
                                lvStrNombreTabla = lvStrNombreTabla & lvChar
                            End If
                        Next

                        If (lvStrNombreTabla.ToUpper = bcStrNombreTabla.ToUpper) And (lvStrAttributo.ToUpper = scdNombreCampo.ToUpper) Then
                            Select Case Left(scdControlSelected.Tag, 1).ToUpper
                                Case "D"
                                    '-- Campo de tipo Double
                                    If (scdControlSelected.Text <> "0.00") And (scdControlSelected.Text <> "") Then
                                        lvTmpValue = CDbl(scdControlSelected.Text)
                                    End If
                                Case "I"
                                    '-- Campo de tipo Int
                                    If (scdControlSelected.Text <> "") Then
                                        lvTmpValue = CType(scdControlSelected.Text, Double)
                                    End If
                                Case "S"
                                    '-- Campo de tipo String
                                    If (scdControlSelected.Text <> "") Then
                                        lvTmpValue = scdControlSelected.Text.ToString
                                    End If
                                Case "B"
                                    '-- Campo de tipo Boolean
                                    If (scdControlSelected.Text <> "") Then
                                        ' Non-empty text other than a Boolean word or a number,
                                        ' for example "yes", throws and is reported. The function
                                        ' then returns Nothing.
                                        lvTmpValue = CType(scdControlSelected.Text, Boolean)
                                    End If
                            End Select

                            '-- Campo enlazado el Control.
                            Return lvTmpValue
                        End If

                        lvStrAttributo = ""
                        lvStrNombreTabla = ""
                        '-------
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "CURRENCYTEXTBOX"  '-- Mejorado para ser entendido
                    Try


                        '-------
                        If (Len(scdControlSelected.Tag) > 10) And (Mid(scdControlSelected.Tag, 3, 1) = "S") And ((Mid(scdControlSelected.Tag, 4, 1) = scdTipoKeyCampos) Or (Mid(scdControlSelected.Tag, 4, 1) = scdTipoKeyTablas)) Then
                        Else
                            lvStrAttributo = ""
                            lvStrNombreTabla = ""
                            GoTo ExitSetDataControlsKeyCtrlDetail
                        End If

                        lvStrTmp = Microsoft.VisualBasic.Mid(Microsoft.VisualBasic.Trim(CType(scdControlSelected.Tag, String)), 11)

                        For Each lvChar As Char In lvStrTmp
                            If CStr(lvChar) = "@" Then
                                lvStrAttributo = Microsoft.VisualBasic.Right(lvStrTmp, Len(lvStrTmp) - Len(lvStrNombreTabla))
                                Exit For
                            Else
                                lvStrNombreTabla = lvStrNombreTabla & lvChar
                            End If
                        Next

                        If (lvStrNombreTabla.ToUpper = bcStrNombreTabla.ToUpper) And (lvStrAttributo.ToUpper = scdNombreCampo.ToUpper) Then
                            Select Case Left(scdControlSelected.Tag, 1).ToUpper
                                Case "D"
                                    '-- Campo de tipo Double
                                    If (scdControlSelected.Text <> "0.00") And (scdControlSelected.Text <> "") Then
                                        ' The displayed Text goes straight to CDbl. A formatted
                                        ' amount converts only if it parses under the current
                                        ' culture.
                                        lvTmpValue = CDbl(scdControlSelected.Text)
                                    End If
                                Case "I"
                                    '-- Campo de tipo Int
                                    If (scdControlSelected.Text <> "") Then
                                        lvTmpValue = CType(scdControlSelected.Text, Double)
                                    End If
                                Case "S"
                                    '-- Campo de tipo String
                                    If (scdControlSelected.Text <> "") Then
                                        lvTmpValue = scdControlSelected.Text.ToString
                                    End If
                                Case "B"
                                    '-- Campo de tipo Boolean
                                    If (scdControlSelected.Text <> "") Then
                                        lvTmpValue = CType(scdControlSelected.Text, Boolean)
                                    End If
                            End Select

                            '-- Campo enlazado el Control.
                            Return lvTmpValue
                        End If

                        lvStrAttributo = ""
                        lvStrNombreTabla = ""
                        '-------
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "PERCENTTEXTBOX"  '-- Mejorado para ser entendido
                    Try


                        '-------
                        If (Len(scdControlSelected.Tag) > 10) And (Mid(scdControlSelected.Tag, 3, 1) = "S") And ((Mid(scdControlSelected.Tag, 4, 1) = scdTipoKeyCampos) Or (Mid(scdControlSelected.Tag, 4, 1) = scdTipoKeyTablas)) Then
                        Else
                            lvStrAttributo = ""
                            lvStrNombreTabla = ""
                            GoTo ExitSetDataControlsKeyCtrlDetail
                        End If

                        lvStrTmp = Microsoft.VisualBasic.Mid(Microsoft.VisualBasic.Trim(CType(scdControlSelected.Tag, String)), 11)

                        For Each lvChar As Char In lvStrTmp
                            If CStr(lvChar) = "@" Then
                                lvStrAttributo = Microsoft.VisualBasic.Right(lvStrTmp, Len(lvStrTmp) - Len(lvStrNombreTabla))
                                Exit For
                            Else
                                lvStrNombreTabla = lvStrNombreTabla & lvChar
                            End If
                        Next

                        If (lvStrNombreTabla.ToUpper = bcStrNombreTabla.ToUpper) And (lvStrAttributo.ToUpper = scdNombreCampo.ToUpper) Then
                            ' Stored on a match before the cast and conversions run, so the name
                            ' stays set even if one of them throws. It is not cleared on success
                            ' or mismatch, so it keeps the last matched control's name across
                            ' calls.
                            m_lvStrNombreControlErrorCtrl = scdControlSelected.Name
                            ' The cast needs a control that is a TextBox or derives from one. If
                            ' not, InvalidCastException goes to the Catch after the name has
                            ' already been stored.
                            Dim lvTextControl As Windows.Forms.TextBox = CType(scdControlSelected, Windows.Forms.TextBox)
                            Select Case Left(scdControlSelected.Tag, 1).ToUpper
                                Case "D"
                                    '-- Campo de tipo Double
                                    If (scdControlSelected.Text <> "0.00") And (scdControlSelected.Text <> "") Then
                                    Else
                                        ' Exit Select leaves the type-letter Select with
                                        ' lvTmpValue unset. The next statement, Return lvTmpValue,
                                        ' returns Nothing.
                                        Exit Select
                                    End If
                                    ' Only reached for text other than "0.00" and "". For example
                                    ' "0.5" gives 0.5, and a culture's group separator must match
                                    ' for text such as "1,000.25".
                                    lvTmpValue = CType(lvTextControl.Text, Double)
                                Case "I"
                                    '-- Campo de tipo Int
                                    If (scdControlSelected.Text <> "0") And (scdControlSelected.Text <> "") Then
                                    Else
                                        ' "0" and "" count as empty for integers here. So a zero
                                        ' shown as "0" returns Nothing, but "00" passes and
                                        ' returns 0.
                                        Exit Select
                                    End If
                                    ' String-to-Int32 conversion parses the text as a number and
                                    ' rounds half to even. For example "7" gives 7, "7.6" gives 8
                                    ' and "2.5" gives 2. Text past the Int32 range throws
                                    ' OverflowException.
                                    lvTmpValue = CType(lvTextControl.Text, Int32)
                                Case "S"
                                    '-- Campo de tipo String
                                    If (scdControlSelected.Text <> "") Then
                                    Else
                                        Exit Select
                                    End If
                                    ' Trims the value but checks for emptiness before trimming. So
                                    ' "   " gives "", while a truly empty box gives Nothing.
                                    lvTmpValue = lvTextControl.Text.ToString.Trim
                                Case "B"
                                    '-- Campo de tipo Boolean
                                    If (scdControlSelected.Text.Trim <> "") Then
                                        ' The empty check uses the trimmed text, but the
                                        ' conversion gets the original Text with its spaces.
                                        lvTmpValue = CType(lvTextControl.Text, Boolean)
                                    End If
                            End Select

                            '-- Campo enlazado el Control.
                            Return lvTmpValue
                        End If

                        lvStrAttributo = ""
                        lvStrNombreTabla = ""
                        '-------
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' Same steps and type-letter rules as TEXTBOXEXT: trimmed Mid cut, "0.00" excluded
                ' for D, a Double for I, and CType to Boolean for B.
                Case "MASKEDEDITBOX"  '-- Mejorado para ser entendido
                    Try


                        '-------
                        If (Len(scdControlSelected.Tag) > 10) And (Mid(scdControlSelected.Tag, 3, 1) = "S") And ((Mid(scdControlSelected.Tag, 4, 1) = scdTipoKeyCampos) Or (Mid(scdControlSelected.Tag, 4, 1) = scdTipoKeyTablas)) Then
                        Else
                            lvStrAttributo = ""
                            lvStrNombreTabla = ""
                            GoTo ExitSetDataControlsKeyCtrlDetail
                        End If

                        lvStrTmp = Microsoft.VisualBasic.Mid(Microsoft.VisualBasic.Trim(CType(scdControlSelected.Tag, String)), 11)

                        For Each lvChar As Char In lvStrTmp
                            If CStr(lvChar) = "@" Then
                                lvStrAttributo = Microsoft.VisualBasic.Right(lvStrTmp, Len(lvStrTmp) - Len(lvStrNombreTabla))
                                Exit For
                            Else
                                lvStrNombreTabla = lvStrNombreTabla & lvChar
                            End If
                        Next

                        If (lvStrNombreTabla.ToUpper = bcStrNombreTabla.ToUpper) And (lvStrAttributo.ToUpper = scdNombreCampo.ToUpper) Then
                            Select Case Left(scdControlSelected.Tag, 1).ToUpper
                                Case "D"
                                    '-- Campo de tipo Double
                                    If (scdControlSelected.Text <> "0.00") And (scdControlSelected.Text <> "") Then
                                        lvTmpValue = CDbl(scdControlSelected.Text)
                                    End If
                                Case "I"
                                    '-- Campo de tipo Int
                                    If (scdControlSelected.Text <> "") Then
                                        lvTmpValue = CType(scdControlSelected.Text, Double)
                                    End If
                                Case "S"
                                    '-- Campo de tipo String
                                    If (scdControlSelected.Text <> "") Then
                                        lvTmpValue = scdControlSelected.Text.ToString
                                    End If
                                Case "B"
                                    '-- Campo de tipo Boolean
                                    If (scdControlSelected.Text <> "") Then
                                        lvTmpValue = CType(scdControlSelected.Text, Boolean)
                                    End If
                            End Select

                            '-- Campo enlazado el Control.
                            Return lvTmpValue
                        End If

                        lvStrAttributo = ""
                        lvStrNombreTabla = ""
                        '-------
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' Same steps and type-letter rules as TEXTBOXEXT. The displayed Text is what gets
                ' converted.
                Case "CURRENCYEDIT"  '-- Mejorado para ser entendido
                    Try


                        '-------
                        If (Len(scdControlSelected.Tag) > 10) And (Mid(scdControlSelected.Tag, 3, 1) = "S") And ((Mid(scdControlSelected.Tag, 4, 1) = scdTipoKeyCampos) Or (Mid(scdControlSelected.Tag, 4, 1) = scdTipoKeyTablas)) Then
                        Else
                            lvStrAttributo = ""
                            lvStrNombreTabla = ""
                            GoTo ExitSetDataControlsKeyCtrlDetail
                        End If

                        lvStrTmp = Microsoft.VisualBasic.Mid(Microsoft.VisualBasic.Trim(CType(scdControlSelected.Tag, String)), 11)

                        For Each lvChar As Char In lvStrTmp
                            If CStr(lvChar) = "@" Then
                                lvStrAttributo = Microsoft.VisualBasic.Right(lvStrTmp, Len(lvStrTmp) - Len(lvStrNombreTabla))
                                Exit For
                            Else
                                lvStrNombreTabla = lvStrNombreTabla & lvChar
                            End If
                        Next

                        If (lvStrNombreTabla.ToUpper = bcStrNombreTabla.ToUpper) And (lvStrAttributo.ToUpper = scdNombreCampo.ToUpper) Then
                            Select Case Left(scdControlSelected.Tag, 1).ToUpper
                                Case "D"
                                    '-- Campo de tipo Double
                                    If (scdControlSelected.Text <> "0.00") And (scdControlSelected.Text <> "") Then
                                        lvTmpValue = CDbl(scdControlSelected.Text)
                                    End If
                                Case "I"
                                    '-- Campo de tipo Int
                                    If (scdControlSelected.Text <> "") Then
                                        lvTmpValue = CType(scdControlSelected.Text, Double)
                                    End If
                                Case "S"
                                    '-- Campo de tipo String
                                    If (scdControlSelected.Text <> "") Then
                                        lvTmpValue = scdControlSelected.Text.ToString
                                    End If
                                Case "B"
                                    '-- Campo de tipo Boolean
                                    If (scdControlSelected.Text <> "") Then
                                        lvTmpValue = CType(scdControlSelected.Text, Boolean)
                                    End If
                            End Select

                            '-- Campo enlazado el Control.
                            Return lvTmpValue
                        End If

                        lvStrAttributo = ""
                        lvStrNombreTabla = ""
                        '-------
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' Follows the PERCENTTEXTBOX pattern with a ComboBox in place of a TextBox. Its
                ' type letters are handled the same way: Exit Select on empty text, Int32 with "0"
                ' excluded for I, and trimmed text for S.
                Case "COMBOBOXBASE"  '-- Mejorado para ser entendido
                    Try

                        '-------
                        If (Len(scdControlSelected.Tag) > 10) And (Mid(scdControlSelected.Tag, 3, 1) = "S") And ((Mid(scdControlSelected.Tag, 4, 1) = scdTipoKeyCampos) Or (Mid(scdControlSelected.Tag, 4, 1) = scdTipoKeyTablas)) Then
                        Else
                            lvStrAttributo = ""
                            lvStrNombreTabla = ""
                            GoTo ExitSetDataControlsKeyCtrlDetail
                        End If

                        lvStrTmp = Microsoft.VisualBasic.Mid(Microsoft.VisualBasic.Trim(CType(scdControlSelected.Tag, String)), 11)

                        For Each lvChar As Char In lvStrTmp
                            If CStr(lvChar) = "@" Then
                                lvStrAttributo = Microsoft.VisualBasic.Right(lvStrTmp, Len(lvStrTmp) - Len(lvStrNombreTabla))
                                Exit For
                            Else
                                lvStrNombreTabla = lvStrNombreTabla & lvChar
                            End If
                        Next

                        If (lvStrNombreTabla.ToUpper = bcStrNombreTabla.ToUpper) And (lvStrAttributo.ToUpper = scdNombreCampo.ToUpper) Then
                            ' The cast comes before the name is stored in this branch. A control
                            ' that is not a ComboBox fails here and leaves
                            ' m_lvStrNombreControlErrorCtrl holding its previous value, unlike the
                            ' PERCENTTEXTBOX branch, which stores the name first.
                            Dim lvComboControl As Windows.Forms.ComboBox = CType(scdControlSelected, Windows.Forms.ComboBox)
                            m_lvStrNombreControlErrorCtrl = scdControlSelected.Name
                            Select Case Left(scdControlSelected.Tag, 1).ToUpper
                                Case "D"
                                    '-- Campo de tipo Double
                                    If (scdControlSelected.Text <> "0.00") And (scdControlSelected.Text <> "") Then
                                    Else
                                        Exit Select
                                    End If
                                    ' The Text of the combo is converted, not SelectedValue. A
                                    ' list whose display text differs from its stored values
                                    ' returns the displayed number.
                                    lvTmpValue = CType(lvComboControl.Text, Double)
                                Case "I"
                                    '-- Campo de tipo Int
                                    If (scdControlSelected.Text <> "0") And (scdControlSelected.Text <> "") Then
                                    Else
                                        Exit Select
                                    End If
                                    ' Same rounding as the PERCENTTEXTBOX branch: "12" gives 12
                                    ' and "12.5" gives 12, since the half rounds to the even 12.
                                    lvTmpValue = CType(lvComboControl.Text, Int32)
                                Case "S"
                                    '-- Campo de tipo String
                                    If (scdControlSelected.Text <> "") Then
                                    Else
                                        Exit Select
                                    End If
                                    lvTmpValue = lvComboControl.Text.ToString.Trim
                                Case "B"
                                    '-- Campo de tipo Boolean
                                    If (scdControlSelected.Text.Trim <> "") Then
                                        ' Converts the untrimmed Text after a trimmed emptiness
                                        ' check, as in the PERCENTTEXTBOX branch.
                                        lvTmpValue = CType(lvComboControl.Text, Boolean)
                                    End If
                            End Select

                            '-- Campo enlazado el Control.
                            Return lvTmpValue
                        End If

                        lvStrAttributo = ""
                        lvStrNombreTabla = ""
                        '-------
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' Same as COMBOBOXBASE except that the Boolean letter also uses the Exit Select
                ' pattern, giving the same results: Nothing for blank text and a converted Boolean
                ' otherwise.
                Case "COMBODROPDOWN"  '-- Mejorado para ser entendido
                    Try

                        '-------
                        If (Len(scdControlSelected.Tag) > 10) And (Mid(scdControlSelected.Tag, 3, 1) = "S") And ((Mid(scdControlSelected.Tag, 4, 1) = scdTipoKeyCampos) Or (Mid(scdControlSelected.Tag, 4, 1) = scdTipoKeyTablas)) Then
                        Else
                            lvStrAttributo = ""
                            lvStrNombreTabla = ""
                            GoTo ExitSetDataControlsKeyCtrlDetail
                        End If

                        lvStrTmp = Microsoft.VisualBasic.Mid(Microsoft.VisualBasic.Trim(CType(scdControlSelected.Tag, String)), 11)

                        For Each lvChar As Char In lvStrTmp
                            If CStr(lvChar) = "@" Then
                                lvStrAttributo = Microsoft.VisualBasic.Right(lvStrTmp, Len(lvStrTmp) - Len(lvStrNombreTabla))
                                Exit For
                            Else
                                lvStrNombreTabla = lvStrNombreTabla & lvChar
                            End If
                        Next

                        If (lvStrNombreTabla.ToUpper = bcStrNombreTabla.ToUpper) And (lvStrAttributo.ToUpper = scdNombreCampo.ToUpper) Then
                            Dim lvComboControl As Windows.Forms.ComboBox = CType(scdControlSelected, Windows.Forms.ComboBox)
                            m_lvStrNombreControlErrorCtrl = scdControlSelected.Name
                            Select Case Left(scdControlSelected.Tag, 1).ToUpper
                                Case "D"
                                    '-- Campo de tipo Double
                                    If (scdControlSelected.Text <> "0.00") And (scdControlSelected.Text <> "") Then
                                    Else
                                        Exit Select
                                    End If
                                    lvTmpValue = CType(lvComboControl.Text, Double)
                                Case "I"
                                    '-- Campo de tipo Int
                                    If (scdControlSelected.Text <> "0") And (scdControlSelected.Text <> "") Then
                                    Else
                                        Exit Select
                                    End If
                                    lvTmpValue = CType(lvComboControl.Text, Int32)
                                Case "S"
                                    '-- Campo de tipo String
                                    If (scdControlSelected.Text <> "") Then
                                    Else
                                        Exit Select
                                    End If
                                    lvTmpValue = lvComboControl.Text.ToString.Trim
                                Case "B"
                                    '-- Campo de tipo Boolean
                                    If (scdControlSelected.Text.Trim <> "") Then
                                    Else
                                        ' Text of only spaces counts as blank and gives Nothing.
                                        Exit Select
                                    End If
                                    ' "True", "false", "0" or "1" convert. Other text throws
                                    ' InvalidCastException and is reported.
                                    lvTmpValue = CType(lvComboControl.Text, Boolean)
                            End Select

                            '-- Campo enlazado el Control.
                            Return lvTmpValue
                        End If

                        lvStrAttributo = ""
                        lvStrNombreTabla = ""
                        '-------
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' Same steps and results as COMBOBOXBASE, including the cast to ComboBox before
                ' the control name is stored.
                Case "COMBOBOXADV"  '-- Mejorado para ser entendido
                    Try

                        '-------
                        If (Len(scdControlSelected.Tag) > 10) And (Mid(scdControlSelected.Tag, 3, 1) = "S") And ((Mid(scdControlSelected.Tag, 4, 1) = scdTipoKeyCampos) Or (Mid(scdControlSelected.Tag, 4, 1) = scdTipoKeyTablas)) Then
                        Else
                            lvStrAttributo = ""
                            lvStrNombreTabla = ""
                            GoTo ExitSetDataControlsKeyCtrlDetail
                        End If

                        lvStrTmp = Microsoft.VisualBasic.Mid(Microsoft.VisualBasic.Trim(CType(scdControlSelected.Tag, String)), 11)

                        For Each lvChar As Char In lvStrTmp
                            If CStr(lvChar) = "@" Then
                                lvStrAttributo = Microsoft.VisualBasic.Right(lvStrTmp, Len(lvStrTmp) - Len(lvStrNombreTabla))
                                Exit For
                            Else
                                lvStrNombreTabla = lvStrNombreTabla & lvChar
                            End If
                        Next

                        If (lvStrNombreTabla.ToUpper = bcStrNombreTabla.ToUpper) And (lvStrAttributo.ToUpper = scdNombreCampo.ToUpper) Then
                            Dim lvComboControl As Windows.Forms.ComboBox = CType(scdControlSelected, Windows.Forms.ComboBox)
                            m_lvStrNombreControlErrorCtrl = scdControlSelected.Name
                            Select Case Left(scdControlSelected.Tag, 1).ToUpper
                                Case "D"
                                    '-- Campo de tipo Double
                                    If (scdControlSelected.Text <> "0.00") And (scdControlSelected.Text <> "") Then
                                    Else
                                        Exit Select
                                    End If
                                    lvTmpValue = CType(lvComboControl.Text, Double)
                                Case "I"
                                    '-- Campo de tipo Int
                                    If (scdControlSelected.Text <> "0") And (scdControlSelected.Text <> "") Then
                                    Else
                                        Exit Select
                                    End If
                                    lvTmpValue = CType(lvComboControl.Text, Int32)
                                Case "S"
                                    '-- Campo de tipo String
                                    If (scdControlSelected.Text <> "") Then
                                    Else
                                        Exit Select
                                    End If
                                    lvTmpValue = lvComboControl.Text.ToString.Trim
                                Case "B"
                                    '-- Campo de tipo Boolean
                                    If (scdControlSelected.Text.Trim <> "") Then
                                        lvTmpValue = CType(lvComboControl.Text, Boolean)
                                    End If
                            End Select

                            '-- Campo enlazado el Control.
                            Return lvTmpValue
                        End If

                        lvStrAttributo = ""
                        lvStrNombreTabla = ""
                        '-------
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' Same steps and results as COMBOBOXBASE. On a match, the name is stored after a
                ' successful cast to ComboBox.
                Case "COMBOBOXAUTOCOMPLETE"  '-- Mejorado para ser entendido
                    Try

                        '-------
                        If (Len(scdControlSelected.Tag) > 10) And (Mid(scdControlSelected.Tag, 3, 1) = "S") And ((Mid(scdControlSelected.Tag, 4, 1) = scdTipoKeyCampos) Or (Mid(scdControlSelected.Tag, 4, 1) = scdTipoKeyTablas)) Then
                        Else
                            lvStrAttributo = ""
                            lvStrNombreTabla = ""
                            GoTo ExitSetDataControlsKeyCtrlDetail
                        End If

                        lvStrTmp = Microsoft.VisualBasic.Mid(Microsoft.VisualBasic.Trim(CType(scdControlSelected.Tag, String)), 11)

                        For Each lvChar As Char In lvStrTmp
                            If CStr(lvChar) = "@" Then
                                lvStrAttributo = Microsoft.VisualBasic.Right(lvStrTmp, Len(lvStrTmp) - Len(lvStrNombreTabla))
                                Exit For
                            Else
                                lvStrNombreTabla = lvStrNombreTabla & lvChar
                            End If
                        Next

                        If (lvStrNombreTabla.ToUpper = bcStrNombreTabla.ToUpper) And (lvStrAttributo.ToUpper = scdNombreCampo.ToUpper) Then
                            Dim lvComboControl As Windows.Forms.ComboBox = CType(scdControlSelected, Windows.Forms.ComboBox)
                            m_lvStrNombreControlErrorCtrl = scdControlSelected.Name
                            Select Case Left(scdControlSelected.Tag, 1).ToUpper
                                Case "D"
                                    '-- Campo de tipo Double
                                    If (scdControlSelected.Text <> "0.00") And (scdControlSelected.Text <> "") Then
                                    Else
                                        Exit Select
                                    End If
                                    lvTmpValue = CType(lvComboControl.Text, Double)
                                Case "I"
                                    '-- Campo de tipo Int
                                    If (scdControlSelected.Text <> "0") And (scdControlSelected.Text <> "") Then
                                    Else
                                        Exit Select
                                    End If
                                    lvTmpValue = CType(lvComboControl.Text, Int32)
                                Case "S"
                                    '-- Campo de tipo String
                                    If (scdControlSelected.Text <> "") Then
                                    Else
                                        Exit Select
                                    End If
                                    lvTmpValue = lvComboControl.Text.ToString.Trim
                                Case "B"
                                    '-- Campo de tipo Boolean
                                    If (scdControlSelected.Text.Trim <> "") Then
                                        lvTmpValue = CType(lvComboControl.Text, Boolean)
                                    End If
                            End Select

                            '-- Campo enlazado el Control.
                            Return lvTmpValue
                        End If

                        lvStrAttributo = ""
                        lvStrNombreTabla = ""
                        '-------
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' Same steps and results as COMBOBOXBASE. Only the combo's displayed Text is read,
                ' not its other columns.
                Case "MULTICOLUMNCOMBOBOX"  '-- Mejorado para ser entendido
                    Try

                        '-------
                        If (Len(scdControlSelected.Tag) > 10) And (Mid(scdControlSelected.Tag, 3, 1) = "S") And ((Mid(scdControlSelected.Tag, 4, 1) = scdTipoKeyCampos) Or (Mid(scdControlSelected.Tag, 4, 1) = scdTipoKeyTablas)) Then
                        Else
                            lvStrAttributo = ""
                            lvStrNombreTabla = ""
                            GoTo ExitSetDataControlsKeyCtrlDetail
                        End If

                        lvStrTmp = Microsoft.VisualBasic.Mid(Microsoft.VisualBasic.Trim(CType(scdControlSelected.Tag, String)), 11)

                        For Each lvChar As Char In lvStrTmp
                            If CStr(lvChar) = "@" Then
                                lvStrAttributo = Microsoft.VisualBasic.Right(lvStrTmp, Len(lvStrTmp) - Len(lvStrNombreTabla))
                                Exit For
                            Else
                                lvStrNombreTabla = lvStrNombreTabla & lvChar
                            End If
                        Next

                        If (lvStrNombreTabla.ToUpper = bcStrNombreTabla.ToUpper) And (lvStrAttributo.ToUpper = scdNombreCampo.ToUpper) Then
                            Dim lvComboControl As Windows.Forms.ComboBox = CType(scdControlSelected, Windows.Forms.ComboBox)
                            m_lvStrNombreControlErrorCtrl = scdControlSelected.Name
                            Select Case Left(scdControlSelected.Tag, 1).ToUpper
                                Case "D"
                                    '-- Campo de tipo Double
                                    If (scdControlSelected.Text <> "0.00") And (scdControlSelected.Text <> "") Then
                                    Else
                                        Exit Select
                                    End If
                                    lvTmpValue = CType(lvComboControl.Text, Double)
                                Case "I"
                                    '-- Campo de tipo Int
                                    If (scdControlSelected.Text <> "0") And (scdControlSelected.Text <> "") Then
                                    Else
                                        Exit Select
                                    End If
                                    lvTmpValue = CType(lvComboControl.Text, Int32)
                                Case "S"
                                    '-- Campo de tipo String
                                    If (scdControlSelected.Text <> "") Then
                                    Else
                                        Exit Select
                                    End If
                                    lvTmpValue = lvComboControl.Text.ToString.Trim
                                Case "B"
                                    '-- Campo de tipo Boolean
                                    If (scdControlSelected.Text.Trim <> "") Then
                                        lvTmpValue = CType(lvComboControl.Text, Boolean)
                                    End If
                            End Select

                            '-- Campo enlazado el Control.
                            Return lvTmpValue
                        End If

                        lvStrAttributo = ""
                        lvStrNombreTabla = ""
                        '-------
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' Like DATETIMEPICKER, but it uses the trimmed Mid cut and stores the control name
                ' after the cast. It ignores the type letter.
                Case "DATETIMEPICKERADV"  '-- Mejorado
                    Try


                        '-------
                        If (Len(scdControlSelected.Tag) > 10) And (Mid(scdControlSelected.Tag, 3, 1) = "S") And ((Mid(scdControlSelected.Tag, 4, 1) = scdTipoKeyCampos) Or (Mid(scdControlSelected.Tag, 4, 1) = scdTipoKeyTablas)) Then
                        Else
                            lvStrAttributo = ""
                            lvStrNombreTabla = ""
                            GoTo ExitSetDataControlsKeyCtrlDetail
                        End If

                        lvStrTmp = Microsoft.VisualBasic.Mid(Microsoft.VisualBasic.Trim(CType(scdControlSelected.Tag, String)), 11)

                        For Each lvChar As Char In lvStrTmp
                            If CStr(lvChar) = "@" Then
                                lvStrAttributo = Microsoft.VisualBasic.Right(lvStrTmp, Len(lvStrTmp) - Len(lvStrNombreTabla))
                                Exit For
                            Else
                                lvStrNombreTabla = lvStrNombreTabla & lvChar
                            End If
                        Next

                        If (lvStrNombreTabla.ToUpper = bcStrNombreTabla.ToUpper) And (lvStrAttributo.ToUpper = scdNombreCampo.ToUpper) Then
                            ' The cast needs a control that is a DateTimePicker or derives from
                            ' one. Otherwise the Catch reports the error and the stored name is
                            ' not updated.
                            Dim lvDatePickerCtrl As Windows.Forms.DateTimePicker = CType(scdControlSelected, Windows.Forms.DateTimePicker)
                            m_lvStrNombreControlErrorCtrl = scdControlSelected.Name

                            ' Value is boxed as a Date, so a matched picker always returns a date
                            ' and never Nothing.
                            lvTmpValue = lvDatePickerCtrl.Value

                            Return lvTmpValue
                        End If

                        lvStrAttributo = ""
                        lvStrNombreTabla = ""
                        '-------

                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' Like CHECKBOX, but it uses the trimmed Mid cut and stores the control name
                ' before the cast.
                Case "CHECKBOXADV"
                    Try


                        '-------
                        If (Len(scdControlSelected.Tag) > 10) And (Mid(scdControlSelected.Tag, 3, 1) = "S") And ((Mid(scdControlSelected.Tag, 4, 1) = scdTipoKeyCampos) Or (Mid(scdControlSelected.Tag, 4, 1) = scdTipoKeyTablas)) Then
                        Else
                            lvStrAttributo = ""
                            lvStrNombreTabla = ""
                            GoTo ExitSetDataControlsKeyCtrlDetail
                        End If

                        lvStrTmp = Microsoft.VisualBasic.Mid(Microsoft.VisualBasic.Trim(CType(scdControlSelected.Tag, String)), 11)

                        For Each lvChar As Char In lvStrTmp
                            If CStr(lvChar) = "@" Then
                                lvStrAttributo = Microsoft.VisualBasic.Right(lvStrTmp, Len(lvStrTmp) - Len(lvStrNombreTabla))
                                Exit For
                            Else
                                lvStrNombreTabla = lvStrNombreTabla & lvChar
                            End If
                        Next

                        If (lvStrNombreTabla.ToUpper = bcStrNombreTabla.ToUpper) And (lvStrAttributo.ToUpper = scdNombreCampo.ToUpper) Then
                            m_lvStrNombreControlErrorCtrl = scdControlSelected.Name
                            ' Because the name is stored first, a failing cast to CheckBox still
                            ' leaves this control's name in m_lvStrNombreControlErrorCtrl.
                            lvTmpValue = CType(scdControlSelected, Windows.Forms.CheckBox).Checked

                            Return lvTmpValue
                        End If

                        lvStrAttributo = ""
                        lvStrNombreTabla = ""
                        '-------
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' Like RADIOBUTTON, but it uses the trimmed Mid cut and stores the control name
                ' before reading Checked.
                Case "RADIOBUTTONADV"
                    Try


                        '-------
                        If (Len(scdControlSelected.Tag) > 10) And (Mid(scdControlSelected.Tag, 3, 1) = "S") And ((Mid(scdControlSelected.Tag, 4, 1) = scdTipoKeyCampos) Or (Mid(scdControlSelected.Tag, 4, 1) = scdTipoKeyTablas)) Then
                        Else
                            lvStrAttributo = ""
                            lvStrNombreTabla = ""
                            GoTo ExitSetDataControlsKeyCtrlDetail
                        End If

                        lvStrTmp = Microsoft.VisualBasic.Mid(Microsoft.VisualBasic.Trim(CType(scdControlSelected.Tag, String)), 11)

                        For Each lvChar As Char In lvStrTmp
                            If CStr(lvChar) = "@" Then
                                lvStrAttributo = Microsoft.VisualBasic.Right(lvStrTmp, Len(lvStrTmp) - Len(lvStrNombreTabla))
                                Exit For
                            Else
                                lvStrNombreTabla = lvStrNombreTabla & lvChar
                            End If
                        Next

                        If (lvStrNombreTabla.ToUpper = bcStrNombreTabla.ToUpper) And (lvStrAttributo.ToUpper = scdNombreCampo.ToUpper) Then
                            m_lvStrNombreControlErrorCtrl = scdControlSelected.Name
                            ' Returns a Boolean: False when the option is not selected, never
                            ' Nothing for a matched control.
                            lvTmpValue = CType(scdControlSelected, Windows.Forms.RadioButton).Checked

                            Return lvTmpValue
                        End If

                        lvStrAttributo = ""
                        lvStrNombreTabla = ""
                        '-------
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' Reads the control as a DateTimePicker and returns its Value, the same as
                ' DATETIMEPICKERADV, regardless of the type letter.
                Case "MONTHCALENDARADV"  '-- not Mejorado
                    Try


                        '-------
                        If (Len(scdControlSelected.Tag) > 10) And (Mid(scdControlSelected.Tag, 3, 1) = "S") And ((Mid(scdControlSelected.Tag, 4, 1) = scdTipoKeyCampos) Or (Mid(scdControlSelected.Tag, 4, 1) = scdTipoKeyTablas)) Then
                        Else
                            lvStrAttributo = ""
                            lvStrNombreTabla = ""
                            GoTo ExitSetDataControlsKeyCtrlDetail
                        End If

                        lvStrTmp = Microsoft.VisualBasic.Mid(Microsoft.VisualBasic.Trim(CType(scdControlSelected.Tag, String)), 11)

                        For Each lvChar As Char In lvStrTmp
                            If CStr(lvChar) = "@" Then
                                lvStrAttributo = Microsoft.VisualBasic.Right(lvStrTmp, Len(lvStrTmp) - Len(lvStrNombreTabla))
                                Exit For
                            Else
                                lvStrNombreTabla = lvStrNombreTabla & lvChar
                            End If
                        Next

                        If (lvStrNombreTabla.ToUpper = bcStrNombreTabla.ToUpper) And (lvStrAttributo.ToUpper = scdNombreCampo.ToUpper) Then
                            ' The cast needs a control that is a DateTimePicker or derives from
                            ' one. Otherwise InvalidCastException is reported and Nothing is
                            ' returned.
                            Dim lvDatePickerCtrl As Windows.Forms.DateTimePicker = CType(scdControlSelected, Windows.Forms.DateTimePicker)
                            m_lvStrNombreControlErrorCtrl = scdControlSelected.Name

                            lvTmpValue = lvDatePickerCtrl.Value

                            Return lvTmpValue
                        End If

                        lvStrAttributo = ""
                        lvStrNombreTabla = ""
                        '-------
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try

                ' Ignores the Tag's type letter and returns the combo's Text as a String, as it
                ' stands.
                Case "FONTCOMBOBOX"  '-- Mejorado para ser entendido
                    Try


                        '-------
                        If (Len(scdControlSelected.Tag) > 10) And (Mid(scdControlSelected.Tag, 3, 1) = "S") And ((Mid(scdControlSelected.Tag, 4, 1) = scdTipoKeyCampos) Or (Mid(scdControlSelected.Tag, 4, 1) = scdTipoKeyTablas)) Then
                        Else
                            lvStrAttributo = ""
                            lvStrNombreTabla = ""
                            GoTo ExitSetDataControlsKeyCtrlDetail
                        End If

                        lvStrTmp = Microsoft.VisualBasic.Mid(Microsoft.VisualBasic.Trim(CType(scdControlSelected.Tag, String)), 11)

                        For Each lvChar As Char In lvStrTmp
                            If CStr(lvChar) = "@" Then
                                lvStrAttributo = Microsoft.VisualBasic.Right(lvStrTmp, Len(lvStrTmp) - Len(lvStrNombreTabla))
                                Exit For
                            Else
                                lvStrNombreTabla = lvStrNombreTabla & lvChar
                            End If
                        Next

                        If (lvStrNombreTabla.ToUpper = bcStrNombreTabla.ToUpper) And (lvStrAttributo.ToUpper = scdNombreCampo.ToUpper) Then
                            Dim lvIControl As Windows.Forms.ComboBox = CType(scdControlSelected, Windows.Forms.ComboBox)
                            m_lvStrNombreControlErrorCtrl = scdControlSelected.Name
                            ' Unlike the typed combo branches, an empty combo returns "" here, not
                            ' Nothing, and spaces are kept.
                            lvTmpValue = lvIControl.Text

                            Return lvTmpValue
                        End If

                        lvStrAttributo = ""
                        lvStrNombreTabla = ""
                        '-------
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' Reads the control as a ListBox and returns its Text, regardless of the type
                ' letter.
                Case "FONTLISTBOX"  '-- Mejorado para ser entendido
                    Try


                        '-------
                        If (Len(scdControlSelected.Tag) > 10) And (Mid(scdControlSelected.Tag, 3, 1) = "S") And ((Mid(scdControlSelected.Tag, 4, 1) = scdTipoKeyCampos) Or (Mid(scdControlSelected.Tag, 4, 1) = scdTipoKeyTablas)) Then
                        Else
                            lvStrAttributo = ""
                            lvStrNombreTabla = ""
                            GoTo ExitSetDataControlsKeyCtrlDetail
                        End If

                        lvStrTmp = Microsoft.VisualBasic.Mid(Microsoft.VisualBasic.Trim(CType(scdControlSelected.Tag, String)), 11)

                        For Each lvChar As Char In lvStrTmp
                            If CStr(lvChar) = "@" Then
                                lvStrAttributo = Microsoft.VisualBasic.Right(lvStrTmp, Len(lvStrTmp) - Len(lvStrNombreTabla))
                                Exit For
                            Else
                                lvStrNombreTabla = lvStrNombreTabla & lvChar
                            End If
                        Next

                        If (lvStrNombreTabla.ToUpper = bcStrNombreTabla.ToUpper) And (lvStrAttributo.ToUpper = scdNombreCampo.ToUpper) Then
                            Dim lvIControl As Windows.Forms.ListBox = CType(scdControlSelected, Windows.Forms.ListBox)
                            m_lvStrNombreControlErrorCtrl = scdControlSelected.Name
                            ' For a ListBox, Text is the text of the selected item. With nothing
                            ' selected it is "", which is returned as "" rather than Nothing.
                            lvTmpValue = lvIControl.Text

                            Return lvTmpValue
                        End If

                        lvStrAttributo = ""
                        lvStrNombreTabla = ""
                        '-------
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "TRACKBAREX"  '-- Mejorado para ser entendido
                    Try


                        '-------
                        If (Len(scdControlSelected.Tag) > 10) And (Mid(scdControlSelected.Tag, 3, 1) = "S") And ((Mid(scdControlSelected.Tag, 4, 1) = scdTipoKeyCampos) Or (Mid(scdControlSelected.Tag, 4, 1) = scdTipoKeyTablas)) Then
                        Else
                            lvStrAttributo = ""
                            lvStrNombreTabla = ""
                            GoTo ExitSetDataControlsKeyCtrlDetail
                        End If

                        lvStrTmp = Microsoft.VisualBasic.Mid(Microsoft.VisualBasic.Trim(CType(scdControlSelected.Tag, String)), 11)

                        For Each lvChar As Char In lvStrTmp
                            If CStr(lvChar) = "@" Then
                                lvStrAttributo = Microsoft.VisualBasic.Right(lvStrTmp, Len(lvStrTmp) - Len(lvStrNombreTabla))
                                Exit For
                            Else
                                lvStrNombreTabla = lvStrNombreTabla & lvChar
                            End If
                        Next

                        If (lvStrNombreTabla.ToUpper = bcStrNombreTabla.ToUpper) And (lvStrAttributo.ToUpper = scdNombreCampo.ToUpper) Then
                            m_lvStrNombreControlErrorCtrl = scdControlSelected.Name
                            Dim lvIControl As Windows.Forms.TextBox = CType(scdControlSelected, Windows.Forms.TextBox)

                            Return lvTmpValue
                        End If

                        lvStrAttributo = ""
                        lvStrNombreTabla = ""
                        '-------
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' Reads the control as a TextBox and returns its Text untouched, with no
                ' type-letter conversion.
                Case "DOMAINUPDOWNEXT"  '-- Mejorado para ser entendido
                    Try


                        '-------
                        If (Len(scdControlSelected.Tag) > 10) And (Mid(scdControlSelected.Tag, 3, 1) = "S") And ((Mid(scdControlSelected.Tag, 4, 1) = scdTipoKeyCampos) Or (Mid(scdControlSelected.Tag, 4, 1) = scdTipoKeyTablas)) Then
                        Else
                            lvStrAttributo = ""
                            lvStrNombreTabla = ""
                            GoTo ExitSetDataControlsKeyCtrlDetail
                        End If

                        lvStrTmp = Microsoft.VisualBasic.Mid(Microsoft.VisualBasic.Trim(CType(scdControlSelected.Tag, String)), 11)

                        For Each lvChar As Char In lvStrTmp
                            If CStr(lvChar) = "@" Then
                                lvStrAttributo = Microsoft.VisualBasic.Right(lvStrTmp, Len(lvStrTmp) - Len(lvStrNombreTabla))
                                Exit For
                            Else
                                lvStrNombreTabla = lvStrNombreTabla & lvChar
                            End If
                        Next

                        If (lvStrNombreTabla.ToUpper = bcStrNombreTabla.ToUpper) And (lvStrAttributo.ToUpper = scdNombreCampo.ToUpper) Then
                            m_lvStrNombreControlErrorCtrl = scdControlSelected.Name
                            lvTmpValue = CType(scdControlSelected, Windows.Forms.TextBox).Text

                            Return lvTmpValue
                        End If

                        lvStrAttributo = ""
                        lvStrNombreTabla = ""
                        '-------
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "COLORUICONTROL"  '-- not Mejorado
                    Try


                        '-------
                        If (Len(scdControlSelected.Tag) > 10) And (Mid(scdControlSelected.Tag, 3, 1) = "S") And ((Mid(scdControlSelected.Tag, 4, 1) = scdTipoKeyCampos) Or (Mid(scdControlSelected.Tag, 4, 1) = scdTipoKeyTablas)) Then
                        Else
                            lvStrAttributo = ""
                            lvStrNombreTabla = ""
                            GoTo ExitSetDataControlsKeyCtrlDetail
                        End If

                        lvStrTmp = Microsoft.VisualBasic.Mid(Microsoft.VisualBasic.Trim(CType(scdControlSelected.Tag, String)), 11)

                        For Each lvChar As Char In lvStrTmp
                            If CStr(lvChar) = "@" Then
                                lvStrAttributo = Microsoft.VisualBasic.Right(lvStrTmp, Len(lvStrTmp) - Len(lvStrNombreTabla))
                                Exit For
                            Else
                                lvStrNombreTabla = lvStrNombreTabla & lvChar
                            End If
                        Next

                        If (lvStrNombreTabla.ToUpper = bcStrNombreTabla.ToUpper) And (lvStrAttributo.ToUpper = scdNombreCampo.ToUpper) Then
                            m_lvStrNombreControlErrorCtrl = scdControlSelected.Name
                            Dim lvColorPickerControl As Windows.Forms.TextBox = CType(scdControlSelected, Windows.Forms.TextBox)

                            Return lvTmpValue
                        End If

                        lvStrAttributo = ""
                        lvStrNombreTabla = ""
                        '-------
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try

                ' Reads the control as a TextBox and returns its Text as a String, whatever the
                ' Tag's type letter.
                Case "GRIDAWARETEXTBOX"  '-- Mejorado para ser entendido
                    Try


                        '-------
                        If (Len(scdControlSelected.Tag) > 10) And (Mid(scdControlSelected.Tag, 3, 1) = "S") And ((Mid(scdControlSelected.Tag, 4, 1) = scdTipoKeyCampos) Or (Mid(scdControlSelected.Tag, 4, 1) = scdTipoKeyTablas)) Then
                        Else
                            lvStrAttributo = ""
                            lvStrNombreTabla = ""
                            GoTo ExitSetDataControlsKeyCtrlDetail
                        End If

                        lvStrTmp = Microsoft.VisualBasic.Mid(Microsoft.VisualBasic.Trim(CType(scdControlSelected.Tag, String)), 11)

                        For Each lvChar As Char In lvStrTmp
                            If CStr(lvChar) = "@" Then
                                lvStrAttributo = Microsoft.VisualBasic.Right(lvStrTmp, Len(lvStrTmp) - Len(lvStrNombreTabla))
                                Exit For
                            Else
                                lvStrNombreTabla = lvStrNombreTabla & lvChar
                            End If
                        Next

                        If (lvStrNombreTabla.ToUpper = bcStrNombreTabla.ToUpper) And (lvStrAttributo.ToUpper = scdNombreCampo.ToUpper) Then
                            m_lvStrNombreControlErrorCtrl = scdControlSelected.Name
                            Dim lvGridControl As Windows.Forms.TextBox = CType(scdControlSelected, Windows.Forms.TextBox)

                            ' No empty check or trim, so an empty box yields "" and "  5 " yields
                            ' "  5 ".
                            lvTmpValue = lvGridControl.Text
                            Return lvTmpValue
                        End If

                        lvStrAttributo = ""
                        lvStrNombreTabla = ""
                        '-------
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' Matching BUTTON leaves lvTmpValue at Nothing, so a button always returns
                ' Nothing.
                Case "BUTTON"

            End Select

        Catch ex As Exception

        End Try
' Every path ends here: the GoTo from a failed gate, a mismatch falling out of the Select, a
' branch whose Catch showed a message, and the silent outer Catch. Branches that find a match
' return earlier.
ExitSetDataControlsKeyCtrlDetail:
        ' Returns Nothing on every path that reaches this line, because each branch that sets
        ' lvTmpValue returns before it.
        Return lvTmpValue
    End Function

End Module
