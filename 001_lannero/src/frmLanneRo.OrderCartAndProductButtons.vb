Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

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


#Region "Shopping cart lines"

    ''' <summary>
    ''' Recalculates the order totals from the cart: column 4 is the line total and column 5 its
    ''' tax. Lines with a negative total (discounts and coupons) make up the discount box; the
    ''' others the subtotal. The total due adds the tax, the service charge and the tip; a tip typed
    ''' counts at once.
    ''' </summary>
    Public Sub RecalculateGranTotal() Handles txtPropinaVoluntaria.TextChanged
        Dim vdblSubTotal As Double = 0
        Dim vdblDiscount As Double = 0
        Dim vdblTax As Double = 0
        Dim vdblLineTotal As Double = 0
        Try
            For Each rowLine As DataGridViewRow In grdShoppingCar.Rows
                vdblLineTotal = ClearTexboxCommaValue(ShoppingCarCellText(rowLine, 4))
                If vdblLineTotal < 0 Then
                    vdblDiscount = vdblDiscount - vdblLineTotal
                Else
                    vdblSubTotal = vdblSubTotal + vdblLineTotal
                End If
                vdblTax = vdblTax + ClearTexboxCommaValue(ShoppingCarCellText(rowLine, 5))
            Next
            txtOrderGranSubTotal.Text = vdblSubTotal.ToString("#,##0.00")
            txtOtherCharges1.Text = vdblDiscount.ToString("#,##0.00")
            txtOrderGranTotalTax.Text = vdblTax.ToString("#,##0.00")
            txtOrderGranTotal.Text = (vdblSubTotal - vdblDiscount + vdblTax + ClearTexboxCommaValue(txtOtherCharges2.Text) + ClearTexboxCommaValue(txtPropinaVoluntaria.Text)).ToString("#,##0.00")
        Catch ex As Exception
            MsgBox("Error #9901005, " & Err.Description & ". Please contact your system manager.")
        End Try
    End Sub

    ''' <summary>
    ''' The product row of item pItemCode (dtRtLitm75101: ItmDs, ItmDsSh, prc to prc10, txPymnt,
    ''' tx1...), from the product list loaded at start or else from the database, for the calling
    ''' company when companies are enabled. Nothing when the item is not found.
    ''' </summary>
    Private Function FindItemOrderRow(ByVal pItemCode As String) As DataRow
        Dim vstrFilter As String = "itmcd = '" & pItemCode.Trim.Replace("'", "''") & "'"
        If m_vboolEnabledCompanyID Then vstrFilter = vstrFilter & " and CpnyID = " & vintSelectedCallCpnyID
        Try
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                Dim rowsFound() As DataRow = EvviTixVariables.dtRtLitm75101Products_DT.Select(vstrFilter)
                If rowsFound.Length > 0 Then Return rowsFound(0)
            End If
        Catch ex As Exception
        End Try
        Dim dtFoundRows As DataTable
        If m_vboolEnabledCompanyID Then
            dtFoundRows = FindDataRowsSpOledb(Nothing, "{call spGetSQLdtRtlitm75101srcInf2Cpny(?,?)}", "SELECT * FROM dtRtLitm75101 WHERE itmcd = ? AND CpnyID = ?", pItemCode.Trim, vintSelectedCallCpnyID)
        Else
            dtFoundRows = FindDataRowsSpOledb(Nothing, "{call spGetSQLdtRtlitm75101srcInf2(?)}", "SELECT * FROM dtRtLitm75101 WHERE itmcd = ?", pItemCode.Trim)
        End If
        If dtFoundRows.Rows.Count > 0 Then Return dtFoundRows.Rows(0)
        Return Nothing
    End Function

    ''' <summary>
    ''' Value of column pField of a product row, trimmed; "" when the row or the column is missing.
    ''' </summary>
    Private Function FindItemOrderRowField(ByVal pItemRow As DataRow, ByVal pField As String) As String
        If pItemRow Is Nothing OrElse Not pItemRow.Table.Columns.Contains(pField) Then Return ""
        Return pItemRow.Item(pField).ToString.Trim
    End Function

    ''' <summary>
    ''' Unit price of a product for price mode pPriceMode: modes 2 to 10 take prc2 to prc10, modes
    ''' 11 and 12 the fixed price of the selected answer or combo, any other mode prc.
    ''' </summary>
    Private Function FindItemPriceByMode(ByVal pItemRow As DataRow, ByVal pPriceMode As Double) As Double
        Dim vstrPrice As String = ""
        Select Case CInt(pPriceMode)
            Case 2 To 10
                vstrPrice = FindItemOrderRowField(pItemRow, "prc" & CInt(pPriceMode))
            Case 11, 12
                Return vdblFixedPriceValuePixelSelected
        End Select
        If vstrPrice = "" Then vstrPrice = FindItemOrderRowField(pItemRow, "prc")
        Return Val(vstrPrice)
    End Function

    ''' <summary>
    ''' The cart row the current row belongs to: the current row itself when it is an item (type 1),
    ''' otherwise the nearest item row above it. Nothing when the cart is empty.
    ''' </summary>
    Private Function FindShoppingCarParentRow() As DataGridViewRow
        Dim vintRow As Integer = -1
        Try
            If grdShoppingCar.CurrentRow IsNot Nothing Then vintRow = grdShoppingCar.CurrentRow.Index
            If vintRow < 0 Then vintRow = grdShoppingCar.Rows.Count - 1
            While vintRow >= 0
                If ShoppingCarCellText(grdShoppingCar.Rows(vintRow), 16) = "1" Then Return grdShoppingCar.Rows(vintRow)
                vintRow = vintRow - 1
            End While
        Catch ex As Exception
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' The cart row whose POS item id (column 29) is pPixelItemId; when there is none, the row the
    ''' current row belongs to.
    ''' </summary>
    Private Function FindShoppingCarRowByPixelId(ByVal pPixelItemId As Long) As DataGridViewRow
        For Each rowLine As DataGridViewRow In grdShoppingCar.Rows
            If ShoppingCarCellText(rowLine, 29) = pPixelItemId.ToString Then Return rowLine
        Next
        Return FindShoppingCarParentRow()
    End Function

    ''' <summary>
    ''' Adds one line to the cart and returns its grid index. pRowType "1" is an item (its code in
    ''' column 6, quantity in 0), "2" a modifier of item pParentItemCode (its code in column 20,
    ''' quantity in 21, indented name). The name comes from the product unless pDescription is
    ''' given, the unit price from the product by pPriceMode unless pFixedPrice is 0 or more; a "no"
    ''' modifier (pModCode 2) costs nothing. The tax is the product's tx1 percent when it pays tax
    ''' (txPymnt). The line takes the current POS item id (m_vlngItemIdCounterPixel) in column 29
    ''' and pParentPixelId, or its own id, as parent in column 30. The totals are recalculated.
    ''' </summary>
    Private Function AddPizzaItemsGridRow(ByVal pRowType As String, ByVal pItemCode As String, ByVal pParentItemCode As String,
                                         ByVal pDescription As String, ByVal pQty As Double, ByVal pPriceMode As Double,
                                         ByVal pFixedPrice As Double, ByVal pModCode As Integer, ByVal pModGroup As String,
                                         ByVal pCategory As String, ByVal pGroupFound As Integer, ByVal pKeyOpt As String,
                                         ByVal pItmModId As String, ByVal pModModId As String, ByVal pParentPixelId As Long) As Long
        Dim vintStep As Integer = 0
        Dim vintRowIndex As Integer = -1
        Try
            vintStep = 1
            Dim rowItem As DataRow = FindItemOrderRow(pItemCode)
            Dim vstrDescription As String = pDescription.Trim
            If vstrDescription = "" Then
                If m_gvintPOSOnlineInterfaceInUse = 1 Then vstrDescription = FindItemOrderRowField(rowItem, "ItmDs")
                If vstrDescription = "" Then vstrDescription = FindItemOrderRowField(rowItem, "ItmDsSh")
                If vstrDescription = "" Then vstrDescription = FindItemOrderRowField(rowItem, "ItmDs")
                If vstrDescription = "" Then vstrDescription = pItemCode.Trim
            End If
            If pQty = 0 Then pQty = 1
            Dim vdblPrice As Double = 0
            If pFixedPrice >= 0 Then
                vdblPrice = pFixedPrice
            ElseIf pModCode <> 2 Then
                vdblPrice = FindItemPriceByMode(rowItem, pPriceMode)
            End If
            Dim vdblTotal As Double = Math.Round(pQty * vdblPrice, m_vintGeneralDecimalRoundingPoint)
            Dim vdblTax As Double = 0
            If FindItemOrderRowField(rowItem, "txPymnt") = "True" OrElse Val(FindItemOrderRowField(rowItem, "txPymnt")) <> 0 Then
                vdblTax = Math.Round(vdblTotal * Val(FindItemOrderRowField(rowItem, "tx1")) / 100, m_vintGeneralDecimalRoundingPoint)
            End If

            vintStep = 2
            Dim rowCart As New DataGridViewRow
            rowCart.CreateCells(grdShoppingCar)
            ' Every text column starts empty so the cells can be read with ToString; column 40 is
            ' the image column.
            For vintCell As Integer = 0 To rowCart.Cells.Count - 1
                If vintCell <> 40 Then rowCart.Cells(vintCell).Value = ""
            Next
            If pRowType = "2" Then
                Select Case pModCode
                    Case 2
                        vstrDescription = "NO " & vstrDescription
                    Case 3
                        vstrDescription = "EXTRA " & vstrDescription
                End Select
                rowCart.Cells(2).Value = Space(10) & vstrDescription
                rowCart.Cells(6).Value = pParentItemCode.Trim
                rowCart.Cells(20).Value = pItemCode.Trim
                rowCart.Cells(21).Value = pQty
            Else
                rowCart.Cells(0).Value = pQty
                rowCart.Cells(2).Value = vstrDescription
                rowCart.Cells(6).Value = pItemCode.Trim
                rowCart.Cells(17).Value = FindItemOrderRowField(rowItem, "ItmDs")
                ' The item's Micros condiment groups are kept for the modifier displays that follow.
                vstrRequiredModifierIdSelectedMicros = FindItemOrderRowField(rowItem, "MdReq")
                vstrAllowedModifierIdSelectedMicros = FindItemOrderRowField(rowItem, "MdAllwd")
            End If
            rowCart.Cells(3).Value = vdblPrice
            rowCart.Cells(4).Value = vdblTotal
            rowCart.Cells(5).Value = vdblTax
            rowCart.Cells(7).Value = "0"
            rowCart.Cells(8).Value = cmbStoresId.Text.Trim
            rowCart.Cells(9).Value = cmbStores.Text.Trim
            rowCart.Cells(10).Value = 0
            rowCart.Cells(13).Value = "0"
            rowCart.Cells(14).Value = CInt(pPriceMode).ToString
            rowCart.Cells(16).Value = pRowType
            rowCart.Cells(18).Value = pModCode.ToString
            rowCart.Cells(19).Value = pModGroup.Trim
            rowCart.Cells(23).Value = pCategory.Trim
            rowCart.Cells(24).Value = pGroupFound.ToString
            rowCart.Cells(25).Value = pKeyOpt.Trim
            rowCart.Cells(26).Value = "0"
            rowCart.Cells(27).Value = pItmModId.Trim
            rowCart.Cells(28).Value = pModModId.Trim
            rowCart.Cells(29).Value = m_vlngItemIdCounterPixel
            If pParentPixelId > 0 Then
                rowCart.Cells(30).Value = pParentPixelId
            Else
                rowCart.Cells(30).Value = m_vlngItemIdCounterPixel
            End If
            rowCart.Cells(31).Value = "0"
            rowCart.Cells(32).Value = "0"
            rowCart.Cells(33).Value = "0"
            rowCart.Cells(34).Value = m_vlngComboItemIdSelectedPixel.ToString
            For vintCell As Integer = 35 To 39
                rowCart.Cells(vintCell).Value = "0"
            Next

            vintStep = 3
            vintRowIndex = grdShoppingCar.Rows.Add(rowCart)
            grdShoppingCar.Rows(vintRowIndex).Cells(22).Value = vintRowIndex
            grdShoppingCar.CurrentCell = grdShoppingCar.Rows(vintRowIndex).Cells(2)
            grdShoppingCar.Rows(vintRowIndex).Selected = True
            RecalculateGranTotal()
        Catch ex As Exception
            MsgBox("Error #9901006, " & Err.Description & ". Please contact your system manager. " & vintStep)
        End Try
        Return vintRowIndex
    End Function

    ''' <summary>
    ''' Marks cart row pRowIndex as the answer to a forced question: the answer id, whether the
    ''' answer carries its own price, and the forced-answer flag.
    ''' </summary>
    Private Sub SetShoppingCarForcedAnswer(ByVal pRowIndex As Long)
        If pRowIndex < 0 Then Exit Sub
        grdShoppingCar.Rows(CInt(pRowIndex)).Cells(31).Value = m_vlngAnswerIDSelectedPixel.ToString
        grdShoppingCar.Rows(CInt(pRowIndex)).Cells(32).Value = vintItemIdSelectedForceAnswerPrice.ToString
        grdShoppingCar.Rows(CInt(pRowIndex)).Cells(33).Value = "1"
    End Sub

    ''' <summary>
    ''' Price mode of a plain menu item: the company's default price type, or the first price.
    ''' </summary>
    Private Function FindItemDefaultPriceMode() As Double
        If EvviTixVariables.v_gintPixelProductPriceType > 0 Then Return EvviTixVariables.v_gintPixelProductPriceType
        Return 1
    End Function

    ''' <summary>
    ''' Adds a menu item as a new cart line (category pCategoryId, option pKeyOpt, document id
    ''' pRndDoc) and returns its grid index. pCategoryName, or the forced-choice code, is kept in
    ''' column 12.
    ''' </summary>
    Private Function AddPizzaItems(ByVal pItemCode As String, ByVal pQty As Double, ByVal pCategoryId As String, ByVal pCategoryName As String,
                                   ByVal pMenuOpt As String, ByVal pKeyOpt As String, ByVal pRndDoc As String) As Long
        Dim vlngRow As Long = AddPizzaItemsGridRow("1", pItemCode, "", "", pQty, FindItemDefaultPriceMode(), -1, 0, pMenuOpt, pCategoryId, 0, pKeyOpt, pRndDoc, pRndDoc, 0)
        If vlngRow >= 0 Then grdShoppingCar.Rows(CInt(vlngRow)).Cells(12).Value = pCategoryName.Trim
        Return vlngRow
    End Function

    ''' <summary>
    ''' New POS item line: like AddPizzaItems, always at the first price.
    ''' </summary>
    Private Function AddPizzaItemsNewPOS(ByVal pItemCode As String, ByVal pQty As Double, ByVal pCategoryId As String, ByVal pCategoryName As String,
                                         ByVal pMenuOpt As String, ByVal pKeyOpt As String, ByVal pRndDoc As String) As Long
        Dim vlngRow As Long = AddPizzaItemsGridRow("1", pItemCode, "", "", pQty, 1, -1, 0, pMenuOpt, pCategoryId, 0, pKeyOpt, pRndDoc, pRndDoc, 0)
        If vlngRow >= 0 Then grdShoppingCar.Rows(CInt(vlngRow)).Cells(12).Value = pCategoryName.Trim
        Return vlngRow
    End Function

    ''' <summary>
    ''' Aloha item line: the item in size pSizeId (named pSizeName) at the Aloha price level.
    ''' </summary>
    Private Function AddPizzaItemsAloha(ByVal pItemCode As String, ByVal pQty As Double, ByVal pSizeId As String, ByVal pSizeName As String,
                                        ByVal pMenuOpt As String, ByVal pModGroup As String, ByVal pRndDoc As String) As Long
        Dim vdblPriceMode As Double = 1
        If EvviTixVariables.m_gintvarAlohaItemPriceLeveType > 0 Then vdblPriceMode = EvviTixVariables.m_gintvarAlohaItemPriceLeveType
        Dim vlngRow As Long = AddPizzaItemsGridRow("1", pItemCode, "", "", pQty, vdblPriceMode, -1, 0, pModGroup, pMenuOpt, 0, "", pRndDoc, pRndDoc, 0)
        If vlngRow >= 0 Then
            grdShoppingCar.Rows(CInt(vlngRow)).Cells(1).Value = pSizeName.Trim
            If IsNumeric(pSizeId) Then grdShoppingCar.Rows(CInt(vlngRow)).Cells(7).Value = pSizeId.Trim
        End If
        Return vlngRow
    End Function

    ''' <summary>
    ''' Discount ordering line: a coupon or discount of the coupon list goes in with a negative
    ''' price and its coupon name; any other item as a New POS item line.
    ''' </summary>
    Private Function AddPizzaItemsDiscountNewPOS(ByVal pItemCode As String, ByVal pQty As Double, ByVal pCategoryId As String, ByVal pCategoryName As String,
                                                 ByVal pMenuOpt As String, ByVal pKeyOpt As String, ByVal pRndDoc As String) As Long
        Dim vstrCouponName As String = ""
        Try
            If EvviTixVariables.dtCfpxGr35006CouponDiscountList_DT.Select("itmcd = '" & pItemCode.Trim.Replace("'", "''") & "'").Length > 0 Then
                vstrCouponName = FindCouponDiscountName(pItemCode.Trim)
            End If
        Catch ex As Exception
        End Try
        If vstrCouponName = "" Then Return AddPizzaItemsNewPOS(pItemCode, pQty, pCategoryId, pCategoryName, pMenuOpt, pKeyOpt, pRndDoc)
        Dim vdblPrice As Double = -Math.Abs(FindItemPriceByMode(FindItemOrderRow(pItemCode), 1))
        Dim vlngRow As Long = AddPizzaItemsGridRow("1", pItemCode, "", vstrCouponName, pQty, 1, -1, 0, pMenuOpt, pCategoryId, 0, pKeyOpt, pRndDoc, pRndDoc, 0)
        If vlngRow >= 0 Then
            ' The coupon price is negative, so it is set on the line after it is added.
            grdShoppingCar.Rows(CInt(vlngRow)).Cells(3).Value = vdblPrice
            grdShoppingCar.Rows(CInt(vlngRow)).Cells(4).Value = Math.Round(vdblPrice * CDbl(grdShoppingCar.Rows(CInt(vlngRow)).Cells(0).Value), m_vintGeneralDecimalRoundingPoint)
            grdShoppingCar.Rows(CInt(vlngRow)).Cells(5).Value = 0
            grdShoppingCar.Rows(CInt(vlngRow)).Cells(12).Value = pCategoryName.Trim
            grdShoppingCar.Rows(CInt(vlngRow)).Cells(13).Value = "1"
            RecalculateGranTotal()
        End If
        Return vlngRow
    End Function

    ''' <summary>
    ''' Micros custom note: the note item goes in as a cart line named pNoteText, the note also in
    ''' the product note column, and becomes the parent the next modifiers attach to.
    ''' </summary>
    Private Sub AddPizzaItemsNoteMicros(ByVal pItemCode As String, ByVal pNoteText As String, ByVal pQty As Double, ByVal pCategoryId As String,
                                        ByVal pCategoryName As String, ByVal pMenuOpt As String, ByVal pModGroup As String, ByVal pModCode As Integer,
                                        ByVal pItemName As String, ByVal pParentRow As Integer, ByVal pKeyOptParent As String, ByVal pQtyNote As Double,
                                        ByVal pKeyOpt As String, ByVal pRndDoc As String)
        Dim vlngRow As Long = AddPizzaItemsGridRow("1", pItemCode, "", pNoteText, pQty, 1, -1, pModCode, pModGroup, pCategoryId, 0, pKeyOptParent, pRndDoc, pRndDoc, 0)
        If vlngRow >= 0 Then
            grdShoppingCar.Rows(CInt(vlngRow)).Cells(12).Value = pCategoryName.Trim
            grdShoppingCar.Rows(CInt(vlngRow)).Cells(15).Value = pNoteText.Trim
            m_vlngLastItemIdSelectedPixel = m_vlngItemIdCounterPixel
        End If
    End Sub

    ''' <summary>
    ''' Adds a topping of the selected cart item: a modifier line of group pModGroup (pModCode 1
    ''' with, 2 no, 3 extra, 4 side), tied to group parent pGroupParent when pGroupFound is 1, with
    ''' group document id pGroupRndDoc. pGroupParentSel is 1 when the topping starts a group itself.
    ''' The topping counts against the maximum rule of its item line and group, which is completed
    ''' when its maximum is reached (AddNewItemOrder then refuses more).
    ''' </summary>
    Private Function AddPizzaItemsModifier(ByVal pItemCode As String, ByVal pQty As Double, ByVal pCategoryId As String, ByVal pCategoryName As String,
                                           ByVal pMenuOpt As String, ByVal pModGroup As String, ByVal pModCode As Integer, ByVal pGroupParent As String,
                                           ByVal pGroupParentSel As Integer, ByVal pModifierText As String, ByVal pGroupFound As Integer,
                                           ByVal pGroupRndDoc As String) As Long
        Dim rowParent As DataGridViewRow = FindShoppingCarParentRow()
        If rowParent Is Nothing Then Return -1
        Dim vlngRow As Long = AddPizzaItemsGridRow("2", pItemCode, ShoppingCarCellText(rowParent, 6), "", pQty, FindItemDefaultPriceMode(), -1, pModCode, pModGroup, pGroupParent, pGroupFound, pModifierText, ShoppingCarCellText(rowParent, 27), pGroupRndDoc, CLng(Val(ShoppingCarCellText(rowParent, 29))))
        If vlngRow >= 0 Then
            grdShoppingCar.Rows(CInt(vlngRow)).Cells(26).Value = pGroupParentSel.ToString
            Try
                For vintRule As Integer = 0 To UBound(vlngModifiersMaximumItem)
                    If vlngModifiersMaximumItem(vintRule) > 0 AndAlso Not vlngModifiersMaximumItemCompleted(vintRule) AndAlso vlngModifiersRequiredItemIdMax(vintRule).Trim = ShoppingCarCellText(rowParent, 6) _
                        AndAlso vstrModifiersRequiredRndDocMax(vintRule).Trim = ShoppingCarCellText(rowParent, 27) AndAlso vlngModifiersRequiredGroupIdMax(vintRule).Trim = pModGroup.Trim Then
                        vlngModifiersMaximumItemAdded(vintRule) = vlngModifiersMaximumItemAdded(vintRule) + 1
                        vlngModifiersMaximumItemCompleted(vintRule) = (vlngModifiersMaximumItemAdded(vintRule) >= vlngModifiersMaximumItem(vintRule))
                        Exit For
                    End If
                Next
            Catch ex As Exception
            End Try
        End If
        Return vlngRow
    End Function

    ''' <summary>
    ''' Pixel topping of the selected cart item, tied to group parent pGroupParent (pGroupFound 1)
    ''' with document id pRndDoc, at the quantity of its item.
    ''' </summary>
    Private Sub AddPizzaItemsModifierOrderPixel(ByVal pItemCode As String, ByVal pQty As Double, ByVal pCategoryId As String, ByVal pForcedCode As String,
                                                ByVal pMenuOpt As String, ByVal pModGroup As String, ByVal pModCode As Integer, ByVal pGroupParent As String,
                                                ByVal pParentItemNo As Integer, ByVal pKeyOpt As String, ByVal pGroupFound As Integer, ByVal pRndDoc As String)
        Dim rowParent As DataGridViewRow = FindShoppingCarParentRow()
        If rowParent Is Nothing Then Exit Sub
        AddPizzaItemsGridRow("2", pItemCode, ShoppingCarCellText(rowParent, 6), "", pQty, FindItemDefaultPriceMode(), -1, pModCode, pModGroup, pGroupParent, pGroupFound, pKeyOpt, ShoppingCarCellText(rowParent, 27), pRndDoc, CLng(Val(ShoppingCarCellText(rowParent, 29))))
    End Sub

    ''' <summary>
    ''' New POS topping of the selected cart item, tied to group parent pGroupParent with document id
    ''' pRndDoc. pLabelCode 2 or 9 (no, less) adds it without charge.
    ''' </summary>
    Private Function AddPizzaItemsModifierOrderNewPOS(ByVal pItemCode As String, ByVal pQty As Double, ByVal pCategoryId As String, ByVal pCategoryName As String,
                                                      ByVal pMenuOpt As String, ByVal pModGroup As String, ByVal pModCode As Integer, ByVal pGroupParent As String,
                                                      ByVal pParentPos As Integer, ByVal pKeyOpt As String, ByVal pRowOrder As Integer, ByVal pRndDoc As String,
                                                      ByVal pLabelCode As Integer) As Long
        Dim rowParent As DataGridViewRow = FindShoppingCarParentRow()
        If rowParent Is Nothing Then Return -1
        If pLabelCode = 2 Or pLabelCode = 9 Then pModCode = 2
        Return AddPizzaItemsGridRow("2", pItemCode, ShoppingCarCellText(rowParent, 6), "", pQty, 1, -1, pModCode, pModGroup, pGroupParent, 1, pKeyOpt, ShoppingCarCellText(rowParent, 27), pRndDoc, CLng(Val(ShoppingCarCellText(rowParent, 29))))
    End Function

    ''' <summary>
    ''' Micros condiment of the selected cart item, tied to group parent pGroupParent with document
    ''' id pRndDoc.
    ''' </summary>
    Private Function AddPizzaItemsModifierMicros(ByVal pItemCode As String, ByVal pQty As Double, ByVal pCategoryId As String, ByVal pCategoryName As String,
                                                 ByVal pMenuOpt As String, ByVal pModGroup As String, ByVal pModCode As Integer, ByVal pGroupParent As String,
                                                 ByVal pGroupFound As Integer, ByVal pKeyOpt As String, ByVal pSplitLine As Integer, ByVal pRndDoc As String,
                                                 ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer) As Long
        Dim rowParent As DataGridViewRow = FindShoppingCarParentRow()
        If rowParent Is Nothing Then Return -1
        Return AddPizzaItemsGridRow("2", pItemCode, ShoppingCarCellText(rowParent, 6), "", pQty, 1, -1, pModCode, pModGroup, pGroupParent, pGroupFound, pKeyOpt, ShoppingCarCellText(rowParent, 27), pRndDoc, CLng(Val(ShoppingCarCellText(rowParent, 29))))
    End Function

    ''' <summary>
    ''' Aloha modifier of the selected cart item in size pSizeId, under parent item pParentItem.
    ''' </summary>
    Private Function AddPizzaItemsModifierAloha(ByVal pItemCode As String, ByVal pQty As Double, ByVal pSizeId As String, ByVal pSizeName As String,
                                                ByVal pMenuOpt As String, ByVal pModGroup As String, ByVal pModCode As Integer, ByVal pParentItem As String,
                                                ByVal pParentInOrder As Integer, ByVal pModGroupMax As String, ByVal pSubItemInOrder As Integer,
                                                ByVal pRndDoc As String) As Long
        Dim rowParent As DataGridViewRow = FindShoppingCarParentRow()
        If rowParent Is Nothing Then Return -1
        Dim vdblPriceMode As Double = 1
        If EvviTixVariables.m_gintvarAlohaItemPriceLeveType > 0 Then vdblPriceMode = EvviTixVariables.m_gintvarAlohaItemPriceLeveType
        Dim vlngRow As Long = AddPizzaItemsGridRow("2", pItemCode, ShoppingCarCellText(rowParent, 6), "", pQty, vdblPriceMode, -1, pModCode, pModGroup, pParentItem, pParentInOrder, pModGroupMax, ShoppingCarCellText(rowParent, 27), pRndDoc, CLng(Val(ShoppingCarCellText(rowParent, 29))))
        If vlngRow >= 0 AndAlso IsNumeric(pSizeId) Then grdShoppingCar.Rows(CInt(vlngRow)).Cells(7).Value = pSizeId.Trim
        Return vlngRow
    End Function

    ''' <summary>
    ''' Pixel answer to a forced question: a modifier line of the line that raised the question
    ''' (m_vlngLastItemIdSelectedPixelForcedChoice), priced by pPriceMode, with its own document id
    ''' pModDocID.
    ''' </summary>
    Private Sub AddPizzaItemsModifierPixel(ByVal pItemCode As String, ByVal pQty As Double, ByVal pItemCodeDefined As String, ByVal pItemDesc As String,
                                           ByVal pMenuOpt As String, ByVal pModGroup As String, ByVal pModCode As Integer, ByVal pModCodeValue As String,
                                           ByVal pNextModQueEnabled As Integer, ByVal pKeyOpt As String, ByVal pTakeOutPrice As Integer, ByVal pModDocID As String,
                                           ByVal pPriceMode As Double)
        Dim rowParent As DataGridViewRow = FindShoppingCarRowByPixelId(m_vlngLastItemIdSelectedPixelForcedChoice)
        If rowParent Is Nothing Then Exit Sub
        SetShoppingCarForcedAnswer(AddPizzaItemsGridRow("2", pItemCode, ShoppingCarCellText(rowParent, 6), pItemDesc, pQty, pPriceMode, -1, pModCode, pModGroup, ShoppingCarCellText(rowParent, 6), 1, pKeyOpt, mvstrLastRandomItemModDocID, pModDocID, CLng(Val(ShoppingCarCellText(rowParent, 29)))))
    End Sub

    ''' <summary>
    ''' Forced-choice list answer: the Pixel answer line, marked with the unique id of the question
    ''' in use (column 42), which is then done.
    ''' </summary>
    Private Sub AddPizzaItemsModifierPixelClassList(ByVal pItemCode As String, ByVal pQty As Double, ByVal pItemCodeDefined As String, ByVal pItemDesc As String,
                                                    ByVal pMenuOpt As String, ByVal pModGroup As String, ByVal pModCode As Integer, ByVal pModCodeValue As String,
                                                    ByVal pNextModQueEnabled As Integer, ByVal pKeyOpt As String, ByVal pTakeOutPrice As Integer, ByVal pModDocID As String,
                                                    ByVal pPriceMode As Double)
        Dim vintRows As Integer = grdShoppingCar.Rows.Count
        AddPizzaItemsModifierPixel(pItemCode, pQty, pItemCodeDefined, pItemDesc, pMenuOpt, pModGroup, pModCode, pModCodeValue, pNextModQueEnabled, pKeyOpt, pTakeOutPrice, pModDocID, pPriceMode)
        If grdShoppingCar.Rows.Count > vintRows Then
            grdShoppingCar.Rows(grdShoppingCar.Rows.Count - 1).Cells(42).Value = m_vstrCurrentForcedQuestionUniqIDClassLstInUse.Trim
            For Each vForcedChoice As ForcedChoiceClass In myForcedChoiceOptList
                If vForcedChoice.FCCurrentQuestionUniqueID = m_vstrCurrentForcedQuestionUniqIDClassLstInUse.Trim Then vForcedChoice.FCForcedQuestionDone = True
            Next
        End If
    End Sub

    ''' <summary>
    ''' New POS answer to a forced question, like the Pixel answer; pLevel goes to the child level
    ''' column.
    ''' </summary>
    Private Sub AddPizzaItemsModifierNewPOS(ByVal pItemCode As String, ByVal pQty As Double, ByVal pItemCodeDefined As String, ByVal pItemDesc As String,
                                            ByVal pMenuOpt As String, ByVal pModGroup As String, ByVal pModCode As Integer, ByVal pModCodeValue As String,
                                            ByVal pNextModQueEnabled As Integer, ByVal pKeyOpt As String, ByVal pTakeOutPrice As Integer, ByVal pModDocID As String,
                                            ByVal pPriceMode As Double, ByVal pLevel As Integer)
        Dim vintRows As Integer = grdShoppingCar.Rows.Count
        AddPizzaItemsModifierPixel(pItemCode, pQty, pItemCodeDefined, pItemDesc, pMenuOpt, pModGroup, pModCode, pModCodeValue, pNextModQueEnabled, pKeyOpt, pTakeOutPrice, pModDocID, pPriceMode)
        If grdShoppingCar.Rows.Count > vintRows Then grdShoppingCar.Rows(grdShoppingCar.Rows.Count - 1).Cells(26).Value = pLevel.ToString
    End Sub

    ''' <summary>
    ''' Half-and-half choice: a modifier line of the feature-code item
    ''' (m_vlngLastItemIdSelectedPixelFeatureCode), priced by pPriceMode.
    ''' </summary>
    Private Sub AddPizzaItemsModifierPixelFeatureCodeMain(ByVal pItemCode As String, ByVal pQty As Double, ByVal pItemCodeDefined As String, ByVal pItemDesc As String,
                                                          ByVal pMenuOpt As String, ByVal pModGroup As String, ByVal pModCode As Integer, ByVal pModCodeValue As String,
                                                          ByVal pNextModQueEnabled As Integer, ByVal pKeyOpt As String, ByVal pTakeOutPrice As Integer, ByVal pModDocID As String,
                                                          ByVal pPriceMode As Double)
        Dim rowParent As DataGridViewRow = FindShoppingCarRowByPixelId(m_vlngLastItemIdSelectedPixelFeatureCode)
        If rowParent Is Nothing Then Exit Sub
        AddPizzaItemsGridRow("2", pItemCode, ShoppingCarCellText(rowParent, 6), pItemDesc, pQty, pPriceMode, -1, pModCode, m_vstrQstnPixelFeatureCodeModID, ShoppingCarCellText(rowParent, 6), 1, pKeyOpt, ShoppingCarCellText(rowParent, 27), pModDocID, CLng(Val(ShoppingCarCellText(rowParent, 29))))
    End Sub

    ''' <summary>
    ''' Answer to a forced question of a half-and-half choice: removing adds it as "no" without
    ''' charge, adding extra as "extra".
    ''' </summary>
    Private Sub AddPizzaItemsModifierPixelFeatureCodeMod(ByVal pItemCode As String, ByVal pQty As Double, ByVal pQuestionSubTabID As String, ByVal pQuestionItemId As String,
                                                         ByVal pMenuOpt As String, ByVal pModGroup As String, ByVal pModCode As Integer, ByVal pQuestionMenu As String,
                                                         ByVal pQuestionTabPos As Integer, ByVal pModifierName As String, ByVal pQuestionItemPos As Integer,
                                                         ByVal pModDocID As String, ByVal pPriceMode As Long, ByVal pRemoving As Boolean, ByVal pAddingExtra As Boolean)
        Dim rowParent As DataGridViewRow = FindShoppingCarRowByPixelId(m_vlngLastItemIdSelectedPixelForcedChoice)
        If rowParent Is Nothing Then Exit Sub
        If pRemoving Then
            pModCode = 2
        ElseIf pAddingExtra Then
            pModCode = 3
        End If
        SetShoppingCarForcedAnswer(AddPizzaItemsGridRow("2", pItemCode, ShoppingCarCellText(rowParent, 6), "", pQty, pPriceMode, -1, pModCode, pModGroup, ShoppingCarCellText(rowParent, 6), 1, pModifierName, mvstrLastRandomItemModDocID, pModDocID, CLng(Val(ShoppingCarCellText(rowParent, 29)))))
    End Sub

#End Region


#Region "Forced questions, combos and related items"

    ''' <summary>
    ''' True when the item has forced questions, for the calling company when companies are
    ''' enabled.
    ''' </summary>
    Public Function CheckIfItemHasForceQuestion(ByVal pItemCode As String) As Boolean
        If m_vboolEnabledCompanyID Then
            Return ValidateIfItemHasForceQuestion(pItemCode, 0, 1, vintSelectedCallCpnyID)
        End If
        Return ValidateIfItemHasForceQuestion(pItemCode, 0, 0, 0)
    End Function

    ''' <summary>
    ''' True when item pItemCode has forced questions (dtRtItCh75207), within company pCpnyID when
    ''' pTypeMultiCpny is 1. The question list loaded at start is read first, then the database.
    ''' pModifier is 1 when the item is itself an answer or a modifier; the check is the same.
    ''' </summary>
    Public Function ValidateIfItemHasForceQuestion(ByVal pItemCode As String, ByVal pModifier As Integer, ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer) As Boolean
        Try
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                Dim vstrFilter As String = "itmcd = '" & pItemCode.Trim.Replace("'", "''") & "'"
                If pTypeMultiCpny = 1 Then vstrFilter = vstrFilter & " and CpnyID = " & pCpnyID
                If dtRtItCh75207ForceChoiceItemDef_DT.Select(vstrFilter).Length > 0 Then Return True
            End If
        Catch ex As Exception
        End Try
        Dim dtFoundRows As DataTable
        If pTypeMultiCpny = 1 Then
            dtFoundRows = FindDataRowsSpOledb(Nothing, "{call spGetSQLItmFChdtRtItCh75207CountCpny(?,?)}", "SELECT COUNT(*) FROM dtRtItCh75207 WHERE itmcd = ? AND CpnyID = ?", pItemCode.Trim, pCpnyID)
        Else
            dtFoundRows = FindDataRowsSpOledb(Nothing, "{call spGetSQLItmFChdtRtItCh75207Count(?)}", "SELECT COUNT(*) FROM dtRtItCh75207 WHERE itmcd = ?", pItemCode.Trim)
        End If
        Return dtFoundRows.Rows.Count > 0 AndAlso Val(dtFoundRows.Rows(0).Item(0).ToString) > 0
    End Function

    ''' <summary>
    ''' Forced-choice list version of FindItemHasForceQuestion: the item's questions are queued and
    ''' the first is shown the same way, and each queued question also goes to myForcedChoiceOptList
    ''' with a unique id of its own, so the same question asked twice is answered twice. The unique
    ''' id of the question shown is kept in m_vstrCurrentForcedQuestionUniqIDClassLstInUse.
    ''' </summary>
    Public Sub FindItemHasForceQuestionClassList(ByVal apiItemId As String, ByVal apiModifier As Integer, ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer)
        Dim vintIndex As Integer = 0
        FindItemHasForceQuestion(apiItemId, apiModifier, pTypeMultiCpny, pCpnyID)
        Try
            For vintIndex = 0 To UBound(vSTRArrayItemIDForceQuestion) - 1
                If Not String.IsNullOrEmpty(vSTRArrayItemIDForceQuestion(vintIndex)) AndAlso vSTRArrayItemIDForceQuestion(vintIndex).Trim <> "" AndAlso vLngArrayUniqIDForceQuestion(vintIndex) = 0 Then
                    m_vintCurrentForcedQuestionUniqIDClassLstIndex = m_vintCurrentForcedQuestionUniqIDClassLstIndex + 1
                    vLngArrayUniqIDForceQuestion(vintIndex) = m_vintCurrentForcedQuestionUniqIDClassLstIndex
                    Dim vForcedChoice As New ForcedChoiceClass
                    vForcedChoice.FQItmIDForceQuestion_QstnId = vSTRArrayItemIDForceQuestion(vintIndex).Trim
                    vForcedChoice.FQUniqIDForceQuestion = m_vintCurrentForcedQuestionUniqIDClassLstIndex
                    vForcedChoice.FQPriceModeForce_PrcMd = vdblArrayPriceModeForceQuestion(vintIndex)
                    vForcedChoice.FQItemChIDForce_Itmcd = vSTRArrayItemChIDForceQuestion(vintIndex)
                    vForcedChoice.FQParentIDForce_ParentItmcd = vSTRArrayParentIDForceQuestion(vintIndex)
                    vForcedChoice.FQPositionIdx = vintIndex
                    vForcedChoice.FCCurrentQuestionUniqueID = m_vintCurrentForcedQuestionUniqIDClassLstIndex.ToString
                    myForcedChoiceOptList.Add(vForcedChoice)
                End If
            Next
            If vintForceQuestionQty <= UBound(vLngArrayUniqIDForceQuestion) AndAlso vLngArrayUniqIDForceQuestion(vintForceQuestionQty) > 0 Then
                m_vstrCurrentForcedQuestionUniqIDClassLstInUse = vLngArrayUniqIDForceQuestion(vintForceQuestionQty).ToString
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' True when the item is a combo meal (dtRtMiCb95101).
    ''' </summary>
    Private Function ValidateItemIsCombo(ByVal pItemCode As String) As Boolean
        Dim vstrFilter As String = "itmcd = '" & pItemCode.Trim.Replace("'", "''") & "'"
        If m_vboolEnabledCompanyID Then vstrFilter = vstrFilter & " and CpnyID = " & vintSelectedCallCpnyID
        Try
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 AndAlso EvviTixVariables.dtRtMiCb95101ComboDefList_DT.Select(vstrFilter).Length > 0 Then Return True
        Catch ex As Exception
        End Try
        If m_vboolEnabledCompanyID Then
            Return FindDataRowsSpOledb(Nothing, "{call spGetSQLSpdtRtMiCb95101srcExtCpny (?,?)}", "SELECT * FROM dtRtMiCb95101 WHERE itmcd = ? AND CpnyID = ?", pItemCode.Trim, vintSelectedCallCpnyID).Rows.Count > 0
        End If
        Return FindDataRowsSpOledb(Nothing, "{call spGetSQLSpdtRtMiCb95101srcExt (?)}", "SELECT * FROM dtRtMiCb95101 WHERE itmcd = ?", pItemCode.Trim).Rows.Count > 0
    End Function

    ''' <summary>
    ''' True when the item is one of the items a combo group offers (dtRtCbMn95103).
    ''' </summary>
    Private Function ValidateItemIsPartofCombo(ByVal pItemCode As String) As Boolean
        Dim vstrFilter As String = "ItmCd = '" & pItemCode.Trim.Replace("'", "''") & "'"
        If m_vboolEnabledCompanyID Then vstrFilter = vstrFilter & " and CpnyID = " & vintSelectedCallCpnyID
        If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
            Try
                Return EvviTixVariables.dtRtCbMn95103ComboMealItemDef_DT.Select(vstrFilter).Length > 0
            Catch ex As Exception
                Return False
            End Try
        End If
        Return FindDataRowsSpOledb(Nothing, "", "SELECT * FROM dtRtCbMn95103 WHERE ItmCd = ?", pItemCode.Trim).Rows.Count > 0
    End Function

    ''' <summary>
    ''' True when item pItemCode is one of the items combo group pComboGroup offers, the combo
    ''' counterpart of ValidateItemModRequirement.
    ''' </summary>
    Private Function ValidateItemModRequirementCombo(ByVal pComboGroup As String, ByVal pItemCode As String) As Boolean
        Dim vstrFilter As String = "cbogrp = '" & pComboGroup.Trim.Replace("'", "''") & "' and ItmCd = '" & pItemCode.Trim.Replace("'", "''") & "'"
        If m_vboolEnabledCompanyID Then vstrFilter = vstrFilter & " and CpnyID = " & vintSelectedCallCpnyID
        Try
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 AndAlso EvviTixVariables.dtRtCbMn95103ComboMealItemDef_DT.Select(vstrFilter).Length > 0 Then Return True
        Catch ex As Exception
        End Try
        Dim dtFoundRows As DataTable
        If m_vboolEnabledCompanyID Then
            dtFoundRows = FindDataRowsSpOledb(Nothing, "{call spGetSQLSpdtRtCbMn95103srcExt2Cpny(?,?)}", "SELECT * FROM dtRtCbMn95103 WHERE cbogrp = ? AND CpnyID = ?", pComboGroup.Trim, vintSelectedCallCpnyID)
        Else
            dtFoundRows = FindDataRowsSpOledb(Nothing, "{call spGetSQLSpdtRtCbMn95103srcExt2(?)}", "SELECT * FROM dtRtCbMn95103 WHERE cbogrp = ?", pComboGroup.Trim)
        End If
        For Each rowCombo As DataRow In dtFoundRows.Rows
            If rowCombo.Item("ItmCd").ToString.Trim.ToUpper = pItemCode.Trim.ToUpper Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Micros counterpart of ValidateItemModifierHasRequirement. It takes the item's required and
    ''' allowed condiment sets (MdReq, MdAllwd) and counts how many groups of the required set
    ''' (dtRtMdMi75110) carry a minimum, maximum or free value, into the same form-level fields.
    ''' </summary>
    Public Sub ValidateItemModifierHasRequirementMics(ByVal dmoItem As String)
        Dim vLngMinimum As Long = 0
        Dim vLngMaximum As Long = 0
        Dim vLngFree As Long = 0
        vlngFindItemMinimumCount = 0
        vlngFindItemMaximumCount = 0
        vlngFindItemFreeCount = 0
        Try
            Dim rowItem As DataRow = FindItemOrderRow(dmoItem)
            vstrRequiredModifierIdSelectedMicros = FindItemOrderRowField(rowItem, "MdReq")
            vstrAllowedModifierIdSelectedMicros = FindItemOrderRowField(rowItem, "MdAllwd")
            If Val(vstrRequiredModifierIdSelectedMicros) = 0 Then Exit Sub

            Dim vstrCpnyFilter As String = ""
            If m_vboolEnabledCompanyID Then vstrCpnyFilter = " and CpnyID = " & vintSelectedCallCpnyID
            Dim rowsGroups() As DataRow = Nothing
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                rowsGroups = EvviTixVariables.dtRtMdMi75110ComboModDef_DT.Select("MdreqAllwd = " & CInt(Val(vstrRequiredModifierIdSelectedMicros)) & vstrCpnyFilter, "MdreqAllwd,id")
            Else
                rowsGroups = FindDataRowsSpOledb(Nothing, "", "SELECT * FROM dtRtMdMi75110 WHERE MdreqAllwd = ? ORDER BY id", CInt(Val(vstrRequiredModifierIdSelectedMicros))).Select()
            End If

            ReDim vlngFindItemTotalMinimumCount(1)
            ReDim vlngFindItemTotalMaximumCount(1)
            ReDim vlngFindItemTotalFreeCount(1)
            For Each rowGroup As DataRow In rowsGroups
                Dim rowsModifier() As DataRow
                If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                    rowsModifier = dtRtModL75106ModifierList_DT.Select("MdId = '" & rowGroup.Item("mdId").ToString.Trim.Replace("'", "''") & "'" & vstrCpnyFilter)
                Else
                    rowsModifier = FindDataRowsSpOledb(Nothing, "", "SELECT * FROM dtRtModL75106 WHERE MdId = ?", rowGroup.Item("mdId").ToString.Trim).Select()
                End If
                For Each rowModifier As DataRow In rowsModifier
                    If rowModifier.Item("minimum").ToString.Trim <> "" Then
                        vLngMinimum = vLngMinimum + 1
                        ReDim Preserve vlngFindItemTotalMinimumCount(vLngMinimum)
                        vlngFindItemTotalMinimumCount(vLngMinimum) = CLng(Val(rowModifier.Item("minimum").ToString))
                    End If
                    If rowModifier.Item("maximum").ToString.Trim <> "" Then
                        vLngMaximum = vLngMaximum + 1
                        ReDim Preserve vlngFindItemTotalMaximumCount(vLngMaximum)
                        vlngFindItemTotalMaximumCount(vLngMaximum) = CLng(Val(rowModifier.Item("maximum").ToString))
                    End If
                    If rowModifier.Item("free").ToString.Trim <> "" Then
                        vLngFree = vLngFree + 1
                        ReDim Preserve vlngFindItemTotalFreeCount(vLngFree)
                        vlngFindItemTotalFreeCount(vLngFree) = CLng(Val(rowModifier.Item("free").ToString))
                    End If
                Next
            Next
            vlngFindItemMinimumCount = vLngMinimum
            vlngFindItemMaximumCount = vLngMaximum
            vlngFindItemFreeCount = vLngFree
        Catch ex As Exception
            WriteLogFilesACD("logcall.log", "Error 104403, Finding Item Condiments. Please Contact your system manager." & ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Shows on the product buttons the dimensions (variants) a New POS item is sold in
    ''' (dtRtItDm75111), so one can be picked. An item without dimensions leaves the buttons as they
    ''' are.
    ''' </summary>
    Public Sub DisplayProdDimItemsNewPOS(ByVal pItemCode As String, ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer)
        Dim lclsDataControles As New ClassDataControles
        Dim strNameBtnPrd As String = ""
        Dim intCounter As Integer = 0
        Dim dtFoundRows As DataTable
        If pTypeMultiCpny = 1 Then
            dtFoundRows = FindDataRowsSpOledb(Nothing, "{call spGetSQLSpdtRtItDm75111srcExtCpny (?,?)}", "SELECT * FROM dtRtItDm75111 WHERE ItmCd = ? AND CpnyID = ?", pItemCode.Trim, pCpnyID)
        Else
            dtFoundRows = FindDataRowsSpOledb(Nothing, "{call spGetSQLSpdtRtItDm75111srcExt (?)}", "SELECT * FROM dtRtItDm75111 WHERE ItmCd = ?", pItemCode.Trim)
        End If
        If dtFoundRows.Rows.Count = 0 Then Exit Sub
        Try
            For intCounter = 1 To vintTotalProductButtonList
                strNameBtnPrd = "btnPrd" & Modgrl.PADL(intCounter.ToString.Trim, "0", 2)
                Dim strItemDescription As String = ""
                Dim strItemCode As String = ""
                If intCounter <= dtFoundRows.Rows.Count Then
                    strItemCode = dtFoundRows.Rows(intCounter - 1).Item("DimItmCd").ToString.Trim
                    strItemDescription = Strings.Left(dtFoundRows.Rows(intCounter - 1).Item("DimDs").ToString.Trim, 40)
                    If strItemDescription = "" Then strItemDescription = Strings.Left(FindItemNameInfo(strItemCode), 40)
                End If
                lclsDataControles.fnDisplayControlsInfoRecursive(Me, strNameBtnPrd, strItemDescription, strItemCode, strItemDescription, ctrlToolTipPrd, vNewMenuOptionsButtonBackColor, vNewMenuOptionsButtonForeColor)
                lclsDataControles.fnClearButtonsControlsEmptyInfoRecursive(Me, strNameBtnPrd)
            Next
            vboolModifiersItemDisplayed = True
        Catch ex As Exception
            MsgBox("Error #9901007 " & Err.Description & ". Please contact your system manager. " & intCounter)
        End Try
    End Sub

    ''' <summary>
    ''' Adds the items sold automatically with item pItemCode (dtRtRlAs75212: the related item
    ''' ItmRlCd and its quantity qty) as cart lines tied to the item's line, with document id
    ''' pRndDoc, and leaves the item's line selected.
    ''' </summary>
    Private Sub fnAddItemsRelatedAutoSales(ByVal pItemCode As String, ByVal pMenuOpt As String, ByVal pModGroup As String, ByVal pModCode As String,
                                           ByVal pParentItem As String, ByVal pLevel As Integer, ByVal pKeyOpt As String, ByVal pPosition As Integer,
                                           ByVal pRndDoc As String, ByVal pRowOrder As Integer, ByVal pTypeMultiCpny As Boolean, ByVal pCpnyID As Integer)
        Dim dtFoundRows As DataTable
        Dim vintItemRow As Integer = -1
        Dim vlngParentPixelId As Long = m_vlngItemIdCounterPixel
        Try
            If grdShoppingCar.CurrentRow IsNot Nothing Then vintItemRow = grdShoppingCar.CurrentRow.Index
            If pTypeMultiCpny Then
                dtFoundRows = FindDataRowsSpOledb(Nothing, "{call spGetSQLdtRtRlAs75212SrcCpny(?,?)}", "SELECT * FROM dtRtRlAs75212 WHERE itmcd = ? AND CpnyID = ?", pItemCode.Trim, pCpnyID)
            Else
                dtFoundRows = FindDataRowsSpOledb(Nothing, "{call spGetSQLdtRtRlAs75212Src(?)}", "SELECT * FROM dtRtRlAs75212 WHERE itmcd = ?", pItemCode.Trim)
            End If
            For Each rowRelated As DataRow In dtFoundRows.Rows
                If rowRelated.Item("ItmRlCd").ToString.Trim <> "" Then
                    m_vlngItemIdCounterPixel = m_vlngItemIdCounterPixel + 1
                    AddPizzaItemsGridRow("1", rowRelated.Item("ItmRlCd").ToString.Trim, "", "", Val(rowRelated.Item("qty").ToString), 1, -1, CInt(Val(pModCode)), pMenuOpt, pParentItem, 0, pKeyOpt, pRndDoc, pRndDoc, vlngParentPixelId)
                End If
            Next
            If vintItemRow >= 0 AndAlso vintItemRow < grdShoppingCar.Rows.Count Then
                grdShoppingCar.CurrentCell = grdShoppingCar.Rows(vintItemRow).Cells(2)
                grdShoppingCar.Rows(vintItemRow).Selected = True
            End If
        Catch ex As Exception
            MsgBox("Error #9901008 " & Err.Description & ". Please contact your system manager.")
        End Try
    End Sub

    ''' <summary>
    ''' Adds the items of offer pOfferCategory (dtRtCitm75109 rows of that size: itmcd, itmds, prc,
    ''' qty) to the cart at their offer price, each as a line of the offer's document id. The order
    ''' type, branch and customer must be set first.
    ''' </summary>
    Private Sub AddNewItemOffer(ByVal pOfferCategory As String)
        Dim vstrRndDoc As String = ""
        Dim vlngOfferPixelId As Long = 0
        Dim vdblQty As Double = 0
        If cmbOrderType.Text.Trim = "" Then
            MsgBox("The order type can not be emtpy.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        If cmbStores.Text.Trim = "" Then
            MsgBox("The branch can not be emtpy.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        If txtPhoneClient.Text.Trim = "" Then
            MsgBox("Please select a valid customer prior to add items.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        Dim dtFoundRows As DataTable = FindDataRowsSpOledb(Nothing, "{call spGetSQLSpdtRtCitm75109srcSze(?)}", "SELECT itmcd, itmds, prc, qty, free, sze, id FROM dtRtCitm75109 WHERE sze = ?", pOfferCategory.Trim)
        If dtFoundRows.Rows.Count = 0 Then Exit Sub
        Try
            If grdShoppingCar.Rows.Count <= 0 Then SaveCustomerOrderInf()
            vstrRndDoc = Modgrl.fSearchRandom(6)
            For Each rowOffer As DataRow In dtFoundRows.Rows
                m_vlngItemIdCounterPixel = m_vlngItemIdCounterPixel + 1
                If vlngOfferPixelId = 0 Then vlngOfferPixelId = m_vlngItemIdCounterPixel
                vdblQty = Val(rowOffer.Item("qty").ToString)
                If vdblQty = 0 Then vdblQty = 1
                If Val(txtQtyPizza.Text) > 0 Then vdblQty = vdblQty * Val(txtQtyPizza.Text)
                AddPizzaItemsGridRow("1", rowOffer.Item("itmcd").ToString.Trim, "", rowOffer.Item("itmds").ToString.Trim, vdblQty, 1, Val(rowOffer.Item("prc").ToString), 0, vstrActiveMenuOpt, pOfferCategory, 0, "", vstrRndDoc, vstrRndDoc, vlngOfferPixelId)
            Next
            m_vlngLastItemIdSelectedPixel = vlngOfferPixelId
            mvstrLastRandomItemModDocID = vstrRndDoc
        Catch ex As Exception
            MsgBox("Error #9901009 " & Err.Description & ". Please contact your system manager.")
        End Try
    End Sub

#End Region


#Region "Order buttons"

    ''' <summary>
    ''' A product button holds its item code in Tag. The item goes to the order through the item
    ''' entry of the POS interface in use (IDPOSInterfaceInUse): 0 SE, 1 Micros, 2 Pixel, 3 New POS,
    ''' 4 online POS, 5 Aloha and 6 the New POS discount entry. A button without an item does nothing.
    ''' </summary>
    Private Sub btnPrd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrd01.Click, btnPrd02.Click, btnPrd03.Click, btnPrd04.Click, btnPrd05.Click, btnPrd06.Click, btnPrd07.Click, btnPrd08.Click, btnPrd09.Click, btnPrd10.Click,
        btnPrd11.Click, btnPrd12.Click, btnPrd13.Click, btnPrd14.Click, btnPrd15.Click, btnPrd16.Click, btnPrd17.Click, btnPrd18.Click, btnPrd19.Click, btnPrd20.Click,
        btnPrd21.Click, btnPrd22.Click, btnPrd23.Click, btnPrd24.Click, btnPrd25.Click, btnPrd26.Click, btnPrd27.Click, btnPrd28.Click, btnPrd29.Click, btnPrd30.Click,
        btnPrd31.Click, btnPrd32.Click, btnPrd33.Click, btnPrd34.Click, btnPrd35.Click, btnPrd36.Click, btnPrd37.Click, btnPrd38.Click, btnPrd39.Click, btnPrd40.Click,
        btnPrd41.Click, btnPrd42.Click, btnPrd43.Click, btnPrd44.Click, btnPrd45.Click, btnPrd46.Click, btnPrd47.Click, btnPrd48.Click, btnPrd49.Click, btnPrd50.Click,
        btnPrd51.Click, btnPrd52.Click, btnPrd53.Click, btnPrd54.Click, btnPrd55.Click, btnPrd56.Click, btnPrd57.Click, btnPrd58.Click, btnPrd59.Click, btnPrd60.Click,
        btnPrd61.Click
        Dim vstrItemCodeSelected As String = ""
        Try
            Dim btnProduct As Button = DirectCast(sender, Button)
            If btnProduct.Tag IsNot Nothing Then vstrItemCodeSelected = btnProduct.Tag.ToString.Trim
            If vstrItemCodeSelected = "" Then Exit Sub
            Select Case m_gvintPOSOnlineInterfaceInUse
                Case 1
                    AddNewItemOrderMicros(vstrItemCodeSelected)
                Case 2
                    AddNewItemOrderPixel(vstrItemCodeSelected)
                Case 3
                    AddNewItemOrderNewPOS(vstrItemCodeSelected)
                Case 4
                    AddNewItemOrderDRD(vstrItemCodeSelected)
                Case 5
                    AddNewItemOrderAloha(vstrItemCodeSelected)
                Case 6
                    AddNewItemOrderDiscountDRD(vstrItemCodeSelected)
                Case Else
                    AddNewItemOrder(vstrItemCodeSelected)
            End Select
        Catch ex As Exception
            MsgBox("Error #9901010, " & Err.Description & ". Please contact your system manager.")
        End Try
    End Sub

    ''' <summary>
    ''' A button of the forced-choice panel holds the item code of the option in Tag. The panel
    ''' header tells what is being asked: a combo component, a half-and-half choice, or the answer
    ''' to the forced question shown (within a half-and-half choice when the question came from
    ''' one).
    ''' </summary>
    Private Sub btnPrdFC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrdFC01.Click, btnPrdFC02.Click, btnPrdFC03.Click, btnPrdFC04.Click, btnPrdFC05.Click, btnPrdFC06.Click, btnPrdFC07.Click, btnPrdFC08.Click,
        btnPrdFC09.Click, btnPrdFC10.Click, btnPrdFC11.Click, btnPrdFC12.Click, btnPrdFC13.Click, btnPrdFC14.Click, btnPrdFC15.Click, btnPrdFC16.Click,
        btnPrdFC17.Click, btnPrdFC18.Click, btnPrdFC19.Click, btnPrdFC20.Click, btnPrdFC21.Click, btnPrdFC22.Click, btnPrdFC23.Click, btnPrdFC24.Click,
        btnPrdFC25.Click, btnPrdFC26.Click, btnPrdFC27.Click, btnPrdFC28.Click, btnPrdFC29.Click, btnPrdFC30.Click, btnPrdFC31.Click, btnPrdFC32.Click
        Dim vstrItemCodeSelected As String = ""
        Try
            Dim btnProduct As Button = DirectCast(sender, Button)
            If btnProduct.Tag IsNot Nothing Then vstrItemCodeSelected = btnProduct.Tag.ToString.Trim
            If vstrItemCodeSelected = "" Then Exit Sub
            If lblLabe268FCQuestionHdr.Text.StartsWith("Combo:") Then
                AddNewItemPixelCombo(vstrItemCodeSelected, vstrKeyMod)
            ElseIf lblLabe268FCQuestionHdr.Text.StartsWith("Half & Half:") Then
                AddNewItemPixelFeatureCode(vstrItemCodeSelected, m_vstrQstnPixelFeatureCodeModID)
            ElseIf _vboolFindItemHasQuestionCombinedWithPixelFeatureCode_Running AndAlso _vboolFindItemPixelFeatureCode_hasForcedQuestion Then
                AddNewItemForcedQuestionFeatureCode(vstrItemCodeSelected, vSTRItemIDForceQuestion, False, False, CInt(Val(txtQtyPizza.Text)), False)
            ElseIf m_gvintPOSOnlineInterfaceInUse = 3 Or m_gvintPOSOnlineInterfaceInUse = 6 Then
                AddNewItemForcedQuestionNewPOS(vstrItemCodeSelected, vSTRItemIDForceQuestion)
            Else
                AddNewItemForcedQuestion(vstrItemCodeSelected, vSTRItemIDForceQuestion)
            End If
        Catch ex As Exception
            MsgBox("Error #9901011, " & Err.Description & ". Please contact your system manager.")
        End Try
    End Sub

    ''' <summary>
    ''' Half and half: shows the next split page of the item; the page shown so far stays chosen.
    ''' </summary>
    Private Sub btnMenu22ForwardFC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMenu22ForwardFC.Click
        ShowPixelFeatureCodePage(GetFeatureCodeCountByType(1))
    End Sub

    ''' <summary>
    ''' Half and half: shows the previous split page; the page left counts as not shown again.
    ''' </summary>
    Private Sub btnMenu21BackFC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMenu21BackFC.Click
        ShowPixelFeatureCodePage(GetFeatureCodeCountByType(1) - 2)
    End Sub

    ''' <summary>
    ''' Opens split page pPage (0 is the first) of the half and half being chosen, when there is
    ''' one: the pages before it count as shown and the ones after it as not shown.
    ''' </summary>
    Private Sub ShowPixelFeatureCodePage(ByVal pPage As Integer)
        If Not lblLabe268FCQuestionHdr.Text.StartsWith("Half & Half:") Or pPage < 0 Or pPage >= myPixelFeatureCodeList.Count Then Exit Sub
        For i As Integer = 0 To myPixelFeatureCodeList.Count - 1
            myPixelFeatureCodeList.Item(i).proccessed = (i <= pPage)
        Next
        CycleItemHasPixelFeatureCode(myPixelFeatureCodeList.Item(pPage).productCode, myPixelFeatureCodeList.Item(pPage).shiftPageMod, 1, 0, CInt(IIf(m_vboolEnabledCompanyID, 1, 0)), vintSelectedCallCpnyID)
    End Sub

    ''' <summary>
    ''' Closes the choice panel without adding anything.
    ''' </summary>
    Private Sub btnMenu32CancelFC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMenu32CancelFC.Click
        grpCtFrame24FC.Visible = False
    End Sub

    ''' <summary>
    ''' Saves and sends the order in the mode selected (sales, draft or future).
    ''' </summary>
    Private Sub tstbtnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstbtnSend.Click
        Dim vCallCpnyID As Integer = 0
        Dim varCallCpnyID As Integer = 0
        If m_vboolEnabledCompanyID Then
            varCallCpnyID = vintSelectedCallCpnyID
            vCallCpnyID = 1
        End If
        SaveOrderPizza(vCallCpnyID, varCallCpnyID)
    End Sub

    ''' <summary>
    ''' Starts a new order for a new caller: the order and the customer fields are cleared. An order
    ''' with lines is only dropped after confirmation.
    ''' </summary>
    Private Sub tstbtnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstbtnNew.Click
        If grdShoppingCar.Rows.Count > 0 Then
            If MsgBox("The current order has not been sent. Do you want to start a new order?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "New order") = MsgBoxResult.No Then Exit Sub
        End If
        ClearOrderPizza(True)
        txtPhoneClient.Focus()
    End Sub

    ''' <summary>
    ''' Cancels the order being taken, after confirmation: its lines and order fields are cleared,
    ''' while the caller stays on screen for a new order.
    ''' </summary>
    Private Sub tstbtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstbtnCancel.Click
        If MsgBox("Are you sure you want to cancel this order?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Cancel order") = MsgBoxResult.No Then Exit Sub
        ClearOrderPizza(False)
    End Sub

    ''' <summary>
    ''' Removes the selected cart line. An item line goes together with the modifier lines below it
    ''' that share its document id; a modifier line goes alone. The totals are recalculated.
    ''' </summary>
    Private Sub tstbtnCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstbtnCut.Click
        Try
            If grdShoppingCar.CurrentRow Is Nothing OrElse grdShoppingCar.CurrentRow.Index < 0 Then Exit Sub
            Dim vintRow As Integer = grdShoppingCar.CurrentRow.Index
            Dim rowSelected As DataGridViewRow = grdShoppingCar.Rows(vintRow)
            If ShoppingCarCellText(rowSelected, 16) = "1" Then
                Dim vstrItmModId As String = ShoppingCarCellText(rowSelected, 27)
                While vintRow + 1 < grdShoppingCar.Rows.Count AndAlso ShoppingCarCellText(grdShoppingCar.Rows(vintRow + 1), 16) = "2" AndAlso ShoppingCarCellText(grdShoppingCar.Rows(vintRow + 1), 27) = vstrItmModId
                    grdShoppingCar.Rows.RemoveAt(vintRow + 1)
                End While
            End If
            grdShoppingCar.Rows.RemoveAt(vintRow)
            For vintRow = 0 To grdShoppingCar.Rows.Count - 1
                grdShoppingCar.Rows(vintRow).Cells(22).Value = vintRow
            Next
            RecalculateGranTotal()
        Catch ex As Exception
            MsgBox("Error #9901012, " & Err.Description & ". Please contact your system manager.")
        End Try
    End Sub

    ''' <summary>
    ''' The future date is only picked for a future order.
    ''' </summary>
    Private Sub rdbOrderMode_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbOrderModeSales.CheckedChanged, rdbOrderModeDraft.CheckedChanged, rdbOrderModeFuture.CheckedChanged
        dtpFutureOrderDate.Enabled = rdbOrderModeFuture.Checked
        If rdbOrderModeFuture.Checked AndAlso dtpFutureOrderDate.Value < Now Then dtpFutureOrderDate.Value = Now
    End Sub

    ''' <summary>
    ''' Applies the change-price panel to the line chosen with the change button: a new quantity, a
    ''' new price or free (price 0), and a new name. The line total and its tax follow, and the order
    ''' totals are recalculated.
    ''' </summary>
    Private Sub btnMenu55OkChangePrd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMenu55OkChangePrd.Click
        Try
            If vBoolChangingItemSelected AndAlso vlngPositionItemChangeSelected >= 0 AndAlso vlngPositionItemChangeSelected < grdShoppingCar.Rows.Count Then
                Dim rowChange As DataGridViewRow = grdShoppingCar.Rows(CInt(vlngPositionItemChangeSelected))
                Dim vintQtyCell As Integer = 0
                If ShoppingCarCellText(rowChange, 16) = "2" Then vintQtyCell = 21
                Dim vdblQty As Double = ClearTexboxCommaValue(ShoppingCarCellText(rowChange, vintQtyCell))
                Dim vdblPrice As Double = ClearTexboxCommaValue(ShoppingCarCellText(rowChange, 3))
                Dim vdblOldTotal As Double = ClearTexboxCommaValue(ShoppingCarCellText(rowChange, 4))
                Dim vdblOldTax As Double = ClearTexboxCommaValue(ShoppingCarCellText(rowChange, 5))
                If IsNumeric(txtCPInf87QtyProdNewQty.Text.Trim) Then vdblQty = CDbl(txtCPInf87QtyProdNewQty.Text.Trim)
                If IsNumeric(txtCPInf88PriceProdNewPrice.Text.Trim) Then vdblPrice = CDbl(txtCPInf88PriceProdNewPrice.Text.Trim)
                If chkCPInfSelPrdFreePrice.Checked Then vdblPrice = 0
                Dim vdblTotal As Double = Math.Round(vdblQty * vdblPrice, m_vintGeneralDecimalRoundingPoint)
                rowChange.Cells(vintQtyCell).Value = vdblQty
                rowChange.Cells(3).Value = vdblPrice
                rowChange.Cells(4).Value = vdblTotal
                If vdblOldTotal <> 0 Then
                    rowChange.Cells(5).Value = Math.Round(vdblOldTax / vdblOldTotal * vdblTotal, m_vintGeneralDecimalRoundingPoint)
                Else
                    rowChange.Cells(5).Value = 0
                End If
                If txtCPInf63NewProdNewPrice.Text.Trim <> "" Then
                    If vintQtyCell = 21 Then
                        rowChange.Cells(2).Value = Space(10) & txtCPInf63NewProdNewPrice.Text.Trim
                    Else
                        rowChange.Cells(2).Value = txtCPInf63NewProdNewPrice.Text.Trim
                    End If
                End If
                RecalculateGranTotal()
            End If
            vBoolChangingItemSelected = False
            tlpFN12ChangeProductPrice.Visible = False
        Catch ex As Exception
            MsgBox("Error #9901013, " & Err.Description & ". Please contact your system manager.")
        End Try
    End Sub

    ''' <summary>
    ''' Closes the change-price panel without changing the line.
    ''' </summary>
    Private Sub btnMenu55CancelChangePrd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMenu55CancelChangePrd.Click
        vBoolChangingItemSelected = False
        tlpFN12ChangeProductPrice.Visible = False
    End Sub

    ''' <summary>
    ''' Empties the order being taken: its lines, totals, tip, modifier state and order fields, and the
    ''' order mode goes back to the default of the policy. pClearCustomer also clears the caller.
    ''' </summary>
    Private Sub ClearOrderPizza(ByVal pClearCustomer As Boolean)
        Try
            grdShoppingCar.Rows.Clear()
            ctToolBarModifiers.Items.Clear()
            grpCtFrame24FC.Visible = False
            myForcedChoiceOptList.Clear()
            fnClear_Fields()
            If pClearCustomer Then Clearcustomerfields()
            Select Case EvviTixVariables.m_vstrPolicyDefaultSalesOrderMode.Trim.ToUpper
                Case "DRAFT"
                    rdbOrderModeDraft.Checked = True
                Case "FUTURE"
                    rdbOrderModeFuture.Checked = True
                Case Else
                    rdbOrderModeSales.Checked = True
            End Select
            dtpFutureOrderDate.Value = Now
            txtPropinaVoluntaria.Text = ""
            RecalculateGranTotal()
        Catch ex As Exception
            MsgBox("Error #9901014, " & Err.Description & ". Please contact your system manager.")
        End Try
    End Sub

#End Region

#Region "Order save"

    ''' <summary>
    ''' Text of cell pCell of a cart line, trimmed, numbers in invariant form; "" when the cell is
    ''' empty.
    ''' </summary>
    Private Function ShoppingCarCellText(ByVal pRow As DataGridViewRow, ByVal pCell As Integer) As String
        Return Convert.ToString(pRow.Cells(pCell).Value, Globalization.CultureInfo.InvariantCulture).Trim
    End Function

    ''' <summary>
    ''' Saves the order on screen and sends it on. The mode sets the status and transaction type:
    ''' sales (the policy's default status, type 1), draft ("DRAFT", 2) or future ("FUTURE", 3). A new
    ''' order takes the next order number; an order loaded for editing keeps its number and its lines
    ''' are replaced, except a sent sale sent again as a sale while the policy does not let sales
    ''' orders be updated: that one is saved as a new order. The header, the item lines (dtSoRtOd20108) with their modifiers
    ''' (dtSoRtMd20116), the report header and lines are written, a payment link sent for the order is
    ''' tied to it (dtSoBlup20130); then a Pixel sales order is
    ''' forwarded to the store, the order goes to the web ordering service and the web printer when
    ''' they are in use, and the screen is cleared for the next order.
    ''' </summary>
    Public Sub SaveOrderPizza(ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer)
        Dim vintStep As Integer = 0
        Dim vstrStatus As String = ""
        Dim vintTrxTp As Integer = 1
        Dim vstrTrxTp As String = ""
        Dim vboolModifying As Boolean = False
        Dim vlngIDCustCallOrderNm As Long = 0
        Dim vstrOrderNo As String = ""
        Dim vboolCpny As Boolean = (pTypeMultiCpny = 1)

        If grdShoppingCar.Rows.Count <= 0 Then
            MsgBox("Please add the items of the order prior to send it.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        If cmbOrderType.Text.Trim = "" Then
            MsgBox("The order type can not be emtpy.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        If cmbStores.Text.Trim = "" Then
            MsgBox("The branch can not be emtpy.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        If txtPhoneClient.Text.Trim = "" Then
            MsgBox("Please select a valid customer prior to send the order.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        Try
            vintStep = 1
            If rdbOrderModeDraft.Checked Then
                vstrStatus = "DRAFT"
                vintTrxTp = 2
                vstrTrxTp = "DRAFT"
            ElseIf rdbOrderModeFuture.Checked Then
                vstrStatus = "FUTURE"
                vintTrxTp = 3
                vstrTrxTp = "FUTURE"
            Else
                vstrStatus = EvviTixVariables.m_vstrPolicyDefaultSalesOrderMode.Trim.ToUpper
                If vstrStatus = "" Or vstrStatus = "DRAFT" Or vstrStatus = "FUTURE" Then vstrStatus = "NEW"
                vintTrxTp = 1
                vstrTrxTp = "SALES"
            End If

            vintStep = 2
            If vstrOrderIdClient.Trim = "" Then SaveCustomerOrderInf()
            vlngIDCustCallOrderNm = FindIDCallOrderName(sqlConncnConEvviTix5_cllid)
            vboolModifying = (vstrOrderId.Trim <> "")
            If vboolModifying AndAlso vintTrxTp = 1 AndAlso Not vboolPolicyEnabledUpdateSalesOrder AndAlso Modgrl.FindOrderTrnsactTypeDataInfo(vstrOrderId.Trim, False, 0, sqlConncnConEvviTix4Src) = 1 Then vboolModifying = False
            If Not vboolModifying Then vstrOrderId = FindNextIdNumber("IdOrd", 8)
            vstrOrderNo = vstrOrderId.Trim
            m_vstrCurrentIdOrderNoInUse = vstrOrderNo
            vstrStatusOrder = vstrStatus
            RecalculateGranTotal()

            vintStep = 3
            If Not SaveOrderPizzaHeader(vstrOrderNo, vstrStatus, CLng(Val(vstrOrderIdClient)), vlngIDCustCallOrderNm, vintTrxTp, vstrTrxTp, intVarFindSalesType, m_gvintPixelPointPOSSelectedPaymentMethod, pTypeMultiCpny, pCpnyID) Then
                MsgBox("The order " & vstrOrderNo & " could not be saved.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            vintStep = 4
            If vboolModifying Then
                If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                    Modgrl.fnDeleteOrderDetailsModifying(vstrOrderNo, vboolCpny, pCpnyID, sqlConncnConEvviTix5c)
                    Modgrl.fnDeleteOrderDetailsSubModifying(vstrOrderNo, vboolCpny, pCpnyID, sqlConncnConEvviTix5c)
                Else
                    ExecuteSpOledb("", "DELETE FROM dtSoRtOd20108 WHERE IdOrd = ?", vstrOrderNo)
                    ExecuteSpOledb("", "DELETE FROM dtSoRtMd20116 WHERE SOPNUMBR = ?", vstrOrderNo)
                End If
            End If

            vintStep = 5
            For Each rowLine As DataGridViewRow In grdShoppingCar.Rows
                If ShoppingCarCellText(rowLine, 2) = "" Then Continue For
                Dim lstValues As New List(Of Object)
                If ShoppingCarCellText(rowLine, 16) = "2" Then
                    lstValues.AddRange(New Object() {vstrOrderNo, ShoppingCarCellText(rowLine, 6), ShoppingCarCellText(rowLine, 20),
                                                     ClearTexboxCommaValue(ShoppingCarCellText(rowLine, 21)), CInt(Val(ShoppingCarCellText(rowLine, 18))),
                                                     ShoppingCarCellText(rowLine, 19), Strings.Left(ShoppingCarCellText(rowLine, 2), 60)})
                Else
                    lstValues.AddRange(New Object() {vstrOrderNo, ShoppingCarCellText(rowLine, 16), ClearTexboxCommaValue(ShoppingCarCellText(rowLine, 0)),
                                                     CInt(Val(ShoppingCarCellText(rowLine, 7))), ShoppingCarCellText(rowLine, 6)})
                End If
                lstValues.AddRange(New Object() {ClearTexboxCommaValue(ShoppingCarCellText(rowLine, 3)), ClearTexboxCommaValue(ShoppingCarCellText(rowLine, 4)),
                                                 ClearTexboxCommaValue(ShoppingCarCellText(rowLine, 5))})
                If ShoppingCarCellText(rowLine, 16) = "2" Then
                    lstValues.AddRange(New Object() {ShoppingCarCellText(rowLine, 28), ShoppingCarCellText(rowLine, 27)})
                Else
                    lstValues.AddRange(New Object() {ClearTexboxCommaValue(ShoppingCarCellText(rowLine, 10)), Strings.Left(ShoppingCarCellText(rowLine, 15), 254),
                                                     ShoppingCarCellText(rowLine, 27)})
                End If
                lstValues.AddRange(New Object() {CInt(Val(ShoppingCarCellText(rowLine, 29))), CInt(Val(ShoppingCarCellText(rowLine, 30))),
                                                 CInt(Val(ShoppingCarCellText(rowLine, 31))), CInt(Val(ShoppingCarCellText(rowLine, 32))),
                                                 CInt(Val(ShoppingCarCellText(rowLine, 33))), CInt(Val(ShoppingCarCellText(rowLine, 34)))})
                If ShoppingCarCellText(rowLine, 16) <> "2" Then
                    lstValues.AddRange(New Object() {CInt(Val(ShoppingCarCellText(rowLine, 13))), CInt(Val(ShoppingCarCellText(rowLine, 14))),
                                                     ShoppingCarCellText(rowLine, 25)})
                End If
                lstValues.AddRange(New Object() {CInt(Val(ShoppingCarCellText(rowLine, 35))), Strings.Left(ShoppingCarCellText(rowLine, 36), 20),
                                                 CLng(Val(ShoppingCarCellText(rowLine, 37))), Strings.Left(ShoppingCarCellText(rowLine, 38), 20),
                                                 Strings.Left(ShoppingCarCellText(rowLine, 39), 20)})
                If vboolCpny Then lstValues.Add(pCpnyID)
                If ShoppingCarCellText(rowLine, 16) = "2" Then
                    ExecuteSpOledb(If(vboolCpny, "{call SpInsertdtSoRtMd20116Cpny(?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)}", "{call SpInsertdtSoRtMd20116(?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"),
                                   "INSERT INTO dtSoRtMd20116 (SOPNUMBR, ITEMNUMBR, ITEMID, QTY, MODCODE, MODGRPID, ITEMMODNAME, prc, Tt, txMto, ModModId, ItmModId, itmid, prntid, answid, answprc, frcdansw, cbitmid, cbitmtp, cbGrpid, CboGrpObj, cboMlInf1, cbgrpitm) VALUES (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)",
                                   lstValues.ToArray)
                Else
                    ExecuteSpOledb(If(vboolCpny, "{call SpInsertdtSoRtOd20108Cpny(?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)}", "{call SpInsertdtSoRtOd20108(?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"),
                                   "INSERT INTO dtSoRtOd20108 (IdOrd, tp, qty, szeId, Itmcd, prc, Tt, txMto, cst, Nte, ItmModId, itmid, prntid, answid, answprc, frcdansw, cbitmid, tpCpn, prcappld, keyopt, cbitmtp, cbGrpid, CboGrpObj, cboMlInf1, cbgrpitm) VALUES (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)",
                                   lstValues.ToArray)
                End If
            Next

            vintStep = 6
            SaveOrderHeaderReport(vstrOrderNo, vstrStatus, CLng(Val(vstrOrderIdClient)), vlngIDCustCallOrderNm, vintTrxTp, vstrTrxTp, intVarFindSalesType, m_gvintPixelPointPOSSelectedPaymentMethod, pTypeMultiCpny, pCpnyID)
            SaveOrderDataDetailsReport(vstrOrderNo, vstrOrderIdClient, vstrStatus, vboolModifying, pTypeMultiCpny, pCpnyID)

            vintStep = 7
            If vgboolConnectionPlaceOrderOnlineEnabled And vgboolConnectionPlaceOrderServerOnline Then
                UpdateCustomerInfoCloud(cmbIdAddress.Text.Trim, CInt(vlngIDCustCallOrderNm), sqlConncnConEvviTixOnlineMSA14, sqlConncnConEvviTixOnlineMSA15, sqlConncnConEvviTixOnlineMSA16)
            End If
            If m_vboolBluePayPaymentProccessInitialized Then
                UpdateTransactionNumberOrderBluePayLinkInfo(m_vstrBluePayLinkingProccessReferenceNo, m_vstrBluePayLinkingProccessLinkNo, vstrOrderNo, m_vstrBluePayLinkingPayment_Account, m_vboolEnabledCompanyID, vintSelectedDefaultCpnyID, sqlConnEvviTixOdbcUpdate19_2)
            End If
            If vintTrxTp = 1 AndAlso m_gvintWorkingDatabaseType_SQLServer_Access = 1 AndAlso m_gvintPOSOnlineInterfaceInUse = 2 Then
                GerneateOrderForwardOdbcPixel(vstrOrderNo, sqlConncnConEvviTix14, sqlConncnConEvviTix15, sqlConncnConEvviTix15, pTypeMultiCpny, pCpnyID)
            End If

            vintStep = 8
            If m_gvintPOSOnlineInterfaceInUse = 4 And m_vboolPolicyEnabledSubPosOptionWebIntegreation And m_gvintPolicyWebIPOSOnlineInterfaceInUse = 9 Then
                Dim vstrAppSuiteOrder As String = InitializeAppSuiteOrderParams(vstrOrderNo, pTypeMultiCpny, pCpnyID)
                If vstrAppSuiteOrder <> "" Then SendWebOrderingRequest("", vstrAppSuiteOrder)
            End If
            If m_vboolEnabledWebOrderPrinter AndAlso m_vstrWebPrinterURL.Trim <> "" Then
                Dim vstrPrinterOrder As String = InitializeWebPrinterParams(vstrOrderNo, pTypeMultiCpny, pCpnyID)
                Try
                    Using wcWebPrinter As New System.Net.WebClient
                        wcWebPrinter.Headers.Add("Content-Type", "application/json")
                        If m_vstrWebPrinterUserID.Trim <> "" Then wcWebPrinter.Credentials = New System.Net.NetworkCredential(m_vstrWebPrinterUserID.Trim, m_vstrWebPrinterUserPWD.Trim)
                        If vstrPrinterOrder <> "" Then wcWebPrinter.UploadString(m_vstrWebPrinterURL.Trim, "POST", vstrPrinterOrder)
                    End Using
                Catch ex As Exception
                    UpdateLog("Error 9901015 " & ex.Message, CurDir.Trim & "\Logfile.txt")
                End Try
            End If

            vintStep = 9
            m_vboolBluePayPaymentProccessInitialized = False
            WriteLogFilesEntry(gvstrTextMsgLogEntryFileName, "Host: " & varStrStationHostNameMonitoring.Trim & " Agent: " & varSalesmanId.Trim & " Date:" & Now.ToString.Trim & vbCrLf & " Order saved : " & vstrOrderNo & " " & vstrStatus)
            MsgBox("Order " & vstrOrderNo & " saved (" & vstrStatus & ").", MsgBoxStyle.Information, "Send order")
            ClearOrderPizza(False)
        Catch ex As Exception
            MsgBox("Error #9901016, " & Err.Description & ". Please contact your system manager. " & vintStep)
        End Try
    End Sub

#End Region

End Class
