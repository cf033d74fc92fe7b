' Merges a second set of parallel required-modifier arrays, the ones whose names end in _End, into
' the main parallel arrays that the form shares. The two sets then form one list. The method walks
' the _End arrays by index and keeps only entries whose minimum-item value is above zero. For each
' kept entry it grows every main array together with ReDim Preserve and fills one slot field by
' field. Each field falls back to a default when its source is empty or cannot be read. A numeric
' step marker is carried into the error boxes to show how far the work got.
Imports MySql.Data.MySqlClient

Partial Public Class frmLanneRo
#Region "COMBO MOD REQUIRED VARIABLES - Connect via a Modifiers Minumumments table to be able to flag, but ask in order as setup on POS Micros for the required selections"

    ''' <summary>
    ''' The same index addresses all eleven main arrays, so this method resizes them together and
    ''' writes one slot in each for every kept entry.
    ''' </summary>
    Public Sub UnifyDividedArrayComboRequiredMicros()
        Dim vlngUBoundMin As Integer
        Dim vlngUBoundMin_End As Integer
        ' Step marker that is updated before each stage. Only the two message boxes read it, where
        ' it tells which stage was running when an error was raised.
        Dim vlngErrResumeFromHere As Integer
        Dim vboolDoesItExists As Boolean = False
        Dim vlngTotalModifiers As Integer = 0

        Try
            Try
                ' If the main array cannot be measured, the error is swallowed and the value stays
                ' at 0.
                vlngUBoundMin = UBound(vlngModifiersMinumumItem)
            Catch ex As Exception

            End Try

            Try
                vlngUBoundMin_End = UBound(vlngModifiersMinumumItem_End)
            Catch ex As Exception
                ' Err number 9 is the Visual Basic subscript-out-of-range error. Setting -1 makes
                ' the guard below skip the whole merge.
                If Err.Number = 9 Then
                    vlngUBoundMin_End = -1
                End If
            End Try

            vlngErrResumeFromHere = 2
            vlngTotalModifiers = 0

            ' Copying needs an upper bound of at least 1. A missing _End array, or one with a
            ' single element at index 0, copies nothing. When copying does run, index 0 is
            ' included in the loop.
            If vlngUBoundMin_End > 0 Then
                Try
                    vlngErrResumeFromHere = 3
                    For intEachCopy = 0 To vlngUBoundMin_End

                        Try
                            vlngErrResumeFromHere = 4
                            ' Only entries with a positive minimum value are appended. Zero or
                            ' negative entries leave the main arrays unchanged.
                            If vlngModifiersMinumumItem_End(intEachCopy) > 0 Then

                                vlngErrResumeFromHere = 5
                                vboolDoesItExists = False
                                'Find out if stored in array with meal modifiers
                                Try
                                    vlngErrResumeFromHere = 6
                                    ' The main array is measured again for every kept entry, so
                                    ' each append starts from the size left by the previous one.
                                    vlngTotalModifiers = UBound(vlngModifiersMinumumItem)
                                Catch ex As Exception
                                    'Just need to catch this error and let this routine continue
                                    vboolDoesItExists = True
                                    ' This branch covers the main array not being allocated yet.
                                    ' With error 9 the count starts at 1, so the arrays are
                                    ' created with indices 0 and 1, and the entry lands at index
                                    ' 0. Any other error adds 1 to the count left from the
                                    ' previous pass.
                                    If Err.Number = 9 Then
                                        vlngTotalModifiers = 1
                                    Else
                                        vlngTotalModifiers = vlngTotalModifiers + 1
                                    End If
                                End Try

                                ' The flag is already True when the catch has set the count, which
                                ' stops 1 from being added twice.
                                If vboolDoesItExists = False Then
                                    vlngTotalModifiers = vlngTotalModifiers + 1
                                End If

                                vlngErrResumeFromHere = 8
                                ' All eleven arrays get the same upper bound so one index stays
                                ' valid across them, and Preserve keeps their earlier contents.
                                ' Example: a main upper bound of 3 makes the count 4. The arrays
                                ' grow to indices 0 to 4, and the entry is written at index 3
                                ' (count minus one). The new top slot 4 keeps its default value.
                                ReDim Preserve vlngModifiersMinumumItem(vlngTotalModifiers)
                                ReDim Preserve vlngModifiersRequiredItemIdMin(vlngTotalModifiers)
                                ReDim Preserve vstrModifiersRequiredRndDocMin(vlngTotalModifiers)
                                ReDim Preserve vlngModifiersRequiredModNameMin(vlngTotalModifiers)
                                ReDim Preserve vlngModifiersRequiredGroupIdMin(vlngTotalModifiers)
                                ReDim Preserve vlngModifiersRowCountItemSelMin(vlngTotalModifiers)

                                ReDim Preserve vboolModifierRequiredAddedMin(vlngTotalModifiers)
                                ReDim Preserve vlngModifierRequiredCompletedMin(vlngTotalModifiers)
                                ReDim Preserve vboolModifierRequiredDisplayedMin(vlngTotalModifiers)
                                ReDim Preserve vboolModifierRequiredDeletedMin(vlngTotalModifiers)
                                ReDim Preserve vlngComboModTypeRequiredItemIdMin(vlngTotalModifiers)

                                Try
                                    If String.IsNullOrEmpty(vlngModifiersRequiredModNameMin(vlngTotalModifiers - 1).ToString) = False Then
                                        Dim vlngTest As String = ""
                                        vlngTest = vlngModifiersRequiredModNameMin(vlngTotalModifiers - 1)
                                    End If
                                Catch ex As Exception

                                End Try
                                vlngErrResumeFromHere = 9
                                ' The blocks from here on follow one pattern. An element whose
                                ' ToString is empty gets the default. A Nothing element, or an
                                ' _End array shorter than the loop index, throws, and the catch
                                ' writes the same default. Because of this, every field of the
                                ' target slot is always set and a bad field never stops the entry.
                                Try
                                    If String.IsNullOrEmpty(vboolModifierRequiredDeletedMin_End(intEachCopy).ToString) = False Then
                                        vlngErrResumeFromHere = 10
                                        vboolModifierRequiredDeletedMin(vlngTotalModifiers - 1) = vboolModifierRequiredDeletedMin_End(intEachCopy)
                                    Else
                                        vboolModifierRequiredDeletedMin(vlngTotalModifiers - 1) = False
                                    End If
                                Catch ex As Exception
                                    vboolModifierRequiredDeletedMin(vlngTotalModifiers - 1) = False
                                End Try
                                vlngErrResumeFromHere = 11
                                Try
                                    ' The displayed flag defaults to False, the same as the
                                    ' deleted flag above.
                                    If String.IsNullOrEmpty(vboolModifierRequiredDisplayedMin_End(intEachCopy).ToString) = False Then
                                        vboolModifierRequiredDisplayedMin(vlngTotalModifiers - 1) = vboolModifierRequiredDisplayedMin_End(intEachCopy)
                                    Else
                                        vboolModifierRequiredDisplayedMin(vlngTotalModifiers - 1) = False
                                    End If
                                Catch ex As Exception
                                    vboolModifierRequiredDisplayedMin(vlngTotalModifiers - 1) = False
                                End Try

                                vlngErrResumeFromHere = 12
                                Try
                                    ' The item id is stored as text, so its default is an empty
                                    ' string rather than 0.
                                    If String.IsNullOrEmpty(vlngModifiersRequiredItemIdMin_End(intEachCopy).ToString) = False Then
                                        vlngModifiersRequiredItemIdMin(vlngTotalModifiers - 1) = vlngModifiersRequiredItemIdMin_End(intEachCopy)
                                    Else
                                        vlngModifiersRequiredItemIdMin(vlngTotalModifiers - 1) = ""
                                    End If
                                Catch ex As Exception
                                    vlngModifiersRequiredItemIdMin(vlngTotalModifiers - 1) = ""
                                End Try

                                vlngErrResumeFromHere = 13
                                Try
                                    ' This field and the two after it default to an empty string
                                    ' when no source value is available.
                                    If String.IsNullOrEmpty(vstrModifiersRequiredRndDocMin_End(intEachCopy).ToString) = False Then
                                        vstrModifiersRequiredRndDocMin(vlngTotalModifiers - 1) = vstrModifiersRequiredRndDocMin_End(intEachCopy)
                                    Else
                                        vstrModifiersRequiredRndDocMin(vlngTotalModifiers - 1) = ""
                                    End If
                                Catch ex As Exception
                                    vstrModifiersRequiredRndDocMin(vlngTotalModifiers - 1) = ""
                                End Try

                                vlngErrResumeFromHere = 13
                                Try
                                    If String.IsNullOrEmpty(vlngModifiersRequiredModNameMin_End(intEachCopy).ToString) = False Then
                                        vlngModifiersRequiredModNameMin(vlngTotalModifiers - 1) = vlngModifiersRequiredModNameMin_End(intEachCopy)
                                    Else
                                        vlngModifiersRequiredModNameMin(vlngTotalModifiers - 1) = ""
                                    End If
                                Catch ex As Exception
                                    vlngModifiersRequiredModNameMin(vlngTotalModifiers - 1) = ""
                                End Try

                                vlngErrResumeFromHere = 14
                                Try
                                    If String.IsNullOrEmpty(vlngModifiersRequiredGroupIdMin_End(intEachCopy).ToString) = False Then
                                        vlngModifiersRequiredGroupIdMin(vlngTotalModifiers - 1) = vlngModifiersRequiredGroupIdMin_End(intEachCopy)
                                    Else
                                        vlngModifiersRequiredGroupIdMin(vlngTotalModifiers - 1) = ""
                                    End If
                                Catch ex As Exception
                                    vlngModifiersRequiredGroupIdMin(vlngTotalModifiers - 1) = ""
                                End Try

                                vlngErrResumeFromHere = 15
                                Try
                                    ' The combo type id is numeric, and 0 is its default.
                                    If String.IsNullOrEmpty(vlngComboModTypeRequiredItemIdMin_End(intEachCopy).ToString) = False Then
                                        vlngComboModTypeRequiredItemIdMin(vlngTotalModifiers - 1) = vlngComboModTypeRequiredItemIdMin_End(intEachCopy)
                                    Else
                                        vlngComboModTypeRequiredItemIdMin(vlngTotalModifiers - 1) = 0
                                    End If
                                Catch ex As Exception
                                    vlngComboModTypeRequiredItemIdMin(vlngTotalModifiers - 1) = 0
                                End Try

                                vlngErrResumeFromHere = 16
                                Try
                                    ' The added flag defaults to False.
                                    If String.IsNullOrEmpty(vboolModifierRequiredAddedMin_End(intEachCopy).ToString) = False Then
                                        vboolModifierRequiredAddedMin(vlngTotalModifiers - 1) = vboolModifierRequiredAddedMin_End(intEachCopy)
                                    Else
                                        vboolModifierRequiredAddedMin(vlngTotalModifiers - 1) = False
                                    End If
                                Catch ex As Exception
                                    vboolModifierRequiredAddedMin(vlngTotalModifiers - 1) = False
                                End Try

                                vlngErrResumeFromHere = 17
                                Try
                                    ' The completed value defaults to 0.
                                    If String.IsNullOrEmpty(vlngModifierRequiredCompletedMin_End(intEachCopy).ToString) = False Then
                                        vlngModifierRequiredCompletedMin(vlngTotalModifiers - 1) = vlngModifierRequiredCompletedMin_End(intEachCopy)
                                    Else
                                        vlngModifierRequiredCompletedMin(vlngTotalModifiers - 1) = 0
                                    End If
                                Catch ex As Exception
                                    vlngModifierRequiredCompletedMin(vlngTotalModifiers - 1) = 0
                                End Try

                                vlngErrResumeFromHere = 18
                                Try
                                    ' The guard above already requires a positive value here, so
                                    ' the copy branch is the one normally taken. 1 is the fallback
                                    ' when the read fails.
                                    If String.IsNullOrEmpty(vlngModifiersMinumumItem_End(intEachCopy).ToString) = False Then
                                        vlngModifiersMinumumItem(vlngTotalModifiers - 1) = vlngModifiersMinumumItem_End(intEachCopy)
                                    Else
                                        vlngModifiersMinumumItem(vlngTotalModifiers - 1) = 1
                                    End If
                                Catch ex As Exception
                                    vlngModifiersMinumumItem(vlngTotalModifiers - 1) = 1
                                End Try

                                vlngErrResumeFromHere = 19
                                Try
                                    ' The row-count value is written as text, with an empty string
                                    ' as its default.
                                    If String.IsNullOrEmpty(vlngModifiersRowCountItemSelMin_End(intEachCopy).ToString) = False Then
                                        vlngModifiersRowCountItemSelMin(vlngTotalModifiers - 1) = vlngModifiersRowCountItemSelMin_End(intEachCopy)
                                    Else
                                        vlngModifiersRowCountItemSelMin(vlngTotalModifiers - 1) = ""
                                    End If
                                Catch ex As Exception
                                    vlngModifiersRowCountItemSelMin(vlngTotalModifiers - 1) = ""
                                End Try

                                ' Step 20 marks that every field of this entry was written.
                                vlngErrResumeFromHere = 20
                            End If
                        Catch ex As Exception
                            ' A failure inside one entry shows this box with the step marker, and
                            ' the loop then carries on with the next index.
                            MsgBox("Error #" & "467569" & " " & Err.Description & ". Please contact your system manager. " & vlngErrResumeFromHere)
                        End Try
                    Next
                Catch ex As Exception
                    ' A failure outside the per-entry block ends the whole loop. Entries appended
                    ' before it stay in the main arrays.
                    MsgBox("Error #" & "467570" & " " & Err.Description & ". Please contact your system manager. " & vlngErrResumeFromHere)
                End Try
            End If
        Catch ex As Exception

        End Try
    End Sub

#End Region

End Class
