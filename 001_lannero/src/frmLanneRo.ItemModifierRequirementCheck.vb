' Checks an item code against related tables, through ODBC commands when
' m_gvintWorkingDatabaseType_SQLServer_Access is 1 and otherwise through OleDb text queries on a
' connection built from gStrConnectionStringDB1. FindItemDiscount reports whether any row links an
' item code to a discount description. ValidateItemModifierHasRequirement runs three queries in
' order: it collects the item's modifier ids, counts the modifier rows for those ids, and only
' when that count is positive reads each row's minimum, maximum and free values. Those values land
' in the three Total arrays declared here, and how many of each were stored goes into the
' vlngFindItem...Count fields. Connections are opened and closed inside each step, and errors are
' logged or swallowed, so callers get default results instead of exceptions.
Imports System.Data.SqlClient
Imports System.IO.Ports
Imports System.Data.Odbc

Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Filled from index 1 upward by ValidateItemModifierHasRequirement, with index 0 left at zero;
    ''' vlngFindItemMinimumCount holds how many slots are filled. When the modifier count is zero,
    ''' no new array is built here and the last filled contents stay in place.
    ''' </summary>
    Dim vlngFindItemTotalMinimumCount() As Long
    ''' <summary>
    ''' Filled the same way as the minimum array, from the maximum column, with the filled count in
    ''' vlngFindItemMaximumCount.
    ''' </summary>
    Dim vlngFindItemTotalMaximumCount() As Long
    ''' <summary>
    ''' Filled the same way from the free column, with the filled count in vlngFindItemFreeCount.
    ''' </summary>
    Dim vlngFindItemTotalFreeCount() As Long


    ''' <summary>
    ''' Returns True only when the query returns at least one row for the trimmed item code and
    ''' discount text. Any failure while adding parameters, opening the connection or reading leaves
    ''' the result False, because the function was set False on entry and each error path exits
    ''' before the final assignment.
    ''' </summary>
    Public Function FindItemDiscount(ByVal fidItemId As String, ByVal fidDiscount As String) As Boolean
        Dim sSql As String = ""
        Dim LrdRd As OleDb.OleDbDataReader
        Dim LrdRd2 As OdbcDataReader
        Dim vLngRecordCount As Boolean = False
        FindItemDiscount = False
        Try
            ' The value 1 selects the ODBC stored procedure path; any other value uses the OleDb
            ' text query.
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                sSql = "{call spGetSQLSpdtCfDcGr35008srcItmCD (?,?)}"
                ' sqlConncnConEvviTix2 is shared, so it must be closed on entry. Opening a
                ' connection that is already open throws, and here that reaches the catch below,
                ' which logs, closes and returns False.
                Dim LcmdCm As New OdbcCommand(sSql, sqlConncnConEvviTix2)
                LcmdCm.CommandType = CommandType.StoredProcedure
                Try
                    ' ODBC binds the two ? markers by position, so item code must be added before
                    ' discount text.
                    LcmdCm.Parameters.Add("@itmcd", OdbcType.NVarChar, 30).Value = fidItemId.Trim
                    LcmdCm.Parameters.Add("@DscntDs", OdbcType.NVarChar, 20).Value = fidDiscount.Trim
                Catch ex As Exception
                    WriteLogFilesACD("logsec.log", "Error 3001, Creating parameter verify licensed. Please Contact your system manager." & ex.Message.ToString)
                    sqlConncnConEvviTix2.Close()
                    Exit Function
                End Try
                Try
                    sqlConncnConEvviTix2.Open()
                    LrdRd2 = LcmdCm.ExecuteReader()
                    If LrdRd2.HasRows = True Then
                        ' Only whether rows exist matters here; no column is read.
                        vLngRecordCount = True
                    Else
                        vLngRecordCount = False
                    End If
                Catch ex As Exception
                    WriteLogFilesACD("logsec.log", "Error 1002, Trying to read licensed key. Please Contact your system manager." & ex.Message.ToString)
                    sqlConncnConEvviTix2.Close()
                    LcmdCm.Dispose()
                    Exit Function
                End Try
                LcmdCm.Dispose()
                sqlConncnConEvviTix2.Close()
            Else
                sSql = "Select * from dtCfDcGr35008 Where itmcd  = ? and DscntDs = ?"
                Try
                    ' A new OleDb connection is built on every call. If this fails, the error is
                    ' logged and execution goes on, and the Open below then fails into its own
                    ' catch, returning False.
                    OledbConnEvviTix2 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                Catch
                    WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & Err.Description)
                End Try
                Dim LcmdCm As New OleDb.OleDbCommand(sSql, OledbConnEvviTix2)
                LcmdCm.CommandType = CommandType.Text
                ' OleDb binds ? placeholders by position and ignores these names, so the order of
                ' the two AddWithValue calls must match the order of the markers in the WHERE
                ' clause.
                LcmdCm.Parameters.AddWithValue("@itmcd", fidItemId.Trim)
                LcmdCm.Parameters.AddWithValue("@DscntDs", fidDiscount.Trim)
                Try
                    OledbConnEvviTix2.Open()
                    LrdRd = LcmdCm.ExecuteReader()
                    If LrdRd.HasRows = True Then
                        vLngRecordCount = True
                    Else
                        vLngRecordCount = False
                    End If
                Catch ex As Exception
                    WriteLogFilesACD("logerr2.log", "Error 1002, Trying to read licensed key. Please Contact your system manager." & ex.Message.ToString)
                    OledbConnEvviTix2.Close()
                    LcmdCm.Dispose()
                    Exit Function
                End Try
                LcmdCm.Dispose()
                OledbConnEvviTix2.Close()
            End If
        Catch ex As Exception
        End Try
        FindItemDiscount = vLngRecordCount
    End Function

    ''' <summary>
    ''' Rebuilds the requirement counts for one item's modifiers. Steps: gather modifier ids, build
    ''' an OR filter with one placeholder per id, count the matching modifier rows, then load their
    ''' minimum, maximum and free values. Results are left only in form fields; exceptions are
    ''' swallowed.
    ''' </summary>
    Public Sub ValidateItemModifierHasRequirement(ByVal dmoItem As String)
        Dim vMdId() As String
        Dim sSql As String = ""
        Dim sSql2 As String = ""
        Dim LrdRd As OdbcDataReader
        Dim LrdRd2 As OleDb.OleDbDataReader

        Dim lstrCommand As String = ""
        Dim sqlCmd As String = ""
        Dim Lintcount As Int32 = 0
        Dim vMdIdFind As String = ""
        Dim vLongQuantity As Long = 0

        Dim vLngMinimum As Long = 0
        Dim vLngMaximum As Long = 0
        Dim vLngFree As Long = 0

        ' Local tallies of how many non-empty minimum, maximum and free values were stored. They
        ' become both the array indexes and the published counts.
        vLngMinimum = 0
        vLngMaximum = 0
        vLngFree = 0

        ' The published counts are reset before any query, so an item with no modifiers, or a
        ' failed lookup, ends with all three at zero.
        vlngFindItemMinimumCount = 0
        vlngFindItemMaximumCount = 0
        vlngFindItemFreeCount = 0

        ' lstrCommand still equal to " where " is the sign that no modifier id was found; the exit
        ' check below relies on this exact text.
        lstrCommand = " where "
        Try
            Try
                If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                    ' On the ODBC path, sqlCmd collects the OR conditions without the word where,
                    ' and the later ODBC queries prepend it. The OleDb path builds only
                    ' lstrCommand, which already holds it.
                    sSql2 = "{call spGetSQLSpdtRtItMd75107srcExt(?)}"
                    Dim LcmdCm As New OdbcCommand(sSql2, sqlConncnConEvviTix5)
                    LcmdCm.CommandType = CommandType.StoredProcedure
                    Try
                        LcmdCm.Parameters.Add("@ItmCd", OdbcType.NVarChar, 20).Value = dmoItem.Trim
                    Catch ex As Exception

                    End Try
                    Try
                        sqlConncnConEvviTix5.Open()
                        Dim LrdRd3 As OdbcDataReader = LcmdCm.ExecuteReader()
                        If LrdRd3.HasRows = True Then
                            While LrdRd3.Read
                                ' Rows whose mdId is null or empty are skipped. They add no
                                ' placeholder and no parameter, so markers and values stay the
                                ' same in number.
                                If Not String.IsNullOrEmpty(LrdRd3.Item("mdId").ToString) Then
                                    vMdIdFind = LrdRd3.Item("mdId").ToString.Trim
                                    Lintcount = Lintcount + 1
                                    ' The array grows one slot ahead of the value written at
                                    ' Lintcount - 1, so ids sit from index 0 with one spare slot.
                                    ' For ids A and B: Lintcount is 2, vMdId(0) = A, vMdId(1) = B,
                                    ' and the filter reads MdId = ? or MdId = ?.
                                    ReDim Preserve vMdId(Lintcount)
                                    If lstrCommand = " where " Then
                                        lstrCommand = lstrCommand & " MdId = ?"
                                        sqlCmd = sqlCmd & " MdId = ?"
                                        vMdId(Lintcount - 1) = vMdIdFind.Trim
                                    Else
                                        lstrCommand = lstrCommand & " or MdId = ?"
                                        sqlCmd = sqlCmd & " or MdId = ?"
                                        vMdId(Lintcount - 1) = vMdIdFind.Trim
                                    End If
                                End If
                            End While
                        End If
                        sqlConncnConEvviTix5.Close()
                    Catch ex As Exception
                        sqlConncnConEvviTix5.Close()
                        ' A read failure ends the lookup with whatever ids were gathered so far,
                        ' and the following steps use that partial list.
                        Exit Try
                    End Try
                Else
                    sSql = "select * from dtRtItMd75107 where ItmCd = ? order by ItmCd"
                    Try
                        OledbConnEvviTix5 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                    Catch
                    End Try
                    Dim LcmdCm As New OleDb.OleDbCommand(sSql, OledbConnEvviTix5)
                    LcmdCm.CommandType = CommandType.Text
                    LcmdCm.Parameters.AddWithValue("@ItmCd", dmoItem.Trim)
                    Try
                        OledbConnEvviTix5.Open()
                        LrdRd2 = LcmdCm.ExecuteReader()
                        If LrdRd2.HasRows = True Then
                            While LrdRd2.Read
                                If Not String.IsNullOrEmpty(LrdRd2.Item("mdId").ToString) Then
                                    vMdIdFind = LrdRd2.Item("mdId").ToString.Trim
                                    Lintcount = Lintcount + 1
                                    ReDim Preserve vMdId(Lintcount)
                                    If lstrCommand = " where " Then
                                        lstrCommand = lstrCommand & " MdId = ?"
                                    Else
                                        lstrCommand = lstrCommand & " or MdId = ?"
                                    End If
                                    vMdId(Lintcount - 1) = vMdIdFind.Trim
                                End If
                            End While
                        End If
                        OledbConnEvviTix5.Close()
                        LrdRd2.Close()
                    Catch ex As Exception
                        OledbConnEvviTix5.Close()
                    End Try
                End If
            Catch ex As Exception
                WriteLogFilesACD("logcall.log", "Error 104402, Finding Item Modifiers. Please Contact your system manager." & ex.Message.ToString)
            End Try

            ' With no ids, the method returns before sClearidmenumodifiers runs and before any
            ' array is rebuilt.
            If lstrCommand = " where " Then
                Exit Sub
            End If

            ' Called only once at least one modifier id exists, and before the count query.
            sClearidmenumodifiers()

            vLongQuantity = 0
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                sSql2 = "select count(*) from dtRtModL75106 where " & sqlCmd
                Dim LcmdCm As New OdbcCommand(sSql2, sqlConncnConEvviTix5)
                LcmdCm.CommandType = CommandType.StoredProcedure
                Dim vcmd As OdbcParameter()
                Dim vIndex As Int32 = 0
                ' One parameter is added per collected id in the same order the placeholders were
                ' appended. They all share the name @MdId, and ODBC matches them by position, so
                ' the first id fills the first marker.
                ReDim vcmd(Lintcount)
                Try
                    For vIndex = 0 To Lintcount - 1
                        vcmd(vIndex) = LcmdCm.Parameters.Add("@MdId", OdbcType.NVarChar, 20)
                        vcmd(vIndex).Value = vMdId(vIndex).Trim
                    Next
                Catch ex As Exception
                    Exit Try
                End Try
                Try
                    sqlConncnConEvviTix5.Open()
                    Dim LrdRd3 As OdbcDataReader = LcmdCm.ExecuteReader()
                    If LrdRd3.HasRows = True Then
                        While LrdRd3.Read
                            If Not String.IsNullOrEmpty(LrdRd3.Item(0).ToString) Then
                                ' If the reader returned several rows, the last non-empty value
                                ' would win; COUNT(*) without grouping gives one row. A failed
                                ' count leaves vLongQuantity at 0, so nothing below runs.
                                vLongQuantity = LrdRd3.Item(0)
                            End If
                        End While
                    End If
                    sqlConncnConEvviTix5.Close()
                Catch ex As Exception
                    sqlConncnConEvviTix5.Close()
                    Exit Try
                End Try
            Else
                sSql = "select COUNT(*) from dtRtModL75106 " & lstrCommand

                Try
                    OledbConnEvviTix5 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                Catch
                End Try
                Dim LcmdCm As New OleDb.OleDbCommand(sSql, OledbConnEvviTix5)
                LcmdCm.CommandType = CommandType.Text
                ' Each parameter gets a distinct name such as @MdId0 and @MdId1, but OleDb still
                ' binds them in the order added, matching the order of the ? markers.
                For vIndex As Int32 = 0 To Lintcount - 1
                    LcmdCm.Parameters.AddWithValue("@MdId" & vIndex, vMdId(vIndex).Trim)
                Next
                Try
                    OledbConnEvviTix5.Open()
                    LrdRd2 = LcmdCm.ExecuteReader()
                    If LrdRd2.HasRows = True Then
                        While LrdRd2.Read
                            If Not String.IsNullOrEmpty(LrdRd2.Item(0).ToString) Then
                                vLongQuantity = LrdRd2.Item(0)
                            End If
                        End While
                    End If
                    OledbConnEvviTix5.Close()
                    LrdRd2.Close()
                Catch ex As Exception
                    OledbConnEvviTix5.Close()
                End Try
            End If
            ' The three arrays are recreated with upper bound 1, so an unused index 0 and slot 1
            ' exist even when a column has no values at all.
            If vLongQuantity > 0 Then
                ReDim vlngFindItemTotalMinimumCount(1)
                ReDim vlngFindItemTotalMaximumCount(1)
                ReDim vlngFindItemTotalFreeCount(1)
                If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                    sSql2 = "select * from dtRtModL75106 where " & sqlCmd
                    Dim LcmdCm As New OdbcCommand(sSql2, sqlConncnConEvviTix5)
                    LcmdCm.CommandType = CommandType.StoredProcedure
                    Dim vcmd As OdbcParameter()
                    Dim vIndex As Int32 = 0
                    ReDim vcmd(Lintcount)
                    Try
                        For vIndex = 0 To Lintcount - 1
                            vcmd(vIndex) = LcmdCm.Parameters.Add("@MdId", OdbcType.NVarChar, 20)
                            vcmd(vIndex).Value = vMdId(vIndex).Trim
                        Next
                    Catch ex As Exception

                    End Try
                    Try
                        sqlConncnConEvviTix5.Open()
                        Dim LrdRd3 As OdbcDataReader = LcmdCm.ExecuteReader()
                        If LrdRd3.HasRows = True Then
                            ' Set only when modifier rows exist; this method never sets it back to
                            ' False.
                            vboolModifiersItemDisplayed = True
                            While LrdRd3.Read
                                If Not String.IsNullOrEmpty(LrdRd3.Item("MdId").ToString) Then
                                    If Not String.IsNullOrEmpty(LrdRd3.Item("minimum").ToString) Then
                                        ' The tally is raised first and then used as the index, so
                                        ' values start at slot 1. For rows whose minimum is 1,
                                        ' empty, then 2: vLngMinimum ends at 2, slot 1 holds 1 and
                                        ' slot 2 holds 2. The other two columns are counted
                                        ' separately, so the three counts can differ.
                                        vLngMinimum = vLngMinimum + 1
                                        ReDim Preserve vlngFindItemTotalMinimumCount(vLngMinimum)
                                        vlngFindItemTotalMinimumCount(vLngMinimum) = LrdRd3.Item("minimum")
                                    End If
                                    If Not String.IsNullOrEmpty(LrdRd3.Item("maximum").ToString) Then
                                        vLngMaximum = vLngMaximum + 1
                                        ReDim Preserve vlngFindItemTotalMaximumCount(vLngMaximum)
                                        vlngFindItemTotalMaximumCount(vLngMaximum) = LrdRd3.Item("maximum")
                                    End If
                                    If Not String.IsNullOrEmpty(LrdRd3.Item("free").ToString) Then
                                        vLngFree = vLngFree + 1
                                        ReDim Preserve vlngFindItemTotalFreeCount(vLngFree)
                                        vlngFindItemTotalFreeCount(vLngFree) = LrdRd3.Item("free")
                                    End If
                                End If
                            End While
                        End If
                        sqlConncnConEvviTix5.Close()
                    Catch ex As Exception
                        sqlConncnConEvviTix5.Close()
                        Exit Try
                    End Try
                Else
                    ' The OleDb path orders rows by MdId, so the arrays follow MdId order. The
                    ' ODBC query has no ORDER BY, so its row order is whatever the server returns.
                    sSql = "select * from dtRtModL75106 " & lstrCommand & " order by MdId"
                    Try
                        OledbConnEvviTix5 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                    Catch
                    End Try
                    Dim LcmdCm As New OleDb.OleDbCommand(sSql, OledbConnEvviTix5)
                    LcmdCm.CommandType = CommandType.Text
                    For vIndex As Int32 = 0 To Lintcount - 1
                        LcmdCm.Parameters.AddWithValue("@MdId" & vIndex, vMdId(vIndex).Trim)
                    Next
                    Try
                        OledbConnEvviTix5.Open()
                        LrdRd2 = LcmdCm.ExecuteReader()
                        If LrdRd2.HasRows = True Then
                            vboolModifiersItemDisplayed = True
                            While LrdRd2.Read
                                If Not String.IsNullOrEmpty(LrdRd2.Item("MdId").ToString) Then
                                    If Not String.IsNullOrEmpty(LrdRd2.Item("minimum").ToString) Then
                                        vLngMinimum = vLngMinimum + 1
                                        ReDim Preserve vlngFindItemTotalMinimumCount(vLngMinimum)
                                        vlngFindItemTotalMinimumCount(vLngMinimum) = LrdRd2.Item("minimum")
                                    End If
                                    If Not String.IsNullOrEmpty(LrdRd2.Item("maximum").ToString) Then
                                        vLngMaximum = vLngMaximum + 1
                                        ReDim Preserve vlngFindItemTotalMaximumCount(vLngMaximum)
                                        vlngFindItemTotalMaximumCount(vLngMaximum) = LrdRd2.Item("maximum")
                                    End If
                                    If Not String.IsNullOrEmpty(LrdRd2.Item("free").ToString) Then
                                        vLngFree = vLngFree + 1
                                        ReDim Preserve vlngFindItemTotalFreeCount(vLngFree)
                                        vlngFindItemTotalFreeCount(vLngFree) = LrdRd2.Item("free")
                                    End If
                                End If
                            End While
                        End If
                        OledbConnEvviTix5.Close()
                        LrdRd2.Close()
                    Catch ex As Exception
                        OledbConnEvviTix5.Close()
                    End Try
                End If
                ' Published only when the count query found rows. The counts tell callers how many
                ' array slots, from 1 upward, hold real values.
                vlngFindItemMinimumCount = vLngMinimum
                vlngFindItemMaximumCount = vLngMaximum
                vlngFindItemFreeCount = vLngFree

            End If

            ' Any exception that escapes the inner handlers goes to the empty catch below. The
            ' fields then keep whatever values they held when it was thrown.
            Exit Sub
        Catch ex As Exception
        End Try
    End Sub
End Class
