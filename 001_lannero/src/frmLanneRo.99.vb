Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

    ' PlaySound flag values; the code also uses them as the plain numbers 128 and 64.
    Private Const SND_APPLICATION As Integer = &H80
    Private Const SND_PURGE As Integer = &H40

    ''' <summary>
    ''' The working database engine held in m_gvintWorkingDatabaseType_SQLServer_Access: 1 is SQL
    ''' Server through ODBC stored procedures, 0 the desktop (Access) database through OLE DB.
    ''' </summary>
    Public Enum DatabaseEngineSource
        Access = 0
        SQLServer = 1
    End Enum

    ''' <summary>
    ''' Questions of the running campaign script in the order they were shown, from index 1, so
    ''' the script can be walked back.
    ''' </summary>
    Private vintListPreviousQuestionFromAnswers() As Integer

#Region "Company and menu"

    ''' <summary>
    ''' Returns the product id (PrdID) of company pCpnyID from the company settings table loaded at
    ''' start, and makes it the company's default product id. When the loaded table has no row for
    ''' the company, the database is read.
    ''' </summary>
    Public Function FindProductIDByCpnyID_DT(ByVal pCpnyID As Integer) As String
        Try
            Dim vFoundCompanyLine() As DataRow = dtcfgQu70215CompanyDT.Select("CpnyID = " & pCpnyID)
            If vFoundCompanyLine.Length > 0 Then
                EvviTixVariables.m_gvstrCompanyDefaultProdID = vFoundCompanyLine(0).Item("PrdID").ToString.Trim
                Return EvviTixVariables.m_gvstrCompanyDefaultProdID
            End If
        Catch ex As Exception
            UpdateLog("Error 9901001 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
        Return FindProductIDByCpnyID(pCpnyID)
    End Function

    ''' <summary>
    ''' Returns the product id (PrdID) of company pCpnyID read from the company settings table, and
    ''' makes it the company's default product id. A company without a row keeps the id in use.
    ''' </summary>
    Public Function FindProductIDByCpnyID(ByVal pCpnyID As Integer) As String
        Dim dtFoundRows As DataTable = FindDataRowsSpOledb(Nothing, "{call spGetSQLTabledtLCfgQu70215src3(?)}", "SELECT * FROM dtLCfgQu70215 WHERE CpnyID = ? ORDER BY id", pCpnyID)
        If dtFoundRows.Rows.Count > 0 Then
            EvviTixVariables.m_gvstrCompanyDefaultProdID = dtFoundRows.Rows(0).Item("PrdID").ToString.Trim
        End If
        Return EvviTixVariables.m_gvstrCompanyDefaultProdID.Trim
    End Function

#End Region

#Region "Modifier toolbar"

    ''' <summary>
    ''' Clears the menu position (IdMnu) of every modifier group, before a display writes the
    ''' positions of the groups it shows.
    ''' </summary>
    Private Sub sClearidmenumodifiers()
        ExecuteSpOledb("{call SpClearMenuId75106}", "UPDATE dtRtModL75106 SET IdMnu = 0")
    End Sub

    ''' <summary>
    ''' Records a modifier group selection: shows the group's products when a group code is given,
    ''' appends the option to the back history, rebuilds the breadcrumb label and clears the forward
    ''' history. It is the modifier counterpart of PushToolBarModifiersCombo.
    ''' </summary>
    Public Sub PushToolBarModifiers(ByVal pbmMenu As String, ByVal pbmModGroup As String, ByVal pbmModName As String)
        Dim boolFoundMatch As Boolean
        m_vstrOptionModifierGroupIdSelected = ""

        Dim intCounterId14 As Integer = 0
        Dim intRecCount As Integer = 0
        Dim intObjCnpyId As Integer = 0
        Dim intEnbindCnpyId As Integer = 0
        If m_vboolEnabledCompanyID Then
            intObjCnpyId = vintSelectedCallCpnyID
            intEnbindCnpyId = 1
        End If
        Try
            intRecCount = 1
            vMenuGrp = pbmMenu.Trim()
            vstrKeyMod = pbmModName
            vstrActiveModifierOpt = vstrKeyMod.Trim()
            vstrCodeIdMod = pbmModGroup
            vboolRestaurantToppingOption = True
            vboolModMenuKeyOptCountGoForwardStart = True
            intRecCount = 7
            If Not vstrCodeIdMod.Trim() = "" Then
                m_vstrOptionModifierGroupIdSelected = vstrCodeIdMod.Trim()
                EvviTixVariables.m_gvintTotalProductPagesByModifiers = SearchModifierPages(vstrCodeIdMod.Trim(), m_vboolEnabledCompanyID, vintSelectedCallCpnyID)
                If EvviTixVariables.m_gvintTotalProductPagesByModifiers > 1 Then
                    EvviTixVariables.m_gvboolEnabledUsePagesByModifiersToFilterProducts = True
                Else
                    EvviTixVariables.m_gvboolEnabledUsePagesByModifiersToFilterProducts = False
                End If
                EvviTixVariables.m_gvintNextProductPagesByCategory = 1
                EvviTixVariables.m_gvstrCurrentModifiers_filterNextBack = vstrCodeIdMod.Trim()
                EvviTixVariables.m_gvintProccessingMenuOptionOrForcedChoiceOrCombo = 4
                DisplayProductGroupModifiers(vstrCodeIdMod.Trim(), intEnbindCnpyId, intObjCnpyId)
                vstrGroupModifierIdItemSelected = pbmModGroup
            End If
            intRecCount = 9
            boolFoundMatch = False
            Try
                vlngMenuKeyOptCountGoBack = UBound(vstrLastKeyOptSelectedGoBack)
            Catch ex As Exception
                boolFoundMatch = True
                If Err.Number = 9 Then
                    vlngMenuKeyOptCountGoBack = 1
                Else
                    vlngMenuKeyOptCountGoBack = vlngMenuKeyOptCountGoBack + 1
                End If
            End Try
            If Not boolFoundMatch Then
                vlngMenuKeyOptCountGoBack = vlngMenuKeyOptCountGoBack + 1
            End If
            intRecCount = 12
            ReDim Preserve vstrLastKeyOptSelectedGoBack(vlngMenuKeyOptCountGoBack)
            ReDim Preserve vstrLastMenuGrpIDSelectedGoBack(vlngMenuKeyOptCountGoBack)
            ReDim Preserve vstrLastKeyOptTypeSelectedGoBack(vlngMenuKeyOptCountGoBack)
            ReDim Preserve vstrLastModGroupIDSelectedGoBack(vlngMenuKeyOptCountGoBack)
            intRecCount = 14
            vstrLastMenuGrpIDSelectedGoBack(vlngMenuKeyOptCountGoBack - 1) = vMenuGrp
            vstrLastKeyOptSelectedGoBack(vlngMenuKeyOptCountGoBack - 1) = vstrKeyMod
            vstrLastKeyOptTypeSelectedGoBack(vlngMenuKeyOptCountGoBack - 1) = 2
            vstrLastModGroupIDSelectedGoBack(vlngMenuKeyOptCountGoBack - 1) = vstrGroupModifierIdItemSelected
            Me.lblHInfo14MenuSelections.Text = ""
            intRecCount = 16
            Try
                For intCounterId14 = 0 To (UBound(vstrLastKeyOptSelectedGoBack) - 1)
                    If Not String.IsNullOrEmpty(vstrLastKeyOptSelectedGoBack(intCounterId14)) AndAlso vstrLastKeyOptSelectedGoBack(intCounterId14).Trim() <> "" Then
                        Me.lblHInfo14MenuSelections.Text = Me.lblHInfo14MenuSelections.Text.Trim() + "»" + vstrLastKeyOptSelectedGoBack(intCounterId14)
                    End If
                Next
            Catch ex As Exception
            End Try
            intRecCount = 18
            vboolMenuKeyOptCountGoForwardStart = True
            ReDim vstrLastKeyOptSelectedGoForward(1)
            ReDim vstrLastMenuGrpIDSelectedGoForward(1)
            ReDim vstrLastKeyOptTypeSelectedGoForward(1)
            ReDim vstrLastModGroupIDSelectedGoForward(1)
        Catch ex As Exception
            MsgBox("Error #33234402, " + Err.Description + ". Please contact your system manager. " + intRecCount.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Returns the name of combo group pComboGroup from the combo group list loaded at start, or
    ''' from the database when the list does not hold it. "" when there is none.
    ''' </summary>
    Public Function FindCmboGroupNameInfo(ByVal pComboGroup As String) As String
        Try
            Dim vstrFilter As String = "cbogrp = '" & pComboGroup.Trim.Replace("'", "''") & "'"
            If m_vboolEnabledCompanyID Then vstrFilter = vstrFilter & " and CpnyID = " & vintSelectedCallCpnyID
            Dim rowsFound() As DataRow = EvviTixVariables.dtRtCbdf95102ComboList_DT.Select(vstrFilter)
            If rowsFound.Length > 0 Then Return rowsFound(0).Item("cbogrpds").ToString.Trim
        Catch ex As Exception
        End Try
        Return FindFieldSpOledb("cbogrpds", "{call spGetSQLSpdtRtCbdf95102srcExt (?)}", "SELECT * FROM dtRtCbdf95102 WHERE cbogrp = ?", pComboGroup.Trim)
    End Function

#End Region

#Region "Customer"

    ''' <summary>
    ''' Saves the caller's customer record and address before the first line of a new order, the
    ''' same save the address button does, so the order header has the client and address ids.
    ''' </summary>
    Private Sub SaveCustomerOrderInf()
        Dim pIntCallerID As Integer = 0
        Try
            pIntCallerID = FindIDCallOrderName(sqlConncnConEvviTix5_cllid)
            UpdateCustomerInfo(pIntCallerID, sqlConncnConEvviTix5_upd, sqlConncnConEvviTix8, sqlConncnConCallCenterDEx)
        Catch ex As Exception
            UpdateLog("Error 9901002 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

#End Region

#Region "Campaign script"

    ''' <summary>
    ''' Adds question pQuestionNo to the list of questions shown, so the script can go back to it.
    ''' </summary>
    Private Sub AddPreviousListQuestion(ByVal pQuestionNo As Integer)
        vintListPreviousQuestionCount = vintListPreviousQuestionCount + 1
        ReDim Preserve vintListPreviousQuestionFromAnswers(vintListPreviousQuestionCount)
        vintListPreviousQuestionFromAnswers(vintListPreviousQuestionCount) = pQuestionNo
    End Sub

    ''' <summary>
    ''' Shows question pQuestionNo of script pScriptId in the scripting panel: the question text and
    ''' its answers. The question each answer leads to goes to vintNextQuestionFromAnswers by answer
    ''' position, and the question to go to without an answer to vIntNextForNoAnswerRequired.
    ''' </summary>
    Private Sub ShowScript(ByVal pQuestionNo As Integer, ByVal pScriptId As String)
        Dim dtFoundRows As DataTable = FindDataRowsSpOledb(Nothing, "{call spGetSQLSpdtcfScrp35102src (?,?)}", "SELECT * FROM dtcfScrp35102 WHERE IdScrptng = ? AND QstnNo = ?", pScriptId.Trim, pQuestionNo)
        Dim vintAnswer As Integer = 0
        Try
            txtQuestion.Text = ""
            lstResponse.Items.Clear()
            ReDim vintNextQuestionFromAnswers(6)
            vboolQuestionNoAnswerRequired = False
            vIntNextForNoAnswerRequired = 0
            If dtFoundRows.Rows.Count > 0 Then
                Dim rowQuestion As DataRow = dtFoundRows.Rows(0)
                txtQuestion.Text = rowQuestion.Item("Qstn").ToString.Trim
                For vintAnswer = 1 To 6
                    If rowQuestion.Item("Answ" & vintAnswer).ToString.Trim <> "" Then
                        vintNextQuestionFromAnswers(lstResponse.Items.Count) = CInt(Val(rowQuestion.Item("NxtQstn" & vintAnswer).ToString))
                        lstResponse.Items.Add(rowQuestion.Item("Answ" & vintAnswer).ToString.Trim)
                    End If
                Next
                If rowQuestion.Item("AnswRqrd").ToString.Trim <> "" Then vboolQuestionNoAnswerRequired = Not CBool(rowQuestion.Item("AnswRqrd"))
                vIntNextForNoAnswerRequired = CInt(Val(rowQuestion.Item("NxtNoAnsw").ToString))
            End If
            vintScriptActuallyQuestionNumber = pQuestionNo
            vboolCampignScriptIsRunning = True
            tlpContanerScripting.Visible = True
            tlpContanerScripting.BringToFront()
        Catch ex As Exception
            MsgBox("Error #9901003, " & Err.Description & ". Please contact your system manager.")
        End Try
    End Sub

#End Region

#Region "Delivery zone"

    ''' <summary>
    ''' Saves delivery zone pDeliveryZone for store pStoreID when it does not exist yet (the zone
    ''' gets the next code id), the way zones are saved from the customer address.
    ''' </summary>
    Private Sub ADDNewDeliveryZone(ByVal pDeliveryZone As String, ByVal pStoreID As String, ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer)
        If pDeliveryZone.Trim = "" Then Exit Sub
        Try
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                Modgrl.UpdateDeliveryZoneParams(pStoreID.Trim, pDeliveryZone.Trim, cmbCityClient0.Text.Trim, True, pTypeMultiCpny, pCpnyID, 0, EvviTixVariables.m_gvstrGoogleApiKey, sqlConncnConEvviTix5c, sqlConncnConEvviTix5d)
            ElseIf GetNewDeliveryZoneID(pDeliveryZone, pTypeMultiCpny, pCpnyID) <= 0 Then
                ExecuteSpOledb("", "INSERT INTO dtIvDlzn15112 (rxcd, dzne, dzneID, CodeID) SELECT ?, ?, ?, IIF(MAX(CodeID) IS NULL, 1, MAX(CodeID) + 1) FROM dtIvDlzn15112", pStoreID.Trim, pDeliveryZone.Trim, Strings.Left(pDeliveryZone.Trim, 20))
            End If
        Catch ex As Exception
            UpdateLog("Error 9901004 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the unique code id (CodeID) of delivery zone pDeliveryZone, 0 when the zone is not
    ''' found.
    ''' </summary>
    Private Function GetNewDeliveryZoneID(ByVal pDeliveryZone As String, ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer) As Long
        Dim dtFoundRows As DataTable
        If pTypeMultiCpny = 1 Then
            dtFoundRows = FindDataRowsSpOledb(Nothing, "{call spGetSQLSpdtIvDlzn15112srcdznCpny(?,?)}", "SELECT * FROM dtIvDlzn15112 WHERE dzne = ? AND CpnyID = ?", pDeliveryZone.Trim, pCpnyID)
        Else
            dtFoundRows = FindDataRowsSpOledb(Nothing, "{call spGetSQLSpdtIvDlzn15112srcdzn(?)}", "SELECT * FROM dtIvDlzn15112 WHERE dzne = ?", pDeliveryZone.Trim)
        End If
        If dtFoundRows.Rows.Count > 0 AndAlso IsNumeric(dtFoundRows.Rows(0).Item("CodeID").ToString) Then
            Return CLng(dtFoundRows.Rows(0).Item("CodeID"))
        End If
        Return 0
    End Function

#End Region

End Class
