' Fills the form's numbered product buttons (btnPrd01, btnPrd02, …) with the items of one option
' group, then enables the paging button when more items match than the first panel holds. Item
' rows come from the dtRtLitm75101 data in one of two ways, chosen by a database-type flag: an
' ODBC stored-procedure call on the shared sqlConncnConEvviTix connection, or an OleDb text query
' on a newly built OledbConnEvviTix1 connection. Both paths share the same row filter, naming
' rules and button numbering, and both pass each button's text and code to ClassDataControles. A
' separate reflection helper creates an object from a class name by searching the assemblies this
' one references.
Imports System
Imports System.DateTime
Imports System.Data
Imports System.Data.Odbc
Imports System.IO.Ports
Imports System.Math
Imports VB = Microsoft.VisualBasic
Imports System.Reflection
Imports System.Drawing
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports System.Environment
Imports AxVAXSIPUSERAGENTOCXLib
Imports NAudio.Wave
Imports System.Net.Sockets
Imports MySql.Data.MySqlClient.MySqlConnection
Imports MySql.Data.MySqlClient.MySqlCommand
Imports MySql.Data.MySqlClient.MySqlDataReader
Imports System.Runtime.InteropServices
Imports System.Web.Script
Imports System.Web.Script.Serialization
Imports System.Runtime.InteropServices.Marshal
Imports System.Threading.Thread
Imports Microsoft.VisualBasic
Imports System.Data.OleDb
Imports Microsoft

Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs in three passes over the buttons numbered 1 to vintTotalProductButtonList: blank every
    ''' button, fill buttons in row order from the query, then call
    ''' fnClearButtonsControlsEmptyInfoRecursive on every button. The first pass must come first so
    ''' buttons left over from an earlier, larger group lose their old text.
    ''' </summary>
    Public Sub DisplayProductMenuOptionsMicsFix(ByVal dlvGroupOptions As String, ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer)
        Dim DM As New ClassDataControles
        Dim strSQLQueryNoSortFormat As String = ""
        Dim strSQLQuerySortFormat As String = ""
        Dim readerResults As OdbcDataReader
        Dim readerResultsOleDb As OleDbDataReader
        Dim strItemNameByOptions As String = ""
        Dim strPItemNumbByOptions As String = ""
        ' A step marker that is reassigned as the method advances and appended to each error
        ' message, so a reported number shows how far the method got before it failed (for example
        ' 443 means the SQL Server branch was entered).
        Dim vcalcLinePrintOr As Integer = 0
        vcalcLinePrintOr = 1
        vcalcLinePrintOr = 2
        Dim llenoNext As Integer = 0
        llenoNext = 0
        Dim strControlName As String
        Dim qLen As Integer
        Dim strSQLQuerySortA As String
        Dim strSQLQuerySortB As String
        Dim strSQLQuerySortC As String

        Try

            For llenoNext = 1 To vintTotalProductButtonList
                strControlName = "btnPrd" & Modgrl.PADL(llenoNext.ToString().Trim(), "0", 2)
                Try
                    ' Passing empty strings blanks the button's text, code and tooltip; any
                    ' failure, such as no control having that name, is ignored so the other
                    ' buttons are still reset.
                    Call DM.fnDisplayControlsInfoRecursive(Me, strControlName, "", "", "", ctrlToolTipPrd, vNewMenuOptionsButtonBackColor, vNewMenuOptionsButtonForeColor)
                Catch ex As Exception
                End Try

                If vstrMenuOptionsButtonBackColor.Trim() <> "" Then
                End If
                If vstrMenuOptionsButtonForeColor.Trim() <> "" Then
                End If
            Next

            Dim item As ToolStripItem
            For Each item In tstoptPeymentType.Items
                If TypeOf item Is ToolStripButton Then
                    If vstrMenuOptionsButtonBackColor.Trim() <> "" Then
                    End If
                    If vstrMenuOptionsButtonForeColor.Trim() <> "" Then
                    End If
                End If
            Next

            vcalcLinePrintOr = 4

            llenoNext = 0
            qLen = 1
            strSQLQuerySortA = ""
            strSQLQuerySortB = ""
            strSQLQuerySortC = ""

            Try
                ' The composed text in strSQLQuerySortA is used only by the OleDb branch; the SQL
                ' Server branch calls stored procedures instead.
                Dim strSQLQueryNoSort As String = "select ItmCd , ItmDs, ItmDsSH, KeyOpt, grp from dtRtLitm75101 "

                strSQLQuerySortB = " Where  KeyOpt = ?"
                If (m_gvintPOSOnlineInterfaceInUse = 1) Then
                    ' With interface flag 1 the sort key is ItmDs, e.g. "select … from
                    ' dtRtLitm75101  Where  KeyOpt = ? order by ItmDs"; otherwise rows sort by
                    ' ItmDsSH. This matches which name is preferred for the button text.
                    strSQLQuerySortC = " order by ItmDs"
                Else
                    strSQLQuerySortC = " order by ItmDsSH"
                End If
                strSQLQuerySortA = strSQLQueryNoSort & strSQLQuerySortB & strSQLQuerySortC
                If (m_gvintWorkingDatabaseType_SQLServer_Access = 1) Then
                    vcalcLinePrintOr = 443
                    ' Four procedures are possible: multi-company or not, each with or without the
                    ' multi-menu setting. The multi-company ones take a third placeholder for the
                    ' company ID.
                    If (pTypeMultiCpny = 1) Then
                        If (_vboolEnabledMultiMenuProducts = True) Then
                            strSQLQuerySortFormat = "{call spGetSQLdtRtlitm75101MnuDtrtLmnu75101srcMicsFixCpny (?,?,?)}"
                        Else
                            strSQLQuerySortFormat = "{call spGetSQLdtRtlitm75101MnusrcMicsFixCpny (?,?,?)}"
                        End If
                    Else
                        If (_vboolEnabledMultiMenuProducts = True) Then
                            strSQLQuerySortFormat = "{call spGetSQLdtRtlitm75101MnuDtrtLmnu75101srcMicsFix (?,?)}"
                        Else
                            strSQLQuerySortFormat = "{call spGetSQLdtRtlitm75101MnusrcMicsFix (?,?)}"
                        End If
                    End If

                    Dim myCommandSerch As New OdbcCommand(strSQLQuerySortFormat, sqlConncnConEvviTix)
                    myCommandSerch.CommandType = Data.CommandType.StoredProcedure
                    Try
                        ' ODBC placeholders are filled by position, not by name, so parameters
                        ' must be added in the order key, interface flag, company. The company
                        ' parameter is added only when the call string has three placeholders.
                        myCommandSerch.Parameters.Add("@KeyOpt", OdbcType.NVarChar, 60).Value = dlvGroupOptions.Trim()
                        myCommandSerch.Parameters.Add("@Rtp", OdbcType.Int).Value = m_gvintPOSOnlineInterfaceInUse
                        If (pTypeMultiCpny = 1) Then
                            myCommandSerch.Parameters.Add("@cpnyID", OdbcType.Int).Value = pCpnyID
                        End If

                    Catch ex As Exception
                        MsgBox("Error #1032200 " & Err.Description & ". Please contact your system manager." & vcalcLinePrintOr)
                    End Try
                    Try
                        ' The shared connection is opened here and closed on both the success and
                        ' the error path, so it is not left open after this method.
                        sqlConncnConEvviTix.Open()
                        readerResults = myCommandSerch.ExecuteReader()
                        vcalcLinePrintOr = 4

                        If (readerResults.HasRows) Then
                            vcalcLinePrintOr = 9

                            ' Rows are filtered again on the client: only rows whose trimmed
                            ' KeyOpt equals the requested group, ignoring case, are used. For
                            ' example, " drinks " matches "DRINKS". Unmatched rows take no button.
                            While readerResults.Read()
                                If ((Not String.IsNullOrEmpty(readerResults("KeyOpt").ToString())) And (readerResults("KeyOpt").ToString().Trim().ToUpper() = dlvGroupOptions.Trim().ToUpper())) Then
                                    llenoNext = llenoNext + 1
                                    vcalcLinePrintOr = 7
                                    ' Button text uses the long name ItmDs when the interface flag
                                    ' is 1 and the short name ItmDsSH otherwise, falling back to
                                    ' the other name when the preferred one is empty or blank. The
                                    ' result is cut to 40 characters.
                                    If (m_gvintPOSOnlineInterfaceInUse = 1) Then
                                        If ((Not String.IsNullOrEmpty(readerResults("ItmDs").ToString())) And (readerResults("ItmDs").ToString().Trim() <> "")) Then
                                            strItemNameByOptions = Strings.Left(readerResults("ItmDs").ToString().Trim, 40)
                                        Else
                                            If ((Not String.IsNullOrEmpty(readerResults("ItmDsSH").ToString()))) Then
                                                strItemNameByOptions = Strings.Left(readerResults("ItmDsSH").ToString().Trim, 40)
                                            Else
                                                strItemNameByOptions = ""
                                            End If
                                        End If
                                    Else
                                        If ((Not String.IsNullOrEmpty(readerResults("ItmDsSH").ToString())) And (readerResults("ItmDsSH").ToString().Trim() <> "")) Then
                                            strItemNameByOptions = Strings.Left(readerResults("ItmDsSH").ToString().Trim, 40)
                                        Else
                                            If ((Not String.IsNullOrEmpty(readerResults("ItmDs").ToString()))) Then
                                                strItemNameByOptions = Strings.Left(readerResults("ItmDs").ToString().Trim, 40)
                                            Else
                                                strItemNameByOptions = ""
                                            End If
                                        End If
                                    End If
                                    ' Rows with no item code still get a button, with code "0".
                                    If (Not String.IsNullOrEmpty(readerResults("ItmCd").ToString())) Then
                                        strPItemNumbByOptions = readerResults("ItmCd").ToString().Trim()
                                    Else
                                        strPItemNumbByOptions = "0"
                                    End If

                                    ' qLen advances for every matching row even after the buttons
                                    ' run out. With 45 matches and 40 buttons, buttons 1–40 are
                                    ' filled, rows 41–45 are skipped, and qLen ends at 46.
                                    If (qLen <= vintTotalProductButtonList) Then
                                        strControlName = "btnPrd" & Modgrl.PADL(qLen.ToString().Trim(), "0", 2)
                                        Try
                                            ' The trimmed name goes in as both the button text and
                                            ' the tooltip; a failure on one button is ignored and
                                            ' the loop continues with the next row.
                                            Call DM.fnDisplayControlsInfoRecursive(Me, strControlName, strItemNameByOptions.Trim(), strPItemNumbByOptions, strItemNameByOptions.Trim(), ctrlToolTipPrd, vNewMenuOptionsButtonBackColor, vNewMenuOptionsButtonForeColor)
                                        Catch ex As Exception
                                        End Try

                                    End If
                                    qLen = qLen + 1
                                End If
                            End While
                        End If
                        sqlConncnConEvviTix.Close()
                    Catch ex As Exception
                        sqlConncnConEvviTix.Close()
                        ' Any failure while opening or reading closes the shared connection before
                        ' reporting; the buttons already filled keep their new contents.
                        MsgBox("Error #1033202 " & Err.Description & ". Please contact your system manager." & vcalcLinePrintOr)
                    End Try
                    vcalcLinePrintOr = 450
                Else

                    ' Access-type path: the composed text query replaces the stored procedure, and
                    ' its single ? placeholder takes the group key.
                    strSQLQueryNoSortFormat = strSQLQuerySortA
                    Try
                        ' A new connection is built from gStrConnectionStringDB1 on every call and
                        ' kept in the shared OledbConnEvviTix1 field.
                        OledbConnEvviTix1 = New OleDbConnection(gStrConnectionStringDB1)
                    Catch ex As Exception
                        ' If building the connection fails, the message is shown and the code
                        ' below still runs. Its Open call then fails and is reported by the next
                        ' handler.
                        MsgBox("Error #1032203 " & Err.Description & ". Please contact your system manager." & vcalcLinePrintOr)
                    End Try

                    Dim myCommandSerchOleDb As New OleDbCommand(strSQLQueryNoSortFormat, OledbConnEvviTix1)
                    myCommandSerchOleDb.CommandType = Data.CommandType.Text
                    ' OleDb also binds parameters by position, so the "@KeyOpt" name has no
                    ' effect; the value fills the single placeholder.
                    myCommandSerchOleDb.Parameters.AddWithValue("@KeyOpt", dlvGroupOptions.Trim())
                    Try
                        OledbConnEvviTix1.Open()
                        readerResultsOleDb = myCommandSerchOleDb.ExecuteReader()
                        vcalcLinePrintOr = 4
                        If (readerResultsOleDb.HasRows) Then
                            vcalcLinePrintOr = 9
                            While readerResultsOleDb.Read()
                                ' Same client-side filter, naming and numbering rules as the ODBC
                                ' branch, so both database types produce identical button layouts
                                ' for the same data.
                                If ((Not String.IsNullOrEmpty(readerResultsOleDb("KeyOpt").ToString())) And (readerResultsOleDb("KeyOpt").ToString().Trim().ToUpper() = dlvGroupOptions.Trim().ToUpper())) Then
                                    llenoNext = llenoNext + 1
                                    vcalcLinePrintOr = 7
                                    If (m_gvintPOSOnlineInterfaceInUse = 1) Then
                                        If ((Not String.IsNullOrEmpty(readerResultsOleDb("ItmDs").ToString())) And (readerResultsOleDb("ItmDs").ToString().Trim() <> "")) Then
                                            strItemNameByOptions = Strings.Left(readerResultsOleDb("ItmDs").ToString().Trim, 40)
                                        Else
                                            If ((Not String.IsNullOrEmpty(readerResultsOleDb("ItmDsSH").ToString()))) Then
                                                strItemNameByOptions = Strings.Left(readerResultsOleDb("ItmDsSH").ToString().Trim, 40)
                                            Else
                                                strItemNameByOptions = ""
                                            End If
                                        End If
                                    Else
                                        If ((Not String.IsNullOrEmpty(readerResultsOleDb("ItmDsSH").ToString())) And (readerResultsOleDb("ItmDsSH").ToString().Trim() <> "")) Then
                                            strItemNameByOptions = Strings.Left(readerResultsOleDb("ItmDsSH").ToString().Trim, 40)
                                        Else
                                            If ((Not String.IsNullOrEmpty(readerResultsOleDb("ItmDs").ToString()))) Then
                                                strItemNameByOptions = Strings.Left(readerResultsOleDb("ItmDs").ToString().Trim, 40)
                                            Else
                                                strItemNameByOptions = ""
                                            End If
                                        End If
                                    End If
                                    If (Not String.IsNullOrEmpty(readerResultsOleDb("ItmCd").ToString())) Then
                                        strPItemNumbByOptions = readerResultsOleDb("ItmCd").ToString().Trim()
                                    Else
                                        strPItemNumbByOptions = "0"
                                    End If
                                    If (qLen <= vintTotalProductButtonList) Then
                                        strControlName = "btnPrd" & Modgrl.PADL(qLen.ToString().Trim(), "0", 2)
                                        Try
                                            Call DM.fnDisplayControlsInfoRecursive(Me, strControlName, strItemNameByOptions.Trim(), strPItemNumbByOptions, strItemNameByOptions.Trim(), ctrlToolTipPrd, vNewMenuOptionsButtonBackColor, vNewMenuOptionsButtonForeColor)
                                        Catch ex As Exception
                                        End Try
                                    End If
                                    qLen = qLen + 1
                                End If
                            End While
                        End If
                        OledbConnEvviTix1.Close()
                        ' The connection is closed before the reader; on the error path only the
                        ' connection is closed.
                        readerResultsOleDb.Close()
                    Catch ex As Exception
                        OledbConnEvviTix1.Close()
                        MsgBox("Error #1032205 " & Err.Description & ". Please contact your system manager." & vcalcLinePrintOr)
                    End Try
                End If

            Catch ex As Exception
                MsgBox("Error #1032206 " & Err.Description & ". Please contact your system manager." & vcalcLinePrintOr)
            End Try

            ' qLen starts at 1 and grows once per matching row, so it ends at matches + 1. Paging
            ' is enabled only for more matches than the 30 buttons of the first panel.
            btnMoreProd.Enabled = (qLen - 1 > 30)

            ' Runs on every button after the fill. A failure here is shown to the user for each
            ' button, unlike the silent handling in the earlier passes.
            For llenoNext = 1 To vintTotalProductButtonList
                strControlName = "btnPrd" & Modgrl.PADL(llenoNext.ToString().Trim(), "0", 2)
                Try
                    Call DM.fnClearButtonsControlsEmptyInfoRecursive(Me, strControlName)
                Catch ex As Exception
                    MsgBox("Error #1032209 " & Err.Description & ". Please contact your system manager." & vcalcLinePrintOr)
                End Try
            Next

        Catch ex As Exception
            MsgBox("Error #1032212 " & Err.Description & ". Please contact your system manager." & vcalcLinePrintOr)
        End Try

    End Sub

    ''' <summary>
    ''' Returns a new object of the named class, or Nothing when no referenced assembly has the
    ''' derived name, the type is not found, or loading or construction throws.
    ''' </summary>
    Private Function fetchInstance(ByVal fullyQualifiedClassName As String) As Object
        ' The assembly name is everything before the last dot, e.g. "Lib.Sub.Widget" gives
        ' "Lib.Sub", so this only works when the assembly is named after the class's namespace. A
        ' name with no dot makes Substring get a length of -1 and throw here, outside the Try.
        Dim strAssemblyName As String = fullyQualifiedClassName.Substring(0, fullyQualifiedClassName.LastIndexOf("."c))
        Dim instance As Object = Nothing

        Try
            ' Only assemblies referenced directly by the executing assembly are searched, and
            ' names are compared exactly, including case.
            For Each targetAssembly As AssemblyName In Assembly.GetExecutingAssembly().GetReferencedAssemblies()
                If (targetAssembly.Name = strAssemblyName) Then
                    ' The first assembly with a matching name is loaded and searched;
                    ' CreateInstance returns Nothing if that assembly has no such public type.
                    instance = Assembly.Load(targetAssembly).CreateInstance(fullyQualifiedClassName)
                    Exit For
                End If
            Next

        Catch
        End Try

        ' Any exception inside the search has been discarded, so callers must check for Nothing
        ' rather than expect an error.
        Return instance
    End Function

End Class
