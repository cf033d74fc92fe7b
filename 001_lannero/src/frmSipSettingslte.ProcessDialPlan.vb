' Checks each "|"-separated entry of the dial plan text box against a table of delimiter rows and,
' when asked, stores the extracted pieces for the SIP account through ODBC stored procedures. For
' each entry the delimiter table is first cleared, then a first pass reads its rows, checks that
' each opening and closing sign appears once and in pairs, and writes the text between them back
' with rdy set to 1. A second pass rereads the same table on another connection and collects field
' names and values into slot arrays, along with flags that decide whether the entry is accepted.
' It then either updates or inserts the entry's row. The delimiter table is scratch state shared
' by both passes, so the clearing, the first pass and the reread must run in that order. The
' function returns True only when the good-plan flag is set and no entry was marked "NO".
Imports System.Data.Odbc
Imports System.Threading
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Partial Public Class frmSipSettingslte
    Inherits System.Windows.Forms.Form



    'this function  look for  errors in the dial plan syntax and if doesn't have it , it saves the original string 
    '  and every group and the result in the tables dtSpDSrc92002 and  dtSpDpln92001 
    ' tables  by means of the  interface SPs : SpGetSQLDilplnSrcdtSpDSrc92002, SpGetSQLDialplninfdtSpDpln92001,
    'SpUpdateSQLDialplnfdtSpDpln92001,SpUpdateSQLDialPlnSrcdtSpDSrc92002    
    '  parameter: pdpboolUpdateDialPlan   boolean variable indicates that it should update the database 
    '  return :pdpstrResult  Boolean variable
    '   True     when there were not errors
    '   False    when there were errors  
    '          error numbers 
    '            811016  error in the lpfnfDialPlnControl function 
    Public Function ProcessDialPlan(ByVal pdpboolUpdateDialPlan As Boolean) As Boolean
        Dim blDialPlanGoodSyntax As Boolean
        Dim vstrDurringListArray() As String
        Dim vstrDurringListArrayResult() As String
        Dim vstrSignArray() As String
        Dim vintListCount As Integer
        Dim pdpstrResult As Boolean = False
        Dim vblnRoutingFlag As Boolean
        Dim bln_coma_found As Boolean
        Dim vbooRepeatFlag As Boolean = False
        Dim vbooGroupFlag As Boolean = False
        Dim intPosEqual As Integer
        Dim intPosSemicolon As Integer
        Dim vstrSwapTransfer As String
        Dim vblnGoodSyntaxFlag As Boolean
        Dim vstrDialPlanResult As String
        Dim lng_Length As Long
        ' Never reset between entries: the value left by the last delimiter row that touched it is
        ' what the final check sees.
        Dim vbooGoodDialPlanFlag As Boolean = False
        Dim vstrOriginalDialPlan As String
        Dim strSQL As String = ""

        Dim m_RegOdbcRead As OdbcDataReader
        Dim m_RegOdbcRead2 As OdbcDataReader
        Dim vlogInt As Integer = -1
        Dim vintxPboxBtn1 As Integer = 0
        Dim intAlertRtng As Integer = 0

        ' Two copies of the same split. The first is read as the entries; the second is
        ' overwritten with "YES" or "NO" per entry. An entry that is never marked keeps its own
        ' text, and the final check treats that as passing because it only looks for "NO".
        vstrDurringListArray = Split(txtDialPlan.Text, "|")
        vstrDurringListArrayResult = Split(txtDialPlan.Text, "|")
        Try

            ' clearing table from previous settings
            If pdpboolUpdateDialPlan Then
                ' Called once, before any entry is checked, so it runs whatever the checks later
                ' decide.
                DeleteDialPlan(txtSipAccount.Text.Trim)
            End If

            For i = 0 To UBound(vstrDurringListArray)

                ' There is no WHERE clause, so every delimiter row is cleared. Result, leng and
                ' rdy from the previous entry cannot carry into this one, and the second pass
                ' relies on rdy marking only signs found in the current entry.
                strSQL = "Update dtSpDSrc92002 set result='', leng=0, rdy=0 "
                Dim command As System.Data.Odbc.OdbcCommand = New System.Data.Odbc.OdbcCommand(strSQL, ModuloConexion.sqlConnEvviTixOdbc)
                command.CommandType = System.Data.CommandType.Text
                Try
                    ModuloConexion.sqlConnEvviTixOdbc.Open()
                    command.ExecuteNonQuery()
                    ModuloConexion.sqlConnEvviTixOdbc.Close()
                Catch ex As Exception

                    ModuloConexion.sqlConnEvviTixOdbc.Close()
                    ' The rethrow reaches the outer Catch, which logs error 811016 and skips all
                    ' remaining entries, so the function returns False.
                    Throw
                End Try

                vstrSwapTransfer = vstrDurringListArray(i)

                strSQL = "{call SpGetSQLDilplnSrcdtSpDSrc92002 }"
                Dim cmdtSpDSrc92002 As OdbcCommand = New OdbcCommand(strSQL, ModuloConexion.sqlConnEvviTixOdbc)
                cmdtSpDSrc92002.CommandType = CommandType.StoredProcedure

                Try
                    ModuloConexion.sqlConnEvviTixOdbc.Open()
                    m_RegOdbcRead = cmdtSpDSrc92002.ExecuteReader
                    If m_RegOdbcRead.HasRows Then
                        Do While m_RegOdbcRead.Read()
                            ' Rows with an empty src are skipped entirely: they get no result,
                            ' leave rdy at 0 and mark nothing.
                            If Not String.IsNullOrEmpty(m_RegOdbcRead("src").ToString) AndAlso m_RegOdbcRead("src").ToString.Trim <> "" Then ' Condicion NO vacio

                                ' src holds the opening sign and the closing sign separated by
                                ' "|". Slot 0 is taken as the opening sign and slot 1 as the
                                ' closing sign. A src without "|" has no slot 1, so the lookup of
                                ' the closing sign throws, and the Catch of this pass ends the
                                ' reading for this entry without a message.
                                vstrSignArray = Split(m_RegOdbcRead("src").ToString.Trim, "|")

                                vstrOriginalDialPlan = m_RegOdbcRead("src").ToString.Trim
                                vblnGoodSyntaxFlag = False


                                ' searching for char <
                                intPosEqual = FindCharacterDialPlan(vstrSwapTransfer.Trim, (vstrSignArray(0).Trim))
                                ' A return of 0 means the sign was not found. Any other value is a
                                ' position that is later handed to FindSubStringContentDialPlan.
                                If intPosEqual <> 0 Then
                                    If FindRepeatedCharDialPlan(vstrSwapTransfer.Trim, vstrSignArray(0).Trim) Then
                                        MsgBox("Syntax error, the sign " + vstrSignArray(0).Trim + " is reapeated")
                                        vblnGoodSyntaxFlag = False
                                        vstrDurringListArrayResult(i) = "NO"
                                        ' The jump leaves both loops. Later delimiter rows and
                                        ' entries are not checked, and this entry is marked "NO".
                                        GoTo NotGoodSyntaxDialPlan
                                    End If
                                End If

                                ' searching for char >
                                intPosSemicolon = FindCharacterDialPlan(vstrSwapTransfer.Trim, (vstrSignArray(1).Trim))
                                If intPosSemicolon <> 0 Then
                                    If FindRepeatedCharDialPlan(vstrSwapTransfer.Trim, vstrSignArray(1).Trim) Then
                                        MsgBox("Syntax error, the sign " + vstrSignArray(1).Trim + " is repeated")
                                        vblnGoodSyntaxFlag = False
                                        vstrDurringListArrayResult(i) = "NO"
                                        GoTo NotGoodSyntaxDialPlan
                                    End If
                                End If

                                If intPosEqual <> 0 And intPosSemicolon <> 0 Then
                                    vblnGoodSyntaxFlag = True
                                Else
                                    vblnGoodSyntaxFlag = False

                                    If intPosSemicolon = 0 And intPosEqual <> 0 Then
                                        MsgBox("Syntax error. there is a " + vstrSignArray(0).Trim + " without  " + vstrSignArray(1).Trim)
                                        vbooGoodDialPlanFlag = False
                                        vstrDurringListArrayResult(i) = "NO"

                                        GoTo NotGoodSyntaxDialPlan
                                    End If

                                    If intPosEqual = 0 And intPosSemicolon <> 0 Then
                                        MsgBox("Syntax error. there is a " + vstrSignArray(1).Trim + "  without " + vstrSignArray(0).Trim)
                                        vbooGoodDialPlanFlag = False
                                        vstrDurringListArrayResult(i) = "NO"

                                        GoTo NotGoodSyntaxDialPlan
                                    End If

                                    ' When neither sign is present, the entry is marked "NO" but
                                    ' the loop goes on to the next delimiter row, because the
                                    ' entry may hold other signs. If the second pass accepts the
                                    ' entry, this mark is overwritten with "YES".
                                    If intPosEqual = 0 And intPosSemicolon = 0 Then
                                        vblnGoodSyntaxFlag = False
                                        vbooGoodDialPlanFlag = False
                                        vstrDurringListArrayResult(i) = "NO"

                                    End If
                                End If

                                If vblnGoodSyntaxFlag = True Then
                                    vbooGoodDialPlanFlag = True
                                    ' The text between the two positions becomes result, and its
                                    ' length becomes leng.
                                    vstrDialPlanResult = FindSubStringContentDialPlan(vstrSwapTransfer.Trim, intPosEqual, intPosSemicolon)
                                    lng_Length = vstrDialPlanResult.Length

                                    strSQL = "{call SpUpdateSQLSetDialPlnSrcdtSpDSrc92002 (?, ?, ?, ?)}"
                                    ' The first reader still holds sqlConnEvviTixOdbc open here, so
                                    ' the write goes through a separate connection.
                                    Dim cmdUpdateSetdtSpDSrc92002 As OdbcCommand = New OdbcCommand(strSQL, ModuloConexion.sqlConncnConCallCenterDEx)
                                    cmdUpdateSetdtSpDSrc92002.CommandType = CommandType.StoredProcedure
                                    Try
                                        ' The four values bind in this order to the four markers.
                                        ' rdy=1 is what the second pass tests to know that this
                                        ' sign was found in the entry.
                                        cmdUpdateSetdtSpDSrc92002.Parameters.Add("@src", OdbcType.NVarChar, 3).Value = vstrOriginalDialPlan.Trim
                                        cmdUpdateSetdtSpDSrc92002.Parameters.Add("@result", OdbcType.NVarChar, 120).Value = vstrDialPlanResult.Trim()
                                        cmdUpdateSetdtSpDSrc92002.Parameters.Add("@leng", OdbcType.Int).Value = lng_Length
                                        cmdUpdateSetdtSpDSrc92002.Parameters.Add("@rdy", OdbcType.Bit).Value = 1
                                    Catch ex As Exception

                                        cmdUpdateSetdtSpDSrc92002.Dispose()
                                        ' Exit Function skips the label block and the log, so the
                                        ' function's implicit return value, False, is returned.
                                        Exit Function

                                    End Try

                                    Try
                                        ModuloConexion.sqlConncnConCallCenterDEx.Open()
                                        cmdUpdateSetdtSpDSrc92002.ExecuteNonQuery()
                                        ModuloConexion.sqlConncnConCallCenterDEx.Close()
                                    Catch ex As Exception
                                        ' A failed write marks the entry and jumps to the label,
                                        ' which ends the remaining rows and entries.
                                        ModuloConexion.sqlConncnConCallCenterDEx.Close()
                                        vstrDurringListArrayResult(i) = "NO"
                                        GoTo NotGoodSyntaxDialPlan
                                    End Try
                                    ' Each successful write adds a 340 ms pause, so an entry with
                                    ' three found sign pairs spends about one second here.
                                    System.Threading.Thread.Sleep(340)

                                End If
                            End If
                        Loop
                    Else
                        ' An empty delimiter table leaves nothing to check, so the good-plan flag
                        ' drops to False.
                        vbooGoodDialPlanFlag = False
                    End If
                    ModuloConexion.sqlConnEvviTixOdbc.Close()
                Catch ex As Exception

                    ' Errors in this pass, including a src without "|", are swallowed. The entry
                    ' goes on to the second pass with whatever rows were already written.
                    ModuloConexion.sqlConnEvviTixOdbc.Close()

                End Try

                ' A 500 ms pause per entry, between the first pass and the reread.
                System.Threading.Thread.Sleep(500)

                ' These flags and the count are rebuilt from the second pass for every entry.
                vintListCount = 0
                vbooRepeatFlag = False
                vbooGroupFlag = False
                vblnRoutingFlag = False
                bln_coma_found = False
                ' set the NewDialPlan to False because there is not DialPlan 
                If vboolNewDialPlan Then
                    vboolNewDialPlan = False
                End If
                ' Each array has three slots, but only two are filled, so the third stays Nothing.
                ' The lookup pairs dpln with the entry text and AccNm with the account name.
                Dim names(2) As String
                Dim values(2) As Object
                names(0) = "dpln"
                names(1) = "AccNm"
                values(0) = vstrSwapTransfer.Trim
                values(1) = txtSipAccount.Text.Trim

                ' Despite its name, the result is used only to choose between the update and the
                ' insert procedure below. This call is outside any inner Try, so a failure goes to
                ' the outer Catch.
                blDialPlanGoodSyntax = clctrl.FindIfExistFieldDataTableSp(names, values, "SpGetSQLDialplninfdtSpDpln92001", ModuloConexion.sqlConncnConEvviTix5)


                ' The same procedure as the first pass, now on a separate connection. It sees the
                ' result, leng and rdy values that the first pass just wrote.
                Dim strSQLRead As String = "{call SpGetSQLDilplnSrcdtSpDSrc92002}"
                Dim cmdtSpDSrc92002Read As OdbcCommand = New OdbcCommand(strSQLRead, ModuloConexion.sqlConncnConEvviTix5)
                cmdtSpDSrc92002Read.CommandType = CommandType.StoredProcedure
                ' Ten slots, 0 to 9. Each row takes three consecutive slots when FldSrc, FldRes
                ' and FldLng are all filled: the first row takes 0-2, the second 3-5 and the
                ' third 6-8. A fourth row would index past slot 9 and end the read through the
                ' Catch below.
                Dim ArrField(9) As String ' 3x3
                Dim ArrValue(9) As Object
                Dim ivalue As Integer = 0
                Dim vFieldSearch As String = ""


                Try
                    ModuloConexion.sqlConncnConEvviTix5.Open()
                    m_RegOdbcRead2 = cmdtSpDSrc92002Read.ExecuteReader
                    If m_RegOdbcRead2.HasRows Then
                        Do While m_RegOdbcRead2.Read()
                            ' A null rdy gives an empty string and counts as not ready. Otherwise
                            ' rdy is compared with True through late binding.
                            If Not String.IsNullOrEmpty(m_RegOdbcRead2("rdy").ToString) AndAlso m_RegOdbcRead2("rdy") = True Then

                                ' The count includes only ready rows. Acceptance below needs at
                                ' least two.
                                vintListCount += 1

                                If Not String.IsNullOrEmpty(m_RegOdbcRead2("FldSrc")) Then

                                    Dim vFldSrc As String = m_RegOdbcRead2("FldSrc")
                                    ArrField(ivalue) = vFldSrc
                                    ' We save the value associated to the corresponding field of the src register
                                    ArrValue(ivalue) = m_RegOdbcRead2("src").ToString.Trim

                                    ' The flags follow the row's field name, compared in lower
                                    ' case.
                                    Select Case vFldSrc.Trim.ToLower
                                        Case "strrtng"

                                            vblnRoutingFlag = True
                                        Case "strsb"

                                            vbooRepeatFlag = True
                                        Case "strtrk"

                                            vbooGroupFlag = True
                                            bln_coma_found = False
                                            ' A track row whose result is "E" or empty sets
                                            ' bln_coma_found. That later selects vlogInt -1,
                                            ' whatever the routing flag holds.
                                            If CStr(m_RegOdbcRead2("result").ToString.Trim) = "E" Or CStr(m_RegOdbcRead2("result").ToString.Trim) = "" Then
                                                bln_coma_found = True
                                                vblnRoutingFlag = False
                                            End If
                                        Case Else

                                    End Select
                                End If

                                ' The FldRes value goes to the slot after the FldSrc slot even
                                ' when FldSrc is empty, because the index moves before the write.
                                ' This keeps the three-slot layout of each row.
                                If Not String.IsNullOrEmpty(m_RegOdbcRead2("FldRes")) Then
                                    Dim vFldRes As String = m_RegOdbcRead2("FldRes")
                                    ivalue += 1
                                    ' We save the value associated to the corresponding field of the RES register
                                    ArrField(ivalue) = vFldRes
                                    ArrValue(ivalue) = m_RegOdbcRead2("result").ToString.Trim
                                End If

                                If Not String.IsNullOrEmpty(m_RegOdbcRead2("FldLng")) Then
                                    Dim vFldLng As String = m_RegOdbcRead2("FldLng")
                                    ivalue += 1
                                    ' We save the value associated to the corresponding field of the LNG register

                                    ArrField(ivalue) = vFldLng
                                    ArrValue(ivalue) = m_RegOdbcRead2("leng")
                                End If


                                ' After a ready row with all three Fld columns filled, ivalue goes
                                ' from 0 to 3: +1 at FldRes, +1 at FldLng and +1 here. The next
                                ' row therefore starts at slot 3.
                                ivalue += 1


                            Else
                                ' A sign the entry does not hold fills its three slots too, with no
                                ' text and no length, so that every field of the entry is written.
                                ArrField(ivalue) = m_RegOdbcRead2("FldSrc") : ArrValue(ivalue) = ""
                                ArrField(ivalue + 1) = m_RegOdbcRead2("FldRes") : ArrValue(ivalue + 1) = ""
                                ArrField(ivalue + 2) = m_RegOdbcRead2("FldLng") : ArrValue(ivalue + 2) = 0
                                ivalue += 3
                            End If
                        Loop
                    End If ' end of "If m_RegOdbcRead2.HasRows Then"
                    ModuloConexion.sqlConncnConEvviTix5.Close()
                Catch ex As Exception
                    ModuloConexion.sqlConncnConEvviTix5.Close()

                End Try


                ' Example: ready rows for strsb and strtrk give a count of 2 and both flags, so
                ' the entry is accepted. Ready rows for strsb and strrtng give a count of 2 but no
                ' track flag, so the entry is marked "NO" and a message is shown. A single ready
                ' row reaches neither branch.
                If vintListCount > 1 Then
                    If vbooGroupFlag And vbooRepeatFlag Then
                        If EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 0 Then 'Is SQL Server
                            vintxPboxBtn1 = -1
                        Else
                            vintxPboxBtn1 = 1
                        End If

                        ' When bln_coma_found is set, vlogInt is -1 and intAlertRtng depends on
                        ' the database type. Otherwise intAlertRtng is 0 and vlogInt is 1 or 0,
                        ' following the routing flag.
                        If bln_coma_found Then
                            vlogInt = -1
                            If EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 0 Then 'Is SQL Server
                                intAlertRtng = -1
                            Else
                                intAlertRtng = 1
                            End If

                        Else
                            intAlertRtng = 0
                            ' We indicate the value of the LogInt variable according to the strrtng field
                            If vblnRoutingFlag = True Then
                                vlogInt = 1
                            Else
                                vlogInt = 0
                            End If

                        End If

                        ' This overwrites any "NO" that the first pass set for a delimiter row
                        ' with neither sign.
                        vstrDurringListArrayResult(i) = "YES"

                        If pdpboolUpdateDialPlan Then
                            ' updating dtSpDpln92001

                            ' If the dial plan ins already   on DDBB  we do update in the dtSpDpln92001 
                            ' otherwise we do insert in the dtSpDpln92001 
                            If blDialPlanGoodSyntax Then
                                ' Fourteen markers: dpln, AccNm, nine field values, Enbld,
                                ' RtngDscn and RtnExt. Update and insert take the same list in the
                                ' same order.
                                strSQL = "{call SpUpdateSQLDialPlndtSpDpln92001 (" + _
                                            "?," + _
                                            "?," + _
                                            "?," + _
                                            "?," + _
                                            "?," + _
                                            "?," + _
                                            "?," + _
                                            "?," + _
                                            "?," + _
                                            "?," + _
                                            "?," + _
                                            "?," + _
                                            "?," + _
                                            "?)}"
                            Else
                                strSQL = "{call SpInsertSQLDialPlndtSpDpln92001 (" + _
                                           "?," + _
                                           "?," + _
                                           "?," + _
                                           "?," + _
                                           "?," + _
                                           "?," + _
                                           "?," + _
                                           "?," + _
                                           "?," + _
                                           "?," + _
                                           "?," + _
                                           "?," + _
                                           "?," + _
                                           "?)}"
                            End If

                            ' ODBC binds "?" markers by position, not by the "@" names. The Add
                            ' calls below must therefore follow the procedure's parameter order. A
                            ' field name missing from the slots adds no parameter, which shifts
                            ' every later value one marker to the left.
                            Dim cmdtSpDSrc92002Write As OdbcCommand = New OdbcCommand(strSQL, ModuloConexion.sqlConncnConEvviTix6)
                            cmdtSpDSrc92002Write.CommandType = CommandType.StoredProcedure
                            Try
                                ' dpln is sized 254 characters and AccNm 60, so the entry text and
                                ' the account name are bound first.
                                cmdtSpDSrc92002Write.Parameters.Add("@dpln", OdbcType.NVarChar, 254).Value = vstrSwapTransfer.Trim()
                                cmdtSpDSrc92002Write.Parameters.Add("@AccNm", OdbcType.NVarChar, 60).Value = txtSipAccount.Text.Trim


                                'strpre
                                vFieldSearch = "strpre"
                                ' The search runs over slots 0 to 8 and calls Trim on each one, so
                                ' all nine must hold a field name: three rows, each with all three
                                ' Fld columns filled.
                                For vintFields As Integer = 0 To UBound(ArrField) - 1
                                    ' The comparison ignores case, and the first matching slot
                                    ' wins. The value taken is from the same slot: src text for
                                    ' the str fields, result for the plain fields and leng for the
                                    ' lng fields.
                                    If ArrField(vintFields).Trim.ToLower = vFieldSearch.Trim.ToLower Then
                                        Dim vFieldVal = ArrValue(vintFields)
                                        cmdtSpDSrc92002Write.Parameters.Add("@strpre", OdbcType.NVarChar, 3).Value = vFieldVal
                                        Exit For
                                    End If
                                Next

                                'pre
                                vFieldSearch = "pre"
                                For vintFields As Integer = 0 To UBound(ArrField) - 1
                                    If ArrField(vintFields).Trim.ToLower = vFieldSearch.Trim.ToLower Then
                                        Dim vFieldVal = ArrValue(vintFields)
                                        cmdtSpDSrc92002Write.Parameters.Add("@pre", OdbcType.NVarChar, 120).Value = vFieldVal
                                        Exit For
                                    End If
                                Next

                                'prelng
                                vFieldSearch = "prelng"
                                For vintFields As Integer = 0 To UBound(ArrField) - 1
                                    If ArrField(vintFields).Trim.ToLower = vFieldSearch.Trim.ToLower Then
                                        Dim vFieldVal = ArrValue(vintFields)
                                        ' For a row that was not ready, this value is the 0 placed
                                        ' in its length slot.
                                        cmdtSpDSrc92002Write.Parameters.Add("@prelng", OdbcType.Int).Value = vFieldVal
                                        Exit For
                                    End If
                                Next

                                'strsb
                                vFieldSearch = "strsb"
                                For vintFields As Integer = 0 To UBound(ArrField) - 1
                                    If ArrField(vintFields).Trim.ToLower = vFieldSearch.Trim.ToLower Then
                                        Dim vFieldVal = ArrValue(vintFields)
                                        cmdtSpDSrc92002Write.Parameters.Add("@strsb", OdbcType.NVarChar, 3).Value = vFieldVal
                                        Exit For
                                    End If
                                Next

                                'sb
                                vFieldSearch = "sb"
                                For vintFields As Integer = 0 To UBound(ArrField) - 1
                                    If ArrField(vintFields).Trim.ToLower = vFieldSearch.Trim.ToLower Then
                                        Dim vFieldVal = ArrValue(vintFields)
                                        cmdtSpDSrc92002Write.Parameters.Add("@sb", OdbcType.NVarChar, 120).Value = vFieldVal
                                        Exit For
                                    End If
                                Next

                                'sblng
                                vFieldSearch = "sblng"
                                For vintFields As Integer = 0 To UBound(ArrField) - 1
                                    If ArrField(vintFields).Trim.ToLower = vFieldSearch.Trim.ToLower Then
                                        Dim vFieldVal = ArrValue(vintFields)
                                        cmdtSpDSrc92002Write.Parameters.Add("@sblng", OdbcType.Int).Value = vFieldVal
                                        Exit For
                                    End If
                                Next

                                'strtrk
                                vFieldSearch = "strtrk"
                                For vintFields As Integer = 0 To UBound(ArrField) - 1
                                    If ArrField(vintFields).Trim.ToLower = vFieldSearch.Trim.ToLower Then
                                        Dim vFieldVal = ArrValue(vintFields)
                                        cmdtSpDSrc92002Write.Parameters.Add("@strtrk", OdbcType.NVarChar, 3).Value = vFieldVal
                                        Exit For
                                    End If
                                Next

                                'trk
                                vFieldSearch = "trk"
                                For vintFields As Integer = 0 To UBound(ArrField) - 1
                                    If ArrField(vintFields).Trim.ToLower = vFieldSearch.Trim.ToLower Then
                                        Dim vFieldVal = ArrValue(vintFields)
                                        cmdtSpDSrc92002Write.Parameters.Add("@trk", OdbcType.NVarChar, 120).Value = vFieldVal
                                        Exit For
                                    End If
                                Next

                                'trklng
                                vFieldSearch = "trklng"
                                For vintFields As Integer = 0 To UBound(ArrField) - 1
                                    If ArrField(vintFields).Trim.ToLower = vFieldSearch.Trim.ToLower Then
                                        Dim vFieldVal = ArrValue(vintFields)
                                        cmdtSpDSrc92002Write.Parameters.Add("@trklng", OdbcType.Int).Value = vFieldVal
                                        Exit For
                                    End If
                                Next

                                ' These three values come from the acceptance branch: Enbld gets
                                ' -1 or 1 by database type, RtngDscn gets vlogInt and RtnExt gets
                                ' intAlertRtng.
                                cmdtSpDSrc92002Write.Parameters.Add("@Enbld", OdbcType.Bit).Value = vintxPboxBtn1
                                cmdtSpDSrc92002Write.Parameters.Add("@RtngDscn", OdbcType.Int).Value = vlogInt
                                cmdtSpDSrc92002Write.Parameters.Add("@RtnExt", OdbcType.Bit).Value = intAlertRtng
                            Catch ex As Exception

                                cmdtSpDSrc92002Write.Dispose()
                                vstrDurringListArrayResult(i) = "NO"
                                ' If building the parameters fails, Continue For skips the write
                                ' and moves to the next entry, leaving this entry marked "NO".
                                Continue For

                            End Try
                            Try
                                ModuloConexion.sqlConncnConEvviTix6.Open()
                                ' A failed write here only marks the entry, and the loop goes on.
                                ' A failed first-pass write, by contrast, jumps out of both loops.
                                cmdtSpDSrc92002Write.ExecuteNonQuery()
                                ModuloConexion.sqlConncnConEvviTix6.Close()
                            Catch ex As Exception
                                ModuloConexion.sqlConncnConEvviTix6.Close()
                                vstrDurringListArrayResult(i) = "NO"
                            End Try

                        End If
                    Else
                        ' Bad Syntax 
                        vstrDurringListArrayResult(i) = "NO" ' doesn't have syntax
                        ' The message appears once for each rejected entry. Entries with fewer
                        ' than two ready rows get neither this message nor a mark.
                        MsgBox("The Dial Plan : ( " + vstrSwapTransfer.Trim + ")  has syntax error.", MsgBoxStyle.Critical)
                    End If
                Else
                    ' Bad Syntax 
                End If

            Next

' This is reached both after the last entry and through the GoTo jumps on a syntax error or a failed write.
NotGoodSyntaxDialPlan:
            ' After a GoTo from inside the first pass, the reader connection is still open, so it
            ' is closed here. After a normal end of the loop it is already closed.
            ModuloConexion.sqlConnEvviTixOdbc.Close()

            ' Example: with two entries, the first marked "YES" and the second "NO", the result is
            ' False. The result can be True only if the good-plan flag was set by the last
            ' first-pass row that changed it.
            If vbooGoodDialPlanFlag Then
                pdpstrResult = True

                For Index As Integer = 0 To UBound(vstrDurringListArrayResult)
                    If vstrDurringListArrayResult(Index) = "NO" Then
                        pdpstrResult = False
                    End If
                Next

            Else
                pdpstrResult = False
            End If
        Catch cwx As Exception

            ' The message goes to Logfile.txt in the current directory. pdpstrResult is still
            ' False here, so that is what is returned.
            UpdateLog("Error 811016 " + cwx.Message, CurDir().Trim + "\Logfile.txt")
        End Try

        ' On every path that reaches here, the result is False unless the label block set it to
        ' True.
        Return pdpstrResult
    End Function

End Class
