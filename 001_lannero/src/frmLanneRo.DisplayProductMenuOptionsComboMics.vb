' Fills the form's numbered product buttons with the items of one combo-meal group and records
' which item is flagged as the default. The single method first blanks every button. It then reads
' the group's rows from one of three sources: the in-memory table dtRtCbMn95103ComboMealItemDef_DT
' when the working database type is 1, a stored procedure over the shared ODBC connection when
' that table yields no usable row, or a parameterized OleDb query for any other type. Each row's
' item code is turned into a display name through Modgrl.FindItemNameInfo and placed on the next
' button slot through ClassDataControles. Afterwards it sets btnMoreProd from the row count, runs
' a clearing pass over all buttons, and stores the default item code in
' mvboolComboProductDefaultSelect and mvstrComboProductItemIdDefaultSelect.
Imports System.Runtime.InteropServices
Imports System.Security.Permissions
Imports System.IO.Ports
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports System.Media
Imports Microsoft.DirectX.AudioVideoPlayback
Imports System.Web.Script.Serialization
Imports System.Timers
Imports System.Web
Imports MySql.Data.MySqlClient

Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' dlbMenuGroup selects the rows in all three sources, while dlvGroupOptions is compared with
    ''' each row's cbogrp only in the ODBC and OleDb paths. pCpnyID is used only when pTypeMultiCpny
    ''' is 1, where it adds a CpnyID filter to the table select, the procedure call and the query.
    ''' </summary>
    Public Sub DisplayProductMenuOptionsComboMics(dlbMenuGroup As String, dlvGroupOptions As String, dlvGroupSizeCategory As String, pTypeMultiCpny As Integer, pCpnyID As Integer)
        ' One ClassDataControles instance serves every fill and clear call below, and each call
        ' passes this form together with a button name.
        Dim regProductNameImage As New ClassDataControles
        Dim sqlstrSelect As String = ""
        Dim sSQLProd As String = ""
        Dim sqlReadersel As OdbcDataReader
        Dim Oledbdr As OleDbDataReader
        Dim OledbCommandSel As OleDbCommand
        Dim sqllstrButtonName As String
        Dim strItemName As String = ""
        Dim strItmCd As String = ""
        ' sqlerror is a stage marker appended to most error messages, so the number shown hints at
        ' the step that failed. Values such as 4 and 7 are set in several places, so a number does
        ' not point to a single statement.
        Dim sqlerror As Integer = 0
        Dim sqllstrOrderBy As String = ""

        sqlerror = 1
        sqlerror = 2

        Dim ctCombo As Integer = 0
        Dim rowIteration As Integer
        Dim OlesqlstrSelect As String
        Dim strWhere As String
        Dim blndefault As Boolean
        Dim vstrComboProductItemIdDefaultFound As String
        Dim sSQL As String

        Try

            ' Blanking pass: each slot from 1 to vintTotalProductButtonList gets empty text, item
            ' code and tooltip, so a button that is not refilled below shows nothing left over
            ' from an earlier group. Failures here are ignored, so one missing button does not
            ' stop the loop.
            For ctCombo = 1 To vintTotalProductButtonList
                ' The name is "btnPrd" followed by the counter passed through Modgrl.PADL with "0"
                ' and 2. The fill and clear loops below build names with the same pattern, so all
                ' three address the same slots.
                sqllstrButtonName = "btnPrd" & Modgrl.PADL(ctCombo.ToString.Trim, "0", 2)
                Try
                    regProductNameImage.fnDisplayControlsInfoRecursive(Me, sqllstrButtonName, "", "", "", ctrlToolTipPrd, vNewMenuOptionsButtonBackColor, vNewMenuOptionsButtonForeColor)
                Catch ex As Exception
                End Try
                If vstrMenuOptionsButtonBackColor.Trim = "" Then

                End If
                If vstrMenuOptionsButtonForeColor.Trim = "" Then

                End If
            Next
            Dim toolstripItm As ToolStripItem

            For Each toolstripItm In tstoptPeymentType.Items
                If TypeOf toolstripItm Is ToolStripButton Then
                    If vstrMenuOptionsButtonBackColor.Trim = "" Then

                    End If
                    If vstrMenuOptionsButtonForeColor.Trim = "" Then

                    End If
                End If
            Next

            sqlerror = 4 'sql statment 

            ' The counter and the default marker are reset before rows are read. ctCombo was the
            ' loop index above and from here counts the matching rows.
            ctCombo = 0
            rowIteration = 0
            OlesqlstrSelect = ""
            strWhere = ""
            blndefault = False
            vstrComboProductItemIdDefaultFound = ""
            '---------------------------------------

            sSQL = "select * from dtRtCbMn95103 "

            If EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 0 Then
                strWhere = " Where cbogrp = ?"
            Else
                strWhere = " Where cbogrp = ?"
            End If
            ' The CpnyID placeholder comes second, matching the order in which the OleDb
            ' parameters are added further down.
            If pTypeMultiCpny = 1 Then
                strWhere = strWhere & " and CpnyID = ?"
            End If

            sqllstrOrderBy = " order by cbogrp,Itmcd"
            ' Only the OleDb branch uses this query text; the type 1 path builds a DataTable
            ' filter or calls a procedure instead.
            OlesqlstrSelect = sSQL & strWhere & sqllstrOrderBy

            Try
                rowIteration = 1
                ' Type 1 looks in the cached DataTable first and queries the database only when no
                ' row with a non-empty cbogrp is found there.
                If EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then 'sql server
                    sqlerror = 443
                    Dim HasrowsFound As Boolean = False

                    Dim rowIterationQuery As Integer = 0

                    sqlerror = 3
                    Dim dtRow1() As DataRow
                    Try
                        If pTypeMultiCpny = 1 Then
                            ' The group name goes into a DataTable filter expression, so each
                            ' single quote is doubled to keep the literal intact. The sort string
                            ' gives the same cbogrp, Itmcd order as the SQL text.
                            dtRow1 = EvviTixVariables.dtRtCbMn95103ComboMealItemDef_DT.Select("cbogrp = '" & dlbMenuGroup.Trim.Replace("'", "''") & "' and CpnyID = " & pCpnyID, "cbogrp,Itmcd")
                        Else
                            dtRow1 = EvviTixVariables.dtRtCbMn95103ComboMealItemDef_DT.Select("cbogrp = '" & dlbMenuGroup.Trim.Replace("'", "''") & "'", "cbogrp,Itmcd")
                        End If
                        sqlerror = 4
                        If Not dtRow1 Is Nothing Then
                            Try
                                For rowIterationQuery = 0 To dtRow1.Length - 1
                                    sqlerror = 7
                                    ' Rows with an empty cbogrp are skipped entirely: they neither
                                    ' advance the slot number nor set HasrowsFound.
                                    If Not String.IsNullOrEmpty(dtRow1(rowIterationQuery)("cbogrp").ToString()) Then
                                        sqlerror = 8
                                        ctCombo = ctCombo + 1
                                        sqlerror = 7
                                        ' A missing item code becomes "0", so the name lookup
                                        ' still receives a value.
                                        If Not String.IsNullOrEmpty(dtRow1(rowIterationQuery)("ItmCd").ToString()) Then
                                            strItmCd = dtRow1(rowIterationQuery)("ItmCd").ToString().Trim
                                        Else
                                            strItmCd = "0"
                                        End If

                                        If Not String.IsNullOrEmpty(dtRow1(rowIterationQuery)("dflt").ToString()) Then
                                            ' dflt is converted to Boolean implicitly. A value
                                            ' that cannot convert raises an error, which ends the
                                            ' loop in the catch below with message #775218 and
                                            ' leaves the later rows unshown.
                                            blndefault = dtRow1(rowIterationQuery)("dflt")
                                        Else
                                            blndefault = False
                                        End If

                                        ' When several rows are flagged, the last one read wins
                                        ' because the variable is simply overwritten.
                                        If blndefault Then
                                            vstrComboProductItemIdDefaultFound = strItmCd
                                        End If

                                        strItemName = Modgrl.FindItemNameInfo(strItmCd.Trim)


                                        ' rowIteration is the slot for this row and advances for
                                        ' every counted row, even when the name is empty or the
                                        ' slot is past the last button. Example: with 40 buttons
                                        ' and 35 rows whose second row has no name, slots 1 and 3
                                        ' to 35 are filled, slot 2 keeps its blank values, and
                                        ' rowIteration ends at 36.
                                        If rowIteration <= vintTotalProductButtonList Then
                                            If strItemName.Trim <> "" Then
                                                sqllstrButtonName = "btnPrd" & Modgrl.PADL(rowIteration.ToString.Trim, "0", 2)

                                                Try
                                                    regProductNameImage.fnDisplayControlsInfoRecursive(Me, sqllstrButtonName, strItemName.Trim, strItmCd, strItemName.Trim, ctrlToolTipPrd, vNewMenuOptionsButtonBackColor, vNewMenuOptionsButtonForeColor)
                                                Catch ex As Exception
                                                    MsgBox("Error#412129 " & Err.Description & ". Please contact your system manager. " & (sqlerror))

                                                End Try

                                            End If
                                        End If
                                        rowIteration = rowIteration + 1
                                        ' Set only when a row passes the cbogrp check, so a table
                                        ' whose matching rows all have a blank group still falls
                                        ' through to the stored procedure.
                                        HasrowsFound = True

                                    End If

                                Next
                            Catch ex As Exception
                                MsgBox("Error #775218, " & Err.Description & ". Please contact your system manager. " & (sqlerror))
                            End Try


                        End If
                    Catch ex As Exception
                        MsgBox("Error #515259, " & Err.Description & ". Please contact your system manager. " & (sqlerror))
                    End Try


                    ' Fallback to the database when the cached table gave nothing, including when
                    ' the select itself raised an error and showed #515259.
                    If Not HasrowsFound Then

                        If pTypeMultiCpny = 1 Then
                            ' The ODBC call syntax binds the group and, in multi-company mode, the
                            ' company id to the "?" marks by position, in the order the parameters
                            ' are added below.
                            sSQLProd = "{call spGetSQLSpdtRtCbMn95103srcExt (?,?)}"
                        Else
                            sSQLProd = "{call spGetSQLSpdtRtCbMn95103srcExt (?)}"
                        End If
                        Dim sqlCommSelectProd As New OdbcCommand(sSQLProd, ModuloConexion.sqlConncnConEvviTix)

                        sqlCommSelectProd.CommandType = CommandType.StoredProcedure
                        Try
                            sqlCommSelectProd.Parameters.Add("@cbogrp", OdbcType.NVarChar, 20).Value = dlbMenuGroup.Trim
                            If pTypeMultiCpny = 1 Then
                                sqlCommSelectProd.Parameters.Add("@cpnyID", OdbcType.Int).Value = pCpnyID
                            End If
                        Catch ex As Exception
                            MsgBox("Error #412131 " & Err.Description & ". Please contact your system manager. " & (sqlerror))
                        End Try
                        ' Restarted at 1 so the procedure's rows fill the slots from the first
                        ' button.
                        rowIteration = 1
                        Try
                            ' The shared connection is opened here and closed both after reading
                            ' and in the catch, so a read failure does not leave it open.
                            ModuloConexion.sqlConncnConEvviTix.Open()
                            sqlReadersel = sqlCommSelectProd.ExecuteReader

                            sqlerror = 4
                            If sqlReadersel.HasRows Then
                                sqlerror = 9
                                Do While sqlReadersel.Read()
                                    ' Besides being non-empty, cbogrp must equal dlvGroupOptions
                                    ' after trimming and upper-casing. Rows returned for
                                    ' dlbMenuGroup with a different cbogrp are skipped without
                                    ' taking a slot. The And is not short-circuit, so both sides
                                    ' are evaluated.
                                    If Not String.IsNullOrEmpty(sqlReadersel("cbogrp").ToString()) =
                                        True And (sqlReadersel("cbogrp").ToString().Trim.ToUpper = dlvGroupOptions.Trim.ToUpper) Then
                                        ctCombo = ctCombo + 1
                                        sqlerror = 7
                                        If Not String.IsNullOrEmpty(sqlReadersel("ItmCd").ToString()) Then
                                            strItmCd = sqlReadersel("ItmCd").ToString().Trim
                                        Else
                                            strItmCd = "0"
                                        End If

                                        If Not String.IsNullOrEmpty(sqlReadersel("dflt").ToString()) Then
                                            blndefault = sqlReadersel("dflt")
                                        Else
                                            blndefault = False
                                        End If

                                        If blndefault Then
                                            vstrComboProductItemIdDefaultFound = strItmCd
                                        End If

                                        strItemName = Modgrl.FindItemNameInfo(strItmCd.Trim)


                                        If rowIteration <= vintTotalProductButtonList Then
                                            If strItemName.Trim <> "" Then
                                                sqllstrButtonName = "btnPrd" & Modgrl.PADL(rowIteration.ToString.Trim, "0", 2)

                                                Try
                                                    regProductNameImage.fnDisplayControlsInfoRecursive(Me, sqllstrButtonName, strItemName.Trim, strItmCd, strItemName.Trim, ctrlToolTipPrd, vNewMenuOptionsButtonBackColor, vNewMenuOptionsButtonForeColor)
                                                Catch ex As Exception
                                                    MsgBox("Error#412129 " & Err.Description & ". Please contact your system manager. " & (sqlerror))

                                                End Try

                                            End If
                                        End If
                                        rowIteration = rowIteration + 1

                                    End If

                                Loop
                            End If
                            ModuloConexion.sqlConncnConEvviTix.Close()
                        Catch ex As Exception
                            MsgBox("Error #412132 " & Err.Description & ". Please contact your system manager. " & (sqlerror))
                            ModuloConexion.sqlConncnConEvviTix.Close()
                        End Try


                    End If

                    sqlerror = 450

                Else
                    ' OleDb path for any working database type other than 1; it runs the text
                    ' query built above.
                    sqlstrSelect = OlesqlstrSelect
                    Try
                        ' Each call replaces ModuloConexion.OledbConnEvviTix1 with a new
                        ' connection built from gStrConnectionStringDB1. If construction fails,
                        ' the message is shown and the code continues with whatever object the
                        ' field already held.
                        ModuloConexion.OledbConnEvviTix1 = New OleDb.OleDbConnection(EvviTixVariables.gStrConnectionStringDB1)
                    Catch ex As Exception
                        MessageBox.Show(":" & vbCrLf & Err.Description)
                    End Try
                    OledbCommandSel = New OleDbCommand(sqlstrSelect, ModuloConexion.OledbConnEvviTix1)
                    OledbCommandSel.CommandType = CommandType.Text
                    ' OleDb binds parameters by position, so "@cbogrp" is only a label. This value
                    ' fills the first "?" in strWhere, and any added parameter must follow the
                    ' order of the placeholders.
                    OledbCommandSel.Parameters.AddWithValue("@cbogrp", dlbMenuGroup.Trim)
                    If pTypeMultiCpny = 1 Then
                        OledbCommandSel.Parameters.AddWithValue("@cpnyID", pCpnyID)
                    End If
                    rowIteration = 1
                    Try
                        ModuloConexion.OledbConnEvviTix1.Open()
                        Oledbdr = OledbCommandSel.ExecuteReader

                        sqlerror = 4
                        If Oledbdr.HasRows Then
                            sqlerror = 9
                            While (Oledbdr.Read() = True)
                                ' Same per-row rules as the ODBC loop: cbogrp must match
                                ' dlvGroupOptions, a missing item code becomes "0", and a flagged
                                ' row becomes the default candidate.
                                If Not String.IsNullOrEmpty(Oledbdr("cbogrp").ToString()) =
                                    True And (Oledbdr("cbogrp").ToString().Trim.ToUpper = dlvGroupOptions.Trim.ToUpper) Then

                                    ctCombo = ctCombo + 1
                                    sqlerror = 7
                                    If Not String.IsNullOrEmpty(Oledbdr("ItmCd").ToString()) Then
                                        strItmCd = Oledbdr("ItmCd").ToString().Trim
                                    Else
                                        strItmCd = "0"
                                    End If

                                    If Not String.IsNullOrEmpty(Oledbdr("dflt").ToString()) Then
                                        ' As in the other loops, a dflt value that cannot convert
                                        ' to Boolean ends the loop in the catch with message
                                        ' 17198054.
                                        blndefault = Oledbdr("dflt")
                                    Else
                                        blndefault = False
                                    End If

                                    If blndefault Then
                                        vstrComboProductItemIdDefaultFound = strItmCd
                                    End If

                                    strItemName = Modgrl.FindItemNameInfo(strItmCd.Trim)


                                    If rowIteration <= vintTotalProductButtonList Then
                                        If strItemName.Trim <> "" Then
                                            sqllstrButtonName = "btnPrd" & Modgrl.PADL(rowIteration.ToString.Trim, "0", 2)

                                            Try
                                                regProductNameImage.fnDisplayControlsInfoRecursive(Me, sqllstrButtonName, strItemName.Trim, strItmCd, strItemName.Trim, ctrlToolTipPrd, vNewMenuOptionsButtonBackColor, vNewMenuOptionsButtonForeColor)
                                            Catch ex As Exception
                                                MsgBox("brn " & Err.Description)
                                            End Try

                                        End If
                                    End If
                                    rowIteration = rowIteration + 1
                                End If
                            End While
                        End If
                        ' The connection is closed before the reader; on an error only the
                        ' connection is closed.
                        ModuloConexion.OledbConnEvviTix1.Close()
                        Oledbdr.Close()
                    Catch ex As Exception
                        MsgBox("Error 17198054, " & Err.Description & ". Please contact your system manager. " & (sqlerror))
                        ModuloConexion.OledbConnEvviTix1.Close()
                    End Try
                End If
            Catch ex As Exception
                MsgBox("Error 17198055, " & Err.Description & ". Please contact your system manager. " & (sqlerror))
            End Try

            ' rowIteration is one above the rows shown. The "more products" button is enabled
            ' only when more than the 30 buttons of the first panel are filled.
            btnMoreProd.Enabled = (rowIteration - 1 > 30)


            ' Clearing pass over every slot. It runs after the fill, so each call sees the button
            ' as this method left it: either filled with a row or still holding the blank values
            ' from the first pass.
            For ctCombo = 1 To vintTotalProductButtonList
                sqllstrButtonName = "btnPrd" & Modgrl.PADL(ctCombo.ToString.Trim, "0", 2)
                Try
                    regProductNameImage.fnClearButtonsControlsEmptyInfoRecursive(Me, sqllstrButtonName)
                Catch ex As Exception
                    MsgBox("Error 17198056, " & Err.Description & ". Please contact your system manager. " & (sqlerror))
                End Try

            Next


            ' These fields are set only when a default-flagged row was found, using the item code
            ' of the last such row. Otherwise the values from an earlier call are left
            ' unchanged.
            If vstrComboProductItemIdDefaultFound.Trim <> "" Then
                mvboolComboProductDefaultSelect = True
                mvstrComboProductItemIdDefaultSelect = vstrComboProductItemIdDefaultFound.Trim
            End If
        Catch ex As Exception
            ' Errors not caught by an inner block end here. If the failure came before the final
            ' check, the default fields keep the values from an earlier call.
            MsgBox("Error 17198058, " & Err.Description & ". Please contact your system manager. " & (sqlerror))
        End Try
    End Sub

End Class
