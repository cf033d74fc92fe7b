' Enables or disables one form control when the table name stored in its Tag matches a requested
' table name. The control's runtime class name picks a branch. Each active branch drops the first
' 10 characters of the Tag and reads the text up to the first "@" as the table name. It then
' compares that name case-insensitively with the requested one and, on a match, sets Enabled to
' the requested value. Branches that finish return True; unlisted class names, empty branches,
' short tags in most branches and errors end in Nothing, with errors inside a branch shown in a
' message box.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Math
Imports System.Runtime.InteropServices


Partial Module ModuloControl

    ''' <summary>
    ''' Parameters are the control to test, the Enabled value to apply on a match, and the table
    ''' name to compare with. The declaration has no As clause, so the result is typed Object: True
    ''' after a branch finishes, otherwise Nothing, which becomes False if a caller converts it to
    ''' Boolean. Only the passed control is changed; any children it hosts are not visited.
    ''' </summary>
    Public Function SetControlsTableCtrlDetail(ByVal stdControlSelected As Control, ByVal stdBAccion As Boolean, ByVal stdNombreTabla As String)
        ' stdDato collects the table name read from the tag. It starts empty on every call, and
        ' each branch clears it again after use.
        Dim stdDato As String = ""
        ' stdCanal holds the tag without its first 10 characters; this is the part scanned for the
        ' name and the "@" separator.
        Dim stdCanal As String = ""
        ' The outer handler swallows exceptions raised before a branch's own Try, such as reading
        ' GetType on a Nothing control. The function then falls through to Return Nothing without
        ' any message.
        Try
            ' The branch is chosen by the exact runtime class name, without namespace, upper-cased
            ' with the invariant culture. A class derived from TextBox under another name matches
            ' no case, so the control is left unchanged.
            Select Case stdControlSelected.GetType.Name.ToUpperInvariant
                ' This standard text box branch is the pattern that most later branches repeat:
                ' trim the tag, cut it with Mid, and return True only inside the length check.
                Case "TEXTBOX"
                    Dim stdCaracterControl As Char
                    ' If parsing or enabling fails, this inner handler shows a message box, then
                    ' execution leaves the Select and the call returns Nothing rather than True.
                    Try
                        ' Len counts the untrimmed tag and gives 0 for a Nothing tag. A control
                        ' with no tag, or with a tag of 10 characters or fewer, skips the branch,
                        ' stays unchanged and makes the call return Nothing.
                        If Len(stdControlSelected.Tag) > 10 Then
                            ' The first 10 characters are dropped and the rest is kept. For
                            ' example, Tag "ABCDEFGHIJORDERS@QTY" has 20 characters, so Mid
                            ' keeps the last 10, giving "ORDERS@QTY". Trim is applied to the tag
                            ' before the first 10 characters are dropped.
                            stdCanal = Mid(Trim(stdControlSelected.Tag), 11)
                            ' Characters are copied into stdDato until the first "@". With
                            ' "ABCDEFGHIJA@B@C" the remainder is "A@B@C" and stdDato becomes "A";
                            ' later "@" signs are never read. A remainder without any "@" is taken
                            ' whole.
                            For Each stdCaracterControl In stdCanal
                                If stdCaracterControl = "@" Then
                                    Right(stdCanal, Len(stdCanal) - (Len(stdDato) + 1))
                                    Exit For
                                Else
                                    stdDato &= stdCaracterControl
                                End If
                            Next
                            ' Both sides are upper-cased with ToUpper, which follows the current
                            ' culture, unlike the invariant upper-casing used to pick the branch.
                            ' With Tag "ABCDEFGHIJORDERS@QTY" and stdNombreTabla "orders", both
                            ' become "ORDERS" and the control is switched. A Nothing table name
                            ' makes ToUpper throw, which lands in the message-box handler.
                            If stdDato.ToUpper = stdNombreTabla.ToUpper Then
                                ' stdBAccion is written as given, so False disables matching
                                ' controls and True enables them again. Controls whose names don't
                                ' match keep their current state.
                                stdControlSelected.Enabled = stdBAccion
                            End If
                            stdDato = ""

                            ' True is returned whether or not the names matched. It means only
                            ' that the tag was long enough and was parsed without error, not that
                            ' Enabled changed.
                            Return True
                        End If
                    Catch ex As Exception
                        ' Err.Description holds the caught exception's message, because Visual
                        ' Basic fills the Err object when a Catch block runs.
                        MsgBox(Err.Description)
                    End Try
                ' The masked text box uses the same tag handling as TEXTBOX. For example, Tag
                ' "0123456789CUSTOMERS@NAME" has 24 characters, and the name read from it is
                ' "CUSTOMERS".
                Case "MASKEDTEXTBOX"
                    Dim stdCaracterControl As Char
                    Try
                        If Len(stdControlSelected.Tag) > 10 Then
                            ' Trim runs after the length check but before the cut, so leading
                            ' spaces are not counted among the 10 dropped characters. Tag "
                            ' ABCDEFGHIJORDERS" (18 characters) trims to 16 and still yields
                            ' "ORDERS". A 12-character tag that starts with 2 spaces passes the
                            ' check, trims to 10 characters and leaves nothing after position 10,
                            ' so stdDato stays empty.
                            stdCanal = Mid(Trim(stdControlSelected.Tag), 11)
                            For Each stdCaracterControl In stdCanal
                                If stdCaracterControl = "@" Then
                                    Right(stdCanal, Len(stdCanal) - (Len(stdDato) + 1))
                                    Exit For
                                Else
                                    stdDato &= stdCaracterControl
                                End If
                            Next
                            ' Only the name before "@" is compared; text after it, such as "NAME"
                            ' in the example above, never affects the result.
                            If stdDato.ToUpper = stdNombreTabla.ToUpper Then
                                stdControlSelected.Enabled = stdBAccion
                            End If
                            stdDato = ""

                            Return True
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' COMBOBOX differs from the text box branches in two ways: the tag is cut with
                ' Right instead of Trim and Mid, and stdDato is cleared and True returned outside
                ' the length check.
                Case "COMBOBOX"
                    Dim stdCaracterControl As Char
                    Try
                        ' A tag of 10 characters or fewer skips parsing here, yet the call still
                        ' returns True further down, whereas TEXTBOX returns Nothing in that case.
                        If Len(stdControlSelected.Tag) > 10 Then
                            ' Right keeps the last Len(Tag) - 10 characters without trimming, so
                            ' leading spaces count among the 10 dropped characters. Tag
                            ' "ABCDEFGHIJORDERS " (17 characters, one trailing space) gives
                            ' "ORDERS ", which does not equal "ORDERS". In the TEXTBOX branch,
                            ' Trim removes that space and the same tag matches.
                            stdCanal = Right(stdControlSelected.Tag, Len(stdControlSelected.Tag) - 10)
                            For Each stdCaracterControl In stdCanal
                                If stdCaracterControl = "@" Then
                                    Right(stdCanal, Len(stdCanal) - (Len(stdDato) + 1))
                                    Exit For
                                Else
                                    stdDato &= stdCaracterControl
                                End If
                            Next
                            If stdDato.ToUpper = stdNombreTabla.ToUpper Then
                                stdControlSelected.Enabled = stdBAccion
                            End If

                        End If
                        ' The reset and the Return True sit outside the length check, so they also
                        ' run for short or missing tags.
                        stdDato = ""

                        Return True
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' AXMASKEDBOX has no statements, so the Select exits, the control is untouched and
                ' the call returns Nothing.
                Case "AXMASKEDBOX"

                ' DATAGRID is also empty and ends the same way, with no change and a Nothing
                ' result.
                Case "DATAGRID"

                ' The date picker branch cuts the tag with Right, like COMBOBOX. Trailing spaces
                ' stay part of the name, and short tags still return True.
                Case "DATETIMEPICKER"
                    Dim stdCaracterControl As Char
                    Try
                        If Len(stdControlSelected.Tag) > 10 Then
                            stdCanal = Right(stdControlSelected.Tag, Len(stdControlSelected.Tag) - 10)
                            For Each stdCaracterControl In stdCanal
                                If stdCaracterControl = "@" Then
                                    Right(stdCanal, Len(stdCanal) - (Len(stdDato) + 1))
                                    Exit For
                                Else
                                    stdDato &= stdCaracterControl
                                End If
                            Next
                            If stdDato.ToUpper = stdNombreTabla.ToUpper Then
                                ' DirectCast requires the object to be a DateTimePicker or derived
                                ' from it. A control of another type whose class is also named
                                ' DateTimePicker throws InvalidCastException here, which the
                                ' handler reports in a message box. Setting Enabled through the
                                ' cast has the same effect as setting it on the Control reference.
                                DirectCast(stdControlSelected, DateTimePicker).Enabled = stdBAccion
                            End If

                        End If
                        stdDato = ""

                        Return True
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' CHECKBOX also cuts with Right. Tag "XXXXXXXXXXPAYMENTS@PAID" (23 characters)
                ' gives "PAYMENTS@PAID" and the name "PAYMENTS". With stdNombreTabla "Payments"
                ' and stdBAccion False, the check box is disabled and its Checked value is left as
                ' it is.
                Case "CHECKBOX"
                    Dim stdCaracterControl As Char
                    Try
                        If Len(stdControlSelected.Tag) > 10 Then
                            stdCanal = Right(stdControlSelected.Tag, Len(stdControlSelected.Tag) - 10)
                            For Each stdCaracterControl In stdCanal
                                If stdCaracterControl = "@" Then
                                    Right(stdCanal, Len(stdCanal) - (Len(stdDato) + 1))
                                    Exit For
                                Else
                                    stdDato &= stdCaracterControl
                                End If
                            Next
                            If stdDato.ToUpper = stdNombreTabla.ToUpper Then
                                ' The cast throws InvalidCastException for a control whose class
                                ' is named CheckBox but is not a CheckBox, and Enabled is then not
                                ' set.
                                Dim stdCheck As CheckBox = DirectCast(stdControlSelected, CheckBox)
                                stdControlSelected.Enabled = stdBAccion
                            End If

                        End If
                        stdDato = ""

                        Return True
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' RADIOBUTTON works like CHECKBOX: the tag is cut with Right, a cast runs before
                ' Enabled is set, and True is returned even for short tags. Only Enabled changes;
                ' which button in a group is checked stays the same.
                Case "RADIOBUTTON"
                    Dim stdCaracterControl As Char
                    Try
                        If Len(stdControlSelected.Tag) > 10 Then
                            stdCanal = Right(stdControlSelected.Tag, Len(stdControlSelected.Tag) - 10)
                            For Each stdCaracterControl In stdCanal
                                If stdCaracterControl = "@" Then
                                    Right(stdCanal, Len(stdCanal) - (Len(stdDato) + 1))
                                    Exit For
                                Else
                                    stdDato &= stdCaracterControl
                                End If
                            Next
                            If stdDato.ToUpper = stdNombreTabla.ToUpper Then
                                Dim stdCheck As RadioButton = DirectCast(stdControlSelected, RadioButton)
                                stdControlSelected.Enabled = stdBAccion
                            End If

                        End If
                        stdDato = ""

                        Return True
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try

                ' This branch and every branch after it, down to BUTTON, follow the TEXTBOX
                ' pattern: Trim then Mid, True only inside the length check, and Nothing for tags
                ' of 10 characters or fewer.
                Case "TEXTBOXEXT"
                    Dim stdCaracterControl As Char
                    Try
                        If Len(stdControlSelected.Tag) > 10 Then
                            stdCanal = Mid(Trim(stdControlSelected.Tag), 11)
                            For Each stdCaracterControl In stdCanal
                                If stdCaracterControl = "@" Then
                                    Right(stdCanal, Len(stdCanal) - (Len(stdDato) + 1))
                                    Exit For
                                Else
                                    stdDato &= stdCaracterControl
                                End If
                            Next
                            If stdDato.ToUpper = stdNombreTabla.ToUpper Then
                                stdControlSelected.Enabled = stdBAccion
                            End If
                            stdDato = ""

                            Return True
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' The class name must match exactly, so a currency box whose class is named
                ' differently falls through to Nothing. Tag "0000000000INVOICES@TOTAL" yields
                ' "INVOICES".
                Case "CURRENCYTEXTBOX"
                    Dim stdCaracterControl As Char
                    Try
                        If Len(stdControlSelected.Tag) > 10 Then
                            stdCanal = Mid(Trim(stdControlSelected.Tag), 11)
                            For Each stdCaracterControl In stdCanal
                                If stdCaracterControl = "@" Then
                                    Right(stdCanal, Len(stdCanal) - (Len(stdDato) + 1))
                                    Exit For
                                Else
                                    stdDato &= stdCaracterControl
                                End If
                            Next
                            If stdDato.ToUpper = stdNombreTabla.ToUpper Then
                                stdControlSelected.Enabled = stdBAccion
                            End If
                            stdDato = ""

                            Return True
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' Tag "0000000000RATES" has no "@", so the whole remainder "RATES" is the name,
                ' and it matches stdNombreTabla "rates".
                Case "PERCENTTEXTBOX"
                    Dim stdCaracterControl As Char
                    Try
                        If Len(stdControlSelected.Tag) > 10 Then
                            stdCanal = Mid(Trim(stdControlSelected.Tag), 11)
                            For Each stdCaracterControl In stdCanal
                                If stdCaracterControl = "@" Then
                                    Right(stdCanal, Len(stdCanal) - (Len(stdDato) + 1))
                                    Exit For
                                Else
                                    stdDato &= stdCaracterControl
                                End If
                            Next
                            If stdDato.ToUpper = stdNombreTabla.ToUpper Then
                                stdControlSelected.Enabled = stdBAccion
                            End If
                            stdDato = ""

                            Return True
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' A tag of exactly 10 characters fails the > 10 test, so the box is never switched
                ' and the call returns Nothing. An 11-character tag yields a one-character name.
                Case "MASKEDEDITBOX"
                    Dim stdCaracterControl As Char
                    Try
                        If Len(stdControlSelected.Tag) > 10 Then
                            stdCanal = Mid(Trim(stdControlSelected.Tag), 11)
                            For Each stdCaracterControl In stdCanal
                                If stdCaracterControl = "@" Then
                                    Right(stdCanal, Len(stdCanal) - (Len(stdDato) + 1))
                                    Exit For
                                Else
                                    stdDato &= stdCaracterControl
                                End If
                            Next
                            If stdDato.ToUpper = stdNombreTabla.ToUpper Then
                                stdControlSelected.Enabled = stdBAccion
                            End If
                            stdDato = ""

                            Return True
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' With Tag "0000000000@TOTAL" the remainder starts with "@", so the loop stops at
                ' once and the comparison runs against an empty name; no non-empty stdNombreTabla
                ' matches it.
                Case "CURRENCYEDIT"
                    Dim stdCaracterControl As Char
                    Try
                        If Len(stdControlSelected.Tag) > 10 Then
                            stdCanal = Mid(Trim(stdControlSelected.Tag), 11)
                            For Each stdCaracterControl In stdCanal
                                If stdCaracterControl = "@" Then
                                    Right(stdCanal, Len(stdCanal) - (Len(stdDato) + 1))
                                    Exit For
                                Else
                                    stdDato &= stdCaracterControl
                                End If
                            Next
                            If stdDato.ToUpper = stdNombreTabla.ToUpper Then
                                stdControlSelected.Enabled = stdBAccion
                            End If
                            stdDato = ""

                            Return True
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' Unlike the COMBOBOX branch, this one trims the tag, so "0000000000ORDERS " with
                ' a trailing space still matches "ORDERS" here.
                Case "COMBOBOXBASE"
                    Dim stdCaracterControl As Char
                    Try
                        If Len(stdControlSelected.Tag) > 10 Then
                            stdCanal = Mid(Trim(stdControlSelected.Tag), 11)
                            For Each stdCaracterControl In stdCanal
                                If stdCaracterControl = "@" Then
                                    Right(stdCanal, Len(stdCanal) - (Len(stdDato) + 1))
                                    Exit For
                                Else
                                    stdDato &= stdCaracterControl
                                End If
                            Next
                            If stdDato.ToUpper = stdNombreTabla.ToUpper Then
                                stdControlSelected.Enabled = stdBAccion
                            End If
                            stdDato = ""

                            Return True
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' Only Enabled is touched; the list contents and the selected item stay as they
                ' are.
                Case "COMBODROPDOWN"
                    Dim stdCaracterControl As Char
                    Try
                        If Len(stdControlSelected.Tag) > 10 Then
                            stdCanal = Mid(Trim(stdControlSelected.Tag), 11)
                            For Each stdCaracterControl In stdCanal
                                If stdCaracterControl = "@" Then
                                    Right(stdCanal, Len(stdCanal) - (Len(stdDato) + 1))
                                    Exit For
                                Else
                                    stdDato &= stdCaracterControl
                                End If
                            Next
                            If stdDato.ToUpper = stdNombreTabla.ToUpper Then
                                stdControlSelected.Enabled = stdBAccion
                            End If
                            stdDato = ""

                            Return True
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' The whole name is compared, not a prefix: stdNombreTabla "ORDER" does not match
                ' a tag naming "ORDERS".
                Case "COMBOBOXADV"
                    Dim stdCaracterControl As Char
                    Try
                        If Len(stdControlSelected.Tag) > 10 Then
                            stdCanal = Mid(Trim(stdControlSelected.Tag), 11)
                            For Each stdCaracterControl In stdCanal
                                If stdCaracterControl = "@" Then
                                    Right(stdCanal, Len(stdCanal) - (Len(stdDato) + 1))
                                    Exit For
                                Else
                                    stdDato &= stdCaracterControl
                                End If
                            Next
                            If stdDato.ToUpper = stdNombreTabla.ToUpper Then
                                stdControlSelected.Enabled = stdBAccion
                            End If
                            stdDato = ""

                            Return True
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' Setting Enabled raises the control's EnabledChanged event. An exception thrown
                ' by its handlers reaches the message box below instead of the caller, and the
                ' call then returns Nothing.
                Case "COMBOBOXAUTOCOMPLETE"
                    Dim stdCaracterControl As Char
                    Try
                        If Len(stdControlSelected.Tag) > 10 Then
                            stdCanal = Mid(Trim(stdControlSelected.Tag), 11)
                            For Each stdCaracterControl In stdCanal
                                If stdCaracterControl = "@" Then
                                    Right(stdCanal, Len(stdCanal) - (Len(stdDato) + 1))
                                    Exit For
                                Else
                                    stdDato &= stdCaracterControl
                                End If
                            Next
                            If stdDato.ToUpper = stdNombreTabla.ToUpper Then
                                stdControlSelected.Enabled = stdBAccion
                            End If
                            stdDato = ""

                            Return True
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' Text after the first "@" is ignored, so Tag "0000000000ORDERS@CODE@NAME" still
                ' yields "ORDERS".
                Case "MULTICOLUMNCOMBOBOX"
                    Dim stdCaracterControl As Char
                    Try
                        If Len(stdControlSelected.Tag) > 10 Then
                            stdCanal = Mid(Trim(stdControlSelected.Tag), 11)
                            For Each stdCaracterControl In stdCanal
                                If stdCaracterControl = "@" Then
                                    Right(stdCanal, Len(stdCanal) - (Len(stdDato) + 1))
                                    Exit For
                                Else
                                    stdDato &= stdCaracterControl
                                End If
                            Next
                            If stdDato.ToUpper = stdNombreTabla.ToUpper Then
                                stdControlSelected.Enabled = stdBAccion
                            End If
                            stdDato = ""

                            Return True
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' Unlike DATETIMEPICKER, this branch makes no cast and trims the tag before
                ' cutting it.
                Case "DATETIMEPICKERADV"
                    Dim stdCaracterControl As Char
                    Try
                        If Len(stdControlSelected.Tag) > 10 Then
                            stdCanal = Mid(Trim(stdControlSelected.Tag), 11)
                            For Each stdCaracterControl In stdCanal
                                If stdCaracterControl = "@" Then
                                    Right(stdCanal, Len(stdCanal) - (Len(stdDato) + 1))
                                    Exit For
                                Else
                                    stdDato &= stdCaracterControl
                                End If
                            Next
                            If stdDato.ToUpper = stdNombreTabla.ToUpper Then
                                stdControlSelected.Enabled = stdBAccion
                            End If
                            stdDato = ""

                            Return True
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' This works like CHECKBOX but without the cast and with trimming; the checked
                ' state is never read or changed.
                Case "CHECKBOXADV"
                    Dim stdCaracterControl As Char
                    Try
                        If Len(stdControlSelected.Tag) > 10 Then
                            stdCanal = Mid(Trim(stdControlSelected.Tag), 11)
                            For Each stdCaracterControl In stdCanal
                                If stdCaracterControl = "@" Then
                                    Right(stdCanal, Len(stdCanal) - (Len(stdDato) + 1))
                                    Exit For
                                Else
                                    stdDato &= stdCaracterControl
                                End If
                            Next
                            If stdDato.ToUpper = stdNombreTabla.ToUpper Then
                                stdControlSelected.Enabled = stdBAccion
                            End If
                            stdDato = ""

                            Return True
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' True is returned after the comparison even when the names differ, as in every
                ' branch that reaches its Return.
                Case "RADIOBUTTONADV"
                    Dim stdCaracterControl As Char
                    Try
                        If Len(stdControlSelected.Tag) > 10 Then
                            stdCanal = Mid(Trim(stdControlSelected.Tag), 11)
                            For Each stdCaracterControl In stdCanal
                                If stdCaracterControl = "@" Then
                                    Right(stdCanal, Len(stdCanal) - (Len(stdDato) + 1))
                                    Exit For
                                Else
                                    stdDato &= stdCaracterControl
                                End If
                            Next
                            If stdDato.ToUpper = stdNombreTabla.ToUpper Then
                                stdControlSelected.Enabled = stdBAccion
                            End If
                            stdDato = ""

                            Return True
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' Only this control's Enabled property is set here; controls it hosts are not
                ' passed through this function.
                Case "NAVIGATIONVIEW"
                    Dim stdCaracterControl As Char
                    Try
                        If Len(stdControlSelected.Tag) > 10 Then
                            stdCanal = Mid(Trim(stdControlSelected.Tag), 11)
                            For Each stdCaracterControl In stdCanal
                                If stdCaracterControl = "@" Then
                                    Right(stdCanal, Len(stdCanal) - (Len(stdDato) + 1))
                                    Exit For
                                Else
                                    stdDato &= stdCaracterControl
                                End If
                            Next
                            If stdDato.ToUpper = stdNombreTabla.ToUpper Then
                                stdControlSelected.Enabled = stdBAccion
                            End If
                            stdDato = ""

                            Return True
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' Tag "0000000000SHIFTS@" yields "SHIFTS"; the "@" ends the loop even though
                ' nothing follows it.
                Case "MONTHCALENDARADV"
                    Dim stdCaracterControl As Char
                    Try
                        If Len(stdControlSelected.Tag) > 10 Then
                            stdCanal = Mid(Trim(stdControlSelected.Tag), 11)
                            For Each stdCaracterControl In stdCanal
                                If stdCaracterControl = "@" Then
                                    Right(stdCanal, Len(stdCanal) - (Len(stdDato) + 1))
                                    Exit For
                                Else
                                    stdDato &= stdCaracterControl
                                End If
                            Next
                            If stdDato.ToUpper = stdNombreTabla.ToUpper Then
                                stdControlSelected.Enabled = stdBAccion
                            End If
                            stdDato = ""

                            Return True
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' ToUpper runs on both sides, so a mixed-case tag such as "0000000000Fonts"
                ' matches stdNombreTabla "FONTS".
                Case "FONTCOMBOBOX"
                    Dim stdCaracterControl As Char
                    Try
                        If Len(stdControlSelected.Tag) > 10 Then
                            stdCanal = Mid(Trim(stdControlSelected.Tag), 11)
                            For Each stdCaracterControl In stdCanal
                                If stdCaracterControl = "@" Then
                                    Right(stdCanal, Len(stdCanal) - (Len(stdDato) + 1))
                                    Exit For
                                Else
                                    stdDato &= stdCaracterControl
                                End If
                            Next
                            If stdDato.ToUpper = stdNombreTabla.ToUpper Then
                                stdControlSelected.Enabled = stdBAccion
                            End If
                            stdDato = ""

                            Return True
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' The length check counts the raw characters of the tag, while the cut counts from
                ' its first non-space character.
                Case "FONTLISTBOX"
                    Dim stdCaracterControl As Char
                    Try
                        If Len(stdControlSelected.Tag) > 10 Then
                            stdCanal = Mid(Trim(stdControlSelected.Tag), 11)
                            For Each stdCaracterControl In stdCanal
                                If stdCaracterControl = "@" Then
                                    Right(stdCanal, Len(stdCanal) - (Len(stdDato) + 1))
                                    Exit For
                                Else
                                    stdDato &= stdCaracterControl
                                End If
                            Next
                            If stdDato.ToUpper = stdNombreTabla.ToUpper Then
                                stdControlSelected.Enabled = stdBAccion
                            End If
                            stdDato = ""

                            Return True
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' Setting Enabled to the value it already has changes nothing visible, but the
                ' call still returns True after a successful parse.
                Case "TRACKBAREX"
                    Dim stdCaracterControl As Char
                    Try
                        If Len(stdControlSelected.Tag) > 10 Then
                            stdCanal = Mid(Trim(stdControlSelected.Tag), 11)
                            For Each stdCaracterControl In stdCanal
                                If stdCaracterControl = "@" Then
                                    Right(stdCanal, Len(stdCanal) - (Len(stdDato) + 1))
                                    Exit For
                                Else
                                    stdDato &= stdCaracterControl
                                End If
                            Next
                            If stdDato.ToUpper = stdNombreTabla.ToUpper Then
                                stdControlSelected.Enabled = stdBAccion
                            End If
                            stdDato = ""

                            Return True
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' The Select runs at most one branch per call, and Return True ends the call at
                ' once.
                Case "DOMAINUPDOWNEXT"
                    Dim stdCaracterControl As Char
                    Try
                        If Len(stdControlSelected.Tag) > 10 Then
                            stdCanal = Mid(Trim(stdControlSelected.Tag), 11)
                            For Each stdCaracterControl In stdCanal
                                If stdCaracterControl = "@" Then
                                    Right(stdCanal, Len(stdCanal) - (Len(stdDato) + 1))
                                    Exit For
                                Else
                                    stdDato &= stdCaracterControl
                                End If
                            Next
                            If stdDato.ToUpper = stdNombreTabla.ToUpper Then
                                stdControlSelected.Enabled = stdBAccion
                            End If
                            stdDato = ""

                            Return True
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' Each call handles one control and one table name, so switching several controls
                ' takes one call per control.
                Case "COLORUICONTROL"
                    Dim stdCaracterControl As Char
                    Try
                        If Len(stdControlSelected.Tag) > 10 Then
                            stdCanal = Mid(Trim(stdControlSelected.Tag), 11)
                            For Each stdCaracterControl In stdCanal
                                If stdCaracterControl = "@" Then
                                    Right(stdCanal, Len(stdCanal) - (Len(stdDato) + 1))
                                    Exit For
                                Else
                                    stdDato &= stdCaracterControl
                                End If
                            Next
                            If stdDato.ToUpper = stdNombreTabla.ToUpper Then
                                stdControlSelected.Enabled = stdBAccion
                            End If
                            stdDato = ""

                            Return True
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' A text box shown inside a grid is matched only by its own class name; a DATAGRID
                ' control itself is left unchanged by its empty branch.
                Case "GRIDAWARETEXTBOX"
                    Dim stdCaracterControl As Char
                    Try
                        If Len(stdControlSelected.Tag) > 10 Then
                            stdCanal = Mid(Trim(stdControlSelected.Tag), 11)
                            For Each stdCaracterControl In stdCanal
                                If stdCaracterControl = "@" Then
                                    Right(stdCanal, Len(stdCanal) - (Len(stdDato) + 1))
                                    Exit For
                                Else
                                    stdDato &= stdCaracterControl
                                End If
                            Next
                            If stdDato.ToUpper = stdNombreTabla.ToUpper Then
                                stdControlSelected.Enabled = stdBAccion
                            End If
                            stdDato = ""

                            Return True
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try
                ' Buttons use the same tag format, so a button tagged with a table name is
                ' switched together with the input controls for that table.
                Case "BUTTON"
                    Dim stdCaracterControl As Char
                    Try
                        If Len(stdControlSelected.Tag) > 10 Then
                            stdCanal = Mid(Trim(stdControlSelected.Tag), 11)
                            For Each stdCaracterControl In stdCanal
                                If stdCaracterControl = "@" Then
                                    Right(stdCanal, Len(stdCanal) - (Len(stdDato) + 1))
                                    Exit For
                                Else
                                    stdDato &= stdCaracterControl
                                End If
                            Next
                            If stdDato.ToUpper = stdNombreTabla.ToUpper Then
                                stdControlSelected.Enabled = stdBAccion
                            End If
                            stdDato = ""

                            Return True
                        End If
                    Catch ex As Exception
                        MsgBox(Err.Description)
                    End Try

            End Select
        Catch ex As Exception
        End Try
        ' This line is reached after a branch error, an unlisted class name, an empty branch, a
        ' short tag in a Mid-based branch, or any exception caught by the outer handler.
        Return Nothing
    End Function

End Module
