Imports System.Math
Imports System.Data.SqlClient
Imports AxVAXSIPUSERAGENTOCXLib
Imports System.Runtime.InteropServices
Imports System.Reflection
Imports System.Drawing.Point

Partial Module ModuloControl
    'Obtiene datos de procedimiento activo
    'función con parámetros
    Function SetDataControlsSPCtrlDetails(ByVal sddControlSelected As Control, _
                                     ByVal sddNombreTabla As String, _
                                     ByVal sddNombreCampo As String, _
                                     ByVal sddStoreProc As String)
        ' The control's Tag decides everything here. Character 1 is the value type (D, I, S or B),
        ' character 3 must be "S", character 8 is the parameter number, and from character 11 on
        ' comes "table@field". For example, Tag "DxSxxxx1xxPEDIDOS@importe" has length 25 and
        ' yields parameter 1, table "PEDIDOS" and field "@importe". It is picked for
        ' sddNombreTabla "pedidos" with sddNombreCampo "@IMPORTE". The function returns Nothing
        ' when the control does not match or holds no value.
        Dim tmpNombreCampoFromTAG As String = ""
        ' Collects the characters of the tag tail up to the first "@". It starts empty on each
        ' call because it is a local, so a table name never carries over from another control.
        Dim tmpNombreTablaFromTAG As String = ""
        ' Holds the tag tail after the fixed 10-character prefix, in the form "table@field". Some
        ' branches take it from the trimmed tag with Mid and others from the raw tag with Right.
        Dim tmpNombreCampoFromTAG2 As String = ""
        ' Receives the first tag character in upper case. It is used only by the branches that
        ' convert Text by type letter, and it is left unset by the branches that read Checked,
        ' Value or Text directly.
        Dim tmpValorTipoControl As String
        ' Ends up as a single digit 0 to 9 read from tag character 8, or -1 when that character is
        ' missing or not a digit. Every branch passes it to FindStoreProcFieldLink.
        Dim tmpValorNumeroParametro As Integer
        ' Declared As Object so that one variable can return a Double, an Integer, a trimmed
        ' String, a Boolean or a Date, depending on the branch and the type letter that produced
        ' it.
        Dim tmpValor As Object
        ' Starting from Nothing means that every path that never assigns a value returns Nothing
        ' at the final Return. This covers an unmatched type, an unmatched tag, a skipped zero or
        ' empty text, and a caught error.
        tmpValor = Nothing
        ' Each type branch has its own inner Try that shows a message box. This outer Try only
        ' sees exceptions raised outside those branches, such as reading GetType before any Case
        ' is chosen.
        Try
            ' Matching uses the exact runtime class name in upper case. A class derived from
            ' TextBox under another name falls into no Case and returns Nothing.
            Select Case (sddControlSelected.GetType.Name.ToUpperInvariant)
                    'GUI
                Case "AXMASKEDBOX", "DATAGRID"
                ' Button is listed with an empty body, like AxMaskedBox and DataGrid above. A
                ' Button therefore ends the Select at once and reaches the final Return with
                ' Nothing, and its tag is never read.
                Case "BUTTON"
                ' The TEXTBOX branch is the pattern most other branches copy: read the parameter
                ' digit, test the tag prefix, split "table@field", compare both names, then
                ' convert Text according to the type letter.
                Case "TEXTBOX"
                    ' Everything from reading the tag to converting the text sits inside this Try.
                    ' A failed CDbl or CBool, or an exception from FindStoreProcFieldLink,
                    ' therefore ends in this branch's Catch rather than in the outer one.
                    Try
                        ' Mid returns "" past the end of a short tag, so a tag under 8 characters
                        ' gives -1 instead of an error. Only one character is read, so a parameter
                        ' number is a single digit, 0 to 9.
                        If Not String.IsNullOrEmpty(Mid(sddControlSelected.Tag, 8, 1)) And IsNumeric(Mid(sddControlSelected.Tag, 8, 1)) = True Then
                            ' Mid is 1-based, so character 8 is the eighth character of the tag.
                            ' For tag "DxSxxxx3xxT@f" this gives 3, and for "DxSxxxxAxxT@f" the
                            ' Else below gives -1.
                            tmpValorNumeroParametro = CInt(Mid(sddControlSelected.Tag, 8, 1))
                        Else
                            ' A letter at position 8 gives -1. The letters "N" and "X" are then
                            ' rejected outright by the check below.
                            tmpValorNumeroParametro = -1
                        End If
                        ' VB's And does not short-circuit, so FindStoreProcFieldLink runs for
                        ' every control of this type, even when the tag is too short or lacks the
                        ' "S". It gets -1 when character 8 is not a digit. A tag passes only if it
                        ' is longer than 10 characters, so at least one character follows the
                        ' fixed prefix.
                        If Len(sddControlSelected.Tag) > 10 And Mid(sddControlSelected.Tag, 3, 1) = "S" And _
                            Mid(sddControlSelected.Tag, 8, 1) <> "N" And Mid(sddControlSelected.Tag, 8, 1) <> "X" And _
                            FindStoreProcFieldLink(tmpValorNumeroParametro, sddStoreProc) = True Then
                            ' j is declared inside the If block, so it exists only while the tail
                            ' is being split.
                            Dim j As Char
                            ' This drops the 10-character prefix and leaves "table@field".
                            tmpNombreCampoFromTAG2 = Microsoft.VisualBasic.Mid(Microsoft.VisualBasic.Trim(sddControlSelected.Tag), 11)
                            ' Characters before the first "@" build the table name. With no "@",
                            ' the whole tail becomes the table and the field stays empty. A second
                            ' "@" stays inside the field part.
                            For Each j In tmpNombreCampoFromTAG2
                                ' Each Char is turned into a one-character String for the
                                ' comparison. The first "@" met is the separator.
                                If CStr(j) = "@" Then
                                    ' The field part keeps the "@" because Right takes Len(s) -
                                    ' Len(table) characters, which is everything from the "@" on.
                                    ' For example, "PEDIDOS@importe" has 15 characters and the
                                    ' table "PEDIDOS" has 7, so Right takes 8 and gives
                                    ' "@importe". sddNombreCampo must therefore include the "@" to
                                    ' match.
                                    tmpNombreCampoFromTAG = Microsoft.VisualBasic.Right(tmpNombreCampoFromTAG2, Len(tmpNombreCampoFromTAG2) - Len(tmpNombreTablaFromTAG))
                                    ' Leaving the loop here skips the append below for the "@"
                                    ' itself. The table name therefore never contains the
                                    ' separator, and the characters after the first "@" are never
                                    ' walked.
                                    Exit For
                                End If
                                ' Builds the table name one character at a time. For tail
                                ' "PEDIDOS@importe" it grows "P", "PE" and so on up to "PEDIDOS",
                                ' and the next character is the "@" that stops the loop.
                                tmpNombreTablaFromTAG = tmpNombreTablaFromTAG & CStr(j)
                            Next
                            ' Both names are compared without regard to case through ToUpper. The
                            ' parameter number and stored procedure affect the match only through
                            ' FindStoreProcFieldLink above.
                            If tmpNombreTablaFromTAG.ToUpper = sddNombreTabla.ToUpper And _
                            tmpNombreCampoFromTAG.ToUpper = sddNombreCampo.ToUpper Then
                                ' The control name is stored before any conversion below. If CDbl
                                ' or CBool throws, m_lvStrNombreControlErrorCtrl already names
                                ' this control.
                                m_lvStrNombreControlErrorCtrl = sddControlSelected.Name
                                ' Only the first tag character picks the conversion, and ToUpper
                                ' lets "d" act as "D". Any other letter returns Nothing even
                                ' though the control matched.
                                tmpValorTipoControl = Left(sddControlSelected.Tag, 1).ToUpper
                                ' The conversion is chosen only after both names matched. A
                                ' control whose tag names another table or field never has its
                                ' text converted, so bad text in it cannot raise an error here.
                                Select Case tmpValorTipoControl
                                    ' "D" converts with CDbl. The If below decides which texts are
                                    ' treated as no value.
                                    Case "D"
                                        ' Empty text and the exact text "0.00" both return
                                        ' Nothing. Text such as "0" or "0.0" still converts to 0.
                                        If sddControlSelected.Text <> "0.00" And sddControlSelected.Text <> "" Then
                                            ' CDbl parses the string with the current culture, so
                                            ' the decimal separator it expects depends on the
                                            ' machine's regional settings. Text that does not
                                            ' parse raises InvalidCastException, which lands in
                                            ' this branch's Catch and leaves the result as
                                            ' Nothing.
                                            tmpValor = CDbl(sddControlSelected.Text)
                                        End If
                                    Case "I"
                                        ' A tag of type "I" still converts with CDbl here, so
                                        ' "2.5" returns 2.5 as a Double. Text "0" and empty text
                                        ' return Nothing.
                                        If sddControlSelected.Text <> "0" And sddControlSelected.Text <> "" Then
                                            tmpValor = CDbl(sddControlSelected.Text)
                                        End If
                                    ' "S" returns the text as a String and does no numeric
                                    ' conversion, so any text is accepted.
                                    Case "S"
                                        ' This check runs before Trim, so text made only of spaces
                                        ' returns "" rather than Nothing.
                                        If sddControlSelected.Text <> "" Then
                                            ' Trim removes spaces at both ends, so "  ABC "
                                            ' returns "ABC".
                                            tmpValor = sddControlSelected.Text.ToString.Trim
                                        End If
                                    Case "B"
                                        ' This check is on trimmed text, so blank text returns
                                        ' Nothing. CBool accepts "True" or "False" in any case, or
                                        ' a number ("0" gives False, any other number gives True).
                                        ' Other text throws and is handled by the Catch below.
                                        If sddControlSelected.Text.Trim <> "" Then
                                            tmpValor = CBool(sddControlSelected.Text)
                                        End If
                                End Select
                                ' A matched control ends the function here. Any control whose
                                ' table and field names match stops the search, even when its type
                                ' letter is not one of D, I, S or B.
                                Return tmpValor
                            End If
                        End If
                        ' These two lines are reached only when the tag did not pass the checks or
                        ' the names did not match. The function then leaves the Select and returns
                        ' Nothing.
                        tmpNombreCampoFromTAG = ""
                        tmpNombreTablaFromTAG = ""
                    Catch ex As Exception
                        ' After the message, execution leaves the Select and reaches the final
                        ' Return. The caller gets Nothing, the same result as an empty field.
                        MsgBox(Err.Description)
                    End Try
                ' MaskedTextBox.Text normally includes the mask's literal characters, so the
                ' converters below see, for example, the separators of a date or phone mask as
                ' part of the text.
                Case "MASKEDTEXTBOX"
                    ' The tag layout and checks are the same as in the TEXTBOX branch. Only the
                    ' "I" case differs.
                    Try
                        ' The parameter digit is read exactly as in the TEXTBOX branch, from the
                        ' untrimmed tag.
                        If Not String.IsNullOrEmpty(Mid(sddControlSelected.Tag, 8, 1)) And IsNumeric(Mid(sddControlSelected.Tag, 8, 1)) = True Then
                            tmpValorNumeroParametro = CInt(Mid(sddControlSelected.Tag, 8, 1))
                        Else
                            tmpValorNumeroParametro = -1
                        End If
                        If Len(sddControlSelected.Tag) > 10 And Mid(sddControlSelected.Tag, 3, 1) = "S" And _
                            Mid(sddControlSelected.Tag, 8, 1) <> "N" And Mid(sddControlSelected.Tag, 8, 1) <> "X" And _
                            FindStoreProcFieldLink(tmpValorNumeroParametro, sddStoreProc) = True Then
                            Dim j As Char
                            ' Trim applies only to this extraction. The length test and the checks
                            ' on characters 3 and 8 read the untrimmed tag, so a tag with leading
                            ' spaces is tested at other positions than the ones cut here. Trailing
                            ' spaces are dropped from the field name, so a tail "T@f  " compares
                            ' as "@f".
                            tmpNombreCampoFromTAG2 = Microsoft.VisualBasic.Mid(Microsoft.VisualBasic.Trim(sddControlSelected.Tag), 11)
                            For Each j In tmpNombreCampoFromTAG2
                                If CStr(j) = "@" Then
                                    tmpNombreCampoFromTAG = Microsoft.VisualBasic.Right(tmpNombreCampoFromTAG2, Len(tmpNombreCampoFromTAG2) - Len(tmpNombreTablaFromTAG))
                                    Exit For
                                End If
                                ' The same character-by-character split as in the TEXTBOX branch
                                ' builds the table name here.
                                tmpNombreTablaFromTAG = tmpNombreTablaFromTAG & CStr(j)
                            Next
                            ' Both sides are compared in upper case, so "Pedidos" matches
                            ' "PEDIDOS". The "@" must still be present in sddNombreCampo.
                            If tmpNombreTablaFromTAG.ToUpper = sddNombreTabla.ToUpper And _
                                tmpNombreCampoFromTAG.ToUpper = sddNombreCampo.ToUpper Then
                                m_lvStrNombreControlErrorCtrl = sddControlSelected.Name
                                tmpValorTipoControl = Left(sddControlSelected.Tag, 1).ToUpper
                                Select Case tmpValorTipoControl
                                    Case "D"
                                        ' As in TEXTBOX, the exact text "0.00" is treated as no
                                        ' value. "0.0" or "0,00" still converts to 0.
                                        If sddControlSelected.Text <> "0.00" And sddControlSelected.Text <> "" Then
                                            tmpValor = CDbl(sddControlSelected.Text)
                                        End If
                                    Case "I"
                                        ' Unlike the TEXTBOX branch, "0" is not skipped here and
                                        ' returns 0.0. Only empty text gives Nothing.
                                        If sddControlSelected.Text <> "" Then
                                            tmpValor = CDbl(sddControlSelected.Text)
                                        End If
                                    Case "S"
                                        If sddControlSelected.Text <> "" Then
                                            ' Text made only of spaces passes the check above and
                                            ' comes back as "", not Nothing.
                                            tmpValor = sddControlSelected.Text.ToString.Trim
                                        End If
                                    Case "B"
                                        If sddControlSelected.Text.Trim <> "" Then
                                            tmpValor = CBool(sddControlSelected.Text)
                                        End If
                                End Select
                                ' Reaching this line means the control matched. Nothing comes back
                                ' only for empty or skipped text or an unknown type letter.
                                Return tmpValor
                            End If
                        End If
                        ' These resets are reached only on the no-match path, right before the
                        ' branch ends.
                        tmpNombreCampoFromTAG = ""
                        tmpNombreTablaFromTAG = ""
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' The value comes from the Text shown in the box, not from SelectedValue or
                ' SelectedItem. A list whose display text differs from its stored value therefore
                ' passes the display text to the converter.
                Case "COMBOBOX"
                    Try
                        ' The parameter digit is read as in the other branches, and -1 is used
                        ' when character 8 is not a digit.
                        If Not String.IsNullOrEmpty(Mid(sddControlSelected.Tag, 8, 1)) And IsNumeric(Mid(sddControlSelected.Tag, 8, 1)) = True Then
                            tmpValorNumeroParametro = CInt(Mid(sddControlSelected.Tag, 8, 1))
                        Else
                            tmpValorNumeroParametro = -1
                        End If
                        ' The same four-part test as in TEXTBOX applies, and
                        ' FindStoreProcFieldLink is again evaluated whatever the other parts give.
                        If Len(sddControlSelected.Tag) > 10 And Mid(sddControlSelected.Tag, 3, 1) = "S" And _
                            Mid(sddControlSelected.Tag, 8, 1) <> "N" And Mid(sddControlSelected.Tag, 8, 1) <> "X" And _
                            FindStoreProcFieldLink(tmpValorNumeroParametro, sddStoreProc) = True Then
                            Dim j As Char
                            ' The tag is not trimmed here, so the tail is exactly the characters
                            ' after position 10.
                            tmpNombreCampoFromTAG2 = Microsoft.VisualBasic.Right(sddControlSelected.Tag, Len(sddControlSelected.Tag) - 10)
                            For Each j In tmpNombreCampoFromTAG2
                                If CStr(j) = "@" Then
                                    tmpNombreCampoFromTAG = Microsoft.VisualBasic.Right(tmpNombreCampoFromTAG2, Len(tmpNombreCampoFromTAG2) - Len(tmpNombreTablaFromTAG))
                                    Exit For
                                End If
                                tmpNombreTablaFromTAG = tmpNombreTablaFromTAG & CStr(j)
                            Next
                            ' A combo's match depends only on its tag, never on its items or its
                            ' current selection.
                            If tmpNombreTablaFromTAG.ToUpper = sddNombreTabla.ToUpper And _
                                tmpNombreCampoFromTAG.ToUpper = sddNombreCampo.ToUpper Then
                                m_lvStrNombreControlErrorCtrl = sddControlSelected.Name
                                tmpValorTipoControl = Left(sddControlSelected.Tag, 1).ToUpper
                                Select Case tmpValorTipoControl
                                    Case "D"
                                        ' No zero text is skipped in this branch, so "0.00" and
                                        ' "0" convert to 0. Only empty text gives Nothing.
                                        If sddControlSelected.Text <> "" Then
                                            tmpValor = CDbl(sddControlSelected.Text)
                                        End If
                                    Case "I"
                                        If sddControlSelected.Text <> "" Then
                                            ' "I" converts with CDbl in this branch, so the result
                                            ' is a Double and "0" returns 0.0, not Nothing.
                                            tmpValor = CDbl(sddControlSelected.Text)
                                        End If
                                    Case "S"
                                        If sddControlSelected.Text <> "" Then
                                            ' Only the displayed text is trimmed and returned, so
                                            ' a drop-down with no selection and empty text gives
                                            ' Nothing.
                                            tmpValor = sddControlSelected.Text.ToString.Trim
                                        End If
                                    Case "B"
                                        If sddControlSelected.Text.Trim <> "" Then
                                            tmpValor = CBool(sddControlSelected.Text)
                                        End If
                                End Select
                                ' When the type letter matches no Case, this still returns, with
                                ' Nothing, and the resets below are skipped.
                                Return tmpValor
                            End If
                        End If
                        tmpNombreCampoFromTAG = ""
                        tmpNombreTablaFromTAG = ""
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' A DateTimePicker ignores the type letter in its tag. Only the prefix checks and
                ' the names decide whether its Value is returned.
                Case "DATETIMEPICKER"
                    Try
                        If Not String.IsNullOrEmpty(Mid(sddControlSelected.Tag, 8, 1)) And IsNumeric(Mid(sddControlSelected.Tag, 8, 1)) = True Then
                            tmpValorNumeroParametro = CInt(Mid(sddControlSelected.Tag, 8, 1))
                        Else
                            tmpValorNumeroParametro = -1
                        End If
                        If Len(sddControlSelected.Tag) > 10 And Mid(sddControlSelected.Tag, 3, 1) = "S" And _
                            Mid(sddControlSelected.Tag, 8, 1) <> "N" And Mid(sddControlSelected.Tag, 8, 1) <> "X" And _
                            FindStoreProcFieldLink(tmpValorNumeroParametro, sddStoreProc) = True Then
                            Dim j As Char
                            ' The tail is taken from the raw tag with Right, as in COMBOBOX.
                            ' Spaces at the end of the tag stay in the field name and would stop
                            ' it matching.
                            tmpNombreCampoFromTAG2 = Microsoft.VisualBasic.Right(sddControlSelected.Tag, Len(sddControlSelected.Tag) - 10)
                            For Each j In tmpNombreCampoFromTAG2
                                If CStr(j) = "@" Then
                                    tmpNombreCampoFromTAG = Microsoft.VisualBasic.Right(tmpNombreCampoFromTAG2, Len(tmpNombreCampoFromTAG2) - Len(tmpNombreTablaFromTAG))
                                    Exit For
                                End If
                                tmpNombreTablaFromTAG = tmpNombreTablaFromTAG & CStr(j)
                            Next
                            ' A picker whose names match returns at once below. A later control
                            ' with the same table and field is never reached through this call.
                            If tmpNombreTablaFromTAG.ToUpper = sddNombreTabla.ToUpper And _
                                tmpNombreCampoFromTAG.ToUpper = sddNombreCampo.ToUpper Then
                                m_lvStrNombreControlErrorCtrl = sddControlSelected.Name
                                ' The assignment narrows from Control to DateTimePicker and relies
                                ' on implicit conversion. If a control of another class with this
                                ' type name reached here, the conversion would raise
                                ' InvalidCastException into the Catch.
                                Dim tmpControl_Selected As DateTimePicker = sddControlSelected
                                ' Value is always a Date, so a matched picker never returns
                                ' Nothing, even if the user never changed it.
                                tmpValor = tmpControl_Selected.Value
                                ' DateTimePicker.Value carries the time of day as well as the
                                ' date, so the caller receives both parts.
                                Return tmpValor
                            End If
                        End If
                        ' The no-match path leaves tmpValor as Nothing.
                        tmpNombreCampoFromTAG = ""
                        tmpNombreTablaFromTAG = ""
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' For a CheckBox only Checked is read. The tag's first character and the control's
                ' Text play no part in the result.
                Case "CHECKBOX"
                    Try
                        If Not String.IsNullOrEmpty(Mid(sddControlSelected.Tag, 8, 1)) And IsNumeric(Mid(sddControlSelected.Tag, 8, 1)) = True Then
                            tmpValorNumeroParametro = CInt(Mid(sddControlSelected.Tag, 8, 1))
                        Else
                            tmpValorNumeroParametro = -1
                        End If
                        If Len(sddControlSelected.Tag) > 10 And Mid(sddControlSelected.Tag, 3, 1) = "S" And _
                            Mid(sddControlSelected.Tag, 8, 1) <> "N" And Mid(sddControlSelected.Tag, 8, 1) <> "X" And _
                            FindStoreProcFieldLink(tmpValorNumeroParametro, sddStoreProc) = True Then
                            Dim j As Char
                            tmpNombreCampoFromTAG2 = Microsoft.VisualBasic.Right(sddControlSelected.Tag, Len(sddControlSelected.Tag) - 10)
                            For Each j In tmpNombreCampoFromTAG2
                                If CStr(j) = "@" Then
                                    tmpNombreCampoFromTAG = Microsoft.VisualBasic.Right(tmpNombreCampoFromTAG2, Len(tmpNombreCampoFromTAG2) - Len(tmpNombreTablaFromTAG))
                                    Exit For
                                End If
                                tmpNombreTablaFromTAG = tmpNombreTablaFromTAG & CStr(j)
                            Next
                            If tmpNombreTablaFromTAG.ToUpper = sddNombreTabla.ToUpper And _
                                tmpNombreCampoFromTAG.ToUpper = sddNombreCampo.ToUpper Then
                                m_lvStrNombreControlErrorCtrl = sddControlSelected.Name
                                ' Checked is a Boolean, so exactly one of the two tests below is
                                ' true.
                                Dim tmpControl_Selected As CheckBox = sddControlSelected
                                ' A matched CheckBox always returns True or False, never Nothing.
                                If tmpControl_Selected.Checked = True Then
                                    tmpValor = True
                                ElseIf tmpControl_Selected.Checked = False Then
                                    tmpValor = False
                                End If
                                ' The result is a boxed Boolean.
                                Return tmpValor
                            End If
                        End If
                        tmpNombreCampoFromTAG = ""
                        tmpNombreTablaFromTAG = ""
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' Each RadioButton carries its own tag. One button reports only its own Checked
                ' state, not which button of its group is selected.
                Case "RADIOBUTTON"
                    Try
                        If Not String.IsNullOrEmpty(Mid(sddControlSelected.Tag, 8, 1)) And IsNumeric(Mid(sddControlSelected.Tag, 8, 1)) = True Then
                            tmpValorNumeroParametro = CInt(Mid(sddControlSelected.Tag, 8, 1))
                        Else
                            tmpValorNumeroParametro = -1
                        End If
                        If Len(sddControlSelected.Tag) > 10 And Mid(sddControlSelected.Tag, 3, 1) = "S" And _
                            Mid(sddControlSelected.Tag, 8, 1) <> "N" And Mid(sddControlSelected.Tag, 8, 1) <> "X" And _
                            FindStoreProcFieldLink(tmpValorNumeroParametro, sddStoreProc) = True Then
                            Dim j As Char
                            tmpNombreCampoFromTAG2 = Microsoft.VisualBasic.Right(sddControlSelected.Tag, Len(sddControlSelected.Tag) - 10)
                            For Each j In tmpNombreCampoFromTAG2
                                If CStr(j) = "@" Then
                                    tmpNombreCampoFromTAG = Microsoft.VisualBasic.Right(tmpNombreCampoFromTAG2, Len(tmpNombreCampoFromTAG2) - Len(tmpNombreTablaFromTAG))
                                    Exit For
                                End If
                                tmpNombreTablaFromTAG = tmpNombreTablaFromTAG & CStr(j)
                            Next
                            If tmpNombreTablaFromTAG.ToUpper = sddNombreTabla.ToUpper And _
                                tmpNombreCampoFromTAG.ToUpper = sddNombreCampo.ToUpper Then
                                m_lvStrNombreControlErrorCtrl = sddControlSelected.Name
                                ' The same narrowing conversion as in CHECKBOX is used here for a
                                ' RadioButton.
                                Dim tmpControl_Selected As RadioButton = sddControlSelected
                                ' As with CHECKBOX, a matched RadioButton always returns True or
                                ' False.
                                If tmpControl_Selected.Checked = True Then
                                    tmpValor = True
                                ElseIf tmpControl_Selected.Checked = False Then
                                    tmpValor = False
                                End If
                                ' A button that is not selected still returns False rather than
                                ' Nothing, so a False value is always passed on.
                                Return tmpValor
                            End If
                        End If
                        tmpNombreCampoFromTAG = ""
                        tmpNombreTablaFromTAG = ""
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' This branch is handled the same way as TEXTBOX, including CDbl for "I".
                Case "TEXTBOXEXT"
                    ' The parameter digit, tag checks and trimmed tail follow the TEXTBOX branch
                    ' without change.
                    Try
                        If Not String.IsNullOrEmpty(Mid(sddControlSelected.Tag, 8, 1)) And IsNumeric(Mid(sddControlSelected.Tag, 8, 1)) = True Then
                            tmpValorNumeroParametro = CInt(Mid(sddControlSelected.Tag, 8, 1))
                        Else
                            tmpValorNumeroParametro = -1
                        End If
                        If Len(sddControlSelected.Tag) > 10 And Mid(sddControlSelected.Tag, 3, 1) = "S" And _
                            Mid(sddControlSelected.Tag, 8, 1) <> "N" And Mid(sddControlSelected.Tag, 8, 1) <> "X" And _
                            FindStoreProcFieldLink(tmpValorNumeroParametro, sddStoreProc) = True Then
                            Dim j As Char
                            ' The tail is taken from the trimmed tag, so trailing spaces do not
                            ' end up in the field name.
                            tmpNombreCampoFromTAG2 = Microsoft.VisualBasic.Mid(Microsoft.VisualBasic.Trim(sddControlSelected.Tag), 11)
                            For Each j In tmpNombreCampoFromTAG2
                                If CStr(j) = "@" Then
                                    tmpNombreCampoFromTAG = Microsoft.VisualBasic.Right(tmpNombreCampoFromTAG2, Len(tmpNombreCampoFromTAG2) - Len(tmpNombreTablaFromTAG))
                                    Exit For
                                End If
                                tmpNombreTablaFromTAG = tmpNombreTablaFromTAG & CStr(j)
                            Next
                            ' The names are compared in upper case, as in the other branches.
                            If tmpNombreTablaFromTAG.ToUpper = sddNombreTabla.ToUpper And _
                                tmpNombreCampoFromTAG.ToUpper = sddNombreCampo.ToUpper Then
                                m_lvStrNombreControlErrorCtrl = sddControlSelected.Name
                                tmpValorTipoControl = Left(sddControlSelected.Tag, 1).ToUpper
                                Select Case tmpValorTipoControl
                                    Case "D"
                                        If sddControlSelected.Text <> "0.00" And sddControlSelected.Text <> "" Then
                                            tmpValor = CDbl(sddControlSelected.Text)
                                        End If
                                    Case "I"
                                        If sddControlSelected.Text <> "0" And sddControlSelected.Text <> "" Then
                                            tmpValor = CDbl(sddControlSelected.Text)
                                        End If
                                    Case "S"
                                        If sddControlSelected.Text <> "" Then
                                            tmpValor = sddControlSelected.Text.ToString.Trim
                                        End If
                                    Case "B"
                                        If sddControlSelected.Text.Trim <> "" Then
                                            tmpValor = CBool(sddControlSelected.Text)
                                        End If
                                End Select
                                Return tmpValor
                            End If
                        End If
                        tmpNombreCampoFromTAG = ""
                        tmpNombreTablaFromTAG = ""
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' CURRENCYTEXTBOX follows the TEXTBOX pattern except for the "I" conversion below.
                Case "CURRENCYTEXTBOX"
                    Try
                        If Not String.IsNullOrEmpty(Mid(sddControlSelected.Tag, 8, 1)) And IsNumeric(Mid(sddControlSelected.Tag, 8, 1)) = True Then
                            tmpValorNumeroParametro = CInt(Mid(sddControlSelected.Tag, 8, 1))
                        Else
                            tmpValorNumeroParametro = -1
                        End If
                        If Len(sddControlSelected.Tag) > 10 And Mid(sddControlSelected.Tag, 3, 1) = "S" And _
                            Mid(sddControlSelected.Tag, 8, 1) <> "N" And Mid(sddControlSelected.Tag, 8, 1) <> "X" And _
                            FindStoreProcFieldLink(tmpValorNumeroParametro, sddStoreProc) = True Then
                            Dim j As Char
                            ' The tail is taken from the trimmed tag, as in TEXTBOX.
                            tmpNombreCampoFromTAG2 = Microsoft.VisualBasic.Mid(Microsoft.VisualBasic.Trim(sddControlSelected.Tag), 11)
                            For Each j In tmpNombreCampoFromTAG2
                                If CStr(j) = "@" Then
                                    tmpNombreCampoFromTAG = Microsoft.VisualBasic.Right(tmpNombreCampoFromTAG2, Len(tmpNombreCampoFromTAG2) - Len(tmpNombreTablaFromTAG))
                                    Exit For
                                End If
                                tmpNombreTablaFromTAG = tmpNombreTablaFromTAG & CStr(j)
                            Next
                            If tmpNombreTablaFromTAG.ToUpper = sddNombreTabla.ToUpper And _
                                tmpNombreCampoFromTAG.ToUpper = sddNombreCampo.ToUpper Then
                                m_lvStrNombreControlErrorCtrl = sddControlSelected.Name
                                tmpValorTipoControl = Left(sddControlSelected.Tag, 1).ToUpper
                                Select Case tmpValorTipoControl
                                    Case "D"
                                        If sddControlSelected.Text <> "0.00" And sddControlSelected.Text <> "" Then
                                            ' "D" converts with CDbl after the same "0.00" and
                                            ' empty checks as TEXTBOX, so the exact text "0.00"
                                            ' gives Nothing.
                                            tmpValor = CDbl(sddControlSelected.Text)
                                        End If
                                    Case "I"
                                        If sddControlSelected.Text <> "0" And sddControlSelected.Text <> "" Then
                                            ' Here "I" uses CInt, which rounds halves to even:
                                            ' "2.5" gives 2 and "3.5" gives 4. A value outside the
                                            ' Int32 range throws OverflowException, which the
                                            ' Catch below reports.
                                            tmpValor = CInt(sddControlSelected.Text)
                                        End If
                                    Case "S"
                                        If sddControlSelected.Text <> "" Then
                                            ' Text is trimmed before it is returned. Only text
                                            ' that is exactly empty gives Nothing.
                                            tmpValor = sddControlSelected.Text.ToString.Trim
                                        End If
                                    Case "B"
                                        If sddControlSelected.Text.Trim <> "" Then
                                            tmpValor = CBool(sddControlSelected.Text)
                                        End If
                                End Select
                                ' The returned Object holds an Integer for "I", a Double for "D",
                                ' a String for "S" or a Boolean for "B".
                                Return tmpValor
                            End If
                        End If
                        tmpNombreCampoFromTAG = ""
                        tmpNombreTablaFromTAG = ""
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "PERCENTTEXTBOX"
                    Try
                        If Not String.IsNullOrEmpty(Mid(sddControlSelected.Tag, 8, 1)) And IsNumeric(Mid(sddControlSelected.Tag, 8, 1)) = True Then
                            tmpValorNumeroParametro = CInt(Mid(sddControlSelected.Tag, 8, 1))
                        Else
                            tmpValorNumeroParametro = -1
                        End If
                        If Len(sddControlSelected.Tag) > 10 And Mid(sddControlSelected.Tag, 3, 1) = "S" And _
                            Mid(sddControlSelected.Tag, 8, 1) <> "N" And Mid(sddControlSelected.Tag, 8, 1) <> "X" And _
                            FindStoreProcFieldLink(tmpValorNumeroParametro, sddStoreProc) = True Then
                            Dim j As Char
                            tmpNombreCampoFromTAG2 = Microsoft.VisualBasic.Mid(Microsoft.VisualBasic.Trim(sddControlSelected.Tag), 11)
                            For Each j In tmpNombreCampoFromTAG2
                                If CStr(j) = "@" Then
                                    tmpNombreCampoFromTAG = Microsoft.VisualBasic.Right(tmpNombreCampoFromTAG2, Len(tmpNombreCampoFromTAG2) - Len(tmpNombreTablaFromTAG))
                                    Exit For
                                End If
                                tmpNombreTablaFromTAG = tmpNombreTablaFromTAG & CStr(j)
                            Next
                            If tmpNombreTablaFromTAG.ToUpper = sddNombreTabla.ToUpper And _
                                tmpNombreCampoFromTAG.ToUpper = sddNombreCampo.ToUpper Then
                                m_lvStrNombreControlErrorCtrl = sddControlSelected.Name
                                tmpValorTipoControl = Left(sddControlSelected.Tag, 1).ToUpper
                                Select Case tmpValorTipoControl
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
                                Return tmpValor
                            End If
                        End If
                        tmpNombreCampoFromTAG = ""
                        tmpNombreTablaFromTAG = ""
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' Both type names share one branch. Their tags are read and converted the same
                ' way, with CInt for "I".
                Case "MASKEDEDITBOX", "CURRENCYEDIT"
                    Try
                        If Not String.IsNullOrEmpty(Mid(sddControlSelected.Tag, 8, 1)) And IsNumeric(Mid(sddControlSelected.Tag, 8, 1)) = True Then
                            tmpValorNumeroParametro = CInt(Mid(sddControlSelected.Tag, 8, 1))
                        Else
                            tmpValorNumeroParametro = -1
                        End If
                        If Len(sddControlSelected.Tag) > 10 And Mid(sddControlSelected.Tag, 3, 1) = "S" And _
                            Mid(sddControlSelected.Tag, 8, 1) <> "N" And Mid(sddControlSelected.Tag, 8, 1) <> "X" And _
                            FindStoreProcFieldLink(tmpValorNumeroParametro, sddStoreProc) = True Then
                            Dim j As Char
                            ' The tail is taken from the trimmed tag.
                            tmpNombreCampoFromTAG2 = Microsoft.VisualBasic.Mid(Microsoft.VisualBasic.Trim(sddControlSelected.Tag), 11)
                            For Each j In tmpNombreCampoFromTAG2
                                If CStr(j) = "@" Then
                                    tmpNombreCampoFromTAG = Microsoft.VisualBasic.Right(tmpNombreCampoFromTAG2, Len(tmpNombreCampoFromTAG2) - Len(tmpNombreTablaFromTAG))
                                    Exit For
                                End If
                                tmpNombreTablaFromTAG = tmpNombreTablaFromTAG & CStr(j)
                            Next
                            If tmpNombreTablaFromTAG.ToUpper = sddNombreTabla.ToUpper And _
                                tmpNombreCampoFromTAG.ToUpper = sddNombreCampo.ToUpper Then
                                m_lvStrNombreControlErrorCtrl = sddControlSelected.Name
                                tmpValorTipoControl = Left(sddControlSelected.Tag, 1).ToUpper
                                Select Case tmpValorTipoControl
                                    Case "D"
                                        If sddControlSelected.Text <> "0.00" And sddControlSelected.Text <> "" Then
                                            ' A non-numeric "D" text raises InvalidCastException
                                            ' from CDbl, and the Catch turns it into a message and
                                            ' a Nothing result.
                                            tmpValor = CDbl(sddControlSelected.Text)
                                        End If
                                    Case "I"
                                        If sddControlSelected.Text <> "0" And sddControlSelected.Text <> "" Then
                                            ' As in CURRENCYTEXTBOX, "I" uses CInt with
                                            ' round-half-to-even and can overflow.
                                            tmpValor = CInt(sddControlSelected.Text)
                                        End If
                                    Case "S"
                                        If sddControlSelected.Text <> "" Then
                                            ' As elsewhere, the emptiness check runs before Trim.
                                            tmpValor = sddControlSelected.Text.ToString.Trim
                                        End If
                                    Case "B"
                                        If sddControlSelected.Text.Trim <> "" Then
                                            tmpValor = CBool(sddControlSelected.Text)
                                        End If
                                End Select
                                ' A matched control returns here, whether or not a value was set.
                                Return tmpValor
                            End If
                        End If
                        tmpNombreCampoFromTAG = ""
                        tmpNombreTablaFromTAG = ""
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "COMBOBOXBASE", "COMBODROPDOWN"
                    Try
                        If Not String.IsNullOrEmpty(Mid(sddControlSelected.Tag, 8, 1)) And IsNumeric(Mid(sddControlSelected.Tag, 8, 1)) = True Then
                            tmpValorNumeroParametro = CInt(Mid(sddControlSelected.Tag, 8, 1))
                        Else
                            tmpValorNumeroParametro = -1
                        End If
                        If Len(sddControlSelected.Tag) > 10 And Mid(sddControlSelected.Tag, 3, 1) = "S" And _
                            Mid(sddControlSelected.Tag, 8, 1) <> "N" And Mid(sddControlSelected.Tag, 8, 1) <> "X" And _
                            FindStoreProcFieldLink(tmpValorNumeroParametro, sddStoreProc) = True Then
                            Dim j As Char
                            tmpNombreCampoFromTAG2 = Microsoft.VisualBasic.Mid(Microsoft.VisualBasic.Trim(sddControlSelected.Tag), 11)
                            For Each j In tmpNombreCampoFromTAG2
                                If CStr(j) = "@" Then
                                    tmpNombreCampoFromTAG = Microsoft.VisualBasic.Right(tmpNombreCampoFromTAG2, Len(tmpNombreCampoFromTAG2) - Len(tmpNombreTablaFromTAG))
                                    Exit For
                                End If
                                tmpNombreTablaFromTAG = tmpNombreTablaFromTAG & CStr(j)
                            Next
                            If tmpNombreTablaFromTAG.ToUpper = sddNombreTabla.ToUpper And _
                                tmpNombreCampoFromTAG.ToUpper = sddNombreCampo.ToUpper Then
                                m_lvStrNombreControlErrorCtrl = sddControlSelected.Name
                                tmpValorTipoControl = Left(sddControlSelected.Tag, 1).ToUpper
                                Select Case tmpValorTipoControl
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
                                Return tmpValor
                            End If
                        End If
                        tmpNombreCampoFromTAG = ""
                        tmpNombreTablaFromTAG = ""
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' These three type names share one branch, and each value is read through a
                ' ComboBox reference.
                Case "COMBOBOXADV", "COMBOBOXAUTOCOMPLETE", "MULTICOLUMNCOMBOBOX"
                    Try
                        If Not String.IsNullOrEmpty(Mid(sddControlSelected.Tag, 8, 1)) And IsNumeric(Mid(sddControlSelected.Tag, 8, 1)) = True Then
                            tmpValorNumeroParametro = CInt(Mid(sddControlSelected.Tag, 8, 1))
                        Else
                            tmpValorNumeroParametro = -1
                        End If
                        If Len(sddControlSelected.Tag) > 10 And Mid(sddControlSelected.Tag, 3, 1) = "S" And _
                            Mid(sddControlSelected.Tag, 8, 1) <> "N" And Mid(sddControlSelected.Tag, 8, 1) <> "X" And _
                            FindStoreProcFieldLink(tmpValorNumeroParametro, sddStoreProc) = True Then
                            Dim j As Char
                            tmpNombreCampoFromTAG2 = Microsoft.VisualBasic.Mid(Microsoft.VisualBasic.Trim(sddControlSelected.Tag), 11)
                            For Each j In tmpNombreCampoFromTAG2
                                If CStr(j) = "@" Then
                                    tmpNombreCampoFromTAG = Microsoft.VisualBasic.Right(tmpNombreCampoFromTAG2, Len(tmpNombreCampoFromTAG2) - Len(tmpNombreTablaFromTAG))
                                    Exit For
                                End If
                                tmpNombreTablaFromTAG = tmpNombreTablaFromTAG & CStr(j)
                            Next
                            If tmpNombreTablaFromTAG.ToUpper = sddNombreTabla.ToUpper And _
                                tmpNombreCampoFromTAG.ToUpper = sddNombreCampo.ToUpper Then
                                ' The cast comes before the name is stored. A control that is not
                                ' a ComboBox throws InvalidCastException and leaves
                                ' m_lvStrNombreControlErrorCtrl unchanged.
                                Dim tmpControl_Selected As ComboBox = sddControlSelected
                                ' The name is stored only after the cast above has succeeded.
                                m_lvStrNombreControlErrorCtrl = sddControlSelected.Name
                                tmpValorTipoControl = Left(sddControlSelected.Tag, 1).ToUpper
                                Select Case tmpValorTipoControl
                                    Case "D"
                                        If sddControlSelected.Text <> "0.00" And sddControlSelected.Text <> "" Then
                                            ' The guard tests sddControlSelected.Text and the
                                            ' conversion reads tmpControl_Selected.Text. Both
                                            ' refer to the same control object.
                                            tmpValor = CDbl(tmpControl_Selected.Text)
                                        End If
                                    Case "I"
                                        If sddControlSelected.Text <> "0" And sddControlSelected.Text <> "" Then
                                            ' CInt rounds halves to even, so "2.5" gives 2 and
                                            ' "3.5" gives 4.
                                            tmpValor = CInt(tmpControl_Selected.Text)
                                        End If
                                    Case "S"
                                        If sddControlSelected.Text <> "" Then
                                            ' Text is trimmed before it is returned, so "  x "
                                            ' gives "x".
                                            tmpValor = tmpControl_Selected.Text.ToString.Trim
                                        End If
                                    Case "B"
                                        If sddControlSelected.Text.Trim <> "" Then
                                            ' CBool takes "True" or "False" in any case, or a
                                            ' number. Other text raises an error, which the Catch
                                            ' below handles.
                                            tmpValor = CBool(tmpControl_Selected.Text)
                                        End If
                                End Select
                                Return tmpValor
                            End If
                        End If
                        tmpNombreCampoFromTAG = ""
                        tmpNombreTablaFromTAG = ""
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "DATETIMEPICKERADV"
                    Try
                        If Not String.IsNullOrEmpty(Mid(sddControlSelected.Tag, 8, 1)) And IsNumeric(Mid(sddControlSelected.Tag, 8, 1)) = True Then
                            tmpValorNumeroParametro = CInt(Mid(sddControlSelected.Tag, 8, 1))
                        Else
                            tmpValorNumeroParametro = -1
                        End If
                        If Len(sddControlSelected.Tag) > 10 And Mid(sddControlSelected.Tag, 3, 1) = "S" And _
                            Mid(sddControlSelected.Tag, 8, 1) <> "N" And Mid(sddControlSelected.Tag, 8, 1) <> "X" And _
                            FindStoreProcFieldLink(tmpValorNumeroParametro, sddStoreProc) = True Then
                            Dim j As Char
                            tmpNombreCampoFromTAG2 = Microsoft.VisualBasic.Mid(Microsoft.VisualBasic.Trim(sddControlSelected.Tag), 11)
                            For Each j In tmpNombreCampoFromTAG2
                                If CStr(j) = "@" Then
                                    tmpNombreCampoFromTAG = Microsoft.VisualBasic.Right(tmpNombreCampoFromTAG2, Len(tmpNombreCampoFromTAG2) - Len(tmpNombreTablaFromTAG))
                                    Exit For
                                End If
                                tmpNombreTablaFromTAG = tmpNombreTablaFromTAG & CStr(j)
                            Next
                            If tmpNombreTablaFromTAG.ToUpper = sddNombreTabla.ToUpper And _
                                tmpNombreCampoFromTAG.ToUpper = sddNombreCampo.ToUpper Then
                                Dim tmpControl_Selected As DateTimePicker = sddControlSelected
                                m_lvStrNombreControlErrorCtrl = sddControlSelected.Name
                                Return tmpValor
                            End If
                        End If
                        tmpNombreCampoFromTAG = ""
                        tmpNombreTablaFromTAG = ""
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' The ADV CheckBox reads Checked directly and does not use the type letter.
                Case "CHECKBOXADV"
                    Try
                        If Not String.IsNullOrEmpty(Mid(sddControlSelected.Tag, 8, 1)) And IsNumeric(Mid(sddControlSelected.Tag, 8, 1)) = True Then
                            tmpValorNumeroParametro = CInt(Mid(sddControlSelected.Tag, 8, 1))
                        Else
                            tmpValorNumeroParametro = -1
                        End If
                        If Len(sddControlSelected.Tag) > 10 And Mid(sddControlSelected.Tag, 3, 1) = "S" And _
                            Mid(sddControlSelected.Tag, 8, 1) <> "N" And Mid(sddControlSelected.Tag, 8, 1) <> "X" And _
                            FindStoreProcFieldLink(tmpValorNumeroParametro, sddStoreProc) = True Then
                            Dim j As Char
                            ' The tail is taken from the raw tag with Right, so trailing spaces
                            ' stay in the field name.
                            tmpNombreCampoFromTAG2 = Microsoft.VisualBasic.Right(sddControlSelected.Tag, Len(sddControlSelected.Tag) - 10)
                            For Each j In tmpNombreCampoFromTAG2
                                If CStr(j) = "@" Then
                                    tmpNombreCampoFromTAG = Microsoft.VisualBasic.Right(tmpNombreCampoFromTAG2, Len(tmpNombreCampoFromTAG2) - Len(tmpNombreTablaFromTAG))
                                    Exit For
                                End If
                                tmpNombreTablaFromTAG = tmpNombreTablaFromTAG & CStr(j)
                            Next
                            If tmpNombreTablaFromTAG.ToUpper = sddNombreTabla.ToUpper And _
                                tmpNombreCampoFromTAG.ToUpper = sddNombreCampo.ToUpper Then
                                m_lvStrNombreControlErrorCtrl = sddControlSelected.Name
                                ' The value is read through a CheckBox reference, so the
                                ' conversion from Control must succeed for a result to come back.
                                Dim tmpControl_Selected As CheckBox = sddControlSelected
                                ' Checked is returned directly, so the result is always True or
                                ' False.
                                tmpValor = tmpControl_Selected.Checked
                                Return tmpValor
                            End If
                        End If
                        tmpNombreCampoFromTAG = ""
                        tmpNombreTablaFromTAG = ""
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' This branch mirrors CHECKBOXADV, reading Checked through a RadioButton
                ' reference.
                Case "RADIOBUTTONADV"
                    Try
                        If Not String.IsNullOrEmpty(Mid(sddControlSelected.Tag, 8, 1)) And IsNumeric(Mid(sddControlSelected.Tag, 8, 1)) = True Then
                            tmpValorNumeroParametro = CInt(Mid(sddControlSelected.Tag, 8, 1))
                        Else
                            tmpValorNumeroParametro = -1
                        End If
                        If Len(sddControlSelected.Tag) > 10 And Mid(sddControlSelected.Tag, 3, 1) = "S" And _
                            Mid(sddControlSelected.Tag, 8, 1) <> "N" And Mid(sddControlSelected.Tag, 8, 1) <> "X" And _
                            FindStoreProcFieldLink(tmpValorNumeroParametro, sddStoreProc) = True Then
                            Dim j As Char
                            ' As in CHECKBOXADV, the raw tag tail is used.
                            tmpNombreCampoFromTAG2 = Microsoft.VisualBasic.Right(sddControlSelected.Tag, Len(sddControlSelected.Tag) - 10)
                            For Each j In tmpNombreCampoFromTAG2
                                If CStr(j) = "@" Then
                                    tmpNombreCampoFromTAG = Microsoft.VisualBasic.Right(tmpNombreCampoFromTAG2, Len(tmpNombreCampoFromTAG2) - Len(tmpNombreTablaFromTAG))
                                    Exit For
                                End If
                                tmpNombreTablaFromTAG = tmpNombreTablaFromTAG & CStr(j)
                            Next
                            If tmpNombreTablaFromTAG.ToUpper = sddNombreTabla.ToUpper And _
                                tmpNombreCampoFromTAG.ToUpper = sddNombreCampo.ToUpper Then
                                m_lvStrNombreControlErrorCtrl = sddControlSelected.Name
                                ' If the conversion to RadioButton fails, the Catch shows the
                                ' message and the result stays Nothing.
                                Dim tmpControl_Selected As RadioButton = sddControlSelected
                                ' Checked is returned directly, so the result is always True or
                                ' False.
                                tmpValor = tmpControl_Selected.Checked
                                Return tmpValor
                            End If
                        End If
                        tmpNombreCampoFromTAG = ""
                        tmpNombreTablaFromTAG = ""
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' The tag checks and the trimmed tail follow the TEXTBOX branch.
                Case "MONTHCALENDARADV"
                    Try
                        If Not String.IsNullOrEmpty(Mid(sddControlSelected.Tag, 8, 1)) And IsNumeric(Mid(sddControlSelected.Tag, 8, 1)) = True Then
                            tmpValorNumeroParametro = CInt(Mid(sddControlSelected.Tag, 8, 1))
                        Else
                            tmpValorNumeroParametro = -1
                        End If
                        If Len(sddControlSelected.Tag) > 10 And Mid(sddControlSelected.Tag, 3, 1) = "S" And _
                            Mid(sddControlSelected.Tag, 8, 1) <> "N" And Mid(sddControlSelected.Tag, 8, 1) <> "X" And _
                            FindStoreProcFieldLink(tmpValorNumeroParametro, sddStoreProc) = True Then
                            Dim j As Char
                            tmpNombreCampoFromTAG2 = Microsoft.VisualBasic.Mid(Microsoft.VisualBasic.Trim(sddControlSelected.Tag), 11)
                            For Each j In tmpNombreCampoFromTAG2
                                If CStr(j) = "@" Then
                                    tmpNombreCampoFromTAG = Microsoft.VisualBasic.Right(tmpNombreCampoFromTAG2, Len(tmpNombreCampoFromTAG2) - Len(tmpNombreTablaFromTAG))
                                    Exit For
                                End If
                                tmpNombreTablaFromTAG = tmpNombreTablaFromTAG & CStr(j)
                            Next
                            If tmpNombreTablaFromTAG.ToUpper = sddNombreTabla.ToUpper And _
                                tmpNombreCampoFromTAG.ToUpper = sddNombreCampo.ToUpper Then
                                Dim tmpControl_Selected As DateTimePicker = sddControlSelected
                                m_lvStrNombreControlErrorCtrl = sddControlSelected.Name
                                ' The Value read here is returned with no empty or default check.
                                tmpValor = tmpControl_Selected.Value
                                Return tmpValor
                            End If
                        End If
                        tmpNombreCampoFromTAG = ""
                        tmpNombreTablaFromTAG = ""
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' The font list's Text is returned as read, with no trimming, and the type letter
                ' is not used.
                Case "FONTCOMBOBOX"
                    Try
                        If Not String.IsNullOrEmpty(Mid(sddControlSelected.Tag, 8, 1)) And IsNumeric(Mid(sddControlSelected.Tag, 8, 1)) = True Then
                            tmpValorNumeroParametro = CInt(Mid(sddControlSelected.Tag, 8, 1))
                        Else
                            tmpValorNumeroParametro = -1
                        End If
                        If Len(sddControlSelected.Tag) > 10 And Mid(sddControlSelected.Tag, 3, 1) = "S" And _
                            Mid(sddControlSelected.Tag, 8, 1) <> "N" And Mid(sddControlSelected.Tag, 8, 1) <> "X" And _
                            FindStoreProcFieldLink(tmpValorNumeroParametro, sddStoreProc) = True Then
                            Dim j As Char
                            tmpNombreCampoFromTAG2 = Microsoft.VisualBasic.Mid(Microsoft.VisualBasic.Trim(sddControlSelected.Tag), 11)
                            For Each j In tmpNombreCampoFromTAG2
                                If CStr(j) = "@" Then
                                    tmpNombreCampoFromTAG = Microsoft.VisualBasic.Right(tmpNombreCampoFromTAG2, Len(tmpNombreCampoFromTAG2) - Len(tmpNombreTablaFromTAG))
                                    Exit For
                                End If
                                tmpNombreTablaFromTAG = tmpNombreTablaFromTAG & CStr(j)
                            Next
                            If tmpNombreTablaFromTAG.ToUpper = sddNombreTabla.ToUpper And _
                                tmpNombreCampoFromTAG.ToUpper = sddNombreCampo.ToUpper Then
                                ' As in COMBOBOXADV, the ComboBox cast comes before the control
                                ' name is stored.
                                Dim tmpControl_Selected As ComboBox = sddControlSelected
                                m_lvStrNombreControlErrorCtrl = sddControlSelected.Name
                                ' Text is returned untrimmed and unchecked, so an empty selection
                                ' returns "" rather than Nothing.
                                tmpValor = tmpControl_Selected.Text
                                Return tmpValor
                            End If
                        End If
                        tmpNombreCampoFromTAG = ""
                        tmpNombreTablaFromTAG = ""
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' The list's selected text is returned as read, and the type letter is not used.
                Case "FONTLISTBOX"
                    Try
                        If Not String.IsNullOrEmpty(Mid(sddControlSelected.Tag, 8, 1)) And IsNumeric(Mid(sddControlSelected.Tag, 8, 1)) = True Then
                            tmpValorNumeroParametro = CInt(Mid(sddControlSelected.Tag, 8, 1))
                        Else
                            tmpValorNumeroParametro = -1
                        End If
                        If Len(sddControlSelected.Tag) > 10 And Mid(sddControlSelected.Tag, 3, 1) = "S" And _
                            Mid(sddControlSelected.Tag, 8, 1) <> "N" And Mid(sddControlSelected.Tag, 8, 1) <> "X" And _
                            FindStoreProcFieldLink(tmpValorNumeroParametro, sddStoreProc) = True Then
                            Dim j As Char
                            tmpNombreCampoFromTAG2 = Microsoft.VisualBasic.Mid(Microsoft.VisualBasic.Trim(sddControlSelected.Tag), 11)
                            For Each j In tmpNombreCampoFromTAG2
                                If CStr(j) = "@" Then
                                    tmpNombreCampoFromTAG = Microsoft.VisualBasic.Right(tmpNombreCampoFromTAG2, Len(tmpNombreCampoFromTAG2) - Len(tmpNombreTablaFromTAG))
                                    Exit For
                                End If
                                tmpNombreTablaFromTAG = tmpNombreTablaFromTAG & CStr(j)
                            Next
                            If tmpNombreTablaFromTAG.ToUpper = sddNombreTabla.ToUpper And _
                                tmpNombreCampoFromTAG.ToUpper = sddNombreCampo.ToUpper Then
                                ' The value is read through a ListBox reference.
                                Dim tmpControl_Selected As ListBox = sddControlSelected
                                m_lvStrNombreControlErrorCtrl = sddControlSelected.Name
                                ' ListBox.Text is the selected item's text and is returned as is,
                                ' so no selection returns "".
                                tmpValor = tmpControl_Selected.Text
                                Return tmpValor
                            End If
                        End If
                        tmpNombreCampoFromTAG = ""
                        tmpNombreTablaFromTAG = ""
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' The value is read by late binding, so any class with this type name that exposes
                ' Value works.
                Case "TRACKBAREX"
                    Try
                        If Not String.IsNullOrEmpty(Mid(sddControlSelected.Tag, 8, 1)) And IsNumeric(Mid(sddControlSelected.Tag, 8, 1)) = True Then
                            tmpValorNumeroParametro = CInt(Mid(sddControlSelected.Tag, 8, 1))
                        Else
                            tmpValorNumeroParametro = -1
                        End If
                        If Len(sddControlSelected.Tag) > 10 And Mid(sddControlSelected.Tag, 3, 1) = "S" And _
                            Mid(sddControlSelected.Tag, 8, 1) <> "N" And Mid(sddControlSelected.Tag, 8, 1) <> "X" And _
                            FindStoreProcFieldLink(tmpValorNumeroParametro, sddStoreProc) = True Then
                            Dim j As Char
                            tmpNombreCampoFromTAG2 = Microsoft.VisualBasic.Right(sddControlSelected.Tag, Len(sddControlSelected.Tag) - 10)
                            For Each j In tmpNombreCampoFromTAG2
                                If CStr(j) = "@" Then
                                    tmpNombreCampoFromTAG = Microsoft.VisualBasic.Right(tmpNombreCampoFromTAG2, Len(tmpNombreCampoFromTAG2) - Len(tmpNombreTablaFromTAG))
                                    Exit For
                                End If
                                tmpNombreTablaFromTAG = tmpNombreTablaFromTAG & CStr(j)
                            Next
                            If tmpNombreTablaFromTAG.ToUpper = sddNombreTabla.ToUpper And _
                                tmpNombreCampoFromTAG.ToUpper = sddNombreCampo.ToUpper Then
                                m_lvStrNombreControlErrorCtrl = sddControlSelected.Name
                                ' Declaring the reference As Object makes the Value access below
                                ' late-bound. The member is looked up at run time, and a class
                                ' without a readable Value raises an error into the Catch.
                                Dim tmpControl_Selected As Object = sddControlSelected
                                ' Whatever type Value has is boxed into tmpValor unchanged. No
                                ' zero or empty check is applied.
                                tmpValor = tmpControl_Selected.Value
                                Return tmpValor
                            End If
                        End If
                        tmpNombreCampoFromTAG = ""
                        tmpNombreTablaFromTAG = ""
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' The raw tag tail is used, and Text is returned with no conversion or type
                ' letter.
                Case "DOMAINUPDOWNEXT"
                    Try
                        If Not String.IsNullOrEmpty(Mid(sddControlSelected.Tag, 8, 1)) And IsNumeric(Mid(sddControlSelected.Tag, 8, 1)) = True Then
                            tmpValorNumeroParametro = CInt(Mid(sddControlSelected.Tag, 8, 1))
                        Else
                            tmpValorNumeroParametro = -1
                        End If
                        If Len(sddControlSelected.Tag) > 10 And Mid(sddControlSelected.Tag, 3, 1) = "S" And _
                            Mid(sddControlSelected.Tag, 8, 1) <> "N" And Mid(sddControlSelected.Tag, 8, 1) <> "X" And _
                            FindStoreProcFieldLink(tmpValorNumeroParametro, sddStoreProc) = True Then
                            Dim j As Char
                            tmpNombreCampoFromTAG2 = Microsoft.VisualBasic.Right(sddControlSelected.Tag, Len(sddControlSelected.Tag) - 10)
                            For Each j In tmpNombreCampoFromTAG2
                                If CStr(j) = "@" Then
                                    tmpNombreCampoFromTAG = Microsoft.VisualBasic.Right(tmpNombreCampoFromTAG2, Len(tmpNombreCampoFromTAG2) - Len(tmpNombreTablaFromTAG))
                                    Exit For
                                End If
                                tmpNombreTablaFromTAG = tmpNombreTablaFromTAG & CStr(j)
                            Next
                            If tmpNombreTablaFromTAG.ToUpper = sddNombreTabla.ToUpper And _
                                tmpNombreCampoFromTAG.ToUpper = sddNombreCampo.ToUpper Then
                                m_lvStrNombreControlErrorCtrl = sddControlSelected.Name
                                Dim tmpControl_Selected As TextBox = sddControlSelected
                                ' The text is returned untrimmed, and an empty box gives "" rather
                                ' than Nothing.
                                tmpValor = tmpControl_Selected.Text
                                Return tmpValor
                            End If
                        End If
                        tmpNombreCampoFromTAG = ""
                        tmpNombreTablaFromTAG = ""
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' Any control class can be read here, because the reference below is the base
                ' Control type and the cast cannot fail.
                Case "COLORUICONTROL"
                    Try
                        If Not String.IsNullOrEmpty(Mid(sddControlSelected.Tag, 8, 1)) And IsNumeric(Mid(sddControlSelected.Tag, 8, 1)) = True Then
                            tmpValorNumeroParametro = CInt(Mid(sddControlSelected.Tag, 8, 1))
                        Else
                            tmpValorNumeroParametro = -1
                        End If
                        If Len(sddControlSelected.Tag) > 10 And Mid(sddControlSelected.Tag, 3, 1) = "S" And _
                            Mid(sddControlSelected.Tag, 8, 1) <> "N" And Mid(sddControlSelected.Tag, 8, 1) <> "X" And _
                            FindStoreProcFieldLink(tmpValorNumeroParametro, sddStoreProc) = True Then
                            Dim j As Char
                            tmpNombreCampoFromTAG2 = Microsoft.VisualBasic.Right(sddControlSelected.Tag, Len(sddControlSelected.Tag) - 10)
                            For Each j In tmpNombreCampoFromTAG2
                                If CStr(j) = "@" Then
                                    tmpNombreCampoFromTAG = Microsoft.VisualBasic.Right(tmpNombreCampoFromTAG2, Len(tmpNombreCampoFromTAG2) - Len(tmpNombreTablaFromTAG))
                                    Exit For
                                End If
                                tmpNombreTablaFromTAG = tmpNombreTablaFromTAG & CStr(j)
                            Next
                            If tmpNombreTablaFromTAG.ToUpper = sddNombreTabla.ToUpper And _
                                tmpNombreCampoFromTAG.ToUpper = sddNombreCampo.ToUpper Then
                                m_lvStrNombreControlErrorCtrl = sddControlSelected.Name
                                ' Assigning to a Control reference needs no narrowing, so this
                                ' branch does not raise InvalidCastException.
                                Dim tmpControl_Selected As Control = sddControlSelected
                                ' Control.Text is returned as read. The type letter, emptiness and
                                ' zero checks do not apply.
                                tmpValor = tmpControl_Selected.Text
                                Return tmpValor
                            End If
                        End If
                        tmpNombreCampoFromTAG = ""
                        tmpNombreTablaFromTAG = ""
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' The raw tag tail is used, and Text is returned through a TextBox reference with
                ' no conversion.
                Case "GRIDAWARETEXTBOX"
                    Try
                        If Not String.IsNullOrEmpty(Mid(sddControlSelected.Tag, 8, 1)) And IsNumeric(Mid(sddControlSelected.Tag, 8, 1)) = True Then
                            tmpValorNumeroParametro = CInt(Mid(sddControlSelected.Tag, 8, 1))
                        Else
                            tmpValorNumeroParametro = -1
                        End If
                        If Len(sddControlSelected.Tag) > 10 And Mid(sddControlSelected.Tag, 3, 1) = "S" And _
                            Mid(sddControlSelected.Tag, 8, 1) <> "N" And Mid(sddControlSelected.Tag, 8, 1) <> "X" And _
                            FindStoreProcFieldLink(tmpValorNumeroParametro, sddStoreProc) = True Then
                            Dim j As Char
                            tmpNombreCampoFromTAG2 = Microsoft.VisualBasic.Right(sddControlSelected.Tag, Len(sddControlSelected.Tag) - 10)
                            For Each j In tmpNombreCampoFromTAG2
                                If CStr(j) = "@" Then
                                    tmpNombreCampoFromTAG = Microsoft.VisualBasic.Right(tmpNombreCampoFromTAG2, Len(tmpNombreCampoFromTAG2) - Len(tmpNombreTablaFromTAG))
                                    Exit For
                                End If
                                tmpNombreTablaFromTAG = tmpNombreTablaFromTAG & CStr(j)
                            Next
                            If tmpNombreTablaFromTAG.ToUpper = sddNombreTabla.ToUpper And _
                                tmpNombreCampoFromTAG.ToUpper = sddNombreCampo.ToUpper Then
                                m_lvStrNombreControlErrorCtrl = sddControlSelected.Name
                                ' A failed conversion to TextBox ends in the Catch with a message
                                ' and a Nothing result.
                                Dim tmpControl_Selected As TextBox = sddControlSelected
                                ' Text is returned as is, so an empty box returns "" rather than
                                ' Nothing.
                                tmpValor = tmpControl_Selected.Text
                                ' This is the last type branch. Any type name not listed in the
                                ' Select falls straight to the final Return with Nothing.
                                Return tmpValor
                            End If
                        End If
                        tmpNombreCampoFromTAG = ""
                        tmpNombreTablaFromTAG = ""
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
            End Select
        Catch ex As Exception
        End Try
        ' This is reached when nothing matched, for a type that yields no value, or after an
        ' error. A Nothing control throws in GetType and ends here with no message shown.
        Return tmpValor
    End Function
End Module
