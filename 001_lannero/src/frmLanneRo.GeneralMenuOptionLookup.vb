' Looks up a menu option's key and its button colours for the form, first in the in-memory table
' dtRtOpGr75103MenuOptions_DT and then in the database, or in the database alone. Both lookups
' keep the colours as strings until the end, then turn them into the two public Color fields with
' ColorTranslator.FromWin32. That makes those fields shared output that callers read after the
' call returns. The toolbar click handler uses the id-based lookup to decide whether to close the
' form. RunCampaignScript shows the campaign script panel and starts it at the current question.
Imports System
Imports System.Security
Imports System.Windows.Forms
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.Object
Imports System.Linq

Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set only at the end of FindGeneralMenuIdOptions or FindGeneralMenuIdOptionsv2, from the
    ''' colour strings those methods fill. If a colour string is blank, the field keeps the value it
    ''' had before the call.
    ''' </summary>
    Public vNewMenuOptionsButtonBackColor As Color
    Public vNewMenuOptionsButtonForeColor As Color

    ''' <summary>
    ''' Returns the trimmed keyopt for the menu id and group, and sets the colour fields as a side
    ''' effect. With pTypeMultiCpny = 1 the match is also limited to pCpnyID. Database type 1 tries
    ''' the cached table before a stored procedure; any other type queries the dtRtOpGr75103 table
    ''' over OLE DB.
    ''' </summary>
    Public Function FindGeneralMenuIdOptions(ByVal fmoId As Integer, ByVal fmoMenuGroup As String, ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer) As String
        ' 1 is Sql Server or Access, function will work with sp
        Dim sqlSelectCmd3 As String = ""
        Dim vSqlQueryKey As String = ""
        Dim sqlrdr3sql As OdbcDataReader
        Dim sqlOlerdrsql As OleDbDataReader
        ' Progress marker that is appended to every error message, so the number shown tells which
        ' step failed.
        Dim m As Integer = 0
        Dim vkeyOpt As String = ""

        ' An id of 0 returns an empty string at once and leaves both colour strings and both Color
        ' fields untouched.
        If fmoId = 0 Then
            Return vkeyOpt.Trim
        End If
        ' Resets the colour strings before each lookup so a miss does not reuse the colours of an
        ' earlier call.
        vstrMenuOptionsButtonBackColor = &H80000009
        vstrMenuOptionsButtonForeColor = &H80000012

        Try
            ' Only type 1 uses the cache and the ODBC stored procedures. Every other value takes
            ' the OLE DB branch.
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                ' Microsoft SQL Server.
                m = 443

                'Try To find in Array
                Dim FoundInArray As Boolean = False
                Dim vRowArrayOption() As DataRow
                Dim vRowOxP As Integer = 0
                m = 3
                Try
                    If pTypeMultiCpny = 1 Then
                        ' The group's single quotes are doubled so the filter stays valid. For
                        ' example, id 12, group O'Neil and company 3 give "IdMnu = 12 and grp =
                        ' 'O''Neil' and CpnyID = 3".
                        vRowArrayOption = dtRtOpGr75103MenuOptions_DT.Select("IdMnu = " & fmoId & " and grp = '" & fmoMenuGroup.Trim.Replace("'", "''") & "' and CpnyID = " & pCpnyID, "IdMnu")
                    Else
                        vRowArrayOption = dtRtOpGr75103MenuOptions_DT.Select("IdMnu = " & fmoId & " and grp = '" & fmoMenuGroup.Trim.Replace("'", "''") & "'", "IdMnu")
                    End If
                    m = 4
                    If Not (vRowArrayOption Is Nothing) Then
                        Try
                            ' Only the first row whose IdMnu is not empty is used. The loop exits
                            ' once FoundInArray is set, so later duplicates are ignored.
                            For vRowOxP = 0 To vRowArrayOption.Length - 1
                                m = 7
                                If Not String.IsNullOrEmpty(vRowArrayOption(vRowOxP)("IdMnu").ToString) Then
                                    m = 8
                                    If Not String.IsNullOrEmpty(vRowArrayOption(vRowOxP)("keyopt").ToString) Then
                                        vkeyOpt = vRowArrayOption(vRowOxP)("keyopt").ToString.Trim()
                                    Else
                                        vkeyOpt = ""
                                    End If

                                    If Not String.IsNullOrEmpty(vRowArrayOption(vRowOxP)("bclor").ToString) Then
                                        vstrMenuOptionsButtonBackColor = vRowArrayOption(vRowOxP)("bclor").ToString.Trim
                                    Else
                                        ' The cache fallbacks for empty colours differ from the
                                        ' defaults that the database branches use.
                                        vstrMenuOptionsButtonBackColor = "4227327"
                                    End If
                                    If Not String.IsNullOrEmpty(vRowArrayOption(vRowOxP)("fclor").ToString) Then
                                        vstrMenuOptionsButtonForeColor = vRowArrayOption(vRowOxP)("fclor").ToString.Trim
                                    Else
                                        vstrMenuOptionsButtonForeColor = 0  'no uso el system
                                    End If
                                    FoundInArray = True
                                End If
                                If FoundInArray Then
                                    Exit For
                                End If
                            Next
                        Catch ex As Exception
                            MsgBox("Error #515129, " & Err.Description & ". Please contact your system manager. " & m)
                        End Try

                    End If
                Catch ex As Exception
                    MsgBox("Error #515246, " & Err.Description & ". Please contact your system manager. " & m)
                End Try

                ' The stored procedure runs only when the cache gave no usable row, including when
                ' the filter or a row read threw and was reported above.
                If Not FoundInArray Then
                    If pTypeMultiCpny = 1 Then
                        ' The ? placeholders are bound by position in ODBC, so the parameters must
                        ' be added in the order id, group, company.
                        sqlSelectCmd3 = "{call spGetSQLSpdtRtOpGr75103src3Cpny(?,?,?)}"
                    Else
                        sqlSelectCmd3 = "{call spGetSQLSpdtRtOpGr75103src3(?,?)}"
                    End If
                    Dim sqlCommand3 As OdbcCommand = _
                    New OdbcCommand(sqlSelectCmd3, sqlConncnConEvviTix6)
                    ' 4 is CommandType.StoredProcedure.
                    sqlCommand3.CommandType = 4
                    Try
                        sqlCommand3.Parameters.Add("@IdMnu", OdbcType.Int).Value = fmoId
                        sqlCommand3.Parameters.Add("@grp", OdbcType.NVarChar, 60).Value = fmoMenuGroup.Trim
                        If pTypeMultiCpny = 1 Then
                            sqlCommand3.Parameters.Add("@cpnyID", OdbcType.Int).Value = pCpnyID
                        End If

                    Catch ex As Exception
                    End Try
                    Try
                        ' The shared ODBC connection is opened here and must be closed before it
                        ' can be opened again.
                        sqlConncnConEvviTix6.Open()
                        sqlrdr3sql = sqlCommand3.ExecuteReader()
                        m = 4
                        If sqlrdr3sql.HasRows Then
                            m = 9
                            ' Every returned row overwrites the key and colours, so when there are
                            ' several rows the last one wins.
                            While sqlrdr3sql.Read
                                If Not String.IsNullOrEmpty(sqlrdr3sql.Item("keyopt").ToString) Then
                                    vkeyOpt = sqlrdr3sql.Item("keyopt").ToString.Trim()
                                Else
                                    vkeyOpt = ""
                                End If

                                If Not String.IsNullOrEmpty(sqlrdr3sql.Item("bclor").ToString) Then
                                    vstrMenuOptionsButtonBackColor = sqlrdr3sql.Item("bclor").ToString.Trim
                                Else
                                    vstrMenuOptionsButtonBackColor = &H80000009
                                End If

                                If Not String.IsNullOrEmpty(sqlrdr3sql.Item("fclor").ToString) Then
                                    vstrMenuOptionsButtonForeColor = sqlrdr3sql.Item("fclor").ToString.Trim
                                Else
                                    vstrMenuOptionsButtonForeColor = &H80000012

                                End If

                            End While
                        End If
                        ' The connection is closed on both success and error so the next lookup
                        ' can open it again. Errors here are reported by the outer handler and
                        ' the defaults stay.
                        sqlConncnConEvviTix6.Close()
                    Catch ex As Exception
                        sqlConncnConEvviTix6.Close()
                        ' Rethrowing skips m = 450 and sends control to the outer handler's
                        ' message.
                        Throw
                    End Try
                End If
                m = 450

            Else
                ' mictosoft access
                vSqlQueryKey = "select * from dtRtOpGr75103 where IdMnu = " & fmoId & " and grp = ? order by IdMnu"
                Try
                    ' A new OLE DB connection is created from gStrConnectionStringDB1 on every
                    ' call.
                    OledbConnEvviTix6 = New OleDbConnection(gStrConnectionStringDB1)
                Catch myerror1 As Exception
                    MessageBox.Show("Error 90180,:" & vbCrLf & myerror1.Message)
                End Try
                Dim mOleDbSelectCommand3 As OleDbCommand = _
                       New OleDbCommand(vSqlQueryKey, OledbConnEvviTix6)
                mOleDbSelectCommand3.CommandType = 1
                ' Only the group is a parameter, and the id is joined into the SQL text. For
                ' example, id 7 gives "where IdMnu = 7 and grp = ?".
                mOleDbSelectCommand3.Parameters.AddWithValue("@grp", fmoMenuGroup.Trim)
                Try
                    OledbConnEvviTix6.Open()
                    ' As with ODBC, each row read overwrites the previous values, so the last row
                    ' decides the result.
                    sqlOlerdrsql = mOleDbSelectCommand3.ExecuteReader()
                    m = 4
                    If sqlOlerdrsql.HasRows Then
                        m = 9
                        While sqlOlerdrsql.Read
                            If Not String.IsNullOrEmpty(sqlOlerdrsql.Item("keyopt").ToString) Then
                                vkeyOpt = sqlOlerdrsql.Item("keyopt").ToString.Trim()
                            Else
                                vkeyOpt = ""
                            End If

                            If Not String.IsNullOrEmpty(sqlOlerdrsql.Item("bclor").ToString) Then
                                vstrMenuOptionsButtonBackColor = sqlOlerdrsql.Item("bclor").ToString.Trim
                            Else
                                vstrMenuOptionsButtonBackColor = &H80000009
                            End If

                            If Not String.IsNullOrEmpty(sqlOlerdrsql.Item("fclor").ToString) Then
                                vstrMenuOptionsButtonForeColor = sqlOlerdrsql.Item("fclor").ToString.Trim
                            Else
                                vstrMenuOptionsButtonForeColor = &H80000012
                            End If

                        End While
                    End If
                    OledbConnEvviTix6.Close()
                    sqlOlerdrsql.Close()

                Catch myerror1 As Exception
                    ' Errors on the OLE DB path close the connection and are not shown, so the
                    ' default colours and an empty key stay.
                    OledbConnEvviTix6.Close()
                End Try

            End If

        Catch ex As Exception
            ' Reached by errors rethrown from the ODBC block or raised outside the inner handlers.
            ' The current value of m is added to the message.
            MsgBox("Error 2209421, " & Err.Description & ". Please contact your system manager. " & m)
        End Try

        Try
            ' The colour string is converted implicitly to an integer in 0x00BBGGRR layout. For
            ' example, "255" gives FromWin32(255), which is pure red. Text that is not numeric
            ' raises an error here, and that error is reported below.
            If vstrMenuOptionsButtonBackColor.Trim <> "" Then
                vNewMenuOptionsButtonBackColor = System.Drawing.ColorTranslator.FromWin32(vstrMenuOptionsButtonBackColor)
            End If
            If vstrMenuOptionsButtonForeColor.Trim <> "" Then
                vNewMenuOptionsButtonForeColor = System.Drawing.ColorTranslator.FromWin32(vstrMenuOptionsButtonForeColor)
            End If

        Catch ex As Exception
            MsgBox("Error 2244204, " & Err.Description & ". Please contact your system manager. " & m)
        End Try
        ' Trimmed again, so a key with only spaces comes back as an empty string.
        Return vkeyOpt.Trim
    End Function
    ''' <summary>
    ''' Same lookup as FindGeneralMenuIdOptions, but it matches on the key option string and returns
    ''' nothing. Only the colour fields change.
    ''' </summary>
    Public Sub FindGeneralMenuIdOptionsv2(ByVal fKeyOpt As String, ByVal fmoMenuGroup As String, ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer)
        ' 1 is Sql Server or Access, function will work with sp
        Dim vSqlQueryKey As String = ""
        Dim sqlSelectCmd3 As String = ""
        Dim sqlrdr3sql As OdbcDataReader
        Dim sqlOlerdrsql As OleDbDataReader
        Dim m As Integer = 0
        ' A blank key exits before the colour strings are reset, so the colour fields keep their
        ' earlier values.
        If fKeyOpt.Trim = "" Then
            Exit Sub
        End If

        vstrMenuOptionsButtonBackColor = &H80000009
        vstrMenuOptionsButtonForeColor = &H80000012
        Try
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                ' Microsoft SQL Server.
                m = 443

                'Try To find in Array
                Dim FoundInArray As Boolean = False
                Dim vRowArrayOption() As DataRow
                Dim vRowOxP As Integer = 0
                m = 3
                Try
                    If pTypeMultiCpny = 1 Then
                        ' The key and the group both have their quotes doubled, and the matching
                        ' cache rows are sorted by IdMnu.
                        vRowArrayOption = dtRtOpGr75103MenuOptions_DT.Select("KeyOpt = '" & fKeyOpt.Trim.Replace("'", "''") & "' and grp = '" & fmoMenuGroup.Trim.Replace("'", "''") & "' and CpnyID = " & pCpnyID, "IdMnu")
                    Else
                        vRowArrayOption = dtRtOpGr75103MenuOptions_DT.Select("KeyOpt = '" & fKeyOpt.Trim.Replace("'", "''") & "' and grp = '" & fmoMenuGroup.Trim.Replace("'", "''") & "'", "IdMnu")
                    End If
                    m = 4
                    If Not (vRowArrayOption Is Nothing) Then
                        Try
                            For vRowOxP = 0 To vRowArrayOption.Length - 1
                                m = 7
                                ' A row counts as found when its KeyOpt is not empty, and the
                                ' first such row supplies the colours.
                                If Not String.IsNullOrEmpty(vRowArrayOption(vRowOxP)("KeyOpt").ToString) Then
                                    m = 8
                                    If Not String.IsNullOrEmpty(vRowArrayOption(vRowOxP)("bclor").ToString) Then
                                        vstrMenuOptionsButtonBackColor = vRowArrayOption(vRowOxP)("bclor").ToString.Trim
                                    Else
                                        vstrMenuOptionsButtonBackColor = "4227327"
                                    End If
                                    If Not String.IsNullOrEmpty(vRowArrayOption(vRowOxP)("fclor").ToString) Then
                                        vstrMenuOptionsButtonForeColor = vRowArrayOption(vRowOxP)("fclor").ToString.Trim
                                    Else
                                        vstrMenuOptionsButtonForeColor = 0
                                    End If
                                    FoundInArray = True
                                End If
                                If FoundInArray Then
                                    Exit For
                                End If
                            Next
                        Catch ex As Exception
                            MsgBox("Error #515129, " & Err.Description & ". Please contact your system manager. " & m)
                        End Try

                    End If
                Catch ex As Exception
                    MsgBox("Error #515246, " & Err.Description & ". Please contact your system manager. " & m)
                End Try

                ' Falls back to the src4 procedures, which take the key in place of the menu id.
                If Not FoundInArray Then
                    If pTypeMultiCpny = 1 Then
                        sqlSelectCmd3 = "{call spGetSQLSpdtRtOpGr75103src4Cpny(?,?,?)}"
                    Else
                        sqlSelectCmd3 = "{call spGetSQLSpdtRtOpGr75103src4(?,?)}"
                    End If
                    Dim sqlCommand3 As OdbcCommand = _
                    New OdbcCommand(sqlSelectCmd3, sqlConncnConEvviTix6)
                    sqlCommand3.CommandType = 4
                    Try
                        ' Positional binding means the parameters must be added in the order key,
                        ' group, company, matching the placeholders.
                        sqlCommand3.Parameters.Add("@KeyOpt", OdbcType.NVarChar, 60).Value = fKeyOpt.Trim
                        sqlCommand3.Parameters.Add("@grp", OdbcType.NVarChar, 60).Value = fmoMenuGroup.Trim
                        If pTypeMultiCpny = 1 Then
                            sqlCommand3.Parameters.Add("@cpnyID", OdbcType.Int).Value = pCpnyID
                        End If
                    Catch ex As Exception

                    End Try
                    Try
                        sqlConncnConEvviTix6.Open()
                        sqlrdr3sql = sqlCommand3.ExecuteReader()
                        m = 4

                        If sqlrdr3sql.HasRows Then
                            m = 9
                            ' Only the colours are read here. As in the id lookup, the last row
                            ' wins.
                            While sqlrdr3sql.Read

                                If Not String.IsNullOrEmpty(sqlrdr3sql.Item("bclor").ToString) Then
                                    vstrMenuOptionsButtonBackColor = sqlrdr3sql.Item("bclor").ToString.Trim
                                Else
                                    vstrMenuOptionsButtonBackColor = &H80000009
                                End If

                                If Not String.IsNullOrEmpty(sqlrdr3sql.Item("fclor").ToString) Then
                                    vstrMenuOptionsButtonForeColor = sqlrdr3sql.Item("fclor").ToString.Trim
                                Else
                                    vstrMenuOptionsButtonForeColor = &H80000012
                                End If

                            End While
                        End If
                        sqlConncnConEvviTix6.Close()

                    Catch ex As Exception
                        sqlConncnConEvviTix6.Close()
                        Throw
                    End Try
                End If
                m = 450

            Else
                ' mictosoft access
                vSqlQueryKey = "select * from dtRtOpGr75103 where KEYoPT = ? and grp = ? order by IdMnu"
                Try
                    OledbConnEvviTix6 = New OleDbConnection(gStrConnectionStringDB1)
                Catch myerror1 As Exception
                    MessageBox.Show("Error 90180,:" & vbCrLf & myerror1.Message)
                End Try
                Dim mOleDbSelectCommand3 As OleDbCommand = _
                       New OleDbCommand(vSqlQueryKey, OledbConnEvviTix6)
                mOleDbSelectCommand3.CommandType = 1
                ' OLE DB also binds ? by position, so the key must be added before the group, as
                ' in the query text.
                mOleDbSelectCommand3.Parameters.AddWithValue("@KeyOpt", fKeyOpt.Trim)
                mOleDbSelectCommand3.Parameters.AddWithValue("@grp", fmoMenuGroup.Trim)
                Try
                    OledbConnEvviTix6.Open()
                    sqlOlerdrsql = mOleDbSelectCommand3.ExecuteReader()
                    m = 4
                    If sqlOlerdrsql.HasRows Then
                        m = 9
                        While sqlOlerdrsql.Read

                            If Not String.IsNullOrEmpty(sqlOlerdrsql.Item("bclor").ToString) Then
                                vstrMenuOptionsButtonBackColor = sqlOlerdrsql.Item("bclor").ToString.Trim
                            Else
                                vstrMenuOptionsButtonBackColor = &H80000009
                            End If

                            If Not String.IsNullOrEmpty(sqlOlerdrsql.Item("fclor").ToString) Then
                                vstrMenuOptionsButtonForeColor = sqlOlerdrsql.Item("fclor").ToString.Trim
                            Else
                                vstrMenuOptionsButtonForeColor = &H80000012
                            End If

                        End While
                    End If
                    OledbConnEvviTix6.Close()
                    sqlOlerdrsql.Close()
                Catch myerror1 As Exception
                    ' A failure here is silent and leaves the default colours that were set at the
                    ' start.
                    OledbConnEvviTix6.Close()
                End Try

            End If

        Catch ex As Exception
            MsgBox("Error 2209421, " & Err.Description & ". Please contact your system manager. " & m)
        End Try

        Try
            ' Uses the same conversion as FindGeneralMenuIdOptions, so blank strings leave the
            ' previous Color values.
            If vstrMenuOptionsButtonBackColor.Trim <> "" Then
                vNewMenuOptionsButtonBackColor = System.Drawing.ColorTranslator.FromWin32(vstrMenuOptionsButtonBackColor)
            End If
            If vstrMenuOptionsButtonForeColor.Trim <> "" Then
                vNewMenuOptionsButtonForeColor = System.Drawing.ColorTranslator.FromWin32(vstrMenuOptionsButtonForeColor)
            End If

        Catch ex As Exception
            MsgBox("Error 2244204, " & Err.Description & ". Please contact your system manager. " & m)
        End Try

    End Sub
    ''' <summary>
    ''' Treats the sender's text as a numeric menu id and looks it up with an empty group.
    ''' </summary>
    Private Sub tstbmenu_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' CInt on non-numeric text throws, and the empty handler below swallows the error, so
            ' the click then does nothing.
            Dim vKeyOptIn As String = sender.ToString.Trim
            Dim vTypeMultiCpny As Integer = 0
            Dim vCpnyId As Integer = 0
            ' The lookup is filtered by company only when company ids are enabled, using the
            ' currently selected call company.
            If m_vboolEnabledCompanyID Then
                vCpnyId = vintSelectedCallCpnyID
                vTypeMultiCpny = 1
            End If
            Dim vStrMnuOption As String = FindGeneralMenuIdOptions(CInt(vKeyOptIn.Trim), "", vTypeMultiCpny, vCpnyId)
            ' Only a key of EXIT, compared without regard to case, has an effect: it closes this
            ' form.
            If vStrMnuOption.Trim <> "" And vStrMnuOption.Trim.ToUpper <> "EXIT" Then
            ElseIf vStrMnuOption.Trim.ToUpper = "EXIT" Then
                Me.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Places the scripting container and shows the current question. Any error is swallowed.
    ''' </summary>
    Public Sub RunCampaignScript()
        Try
            tlpContanerScripting.Top = 194
            tlpContanerScripting.Left = 336
            ' Question numbers -1 and 0 both restart the script at question 1.
            If vintScriptNextQuestionNumber = -1 Or vintScriptNextQuestionNumber = 0 Then
                vintScriptNextQuestionNumber = 1
            End If
            ' The label is replaced only when there is a description, giving for example "Campaign
            ' Script - Sales". Otherwise it keeps its earlier text.
            If vstrCampaignScriptDescription.Trim <> "" Then
                lblShowContainer.Text = "Campaign Script"
                lblShowContainer.Text = lblShowContainer.Text.Trim & " - " & vstrCampaignScriptDescription
            End If
            ' The previous question is set equal to the one about to be shown. This must happen
            ' before the history entry is added and the script is shown.
            vintScriptPreviousQuestionNumber = vintScriptNextQuestionNumber

            ' The question number is recorded first, then ShowScript displays it for
            ' vstrCampaignScriptId.
            AddPreviousListQuestion(vintScriptNextQuestionNumber)
            ShowScript(vintScriptNextQuestionNumber, vstrCampaignScriptId)
        Catch ex As Exception
        End Try
    End Sub
End Class
