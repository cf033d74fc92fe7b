' Checks each "|"-separated dial plan pattern in txtDialPlan and, when asked, saves its parsed
' parts for the SIP account in txtSipAccount. For each pattern it clears a staging table and reads
' the delimiter pairs the database defines. It writes the text found between each pair back to
' that table through a second connection, then reads the staged rows again through a third. That
' read-back decides whether the pattern has the required parts, which flag values go with it, and
' whether an insert or an update procedure receives fourteen parameters. Per-pattern verdicts
' collect in a parallel array, and the shared connections are opened and closed around each
' command.
Imports System.Data.Odbc
Imports System.Threading
Partial Public Class frmSipServerSettings
    Inherits System.Windows.Forms.Form

#Region "General Declarations"
#End Region

    ''' <summary>
    ''' Passing True first deletes the account's existing dial plan and then writes each accepted
    ''' pattern. The result is True only when the structure flag ends True and no entry in the
    ''' result array is "NO". An error reaching the outer handler is logged and leaves the result
    ''' False.
    ''' </summary>
    Public Function ProcessDialPlan(ByVal pdpboolUpdateDialPlan As Boolean) As Boolean
        Dim vbooleanReturn As Boolean = False
        Dim varrayOriginalDialPlan() As String
        Dim varrayDialPlanResults() As String
        Dim vintIndexDialPlan As Integer
        Dim vstringSqlCmd As String = ""
        Dim varrayDialPlan() As String
        Dim vintIndexPreDialPlan As Integer
        Dim vintIndexSubDialPlan As Integer
        Dim vblDialPlan As Boolean
        Dim vintIndexFoundDialPlan As Integer
        Dim vbooleanFoundStruct As Boolean = False
        Dim vintLoopDialPlan As Integer
        Dim vstringSubstringDialPlan As String
        Dim vlongCharSubstring As Long
        Dim vstringDialPlan As String
        Dim vstringFnShic As String
        Dim vdtrPar As OdbcDataReader
        Dim veboolRecordFound As Boolean
        Dim vintEnbld As Integer = 0
        Dim vbooleanRoutingFound As Boolean
        Dim vbooleanDialupFound As Boolean = False
        Dim vbooleanEncontrado0 As Boolean = False
        Dim vbooleanEncontrado1 As Boolean

        Dim vdtrSpDpln92001 As OdbcDataReader

        Dim strsrc As String
        Dim strresult As String
        Dim strleng As String

        Dim varrayTempVariablesDialPlan() As String
        Dim varrayTempValuesDialPlan() As Object

        Dim vstringTmp As String
        Dim varrayTmpDialPlan() As String

        Dim vintrtngDscn As Integer = -1
        Dim vintExt As Integer = 0

        ' Both arrays start with the same pieces, so index i of the result array pairs with
        ' pattern i. Entries later become "YES" or "NO". One that is never overwritten keeps its
        ' pattern text, and the final check does not count that text as a failure. For example,
        ' "A|B" gives patterns at indexes 0 and 1.
        varrayOriginalDialPlan = Split(txtDialPlan.Text, "|")
        varrayDialPlanResults = Split(txtDialPlan.Text, "|")
        Try
            ' When saving, this runs once, before any pattern is checked, so it runs even when the
            ' method later returns False.
            If pdpboolUpdateDialPlan = True Then
                Call DeleteDialPlan(txtSipAccount.Text.Trim)
            End If

            For vintIndexDialPlan = 0 To UBound(varrayOriginalDialPlan)

                ' The statement has no WHERE clause, so it clears result, leng and rdy on every
                ' row of the staging table. Rows marked ready for the previous pattern therefore
                ' cannot count in this pattern's read-back.
                vstringSqlCmd = "Update dtSpDSrc92002 set result='', leng=0, rdy=0 "
                Dim vodbcSqlCmdLimpNoFnd0 As OdbcCommand
                ' Create the OdbcCommand.
                vodbcSqlCmdLimpNoFnd0 = New OdbcCommand(vstringSqlCmd, sqlConnEvviTixOdbc)
                ' Set the CommandType to text.
                vodbcSqlCmdLimpNoFnd0.CommandType = CommandType.Text
                Try
                    sqlConnEvviTixOdbc.Open()
                    vodbcSqlCmdLimpNoFnd0.ExecuteNonQuery()
                    sqlConnEvviTixOdbc.Close()
                Catch ex As Exception
                    sqlConnEvviTixOdbc.Close()
                    ' The connection is closed before the rethrow so the outer handler, which logs
                    ' and returns False, does not find it open.
                    Throw
                End Try

                vstringDialPlan = varrayOriginalDialPlan(vintIndexDialPlan)
                ' This procedure supplies the delimiter rows. The same procedure is called again
                ' after this loop to read the staged values back.
                vstringSqlCmd = "{call SpGetSQLDilplnSrcdtSpDSrc92002 }"

                Dim vodbcSqlCmdGetDialPlanTrgts As OdbcCommand
                ' Create the OdbcCommand.
                vodbcSqlCmdGetDialPlanTrgts = New OdbcCommand(vstringSqlCmd, sqlConnEvviTixOdbc)
                ' Set the CommandType to stored procedure.
                vodbcSqlCmdGetDialPlanTrgts.CommandType = CommandType.StoredProcedure
                Try
                    sqlConnEvviTixOdbc.Open()
                    vdtrPar = vodbcSqlCmdGetDialPlanTrgts.ExecuteReader()
                    If vdtrPar.HasRows Then
                        Do While vdtrPar.Read()

                            ' Rows whose src is empty or blank are skipped. src holds an opening
                            ' and a closing sign separated by "|", so index 0 is the opening sign
                            ' and index 1 the closing sign. The whole trimmed src is kept to be
                            ' sent with the update below.
                            If Not String.IsNullOrEmpty(vdtrPar.Item("src").ToString) AndAlso vdtrPar.Item("src").ToString.Trim <> "" Then
                                varrayDialPlan = Split(vdtrPar.Item("src").ToString.Trim, "|")
                                vstringFnShic = vdtrPar.Item("src").ToString.Trim

                                vblDialPlan = False

                                ' FindCharacterDialPlan returns 0 when the sign is absent. A
                                ' nonzero value is passed on as that sign's position when the
                                ' content is extracted.
                                vintIndexPreDialPlan = FindCharacterDialPlan(vstringDialPlan.Trim, varrayDialPlan(0).Trim)

                                If vintIndexPreDialPlan <> 0 Then
                                    If FindRepeatedCharDialPlan(vstringDialPlan.Trim, varrayDialPlan(0).Trim) = True Then
                                        MsgBox("Syntax error, the sign " & varrayDialPlan(0).Trim & " is reapeated")
                                        vblDialPlan = False
                                        vbooleanFoundStruct = False
                                        varrayDialPlanResults(vintIndexDialPlan) = "NO"
                                        ' A repeated sign stops all remaining patterns, not only
                                        ' this one. VermasNo lies after the For loop, so the jump
                                        ' leaves both the reader loop and the pattern loop. The
                                        ' structure flag was just cleared, so the method returns
                                        ' False.
                                        GoTo VermasNo
                                    End If
                                End If

                                vintIndexSubDialPlan = FindCharacterDialPlan(vstringDialPlan.Trim, varrayDialPlan(1).Trim)
                                If vintIndexSubDialPlan <> 0 Then
                                    If FindRepeatedCharDialPlan(vstringDialPlan.Trim, varrayDialPlan(1).Trim) = True Then
                                        MsgBox("Syntax error, the sign " & varrayDialPlan(1).Trim & " is repeated")
                                        vblDialPlan = False
                                        vbooleanFoundStruct = False
                                        varrayDialPlanResults(vintIndexDialPlan) = "NO"
                                        GoTo VermasNo
                                    End If
                                End If

                                ' Both signs present is a usable pair. Exactly one present is a
                                ' syntax error that stops the run as above. Neither present only
                                ' marks the pattern "NO" and moves on to the next delimiter row.
                                If vintIndexPreDialPlan <> 0 And vintIndexSubDialPlan <> 0 Then
                                    vblDialPlan = True
                                Else
                                    vblDialPlan = False
                                    If vintIndexSubDialPlan = 0 And vintIndexPreDialPlan <> 0 Then
                                        MsgBox("Syntax error. there is a " & varrayDialPlan(0).Trim & " without  " & varrayDialPlan(1).Trim)
                                        vbooleanFoundStruct = False
                                        varrayDialPlanResults(vintIndexDialPlan) = "NO"
                                        GoTo VermasNo
                                    End If

                                    If vintIndexPreDialPlan = 0 And vintIndexSubDialPlan <> 0 Then
                                        MsgBox("Syntax error. there is a " & varrayDialPlan(1).Trim & "  without " & varrayDialPlan(0).Trim)
                                        vbooleanFoundStruct = False
                                        varrayDialPlanResults(vintIndexDialPlan) = "NO"
                                        GoTo VermasNo
                                    End If

                                    ' No message is shown here: a pattern that does not use this
                                    ' delimiter pair is not an error by itself. The "NO" can still
                                    ' be replaced by "YES" in the evaluation after the read-back.
                                    If vintIndexPreDialPlan = 0 And vintIndexSubDialPlan = 0 Then
                                        vblDialPlan = False
                                        vbooleanFoundStruct = False
                                        varrayDialPlanResults(vintIndexDialPlan) = "NO"
                                    End If
                                End If

                                If vblDialPlan = True Then
                                    vbooleanFoundStruct = True
                                    ' The text between the two sign positions becomes this
                                    ' delimiter's result. The read-back later gives a result of
                                    ' "E" or empty text special handling on the row whose FldSrc
                                    ' is strtrk.
                                    vstringSubstringDialPlan = FindSubStringContentDialPlan(vstringDialPlan.Trim, vintIndexPreDialPlan, vintIndexSubDialPlan)
                                    ' The length is taken before trimming, while @result below is
                                    ' trimmed, so surrounding spaces count toward @leng.
                                    vlongCharSubstring = vstringSubstringDialPlan.Length

                                    ' A separate connection is used because sqlConnEvviTixOdbc is
                                    ' held by the open reader.
                                    vstringSqlCmd = "{call SpUpdateSQLSetDialPlnSrcdtSpDSrc92002 (?, ?, ?, ?)}"
                                    Dim vodbcSqlCmdUpdDialplnTrgts As OdbcCommand
                                    ' Create the OdbcCommand.
                                    vodbcSqlCmdUpdDialplnTrgts = New OdbcCommand(vstringSqlCmd, sqlConncnConCallCenterDEx)
                                    ' Set the CommandType to stored procedure.
                                    vodbcSqlCmdUpdDialplnTrgts.CommandType = CommandType.StoredProcedure
                                    Try
                                        ' The full src text, declared three characters long, is
                                        ' sent with the result text, its length and rdy set to 1.
                                        ' Only rows with rdy set are counted in the read-back.
                                        vodbcSqlCmdUpdDialplnTrgts.Parameters.Add("@src", OdbcType.NVarChar, 3).Value = vstringFnShic.Trim
                                        vodbcSqlCmdUpdDialplnTrgts.Parameters.Add("@result", OdbcType.NVarChar, 120).Value = vstringSubstringDialPlan.Trim
                                        vodbcSqlCmdUpdDialplnTrgts.Parameters.Add("@leng", OdbcType.Int).Value = vlongCharSubstring
                                        vodbcSqlCmdUpdDialplnTrgts.Parameters.Add("@rdy", OdbcType.Bit).Value = 1
                                    Catch ex As Exception
                                        ' Dispose of the command object if the 
                                        ' parameters could not be added.
                                        '
                                        vodbcSqlCmdUpdDialplnTrgts.Dispose()
                                        ' FinDialPlan lies after the return assignment, so this
                                        ' path skips the final evaluation entirely.
                                        GoTo FinDialPlan
                                    End Try
                                    Try
                                        sqlConncnConCallCenterDEx.Open()
                                        vodbcSqlCmdUpdDialplnTrgts.ExecuteNonQuery()
                                        sqlConncnConCallCenterDEx.Close()
                                    Catch ex As Exception
                                        sqlConncnConCallCenterDEx.Close()
                                        varrayDialPlanResults(vintIndexDialPlan) = "NO"
                                        ' A failed update marks the pattern "NO" and, like the
                                        ' syntax errors, abandons every remaining pattern by
                                        ' jumping past the loop.
                                        GoTo VermasNo
                                    End Try
                                    ' Pauses 340 ms after each successful row update before the
                                    ' next delimiter row is read.
                                    Thread.Sleep(340)
                                End If
                            End If
                        Loop
                    Else
                        vbooleanFoundStruct = False
                    End If
                    sqlConnEvviTixOdbc.Close()
                Catch ex As Exception
                    ' An error while reading or parsing the delimiter rows stops only at this
                    ' handler. After closing the connection, processing goes on to the read-back
                    ' for the same pattern.
                    sqlConnEvviTixOdbc.Close()
                End Try
                ' Waits half a second before the staged rows are read back through a different
                ' connection.
                Thread.Sleep(500)

                ' The count and the four flags are reset for each pattern, so the decision after
                ' the read-back uses only this pass's rows.
                vintLoopDialPlan = 0

                vbooleanDialupFound = False
                vbooleanEncontrado0 = False
                vbooleanRoutingFound = False
                vbooleanEncontrado1 = False

                If vboolNewDialPlan = True Then
                    vboolNewDialPlan = False
                End If

                ' Names and values pair by index for the lookup: dpln with the trimmed pattern and
                ' AccNm with the account. The Boolean it returns later chooses the update or the
                ' insert procedure.
                varrayTempVariablesDialPlan = New String(2) {}
                varrayTempValuesDialPlan = New Object(2) {}

                varrayTempVariablesDialPlan(0) = "dpln"
                varrayTempVariablesDialPlan(1) = "AccNm"

                varrayTempValuesDialPlan(0) = vstringDialPlan.Trim
                varrayTempValuesDialPlan(1) = txtSipAccount.Text.Trim

                veboolRecordFound = clctrl.FindIfExistFieldDataTableSp(varrayTempVariablesDialPlan, varrayTempValuesDialPlan, "SpGetSQLDialplninfdtSpDpln92001", ModuloConexion.sqlConncnConEvviTix5)

                ' The read-back uses sqlConncnConEvviTix5, not the connection that served the
                ' delimiter loop.
                vstringTmp = "{call SpGetSQLDilplnSrcdtSpDSrc92002}"

                Dim vodbcSqlCmdSrc As OdbcCommand
                ' Create the OdbcCommand.
                vodbcSqlCmdSrc = New OdbcCommand(vstringTmp, ModuloConexion.sqlConncnConEvviTix5)
                ' Set the CommandType to stored procedure.
                vodbcSqlCmdSrc.CommandType = CommandType.StoredProcedure

                ' Ten slots hold parameter names taken from the FldSrc, FldRes and FldLng columns,
                ' with the matching src, result and leng values at the same index in the value
                ' array. A row carrying all three names fills three consecutive slots, so three
                ' such rows fill slots 0 to 8.
                varrayTmpDialPlan = New String(9) {"", "", "", "", "", "", "", "", "", ""}
                Dim varrayValueTmpDialPlan(9) As Object
                Dim vintArrIndex As Integer = 0
                Dim strTmpVal As String = ""
                Try
                    sqlConncnConEvviTix5.Open()
                    vdtrSpDpln92001 = vodbcSqlCmdSrc.ExecuteReader()
                    If vdtrSpDpln92001.HasRows Then
                        Do While vdtrSpDpln92001.Read()
                            ' Only rows with rdy set are counted. The reset at the top of each
                            ' pass clears rdy across the staging table. vintLoopDialPlan tallies
                            ' the rows that pass.
                            If String.IsNullOrEmpty(vdtrSpDpln92001.Item("rdy")) = False And vdtrSpDpln92001.Item("rdy") = True Then
                                vintLoopDialPlan += 1
                                If String.IsNullOrEmpty(vdtrSpDpln92001.Item("FldSrc")) = False Then
                                    strsrc = (vdtrSpDpln92001.Item("FldSrc"))
                                    varrayTmpDialPlan(vintArrIndex) = strsrc
                                    varrayValueTmpDialPlan(vintArrIndex) = vdtrSpDpln92001.Item("src").ToString.Trim
                                    ' The FldSrc name sets the flags. strrtng sets routing, strsb
                                    ' sets vbooleanDialupFound, and strtrk sets
                                    ' vbooleanEncontrado0. A strtrk result of "E" or empty also
                                    ' sets vbooleanEncontrado1 and clears routing. Rows are read
                                    ' in order, so a strrtng row after such a strtrk row sets
                                    ' routing again, though routing is ignored while
                                    ' vbooleanEncontrado1 is set.
                                    Select Case strsrc.Trim.ToLower
                                        Case "strrtng"
                                            vbooleanRoutingFound = True
                                        Case "strsb"
                                            vbooleanDialupFound = True
                                        Case "strtrk"
                                            vbooleanEncontrado0 = True
                                            vbooleanEncontrado1 = False
                                            If vdtrSpDpln92001.Item("result").ToString.Trim = "E" Or vdtrSpDpln92001.Item("result").ToString.Trim = "" Then
                                                vbooleanEncontrado1 = True
                                                vbooleanRoutingFound = False
                                            End If

                                        Case Else

                                    End Select
                                End If
                                If String.IsNullOrEmpty(vdtrSpDpln92001.Item("FldRes")) = False Then
                                    strresult = (vdtrSpDpln92001.Item("FldRes"))
                                    ' The index advances before the write, so the result name
                                    ' lands in the slot after the src name. For a first row with
                                    ' all three names, slot 0 holds the src name, slot 1 the
                                    ' result name and slot 2 the length name.
                                    vintArrIndex += 1
                                    varrayTmpDialPlan(vintArrIndex) = strresult
                                    varrayValueTmpDialPlan(vintArrIndex) = vdtrSpDpln92001.Item("result").ToString.Trim

                                End If
                                If String.IsNullOrEmpty(vdtrSpDpln92001.Item("FldLng")) = False Then
                                    strleng = (vdtrSpDpln92001.Item("FldLng"))
                                    vintArrIndex += 1
                                    varrayTmpDialPlan(vintArrIndex) = strleng
                                    ' The leng value is stored as read, without conversion, and
                                    ' bound later as Int.
                                    varrayValueTmpDialPlan(vintArrIndex) = vdtrSpDpln92001.Item("leng")

                                End If

                                ' Moves past the last slot this row wrote, so the next ready row
                                ' starts fresh. The first full row leaves the index at 3, while a
                                ' row with only FldSrc advances it by one.
                                vintArrIndex += 1
                            End If
                        Loop
                    End If
                    sqlConncnConEvviTix5.Close()
                Catch ex As Exception
                    sqlConncnConEvviTix5.Close()
                End Try
                ' A pattern is judged only when at least two rows were staged. With one or none,
                ' its entry keeps what the delimiter loop left, either "NO" or the pattern text,
                ' and nothing is saved.
                If vintLoopDialPlan > 1 Then
                    ' Both a strsb row and a strtrk row are required. vintEnbld and vintExt take
                    ' -1 as their true value when m_gvintWorkingDatabaseType_SQLServer_Access is
                    ' 0, and 1 otherwise.
                    If vbooleanDialupFound = True And vbooleanEncontrado0 = True Then
                        If m_gvintWorkingDatabaseType_SQLServer_Access = 0 Then
                            vintEnbld = -1
                        Else
                            vintEnbld = 1
                        End If
                        ' An "E" or empty strtrk result gives vintrtngDscn -1 and a true vintExt.
                        ' Otherwise vintExt is 0, and vintrtngDscn is 1 or 0 depending on whether
                        ' a strrtng row was staged. For example, staged strsb and strtrk rows with
                        ' strtrk result "E" give a true Enbld, RtngDscn -1 and a true RtnExt.
                        If vbooleanEncontrado1 = True Then
                            vintrtngDscn = -1
                            If m_gvintWorkingDatabaseType_SQLServer_Access = 0 Then
                                vintExt = -1
                            Else
                                vintExt = 1
                            End If
                        Else
                            vintExt = 0
                            If vbooleanRoutingFound = True Then
                                vintrtngDscn = 1
                            Else
                                vintrtngDscn = 0
                            End If
                        End If

                        ' This is set before the save, and a failed save sets it back to "NO".
                        varrayDialPlanResults(vintIndexDialPlan) = "YES"
                        vbooleanFoundStruct = True
                        ' veboolRecordFound, looked up earlier for this pattern and account, picks
                        ' the update procedure when a row exists and the insert procedure
                        ' otherwise.
                        If pdpboolUpdateDialPlan = True Then
                            If veboolRecordFound = True Then
                                vstringSqlCmd = "{call SpUpdateSQLDialPlndtSpDpln92001 (?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"
                            Else
                                vstringSqlCmd = "{call SpInsertSQLDialPlndtSpDpln92001 (?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"
                            End If
                            Dim vodbcSqlCmdDPrefixResults As OdbcCommand
                            ' Create the OdbcCommand.
                            vodbcSqlCmdDPrefixResults = New OdbcCommand(vstringSqlCmd, ModuloConexion.sqlConncnConEvviTix6)
                            ' Set the CommandType to stored procedure.
                            vodbcSqlCmdDPrefixResults.CommandType = CommandType.StoredProcedure
                            Try
                                ' ODBC binds parameters by position to the ? markers, not by name.
                                ' The Add calls must therefore follow the procedure's order:
                                ' pattern, account, the nine looked-up parts, then the three
                                ' flags.
                                vodbcSqlCmdDPrefixResults.Parameters.Add("@dpln", OdbcType.NVarChar, 254).Value = vstringDialPlan.Trim
                                vodbcSqlCmdDPrefixResults.Parameters.Add("@AccNm", OdbcType.NVarChar, 60).Value = txtSipAccount.Text.Trim
                                strTmpVal = "strpre"
                                ' The lookups scan slots 0 to 8 only, so a value in slot 9 is
                                ' never found. Unfilled slots hold empty text, so they never
                                ' match.
                                For vintIndexDialPlan12 As Integer = 0 To UBound(varrayTmpDialPlan) - 1
                                    ' Names are compared trimmed and case-insensitively, and the
                                    ' first matching slot is used. If no slot holds the name, no
                                    ' parameter is added, and every later parameter binds one
                                    ' marker earlier.
                                    If varrayTmpDialPlan(vintIndexDialPlan12).Trim.ToLower = strTmpVal.Trim.ToLower Then

                                        Dim varrayTmpVal As Object = varrayValueTmpDialPlan(vintIndexDialPlan12)
                                        ' The strpre, strsb and strtrk parameters receive the src
                                        ' value stored with the FldSrc name, so they carry the
                                        ' sign text at a declared length of 3. The content parts
                                        ' go as NVarChar of 120.
                                        vodbcSqlCmdDPrefixResults.Parameters.Add("@strpre", OdbcType.NVarChar, 3).Value = varrayTmpVal
                                        Exit For
                                    End If

                                Next

                                strTmpVal = "pre"
                                For vintIndexDialPlan12 As Integer = 0 To UBound(varrayTmpDialPlan) - 1
                                    If varrayTmpDialPlan(vintIndexDialPlan12).Trim.ToLower = strTmpVal.Trim.ToLower Then
                                        Dim varrayTmpVal As Object = varrayValueTmpDialPlan(vintIndexDialPlan12)
                                        vodbcSqlCmdDPrefixResults.Parameters.Add("@pre", OdbcType.NVarChar, 120).Value = varrayTmpVal
                                        Exit For
                                    End If
                                Next

                                strTmpVal = "prelng"
                                For vintIndexDialPlan12 As Integer = 0 To UBound(varrayTmpDialPlan) - 1

                                    If varrayTmpDialPlan(vintIndexDialPlan12).Trim.ToLower = strTmpVal.Trim.ToLower Then
                                        Dim varrayTmpVal As Object = varrayValueTmpDialPlan(vintIndexDialPlan12)

                                        vodbcSqlCmdDPrefixResults.Parameters.Add("@prelng", OdbcType.Int).Value = varrayTmpVal
                                        Exit For
                                    End If

                                Next

                                strTmpVal = "strsb"
                                For vintIndexDialPlan12 As Integer = 0 To UBound(varrayTmpDialPlan) - 1

                                    If varrayTmpDialPlan(vintIndexDialPlan12).Trim.ToLower = strTmpVal.Trim.ToLower Then
                                        Dim varrayTmpVal As Object = varrayValueTmpDialPlan(vintIndexDialPlan12)

                                        vodbcSqlCmdDPrefixResults.Parameters.Add("@strsb", OdbcType.NVarChar, 3).Value = varrayTmpVal
                                        Exit For
                                    End If

                                Next

                                strTmpVal = "sb"
                                For vintIndexDialPlan12 As Integer = 0 To UBound(varrayTmpDialPlan) - 1

                                    If varrayTmpDialPlan(vintIndexDialPlan12).Trim.ToLower = strTmpVal.Trim.ToLower Then
                                        Dim varrayTmpVal As Object = varrayValueTmpDialPlan(vintIndexDialPlan12)

                                        vodbcSqlCmdDPrefixResults.Parameters.Add("@sb", OdbcType.NVarChar, 120).Value = varrayTmpVal
                                        Exit For
                                    End If
                                Next

                                strTmpVal = "sblng"
                                For vintIndexDialPlan12 As Integer = 0 To UBound(varrayTmpDialPlan) - 1

                                    If varrayTmpDialPlan(vintIndexDialPlan12).Trim.ToLower = strTmpVal.Trim.ToLower Then
                                        Dim varrayTmpVal As Object = varrayValueTmpDialPlan(vintIndexDialPlan12)

                                        vodbcSqlCmdDPrefixResults.Parameters.Add("@sblng", OdbcType.Int).Value = varrayTmpVal
                                        Exit For
                                    End If
                                Next
                                strTmpVal = "strtrk"
                                For vintIndexDialPlan12 As Integer = 0 To UBound(varrayTmpDialPlan) - 1

                                    If varrayTmpDialPlan(vintIndexDialPlan12).Trim.ToLower = strTmpVal.Trim.ToLower Then
                                        Dim varrayTmpVal As Object = varrayValueTmpDialPlan(vintIndexDialPlan12)

                                        vodbcSqlCmdDPrefixResults.Parameters.Add("@strtrk", OdbcType.NVarChar, 3).Value = varrayTmpVal
                                        Exit For
                                    End If
                                Next

                                strTmpVal = "trk"
                                For vintIndexDialPlan12 As Integer = 0 To UBound(varrayTmpDialPlan) - 1

                                    If varrayTmpDialPlan(vintIndexDialPlan12).Trim.ToLower = strTmpVal.Trim.ToLower Then
                                        Dim varrayTmpVal As Object = varrayValueTmpDialPlan(vintIndexDialPlan12)

                                        vodbcSqlCmdDPrefixResults.Parameters.Add("@trk", OdbcType.NVarChar, 120).Value = varrayTmpVal
                                        Exit For
                                    End If

                                Next

                                strTmpVal = "trklng"
                                For vintIndexDialPlan12 As Integer = 0 To UBound(varrayTmpDialPlan) - 1

                                    If varrayTmpDialPlan(vintIndexDialPlan12).Trim.ToLower = strTmpVal.Trim.ToLower Then
                                        Dim varrayTmpVal As Object = varrayValueTmpDialPlan(vintIndexDialPlan12)

                                        vodbcSqlCmdDPrefixResults.Parameters.Add("@trklng", OdbcType.Int).Value = varrayTmpVal
                                        Exit For
                                    End If

                                Next
                                ' vintEnbld and vintExt are sent as Bit, while vintrtngDscn, which
                                ' can be -1, 0 or 1, is sent as Int.
                                vodbcSqlCmdDPrefixResults.Parameters.Add("@Enbld", OdbcType.Bit).Value = vintEnbld
                                vodbcSqlCmdDPrefixResults.Parameters.Add("@RtngDscn", OdbcType.Int).Value = vintrtngDscn
                                vodbcSqlCmdDPrefixResults.Parameters.Add("@RtnExt", OdbcType.Bit).Value = vintExt

                            Catch ex As Exception
                                ' Dispose of the command object if the 
                                ' parameters could not be added.
                                '
                                vodbcSqlCmdDPrefixResults.Dispose()
                                GoTo FinDialPlan
                            End Try
                            Try
                                ModuloConexion.sqlConncnConEvviTix6.Open()
                                vodbcSqlCmdDPrefixResults.ExecuteNonQuery()
                                ModuloConexion.sqlConncnConEvviTix6.Close()
                            Catch ex As Exception
                                ModuloConexion.sqlConncnConEvviTix6.Close()
                                ' A failed save marks only this pattern "NO". Unlike the
                                ' delimiter-loop errors, it does not stop the remaining patterns.
                                varrayDialPlanResults(vintIndexDialPlan) = "NO"
                            End Try
                        End If
                    Else
                        ' Without both a strsb and a strtrk row, the pattern fails with a message,
                        ' and nothing is saved for it even when saving was requested.
                        varrayDialPlanResults(vintIndexDialPlan) = "NO"
                        MsgBox("The Dial Plan : " & "( " & vstringDialPlan.Trim & ")" & " " & " has syntax error.", MsgBoxStyle.Critical)
                    End If
                End If
            Next

VermasNo:
            ' This point is reached after the last pattern and also by the early jumps out of the
            ' delimiter loop, which leave this connection open.
            sqlConnEvviTixOdbc.Close()

            ' vbooleanFoundStruct holds whatever the last delimiter row processed set, or True once
            ' the last pattern passed the structure check. When it is False, the result is False
            ' whatever the per-pattern entries say.
            If vbooleanFoundStruct = True Then
                vbooleanReturn = True
                ' Every entry is scanned, so one "NO" anywhere makes the result False. For
                ' example, entries "YES", "NO", "YES" give False.
                For vintIndexFoundDialPlan = 0 To UBound(varrayDialPlanResults)
                    If varrayDialPlanResults(vintIndexFoundDialPlan) = "NO" Then
                        vbooleanReturn = False
                    End If
                Next
            Else
                vbooleanReturn = False
            End If
        Catch ex As Exception
            ' The error is written with code 811016 to Logfile.txt in the current directory.
            ' vbooleanReturn keeps its initial False.
            Call UpdateLog("Error 811016 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
        ProcessDialPlan = vbooleanReturn
' Jumps here from a parameter failure skip the assignment above, so the function returns Boolean's
' default of False.
FinDialPlan:
    End Function

End Class
