' Fills the form's numbered product buttons with the items of one combo-meal group, then sets the
' More button and records any default item. Matching rows come from one of three places. When the
' working database type is 1, the preloaded dtRtCbMn95103ComboMealItemDef_DT table is filtered in
' memory, and an ODBC stored procedure is used if that finds nothing. Otherwise an OLE DB text
' query runs on a connection built from gStrConnectionStringDB1. Every source feeds the same
' per-row steps: recheck the group, take the item code, note the default flag, look up the name
' with FindItemNameInfo and hand it to ClassDataControles to paint the next button slot.
Imports lannero.ModuloConexion
Imports System.Math
Imports NAudio.Wave
Imports NAudio.CoreAudioApi
Imports NAudio.Mixer
Imports NAudio.Wave.SampleProviders

Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Errors never reach the caller: each failure is caught and shown as a message box with a
    ''' numbered code and the current intLevelSqlError. A pTypeMultiCpny of 1 adds pCpnyID to the
    ''' in-memory filter and to the stored-procedure call; any other value searches by group alone.
    ''' </summary>
    Public Sub DisplayProductGroupModifiersCombo(ByVal dblGroupID As String, ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer)
        Dim ctrlctrl As Object
        Dim ddd As New ClassDataControles

        Dim vstrQueryString As String
        Dim strQueryWhere As String
        Dim strQueryString1 As String = ""
        Dim strStoredProcedure As String
        Dim OleDrComLcGn As System.Data.OleDb.OleDbDataReader
        Dim OleDrComBtnSp As System.Data.Odbc.OdbcDataReader
        Dim strsqlControlName As String
        Dim intLevelSqlError As Integer
        Dim itmcd As String = ""
        Dim strQueryWhereCpny As String = ""
        Dim strItemCode As String = ""
        Dim inti As Integer
        Dim intCtr As Integer
        Dim vintctr As Integer

        intLevelSqlError = 0
        intLevelSqlError = 0
        intLevelSqlError = 1
        intLevelSqlError = 2
        Dim intProductCtr As Integer = 0
        intProductCtr = 0
        intLevelSqlError = 3
        Try
            ' Before any row is read, each button from 1 to vintTotalProductButtonList is sent
            ' empty strings for its text, item code and tooltip, along with the current menu
            ' colours. A failure on one button is swallowed so the remaining buttons are still
            ' processed.
            For vintctr = 1 To vintTotalProductButtonList
                strsqlControlName = "btnPrd" & PADL(vintctr.ToString.Trim, "0", 2)
                Try
                    ddd.fnDisplayControlsInfoRecursive(Me, strsqlControlName, "", "", "", ctrlToolTipPrd, vNewMenuOptionsButtonBackColor, vNewMenuOptionsButtonForeColor)
                Catch ex4 As Exception
                End Try

                If vstrMenuOptionsButtonBackColor.Trim <> "" Then
                Else
                End If

                If vstrMenuOptionsButtonForeColor.Trim <> "" Then
                Else
                End If

            Next
            'do the buttons 
            Dim tsbi1 As ToolStripItem
            ' Only ToolStripButton entries of tstoptPeymentType are examined; other kinds of strip
            ' item are passed over.
            For Each tsbi1 In tstoptPeymentType.Items
                If TypeOf tsbi1 Is ToolStripButton Then
                    If vstrMenuOptionsButtonBackColor.Trim <> "" Then
                    Else
                    End If

                    If vstrMenuOptionsButtonForeColor.Trim <> "" Then
                    Else
                    End If
                End If
            Next
            intLevelSqlError = 6
            intProductCtr = 0
            intCtr = 0
            Dim strsqlquery As String = ""
            Dim strsqlquerywhere As String = ""

            Dim blnExistComboModifiersDefault As Boolean = False
            Dim strComboModifiersItemIdDefault As String = ""

            Dim strQueryWhere_only_group As String = ""

            intLevelSqlError = 7
            vstrQueryString = "select * from dtRtCbMn95103 "

            vboolRestaurantToppingOptionCondiment = False
            ' The ? placeholder is positional; only the OLE DB branch runs this text, binding the
            ' group as its single parameter.
            strQueryWhere = " Where cbogrp = ? order by cbogrp"

            vstrQueryString = vstrQueryString & strQueryWhere

            Try
                ' Slot numbering starts at 1, so the first matching row goes to the first product
                ' button. intCtr advances once per matching row, whether or not a button gets
                ' painted.
                intCtr = 1

                ' Type 1 takes the in-memory then stored-procedure route. Any other value goes to
                ' the OLE DB query, which binds only the group and does not use pTypeMultiCpny or
                ' pCpnyID.
                If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                    intLevelSqlError = 443

                    Dim blnExistComboModifiers As Boolean = False
                    Dim i_cb_ctr As Integer = 0

                    intLevelSqlError = 3
                    Try
                        If pTypeMultiCpny = 1 Then
                            ' The filter is a DataTable expression, so the group is trimmed and
                            ' each single quote is doubled to keep the string literal valid; for
                            ' example the group O'K becomes 'O''K'.
                            strQueryWhere_only_group = "cbogrp = '" & dblGroupID.Trim.Replace("'", "''") & "' and CpnyID = " & pCpnyID
                        Else
                            strQueryWhere_only_group = "cbogrp = '" & dblGroupID.Trim.Replace("'", "''") & "'"
                        End If
                        ' Page filtering applies only when both flags are on, and only to this
                        ' in-memory filter; the stored-procedure fallback receives no page number.
                        If m_gvboolEnabledUsePagesByComboMealToFilterProducts And m_gvboolPolicyEnabledFilterProductsByPages Then
                            strQueryWhere_only_group = strQueryWhere_only_group & " and pageno = " & m_gvintNextProductPagesByComboMeal
                        End If

                        ' Select returns an empty array rather than Nothing when no row matches.
                        ' The loop then sets nothing, and blnExistComboModifiers stays False,
                        ' which triggers the fallback below.
                        Dim ComboModifierCurrArrayRecords() As DataRow = dtRtCbMn95103ComboMealItemDef_DT.Select(strQueryWhere_only_group, "cbogrp")
                        intLevelSqlError = 4
                        If Not ComboModifierCurrArrayRecords Is Nothing Then
                            Try
                                For i_cb_ctr = 0 To ComboModifierCurrArrayRecords.Length - 1
                                    intLevelSqlError = 7
                                    ' The group is compared again after trimming and upper-casing.
                                    ' Only rows whose cbogrp equals dblGroupID, ignoring case and
                                    ' outer spaces, count, and a blank cbogrp never matches.
                                    If Not String.IsNullOrEmpty(ComboModifierCurrArrayRecords(i_cb_ctr).Item("cbogrp").ToString) And ComboModifierCurrArrayRecords(i_cb_ctr).Item("cbogrp").ToString.Trim.ToUpper = dblGroupID.Trim.ToUpper Then
                                        intLevelSqlError = 8
                                        intProductCtr = intProductCtr + 1

                                        ' A missing item code becomes "0", so the name lookup and
                                        ' the button still receive a value.
                                        If Not String.IsNullOrEmpty(ComboModifierCurrArrayRecords(i_cb_ctr).Item("ItmCd").ToString) Then
                                            itmcd = ComboModifierCurrArrayRecords(i_cb_ctr).Item("ItmCd").ToString.Trim
                                        Else
                                            itmcd = "0"
                                        End If

                                        ' AndAlso keeps CBool from running on an empty value. A
                                        ' value CBool cannot convert throws, lands in the catch
                                        ' below and stops reading the remaining rows.
                                        If Not String.IsNullOrEmpty(ComboModifierCurrArrayRecords(i_cb_ctr).Item("dflt").ToString) AndAlso CBool(ComboModifierCurrArrayRecords(i_cb_ctr).Item("dflt")) Then
                                            blnExistComboModifiersDefault = True
                                            strComboModifiersItemIdDefault = itmcd
                                        End If

                                        strItemCode = FindItemNameInfo(itmcd.Trim)

                                        ' Rows past vintTotalProductButtonList are still counted
                                        ' but not shown. A row whose name lookup returns blank
                                        ' leaves its slot untouched but still uses up its number.
                                        ' For example, with 30 buttons, rows 31 and later only
                                        ' raise intCtr.
                                        If intCtr <= vintTotalProductButtonList Then
                                            If strItemCode.Trim <> "" Then
                                                strsqlControlName = "btnPrd" & PADL(intCtr.ToString.Trim, "0", 2)
                                                Try
                                                    ddd.fnDisplayControlsInfoRecursive(Me, strsqlControlName, strItemCode.Trim, itmcd, strItemCode.Trim, ctrlToolTipPrd, vNewMenuOptionsButtonBackColor, vNewMenuOptionsButtonForeColor)
                                                Catch ex3 As Exception
                                                End Try
                                            End If
                                        End If

                                        intCtr = intCtr + 1
                                        ' Set for each matching row. It stays False only when the
                                        ' table holds no matching row, and that is the condition
                                        ' that sends control to the stored procedure.
                                        blnExistComboModifiers = True

                                    End If
                                Next
                            Catch exx As Exception
                                MsgBox("Error #825218, " & Err.Description & ". Please contact your system manager. " & intLevelSqlError, MsgBoxStyle.OkOnly)
                            End Try
                        End If

                    Catch ex2 As Exception
                        MsgBox("Error #515262, " & Err.Description & ". Please contact your system manager. " & intLevelSqlError, MsgBoxStyle.OkOnly)
                    End Try

                    ' The fallback runs only when the in-memory search matched nothing, so rows
                    ' from the two sources are never mixed in one fill.
                    If Not blnExistComboModifiers Then
                        If pTypeMultiCpny = 1 Then
                            strStoredProcedure = "{call spGetSQLSpdtRtCbMn95103srcExt2Cpny(?,?)}"
                        Else
                            strStoredProcedure = "{call spGetSQLSpdtRtCbMn95103srcExt2(?)}"
                        End If

                        ' ODBC binds parameters by position, so @cbogrp must be added before
                        ' @cpnyID to line up with the question marks in the call text.
                        Dim OdbcCmmEvviTix As New Odbc.OdbcCommand(strStoredProcedure, sqlConncnConEvviTix)

                        OdbcCmmEvviTix.CommandType = Data.CommandType.StoredProcedure
                        Try
                            OdbcCmmEvviTix.Parameters.Add("@cbogrp", Odbc.OdbcType.NVarChar, 20).Value = dblGroupID.Trim
                            If pTypeMultiCpny = 1 Then
                                OdbcCmmEvviTix.Parameters.Add("@cpnyID", Odbc.OdbcType.Int).Value = pCpnyID
                            End If
                        Catch ex111 As Exception
                            MsgBox("Error #595946 " & Err.Description & ". Please contact your system manager. " & intLevelSqlError, MsgBoxStyle.OkOnly)
                        End Try

                        Try
                            ' The shared connection is opened and closed within this call. Open
                            ' throws if the connection is already open, and that case is reported
                            ' as error 595947.
                            sqlConncnConEvviTix.Open()
                            OleDrComBtnSp = OdbcCmmEvviTix.ExecuteReader
                            intLevelSqlError = 4
                            If OleDrComBtnSp.HasRows Then
                                intLevelSqlError = 9
                                ' Reader rows go through the same steps as the in-memory rows,
                                ' with intCtr continuing from the value it had before the
                                ' fallback.
                                Do While OleDrComBtnSp.Read
                                    If Not String.IsNullOrEmpty(OleDrComBtnSp("cbogrp").ToString) And OleDrComBtnSp("cbogrp").ToString.Trim.ToUpper = dblGroupID.Trim.ToUpper Then
                                        intProductCtr = intProductCtr + 1
                                        intLevelSqlError = 7
                                        If Not String.IsNullOrEmpty(OleDrComBtnSp("ItmCd").ToString) Then
                                            itmcd = OleDrComBtnSp("ItmCd").ToString.Trim
                                        Else
                                            itmcd = "0"
                                        End If

                                        ' Here CBool converts the trimmed text, so text such as
                                        ' True, False or a number is accepted.
                                        If Not String.IsNullOrEmpty(OleDrComBtnSp("dflt").ToString) AndAlso CBool(OleDrComBtnSp("dflt").ToString.Trim) Then
                                            blnExistComboModifiersDefault = True
                                            strComboModifiersItemIdDefault = itmcd
                                        End If

                                        strItemCode = FindItemNameInfo(itmcd.Trim)

                                        If intCtr <= vintTotalProductButtonList Then
                                            If strItemCode.Trim <> "" Then
                                                strsqlControlName = "btnPrd" & PADL(intCtr.ToString.Trim, "0", 2)
                                                Try
                                                    ddd.fnDisplayControlsInfoRecursive(Me, strsqlControlName, strItemCode.Trim, itmcd, strItemCode.Trim, ctrlToolTipPrd, vNewMenuOptionsButtonBackColor, vNewMenuOptionsButtonForeColor)
                                                Catch ex3 As Exception
                                                End Try
                                            End If
                                        End If
                                        intCtr = intCtr + 1

                                    End If
                                Loop
                            End If
                            sqlConncnConEvviTix.Close()
                        Catch ex3 As Exception
                            ' Closing in the failure path as well leaves the shared connection
                            ' closed for the next call.
                            sqlConncnConEvviTix.Close()
                            MsgBox("Error #595947 " & Err.Description & ". Please contact your system manager. " & intLevelSqlError, MsgBoxStyle.OkOnly)
                        End Try

                    End If

                    intLevelSqlError = 450
                Else

                    strQueryString1 = vstrQueryString

                    Try
                        ' A new connection object is built on every call from
                        ' gStrConnectionStringDB1 and stored in the shared OledbConnEvviTix1
                        ' field.
                        OledbConnEvviTix1 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                    Catch ex3 As Exception
                        MsgBox("Error #595948 " & Err.Description & ". Please contact your system manager. " & intLevelSqlError, MsgBoxStyle.OkOnly)
                    End Try

                    Dim OledbCmmEvviTix As New OleDb.OleDbCommand(strQueryString1, OledbConnEvviTix1)
                    OledbCmmEvviTix.CommandType = Data.CommandType.Text
                    ' OLE DB also matches parameters by order, so this single value fills the only
                    ' ? in the Where clause; the parameter name plays no part in matching.
                    OledbCmmEvviTix.Parameters.AddWithValue("@cbogrp", dblGroupID.Trim)

                    Try
                        OledbConnEvviTix1.Open()
                        OleDrComLcGn = OledbCmmEvviTix.ExecuteReader
                        intLevelSqlError = 4
                        If OleDrComLcGn.HasRows Then
                            intLevelSqlError = 9
                            Do While OleDrComLcGn.Read
                                ' Same recheck, default handling and slot filling as the other two
                                ' sources, so the three blocks must be kept in step when one of
                                ' them changes.
                                If Not String.IsNullOrEmpty(OleDrComLcGn("cbogrp").ToString) And OleDrComLcGn("cbogrp").ToString.Trim.ToUpper = dblGroupID.Trim.ToUpper Then
                                    intProductCtr = intProductCtr + 1
                                    intLevelSqlError = 7
                                    If Not String.IsNullOrEmpty(OleDrComLcGn("ItmCd").ToString) Then
                                        itmcd = OleDrComLcGn("ItmCd").ToString.Trim
                                    Else
                                        itmcd = "0"
                                    End If

                                    If Not String.IsNullOrEmpty(OleDrComLcGn("dflt").ToString) AndAlso CBool(OleDrComLcGn("dflt").ToString.Trim) Then
                                        blnExistComboModifiersDefault = True
                                        strComboModifiersItemIdDefault = itmcd
                                    End If

                                    strItemCode = FindItemNameInfo(itmcd.Trim)

                                    If intCtr <= vintTotalProductButtonList Then
                                        If strItemCode.Trim <> "" Then
                                            strsqlControlName = "btnPrd" & PADL(intCtr.ToString.Trim, "0", 2)
                                            Try
                                                ddd.fnDisplayControlsInfoRecursive(Me, strsqlControlName, strItemCode.Trim, itmcd, strItemCode.Trim, ctrlToolTipPrd, vNewMenuOptionsButtonBackColor, vNewMenuOptionsButtonForeColor)
                                            Catch ex3 As Exception
                                            End Try
                                        End If
                                    End If
                                    intCtr = intCtr + 1


                                End If
                            Loop
                        End If
                        OledbConnEvviTix1.Close()
                        OleDrComLcGn.Close()
                    Catch ex3 As Exception
                        OledbConnEvviTix1.Close()
                        MsgBox("Error #595949 " & Err.Description & ". Please contact your system manager. " & intLevelSqlError, MsgBoxStyle.OkOnly)
                    End Try
                End If

            Catch ex3 As Exception
                MsgBox("Error #595950 " & Err.Description & ". Please contact your system manager. " & intLevelSqlError, MsgBoxStyle.OkOnly)
            End Try
            ' After the loops intCtr is the match count plus one. So 31 matches give 32, and the
            ' More button is enabled from 31 matching rows upward, and disabled otherwise.
            If intCtr - 1 > 30 Then
                btnMoreProd.Enabled = True
            Else
                btnMoreProd.Enabled = False
            End If
            ' After filling, every slot from 1 to vintTotalProductButtonList is passed to
            ' fnClearButtonsControlsEmptyInfoRecursive, including slots that were just painted.
            ' Unlike the first reset loop, a failure here is reported.
            For vintctr = 1 To vintTotalProductButtonList
                strsqlControlName = "btnPrd" & PADL(vintctr.ToString.Trim, "0", 2)
                Try
                    ddd.fnClearButtonsControlsEmptyInfoRecursive(Me, strsqlControlName)
                Catch ex4 As Exception
                    MsgBox("Error #595951 " & Err.Description & ". Please contact your system manager. " & intLevelSqlError, MsgBoxStyle.OkOnly)
                End Try
            Next
            ' The flag is set when any matching row is flagged as default, and
            ' strComboModifiersItemIdDefault then holds the last flagged item code.
            If blnExistComboModifiersDefault = True Then
                ' This method only sets these form fields and never clears them, so when no row is
                ' flagged they keep whatever an earlier call left there.
                mvboolComboProductDefaultSelect = True
                mvstrComboProductItemIdDefaultSelect = strComboModifiersItemIdDefault.Trim
            End If

        Catch ex As Exception
            ' Catches anything raised outside the inner handlers, such as the first reset loop,
            ' the More button update or the default handoff.
            MsgBox("Error #595952 " & Err.Description & ". Please contact your system manager. " & intLevelSqlError, MsgBoxStyle.OkOnly)
        End Try

    End Sub


End Class
