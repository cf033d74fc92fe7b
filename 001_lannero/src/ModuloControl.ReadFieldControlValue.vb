Partial Module ModuloControl

    ''' <summary>
    ''' Reads the value of one control whose Tag names the wanted table and field, and records that
    ''' control's name in m_lvStrNombreControlErrorCtrl. The Tag must be longer than 10 characters,
    ''' with "S" as its third character. Character 1 is a type code (D, I, S or B, in either case),
    ''' and everything from character 11 on is "table@field". The result is an Object: Double,
    ''' Integer, String, Boolean or Date depending on the branch. It is Nothing when the control
    ''' type is not listed, the Tag does not qualify, the names differ, or the text counts as empty.
    ''' </summary>
    Public Function SetDataControlsCtrlDetails(ByVal sddControlSelected As Control, ByVal sddNombreTabla As String, ByVal sddNombreCampo As String)
        ' strTablaCampo receives the Tag from its eleventh character on, and the loop in the
        ' chosen branch splits it into strTabla and strCampo. All three are locals and only one
        ' Case runs per call, so each call starts with them empty.
        Dim strTablaCampo As String = ""
        Dim strTabla As String = ""
        Dim strCampo As String = ""
        ' chrValor is the loop variable that walks strTablaCampo one Char at a time. Comparing it
        ' with the one-letter string "@" converts that string to a Char.
        Dim chrValor As Char
        ' unObjeto stays Nothing unless a branch assigns it; that is the only way "no value" is
        ' reported to the caller.
        Dim unObjeto = Nothing
        ' Errors outside the per-type handlers end in the outer Catch, which shows nothing and
        ' returns Nothing. A Nothing control is one such error, since GetType is called on it.
        Try
            ' Dispatch uses only the simple runtime class name, upper-cased, with no namespace and
            ' no base-class check. A control whose class has any other name, even one deriving
            ' from TextBox, falls through every case and yields Nothing.
            Select Case sddControlSelected.GetType().Name.ToUpperInvariant()
                ' Each listed branch takes the same steps. It tests the Tag, cuts it after the
                ' tenth character, splits it at the first "@", compares table and field, stores
                ' the control's name, then reads the value. The branches differ in three ways:
                ' whether the Tag is trimmed before the cut, whether a cast runs before the name
                ' is stored, and whether the D, I, S or B code is used or a typed property such as
                ' Checked or Value is returned instead. This branch trims, casts nothing and uses
                ' the code.
                Case "TEXTBOX"
                    ' The inner Try makes a failed conversion in this branch visible in a message
                    ' box before the final Return. Only errors raised before the Select reach the
                    ' silent outer Catch.
                    Try
                        ' And evaluates both operands, so Mid runs even when the length test
                        ' fails. Mid returns "" when the start is past the end of the text, so
                        ' short tags simply fail the test.
                        If Len(sddControlSelected.Tag) > 10 And Mid(sddControlSelected.Tag, 3, 1) = "S" Then
                            ' Worked example: the 24-character Tag "D-S-------CLIENTES@SALDO"
                            ' keeps its last 24 - 10 = 14 characters, "CLIENTES@SALDO".
                            strTablaCampo = Mid(Trim(sddControlSelected.Tag), 11)
                            ' Every character before the first "@" is collected into strTabla; any
                            ' later "@" stays in the field part. If there is no "@", strTabla
                            ' takes the whole text and strCampo stays "", so only an empty field
                            ' name can match.
                            For Each chrValor In strTablaCampo
                                ' Each character is compared with "@" in turn, with no escape
                                ' sequence. A table name can never contain "@", because the first
                                ' "@" always marks the split.
                                If chrValor = "@" Then
                                    ' The field part keeps its leading "@". With "CLIENTES@SALDO",
                                    ' strTabla is 8 characters, so strCampo is the last 14 - 8 = 6
                                    ' characters, "@SALDO". The comparison below uses that text as
                                    ' it stands.
                                    strCampo = Right(strTablaCampo, Len(strTablaCampo) - Len(strTabla))
                                    ' Leaving here fixes strTabla at the text before the first
                                    ' "@". If the loop went on, the field's characters would be
                                    ' appended to strTabla and each later "@" would recompute
                                    ' strCampo from a longer strTabla, so no table name would
                                    ' match.
                                    Exit For
                                Else
                                    ' For "T@F" the loop appends "T", meets "@" at the second
                                    ' character, and leaves strTabla as "T".
                                    strTabla = strTabla + chrValor
                                End If
                            Next
                            ' Table and field compare case-insensitively. A qualifying tag that
                            ' names another table or field falls through to the final Return and
                            ' yields Nothing, the same result as a matching control with an empty
                            ' value.
                            If strTabla.ToUpper = sddNombreTabla.ToUpper And strCampo.ToUpper = sddNombreCampo.ToUpper Then
                                ' The control name is stored before any conversion runs. When CDbl
                                ' or CBool throws, the failing control's name is already in place
                                ' for the error message. It is also stored when the result turns
                                ' out to be Nothing.
                                m_lvStrNombreControlErrorCtrl = sddControlSelected.Name
                                ' The type code is the Tag's first character, upper-cased, so "d"
                                ' and "D" select the same case. Any other first character, a space
                                ' included, leaves the result Nothing even though the control's
                                ' name has already been stored.
                                Select Case Left(sddControlSelected.Tag, 1).ToUpper()
                                    Case "D"
                                        ' For D, only the exact texts "0.00" and "" count as
                                        ' empty; "0" or "0,00" still convert to 0. CDbl follows
                                        ' the current culture's separators, and text it cannot
                                        ' parse throws into the Catch below.
                                        If sddControlSelected.Text <> "0.00" And sddControlSelected.Text <> "" Then unObjeto = CDbl(sddControlSelected.Text)
                                    Case "I"
                                        ' For I, values come back as Double here, not Integer.
                                        ' Zero is kept; only "" counts as empty.
                                        If sddControlSelected.Text <> "" Then unObjeto = CDbl(sddControlSelected.Text)
                                    ' Text "  ABC  " yields "ABC". ToString on a String gives back
                                    ' the same text, so only Trim changes the value.
                                    Case "S"
                                        ' The empty test runs before Trim, so text made only of
                                        ' spaces returns "" rather than Nothing.
                                        If sddControlSelected.Text <> "" Then unObjeto = sddControlSelected.Text.ToString.Trim
                                    ' B tells blank text, which gives Nothing, apart from "False"
                                    ' or "0", which both give the Boolean False.
                                    Case "B"
                                        ' Blank or all-space text yields Nothing. CBool accepts
                                        ' "True" or "False" and numeric text, where "0" is False
                                        ' and any other number True; other text throws.
                                        If sddControlSelected.Text.Trim <> "" Then unObjeto = CBool(sddControlSelected.Text)
                                End Select
                                ' Returns from the first matching control. Nothing here means the
                                ' control matched but held no usable value, or the type code was
                                ' not D, I, S or B.
                                Return unObjeto
                            End If
                        End If
                        ' Reached only when the tag does not qualify or the names differ.
                        ' Execution then leaves the Select, and the final Return gives Nothing.
                        strCampo = ""
                        strTabla = ""
                    Catch ex As Exception
                        ' After the message the Select ends and the final Return hands back
                        ' unObjeto. It is still Nothing because the failing assignment never
                        ' completed, so the caller gets the same result as for an empty field.
                        MsgBox(Err.Description)
                    End Try
                ' Same tag layout and conversions as the TEXTBOX branch. Whether mask literals
                ' appear in Text depends on the control's TextMaskFormat, and whatever appears is
                ' passed to CDbl or CBool unchanged.
                Case "MASKEDTEXTBOX"
                    Try
                        If Len(sddControlSelected.Tag) > 10 And Mid(sddControlSelected.Tag, 3, 1) = "S" Then
                            ' Trim removes trailing spaces before the cut, so they never reach the
                            ' comparison. The 15-character Tag "D-S-------T@F  " passes the length
                            ' test with 15, Trim leaves 13 characters, and Mid from 11 gives
                            ' "T@F". An 11-character Tag ending in one space passes the test too,
                            ' but trimming leaves 10 characters. Mid then gives "", both parts
                            ' stay "", and only empty names match.
                            strTablaCampo = Mid(Trim(sddControlSelected.Tag), 11)
                            For Each chrValor In strTablaCampo
                                If chrValor = "@" Then
                                    ' strTabla holds no "@", so the count keeps it. For "T@F" that
                                    ' is 3 - 1 = 2 characters, "@F". A caller looking for this
                                    ' field must pass "@F" rather than "F", since nothing strips
                                    ' the sign before the comparison.
                                    strCampo = Right(strTablaCampo, Len(strTablaCampo) - Len(strTabla))
                                    Exit For
                                Else
                                    strTabla = strTabla + chrValor
                                End If
                            Next
                            ' A Nothing sddNombreTabla or sddNombreCampo makes its ToUpper throw a
                            ' NullReferenceException. And evaluates both sides, so a Nothing field
                            ' name throws even when the table already differs. The Catch shows the
                            ' message and Nothing is returned, before any name is stored.
                            If strTabla.ToUpper = sddNombreTabla.ToUpper And strCampo.ToUpper = sddNombreCampo.ToUpper Then
                                m_lvStrNombreControlErrorCtrl = sddControlSelected.Name
                                Select Case Left(sddControlSelected.Tag, 1).ToUpper()
                                    Case "D"
                                        If sddControlSelected.Text <> "0.00" And sddControlSelected.Text <> "" Then unObjeto = CDbl(sddControlSelected.Text)
                                    Case "I"
                                        If sddControlSelected.Text <> "" Then unObjeto = CDbl(sddControlSelected.Text)
                                    Case "S"
                                        If sddControlSelected.Text <> "" Then unObjeto = sddControlSelected.Text.ToString.Trim
                                    Case "B"
                                        If sddControlSelected.Text.Trim <> "" Then unObjeto = CBool(sddControlSelected.Text)
                                End Select
                                Return unObjeto
                            End If
                        End If
                        strCampo = ""
                        strTabla = ""
                    Catch ex As Exception
                        ' Inside a Catch, Err.Description carries the message of the exception
                        ' just caught, so the box shows, for example, the error raised by CDbl for
                        ' unparsable text.
                        MsgBox(Err.Description)
                    End Try
                ' A ComboBox's Text is what the box shows: the typed text, or the selected item's
                ' text for a DropDownList. No separate item value such as SelectedValue is read
                ' here.
                Case "COMBOBOX"
                    Try
                        If Len(sddControlSelected.Tag) > 10 And Mid(sddControlSelected.Tag, 3, 1) = "S" Then
                            ' The Tag is used untrimmed here, so trailing spaces stay in the field
                            ' name and make the comparison fail.
                            strTablaCampo = Right(sddControlSelected.Tag, Len(sddControlSelected.Tag) - 10)
                            For Each chrValor In strTablaCampo
                                If chrValor = "@" Then
                                    strCampo = Right(strTablaCampo, Len(strTablaCampo) - Len(strTabla))
                                    Exit For
                                Else
                                    strTabla = strTabla + chrValor
                                End If
                            Next
                            ' Matching ignores case under the current culture's upper-casing, so a
                            ' Tag ending in "clientes@saldo" matches "CLIENTES" and "@SALDO".
                            If strTabla.ToUpper = sddNombreTabla.ToUpper And strCampo.ToUpper = sddNombreCampo.ToUpper Then
                                m_lvStrNombreControlErrorCtrl = sddControlSelected.Name
                                ' The combo text passes through the same type codes as a text box.
                                ' A list of "10" and "20" under D returns 10.0 or 20.0, and under
                                ' S returns the trimmed text.
                                Select Case Left(sddControlSelected.Tag, 1).ToUpper()
                                    Case "D"
                                        ' For a plain ComboBox, "0.00" is not treated as empty,
                                        ' unlike the text-box branches, so a D value of zero
                                        ' converts to 0.
                                        If sddControlSelected.Text <> "" Then unObjeto = CDbl(sddControlSelected.Text)
                                    Case "I"
                                        If sddControlSelected.Text <> "" Then unObjeto = CDbl(sddControlSelected.Text)
                                    Case "S"
                                        If sddControlSelected.Text <> "" Then unObjeto = sddControlSelected.Text.ToString.Trim
                                    Case "B"
                                        ' Items such as "True" and "False" convert. An item whose
                                        ' text is "Yes" makes CBool throw, and the Catch reports
                                        ' it and returns Nothing.
                                        If sddControlSelected.Text.Trim <> "" Then unObjeto = CBool(sddControlSelected.Text)
                                End Select
                                Return unObjeto
                            End If
                        End If
                        strCampo = ""
                        strTabla = ""
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' These two names have no body, so such controls always yield Nothing whatever
                ' their Tag.
                Case "AXMASKEDBOX"
                Case "DATAGRID"
                ' The date branch still requires "S" as the third Tag character, but the
                ' first-character type code plays no part. The Tag is cut without trimming, as in
                ' the combo branches.
                Case "DATETIMEPICKER"
                    Try
                        If Len(sddControlSelected.Tag) > 10 And Mid(sddControlSelected.Tag, 3, 1) = "S" Then  'Si lo obligatorio, sí es obligatorio
                            ' For the 22-character Tag "D-S-------VENTAS@FECHA", Right keeps 22 -
                            ' 10 = 12 characters, "VENTAS@FECHA", which splits into "VENTAS" and
                            ' "@FECHA".
                            strTablaCampo = Right(sddControlSelected.Tag, Len(sddControlSelected.Tag) - 10)
                            For Each chrValor In strTablaCampo
                                If chrValor = "@" Then
                                    strCampo = Right(strTablaCampo, Len(strTablaCampo) - Len(strTabla))
                                    Exit For
                                Else
                                    strTabla = strTabla + chrValor
                                End If
                            Next
                            If strTabla.ToUpper = sddNombreTabla.ToUpper And strCampo.ToUpper = sddNombreCampo.ToUpper Then
                                m_lvStrNombreControlErrorCtrl = sddControlSelected.Name
                                ' CType succeeds for a DateTimePicker or a class derived from it.
                                ' A control of another class that only shares the name
                                ' DateTimePicker fails here and goes to the Catch, with its name
                                ' already stored above.
                                Dim unDateTimePicker = CType(sddControlSelected, DateTimePicker)
                                ' Value is always a Date, so a matching picker never yields
                                ' Nothing. A picker with an unticked ShowCheckBox still returns
                                ' its Value, and the type code is not consulted.
                                unObjeto = unDateTimePicker.Value
                                ' The returned Date carries the picker's time of day as well as
                                ' its date, whatever the Format property displays. A caller that
                                ' needs only the day must drop the time itself.
                                Return unObjeto
                            End If
                        End If
                        strCampo = ""
                        strTabla = ""
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' A matching check box always yields a Boolean, never Nothing, so the emptiness
                ' rules of the text branches do not apply.
                Case "CHECKBOX"
                    Try
                        If Len(sddControlSelected.Tag) > 10 And Mid(sddControlSelected.Tag, 3, 1) = "S" Then
                            strTablaCampo = Right(sddControlSelected.Tag, Len(sddControlSelected.Tag) - 10)
                            For Each chrValor In strTablaCampo
                                If chrValor = "@" Then
                                    strCampo = Right(strTablaCampo, Len(strTablaCampo) - Len(strTabla))
                                    Exit For
                                Else
                                    strTabla = strTabla + chrValor
                                End If
                            Next
                            If strTabla.ToUpper = sddNombreTabla.ToUpper And strCampo.ToUpper = sddNombreCampo.ToUpper Then
                                m_lvStrNombreControlErrorCtrl = sddControlSelected.Name
                                ' CType throws for a control that is not a CheckBox. The Catch
                                ' then shows the message, with the control's name already stored.
                                Dim unCheckBox = CType(sddControlSelected, CheckBox)
                                ' Checked is True for both the Checked and Indeterminate states.
                                ' An unticked box returns False rather than Nothing, and the type
                                ' code in the Tag is not consulted.
                                unObjeto = unCheckBox.Checked
                                Return unObjeto
                            End If
                        End If
                        strCampo = ""
                        strTabla = ""
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "RADIOBUTTON"
                    Try
                        If Len(sddControlSelected.Tag) > 10 And Mid(sddControlSelected.Tag, 3, 1) = "S" Then
                            strTablaCampo = Right(sddControlSelected.Tag, Len(sddControlSelected.Tag) - 10)
                            For Each chrValor In strTablaCampo
                                If chrValor = "@" Then
                                    strCampo = Right(strTablaCampo, Len(strTablaCampo) - Len(strTabla))
                                    Exit For
                                Else
                                    strTabla = strTabla + chrValor
                                End If
                            Next
                            If strTabla.ToUpper = sddNombreTabla.ToUpper And strCampo.ToUpper = sddNombreCampo.ToUpper Then
                                m_lvStrNombreControlErrorCtrl = sddControlSelected.Name
                                ' The cast fails only for a control that is not a RadioButton. The
                                ' Catch then shows the message and Nothing is returned.
                                Dim unRadioButton = CType(sddControlSelected, RadioButton)
                                ' An unselected button returns False. Each button in a group is
                                ' matched by its own Tag, so a group needs one Tag per button to
                                ' be read this way.
                                unObjeto = unRadioButton.Checked
                                Return unObjeto
                            End If
                        End If
                        strCampo = ""
                        strTabla = ""
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' TEXTBOXEXT, CURRENCYTEXTBOX, MASKEDEDITBOX and CURRENCYEDIT repeat the TEXTBOX
                ' handling. Each trims the Tag, reads Text through Control with no cast for the D,
                ' I, S and B conversions, and treats "0.00" as empty for D.
                Case "TEXTBOXEXT"
                    ' Métdos automaticos de textboxext
                    Try
                        If Len(sddControlSelected.Tag) > 10 And Mid(sddControlSelected.Tag, 3, 1) = "S" Then
                            strTablaCampo = Mid(Trim(sddControlSelected.Tag), 11)
                            For Each chrValor In strTablaCampo
                                If chrValor = "@" Then
                                    strCampo = Right(strTablaCampo, Len(strTablaCampo) - Len(strTabla))
                                    Exit For
                                Else
                                    strTabla = strTabla + chrValor
                                End If
                            Next
                            If strTabla.ToUpper = sddNombreTabla.ToUpper And strCampo.ToUpper = sddNombreCampo.ToUpper Then
                                m_lvStrNombreControlErrorCtrl = sddControlSelected.Name
                                Select Case Left(sddControlSelected.Tag, 1).ToUpper()
                                    Case "D"
                                        If sddControlSelected.Text <> "0.00" And sddControlSelected.Text <> "" Then unObjeto = CDbl(sddControlSelected.Text)
                                    Case "I"
                                        If sddControlSelected.Text <> "" Then unObjeto = CDbl(sddControlSelected.Text)
                                    Case "S"
                                        If sddControlSelected.Text <> "" Then unObjeto = sddControlSelected.Text.ToString.Trim
                                    Case "B"
                                        If sddControlSelected.Text.Trim <> "" Then unObjeto = CBool(sddControlSelected.Text)
                                End Select
                                Return unObjeto
                            End If
                        End If
                        strCampo = ""
                        strTabla = ""
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' Only the exact text "0.00" counts as empty for D. A display of "0.000" or "0"
                ' converts to 0.0 instead of giving Nothing.
                Case "CURRENCYTEXTBOX"
                    Try
                        If Len(sddControlSelected.Tag) > 10 And Mid(sddControlSelected.Tag, 3, 1) = "S" Then
                            strTablaCampo = Mid(Trim(sddControlSelected.Tag), 11)
                            For Each chrValor In strTablaCampo
                                If chrValor = "@" Then
                                    strCampo = Right(strTablaCampo, Len(strTablaCampo) - Len(strTabla))
                                    Exit For
                                Else
                                    strTabla = strTabla + chrValor
                                End If
                            Next
                            If strTabla.ToUpper = sddNombreTabla.ToUpper And strCampo.ToUpper = sddNombreCampo.ToUpper Then
                                m_lvStrNombreControlErrorCtrl = sddControlSelected.Name
                                Select Case Left(sddControlSelected.Tag, 1).ToUpper()
                                    Case "D"
                                        If sddControlSelected.Text <> "0.00" And sddControlSelected.Text <> "" Then unObjeto = CDbl(sddControlSelected.Text)
                                    Case "I"
                                        If sddControlSelected.Text <> "" Then unObjeto = CDbl(sddControlSelected.Text)
                                    Case "S"
                                        If sddControlSelected.Text <> "" Then unObjeto = sddControlSelected.Text.ToString.Trim
                                    Case "B"
                                        If sddControlSelected.Text.Trim <> "" Then unObjeto = CBool(sddControlSelected.Text)
                                End Select
                                Return unObjeto
                            End If
                        End If
                        strCampo = ""
                        strTabla = ""
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try

                Case "PERCENTTEXTBOX"
                    Try
                        If Len(sddControlSelected.Tag) > 10 And Mid(sddControlSelected.Tag, 3, 1) = "S" Then
                            strTablaCampo = Mid(Trim(sddControlSelected.Tag), 11)
                            For Each chrValor In strTablaCampo
                                If chrValor = "@" Then
                                    strCampo = Right(strTablaCampo, Len(strTablaCampo) - Len(strTabla))
                                    Exit For
                                Else
                                    strTabla = strTabla + chrValor
                                End If
                            Next
                            If strTabla.ToUpper = sddNombreTabla.ToUpper And strCampo.ToUpper = sddNombreCampo.ToUpper Then
                                m_lvStrNombreControlErrorCtrl = sddControlSelected.Name
                                ' The cast runs after the name is stored. If it throws, the Catch
                                ' reports the error while this control's name is already in place.
                                Dim unTextBox = CType(sddControlSelected, TextBox)
                                Select Case Left(sddControlSelected.Tag, 1).ToUpper()
                                    Case "D"
                                        If sddControlSelected.Text <> "0.00" And sddControlSelected.Text <> "" Then
                                        End If
                                    Case "I"
                                        If sddControlSelected.Text <> "0" And sddControlSelected.Text <> "" Then
                                        End If
                                    Case "S"
                                        ' S reads the text through the TextBox reference, the same
                                        ' property the empty test read, so "  12.5  " comes back
                                        ' as "12.5".
                                        If sddControlSelected.Text <> "" Then unObjeto = unTextBox.Text.ToString.Trim
                                    Case "B"
                                        ' The empty test trims the text, but CBool receives it
                                        ' untrimmed.
                                        If sddControlSelected.Text.Trim <> "" Then unObjeto = CBool(unTextBox.Text)
                                End Select
                                Return unObjeto
                            End If
                        End If
                        strCampo = ""
                        strTabla = ""
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "MASKEDEDITBOX"
                    Try
                        If Len(sddControlSelected.Tag) > 10 And Mid(sddControlSelected.Tag, 3, 1) = "S" Then  'Si lo obligatorio, sí es obligatorio
                            strTablaCampo = Mid(Trim(sddControlSelected.Tag), 11)
                            For Each chrValor In strTablaCampo
                                If chrValor = "@" Then
                                    strCampo = Right(strTablaCampo, Len(strTablaCampo) - Len(strTabla))
                                    Exit For
                                Else
                                    strTabla = strTabla + chrValor
                                End If
                            Next
                            If strTabla.ToUpper = sddNombreTabla.ToUpper And strCampo.ToUpper = sddNombreCampo.ToUpper Then
                                m_lvStrNombreControlErrorCtrl = sddControlSelected.Name
                                Select Case Left(sddControlSelected.Tag, 1).ToUpper()
                                    Case "D"
                                        If sddControlSelected.Text <> "0.00" And sddControlSelected.Text <> "" Then unObjeto = CDbl(sddControlSelected.Text)
                                    Case "I"
                                        If sddControlSelected.Text <> "" Then unObjeto = CDbl(sddControlSelected.Text)
                                    Case "S"
                                        If sddControlSelected.Text <> "" Then unObjeto = sddControlSelected.Text.ToString.Trim
                                    Case "B"
                                        If sddControlSelected.Text.Trim <> "" Then unObjeto = CBool(sddControlSelected.Text)
                                End Select
                                Return unObjeto
                            End If
                        End If
                        strCampo = ""
                        strTabla = ""
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "CURRENCYEDIT"
                    Try
                        If Len(sddControlSelected.Tag) > 10 And Mid(sddControlSelected.Tag, 3, 1) = "S" Then  'Si lo obligatorio, sí es obligatorio
                            strTablaCampo = Mid(Trim(sddControlSelected.Tag), 11)
                            For Each chrValor In strTablaCampo
                                If chrValor = "@" Then
                                    strCampo = Right(strTablaCampo, Len(strTablaCampo) - Len(strTabla))
                                    Exit For
                                Else
                                    strTabla = strTabla + chrValor
                                End If
                            Next
                            If strTabla.ToUpper = sddNombreTabla.ToUpper And strCampo.ToUpper = sddNombreCampo.ToUpper Then
                                m_lvStrNombreControlErrorCtrl = sddControlSelected.Name
                                Select Case Left(sddControlSelected.Tag, 1).ToUpper()
                                    Case "D"
                                        If sddControlSelected.Text <> "0.00" And sddControlSelected.Text <> "" Then unObjeto = CDbl(sddControlSelected.Text)
                                    Case "I"
                                        If sddControlSelected.Text <> "" Then unObjeto = CDbl(sddControlSelected.Text)
                                    Case "S"
                                        If sddControlSelected.Text <> "" Then unObjeto = sddControlSelected.Text.ToString.Trim
                                    Case "B"
                                        If sddControlSelected.Text.Trim <> "" Then unObjeto = CBool(sddControlSelected.Text)
                                End Select
                                Return unObjeto
                            End If
                        End If
                        strCampo = ""
                        strTabla = ""
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "COMBOBOXBASE"
                    Try
                        If Len(sddControlSelected.Tag) > 10 And Mid(sddControlSelected.Tag, 3, 1) = "S" Then  'Si lo obligatorio, sí es obligatorio
                            strTablaCampo = Right(sddControlSelected.Tag, Len(sddControlSelected.Tag) - 10)
                            For Each chrValor In strTablaCampo
                                If chrValor = "@" Then
                                    strCampo = Right(strTablaCampo, Len(strTablaCampo) - Len(strTabla))
                                    Exit For
                                Else
                                    strTabla = strTabla + chrValor
                                End If
                            Next
                            If strTabla.ToUpper = sddNombreTabla.ToUpper And strCampo.ToUpper = sddNombreCampo.ToUpper Then
                                ' Here the cast runs before the name is stored. If the control is
                                ' not a ComboBox, the exception leaves
                                ' m_lvStrNombreControlErrorCtrl holding whichever control was
                                ' stored before.
                                Dim unComboBox = CType(sddControlSelected, ComboBox)
                                m_lvStrNombreControlErrorCtrl = sddControlSelected.Name
                                Select Case Left(sddControlSelected.Tag, 1).ToUpper()
                                    Case "D"
                                        ' The test reads Text through the Control reference and
                                        ' the conversion reads it through the ComboBox reference.
                                        ' Both point to the same object, so they see the same
                                        ' text.
                                        If sddControlSelected.Text <> "0.00" And sddControlSelected.Text <> "" Then unObjeto = CDbl(unComboBox.Text)
                                    Case "I"
                                        ' In this combo family, "0" also counts as empty for I.
                                        ' CInt returns an Integer and rounds halves to even ("2.5"
                                        ' gives 2, "3.5" gives 4). It throws for text outside the
                                        ' Int32 range.
                                        If sddControlSelected.Text <> "0" And sddControlSelected.Text <> "" Then unObjeto = CInt(unComboBox.Text)
                                    Case "S"
                                        ' S returns the trimmed display text, so an item shown as
                                        ' "  Norte " comes back as "Norte".
                                        If sddControlSelected.Text <> "" Then unObjeto = unComboBox.Text.ToString.Trim
                                    Case "B"
                                        If sddControlSelected.Text.Trim <> "" Then unObjeto = CBool(unComboBox.Text)
                                End Select
                                Return unObjeto
                            End If
                        End If
                        strCampo = ""
                        strTabla = ""
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "COMBODROPDOWN"
                    Try
                        If Len(sddControlSelected.Tag) > 10 And Mid(sddControlSelected.Tag, 3, 1) = "S" Then  'Si lo obligatorio, sí es obligatorio
                            strTablaCampo = Right(sddControlSelected.Tag, Len(sddControlSelected.Tag) - 10)
                            For Each chrValor In strTablaCampo
                                If chrValor = "@" Then
                                    strCampo = Right(strTablaCampo, Len(strTablaCampo) - Len(strTabla))
                                    Exit For
                                Else
                                    strTabla = strTabla + chrValor
                                End If
                            Next
                            If strTabla.ToUpper = sddNombreTabla.ToUpper And strCampo.ToUpper = sddNombreCampo.ToUpper Then
                                Dim unComboBox = CType(sddControlSelected, ComboBox)
                                m_lvStrNombreControlErrorCtrl = sddControlSelected.Name
                                Select Case Left(sddControlSelected.Tag, 1).ToUpper()
                                    Case "D"
                                        If sddControlSelected.Text <> "0.00" And sddControlSelected.Text <> "" Then
                                        End If
                                    Case "I"
                                        If sddControlSelected.Text <> "0" And sddControlSelected.Text <> "" Then
                                        End If
                                    Case "S"
                                        If sddControlSelected.Text <> "" Then
                                        End If
                                    Case "B"
                                        If sddControlSelected.Text.Trim <> "" Then
                                        End If
                                End Select
                                Return unObjeto
                            End If
                        End If
                        strCampo = ""
                        strTabla = ""
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "COMBOBOXADV"
                    Try
                        If Len(sddControlSelected.Tag) > 10 And Mid(sddControlSelected.Tag, 3, 1) = "S" Then  'Si lo obligatorio, sí es obligatorio
                            strTablaCampo = Right(sddControlSelected.Tag, Len(sddControlSelected.Tag) - 10)
                            For Each chrValor In strTablaCampo
                                If chrValor = "@" Then
                                    strCampo = Right(strTablaCampo, Len(strTablaCampo) - Len(strTabla))
                                    Exit For
                                Else
                                    strTabla = strTabla + chrValor
                                End If
                            Next
                            If strTabla.ToUpper = sddNombreTabla.ToUpper And strCampo.ToUpper = sddNombreCampo.ToUpper Then
                                Dim unComboBox = CType(sddControlSelected, ComboBox)
                                m_lvStrNombreControlErrorCtrl = sddControlSelected.Name
                                Select Case Left(sddControlSelected.Tag, 1).ToUpper()
                                    Case "D"
                                        If sddControlSelected.Text <> "0.00" And sddControlSelected.Text <> "" Then unObjeto = CDbl(unComboBox.Text)
                                    Case "I"
                                        ' Text "12" gives the Integer 12 and "0" gives Nothing,
                                        ' whereas the plain COMBOBOX branch turns "0" into 0.0.
                                        ' Text "0.0" passes the empty test and converts to the
                                        ' Integer 0.
                                        If sddControlSelected.Text <> "0" And sddControlSelected.Text <> "" Then unObjeto = CInt(unComboBox.Text)
                                    Case "S"
                                        If sddControlSelected.Text <> "" Then unObjeto = unComboBox.Text.ToString.Trim
                                    Case "B"
                                        If sddControlSelected.Text.Trim <> "" Then unObjeto = CBool(unComboBox.Text)
                                End Select
                                Return unObjeto
                            End If
                        End If
                        strCampo = ""
                        strTabla = ""
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "COMBOBOXAUTOCOMPLETE"
                    Try
                        If Len(sddControlSelected.Tag) > 10 And Mid(sddControlSelected.Tag, 3, 1) = "S" Then  'Si lo obligatorio, sí es obligatorio
                            strTablaCampo = Right(sddControlSelected.Tag, Len(sddControlSelected.Tag) - 10)
                            For Each chrValor In strTablaCampo
                                If chrValor = "@" Then
                                    strCampo = Right(strTablaCampo, Len(strTablaCampo) - Len(strTabla))
                                    Exit For
                                Else
                                    strTabla = strTabla + chrValor
                                End If
                            Next
                            If strTabla.ToUpper = sddNombreTabla.ToUpper And strCampo.ToUpper = sddNombreCampo.ToUpper Then
                                Dim unComboBox = CType(sddControlSelected, ComboBox)
                                m_lvStrNombreControlErrorCtrl = sddControlSelected.Name
                                Select Case Left(sddControlSelected.Tag, 1).ToUpper()
                                    Case "D"
                                        If sddControlSelected.Text <> "0.00" And sddControlSelected.Text <> "" Then unObjeto = CDbl(unComboBox.Text)
                                    Case "I"
                                        ' CInt("1.6") gives 2 because CInt rounds. CInt("abc")
                                        ' throws, and the Catch shows the message and returns
                                        ' Nothing.
                                        If sddControlSelected.Text <> "0" And sddControlSelected.Text <> "" Then unObjeto = CInt(unComboBox.Text)
                                    Case "S"
                                        If sddControlSelected.Text <> "" Then unObjeto = unComboBox.Text.ToString.Trim
                                    Case "B"
                                        If sddControlSelected.Text.Trim <> "" Then unObjeto = CBool(unComboBox.Text)
                                End Select
                                Return unObjeto
                            End If
                        End If
                        strCampo = ""
                        strTabla = ""
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' This control is read only through ComboBox members, so the value is
                ' ComboBox.Text under the same D, I, S and B rules as the other combo branches.
                Case "MULTICOLUMNCOMBOBOX"
                    Try
                        If Len(sddControlSelected.Tag) > 10 And Mid(sddControlSelected.Tag, 3, 1) = "S" Then  'Si lo obligatorio, sí es obligatorio
                            strTablaCampo = Right(sddControlSelected.Tag, Len(sddControlSelected.Tag) - 10)
                            For Each chrValor In strTablaCampo
                                If chrValor = "@" Then
                                    strCampo = Right(strTablaCampo, Len(strTablaCampo) - Len(strTabla))
                                    Exit For
                                Else
                                    strTabla = strTabla + chrValor
                                End If
                            Next
                            If strTabla.ToUpper = sddNombreTabla.ToUpper And strCampo.ToUpper = sddNombreCampo.ToUpper Then
                                Dim unComboBox = CType(sddControlSelected, ComboBox)
                                m_lvStrNombreControlErrorCtrl = sddControlSelected.Name
                                Select Case Left(sddControlSelected.Tag, 1).ToUpper()
                                    Case "D"
                                        If sddControlSelected.Text <> "0.00" And sddControlSelected.Text <> "" Then unObjeto = CDbl(unComboBox.Text)
                                    Case "I"
                                        If sddControlSelected.Text <> "0" And sddControlSelected.Text <> "" Then unObjeto = CInt(unComboBox.Text)
                                    Case "S"
                                        If sddControlSelected.Text <> "" Then unObjeto = unComboBox.Text.ToString.Trim
                                    Case "B"
                                        If sddControlSelected.Text.Trim <> "" Then unObjeto = CBool(unComboBox.Text)
                                End Select
                                Return unObjeto
                            End If
                        End If
                        strCampo = ""
                        strTabla = ""
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' This branch is handled like DATETIMEPICKER. The type code is ignored, the Tag is
                ' cut without trimming, and a matching control yields its Date Value.
                Case "DATETIMEPICKERADV"
                    Try
                        If Len(sddControlSelected.Tag) > 10 And Mid(sddControlSelected.Tag, 3, 1) = "S" Then  'Si lo obligatorio, sí es obligatorio
                            strTablaCampo = Right(sddControlSelected.Tag, Len(sddControlSelected.Tag) - 10)
                            For Each chrValor In strTablaCampo
                                If chrValor = "@" Then
                                    strCampo = Right(strTablaCampo, Len(strTablaCampo) - Len(strTabla))
                                    Exit For
                                Else
                                    strTabla = strTabla + chrValor
                                End If
                            Next
                            If strTabla.ToUpper = sddNombreTabla.ToUpper And strCampo.ToUpper = sddNombreCampo.ToUpper Then
                                ' As in the combo family, the cast comes before the name is
                                ' stored, so a failed cast does not record this control's name.
                                Dim unDateTimePicker = CType(sddControlSelected, DateTimePicker)
                                m_lvStrNombreControlErrorCtrl = sddControlSelected.Name
                                unObjeto = unDateTimePicker.Value
                                Return unObjeto
                            End If
                        End If
                        strCampo = ""
                        strTabla = ""
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' CHECKBOXADV and RADIOBUTTONADV repeat the CHECKBOX and RADIOBUTTON branches. The
                ' Tag is cut without trimming and the Checked Boolean is returned without
                ' consulting the type code.
                Case "CHECKBOXADV"
                    Try
                        If Len(sddControlSelected.Tag) > 10 And Mid(sddControlSelected.Tag, 3, 1) = "S" Then
                            strTablaCampo = Right(sddControlSelected.Tag, Len(sddControlSelected.Tag) - 10)
                            For Each chrValor In strTablaCampo
                                If chrValor = "@" Then
                                    strCampo = Right(strTablaCampo, Len(strTablaCampo) - Len(strTabla))
                                    Exit For
                                Else
                                    strTabla = strTabla + chrValor
                                End If
                            Next
                            If strTabla.ToUpper = sddNombreTabla.ToUpper And strCampo.ToUpper = sddNombreCampo.ToUpper Then
                                m_lvStrNombreControlErrorCtrl = sddControlSelected.Name
                                Dim unCheckBox = CType(sddControlSelected, CheckBox)
                                unObjeto = unCheckBox.Checked
                                Return unObjeto
                            End If
                        End If
                        strCampo = ""
                        strTabla = ""
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "RADIOBUTTONADV"
                    Try
                        If Len(sddControlSelected.Tag) > 10 And Mid(sddControlSelected.Tag, 3, 1) = "S" Then
                            strTablaCampo = Right(sddControlSelected.Tag, Len(sddControlSelected.Tag) - 10)
                            For Each chrValor In strTablaCampo
                                If chrValor = "@" Then
                                    strCampo = Right(strTablaCampo, Len(strTablaCampo) - Len(strTabla))
                                    Exit For
                                Else
                                    strTabla = strTabla + chrValor
                                End If
                            Next
                            If strTabla.ToUpper = sddNombreTabla.ToUpper And strCampo.ToUpper = sddNombreCampo.ToUpper Then
                                m_lvStrNombreControlErrorCtrl = sddControlSelected.Name
                                Dim unRadioButton = CType(sddControlSelected, RadioButton)
                                unObjeto = unRadioButton.Checked
                                Return unObjeto
                            End If
                        End If
                        strCampo = ""
                        strTabla = ""
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' Unlike the other date branches, this one trims the Tag before cutting it. It
                ' reads the control through DateTimePicker, so only a control that is, or derives
                ' from, DateTimePicker yields a Date. Any other control throws at the cast, and
                ' the Catch leaves the result Nothing.
                Case "MONTHCALENDARADV"
                    Try
                        If Len(sddControlSelected.Tag) > 10 And Mid(sddControlSelected.Tag, 3, 1) = "S" Then  'Si lo obligatorio, sí es obligatorio
                            strTablaCampo = Mid(Trim(sddControlSelected.Tag), 11)
                            For Each chrValor In strTablaCampo
                                If chrValor = "@" Then
                                    strCampo = Right(strTablaCampo, Len(strTablaCampo) - Len(strTabla))
                                    Exit For
                                Else
                                    strTabla = strTabla + chrValor
                                End If
                            Next
                            If strTabla.ToUpper = sddNombreTabla.ToUpper And strCampo.ToUpper = sddNombreCampo.ToUpper Then
                                Dim unDateTimePicker = CType(sddControlSelected, DateTimePicker)
                                m_lvStrNombreControlErrorCtrl = sddControlSelected.Name
                                unObjeto = unDateTimePicker.Value
                                Return unObjeto
                            End If
                        End If
                        strCampo = ""
                        strTabla = ""
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' The two font branches trim the Tag and return Text as a String regardless of the
                ' type code. The combo version reads it through ComboBox and the list version
                ' through ListBox.
                Case "FONTCOMBOBOX"
                    Try
                        If Len(sddControlSelected.Tag) > 10 And Mid(sddControlSelected.Tag, 3, 1) = "S" Then  'Si lo obligatorio, sí es obligatorio
                            strTablaCampo = Mid(Trim(sddControlSelected.Tag), 11)
                            For Each chrValor In strTablaCampo
                                If chrValor = "@" Then
                                    strCampo = Right(strTablaCampo, Len(strTablaCampo) - Len(strTabla))
                                    Exit For
                                Else
                                    strTabla = strTabla + chrValor
                                End If
                            Next
                            If strTabla.ToUpper = sddNombreTabla.ToUpper And strCampo.ToUpper = sddNombreCampo.ToUpper Then
                                Dim unFontCombobox = CType(sddControlSelected, ComboBox)
                                m_lvStrNombreControlErrorCtrl = sddControlSelected.Name
                                ' The type code is ignored here. Text comes back as a String, an
                                ' empty one included, never as Nothing.
                                unObjeto = unFontCombobox.Text
                                Return unObjeto
                            End If
                        End If
                        strCampo = ""
                        strTabla = ""
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "FONTLISTBOX"
                    Try
                        If Len(sddControlSelected.Tag) > 10 And Mid(sddControlSelected.Tag, 3, 1) = "S" Then  'Si lo obligatorio, sí es obligatorio
                            strTablaCampo = Mid(Trim(sddControlSelected.Tag), 11)
                            For Each chrValor In strTablaCampo
                                If chrValor = "@" Then
                                    strCampo = Right(strTablaCampo, Len(strTablaCampo) - Len(strTabla))
                                    Exit For
                                Else
                                    strTabla = strTabla + chrValor
                                End If
                            Next
                            If strTabla.ToUpper = sddNombreTabla.ToUpper And strCampo.ToUpper = sddNombreCampo.ToUpper Then
                                ' ListBox.Text is the text of the selected item, or "" when
                                ' nothing is selected. When several items are selected, it is the
                                ' text of the first selected one.
                                Dim unFontListbox = CType(sddControlSelected, ListBox)
                                m_lvStrNombreControlErrorCtrl = sddControlSelected.Name
                                ' The ListBox's Text is returned as a String without regard to the
                                ' type code in the Tag.
                                unObjeto = unFontListbox.Text
                                Return unObjeto
                            End If
                        End If
                        strCampo = ""
                        strTabla = ""
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "TRACKBAREX"
                    Try
                        If Len(sddControlSelected.Tag) > 10 And Mid(sddControlSelected.Tag, 3, 1) = "S" Then  'Si lo obligatorio, sí es obligatorio
                            strTablaCampo = Right(sddControlSelected.Tag, Len(sddControlSelected.Tag) - 10)
                            For Each chrValor In strTablaCampo
                                If chrValor = "@" Then
                                    strCampo = Right(strTablaCampo, Len(strTablaCampo) - Len(strTabla))
                                    Exit For
                                Else
                                    strTabla = strTabla + chrValor
                                End If
                            Next
                            If strTabla.ToUpper = sddNombreTabla.ToUpper And strCampo.ToUpper = sddNombreCampo.ToUpper Then
                                m_lvStrNombreControlErrorCtrl = sddControlSelected.Name
                                Dim unTrackBarEx = CType(sddControlSelected, TextBox)
                                Return unObjeto
                            End If
                        End If
                        strCampo = ""
                        strTabla = ""
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' The Tag is cut without trimming and the control is read through TextBox. The
                ' text is returned as a String, an empty one included, without regard to the type
                ' code.
                Case "DOMAINUPDOWNEXT"
                    Try
                        If Len(sddControlSelected.Tag) > 10 And Mid(sddControlSelected.Tag, 3, 1) = "S" Then  'Si lo obligatorio, sí es obligatorio
                            strTablaCampo = Right(sddControlSelected.Tag, Len(sddControlSelected.Tag) - 10)
                            For Each chrValor In strTablaCampo
                                If chrValor = "@" Then
                                    strCampo = Right(strTablaCampo, Len(strTablaCampo) - Len(strTabla))
                                    Exit For
                                Else
                                    strTabla = strTabla + chrValor
                                End If
                            Next
                            If strTabla.ToUpper = sddNombreTabla.ToUpper And strCampo.ToUpper = sddNombreCampo.ToUpper Then
                                m_lvStrNombreControlErrorCtrl = sddControlSelected.Name
                                Dim unDomainUpDownExt = CType(sddControlSelected, TextBox)
                                unObjeto = unDomainUpDownExt.Text
                                Return unObjeto
                            End If
                        End If
                        strCampo = ""
                        strTabla = ""
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "COLORUICONTROL"
                    Try
                        If Len(sddControlSelected.Tag) > 10 And Mid(sddControlSelected.Tag, 3, 1) = "S" Then  'Si lo obligatorio, sí es obligatorio
                            strTablaCampo = Right(sddControlSelected.Tag, Len(sddControlSelected.Tag) - 10)
                            For Each chrValor In strTablaCampo
                                If chrValor = "@" Then
                                    strCampo = Right(strTablaCampo, Len(strTablaCampo) - Len(strTabla))
                                    Exit For
                                Else
                                    strTabla = strTabla + chrValor
                                End If
                            Next
                            If strTabla.ToUpper = sddNombreTabla.ToUpper And strCampo.ToUpper = sddNombreCampo.ToUpper Then
                                m_lvStrNombreControlErrorCtrl = sddControlSelected.Name
                                ' CType to Control cannot fail here, because the parameter is
                                ' already a Control. Text is read from the base property and
                                ' returned as a String, "" included.
                                Dim unColorUIControl = CType(sddControlSelected, Control)
                                unObjeto = unColorUIControl.Text
                                Return unObjeto
                            End If
                        End If
                        strCampo = ""
                        strTabla = ""
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "GRIDAWARETEXTBOX"
                    Try
                        If Len(sddControlSelected.Tag) > 10 And Mid(sddControlSelected.Tag, 3, 1) = "S" Then  'Si lo obligatorio, sí es obligatorio
                            strTablaCampo = Right(sddControlSelected.Tag, Len(sddControlSelected.Tag) - 10)
                            For Each chrValor In strTablaCampo
                                If chrValor = "@" Then
                                    strCampo = Right(strTablaCampo, Len(strTablaCampo) - Len(strTabla))
                                    Exit For
                                Else
                                    strTabla = strTabla + chrValor
                                End If
                            Next
                            If strTabla.ToUpper = sddNombreTabla.ToUpper And strCampo.ToUpper = sddNombreCampo.ToUpper Then
                                m_lvStrNombreControlErrorCtrl = sddControlSelected.Name
                                ' CType throws for a control that is not a TextBox. The Catch then
                                ' shows the message, with the control's name already stored.
                                Dim unGridAwareTextBox = CType(sddControlSelected, TextBox)
                                ' Text is returned as it is, so an empty box gives "" rather than
                                ' Nothing; the type code is not consulted.
                                unObjeto = unGridAwareTextBox.Text
                                Return unObjeto
                            End If
                        End If
                        strCampo = ""
                        strTabla = ""
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' Buttons are listed but have no body, so a tagged button yields Nothing.
                Case "BUTTON"
            End Select
        Catch ex As Exception
        End Try
        ' Reached for every non-match, unlisted or empty case, and caught error; in all of these
        ' unObjeto is still Nothing.
        Return unObjeto
    End Function

End Module
