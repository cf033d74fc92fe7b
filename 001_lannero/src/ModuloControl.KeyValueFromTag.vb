Partial Module ModuloControl

    ''' <summary>
    ''' Reads the value stored in a control's Tag. The Tag must be longer than 10 characters, and
    ''' its 4th character must equal skdTipoKey. The first 10 characters are skipped, and the text
    ''' after the first "@" in the rest is returned. Example: Tag "0123456789ID@42" with skdTipoKey
    ''' "3" gives "42". The result is "-1" for an unlisted or empty-bodied control type, a short
    ''' Tag, a type mismatch, a Nothing control or any caught error. A Tag ending in "@" gives "".
    ''' </summary>
    Public Function SetValueKeyTableCtrlDetail(ByVal skdControlSelected As System.Windows.Forms.Control, ByVal skdTipoKey As String) As String


        ' stpValueKey receives the part of the scanned text that starts at the first "@". It stays
        ' "" when the scan finds no "@", and that empty value is what makes the later Right call
        ' fail.
        Dim stpValueKey As String = ""
        ' stpValueKeyBack collects the characters read before the "@". Only its length is used, as
        ' the number of leading characters that Right drops from the scanned text.
        Dim stpValueKeyBack As String = ""
        ' stpValueKeyLoop holds the Tag without its 10-character prefix. This is the text each For
        ' Each below walks one character at a time.
        Dim stpValueKeyLoop As String = ""
        ' Declared once as Char so every For Each below reuses it as its loop variable. Each pass
        ' reads one character of stpValueKeyLoop into it.
        Dim stpValueKeyFrg As Char
        ' "-1" is the answer for every path that does not reach one of the Return statements
        ' inside the Case blocks, so callers can test for it.
        Dim stpValueKeyRet As String = "-1"

        ' This outer Catch is empty, so an error outside the inner Try blocks returns "-1" with no
        ' message. A Nothing control fails on GetType and ends up here. The inner Catch blocks
        ' show a message box instead.
        Try
            ' Name is the runtime class name without namespace, uppercased so the match ignores
            ' case. A class derived from a listed control but with its own name matches no Case
            ' and gets "-1". VB Case blocks never fall through, so only one block runs per call.
            Select Case skdControlSelected.GetType.Name.ToUpperInvariant
                ' This Case, MASKEDTEXTBOX and every parsing Case from TEXTBOXEXT onward trim the
                ' Tag before cutting the prefix. COMBOBOX, CHECKBOX and RADIOBUTTON cut the
                ' untrimmed Tag instead.
                Case "TEXTBOX"
                    ' Parse errors are caught here rather than by the outer Try, so the user sees
                    ' a message. This Try is the last statement of the Case, so after the message
                    ' the Select ends and the call returns "-1".
                    Try
                        ' The length test keeps the count given to Right below at 1 or more. Mid
                        ' is 1-based, so this reads the 4th character. Because it is at most one
                        ' character long, a skdTipoKey of any other length never matches. And
                        ' evaluates both sides, so Mid runs even on a short Tag; it returns ""
                        ' when the start lies past the end.
                        If (Len(skdControlSelected.Tag) > 10) And (Mid(skdControlSelected.Tag, 4, 1) = skdTipoKey) Then

                            '***
                            stpValueKeyLoop = ""
                            ' Trim below removes leading spaces too, but the 4th-character test
                            ' above read the untrimmed Tag. For " 0123456789@5" the type is read
                            ' from "2", while the 10 characters skipped are "0123456789", so the
                            ' scan starts at "@5". A Tag whose trimmed length is 10 or less leaves
                            ' nothing to scan and fails in the same way as a Tag with no "@".
                            stpValueKey = ""
                            '***

                            stpValueKeyLoop = Mid(Trim(skdControlSelected.Tag), 11)
                            ' The scanned text is the Tag without its first 10 characters; for
                            ' "0123456789ID@42" (length 15) that is the last 5, "ID@42". The loop
                            ' stops at the first "@". Later "@" characters stay in the result, so
                            ' "ID@4@2" yields "4@2". stpValueKeyBack starts empty because only one
                            ' Case runs per call.
                            For Each stpValueKeyFrg In stpValueKeyLoop
                                ' Each character is compared with "@" on its own, and the prefix
                                ' has already been cut, so an "@" inside the first 10 characters
                                ' is never seen. For example, "01@3456789X@5" scans "X@5" and
                                ' yields "5".
                                If stpValueKeyFrg = "@" Then
                                    ' stpValueKeyBack holds the characters before the "@", so this
                                    ' keeps the "@" and everything after it. Example:
                                    ' Right("ID@42", 5 - 2) = "@42".
                                    stpValueKey = Right(stpValueKeyLoop, Len(stpValueKeyLoop) - Len(stpValueKeyBack))
                                    ' Leaving the loop here makes the first "@" the split point.
                                    ' If the loop ran on, each later "@" would overwrite
                                    ' stpValueKey, and the split would move to the last one.
                                    Exit For
                                End If
                                ' For "ID@42" this appends "I", then "D". So stpValueKeyBack is
                                ' "ID" when the "@" is reached, and its length 2 is what the Right
                                ' call above subtracts.
                                stpValueKeyBack = stpValueKeyBack + stpValueKeyFrg
                            Next

                            ' Drops the leading "@": Right("@42", 2) = "42". If no "@" was found,
                            ' stpValueKey is still "" and Right gets -1, which raises
                            ' ArgumentException. The Catch below then shows the message, and the
                            ' function returns "-1". An "@" as the last character returns "".
                            stpValueKeyRet = Right(stpValueKey, Len(stpValueKey) - 1)

                            '***
                            Return stpValueKeyRet
                            '***


                        Else

                            ' Reached for a Tag of 10 characters or fewer, or for one whose 4th
                            ' character differs from skdTipoKey. Nothing is returned here, so the
                            ' Select ends and the final Return gives "-1".
                            stpValueKey = ""
                            stpValueKeyBack = ""

                        End If
                    Catch objException As Exception
                        ' Inside a VB Catch the Err object carries the caught exception, so this
                        ' shows its message. Execution then leaves the Select and returns "-1".
                        MsgBox(Err.Description)
                    End Try



                ' Each Case below repeats the TextBox parsing. A change to the Tag layout (the
                ' 10-character prefix, the type position or the "@" marker) has to be made in
                ' every one of them.
                Case "MASKEDTEXTBOX"
                    ' Parsed exactly like TEXTBOX, trimmed Tag included, and only the Tag is read,
                    ' never the control's text or mask. A type mismatch looks like this: Tag
                    ' "0123456789@5" with skdTipoKey "4" compares "3" with "4", takes the Else
                    ' branch and returns "-1".
                    Try
                        If (Len(skdControlSelected.Tag) > 10) And (Mid(skdControlSelected.Tag, 4, 1) = skdTipoKey) Then

                            '***
                            stpValueKeyLoop = ""
                            stpValueKey = ""
                            '***

                            stpValueKeyLoop = Mid(Trim(skdControlSelected.Tag), 11)
                            ' For Each over a String yields its characters left to right. An empty
                            ' scan text runs zero passes, which leaves stpValueKey at "".
                            For Each stpValueKeyFrg In stpValueKeyLoop
                                If stpValueKeyFrg = "@" Then
                                    ' Tag "0123456789AB@C" (length 14) scans "AB@C".
                                    ' stpValueKeyBack is "AB" at the "@", so Right("AB@C", 4 - 2)
                                    ' gives "@C".
                                    stpValueKey = Right(stpValueKeyLoop, Len(stpValueKeyLoop) - Len(stpValueKeyBack))
                                    Exit For
                                End If
                                ' stpValueKeyBack grows only up to the first "@". Characters after
                                ' it are never appended, because the loop has already been left.
                                stpValueKeyBack = stpValueKeyBack + stpValueKeyFrg
                            Next

                            ' Right("@C", 1) then gives "C". The assignment happens only if Right
                            ' succeeds, so a failing Right leaves stpValueKeyRet at "-1".
                            stpValueKeyRet = Right(stpValueKey, Len(stpValueKey) - 1)

                            '***
                            Return stpValueKeyRet
                            '***
                        Else

                            stpValueKey = ""
                            stpValueKeyBack = ""

                        End If
                    Catch objException As Exception
                        ' Right threw before its result was stored, so stpValueKeyRet still holds
                        ' "-1" when control reaches the final Return after this message.
                        MsgBox(Err.Description)
                    End Try

                ' Cuts the prefix with Right(Tag, Len(Tag) - 10) instead of Mid(Trim(Tag), 11). On
                ' the untrimmed Tag this keeps characters 11 onward, and the length test keeps the
                ' count at 1 or more. The combo box's selected item and text are not read.
                Case "COMBOBOX"
                    Try
                        If (Len(skdControlSelected.Tag) > 10) And (Mid(skdControlSelected.Tag, 4, 1) = skdTipoKey) Then

                            '***
                            stpValueKeyLoop = ""
                            stpValueKey = ""
                            '***

                            stpValueKeyLoop = Right(skdControlSelected.Tag, Len(skdControlSelected.Tag) - 10)
                            ' Unlike the TextBox case, the Tag is not trimmed here, so spaces at
                            ' its end stay in the returned value.
                            For Each stpValueKeyFrg In stpValueKeyLoop
                                ' Example: Tag "0123456789@7  " scans "@7  " here and returns "7
                                ' ". The TEXTBOX Case would trim first and return "7".
                                If stpValueKeyFrg = "@" Then
                                    stpValueKey = Right(stpValueKeyLoop, Len(stpValueKeyLoop) - Len(stpValueKeyBack))
                                    Exit For
                                End If
                                ' Spaces that come before the "@" are counted in stpValueKeyBack
                                ' and cut off with the rest of that text. Only spaces after the
                                ' "@" reach the result.
                                stpValueKeyBack = stpValueKeyBack + stpValueKeyFrg
                            Next

                            stpValueKeyRet = Right(stpValueKey, Len(stpValueKey) - 1)

                            '***
                            Return stpValueKeyRet
                            '***
                        Else

                            stpValueKey = ""
                            stpValueKeyBack = ""

                        End If
                    Catch objException As Exception
                        MsgBox(Err.Description)
                    End Try

                ' AXMASKEDBOX and DATAGRID have empty bodies and do not fall into the CHECKBOX
                ' block. They always return "-1" without reading the Tag.
                Case "AXMASKEDBOX"
                Case "DATAGRID"
                ' The checked state is not read. The value comes only from the Tag, cut without
                ' trimming as in COMBOBOX.
                Case "CHECKBOX"
                    Try
                        ' With Tag "012X456789@1" the test passes only for skdTipoKey "X", the
                        ' character at position 4.
                        If (Len(skdControlSelected.Tag) > 10) And (Mid(skdControlSelected.Tag, 4, 1) = skdTipoKey) Then

                            '***
                            stpValueKeyLoop = ""
                            stpValueKey = ""
                            '***

                            stpValueKeyLoop = Right(skdControlSelected.Tag, Len(skdControlSelected.Tag) - 10)

                            ' As in the ComboBox case, the Tag is scanned untrimmed here, so
                            ' trailing spaces are part of the returned value.
                            For Each stpValueKeyFrg In stpValueKeyLoop
                                If stpValueKeyFrg = "@" Then
                                    stpValueKey = Right(stpValueKeyLoop, Len(stpValueKeyLoop) - Len(stpValueKeyBack))
                                    Exit For
                                End If
                                stpValueKeyBack = stpValueKeyBack + stpValueKeyFrg
                            Next

                            ' Tag "012X456789@1 " scans "@1 ". The "@" comes first, so
                            ' stpValueKeyBack stays "" and Right keeps all 3 characters, "@1 ".
                            ' Dropping the first character returns "1 ".
                            stpValueKeyRet = Right(stpValueKey, Len(stpValueKey) - 1)

                            '***
                            Return stpValueKeyRet
                            '***
                        Else

                            stpValueKey = ""
                            stpValueKeyBack = ""

                        End If
                    Catch objException As Exception
                        MsgBox(Err.Description)
                    End Try

                ' Handled like CHECKBOX, with the untrimmed Tag. The value comes from the Tag
                ' only, not from whether the button is selected.
                Case "RADIOBUTTON"
                    Try
                        If (Len(skdControlSelected.Tag) > 10) And (Mid(skdControlSelected.Tag, 4, 1) = skdTipoKey) Then

                            '***
                            stpValueKeyLoop = ""
                            stpValueKey = ""
                            '***

                            stpValueKeyLoop = Right(skdControlSelected.Tag, Len(skdControlSelected.Tag) - 10)
                            ' The Tag is scanned untrimmed here as well, so trailing spaces are
                            ' kept in the returned value.
                            For Each stpValueKeyFrg In stpValueKeyLoop
                                If stpValueKeyFrg = "@" Then
                                    stpValueKey = Right(stpValueKeyLoop, Len(stpValueKeyLoop) - Len(stpValueKeyBack))
                                    Exit For
                                End If
                                stpValueKeyBack = stpValueKeyBack + stpValueKeyFrg
                            Next

                            ' Tag "012R456789@@9" scans "@@9". stpValueKeyBack is "" at the first
                            ' "@", so stpValueKey is "@@9", and dropping its first character
                            ' returns "@9".
                            stpValueKeyRet = Right(stpValueKey, Len(stpValueKey) - 1)

                            '***
                            Return stpValueKeyRet
                            '***
                        Else

                            stpValueKey = ""
                            stpValueKeyBack = ""

                        End If
                    Catch objException As Exception
                        MsgBox(Err.Description)
                    End Try

                ' From here to GRIDAWARETEXTBOX, each Case names a type absent from the list in
                ' fnAssignKeyTableRecursive, which walks such controls as containers. Each of
                ' these Cases trims the Tag like TEXTBOX.
                Case "TEXTBOXEXT"
                    Try
                        ' A Tag of exactly 10 characters fails the length test even when its 4th
                        ' character matches. For example, "012X456789" returns "-1" for skdTipoKey
                        ' "X".
                        If (Len(skdControlSelected.Tag) > 10) And (Mid(skdControlSelected.Tag, 4, 1) = skdTipoKey) Then

                            '***
                            stpValueKeyLoop = ""
                            stpValueKey = ""
                            '***

                            stpValueKeyLoop = Mid(Trim(skdControlSelected.Tag), 11)
                            ' Trim runs before the prefix is cut, so "012X456789@5   " is scanned
                            ' as "@5" and returns "5" with no trailing spaces.
                            For Each stpValueKeyFrg In stpValueKeyLoop
                                If stpValueKeyFrg = "@" Then
                                    stpValueKey = Right(stpValueKeyLoop, Len(stpValueKeyLoop) - Len(stpValueKeyBack))
                                    Exit For
                                End If
                                stpValueKeyBack = stpValueKeyBack + stpValueKeyFrg
                            Next

                            stpValueKeyRet = Right(stpValueKey, Len(stpValueKey) - 1)

                            '***
                            Return stpValueKeyRet
                            '***

                        Else

                            stpValueKey = ""
                            stpValueKeyBack = ""

                        End If
                    Catch objException As Exception
                        MsgBox(Err.Description)
                    End Try

                ' The value is returned as text and is not parsed as an amount. For example,
                ' "0123456789@1,50" returns "1,50".
                Case "CURRENCYTEXTBOX"
                    Try
                        If (Len(skdControlSelected.Tag) > 10) And (Mid(skdControlSelected.Tag, 4, 1) = skdTipoKey) Then

                            '***
                            stpValueKeyLoop = ""
                            stpValueKey = ""
                            '***

                            stpValueKeyLoop = Mid(Trim(skdControlSelected.Tag), 11)
                            For Each stpValueKeyFrg In stpValueKeyLoop
                                If stpValueKeyFrg = "@" Then
                                    stpValueKey = Right(stpValueKeyLoop, Len(stpValueKeyLoop) - Len(stpValueKeyBack))
                                    Exit For
                                End If
                                stpValueKeyBack = stpValueKeyBack + stpValueKeyFrg
                            Next

                            stpValueKeyRet = Right(stpValueKey, Len(stpValueKey) - 1)

                            '***
                            Return stpValueKeyRet
                            '***

                        Else

                            stpValueKey = ""
                            stpValueKeyBack = ""

                        End If
                    Catch objException As Exception
                        MsgBox(Err.Description)
                    End Try

                ' No number is parsed here either. "0123456789@15%" returns "15%", with the sign
                ' included.
                Case "PERCENTTEXTBOX"
                    Try
                        If (Len(skdControlSelected.Tag) > 10) And (Mid(skdControlSelected.Tag, 4, 1) = skdTipoKey) Then

                            '***
                            stpValueKeyLoop = ""
                            stpValueKey = ""
                            '***

                            stpValueKeyLoop = Mid(Trim(skdControlSelected.Tag), 11)
                            For Each stpValueKeyFrg In stpValueKeyLoop
                                If stpValueKeyFrg = "@" Then
                                    stpValueKey = Right(stpValueKeyLoop, Len(stpValueKeyLoop) - Len(stpValueKeyBack))
                                    Exit For
                                End If
                                stpValueKeyBack = stpValueKeyBack + stpValueKeyFrg
                            Next

                            stpValueKeyRet = Right(stpValueKey, Len(stpValueKey) - 1)

                            '***
                            Return stpValueKeyRet
                            '***

                        Else

                            stpValueKey = ""
                            stpValueKeyBack = ""

                        End If
                    Catch objException As Exception
                        MsgBox(Err.Description)
                    End Try

                ' Case labels match the whole uppercased type name. So MASKEDEDITBOX and
                ' MASKEDTEXTBOX are separate Cases, and neither name matches the other.
                Case "MASKEDEDITBOX"
                    Try
                        If (Len(skdControlSelected.Tag) > 10) And (Mid(skdControlSelected.Tag, 4, 1) = skdTipoKey) Then

                            '***
                            stpValueKeyLoop = ""
                            stpValueKey = ""
                            '***

                            stpValueKeyLoop = Mid(Trim(skdControlSelected.Tag), 11)
                            For Each stpValueKeyFrg In stpValueKeyLoop
                                If stpValueKeyFrg = "@" Then
                                    stpValueKey = Right(stpValueKeyLoop, Len(stpValueKeyLoop) - Len(stpValueKeyBack))
                                    Exit For
                                End If
                                stpValueKeyBack = stpValueKeyBack + stpValueKeyFrg
                            Next

                            ' As in every Case, stpValueKeyRet changes only after Right succeeds,
                            ' so an exception here still leaves "-1" for the final Return.
                            stpValueKeyRet = Right(stpValueKey, Len(stpValueKey) - 1)

                            '***
                            Return stpValueKeyRet
                            '***

                        Else

                            stpValueKey = ""
                            stpValueKeyBack = ""

                        End If
                    Catch objException As Exception
                        MsgBox(Err.Description)
                    End Try

                Case "CURRENCYEDIT"
                    Try
                        If (Len(skdControlSelected.Tag) > 10) And (Mid(skdControlSelected.Tag, 4, 1) = skdTipoKey) Then

                            '***
                            stpValueKeyLoop = ""
                            stpValueKey = ""
                            '***

                            stpValueKeyLoop = Mid(Trim(skdControlSelected.Tag), 11)
                            For Each stpValueKeyFrg In stpValueKeyLoop
                                If stpValueKeyFrg = "@" Then
                                    stpValueKey = Right(stpValueKeyLoop, Len(stpValueKeyLoop) - Len(stpValueKeyBack))
                                    Exit For
                                End If
                                stpValueKeyBack = stpValueKeyBack + stpValueKeyFrg
                            Next

                            ' Tag "0123456789 12" scans " 12", which has no "@". stpValueKey is
                            ' still "", so Right gets -1 and throws; the message shows and the
                            ' call returns "-1".
                            stpValueKeyRet = Right(stpValueKey, Len(stpValueKey) - 1)

                            '***
                            Return stpValueKeyRet
                            '***

                        Else

                            stpValueKey = ""
                            stpValueKeyBack = ""

                        End If
                    Catch objException As Exception
                        MsgBox(Err.Description)
                    End Try


                ' Unlike COMBOBOX, this Case trims the Tag. So "0123456789@7  " returns "7" for
                ' this type but "7  " for a plain ComboBox.
                Case "COMBOBOXBASE"
                    Try
                        If (Len(skdControlSelected.Tag) > 10) And (Mid(skdControlSelected.Tag, 4, 1) = skdTipoKey) Then

                            '***
                            stpValueKeyLoop = ""
                            stpValueKey = ""
                            '***

                            stpValueKeyLoop = Mid(Trim(skdControlSelected.Tag), 11)

                            For Each stpValueKeyFrg In stpValueKeyLoop
                                If stpValueKeyFrg = "@" Then
                                    stpValueKey = Right(stpValueKeyLoop, Len(stpValueKeyLoop) - Len(stpValueKeyBack))
                                    Exit For
                                End If
                                stpValueKeyBack = stpValueKeyBack + stpValueKeyFrg
                            Next

                            stpValueKeyRet = Right(stpValueKey, Len(stpValueKey) - 1)

                            '***
                            Return stpValueKeyRet
                            '***

                        Else

                            stpValueKey = ""
                            stpValueKeyBack = ""

                        End If
                    Catch objException As Exception
                        MsgBox(Err.Description)
                    End Try

                ' The dropdown list and the selection play no part. As in every Case, only the Tag
                ' text decides the result.
                Case "COMBODROPDOWN"
                    Try
                        If (Len(skdControlSelected.Tag) > 10) And (Mid(skdControlSelected.Tag, 4, 1) = skdTipoKey) Then

                            '***
                            stpValueKeyLoop = ""
                            stpValueKey = ""
                            '***

                            stpValueKeyLoop = Mid(Trim(skdControlSelected.Tag), 11)
                            For Each stpValueKeyFrg In stpValueKeyLoop
                                If stpValueKeyFrg = "@" Then
                                    stpValueKey = Right(stpValueKeyLoop, Len(stpValueKeyLoop) - Len(stpValueKeyBack))
                                    Exit For
                                End If
                                stpValueKeyBack = stpValueKeyBack + stpValueKeyFrg
                            Next

                            stpValueKeyRet = Right(stpValueKey, Len(stpValueKey) - 1)

                            '***
                            Return stpValueKeyRet
                            '***
                        Else

                            stpValueKey = ""
                            stpValueKeyBack = ""

                        End If
                    Catch objException As Exception
                        MsgBox(Err.Description)
                    End Try

                Case "COMBOBOXADV"
                    Try
                        If (Len(skdControlSelected.Tag) > 10) And (Mid(skdControlSelected.Tag, 4, 1) = skdTipoKey) Then

                            '***
                            stpValueKeyLoop = ""
                            stpValueKey = ""
                            '***

                            stpValueKeyLoop = Mid(Trim(skdControlSelected.Tag), 11)

                            For Each stpValueKeyFrg In stpValueKeyLoop
                                If stpValueKeyFrg = "@" Then
                                    stpValueKey = Right(stpValueKeyLoop, Len(stpValueKeyLoop) - Len(stpValueKeyBack))
                                    Exit For
                                End If
                                stpValueKeyBack = stpValueKeyBack + stpValueKeyFrg
                            Next

                            stpValueKeyRet = Right(stpValueKey, Len(stpValueKey) - 1)

                            '***
                            Return stpValueKeyRet
                            '***

                        Else

                            stpValueKey = ""
                            stpValueKeyBack = ""

                        End If
                    Catch objException As Exception
                        MsgBox(Err.Description)
                    End Try

                ' Labels are compared with a name passed through ToUpperInvariant, so each label
                ' must be written fully in upper case. A label containing a lower-case letter
                ' could never match.
                Case "COMBOBOXAUTOCOMPLETE"
                    Try
                        If (Len(skdControlSelected.Tag) > 10) And (Mid(skdControlSelected.Tag, 4, 1) = skdTipoKey) Then

                            '***
                            stpValueKeyLoop = ""
                            stpValueKey = ""
                            '***

                            stpValueKeyLoop = Mid(Trim(skdControlSelected.Tag), 11)

                            For Each stpValueKeyFrg In stpValueKeyLoop
                                If stpValueKeyFrg = "@" Then
                                    stpValueKey = Right(stpValueKeyLoop, Len(stpValueKeyLoop) - Len(stpValueKeyBack))
                                    Exit For
                                End If
                                stpValueKeyBack = stpValueKeyBack + stpValueKeyFrg
                            Next

                            stpValueKeyRet = Right(stpValueKey, Len(stpValueKey) - 1)

                            '***
                            Return stpValueKeyRet
                            '***

                        Else

                            stpValueKey = ""
                            stpValueKeyBack = ""

                        End If
                    Catch objException As Exception
                        MsgBox(Err.Description)
                    End Try

                ' No row or column value of the control is read. The result is the Tag text after
                ' the first "@" past the prefix.
                Case "MULTICOLUMNCOMBOBOX"
                    Try
                        If (Len(skdControlSelected.Tag) > 10) And (Mid(skdControlSelected.Tag, 4, 1) = skdTipoKey) Then

                            '***
                            stpValueKeyLoop = ""
                            stpValueKey = ""
                            '***

                            stpValueKeyLoop = Mid(Trim(skdControlSelected.Tag), 11)

                            For Each stpValueKeyFrg In stpValueKeyLoop
                                If stpValueKeyFrg = "@" Then
                                    stpValueKey = Right(stpValueKeyLoop, Len(stpValueKeyLoop) - Len(stpValueKeyBack))
                                    Exit For
                                End If
                                stpValueKeyBack = stpValueKeyBack + stpValueKeyFrg
                            Next

                            stpValueKeyRet = Right(stpValueKey, Len(stpValueKey) - 1)

                            '***
                            Return stpValueKeyRet
                            '***

                        Else

                            stpValueKey = ""
                            stpValueKeyBack = ""

                        End If
                    Catch objException As Exception
                        MsgBox(Err.Description)
                    End Try

                ' Plain DATETIMEPICKER has no Case in this Select, so a standard date picker
                ' returns "-1" without its Tag being read. The text returned here is not converted
                ' to a date.
                Case "DATETIMEPICKERADV"
                    Try
                        If (Len(skdControlSelected.Tag) > 10) And (Mid(skdControlSelected.Tag, 4, 1) = skdTipoKey) Then

                            '***
                            stpValueKeyLoop = ""
                            stpValueKey = ""
                            '***

                            stpValueKeyLoop = Mid(Trim(skdControlSelected.Tag), 11)

                            For Each stpValueKeyFrg In stpValueKeyLoop
                                If stpValueKeyFrg = "@" Then
                                    stpValueKey = Right(stpValueKeyLoop, Len(stpValueKeyLoop) - Len(stpValueKeyBack))
                                    Exit For
                                End If
                                stpValueKeyBack = stpValueKeyBack + stpValueKeyFrg
                            Next

                            stpValueKeyRet = Right(stpValueKey, Len(stpValueKey) - 1)

                            '***
                            Return stpValueKeyRet
                            '***

                        Else

                            stpValueKey = ""
                            stpValueKeyBack = ""

                        End If
                    Catch objException As Exception
                        MsgBox(Err.Description)
                    End Try

                ' Unlike CHECKBOX, this Case trims the Tag, so spaces after the value are dropped.
                Case "CHECKBOXADV"
                    Try
                        If (Len(skdControlSelected.Tag) > 10) And (Mid(skdControlSelected.Tag, 4, 1) = skdTipoKey) Then

                            '***
                            stpValueKeyLoop = ""
                            stpValueKey = ""
                            '***

                            stpValueKeyLoop = Mid(Trim(skdControlSelected.Tag), 11)

                            For Each stpValueKeyFrg In stpValueKeyLoop
                                If stpValueKeyFrg = "@" Then
                                    stpValueKey = Right(stpValueKeyLoop, Len(stpValueKeyLoop) - Len(stpValueKeyBack))
                                    Exit For
                                End If
                                stpValueKeyBack = stpValueKeyBack + stpValueKeyFrg
                            Next

                            stpValueKeyRet = Right(stpValueKey, Len(stpValueKey) - 1)

                            '***
                            Return stpValueKeyRet
                            '***

                        Else

                            stpValueKey = ""
                            stpValueKeyBack = ""

                        End If
                    Catch objException As Exception
                        MsgBox(Err.Description)
                    End Try

                ' Unlike RADIOBUTTON, this Case trims the Tag before scanning, so "012R456789@@9
                ' " returns "@9" with no trailing spaces.
                Case "RADIOBUTTONADV"
                    Try
                        If (Len(skdControlSelected.Tag) > 10) And (Mid(skdControlSelected.Tag, 4, 1) = skdTipoKey) Then

                            '***
                            stpValueKeyLoop = ""
                            stpValueKey = ""
                            '***

                            stpValueKeyLoop = Mid(Trim(skdControlSelected.Tag), 11)

                            For Each stpValueKeyFrg In stpValueKeyLoop
                                If stpValueKeyFrg = "@" Then
                                    stpValueKey = Right(stpValueKeyLoop, Len(stpValueKeyLoop) - Len(stpValueKeyBack))
                                    Exit For
                                End If
                                stpValueKeyBack = stpValueKeyBack + stpValueKeyFrg
                            Next

                            stpValueKeyRet = Right(stpValueKey, Len(stpValueKey) - 1)

                            '***
                            Return stpValueKeyRet
                            '***

                        Else

                            stpValueKey = ""
                            stpValueKeyBack = ""

                        End If
                    Catch objException As Exception
                        MsgBox(Err.Description)
                    End Try

                ' The selected date is not read. A Tag such as "012D456789@X" returns "X" for
                ' skdTipoKey "D".
                Case "MONTHCALENDARADV"
                    Try
                        If (Len(skdControlSelected.Tag) > 10) And (Mid(skdControlSelected.Tag, 4, 1) = skdTipoKey) Then

                            '***
                            stpValueKeyLoop = ""
                            stpValueKey = ""
                            '***

                            stpValueKeyLoop = Mid(Trim(skdControlSelected.Tag), 11)
                            For Each stpValueKeyFrg In stpValueKeyLoop
                                If stpValueKeyFrg = "@" Then
                                    stpValueKey = Right(stpValueKeyLoop, Len(stpValueKeyLoop) - Len(stpValueKeyBack))
                                    Exit For
                                End If
                                stpValueKeyBack = stpValueKeyBack + stpValueKeyFrg
                            Next

                            stpValueKeyRet = Right(stpValueKey, Len(stpValueKey) - 1)

                            '***
                            Return stpValueKeyRet
                            '***

                        Else

                            stpValueKey = ""
                            stpValueKeyBack = ""

                        End If
                    Catch objException As Exception
                        MsgBox(Err.Description)
                    End Try

                ' LABEL and a plain list box have no Case here, so such controls return "-1". This
                ' type and FONTLISTBOX below are parsed.
                Case "FONTCOMBOBOX"
                    Try
                        If (Len(skdControlSelected.Tag) > 10) And (Mid(skdControlSelected.Tag, 4, 1) = skdTipoKey) Then

                            '***
                            stpValueKeyLoop = ""
                            stpValueKey = ""
                            '***

                            stpValueKeyLoop = Mid(Trim(skdControlSelected.Tag), 11)

                            For Each stpValueKeyFrg In stpValueKeyLoop
                                If stpValueKeyFrg = "@" Then
                                    stpValueKey = Right(stpValueKeyLoop, Len(stpValueKeyLoop) - Len(stpValueKeyBack))
                                    Exit For
                                End If
                                stpValueKeyBack = stpValueKeyBack + stpValueKeyFrg
                            Next

                            stpValueKeyRet = Right(stpValueKey, Len(stpValueKey) - 1)

                            '***
                            Return stpValueKeyRet
                            '***

                        Else

                            stpValueKey = ""
                            stpValueKeyBack = ""

                        End If
                    Catch objException As Exception
                        MsgBox(Err.Description)
                    End Try

                Case "FONTLISTBOX"
                    Try
                        If (Len(skdControlSelected.Tag) > 10) And (Mid(skdControlSelected.Tag, 4, 1) = skdTipoKey) Then

                            '***
                            stpValueKeyLoop = ""
                            stpValueKey = ""
                            '***

                            stpValueKeyLoop = Mid(Trim(skdControlSelected.Tag), 11)

                            For Each stpValueKeyFrg In stpValueKeyLoop
                                If stpValueKeyFrg = "@" Then
                                    stpValueKey = Right(stpValueKeyLoop, Len(stpValueKeyLoop) - Len(stpValueKeyBack))
                                    Exit For
                                End If
                                stpValueKeyBack = stpValueKeyBack + stpValueKeyFrg
                            Next

                            stpValueKeyRet = Right(stpValueKey, Len(stpValueKey) - 1)

                            '***
                            Return stpValueKeyRet
                            '***

                        Else

                            stpValueKey = ""
                            stpValueKeyBack = ""

                        End If
                    Catch objException As Exception
                        MsgBox(Err.Description)
                    End Try

                ' The value comes from the Tag text, not from the position of the bar.
                Case "TRACKBAREX"
                    Try
                        If (Len(skdControlSelected.Tag) > 10) And (Mid(skdControlSelected.Tag, 4, 1) = skdTipoKey) Then

                            '***
                            stpValueKeyLoop = ""
                            stpValueKey = ""
                            '***

                            stpValueKeyLoop = Mid(Trim(skdControlSelected.Tag), 11)

                            For Each stpValueKeyFrg In stpValueKeyLoop
                                If stpValueKeyFrg = "@" Then
                                    stpValueKey = Right(stpValueKeyLoop, Len(stpValueKeyLoop) - Len(stpValueKeyBack))
                                    Exit For
                                End If
                                stpValueKeyBack = stpValueKeyBack + stpValueKeyFrg
                            Next

                            stpValueKeyRet = Right(stpValueKey, Len(stpValueKey) - 1)

                            '***
                            Return stpValueKeyRet
                            '***

                        Else

                            stpValueKey = ""
                            stpValueKeyBack = ""

                        End If
                    Catch objException As Exception
                        MsgBox(Err.Description)
                    End Try

                Case "DOMAINUPDOWNEXT"
                    Try
                        If (Len(skdControlSelected.Tag) > 10) And (Mid(skdControlSelected.Tag, 4, 1) = skdTipoKey) Then

                            '***
                            stpValueKeyLoop = ""
                            stpValueKey = ""
                            '***

                            stpValueKeyLoop = Mid(Trim(skdControlSelected.Tag), 11)

                            For Each stpValueKeyFrg In stpValueKeyLoop
                                If stpValueKeyFrg = "@" Then
                                    stpValueKey = Right(stpValueKeyLoop, Len(stpValueKeyLoop) - Len(stpValueKeyBack))
                                    Exit For
                                End If
                                stpValueKeyBack = stpValueKeyBack + stpValueKeyFrg
                            Next

                            stpValueKeyRet = Right(stpValueKey, Len(stpValueKey) - 1)

                            '***
                            Return stpValueKeyRet
                            '***


                        Else

                            stpValueKey = ""
                            stpValueKeyBack = ""

                        End If
                    Catch objException As Exception
                        MsgBox(Err.Description)
                    End Try


                ' The returned text is not turned into a color. It is the Tag text after the first
                ' "@", trimmed like TEXTBOX.
                Case "COLORUICONTROL"
                    Try
                        If (Len(skdControlSelected.Tag) > 10) And (Mid(skdControlSelected.Tag, 4, 1) = skdTipoKey) Then

                            '***
                            stpValueKeyLoop = ""
                            stpValueKey = ""
                            '***

                            stpValueKeyLoop = Mid(Trim(skdControlSelected.Tag), 11)

                            For Each stpValueKeyFrg In stpValueKeyLoop
                                If stpValueKeyFrg = "@" Then
                                    stpValueKey = Right(stpValueKeyLoop, Len(stpValueKeyLoop) - Len(stpValueKeyBack))
                                    Exit For
                                End If
                                stpValueKeyBack = stpValueKeyBack + stpValueKeyFrg
                            Next

                            stpValueKeyRet = Right(stpValueKey, Len(stpValueKey) - 1)

                            '***
                            Return stpValueKeyRet
                            '***

                        Else

                            stpValueKey = ""
                            stpValueKeyBack = ""

                        End If
                    Catch objException As Exception
                        MsgBox(Err.Description)
                    End Try

                ' This is the last Case that parses a Tag. BUTTON after it has no body and gives
                ' "-1".
                Case "GRIDAWARETEXTBOX"
                    Try
                        If (Len(skdControlSelected.Tag) > 10) And (Mid(skdControlSelected.Tag, 4, 1) = skdTipoKey) Then

                            '***
                            stpValueKeyLoop = ""
                            stpValueKey = ""
                            '***

                            stpValueKeyLoop = Mid(Trim(skdControlSelected.Tag), 11)

                            For Each stpValueKeyFrg In stpValueKeyLoop
                                If stpValueKeyFrg = "@" Then
                                    stpValueKey = Right(stpValueKeyLoop, Len(stpValueKeyLoop) - Len(stpValueKeyBack))
                                    Exit For
                                End If
                                stpValueKeyBack = stpValueKeyBack + stpValueKeyFrg
                            Next

                            stpValueKeyRet = Right(stpValueKey, Len(stpValueKey) - 1)

                            '***
                            Return stpValueKeyRet
                            '***

                        Else

                            stpValueKey = ""
                            stpValueKeyBack = ""

                        End If
                    Catch objException As Exception
                        ' MsgBox waits until the user closes it. So a caller that passes many
                        ' controls with faulty Tags sees one message box for each failing call.
                        MsgBox(Err.Description)
                    End Try

                ' BUTTON is listed but has no body, so a button gives "-1" just like a control
                ' type that is not listed.
                Case "BUTTON"
            End Select

        Catch objException As Exception
        End Try

        ' Reached only when no Case returned a value, so this is always the "-1" set at the start.
        Return stpValueKeyRet

    End Function

End Module
