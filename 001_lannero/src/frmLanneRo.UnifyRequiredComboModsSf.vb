' Merges the records held in a set of parallel "_End" arrays into the matching parallel "Min"
' arrays on the form, so that the two sets become one list. The one method reads the upper bounds
' of both sets and then walks every _End index. For each record whose minimum-item value is above
' zero, it uses ReDim Preserve to grow all eleven target arrays to the same new upper bound. It
' then copies the eleven fields into one slot, putting a fixed default in place of any value that
' is empty or cannot be read. All of these arrays are form-level state that other code shares.
' Progress appears in modal message boxes along with a numeric stage code.
Partial Public Class frmLanneRo
    Inherits Form

#Region "Variable Declarations"
    'Unified Arrays (End)

#End Region

    ''' <summary>
    ''' Reads and writes only form-level arrays and returns nothing. Its only visible effect is the
    ''' changed "Min" arrays plus the message boxes it shows along the way.
    ''' </summary>
    Public Sub UnifyDividedArrayComboRequiredMicrosSf()
        'Divided Required Arrays for different coms
        Dim vbyteError As Integer = 0
        ' Never changed after this line. It only appears in a diagnostic message.
        Dim vlngStart As Integer = 0
        ' Only shown in a message box. The append position is taken again from the target array
        ' inside the loop, so this value takes no part in placement.
        Dim vlngBase As Integer = 0
        Dim vlngEnd As Integer = 0
        Dim vlngCount As Integer = 0
        Dim vboolError As Boolean = False
        Dim vlngNewPosition As Integer = 0
        ' Holds the mod-name value found in the slot about to be written, read before the copy
        ' overwrites it, so the message shows the earlier content.
        Dim vlngModToType As String = ""

        'Adding content Divided arrays
        Try
            Try

                ' If UBound throws and Err.Number is 9, the base becomes -1. Any other error
                ' leaves it at 0.
                vlngBase = UBound(vlngModifiersMinumumItem, 1)
            Catch ex As Exception
                If Err.Number = 9 Then
                    vlngBase = -1
                End If
            End Try
            MsgBox("Unifying records on base " & vlngBase)
            Try

                ' Gets the last index of the source set. The same Err.Number 9 rule gives -1, and
                ' other errors leave 0.
                vlngEnd = UBound(vlngModifiersMinumumItem_End, 1)
            Catch ex As Exception
                If Err.Number = 9 Then
                    vlngEnd = -1
                End If
            End Try
            vbyteError = 2
            vlngNewPosition = 0
            MsgBox("Unifying max " & vlngEnd)
            ' Merging only runs when the source upper bound is at least 1. With an upper bound of
            ' 0 or -1, nothing is copied.
            If vlngEnd > 0 Then
                MsgBox("intMax > 0 going to display " & vlngStart & " end " & vlngEnd)
                Try
                    vbyteError = 3
                    ' The loop bound is taken from the minimum-item _End array. The other _End
                    ' arrays may be shorter, and their reads are guarded one by one below.
                    For vlngCount = 0 To vlngEnd
                        ' This per-record handler lets a failure in one record show a message and
                        ' then go on to the next index.
                        Try
                            vbyteError = 4
                            ' Records with a minimum-item value of 0 or less are skipped and are
                            ' not appended.
                            If vlngModifiersMinumumItem_End(vlngCount) > 0 Then
                                vbyteError = 5
                                vboolError = False
                                Try
                                    vbyteError = 6
                                    ' Takes the target's current upper bound, for example 3. That
                                    ' becomes 4 below, all eleven arrays are resized to upper
                                    ' bound 4, and the fields are written at index 3.
                                    vlngNewPosition = UBound(vlngModifiersMinumumItem, 1)
                                Catch ex As Exception
                                    vboolError = True
                                    ' With Err.Number 9 the position becomes 1, so the arrays are
                                    ' sized to upper bound 1 and the record goes to index 0. Any
                                    ' other error increments the last position used.
                                    If Err.Number = 9 Then
                                        vlngNewPosition = 1
                                    Else
                                        vlngNewPosition = vlngNewPosition + 1
                                    End If
                                End Try
                                ' The increment only applies when UBound succeeded, because both
                                ' error paths above have already set their own position.
                                If vboolError = False Then
                                    vlngNewPosition = vlngNewPosition + 1
                                End If
                                vbyteError = 8
                                ' All eleven targets are resized to the same upper bound together,
                                ' so a given index refers to the same record in every array.
                                ' Preserve keeps the existing contents.
                                ReDim Preserve vlngModifiersMinumumItem(vlngNewPosition)
                                ReDim Preserve vlngModifiersRequiredItemIdMin(vlngNewPosition)
                                ReDim Preserve vstrModifiersRequiredRndDocMin(vlngNewPosition)
                                ReDim Preserve vlngModifiersRequiredModNameMin(vlngNewPosition)
                                ReDim Preserve vlngModifiersRequiredGroupIdMin(vlngNewPosition)
                                ReDim Preserve vlngModifiersRowCountItemSelMin(vlngNewPosition)
                                ReDim Preserve vboolModifierRequiredAddedMin(vlngNewPosition)
                                ReDim Preserve vlngModifierRequiredCompletedMin(vlngNewPosition)
                                ReDim Preserve vboolModifierRequiredDisplayedMin(vlngNewPosition)
                                ReDim Preserve vboolModifierRequiredDeletedMin(vlngNewPosition)
                                ReDim Preserve vlngComboModTypeRequiredItemIdMin(vlngNewPosition)

                                MsgBox("Records on Second to add " & vlngNewPosition)
                                Try
                                    ' Reading at vlngNewPosition - 1 after the resize cannot go
                                    ' out of range, because that index is at least 0. The guard
                                    ' still falls back to an empty string.
                                    If String.IsNullOrEmpty(vlngModifiersRequiredModNameMin(vlngNewPosition - 1).ToString) = False Then
                                        vlngModToType = vlngModifiersRequiredModNameMin(vlngNewPosition - 1)
                                    Else
                                        vlngModToType = ""
                                    End If

                                Catch ex As Exception
                                    vlngModToType = ""
                                End Try
                                MsgBox("Value in the position: " & vlngModToType)


                                vbyteError = 9
                                Try
                                    ' Each field follows the same pattern. A non-empty ToString
                                    ' result copies the value across, while an empty result or any
                                    ' exception writes the default. An exception can come from a
                                    ' shorter _End array or from calling ToString on a missing
                                    ' element.
                                    If String.IsNullOrEmpty(vboolModifierRequiredDeletedMin_End(vlngCount).ToString) = False Then
                                        vbyteError = 10
                                        vboolModifierRequiredDeletedMin(vlngNewPosition - 1) = vboolModifierRequiredDeletedMin_End(vlngCount)
                                    Else
                                        ' Boolean fields (deleted, displayed, added) default to
                                        ' False.
                                        vboolModifierRequiredDeletedMin(vlngNewPosition - 1) = False
                                    End If
                                Catch ex As Exception
                                    vboolModifierRequiredDeletedMin(vlngNewPosition - 1) = False
                                End Try
                                vbyteError = 11
                                Try
                                    If String.IsNullOrEmpty(vboolModifierRequiredDisplayedMin_End(vlngCount).ToString) = False Then
                                        vboolModifierRequiredDisplayedMin(vlngNewPosition - 1) = vboolModifierRequiredDisplayedMin_End(vlngCount)
                                    Else
                                        vboolModifierRequiredDisplayedMin(vlngNewPosition - 1) = False
                                    End If
                                Catch ex As Exception
                                    vboolModifierRequiredDisplayedMin(vlngNewPosition - 1) = False
                                End Try
                                vbyteError = 12

                                Try
                                    If String.IsNullOrEmpty(vlngModifiersRequiredItemIdMin_End(vlngCount).ToString) = False Then
                                        vlngModifiersRequiredItemIdMin(vlngNewPosition - 1) = vlngModifiersRequiredItemIdMin_End(vlngCount)
                                    Else
                                        ' Text-style fields (item id, rnd doc, mod name, group id,
                                        ' row count) default to an empty string.
                                        vlngModifiersRequiredItemIdMin(vlngNewPosition - 1) = ""
                                    End If
                                Catch ex As Exception
                                    vlngModifiersRequiredItemIdMin(vlngNewPosition - 1) = ""
                                End Try
                                vbyteError = 13
                                Try
                                    If String.IsNullOrEmpty(vstrModifiersRequiredRndDocMin_End(vlngCount).ToString) = False Then
                                        vstrModifiersRequiredRndDocMin(vlngNewPosition - 1) = vstrModifiersRequiredRndDocMin_End(vlngCount)
                                    Else
                                        vstrModifiersRequiredRndDocMin(vlngNewPosition - 1) = ""
                                    End If
                                Catch ex As Exception
                                    vstrModifiersRequiredRndDocMin(vlngNewPosition - 1) = ""
                                End Try
                                ' This repeats stage 13 from the previous block, so a message
                                ' showing 13 can come from either copy.
                                vbyteError = 13
                                Try
                                    If String.IsNullOrEmpty(vlngModifiersRequiredModNameMin_End(vlngCount).ToString) = False Then
                                        vlngModifiersRequiredModNameMin(vlngNewPosition - 1) = vlngModifiersRequiredModNameMin_End(vlngCount)
                                    Else
                                        vlngModifiersRequiredModNameMin(vlngNewPosition - 1) = ""
                                    End If
                                Catch ex As Exception
                                    vlngModifiersRequiredModNameMin(vlngNewPosition - 1) = ""
                                End Try
                                vbyteError = 14
                                Try
                                    If String.IsNullOrEmpty(vlngModifiersRequiredGroupIdMin_End(vlngCount).ToString) = False Then
                                        vlngModifiersRequiredGroupIdMin(vlngNewPosition - 1) = vlngModifiersRequiredGroupIdMin_End(vlngCount)
                                    Else
                                        vlngModifiersRequiredGroupIdMin(vlngNewPosition - 1) = ""
                                    End If
                                Catch ex As Exception
                                    vlngModifiersRequiredGroupIdMin(vlngNewPosition - 1) = ""
                                End Try
                                vbyteError = 15
                                Try

                                    If String.IsNullOrEmpty(vlngComboModTypeRequiredItemIdMin_End(vlngCount).ToString) = False Then
                                        vlngComboModTypeRequiredItemIdMin(vlngNewPosition - 1) = vlngComboModTypeRequiredItemIdMin_End(vlngCount)
                                    Else
                                        ' Numeric fields (combo mod type and completed) default to
                                        ' 0.
                                        vlngComboModTypeRequiredItemIdMin(vlngNewPosition - 1) = 0
                                    End If
                                Catch ex As Exception
                                    vlngComboModTypeRequiredItemIdMin(vlngNewPosition - 1) = 0
                                End Try

                                vbyteError = 16

                                Try

                                    If String.IsNullOrEmpty(vboolModifierRequiredAddedMin_End(vlngCount).ToString) = False Then
                                        vboolModifierRequiredAddedMin(vlngNewPosition - 1) = vboolModifierRequiredAddedMin_End(vlngCount)
                                    Else
                                        vboolModifierRequiredAddedMin(vlngNewPosition - 1) = False
                                    End If
                                Catch ex As Exception
                                    vboolModifierRequiredAddedMin(vlngNewPosition - 1) = False
                                End Try
                                vbyteError = 17
                                Try
                                    If String.IsNullOrEmpty(vlngModifierRequiredCompletedMin_End(vlngCount).ToString) = False Then
                                        vlngModifierRequiredCompletedMin(vlngNewPosition - 1) = vlngModifierRequiredCompletedMin_End(vlngCount)
                                    Else
                                        vlngModifierRequiredCompletedMin(vlngNewPosition - 1) = 0
                                    End If
                                Catch ex As Exception
                                    vlngModifierRequiredCompletedMin(vlngNewPosition - 1) = 0
                                End Try

                                vbyteError = 18


                                Try

                                    If String.IsNullOrEmpty(vlngModifiersMinumumItem_End(vlngCount).ToString) = False Then
                                        vlngModifiersMinumumItem(vlngNewPosition - 1) = vlngModifiersMinumumItem_End(vlngCount)
                                    Else
                                        ' The minimum-item value defaults to 1, not 0. This only
                                        ' applies when the source value cannot be read, since the
                                        ' record passed the "> 0" check above.
                                        vlngModifiersMinumumItem(vlngNewPosition - 1) = 1
                                    End If
                                Catch ex As Exception

                                    vlngModifiersMinumumItem(vlngNewPosition - 1) = 1
                                End Try
                                vbyteError = 19
                                Try
                                    If String.IsNullOrEmpty(vlngModifiersRowCountItemSelMin_End(vlngCount).ToString) = False Then
                                        vlngModifiersRowCountItemSelMin(vlngNewPosition - 1) = vlngModifiersRowCountItemSelMin_End(vlngCount)
                                    Else
                                        vlngModifiersRowCountItemSelMin(vlngNewPosition - 1) = ""
                                    End If
                                Catch ex As Exception
                                    vlngModifiersRowCountItemSelMin(vlngNewPosition - 1) = ""
                                End Try


                                vbyteError = 20


                            End If
                        Catch ex As Exception
                            ' Reports the failure for this record together with the stage code,
                            ' then moves on to the next _End index. Fields already copied for this
                            ' record keep their values.
                            MsgBox("Error #467569 " & Err.Description & ". Please contact your system manager. " & vbyteError)
                        End Try

                    Next
                Catch ex As Exception
                    ' Catches errors thrown outside the per-record handler. When it fires, it
                    ' shows the last stage code reached and ends the loop.
                    MsgBox("Error #467570 " & Err.Description & ". Please contact your system manager. " & vbyteError)
                End Try
            End If
        Catch ex As Exception

        End Try

    End Sub

End Class
