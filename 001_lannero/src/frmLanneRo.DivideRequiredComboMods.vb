' Splits the form's required combo modifier entries into two parts at the first entry whose group
' id matches _vstrLastItemComboSelectedDisplayed. The entries are kept in eleven parallel arrays
' that are read together by index. Entries with a positive minimum are copied, in order, into the
' _Ini arrays up to and including that first match. Every later positive entry goes into the _End
' arrays. When at least one entry reaches _Ini, the main arrays are pointed at the _Ini arrays and
' DivideArrayComboRequiredMicrosInit returns True. Each field copy falls back to a default when an
' element is missing or fails, so short or partly null parallel arrays don't stop the split.
Imports MySql.Data.MySqlClient
Imports System
Imports System.Windows.Forms.VisualStyles
Imports System.Web

Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Main set. Element i of each of these eleven arrays describes the same entry, and the upper
    ''' bound of vlngModifiersMinumumItem sets how many entries are walked. After a successful
    ''' split, every array in this set is replaced at once by the matching _Ini array.
    ''' </summary>
    Private vlngModifiersMinumumItem() As Long
    Private vlngModifiersRequiredModNameMin() As String
    Private vlngModifiersRequiredItemIdMin() As String
    Private vstrModifiersRequiredRndDocMin() As String
    Private vlngModifiersRequiredGroupIdMin() As String
    Private vlngModifiersRowCountItemSelMin() As Long
    Private vboolModifierRequiredAddedMin() As Boolean
    Private vboolModifierRequiredDisplayedMin() As Boolean
    Private vboolModifierRequiredDeletedMin() As Boolean
    Private vlngModifierRequiredCompletedMin() As Long
    Private vlngComboModTypeRequiredItemIdMin() As Integer

    ''' <summary>
    ''' _Ini set. It is filled from index 1 upward and index 0 keeps its default. It holds the
    ''' positive-minimum entries up to and including the first group match, and it becomes the main
    ''' set when the split succeeds.
    ''' </summary>
    Private vlngModifiersMinumumItem_Ini() As Long
    Private vlngModifiersRequiredItemIdMin_Ini() As String
    Private vstrModifiersRequiredRndDocMin_Ini() As String
    Private vlngModifiersRequiredModNameMin_Ini() As String
    Private vlngModifiersRequiredGroupIdMin_Ini() As String
    Private vlngModifiersRowCountItemSelMin_Ini() As Long
    Private vboolModifierRequiredAddedMin_Ini() As Boolean
    Private vlngModifierRequiredCompletedMin_Ini() As Long
    Private vboolModifierRequiredDisplayedMin_Ini() As Boolean
    Private vboolModifierRequiredDeletedMin_Ini() As Boolean
    Private vlngComboModTypeRequiredItemIdMin_Ini() As Integer

    ''' <summary>
    ''' _End set. It is packed from index 0 with the positive-minimum entries that come after the
    ''' first group match. It is rebuilt on every call, and this function only fills it and reads
    ''' its upper bound.
    ''' </summary>
    Private vlngModifiersMinumumItem_End() As Long
    Private vlngModifiersRequiredItemIdMin_End() As String
    Private vstrModifiersRequiredRndDocMin_End() As String
    Private vlngModifiersRequiredModNameMin_End() As String
    Private vlngModifiersRequiredGroupIdMin_End() As String
    Private vlngModifiersRowCountItemSelMin_End() As Long
    Private vboolModifierRequiredAddedMin_End() As Boolean
    Private vlngModifierRequiredCompletedMin_End() As Long
    Private vboolModifierRequiredDisplayedMin_End() As Boolean
    Private vboolModifierRequiredDeletedMin_End() As Boolean
    Private vlngComboModTypeRequiredItemIdMin_End() As Integer

    ''' <summary>
    ''' Returns True only when the main set has just been replaced by the _Ini set. Every other
    ''' outcome leaves the main arrays as they were and returns False.
    ''' </summary>
    Public Function DivideArrayComboRequiredMicrosInit() As Boolean

        Dim e As Integer = 0
        Dim i As Integer = 0
        Dim c As Integer = 0
        Dim g As Integer = 0
        Dim r As Integer = 0
        Dim strGroupIdDisplayed As String = ""
        Dim boolOneGroup As Boolean = True
        Dim boolOneGroupStopped As Boolean = True

        Dim rr As Integer = 0
        Dim rrEnd As Integer = 0

        Dim boolValidIniArray As Boolean = False
        Dim boolValidEndArray As Boolean = False
        Dim boolValidArrays As Boolean = False

        ' Both output sets are reset to two default slots on every call. Nothing from an earlier
        ' split carries over, and from here on each of these arrays has an upper bound of at least
        ' 1.
        ReDim vlngModifiersMinumumItem_Ini(1)
        ReDim vlngModifiersRequiredItemIdMin_Ini(1)
        ReDim vstrModifiersRequiredRndDocMin_Ini(1)
        ReDim vlngModifiersRequiredModNameMin_Ini(1)
        ReDim vlngModifiersRequiredGroupIdMin_Ini(1)
        ReDim vlngModifiersRowCountItemSelMin_Ini(1)
        ReDim vboolModifierRequiredAddedMin_Ini(1)
        ReDim vlngModifierRequiredCompletedMin_Ini(1)
        ReDim vboolModifierRequiredDisplayedMin_Ini(1)
        ReDim vboolModifierRequiredDeletedMin_Ini(1)
        ReDim vlngComboModTypeRequiredItemIdMin_Ini(1)

        ReDim vlngModifiersMinumumItem_End(1)
        ReDim vlngModifiersRequiredItemIdMin_End(1)
        ReDim vstrModifiersRequiredRndDocMin_End(1)
        ReDim vlngModifiersRequiredModNameMin_End(1)
        ReDim vlngModifiersRequiredGroupIdMin_End(1)
        ReDim vlngModifiersRowCountItemSelMin_End(1)
        ReDim vboolModifierRequiredAddedMin_End(1)
        ReDim vlngModifierRequiredCompletedMin_End(1)
        ReDim vboolModifierRequiredDisplayedMin_End(1)
        ReDim vboolModifierRequiredDeletedMin_End(1)
        ReDim vlngComboModTypeRequiredItemIdMin_End(1)


        Try


            Try
                ' g is the main set's upper bound. If UBound raises error 9, g becomes -1; any
                ' other error leaves g at its initial 0. Both cases skip the split below.
                g = UBound(vlngModifiersMinumumItem)
            Catch ex As Exception
                If Err.Number = 9 Then
                    g = -1
                End If
            End Try

            ' e only tags the two error messages below with the value 210.
            e = 210

            ' rr starts at 1, so slot 0 of _Ini is never written. rrEnd starts at 0, so _End is
            ' packed from slot 0.
            rr = 1
            rrEnd = 0

            ' The split needs an upper bound of at least 1. A main set with a single entry (bound
            ' 0) is left alone, and the function returns False.
            If g > 0 Then

                Try

                    ' Entries are walked in index order. Order decides the result, because only
                    ' the entries before and at the first match stay in the main set.
                    For i = 0 To g
                        Try

                            ' Entries with a minimum of 0 or less go to neither output set, so
                            ' they disappear once the main set is replaced. This includes slot 0
                            ' of a main set produced by an earlier successful call, because that
                            ' slot holds the default 0.
                            If vlngModifiersMinumumItem(i) > 0 Then

                                Try

                                    ' A Nothing group id makes ToString throw, which lands in the
                                    ' Catch and gives "". An empty group id also gives "", so both
                                    ' are treated the same way.
                                    If Not String.IsNullOrEmpty(vlngModifiersRequiredGroupIdMin(i).ToString) Then
                                        strGroupIdDisplayed = vlngModifiersRequiredGroupIdMin(i)
                                    Else
                                        strGroupIdDisplayed = ""
                                    End If

                                Catch ex As Exception
                                    strGroupIdDisplayed = ""
                                End Try

                                ' A match needs a non-empty trimmed group id equal to the trimmed
                                ' _vstrLastItemComboSelectedDisplayed. If that field is Nothing,
                                ' Trim throws, and the per-entry handler shows a message and skips
                                ' the entry. The flag is never set back to True, so only the first
                                ' match has any effect.
                                If strGroupIdDisplayed.Trim = _vstrLastItemComboSelectedDisplayed.Trim And strGroupIdDisplayed.Trim <> "" Then
                                    boolOneGroupStopped = False
                                End If

                                ' Example: minimums [2, 0, 1, 3], group ids ["A", "B", "C", "C"]
                                ' and a displayed group of "C". i = 0 goes to _Ini(1). i = 1 is
                                ' skipped. i = 2 matches and still goes to _Ini(2). i = 3 goes to
                                ' _End(0). rr ends at 3 and rrEnd at 1, so the main set becomes
                                ' the four-slot _Ini set.
                                If boolOneGroup Then


                                    ' Each _Ini array grows to bound rr + 1, and Preserve keeps
                                    ' the entries already copied. After k entries the bound is k +
                                    ' 1, indexes 1 to k hold data, and slot k + 1 keeps its
                                    ' default. All eleven arrays are resized together so they stay
                                    ' index-aligned.
                                    ReDim Preserve vlngModifiersMinumumItem_Ini(rr + 1)
                                    ReDim Preserve vlngModifiersRequiredItemIdMin_Ini(rr + 1)
                                    ReDim Preserve vstrModifiersRequiredRndDocMin_Ini(rr + 1)
                                    ReDim Preserve vlngModifiersRequiredModNameMin_Ini(rr + 1)
                                    ReDim Preserve vlngModifiersRequiredGroupIdMin_Ini(rr + 1)
                                    ReDim Preserve vlngModifiersRowCountItemSelMin_Ini(rr + 1)
                                    ReDim Preserve vboolModifierRequiredAddedMin_Ini(rr + 1)
                                    ReDim Preserve vlngModifierRequiredCompletedMin_Ini(rr + 1)
                                    ReDim Preserve vboolModifierRequiredDisplayedMin_Ini(rr + 1)
                                    ReDim Preserve vboolModifierRequiredDeletedMin_Ini(rr + 1)
                                    ReDim Preserve vlngComboModTypeRequiredItemIdMin_Ini(rr + 1)

                                    ' This flag is cleared only after the match test, so the
                                    ' matching entry itself is still copied into _Ini. The switch
                                    ' to _End takes effect from the next positive entry, even if
                                    ' that entry has the same group id.
                                    If Not boolOneGroupStopped Then
                                        boolOneGroup = False
                                    End If

                                    Try
                                        ' Every field copy follows this pattern. It takes the
                                        ' value at i, or falls back to a default (False, "", 0, or
                                        ' 1 for the minimum) when the element is Nothing, empty,
                                        ' or i lies beyond that array's end. Exceptions are caught
                                        ' per field, so the remaining fields are still copied and
                                        ' the slot is always fully filled.
                                        If Not String.IsNullOrEmpty(vboolModifierRequiredDeletedMin(i).ToString) Then
                                            vboolModifierRequiredDeletedMin_Ini(rr) = vboolModifierRequiredDeletedMin(i)
                                        Else
                                            vboolModifierRequiredDeletedMin_Ini(rr) = False
                                        End If
                                    Catch ex As Exception
                                        vboolModifierRequiredDeletedMin_Ini(rr) = False
                                    End Try


                                    Try
                                        If Not String.IsNullOrEmpty(vboolModifierRequiredDisplayedMin(i).ToString) Then
                                            vboolModifierRequiredDisplayedMin_Ini(rr) = vboolModifierRequiredDisplayedMin(i)
                                        Else
                                            vboolModifierRequiredDisplayedMin_Ini(rr) = False
                                        End If
                                    Catch ex As Exception
                                        vboolModifierRequiredDisplayedMin_Ini(rr) = False
                                    End Try

                                    Try
                                        ' For String fields, an empty string takes the Else
                                        ' branch. A Nothing element reaches the same "" through
                                        ' the exception thrown by ToString.
                                        If Not String.IsNullOrEmpty(vlngModifiersRequiredItemIdMin(i).ToString) Then
                                            vlngModifiersRequiredItemIdMin_Ini(rr) = vlngModifiersRequiredItemIdMin(i)
                                        Else
                                            vlngModifiersRequiredItemIdMin_Ini(rr) = ""
                                        End If
                                    Catch ex As Exception
                                        vlngModifiersRequiredItemIdMin_Ini(rr) = ""
                                    End Try

                                    Try
                                        If Not String.IsNullOrEmpty(vstrModifiersRequiredRndDocMin(i).ToString) Then
                                            vstrModifiersRequiredRndDocMin_Ini(rr) = vstrModifiersRequiredRndDocMin(i)
                                        Else
                                            vstrModifiersRequiredRndDocMin_Ini(rr) = ""
                                        End If
                                    Catch ex As Exception
                                        vstrModifiersRequiredRndDocMin_Ini(rr) = ""
                                    End Try

                                    Try
                                        If Not String.IsNullOrEmpty(vlngModifiersRequiredModNameMin(i).ToString) Then
                                            vlngModifiersRequiredModNameMin_Ini(rr) = vlngModifiersRequiredModNameMin(i)
                                        Else
                                            vlngModifiersRequiredModNameMin_Ini(rr) = ""
                                        End If
                                    Catch ex As Exception
                                        vlngModifiersRequiredModNameMin_Ini(rr) = ""
                                    End Try

                                    Try
                                        If Not String.IsNullOrEmpty(vlngModifiersRequiredGroupIdMin(i).ToString) Then
                                            vlngModifiersRequiredGroupIdMin_Ini(rr) = vlngModifiersRequiredGroupIdMin(i)
                                        Else
                                            vlngModifiersRequiredGroupIdMin_Ini(rr) = ""
                                        End If
                                    Catch ex As Exception
                                        vlngModifiersRequiredGroupIdMin_Ini(rr) = ""
                                    End Try

                                    Try
                                        If Not String.IsNullOrEmpty(vlngComboModTypeRequiredItemIdMin(i).ToString) Then
                                            vlngComboModTypeRequiredItemIdMin_Ini(rr) = vlngComboModTypeRequiredItemIdMin(i)
                                        Else
                                            vlngComboModTypeRequiredItemIdMin_Ini(rr) = 0
                                        End If
                                    Catch ex As Exception
                                        vlngComboModTypeRequiredItemIdMin_Ini(rr) = 0
                                    End Try

                                    Try
                                        If Not String.IsNullOrEmpty(vboolModifierRequiredAddedMin(i).ToString) Then
                                            vboolModifierRequiredAddedMin_Ini(rr) = vboolModifierRequiredAddedMin(i)
                                        Else
                                            vboolModifierRequiredAddedMin_Ini(rr) = False
                                        End If
                                    Catch ex As Exception
                                        vboolModifierRequiredAddedMin_Ini(rr) = False
                                    End Try

                                    Try
                                        If Not String.IsNullOrEmpty(vlngModifierRequiredCompletedMin(i).ToString) Then
                                            vlngModifierRequiredCompletedMin_Ini(rr) = vlngModifierRequiredCompletedMin(i)
                                        Else
                                            vlngModifierRequiredCompletedMin_Ini(rr) = 0
                                        End If
                                    Catch ex As Exception
                                        vlngModifierRequiredCompletedMin_Ini(rr) = 0
                                    End Try

                                    Try
                                        ' The minimum at i was already read as positive above, so
                                        ' this copy takes the source value. The fallback of 1
                                        ' applies only if the read fails.
                                        If Not String.IsNullOrEmpty(vlngModifiersMinumumItem(i).ToString) Then
                                            vlngModifiersMinumumItem_Ini(rr) = vlngModifiersMinumumItem(i)
                                        Else
                                            vlngModifiersMinumumItem_Ini(rr) = 1
                                        End If
                                    Catch ex As Exception
                                        vlngModifiersMinumumItem_Ini(rr) = 1
                                    End Try

                                    Try
                                        If Not String.IsNullOrEmpty(vlngModifiersRowCountItemSelMin(i).ToString) Then
                                            vlngModifiersRowCountItemSelMin_Ini(rr) = vlngModifiersRowCountItemSelMin(i)
                                        Else
                                            vlngModifiersRowCountItemSelMin_Ini(rr) = CLng("")
                                        End If
                                    Catch ex As Exception
                                        ' Any failure while filling the row count, including a
                                        ' failed conversion in the Else branch, leaves 0 in this
                                        ' slot.
                                        vlngModifiersRowCountItemSelMin_Ini(rr) = 0
                                    End Try

                                    ' rr ends one past the last written _Ini slot, so rr > 1 later
                                    ' means at least one entry was copied.
                                    rr = rr + 1

                                Else

                                    ' _End grows the same way, keyed on rrEnd. After m entries the
                                    ' bound is m, slots 0 to m - 1 hold data, and slot m keeps its
                                    ' default. With m = 0 the bound stays at 1 from the reset.
                                    ReDim Preserve vlngModifiersMinumumItem_End(rrEnd + 1)
                                    ReDim Preserve vlngModifiersRequiredItemIdMin_End(rrEnd + 1)
                                    ReDim Preserve vstrModifiersRequiredRndDocMin_End(rrEnd + 1)
                                    ReDim Preserve vlngModifiersRequiredModNameMin_End(rrEnd + 1)
                                    ReDim Preserve vlngModifiersRequiredGroupIdMin_End(rrEnd + 1)
                                    ReDim Preserve vlngModifiersRowCountItemSelMin_End(rrEnd + 1)
                                    ReDim Preserve vboolModifierRequiredAddedMin_End(rrEnd + 1)
                                    ReDim Preserve vlngModifierRequiredCompletedMin_End(rrEnd + 1)
                                    ReDim Preserve vboolModifierRequiredDisplayedMin_End(rrEnd + 1)
                                    ReDim Preserve vboolModifierRequiredDeletedMin_End(rrEnd + 1)
                                    ReDim Preserve vlngComboModTypeRequiredItemIdMin_End(rrEnd + 1)

                                    ' Fields are copied into _End with the same defaults as in the
                                    ' _Ini branch. This keeps all eleven _End arrays aligned by
                                    ' index.
                                    Try
                                        If Not String.IsNullOrEmpty(vboolModifierRequiredDeletedMin(i).ToString) Then
                                            vboolModifierRequiredDeletedMin_End(rrEnd) = vboolModifierRequiredDeletedMin(i)
                                        Else
                                            vboolModifierRequiredDeletedMin_End(rrEnd) = False
                                        End If
                                    Catch ex As Exception
                                        vboolModifierRequiredDeletedMin_End(rrEnd) = False
                                    End Try


                                    Try
                                        If Not String.IsNullOrEmpty(vboolModifierRequiredDisplayedMin(i).ToString) Then
                                            vboolModifierRequiredDisplayedMin_End(rrEnd) = vboolModifierRequiredDisplayedMin(i)
                                        Else
                                            vboolModifierRequiredDisplayedMin_End(rrEnd) = False
                                        End If
                                    Catch ex As Exception
                                        vboolModifierRequiredDisplayedMin_End(rrEnd) = False
                                    End Try

                                    Try
                                        If Not String.IsNullOrEmpty(vlngModifiersRequiredItemIdMin(i).ToString) Then
                                            vlngModifiersRequiredItemIdMin_End(rrEnd) = vlngModifiersRequiredItemIdMin(i)
                                        Else
                                            vlngModifiersRequiredItemIdMin_End(rrEnd) = ""
                                        End If
                                    Catch ex As Exception
                                        vlngModifiersRequiredItemIdMin_End(rrEnd) = ""
                                    End Try

                                    Try
                                        If Not String.IsNullOrEmpty(vstrModifiersRequiredRndDocMin(i).ToString) Then
                                            vstrModifiersRequiredRndDocMin_End(rrEnd) = vstrModifiersRequiredRndDocMin(i)
                                        Else
                                            vstrModifiersRequiredRndDocMin_End(rrEnd) = ""
                                        End If
                                    Catch ex As Exception
                                        vstrModifiersRequiredRndDocMin_End(rrEnd) = ""
                                    End Try

                                    Try
                                        If Not String.IsNullOrEmpty(vlngModifiersRequiredModNameMin(i).ToString) Then
                                            vlngModifiersRequiredModNameMin_End(rrEnd) = vlngModifiersRequiredModNameMin(i)
                                        Else
                                            vlngModifiersRequiredModNameMin_End(rrEnd) = ""
                                        End If
                                    Catch ex As Exception
                                        vlngModifiersRequiredModNameMin_End(rrEnd) = ""
                                    End Try

                                    Try
                                        If Not String.IsNullOrEmpty(vlngModifiersRequiredGroupIdMin(i).ToString) Then
                                            vlngModifiersRequiredGroupIdMin_End(rrEnd) = vlngModifiersRequiredGroupIdMin(i)
                                        Else
                                            vlngModifiersRequiredGroupIdMin_End(rrEnd) = ""
                                        End If
                                    Catch ex As Exception
                                        vlngModifiersRequiredGroupIdMin_End(rrEnd) = ""
                                    End Try

                                    Try
                                        If Not String.IsNullOrEmpty(vlngComboModTypeRequiredItemIdMin(i).ToString) Then
                                            vlngComboModTypeRequiredItemIdMin_End(rrEnd) = vlngComboModTypeRequiredItemIdMin(i)
                                        Else
                                            vlngComboModTypeRequiredItemIdMin_End(rrEnd) = 0
                                        End If
                                    Catch ex As Exception
                                        vlngComboModTypeRequiredItemIdMin_End(rrEnd) = 0
                                    End Try

                                    Try
                                        If Not String.IsNullOrEmpty(vboolModifierRequiredAddedMin(i).ToString) Then
                                            vboolModifierRequiredAddedMin_End(rrEnd) = vboolModifierRequiredAddedMin(i)
                                        Else
                                            vboolModifierRequiredAddedMin_End(rrEnd) = False
                                        End If
                                    Catch ex As Exception
                                        vboolModifierRequiredAddedMin_End(rrEnd) = False
                                    End Try

                                    Try
                                        If Not String.IsNullOrEmpty(vlngModifierRequiredCompletedMin(i).ToString) Then
                                            vlngModifierRequiredCompletedMin_End(rrEnd) = vlngModifierRequiredCompletedMin(i)
                                        Else
                                            vlngModifierRequiredCompletedMin_End(rrEnd) = 0
                                        End If
                                    Catch ex As Exception
                                        vlngModifierRequiredCompletedMin_End(rrEnd) = 0
                                    End Try


                                    Try
                                        If Not String.IsNullOrEmpty(vlngModifiersMinumumItem(i).ToString) Then
                                            vlngModifiersMinumumItem_End(rrEnd) = vlngModifiersMinumumItem(i)
                                        Else
                                            vlngModifiersMinumumItem_End(rrEnd) = 1
                                        End If
                                    Catch ex As Exception
                                        vlngModifiersMinumumItem_End(rrEnd) = 1
                                    End Try

                                    Try
                                        If Not String.IsNullOrEmpty(vlngModifiersRowCountItemSelMin(i).ToString) Then
                                            vlngModifiersRowCountItemSelMin_End(rrEnd) = vlngModifiersRowCountItemSelMin(i)
                                        Else
                                            vlngModifiersRowCountItemSelMin_End(rrEnd) = CLng("")
                                        End If
                                    Catch ex As Exception
                                        vlngModifiersRowCountItemSelMin_End(rrEnd) = 0
                                    End Try

                                    ' rrEnd counts the entries placed in _End and points at the
                                    ' next free slot.
                                    rrEnd = rrEnd + 1

                                End If

                            End If

                        Catch ex As Exception
                            ' A failure for one entry, such as a Nothing comparison value at the
                            ' match test, shows a message tagged with e. The loop then moves on to
                            ' the next i without routing that entry.
                            MsgBox("Error #466569 " & Err.Description & ". Please contact your system manager. " & e)
                        End Try

                    Next i

                Catch ex As Exception
                    ' This catches anything that escapes the loop itself. Copying stops there, but
                    ' the checks below still run on whatever was copied.
                    MsgBox("Error #466570 " & Err.Description & ". Please contact your system manager. " & e)
                End Try

            End If

            Try
                Try

                    ' The reset sized _Ini to a bound of at least 1, so c is at least 1 here. The
                    ' rr > 1 test is what shows whether any entry reached _Ini.
                    c = UBound(vlngModifiersMinumumItem_Ini)
                Catch ex As Exception
                    If Err.Number = 9 Then
                        c = -1
                    End If
                End Try

                ' Both sides of And are evaluated in VB. The result is True only when at least one
                ' entry was copied into _Ini.
                If c > 0 And rr > 1 Then
                    boolValidIniArray = True
                End If

            Catch ex As Exception

            End Try

            Try

                Try
                    ' As with _Ini, an error 9 would give -1. The reset, however, has already
                    ' given _End a bound of at least 1.
                    r = UBound(vlngModifiersMinumumItem_End)
                Catch ex As Exception
                    If Err.Number = 9 Then
                        r = -1
                    End If

                End Try

                ' r is at least 1 whenever this point is reached, so this flag is set even when no
                ' entry went to _End. A split with no match, which puts every positive entry into
                ' _Ini, still counts as valid.
                If r > 0 Then
                    boolValidEndArray = True
                End If

            Catch ex As Exception

            End Try

            ' Both flags must hold. In practice, this comes down to whether rr moved past 1.
            If boolValidIniArray And boolValidEndArray Then
                boolValidArrays = True
            End If

            If boolValidArrays Then

                ' Plain array assignment makes the main fields refer to the same array objects as
                ' the _Ini fields. Writes through either name change the same storage until the
                ' next call's ReDim gives _Ini new arrays, which leaves this main set as it is.
                vlngModifiersMinumumItem = vlngModifiersMinumumItem_Ini
                vlngModifiersRequiredItemIdMin = vlngModifiersRequiredItemIdMin_Ini
                vstrModifiersRequiredRndDocMin = vstrModifiersRequiredRndDocMin_Ini
                vlngModifiersRequiredModNameMin = vlngModifiersRequiredModNameMin_Ini
                vlngModifiersRequiredGroupIdMin = vlngModifiersRequiredGroupIdMin_Ini
                vlngModifiersRowCountItemSelMin = vlngModifiersRowCountItemSelMin_Ini
                vboolModifierRequiredAddedMin = vboolModifierRequiredAddedMin_Ini
                vlngModifierRequiredCompletedMin = vlngModifierRequiredCompletedMin_Ini
                vboolModifierRequiredDisplayedMin = vboolModifierRequiredDisplayedMin_Ini
                vboolModifierRequiredDeletedMin = vboolModifierRequiredDeletedMin_Ini
                vlngComboModTypeRequiredItemIdMin = vlngComboModTypeRequiredItemIdMin_Ini

            End If


        Catch ex As Exception

        End Try

        ' False covers a missing or single-entry main set and no positive entry before or at the
        ' first match. It also covers an exception caught by the outer handler before the
        ' assignment above.
        Return boolValidArrays

    End Function

End Class
