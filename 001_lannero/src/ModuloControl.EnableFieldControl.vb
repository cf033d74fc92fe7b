Partial Module ModuloControl

    ''' <summary>
    ''' Enables or disables cfdControlSelected when its Tag names the table cfdNombreTabla and the
    ''' field cfdNombreCampo. cfdBAccion is the value written to Enabled. A control whose Tag does
    ''' not match is left as it was, so this can be called for every control on a form and will
    ''' change only the matching ones.
    ''' </summary>
    Public Sub SetControlsFieldsCtrlDetail(ByVal cfdControlSelected As Control, ByVal cfdBAccion As Boolean, ByVal cfdNombreTabla As String, ByVal cfdNombreCampo As String)
        ' Receives the text after the first @ in the tag remainder. It stays empty when there is
        ' no @, so such a tag can match only an empty cfdNombreCampo.
        Dim cfdValorCampo As String = ""
        ' Collects the characters before the first @. This part is compared against
        ' cfdNombreTabla.
        Dim cfdNombreCampoCompleto As String = ""
        ' Holds the Tag without its first ten characters, in the form table@field.
        Dim cfdNombreTablaTag As String = ""
        ' Declared once for the whole method and reused by the For Each in whichever branch runs.
        ' Each loop assigns it before reading it, so its starting value never matters.
        Dim cfdSCaracter As Char
        ' Only exceptions raised outside the per-type Try blocks reach the outer Catch, and it
        ' shows nothing. A Nothing control, for which GetType throws, therefore ends the call
        ' silently.
        Try

            ' Dispatch is on the simple class name in upper case, without the namespace. A
            ' subclass with a name of its own matches none of these cases and is left unchanged.
            ' An unrelated class that shares one of these names is handled as if it were that
            ' type.
            Select Case cfdControlSelected.GetType.Name.ToUpperInvariant
                ' Each call runs at most one branch, and the three string locals start empty on
                ' every call. The parse in a branch therefore never sees text left over from an
                ' earlier control or an earlier call.
                Case "TEXTBOX"
                    Try
                        ' A tag qualifies only when it is longer than ten characters and its
                        ' seventh character, counted from 1, is S. And evaluates both sides even
                        ' when the length test fails. That does no harm, because Mid returns an
                        ' empty string when the tag has fewer than seven characters.
                        If Len(cfdControlSelected.Tag) > 10 And Mid(cfdControlSelected.Tag, 7, 1) = "S" Then
                            ' Worked example: a tag of "ABCDEFSHIJORDERS@QTY" is 20 characters
                            ' long, so Mid keeps everything after its tenth, "ORDERS@QTY".
                            cfdNombreTablaTag = Mid(Trim(cfdControlSelected.Tag), 11)
                            ' Walks the remainder only up to the first @. Any later @ characters
                            ' stay part of the field name.
                            For Each cfdSCaracter In cfdNombreTablaTag
                                ' The Char is widened to String and compared with "@". Trace for
                                ' "ORDERS@QTY": the first six letters go to the Else branch, and
                                ' the seventh character, the @, arrives here with the table part
                                ' already holding "ORDERS".
                                If cfdSCaracter = "@" Then
                                    ' The field length is the remainder length minus the table
                                    ' part and the @ itself. For "ORDERS@QTY" that is 10 - (6 + 1)
                                    ' = 3, which gives "QTY". An @ at the end yields an empty
                                    ' field; an @ at the start yields an empty table name.
                                    cfdValorCampo = Microsoft.VisualBasic.Right(cfdNombreTablaTag, Len(cfdNombreTablaTag) - (Len(cfdNombreCampoCompleto) + 1))
                                    ' Without this exit, the characters after the @ would go on to
                                    ' the Else branch and be appended to the table part.
                                    ' "ORDERS@QTY" would then compare as table "ORDERSQTY" and
                                    ' could never match "ORDERS".
                                    Exit For
                                Else
                                    ' Builds the table part one character at a time. Its length
                                    ' when the @ is reached, 6 for "ORDERS", is what the Right
                                    ' call above subtracts to find where the field part starts.
                                    cfdNombreCampoCompleto &= cfdSCaracter
                                End If
                            Next
                            ' Both parts must equal the requested names in full, ignoring case. A
                            ' tag that names only the table, or a longer field name, does not
                            ' match. A Nothing cfdNombreTabla or cfdNombreCampo makes ToUpper
                            ' throw here, and the Catch below reports it.
                            If cfdNombreCampoCompleto.ToUpper = cfdNombreTabla.ToUpper And cfdValorCampo.ToUpper = cfdNombreCampo.ToUpper Then
                                ' The control takes cfdBAccion as given. There is no inversion for
                                ' a Tag of "N" as in SetearControlesCtrlDetail, so True enables a
                                ' matching control and False disables it.
                                cfdControlSelected.Enabled = cfdBAccion
                            End If
                            cfdValorCampo = ""
                            cfdNombreCampoCompleto = ""
                        End If
                    Catch ex As Exception
                        ' Any failure in this branch, such as a Tag that cannot be converted to a
                        ' string, is shown in a message box, and the method then returns normally.
                        ' The VB runtime fills Err.Description when the Catch is entered.
                        MsgBox(Err.Description)
                    End Try
                ' Uses the same tag layout, Trim and parsing as the TextBox case.
                Case "MASKEDTEXTBOX"
                    ' An exception raised while parsing or comparing ends this branch before the
                    ' Enabled write. It shows one message box and leaves the control's Enabled
                    ' state as it was.
                    Try
                        ' These tests read the raw Tag, but the next line cuts the trimmed Tag.
                        ' With two leading spaces, raw position 7 holds the tag's fifth character,
                        ' so a tag that passes without spaces can fail here. The cut also starts
                        ' 12 raw characters in, not 10.
                        If Len(cfdControlSelected.Tag) > 10 And Mid(cfdControlSelected.Tag, 7, 1) = "S" Then
                            ' Mid returns an empty string when the start is past the end. A raw
                            ' tag "ABCDEFSH" followed by three spaces is 11 characters long and
                            ' passes the gate, but it trims to 8 characters. The remainder is then
                            ' empty, both parts stay empty, and the control matches only when both
                            ' requested names are empty.
                            cfdNombreTablaTag = Microsoft.VisualBasic.Mid(Trim(cfdControlSelected.Tag), 11)
                            For Each cfdSCaracter In cfdNombreTablaTag
                                If cfdSCaracter = "@" Then
                                    ' With an @ as the first character, the table part is empty
                                    ' and the length is 4 - (0 + 1) = 3 for "@QTY". The field
                                    ' becomes "QTY", and the tag matches only an empty
                                    ' cfdNombreTabla.
                                    cfdValorCampo = Microsoft.VisualBasic.Right(cfdNombreTablaTag, Len(cfdNombreTablaTag) - (Len(cfdNombreCampoCompleto) + 1))
                                    Exit For
                                Else
                                    cfdNombreCampoCompleto &= cfdSCaracter
                                End If
                            Next
                            ' Both sides are upper-cased with the current culture's rules, unlike
                            ' the invariant upper-casing used to pick the branch. Tag text and
                            ' argument go through the same rules, so equal names in different case
                            ' still compare equal.
                            If cfdNombreCampoCompleto.ToUpper = cfdNombreTabla.ToUpper And cfdValorCampo.ToUpper = cfdNombreCampo.ToUpper Then
                                cfdControlSelected.Enabled = cfdBAccion
                            End If
                            cfdValorCampo = ""
                            cfdNombreCampoCompleto = ""
                        End If
                    Catch ex As Exception
                        ' MsgBox is modal. A caller that passes every control of a form through
                        ' this method sees one blocking message per control whose branch fails,
                        ' and the walk resumes only after each one is dismissed.
                        MsgBox(Err.Description)
                    End Try
                ' This branch takes the right part of the untrimmed tag. Spaces around the names
                ' stay in the parsed text, and a name such as "QTY " then does not equal "QTY".
                Case "COMBOBOX"
                    Try
                        ' A tag of exactly ten characters fails here. An 11-character tag such as
                        ' "ABCDEFSHIJ@" passes: Right keeps just "@", the table part stays empty,
                        ' and Right("@", 0) gives an empty field.
                        If Len(cfdControlSelected.Tag) > 10 And Mid(cfdControlSelected.Tag, 7, 1) = "S" Then
                            ' Worked example: "ABCDEFSHIJORDERS@QTY" again leaves "ORDERS@QTY", as
                            ' in the TextBox case.
                            cfdNombreTablaTag = Microsoft.VisualBasic.Right(cfdControlSelected.Tag, Len(cfdControlSelected.Tag) - 10)
                            ' The length test guarantees that Len minus 10 is at least 1, so this
                            ' untrimmed remainder always has at least one character. The trimmed
                            ' form used by the TextBox branch can be empty.
                            For Each cfdSCaracter In cfdNombreTablaTag
                                If cfdSCaracter = "@" Then
                                    ' The length here counts the untrimmed remainder. For
                                    ' "ORDERS@QTY " with a trailing space it is 11 - (6 + 1) = 4,
                                    ' which gives "QTY " with the space kept.
                                    cfdValorCampo = Microsoft.VisualBasic.Right(cfdNombreTablaTag, Len(cfdNombreTablaTag) - (Len(cfdNombreCampoCompleto) + 1))
                                    Exit For
                                Else
                                    cfdNombreCampoCompleto &= cfdSCaracter
                                End If
                            Next
                            ' With cfdNombreTabla "orders" and cfdNombreCampo "qty", the parts
                            ' "ORDERS" and "QTY" match after upper-casing. "QTY " from a padded
                            ' tag does not.
                            If cfdNombreCampoCompleto.ToUpper = cfdNombreTabla.ToUpper And cfdValorCampo.ToUpper = cfdNombreCampo.ToUpper Then
                                cfdControlSelected.Enabled = cfdBAccion
                            End If
                        End If
                        ' In this branch and the three after it, the buffers are cleared after the
                        ' tag test whether or not it passed. In the branches that trim the tag,
                        ' they are cleared inside it.
                        cfdValorCampo = ""
                        cfdNombreCampoCompleto = ""
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' VB Select Case never falls through. This empty case leaves the control unchanged
                ' rather than running the DateTimePicker branch below.
                Case "AXMASKEDBOX"
                ' Data grids are likewise listed but are never enabled or disabled here.
                Case "DATAGRID"
                ' Uses the same parsing as the ComboBox case, on the untrimmed tag.
                Case "DATETIMEPICKER"
                    Try
                        ' An empty Tag has length 0 and fails this gate, so such a control is
                        ' skipped without a message box.
                        If Len(cfdControlSelected.Tag) > 10 And Mid(cfdControlSelected.Tag, 7, 1) = "S" Then
                            cfdNombreTablaTag = Microsoft.VisualBasic.Right(cfdControlSelected.Tag, Len(cfdControlSelected.Tag) - 10)
                            For Each cfdSCaracter In cfdNombreTablaTag
                                If cfdSCaracter = "@" Then
                                    cfdValorCampo = Microsoft.VisualBasic.Right(cfdNombreTablaTag, Len(cfdNombreTablaTag) - (Len(cfdNombreCampoCompleto) + 1))
                                    Exit For
                                Else
                                    cfdNombreCampoCompleto &= cfdSCaracter
                                End If
                            Next
                            ' The cast below is attempted only after both names match. A class
                            ' named DateTimePicker whose tag names another field never reaches the
                            ' cast and raises nothing.
                            If cfdNombreCampoCompleto.ToUpper = cfdNombreTabla.ToUpper And cfdValorCampo.ToUpper = cfdNombreCampo.ToUpper Then
                                ' The cast succeeds only for a Windows Forms DateTimePicker or a
                                ' class derived from it. Another class also named DateTimePicker
                                ' throws here, and the Catch below reports it.
                                CType(cfdControlSelected, DateTimePicker).Enabled = cfdBAccion
                            End If
                        End If
                        cfdValorCampo = ""
                        cfdNombreCampoCompleto = ""
                    Catch ex As Exception
                        ' When the cast fails, Err.Description carries that exception's message,
                        ' because the runtime fills the Err object as the Catch is entered.
                        MsgBox(Err.Description)
                    End Try
                ' Uses the same parsing as the ComboBox case, on the untrimmed tag.
                Case "CHECKBOX"
                    Try
                        If Len(cfdControlSelected.Tag) > 10 And Mid(cfdControlSelected.Tag, 7, 1) = "S" Then
                            cfdNombreTablaTag = Microsoft.VisualBasic.Right(cfdControlSelected.Tag, Len(cfdControlSelected.Tag) - 10)
                            For Each cfdSCaracter In cfdNombreTablaTag
                                If cfdSCaracter = "@" Then
                                    cfdValorCampo = Microsoft.VisualBasic.Right(cfdNombreTablaTag, Len(cfdNombreTablaTag) - (Len(cfdNombreCampoCompleto) + 1))
                                    Exit For
                                Else
                                    cfdNombreCampoCompleto &= cfdSCaracter
                                End If
                            Next
                            If cfdNombreCampoCompleto.ToUpper = cfdNombreTabla.ToUpper And cfdValorCampo.ToUpper = cfdNombreCampo.ToUpper Then
                                ' Like the DateTimePicker branch, this cast throws for a class
                                ' named CheckBox that does not derive from the Windows Forms
                                ' CheckBox.
                                CType(cfdControlSelected, System.Windows.Forms.CheckBox).Enabled = cfdBAccion
                            End If
                        End If
                        cfdValorCampo = ""
                        cfdNombreCampoCompleto = ""
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' Uses the same parsing as the ComboBox case, on the untrimmed tag.
                Case "RADIOBUTTON"
                    ' Radio buttons are gated by their own Tag only. Enabling one by field leaves
                    ' the others in its group as they were unless their tags name the same table
                    ' and field and they are passed in as well.
                    Try
                        If Len(cfdControlSelected.Tag) > 10 And Mid(cfdControlSelected.Tag, 7, 1) = "S" Then
                            cfdNombreTablaTag = Microsoft.VisualBasic.Right(cfdControlSelected.Tag, Len(cfdControlSelected.Tag) - 10)
                            For Each cfdSCaracter In cfdNombreTablaTag
                                If cfdSCaracter = "@" Then
                                    cfdValorCampo = Microsoft.VisualBasic.Right(cfdNombreTablaTag, Len(cfdNombreTablaTag) - (Len(cfdNombreCampoCompleto) + 1))
                                    Exit For
                                Else
                                    cfdNombreCampoCompleto &= cfdSCaracter
                                End If
                            Next
                            If cfdNombreCampoCompleto.ToUpper = cfdNombreTabla.ToUpper And cfdValorCampo.ToUpper = cfdNombreCampo.ToUpper Then
                                ' This cast throws for a class named RadioButton that does not
                                ' derive from the Windows Forms RadioButton. The failure lands in
                                ' the Catch below.
                                CType(cfdControlSelected, System.Windows.Forms.RadioButton).Enabled = cfdBAccion
                            End If
                        End If
                        cfdValorCampo = ""
                        cfdNombreCampoCompleto = ""
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' This case and all the named types after it share the TextBox parsing, including
                ' the Trim. They write Enabled through the Control base class, so no cast can fail
                ' in them.
                Case "TEXTBOXEXT"
                    ' From here to the end, each parsing branch cuts the trimmed tag. Trailing
                    ' spaces never reach the comparison, but leading spaces still shift the
                    ' positions that the gate checks on the raw tag.
                    Try
                        If Len(cfdControlSelected.Tag) > 10 And Mid(cfdControlSelected.Tag, 7, 1) = "S" Then
                            cfdNombreTablaTag = Microsoft.VisualBasic.Mid(Trim(cfdControlSelected.Tag), 11)
                            For Each cfdSCaracter In cfdNombreTablaTag
                                If cfdSCaracter = "@" Then
                                    cfdValorCampo = Microsoft.VisualBasic.Right(cfdNombreTablaTag, Len(cfdNombreTablaTag) - (Len(cfdNombreCampoCompleto) + 1))
                                    Exit For
                                Else
                                    cfdNombreCampoCompleto &= cfdSCaracter
                                End If
                            Next
                            If cfdNombreCampoCompleto.ToUpper = cfdNombreTabla.ToUpper And cfdValorCampo.ToUpper = cfdNombreCampo.ToUpper Then
                                cfdControlSelected.Enabled = cfdBAccion
                            End If
                            cfdValorCampo = ""
                            cfdNombreCampoCompleto = ""
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "CURRENCYTEXTBOX"
                    Try
                        ' Mid counts from 1, so the S must be the seventh character of the raw
                        ' Tag. "ABCDEFS..." passes and "ABCDESF..." fails, even though both
                        ' contain an S.
                        If Len(cfdControlSelected.Tag) > 10 And Mid(cfdControlSelected.Tag, 7, 1) = "S" Then
                            cfdNombreTablaTag = Microsoft.VisualBasic.Mid(Trim(cfdControlSelected.Tag), 11)
                            For Each cfdSCaracter In cfdNombreTablaTag
                                If cfdSCaracter = "@" Then
                                    ' For a remainder "ORDERS@" the length is 7 - (6 + 1) = 0.
                                    ' Right returns an empty field, so the tag matches only an
                                    ' empty cfdNombreCampo.
                                    cfdValorCampo = Microsoft.VisualBasic.Right(cfdNombreTablaTag, Len(cfdNombreTablaTag) - (Len(cfdNombreCampoCompleto) + 1))
                                    Exit For
                                Else
                                    cfdNombreCampoCompleto &= cfdSCaracter
                                End If
                            Next
                            If cfdNombreCampoCompleto.ToUpper = cfdNombreTabla.ToUpper And cfdValorCampo.ToUpper = cfdNombreCampo.ToUpper Then
                                ' Setting Enabled raises the control's EnabledChanged event when
                                ' the value actually changes. Its handlers run inside this Try, so
                                ' an exception thrown by a handler is also shown by the message
                                ' box below.
                                cfdControlSelected.Enabled = cfdBAccion
                            End If
                            cfdValorCampo = ""
                            cfdNombreCampoCompleto = ""
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "PERCENTTEXTBOX"
                    Try
                        If Len(cfdControlSelected.Tag) > 10 And Mid(cfdControlSelected.Tag, 7, 1) = "S" Then
                            cfdNombreTablaTag = Microsoft.VisualBasic.Mid(Trim(cfdControlSelected.Tag), 11)
                            For Each cfdSCaracter In cfdNombreTablaTag
                                If cfdSCaracter = "@" Then
                                    cfdValorCampo = Microsoft.VisualBasic.Right(cfdNombreTablaTag, Len(cfdNombreTablaTag) - (Len(cfdNombreCampoCompleto) + 1))
                                    Exit For
                                Else
                                    cfdNombreCampoCompleto &= cfdSCaracter
                                End If
                            Next
                            If cfdNombreCampoCompleto.ToUpper = cfdNombreTabla.ToUpper And cfdValorCampo.ToUpper = cfdNombreCampo.ToUpper Then
                                cfdControlSelected.Enabled = cfdBAccion
                            End If
                            cfdValorCampo = ""
                            cfdNombreCampoCompleto = ""
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' MASKEDEDITBOX and MASKEDTEXTBOX are separate names that reach separate branches.
                ' Both trim the tag and parse it the same way.
                Case "MASKEDEDITBOX"
                    Try
                        If Len(cfdControlSelected.Tag) > 10 And Mid(cfdControlSelected.Tag, 7, 1) = "S" Then
                            cfdNombreTablaTag = Microsoft.VisualBasic.Mid(Trim(cfdControlSelected.Tag), 11)
                            For Each cfdSCaracter In cfdNombreTablaTag
                                If cfdSCaracter = "@" Then
                                    cfdValorCampo = Microsoft.VisualBasic.Right(cfdNombreTablaTag, Len(cfdNombreTablaTag) - (Len(cfdNombreCampoCompleto) + 1))
                                    Exit For
                                Else
                                    cfdNombreCampoCompleto &= cfdSCaracter
                                End If
                            Next
                            If cfdNombreCampoCompleto.ToUpper = cfdNombreTabla.ToUpper And cfdValorCampo.ToUpper = cfdNombreCampo.ToUpper Then
                                ' If the control already has the requested state, the write
                                ' changes nothing and raises no EnabledChanged event.
                                cfdControlSelected.Enabled = cfdBAccion
                            End If
                            cfdValorCampo = ""
                            cfdNombreCampoCompleto = ""
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "CURRENCYEDIT"
                    Try
                        If Len(cfdControlSelected.Tag) > 10 And Mid(cfdControlSelected.Tag, 7, 1) = "S" Then
                            cfdNombreTablaTag = Microsoft.VisualBasic.Mid(Trim(cfdControlSelected.Tag), 11)
                            For Each cfdSCaracter In cfdNombreTablaTag
                                If cfdSCaracter = "@" Then
                                    cfdValorCampo = Microsoft.VisualBasic.Right(cfdNombreTablaTag, Len(cfdNombreTablaTag) - (Len(cfdNombreCampoCompleto) + 1))
                                    Exit For
                                Else
                                    cfdNombreCampoCompleto &= cfdSCaracter
                                End If
                            Next
                            If cfdNombreCampoCompleto.ToUpper = cfdNombreTabla.ToUpper And cfdValorCampo.ToUpper = cfdNombreCampo.ToUpper Then
                                cfdControlSelected.Enabled = cfdBAccion
                            End If
                            cfdValorCampo = ""
                            cfdNombreCampoCompleto = ""
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' COMBOBOXBASE is a separate name. A plain ComboBox is handled by the COMBOBOX
                ' case above and never reaches this branch.
                Case "COMBOBOXBASE"
                    Try
                        If Len(cfdControlSelected.Tag) > 10 And Mid(cfdControlSelected.Tag, 7, 1) = "S" Then
                            ' This branch trims the tag and the COMBOBOX branch does not. A tag
                            ' ending in "ORDERS@QTY " yields field "QTY" here but "QTY " there, so
                            ' the same tag can match on one combo type and not on the other.
                            cfdNombreTablaTag = Microsoft.VisualBasic.Mid(Trim(cfdControlSelected.Tag), 11)
                            For Each cfdSCaracter In cfdNombreTablaTag
                                If cfdSCaracter = "@" Then
                                    cfdValorCampo = Microsoft.VisualBasic.Right(cfdNombreTablaTag, Len(cfdNombreTablaTag) - (Len(cfdNombreCampoCompleto) + 1))
                                    Exit For
                                Else
                                    cfdNombreCampoCompleto &= cfdSCaracter
                                End If
                            Next
                            If cfdNombreCampoCompleto.ToUpper = cfdNombreTabla.ToUpper And cfdValorCampo.ToUpper = cfdNombreCampo.ToUpper Then
                                ' Nothing is written on a mismatch. A call with False for one
                                ' field therefore never re-enables controls that belong to other
                                ' fields.
                                cfdControlSelected.Enabled = cfdBAccion
                            End If
                            cfdValorCampo = ""
                            cfdNombreCampoCompleto = ""
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "COMBODROPDOWN"
                    Try
                        If Len(cfdControlSelected.Tag) > 10 And Mid(cfdControlSelected.Tag, 7, 1) = "S" Then
                            cfdNombreTablaTag = Microsoft.VisualBasic.Mid(Trim(cfdControlSelected.Tag), 11)
                            For Each cfdSCaracter In cfdNombreTablaTag
                                If cfdSCaracter = "@" Then
                                    cfdValorCampo = Microsoft.VisualBasic.Right(cfdNombreTablaTag, Len(cfdNombreTablaTag) - (Len(cfdNombreCampoCompleto) + 1))
                                    Exit For
                                Else
                                    cfdNombreCampoCompleto &= cfdSCaracter
                                End If
                            Next
                            If cfdNombreCampoCompleto.ToUpper = cfdNombreTabla.ToUpper And cfdValorCampo.ToUpper = cfdNombreCampo.ToUpper Then
                                cfdControlSelected.Enabled = cfdBAccion
                            End If
                            cfdValorCampo = ""
                            cfdNombreCampoCompleto = ""
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "COMBOBOXADV"
                    Try
                        If Len(cfdControlSelected.Tag) > 10 And Mid(cfdControlSelected.Tag, 7, 1) = "S" Then
                            cfdNombreTablaTag = Microsoft.VisualBasic.Mid(Trim(cfdControlSelected.Tag), 11)
                            For Each cfdSCaracter In cfdNombreTablaTag
                                If cfdSCaracter = "@" Then
                                    cfdValorCampo = Microsoft.VisualBasic.Right(cfdNombreTablaTag, Len(cfdNombreTablaTag) - (Len(cfdNombreCampoCompleto) + 1))
                                    Exit For
                                Else
                                    cfdNombreCampoCompleto &= cfdSCaracter
                                End If
                            Next
                            If cfdNombreCampoCompleto.ToUpper = cfdNombreTabla.ToUpper And cfdValorCampo.ToUpper = cfdNombreCampo.ToUpper Then
                                cfdControlSelected.Enabled = cfdBAccion
                            End If
                            cfdValorCampo = ""
                            cfdNombreCampoCompleto = ""
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "COMBOBOXAUTOCOMPLETE"
                    Try
                        If Len(cfdControlSelected.Tag) > 10 And Mid(cfdControlSelected.Tag, 7, 1) = "S" Then
                            cfdNombreTablaTag = Microsoft.VisualBasic.Mid(Trim(cfdControlSelected.Tag), 11)
                            For Each cfdSCaracter In cfdNombreTablaTag
                                If cfdSCaracter = "@" Then
                                    cfdValorCampo = Microsoft.VisualBasic.Right(cfdNombreTablaTag, Len(cfdNombreTablaTag) - (Len(cfdNombreCampoCompleto) + 1))
                                    Exit For
                                Else
                                    cfdNombreCampoCompleto &= cfdSCaracter
                                End If
                            Next
                            If cfdNombreCampoCompleto.ToUpper = cfdNombreTabla.ToUpper And cfdValorCampo.ToUpper = cfdNombreCampo.ToUpper Then
                                cfdControlSelected.Enabled = cfdBAccion
                            End If
                            cfdValorCampo = ""
                            cfdNombreCampoCompleto = ""
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' Only the control's Tag decides. Its columns, items and bound data are not read.
                Case "MULTICOLUMNCOMBOBOX"
                    Try
                        If Len(cfdControlSelected.Tag) > 10 And Mid(cfdControlSelected.Tag, 7, 1) = "S" Then
                            cfdNombreTablaTag = Microsoft.VisualBasic.Mid(Trim(cfdControlSelected.Tag), 11)
                            For Each cfdSCaracter In cfdNombreTablaTag
                                If cfdSCaracter = "@" Then
                                    cfdValorCampo = Microsoft.VisualBasic.Right(cfdNombreTablaTag, Len(cfdNombreTablaTag) - (Len(cfdNombreCampoCompleto) + 1))
                                    Exit For
                                Else
                                    cfdNombreCampoCompleto &= cfdSCaracter
                                End If
                            Next
                            If cfdNombreCampoCompleto.ToUpper = cfdNombreTabla.ToUpper And cfdValorCampo.ToUpper = cfdNombreCampo.ToUpper Then
                                cfdControlSelected.Enabled = cfdBAccion
                            End If
                            cfdValorCampo = ""
                            cfdNombreCampoCompleto = ""
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' DATETIMEPICKERADV is matched only by this exact name. It is not routed through
                ' the DateTimePicker cast used earlier.
                Case "DATETIMEPICKERADV"
                    Try
                        If Len(cfdControlSelected.Tag) > 10 And Mid(cfdControlSelected.Tag, 7, 1) = "S" Then
                            cfdNombreTablaTag = Microsoft.VisualBasic.Mid(Trim(cfdControlSelected.Tag), 11)
                            For Each cfdSCaracter In cfdNombreTablaTag
                                If cfdSCaracter = "@" Then
                                    cfdValorCampo = Microsoft.VisualBasic.Right(cfdNombreTablaTag, Len(cfdNombreTablaTag) - (Len(cfdNombreCampoCompleto) + 1))
                                    Exit For
                                Else
                                    cfdNombreCampoCompleto &= cfdSCaracter
                                End If
                            Next
                            If cfdNombreCampoCompleto.ToUpper = cfdNombreTabla.ToUpper And cfdValorCampo.ToUpper = cfdNombreCampo.ToUpper Then
                                cfdControlSelected.Enabled = cfdBAccion
                            End If
                            cfdValorCampo = ""
                            cfdNombreCampoCompleto = ""
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' CHECKBOXADV writes Enabled through Control, so the CheckBox cast constraint
                ' above does not apply to it.
                Case "CHECKBOXADV"
                    Try
                        If Len(cfdControlSelected.Tag) > 10 And Mid(cfdControlSelected.Tag, 7, 1) = "S" Then
                            cfdNombreTablaTag = Microsoft.VisualBasic.Mid(Trim(cfdControlSelected.Tag), 11)
                            For Each cfdSCaracter In cfdNombreTablaTag
                                If cfdSCaracter = "@" Then
                                    cfdValorCampo = Microsoft.VisualBasic.Right(cfdNombreTablaTag, Len(cfdNombreTablaTag) - (Len(cfdNombreCampoCompleto) + 1))
                                    Exit For
                                Else
                                    cfdNombreCampoCompleto &= cfdSCaracter
                                End If
                            Next
                            If cfdNombreCampoCompleto.ToUpper = cfdNombreTabla.ToUpper And cfdValorCampo.ToUpper = cfdNombreCampo.ToUpper Then
                                cfdControlSelected.Enabled = cfdBAccion
                            End If
                            cfdValorCampo = ""
                            cfdNombreCampoCompleto = ""
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' RADIOBUTTONADV writes Enabled through Control, so the RadioButton cast
                ' constraint above does not apply to it.
                Case "RADIOBUTTONADV"
                    Try
                        If Len(cfdControlSelected.Tag) > 10 And Mid(cfdControlSelected.Tag, 7, 1) = "S" Then
                            cfdNombreTablaTag = Microsoft.VisualBasic.Mid(Trim(cfdControlSelected.Tag), 11)
                            For Each cfdSCaracter In cfdNombreTablaTag
                                If cfdSCaracter = "@" Then
                                    cfdValorCampo = Microsoft.VisualBasic.Right(cfdNombreTablaTag, Len(cfdNombreTablaTag) - (Len(cfdNombreCampoCompleto) + 1))
                                    Exit For
                                Else
                                    cfdNombreCampoCompleto &= cfdSCaracter
                                End If
                            Next
                            If cfdNombreCampoCompleto.ToUpper = cfdNombreTabla.ToUpper And cfdValorCampo.ToUpper = cfdNombreCampo.ToUpper Then
                                cfdControlSelected.Enabled = cfdBAccion
                            End If
                            cfdValorCampo = ""
                            cfdNombreCampoCompleto = ""
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' This method examines only the control it is given and never visits that
                ' control's children. A caller must pass each nested control itself, for example
                ' by walking a form's Controls collections.
                Case "NAVIGATIONVIEW"
                    Try
                        If Len(cfdControlSelected.Tag) > 10 And Mid(cfdControlSelected.Tag, 7, 1) = "S" Then
                            cfdNombreTablaTag = Microsoft.VisualBasic.Mid(Trim(cfdControlSelected.Tag), 11)
                            For Each cfdSCaracter In cfdNombreTablaTag
                                If cfdSCaracter = "@" Then
                                    cfdValorCampo = Microsoft.VisualBasic.Right(cfdNombreTablaTag, Len(cfdNombreTablaTag) - (Len(cfdNombreCampoCompleto) + 1))
                                    Exit For
                                Else
                                    cfdNombreCampoCompleto &= cfdSCaracter
                                End If
                            Next
                            If cfdNombreCampoCompleto.ToUpper = cfdNombreTabla.ToUpper And cfdValorCampo.ToUpper = cfdNombreCampo.ToUpper Then
                                cfdControlSelected.Enabled = cfdBAccion
                            End If
                            cfdValorCampo = ""
                            cfdNombreCampoCompleto = ""
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "MONTHCALENDARADV"
                    Try
                        If Len(cfdControlSelected.Tag) > 10 And Mid(cfdControlSelected.Tag, 7, 1) = "S" Then
                            cfdNombreTablaTag = Microsoft.VisualBasic.Mid(Trim(cfdControlSelected.Tag), 11)
                            For Each cfdSCaracter In cfdNombreTablaTag
                                If cfdSCaracter = "@" Then
                                    cfdValorCampo = Microsoft.VisualBasic.Right(cfdNombreTablaTag, Len(cfdNombreTablaTag) - (Len(cfdNombreCampoCompleto) + 1))
                                    Exit For
                                Else
                                    cfdNombreCampoCompleto &= cfdSCaracter
                                End If
                            Next
                            If cfdNombreCampoCompleto.ToUpper = cfdNombreTabla.ToUpper And cfdValorCampo.ToUpper = cfdNombreCampo.ToUpper Then
                                cfdControlSelected.Enabled = cfdBAccion
                            End If
                            cfdValorCampo = ""
                            cfdNombreCampoCompleto = ""
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "FONTCOMBOBOX"
                    Try
                        If Len(cfdControlSelected.Tag) > 10 And Mid(cfdControlSelected.Tag, 7, 1) = "S" Then
                            cfdNombreTablaTag = Microsoft.VisualBasic.Mid(Trim(cfdControlSelected.Tag), 11)
                            For Each cfdSCaracter In cfdNombreTablaTag
                                If cfdSCaracter = "@" Then
                                    cfdValorCampo = Microsoft.VisualBasic.Right(cfdNombreTablaTag, Len(cfdNombreTablaTag) - (Len(cfdNombreCampoCompleto) + 1))
                                    Exit For
                                Else
                                    cfdNombreCampoCompleto &= cfdSCaracter
                                End If
                            Next
                            If cfdNombreCampoCompleto.ToUpper = cfdNombreTabla.ToUpper And cfdValorCampo.ToUpper = cfdNombreCampo.ToUpper Then
                                ' The comparison is on whole strings after upper-casing. A tag
                                ' part "Fonts" matches cfdNombreTabla "FONTS", but not "FONT".
                                cfdControlSelected.Enabled = cfdBAccion
                            End If
                            cfdValorCampo = ""
                            cfdNombreCampoCompleto = ""
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "FONTLISTBOX"
                    Try
                        If Len(cfdControlSelected.Tag) > 10 And Mid(cfdControlSelected.Tag, 7, 1) = "S" Then
                            cfdNombreTablaTag = Microsoft.VisualBasic.Mid(Trim(cfdControlSelected.Tag), 11)
                            For Each cfdSCaracter In cfdNombreTablaTag
                                If cfdSCaracter = "@" Then
                                    cfdValorCampo = Microsoft.VisualBasic.Right(cfdNombreTablaTag, Len(cfdNombreTablaTag) - (Len(cfdNombreCampoCompleto) + 1))
                                    Exit For
                                Else
                                    cfdNombreCampoCompleto &= cfdSCaracter
                                End If
                            Next
                            If cfdNombreCampoCompleto.ToUpper = cfdNombreTabla.ToUpper And cfdValorCampo.ToUpper = cfdNombreCampo.ToUpper Then
                                cfdControlSelected.Enabled = cfdBAccion
                            End If
                            cfdValorCampo = ""
                            cfdNombreCampoCompleto = ""
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "TRACKBAREX"
                    Try
                        If Len(cfdControlSelected.Tag) > 10 And Mid(cfdControlSelected.Tag, 7, 1) = "S" Then
                            cfdNombreTablaTag = Microsoft.VisualBasic.Mid(Trim(cfdControlSelected.Tag), 11)
                            For Each cfdSCaracter In cfdNombreTablaTag
                                If cfdSCaracter = "@" Then
                                    cfdValorCampo = Microsoft.VisualBasic.Right(cfdNombreTablaTag, Len(cfdNombreTablaTag) - (Len(cfdNombreCampoCompleto) + 1))
                                    Exit For
                                Else
                                    cfdNombreCampoCompleto &= cfdSCaracter
                                End If
                            Next
                            If cfdNombreCampoCompleto.ToUpper = cfdNombreTabla.ToUpper And cfdValorCampo.ToUpper = cfdNombreCampo.ToUpper Then
                                cfdControlSelected.Enabled = cfdBAccion
                            End If
                            cfdValorCampo = ""
                            cfdNombreCampoCompleto = ""
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "DOMAINUPDOWNEXT"
                    Try
                        If Len(cfdControlSelected.Tag) > 10 And Mid(cfdControlSelected.Tag, 7, 1) = "S" Then
                            cfdNombreTablaTag = Microsoft.VisualBasic.Mid(Trim(cfdControlSelected.Tag), 11)
                            For Each cfdSCaracter In cfdNombreTablaTag
                                If cfdSCaracter = "@" Then
                                    cfdValorCampo = Microsoft.VisualBasic.Right(cfdNombreTablaTag, Len(cfdNombreTablaTag) - (Len(cfdNombreCampoCompleto) + 1))
                                    Exit For
                                Else
                                    cfdNombreCampoCompleto &= cfdSCaracter
                                End If
                            Next
                            If cfdNombreCampoCompleto.ToUpper = cfdNombreTabla.ToUpper And cfdValorCampo.ToUpper = cfdNombreCampo.ToUpper Then
                                ' Each branch repeats the same ten-character gate, first-@ split
                                ' and full-name comparison. A change to the tag layout has to be
                                ' made in every branch, or types will parse the same tag
                                ' differently.
                                cfdControlSelected.Enabled = cfdBAccion
                            End If
                            cfdValorCampo = ""
                            cfdNombreCampoCompleto = ""
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                Case "COLORUICONTROL"
                    Try
                        If Len(cfdControlSelected.Tag) > 10 And Mid(cfdControlSelected.Tag, 7, 1) = "S" Then
                            cfdNombreTablaTag = Microsoft.VisualBasic.Mid(Trim(cfdControlSelected.Tag), 11)
                            For Each cfdSCaracter In cfdNombreTablaTag
                                If cfdSCaracter = "@" Then
                                    cfdValorCampo = Microsoft.VisualBasic.Right(cfdNombreTablaTag, Len(cfdNombreTablaTag) - (Len(cfdNombreCampoCompleto) + 1))
                                    Exit For
                                Else
                                    cfdNombreCampoCompleto &= cfdSCaracter
                                End If
                            Next
                            If cfdNombreCampoCompleto.ToUpper = cfdNombreTabla.ToUpper And cfdValorCampo.ToUpper = cfdNombreCampo.ToUpper Then
                                cfdControlSelected.Enabled = cfdBAccion
                            End If
                            cfdValorCampo = ""
                            cfdNombreCampoCompleto = ""
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' This is the last parsing branch. The grid types that SetearControlesCtrlDetail
                ' handles have no case here, so a grid is never enabled or disabled by field.
                Case "GRIDAWARETEXTBOX"
                    Try
                        If Len(cfdControlSelected.Tag) > 10 And Mid(cfdControlSelected.Tag, 7, 1) = "S" Then
                            cfdNombreTablaTag = Microsoft.VisualBasic.Mid(Trim(cfdControlSelected.Tag), 11)
                            For Each cfdSCaracter In cfdNombreTablaTag
                                If cfdSCaracter = "@" Then
                                    cfdValorCampo = Microsoft.VisualBasic.Right(cfdNombreTablaTag, Len(cfdNombreTablaTag) - (Len(cfdNombreCampoCompleto) + 1))
                                    Exit For
                                Else
                                    cfdNombreCampoCompleto &= cfdSCaracter
                                End If
                            Next
                            ' Example: Tag "ABCDEFSHIJCUSTOMERS@NAME" with cfdNombreTabla
                            ' "Customers" and cfdNombreCampo "Name" gives the parts "CUSTOMERS"
                            ' and "NAME", and the control's Enabled is set. With cfdNombreCampo
                            ' "Names", the control is left alone.
                            If cfdNombreCampoCompleto.ToUpper = cfdNombreTabla.ToUpper And cfdValorCampo.ToUpper = cfdNombreCampo.ToUpper Then
                                cfdControlSelected.Enabled = cfdBAccion
                            End If
                            cfdValorCampo = ""
                            cfdNombreCampoCompleto = ""
                        End If
                    Catch ex As Exception
                        ' As in every parsing branch, the message box is the only sign of a
                        ' failure. The Sub returns nothing, so the caller cannot tell whether the
                        ' control changed.
                        MsgBox(Err.Description)
                    End Try
                ' Buttons are never changed by this method. The same holds for any type with no
                ' case here.
                Case "BUTTON"
            End Select
        Catch ex As Exception
        End Try
    End Sub

End Module
