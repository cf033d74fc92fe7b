' Looks up page counts for menu categories and modifiers, and rebuilds the menu view when a
' company is chosen. The page lookups filter the shared menu-option and modifier tables in
' EvviTixVariables, and RefillDataTableSettingsKeyOpt reloads the menu-option table from a stored
' procedure. DisplayMenuCompanyBased runs the screen refresh in a fixed order: stores, order
' types, menus, menu group, sizes, products and offers. It then records the selection in four
' go-back arrays and builds the breadcrumb label from them. FillDeliveryOrderType fills four
' order-type combo boxes in lockstep from a cached table, ODBC or OleDb.
' fnFindDefaultSipServerAccount picks the SIP account and points the status browser at the first
' address.
Imports System.IO.Ports
Imports System.Windows.Forms
Imports System.Threading.Thread
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports NAudio.Wave
Imports NAudio.CoreAudioApi
Imports System.Timers

Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Four parallel navigation-history arrays, all resized together in DisplayMenuCompanyBased, so
    ''' index i in each one describes the same menu step: key option, menu group, option type and
    ''' modifier group. They stay Nothing until the first ReDim Preserve, and the UBound call that
    ''' reads them is wrapped in a Try for that case.
    ''' </summary>
    Private vstrLastKeyOptSelectedGoBack() _
        As String

    Private vstrLastMenuGrpIDSelectedGoBack() _
        As String

    ''' <summary>
    ''' The option type is kept as text, and DisplayMenuCompanyBased stores "1" here for every entry
    ''' it writes.
    ''' </summary>
    Private vstrLastKeyOptTypeSelectedGoBack() _
        As String

    Private vstrLastModGroupIDSelectedGoBack() _
        As String


    ''' <summary>
    ''' Returns the page count of the menu option whose keyopt and grp match the trimmed,
    ''' upper-cased arguments, adding a CpnyID match only when pTypeMultiCpny is set. If several
    ''' rows match, the last row with a non-empty pages value wins, so rows with "2" then "5" return
    ''' 5. No match or empty pages gives 0.
    ''' </summary>
    Public Function SearchCategoryPages(ByVal pCategory As String, ByVal pMenu As String, ByVal pTypeMultiCpny As Boolean, ByVal pCpnyID As Integer) As Integer
        Dim vdrRows() As DataRow
        Dim vintRow As Integer = 0
        Dim vintPages As Integer = 0
        Dim vintStep As Integer = 0
        ' vintStep marks how far the lookup got and is appended to any error message, so 3 means
        ' the Select failed and 8 means the pages value could not be converted.
        vintStep = 3
        Try
            If pTypeMultiCpny Then
                vdrRows = EvviTixVariables.dtRtOpGr75103MenuOptions_DT.Select("keyopt = '" & pCategory.Trim.ToUpper & "' and grp = '" & pMenu.Trim.ToUpper & "' and CpnyID = " & CStr(pCpnyID))
            Else
                vdrRows = EvviTixVariables.dtRtOpGr75103MenuOptions_DT.Select("keyopt = '" & pCategory.Trim.ToUpper & "' and grp = '" & pMenu.Trim.ToUpper & "'")
            End If
            vintStep = 4
            If vdrRows IsNot Nothing Then
                Try
                    For vintRow = 0 To vdrRows.Length - 1
                        vintStep = 7
                        If Not String.IsNullOrEmpty(vdrRows(vintRow)("keyopt").ToString) Then
                            vintStep = 8
                            If Not String.IsNullOrEmpty(vdrRows(vintRow)("pages").ToString) Then
                                ' CInt fails on text that is not numeric. The inner Catch shows
                                ' the error and the method returns whatever earlier rows already
                                ' set.
                                vintPages = CInt(vdrRows(vintRow)("pages").ToString.Trim)
                            End If
                        End If
                    Next
                Catch ex As Exception
                    MsgBox("Error #515218, " & Err.Description & ". Please contact your system manager. " & CStr(vintStep), MsgBoxStyle.OkOnly)
                End Try
            End If
        Catch ex As Exception
            MsgBox("Error #515231, " & Err.Description & ". Please contact your system manager. " & CStr(vintStep), MsgBoxStyle.OkOnly)
        End Try
        Return vintPages
    End Function

    ''' <summary>
    ''' Works like SearchCategoryPages against the modifier list, matching on MdId. Page filtering
    ''' is a policy option, so the method returns 0 before any lookup when that policy is off.
    ''' </summary>
    Public Function SearchModifierPages(ByVal pModID As String, ByVal pTypeMultiCpny As Boolean, ByVal pCpnyID As Integer) As Integer
        Dim vdrRows() As DataRow
        Dim vintRow As Integer = 0
        Dim vintPages As Integer = 0
        Dim vintStep As Integer = 0
        vintStep = 3
        If Not EvviTixVariables.m_gvboolPolicyEnabledFilterProductsByPages Then
            Return 0
        End If
        Try
            If pTypeMultiCpny Then
                ' The ID is trimmed and upper-cased before it goes into the filter expression, so
                ' the comparison expects the stored MdId values in upper case.
                vdrRows = EvviTixVariables.dtRtModL75106ModifierList_DT.Select("MdId = '" & pModID.Trim.ToUpper & "' and CpnyID = " & CStr(pCpnyID))
            Else
                vdrRows = EvviTixVariables.dtRtModL75106ModifierList_DT.Select("MdId = '" & pModID.Trim.ToUpper & "'")
            End If
            vintStep = 4
            If vdrRows IsNot Nothing Then
                Try
                    For vintRow = 0 To vdrRows.Length - 1
                        vintStep = 7
                        If Not String.IsNullOrEmpty(vdrRows(vintRow)("MdId").ToString) Then
                            vintStep = 8
                            If Not String.IsNullOrEmpty(vdrRows(vintRow)("pages").ToString) Then
                                vintPages = CInt(vdrRows(vintRow)("pages").ToString.Trim)
                            End If
                        End If
                    Next
                Catch ex As Exception
                    MsgBox("Error #516218, " & Err.Description & ". Please contact your system manager. " & CStr(vintStep), MsgBoxStyle.OkOnly)
                End Try
            End If
        Catch ex As Exception
            MsgBox("Error #516231, " & Err.Description & ". Please contact your system manager. " & CStr(vintStep), MsgBoxStyle.OkOnly)
        End Try
        Return vintPages
    End Function

    ''' <summary>
    ''' Reloads the shared menu-option table that SearchCategoryPages filters. Any exception raised
    ''' here is swallowed, so callers get no signal beyond the table's contents.
    ''' </summary>
    Private Sub RefillDataTableSettingsKeyOpt()
        Dim vdtTable As DataTable
        Dim vstrProcedure As String = ""
        Dim vDataControles As New ClassDataControles
        Try
            ' The shared table is cleared first. If the refill fails, ReFillGeneralDataTables
            ' shows the error and the table stays empty.
            EvviTixVariables.dtRtOpGr75103MenuOptions_DT.Clear()
            vdtTable = New DataTable
            ' vdtTable points at the shared table, so the refill lands in EvviTixVariables and not
            ' in a private copy.
            vdtTable = EvviTixVariables.dtRtOpGr75103MenuOptions_DT
            vstrProcedure = "spGetSQLSpdtRtOpGr75103lst"
            vDataControles.ReFillGeneralDataTables(vdtTable, vstrProcedure, ModuloConexion.sqlConncnConEvviTixStart2)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Redraws the whole menu area for one company. Every lookup passes 1 as the company-enabled
    ''' flag with pCompanyID, so all data comes from that company's rows. Errors anywhere are
    ''' swallowed and the screen is left as far as it got.
    ''' </summary>
    Private Sub DisplayMenuCompanyBased(ByVal pCompanyID As Integer, ByVal pMnuID As String, ByVal pDisplayStore As Boolean)
        Try
            If pDisplayStore Then
                FillStores(1, pCompanyID)
            End If
            ' The order-type index is saved first because FillDeliveryOrderType clears
            ' cmbOrderType. Restoring it afterwards keeps the user's choice when the new list
            ' still has that position.
            Dim vintOrderTypeIndex As Integer = cmbOrderType.SelectedIndex
            FillDeliveryOrderType(1, pCompanyID)
            Dim vintMenuTypeIndex As Integer
            Dim vstrLastSize, vstrMenuOptID As String
            Try
                ' Setting an index past the end of the refilled list raises an exception, and the
                ' empty Catch then leaves the combo's selection to the refill.
                cmbOrderType.SelectedIndex = vintOrderTypeIndex
            Catch ex As Exception
            End Try
            DisplayMenus(1, pCompanyID, pMnuID.Trim)
            SetMenuDefault(1, pCompanyID)
            Modgrl.WriteLogFilesCallCenter("Starting web browser")
            Modgrl.WriteLogFilesCallCenter("Starting Speaker & Microphone Control")
            Modgrl.WriteLogFilesCallCenter("Getting Screen fonts")
            vintMenuTypeIndex = 0
            ' With company or store filtering on, the first menu type is forced. Otherwise the
            ' first checked of the four options sets vMenuGrp. If none is checked, vMenuGrp keeps
            ' whatever value it held before.
            If _vboolEnabledMenuFilterByCompany Or _vboolEnabledMenuFilterByStore Then
                OptMenuTypes1.Checked = True
                vMenuGrp = CStr(OptMenuTypes1.Tag)
            Else
                vintMenuTypeIndex = -1
                Dim vintOption As Integer
                For vintOption = 1 To 4
                    Select Case vintOption
                        Case 1
                            If OptMenuTypes1.Checked Then
                                vintMenuTypeIndex = vintOption
                                vMenuGrp = CStr(OptMenuTypes1.Tag)
                                Exit For
                            End If
                        Case 2
                            If OptMenuTypes2.Checked Then
                                vintMenuTypeIndex = vintOption
                                vMenuGrp = CStr(OptMenuTypes2.Tag)
                                Exit For
                            End If
                        Case 3
                            If OptMenuTypes3.Checked Then
                                vintMenuTypeIndex = vintOption
                                vMenuGrp = CStr(OptMenuTypes3.Tag)
                                Exit For
                            End If
                        Case 4
                            If OptMenuTypes4.Checked Then
                                vintMenuTypeIndex = vintOption
                                vMenuGrp = CStr(OptMenuTypes4.Tag)
                                Exit For
                            End If
                    End Select
                Next
            End If
            ' Raises the flag for a forward-navigation start before the menu options are drawn.
            vboolModMenuKeyOptCountGoForwardStart = True
            If vintMenuTypeIndex = -1 Then
                vintMenuTypeIndex = 0
            End If
            DisplayMenuOptionsGral(vMenuGrp, 1, pCompanyID)
            vstrLastSize = ""
            vstrMenuOptID = ""
            ' The menu group must be chosen before this point. The option ID found here becomes
            ' both the active menu option and the active category, and it drives the topping check
            ' and the size display that follow.
            vstrMenuOptID = FindGeneralMenuIdOptions(1, vMenuGrp.Trim, 1, pCompanyID)
            vstrCodeIdMod = Modgrl.fFindModifierCodeID(vstrKeyMod, 1, pCompanyID)
            vMenuGrp = vMenuGrp.Trim
            vstrActiveMenuOpt = vstrMenuOptID.Trim
            vstrActiveCatOpt = vstrMenuOptID.Trim
            vboolRestaurantToppingOption = FindMenuOptionsType(vstrMenuOptID, 1, pCompanyID)
            DisplayMenuSizeGrl(vstrMenuOptID.Trim, vMenuGrp.Trim, 1, pCompanyID)
            ctToolBarOfertas.Visible = False
            ctToolBarModifiers.Visible = True
            ' The size comes from the last size the size display recorded, so DisplayMenuSizeGrl
            ' must run before this read.
            vstrLastSize = vstroptLastSizeSelected
            ' The two panels are shown only for interface values 1, 3 and 4 and are hidden for
            ' every other value, including 0 and 2.
            If EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 1 Or EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 3 Or EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 4 Then
                Panel35.Visible = True
                PanelTabGral4_5.Visible = True
            Else
                Panel35.Visible = False
                PanelTabGral4_5.Visible = False
            End If
            ' Chooses the product renderer by interface value: 0 uses the standard display and 3
            ' the NewPOS display. The Mics display covers 1, 2, 4 and any other value.
            If EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 0 Then
                DisplayProductMenuOptions(vMenuGrp.Trim, vstrMenuOptID.Trim, vstrLastSize, 1, pCompanyID)
            ElseIf EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 1 Then
                DisplayProductMenuOptionsMics(vMenuGrp.Trim, vstrMenuOptID.Trim, vstrLastSize, 1, pCompanyID)
            ElseIf EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 2 Then
                DisplayProductMenuOptionsMics(vMenuGrp.Trim, vstrMenuOptID.Trim, vstrLastSize, 1, pCompanyID)
            ElseIf EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 3 Then
                DisplayProductMenuOptionsNewPOS(vMenuGrp.Trim, vstrMenuOptID.Trim, vstrLastSize, 1, pCompanyID)
            ElseIf EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 4 Then
                DisplayProductMenuOptionsMics(vMenuGrp.Trim, vstrMenuOptID.Trim, vstrLastSize, 1, pCompanyID)
            Else
                DisplayProductMenuOptionsMics(vMenuGrp.Trim, vstrMenuOptID.Trim, vstrLastSize, 1, pCompanyID)
            End If
            FindMenuOptionOffersDefault(1, pCompanyID)
            ' The offers carousel restarts at its first product each time a company's menu is
            ' shown.
            vintNextOffersProductToShowIndex = 0
            ShowProductOffersImage(vintNextOffersProductToShowIndex)
            Try
                ' The history count is taken from the current upper bound of the key-option array.
                ' While the arrays are still Nothing UBound throws: error 9 starts the count at 1,
                ' and any other error moves the existing count up by one.
                vlngMenuKeyOptCountGoBack = UBound(vstrLastKeyOptSelectedGoBack, 1)
            Catch ex As Exception
                If Err.Number = 9 Then
                    vlngMenuKeyOptCountGoBack = 1
                Else
                    vlngMenuKeyOptCountGoBack = vlngMenuKeyOptCountGoBack + 1
                End If
            End Try
            Dim vintLastIndex, vintIndex As Integer
            Try
                ' The arrays are resized to count + 1 slots and the new entry goes into slot count
                ' - 1. For example, an upper bound of 3 gives count 3, slot 2 receives this
                ' selection and slot 3 stays blank. The four arrays must be resized together to
                ' keep their indexes aligned.
                ReDim Preserve vstrLastKeyOptSelectedGoBack(CInt(vlngMenuKeyOptCountGoBack))
                ReDim Preserve vstrLastMenuGrpIDSelectedGoBack(CInt(vlngMenuKeyOptCountGoBack))
                ReDim Preserve vstrLastKeyOptTypeSelectedGoBack(CInt(vlngMenuKeyOptCountGoBack))
                ReDim Preserve vstrLastModGroupIDSelectedGoBack(CInt(vlngMenuKeyOptCountGoBack))
                vstrLastMenuGrpIDSelectedGoBack(CInt(vlngMenuKeyOptCountGoBack - 1)) = vMenuGrp
                vstrLastKeyOptSelectedGoBack(CInt(vlngMenuKeyOptCountGoBack - 1)) = vstrActiveMenuOpt
                vstrLastKeyOptTypeSelectedGoBack(CInt(vlngMenuKeyOptCountGoBack - 1)) = CStr(1)
                vstrLastModGroupIDSelectedGoBack(CInt(vlngMenuKeyOptCountGoBack - 1)) = vstrCodeIdMod
            Catch ex As Exception
            End Try
            lblHInfo14MenuSelections.Text = ""
            Try
                ' The label joins slots 0 through UBound - 1 with "»", so the last slot is never
                ' shown and blank entries are skipped. A Nothing slot makes ToString throw, and
                ' the empty Catch then leaves the label with the text built so far.
                vintLastIndex = UBound(vstrLastKeyOptSelectedGoBack, 1) - 1
                For vintIndex = 0 To vintLastIndex
                    If Not String.IsNullOrEmpty(vstrLastKeyOptSelectedGoBack(vintIndex).ToString) And vstrLastKeyOptSelectedGoBack(vintIndex).Trim <> "" Then
                        lblHInfo14MenuSelections.Text = lblHInfo14MenuSelections.Text & "»" & vstrLastKeyOptSelectedGoBack(vintIndex)
                    End If
                Next
            Catch ex As Exception
            End Try
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Fills four combo boxes side by side: display name, delivery type, unique ID and a 1/0
    ''' payment-authorized flag. The same index in each one describes the same order type. Rows with
    ''' an empty name are skipped in all four lists, which keeps the indexes aligned.
    ''' </summary>
    Private Sub FillDeliveryOrderType(ByVal pEnabledCompany As Integer, ByVal pCompanyID As Integer)
        Dim vstrSQL As String = ""
        Dim vstrProcedure As String = ""
        Dim vOdbcReader As OdbcDataReader
        Dim vOleDbReader As OleDbDataReader
        Dim vintStep As Integer = 0
        Dim vstrDeliveryName As String = ""
        Dim vboolPaymentAuthorized As Boolean = False
        Dim vintDeliveryType As Integer = 0
        Dim vlngUniqueID As Long = 0
        ' The lists are cleared before the data source is known, so any failure below leaves all
        ' four empty rather than holding stale items.
        cmbOrderType.Items.Clear()
        cmbComboProfileinf0OrdertpPymAthzd.Items.Clear()
        cmbComboProfileinf1OrderTpDlvryTp.Items.Clear()
        vComboOrderTypeUniqueID(0).Items.Clear()
        Try
            ' Database type 1 reads order types from the cached configuration DataSet and falls
            ' back to an ODBC stored procedure. Any other type reads the whole table through
            ' OleDb, with no company filter.
            If EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                vintStep = 443
                Dim vboolFound As Boolean = False
                Dim vdrRows() As DataRow
                Dim vintRow As Integer = 0
                vintStep = 3
                Try
                    If pEnabledCompany = 1 Then
                        ' The id >= 0 condition keeps only rows with a non-negative id. When
                        ' pEnabledCompany is 1 the rows are also limited to pCompanyID.
                        vdrRows = EvviTixVariables.dSConfigurationParams_DS.Tables("dtCfSdlv35150").Select("id >= 0  and CpnyID = " & CStr(pCompanyID))
                    Else
                        vdrRows = EvviTixVariables.dSConfigurationParams_DS.Tables("dtCfSdlv35150").Select("id >= 0 ")
                    End If
                    vintStep = 4
                    If vdrRows IsNot Nothing Then
                        Try
                            For vintRow = 0 To vdrRows.Length - 1
                                vintStep = 7
                                If Not String.IsNullOrEmpty(vdrRows(vintRow)("id").ToString) Then
                                    vintStep = 8
                                    If Not String.IsNullOrEmpty(vdrRows(vintRow)("DlvryNm").ToString) Then
                                        vstrDeliveryName = vdrRows(vintRow)("DlvryNm").ToString.Trim
                                    Else
                                        vstrDeliveryName = ""
                                    End If
                                    If Not String.IsNullOrEmpty(vdrRows(vintRow)("pymathzd").ToString) Then
                                        ' CBool accepts text such as "True", "False" or a number,
                                        ' where any non-zero number means True. Other text throws,
                                        ' and the Catch below reports it with the step number.
                                        vboolPaymentAuthorized = CBool(vdrRows(vintRow)("pymathzd").ToString.Trim)
                                    Else
                                        vboolPaymentAuthorized = False
                                    End If
                                    If Not String.IsNullOrEmpty(vdrRows(vintRow)("DlvryTp").ToString) Then
                                        vintDeliveryType = CInt(vdrRows(vintRow)("DlvryTp").ToString.Trim)
                                    Else
                                        vintDeliveryType = 0
                                    End If
                                    ' The unique ID prefers CodeId, then falls back to Id, then to
                                    ' 0.
                                    If Not String.IsNullOrEmpty(vdrRows(vintRow)("CodeId").ToString) Then
                                        vlngUniqueID = CLng(vdrRows(vintRow)("CodeId"))
                                    ElseIf Not String.IsNullOrEmpty(vdrRows(vintRow)("Id").ToString) Then
                                        vlngUniqueID = CLng(vdrRows(vintRow)("Id"))
                                    Else
                                        vlngUniqueID = 0
                                    End If
                                    If vstrDeliveryName <> "" Then
                                        cmbOrderType.Items.Add(vstrDeliveryName.Trim)
                                        cmbComboProfileinf1OrderTpDlvryTp.Items.Add(vintDeliveryType)
                                        vComboOrderTypeUniqueID(0).Items.Add(vlngUniqueID)
                                        If vboolPaymentAuthorized Then
                                            cmbComboProfileinf0OrdertpPymAthzd.Items.Add(1)
                                        Else
                                            cmbComboProfileinf0OrdertpPymAthzd.Items.Add(0)
                                        End If
                                    End If
                                    ' A row with a non-empty id counts as found even when its name
                                    ' is blank and nothing was added. This set of cached rows then
                                    ' suppresses the ODBC fallback.
                                    vboolFound = True
                                End If
                            Next
                        Catch ex As Exception
                            MsgBox("Error #505218, " & Err.Description & ". Please contact your system manager. " & CStr(vintStep), MsgBoxStyle.OkOnly)
                        End Try
                    End If
                Catch ex As Exception
                    MsgBox("Error #515219, " & Err.Description & ". Please contact your system manager. " & CStr(vintStep), MsgBoxStyle.OkOnly)
                End Try
                ' The stored procedure is called only when the cached table produced no row with
                ' an id. The company variant takes the company ID as its single parameter.
                If Not vboolFound Then
                    vintStep = 443
                    If pEnabledCompany = 1 Then
                        vstrProcedure = "{call spGetSQLSpdtCfSdlv35150LstCpny(?)}"
                    Else
                        vstrProcedure = "{call spGetSQLSpdtCfSdlv35150Lst}"
                    End If
                    Dim vOdbcCommand As New OdbcCommand(vstrProcedure, ModuloConexion.sqlConncnConEvviTix6)
                    vOdbcCommand.CommandType = CommandType.StoredProcedure
                    Try
                        If pEnabledCompany = 1 Then
                            vOdbcCommand.Parameters.Add("@CpnyID", OdbcType.Int).Value = pCompanyID
                        End If
                    Catch ex As Exception
                    End Try
                    Try
                        ' The shared ODBC connection is opened for this read only and closed on
                        ' both the success and error paths, so it must be closed when this method
                        ' is entered.
                        ModuloConexion.sqlConncnConEvviTix6.Open()
                        vOdbcReader = vOdbcCommand.ExecuteReader
                        vintStep = 4
                        If vOdbcReader.HasRows Then
                            vintStep = 9
                            While vOdbcReader.Read
                                If Not String.IsNullOrEmpty(vOdbcReader("DlvryNm").ToString) Then
                                    vstrDeliveryName = vOdbcReader("DlvryNm").ToString.Trim
                                Else
                                    vstrDeliveryName = ""
                                End If
                                If Not String.IsNullOrEmpty(vOdbcReader("pymathzd").ToString) Then
                                    vboolPaymentAuthorized = CBool(vOdbcReader("pymathzd").ToString.Trim)
                                Else
                                    vboolPaymentAuthorized = False
                                End If
                                If Not String.IsNullOrEmpty(vOdbcReader("DlvryTp").ToString) Then
                                    vintDeliveryType = CInt(vOdbcReader("DlvryTp").ToString.Trim)
                                Else
                                    vintDeliveryType = 0
                                End If
                                If Not String.IsNullOrEmpty(vOdbcReader("CodeId").ToString) Then
                                    vlngUniqueID = CLng(vOdbcReader("CodeId"))
                                ElseIf Not String.IsNullOrEmpty(vOdbcReader("id").ToString) Then
                                    vlngUniqueID = CLng(vOdbcReader("id"))
                                Else
                                    vlngUniqueID = 0
                                End If
                                If vstrDeliveryName <> "" Then
                                    cmbOrderType.Items.Add(vstrDeliveryName.Trim)
                                    cmbComboProfileinf1OrderTpDlvryTp.Items.Add(vintDeliveryType)
                                    vComboOrderTypeUniqueID(0).Items.Add(vlngUniqueID)
                                    If vboolPaymentAuthorized Then
                                        cmbComboProfileinf0OrdertpPymAthzd.Items.Add(1)
                                    Else
                                        cmbComboProfileinf0OrdertpPymAthzd.Items.Add(0)
                                    End If
                                End If
                            End While
                        End If
                        ModuloConexion.sqlConncnConEvviTix6.Close()
                    Catch ex As Exception
                        ModuloConexion.sqlConncnConEvviTix6.Close()
                        MsgBox("Error, " & ex.Message & ". Please contact your system manager. " & CStr(vintStep), MsgBoxStyle.OkOnly)
                    End Try
                End If
                vintStep = 450
            Else
                ' This branch ignores pEnabledCompany and pCompanyID and loads every row of the
                ' table.
                vstrSQL = "select * from dtCfSdlv35150 "
                Dim vOleDbCommand As OleDbCommand
                Try
                    ' A new connection object replaces the shared OledbConnEvviTix6 on every call.
                    ModuloConexion.OledbConnEvviTix6 = New OleDbConnection(EvviTixVariables.gStrConnectionStringDB1)
                Catch ex As Exception
                    MessageBox.Show("Error 90180,:" & vbCrLf & ex.Message)
                End Try
                vOleDbCommand = New OleDbCommand(vstrSQL, ModuloConexion.OledbConnEvviTix6)
                vOleDbCommand.CommandType = CommandType.Text
                Try
                    ModuloConexion.OledbConnEvviTix6.Open()
                    vOleDbReader = vOleDbCommand.ExecuteReader
                    vintStep = 4
                    If vOleDbReader.HasRows Then
                        vintStep = 9
                        While vOleDbReader.Read
                            If Not String.IsNullOrEmpty(vOleDbReader("DlvryNm").ToString) Then
                                vstrDeliveryName = vOleDbReader("DlvryNm").ToString.Trim
                            Else
                                vstrDeliveryName = ""
                            End If
                            If Not String.IsNullOrEmpty(vOleDbReader("pymathzd").ToString) Then
                                vboolPaymentAuthorized = CBool(vOleDbReader("pymathzd").ToString.Trim)
                            Else
                                vboolPaymentAuthorized = False
                            End If
                            If Not String.IsNullOrEmpty(vOleDbReader("DlvryTp").ToString) Then
                                vintDeliveryType = CInt(vOleDbReader("DlvryTp").ToString.Trim)
                            Else
                                vintDeliveryType = 0
                            End If
                            ' This path takes the unique ID from id only; CodeId is not read here.
                            If Not String.IsNullOrEmpty(vOleDbReader("id").ToString) Then
                                vlngUniqueID = CLng(vOleDbReader("id"))
                            Else
                                vlngUniqueID = 0
                            End If
                            If vstrDeliveryName <> "" Then
                                cmbOrderType.Items.Add(vstrDeliveryName.Trim)
                                cmbComboProfileinf1OrderTpDlvryTp.Items.Add(vintDeliveryType)
                                vComboOrderTypeUniqueID(0).Items.Add(vlngUniqueID)
                                If vboolPaymentAuthorized Then
                                    cmbComboProfileinf0OrdertpPymAthzd.Items.Add(1)
                                Else
                                    cmbComboProfileinf0OrdertpPymAthzd.Items.Add(0)
                                End If
                            End If
                        End While
                    End If
                    ' The connection is closed before the reader. On error only the connection is
                    ' closed, and the message includes the step reached.
                    ModuloConexion.OledbConnEvviTix6.Close()
                    vOleDbReader.Close()
                Catch ex As Exception
                    ModuloConexion.OledbConnEvviTix6.Close()
                    MsgBox("Error, " & ex.Message & ". Please contact your system manager. " & CStr(vintStep), MsgBoxStyle.OkOnly)
                End Try
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Chooses the active SIP server account, applies its settings and opens the first configured
    ''' address in the status browser. Every exception is swallowed.
    ''' </summary>
    Public Sub fnFindDefaultSipServerAccount()
        Try
            ' The default account is read from configuration only while the cached default is
            ' blank, so later calls reuse the first value read.
            If EvviTixVariables.vstrSipServerAccountSelectedDefault.Trim = "" Then
                EvviTixVariables.vstrSipServerAccountSelectedDefault = Modgrl.FindIdFieldValue("SpAccntDef")
            End If
            ' The campaign account takes precedence over the group account, and the group account
            ' over the default. The literal "DEFAULT SIP SERVER ACCOUNT" at either level means the
            ' default is used. For example, a blank campaign with group "X" selects "X".
            If EvviTixVariables.vstrSipServerAccountSelectedCampaign.Trim = "" Then
                If EvviTixVariables.vstrSipServerAccountSelectedGroup.Trim = "" Then
                    EvviTixVariables.vstrSipServerAccountSelected = EvviTixVariables.vstrSipServerAccountSelectedDefault
                ElseIf EvviTixVariables.vstrSipServerAccountSelectedGroup.Trim = "DEFAULT SIP SERVER ACCOUNT" Then
                    EvviTixVariables.vstrSipServerAccountSelected = EvviTixVariables.vstrSipServerAccountSelectedDefault
                Else
                    EvviTixVariables.vstrSipServerAccountSelected = EvviTixVariables.vstrSipServerAccountSelectedGroup.Trim
                End If
            ElseIf EvviTixVariables.vstrSipServerAccountSelectedCampaign.Trim = "DEFAULT SIP SERVER ACCOUNT" Then
                EvviTixVariables.vstrSipServerAccountSelected = EvviTixVariables.vstrSipServerAccountSelectedDefault
            Else
                EvviTixVariables.vstrSipServerAccountSelected = EvviTixVariables.vstrSipServerAccountSelectedCampaign.Trim
            End If
            Modgrl.WriteLogFilesCallCenter("Setting Sip Server Acoount")
            ' The settings are applied only after the account is chosen, so they always reflect
            ' the final choice.
            SetConfigurationSipServerSettings(EvviTixVariables.vstrSipServerAccountSelected.Trim)
            ' Only the first address is used, and nothing is navigated when the list is empty.
            If cboAddress.Items.Count > 0 Then
                cboAddress.SelectedIndex = 0
                Dim vstrAddress As String = cboAddress.Text.Trim
                WebBrowserStatus.Navigate(vstrAddress.Trim)
            End If
        Catch ex As Exception
        End Try
    End Sub
End Class
