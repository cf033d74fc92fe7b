' Drives the pixel combo and half-and-half selection flow of the ordering form.
' FindItemHasPixelCombo counts an item's combo definitions and loads its entries into the shared
' list myCPixelComboItemList. It reads cached DataTables first and falls back to ODBC stored
' procedures when the cache has no matching rows. It then picks the current entry and routes it
' either to the forced-question flow or to CycleItemHasPixelCombo. CycleItemHasPixelCombo shows
' the combo panel, records the step in the go-back history through PushToolBarPixelCombo and
' updates the header counters. The lookup and both cycle methods act only when
' m_gvintWorkingDatabaseType_SQLServer_Access is 1, and they share form-level counters between
' calls.
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.Data

Imports System.Data.SqlClient
Imports Microsoft.VisualBasic

Imports System.Net.Dns
Imports System.Net.Mail
Imports lannero.ModGrl
Imports lannero.EvviTixVariables
Imports lannero.ModuloConexion
Imports System.Drawing.Design
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.TreeView
Imports System.Web.Script.Serialization
Imports System.ComponentModel

Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Records one pixel combo selection as a navigation step. It sets the active menu group, key
    ''' and modifier fields, displays the combo's options, appends the step to the go-back history,
    ''' rebuilds the breadcrumb label and clears forward history. The company context comes from
    ''' m_vboolEnabledCompanyID and vintSelectedCallCpnyID.
    ''' </summary>
    Public Sub PushToolBarPixelCombo(ByVal pbmMenu As String, ByVal pbmProdLnkNo As String, ByVal _
    pbmProdCboID As String)
        ' checkVar is a progress marker that is raised as the method advances; the outer Catch
        ' shows it so a failure can be placed within the method.
        Dim checkVar As Integer = Nothing
        Dim vboolNotSet As Boolean = Nothing

        ''Define a local variable 
        Dim vCntr As Integer = Nothing
        Dim vintTypeMultiCpny As Integer = Nothing
        Dim vintCpnyID As Integer = Nothing

        ' Cleared on every call, so when pbmProdLnkNo is blank the selected group id stays empty
        ' for this step.
        m_vstrOptionModifierGroupIdSelected = ""
        vCntr = 0
        vintTypeMultiCpny = 0
        vintCpnyID = 0

        ' In multi-company mode the display call receives type 1 and the selected call's company
        ' id; otherwise it receives 0 and 0.
        If m_vboolEnabledCompanyID = True Then
            vintCpnyID = vintSelectedCallCpnyID
            vintTypeMultiCpny = 1
        End If

        Try

            checkVar = 1

            ' The key stored in history is the combo id (pbmProdCboID), while the link number
            ' (pbmProdLnkNo) identifies the modifier group to display.
            vMenuGrp = pbmMenu.Trim
            vstrKeyMod = pbmProdCboID
            vstrActiveModifierOpt = vstrKeyMod.Trim
            vstrCodeIdMod = pbmProdLnkNo

            vboolRestaurantToppingOption = True


            vboolModMenuKeyOptCountGoForwardStart = True


            checkVar = 7

            ' With a blank link number nothing is displayed, and vstrGroupModifierIdItemSelected
            ' keeps its previous value, which is still written to history further down.
            If vstrCodeIdMod.Trim <> "" Then

                m_vstrOptionModifierGroupIdSelected = vstrCodeIdMod.Trim
                DisplayProductPixelCombo(vstrCodeIdMod.Trim, vintTypeMultiCpny, vintCpnyID)

                vstrGroupModifierIdItemSelected = pbmProdLnkNo
                vboolRestaurantToppingOptionCondimentAdded = False

            End If

            '-----------------------------------
            '************************************
            '****  Bottom Navigation Buttons  ***

            ''Last Option User Selected

            checkVar = 9
            ' vboolNotSet tells whether UBound succeeded, so the count is raised only once on
            ' either path.
            vboolNotSet = False
            Try

                ' On success the count becomes UBound + 1 further down, so the history arrays grow
                ' by one slot on each push.
                vlngMenuKeyOptCountGoBack = UBound(vstrLastKeyOptSelectedGoBack)

            Catch ex As Exception
                vboolNotSet = True
                ' Error 9 is VB's subscript-out-of-range error; the history then restarts with
                ' count 1. Any other error raises the existing count by one instead.
                If Err.Number = 9 Then
                    vlngMenuKeyOptCountGoBack = 1
                Else
                    vlngMenuKeyOptCountGoBack = vlngMenuKeyOptCountGoBack + 1
                End If

            End Try

            If vboolNotSet = False Then

                vlngMenuKeyOptCountGoBack = vlngMenuKeyOptCountGoBack + 1

            End If

            ''Redimension the Arrays
            checkVar = 12

            ' ReDim Preserve keeps existing entries and sets the upper bound to the new count.
            ' Example: UBound 3 gives count 4, and the arrays are resized to UBound 4. The four
            ' parallel arrays must stay the same length, because a go-back step reads one index
            ' across all of them.
            ReDim Preserve vstrLastKeyOptSelectedGoBack(vlngMenuKeyOptCountGoBack)
            ReDim Preserve vstrLastMenuGrpIDSelectedGoBack(vlngMenuKeyOptCountGoBack)
            ReDim Preserve vstrLastKeyOptTypeSelectedGoBack(vlngMenuKeyOptCountGoBack)
            ReDim Preserve vstrLastModGroupIDSelectedGoBack(vlngMenuKeyOptCountGoBack)


            checkVar = 14

            ' The entry is written at count - 1, which is the old upper bound, so the top slot is
            ' always left empty. In the example above the new entry lands at index 3 and index 4
            ' stays blank.
            vstrLastMenuGrpIDSelectedGoBack(vlngMenuKeyOptCountGoBack - 1) = vMenuGrp
            vstrLastKeyOptSelectedGoBack(vlngMenuKeyOptCountGoBack - 1) = vstrKeyMod
            ' Entry type 2 marks this history step as a pixel combo push, as opposed to other step
            ' kinds stored in the same arrays.
            vstrLastKeyOptTypeSelectedGoBack(vlngMenuKeyOptCountGoBack - 1) = 2
            vstrLastModGroupIDSelectedGoBack(vlngMenuKeyOptCountGoBack - 1) = vstrGroupModifierIdItemSelected

            ' The breadcrumb is rebuilt from scratch on each push rather than appended to, so it
            ' always mirrors the go-back array.
            Me.lblHInfo14MenuSelections.Text = ""
            checkVar = 16
            Try
                ' The loop stops one short of UBound because the top slot is the empty spare left
                ' by the resize above.
                For vCntr = 0 To UBound(vstrLastKeyOptSelectedGoBack) - 1

                    ' Only non-blank keys are shown. Any exception inside the loop is swallowed by
                    ' the empty Catch, leaving the label as built so far.
                    If Not String.IsNullOrEmpty(vstrLastKeyOptSelectedGoBack(vCntr).ToString) And vstrLastKeyOptSelectedGoBack(vCntr).Trim <> "" Then
                        ' Each key is prefixed with », so keys A and B produce »A»B.
                        Me.lblHInfo14MenuSelections.Text = Me.lblHInfo14MenuSelections.Text.Trim & "»" & vstrLastKeyOptSelectedGoBack(vCntr)
                    End If

                Next vCntr
            Catch ex As Exception

            End Try

            checkVar = 18

            ' A new selection starts a fresh forward path: the forward arrays are reset to upper
            ' bound 1, discarding any steps that were undone earlier.
            vboolMenuKeyOptCountGoForwardStart = True

            ReDim vstrLastKeyOptSelectedGoForward(1)
            ReDim vstrLastMenuGrpIDSelectedGoForward(1)
            ReDim vstrLastKeyOptTypeSelectedGoForward(1)
            ReDim vstrLastModGroupIDSelectedGoForward(1)


        Catch ex As Exception

            ' The trailing number is checkVar, the last stage reached before the failure.
            MsgBox("Error #34234401, " & Err.Description & ". Please contact your system manager. " & checkVar)

        End Try

    End Sub
    ''Cycle Product Option with pixel Combo Modifier
    Public Sub CycleItemHasPixelCombo(ByVal apiProdLnkNo As String, ByVal apiProdCboId As String, ByVal _
    apiItemPriceMode As Double, ByVal apiFixedPrice As String, ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer)
        ''This code makes  a parent and child PixelCombo products 
        ''on the same screen .Parent products have ItemCodeChild and OptionIndexChild values -1
        ''Child Product have itemcodechild not equal to -1
        ''Parent Product has optionIndex Child not equal to -1 

        Try

            ' All pixel combo work in this method is limited to database type 1; for other types
            ' the call does nothing.
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then

                ''***Start of product with PixelCombo***

                If grpCtFrame24FC.Visible = False Then
                    grpCtFrame24FC.Visible = True
                End If

                ' The menu group is always "Menu". The link number and combo id are trimmed before
                ' they are pushed into navigation history.
                PushToolBarPixelCombo("Menu", apiProdLnkNo.Trim, apiProdCboId.Trim)


                ''Label Force Parent product 
                vSTRItemIDPixelCombo = apiProdLnkNo.Trim
                ' Only the link number and price mode are kept for later pricing of the parent;
                ' apiFixedPrice is not stored here.
                vDBLItemPriceModePixelCombo = apiItemPriceMode

                Me.lblHInfo18ForceQuestion.Text = "Combo:"
                Me.lblHInfo19ForceQuestion.Text = "Select option:"

                ' Each cycled combo raises the running counter that appears in the header, so the
                ' header shows position within m_vintQtyPixelCombo.
                vintQtyPixelComboCounter = vintQtyPixelComboCounter + 1

                ' Example: counter 2, total 3, choice counter 0 and 4 choices give "Combo:  ( 2
                ' From 3 )  Choice ( 0 From 4 )". FindItemHasPixelCombo sets the choice counter to
                ' 0 just before this call.
                Me.lblLabe268FCQuestionHdr.Text = "Combo:  ( " & vintQtyPixelComboCounter & " From " & m_vintQtyPixelCombo & " )" & "  Choice ( " & vintNumberPixelComboCounter & " " & _
                "From " & m_vintNumberChoicePixelCombo & " )"

                ' The divide button and its quantity box are hidden while a combo is being chosen.
                btnMenu36DivideFC.Enabled = False
                btnMenu36DivideFC.Visible = False
                txtqtyDivideFQ.Visible = False

            End If


        Catch ex As Exception

            MsgBox("Error #506168, " & Err.Description & ". Please contact your system manager. ")

        End Try

    End Sub


    ''' <summary>
    ''' Mirrors CycleItemHasPixelCombo for half-and-half items. It shows the same panel and pushes a
    ''' feature-code toolbar step, then takes its split counters from the feature-code count helpers
    ''' instead of from its own running counter.
    ''' </summary>
    Public Sub CycleItemHasPixelFeatureCode(ByVal apiProdCode As String, ByVal apiShiftOrdrPgeMod As String, ByVal apiItemPriceMode As Double, ByVal apiFixedPrice As String, ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer)
        '----------------Pixel Co Code -------------

        Try

            ' Like the combo variant, this acts only for database type 1.
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then

                ''***Start of product with Half & Half***

                If grpCtFrame24FC.Visible = False Then
                    grpCtFrame24FC.Visible = True
                End If

                ' The second argument is both pushed to the toolbar and kept in
                ' m_vstrQstnPixelFeatureCodeModID as the question's modifier id.
                PushToolBarPixelFeatureCode("Menu", apiProdCode.Trim, apiShiftOrdrPgeMod.Trim)


                ''Label Force Parent product 
                vSTRItemIDPixelFeatureCode = apiProdCode.Trim
                vDBLItemPriceModePixelFeatureCode = apiItemPriceMode
                m_vstrQstnPixelFeatureCodeModID = apiShiftOrdrPgeMod.Trim

                Me.lblHInfo18ForceQuestion.Text = "Half & Half:"
                Me.lblHInfo19ForceQuestion.Text = "Select option:"

                vintQtyPixelFeatureCodeCounter = vintQtyPixelFeatureCodeCounter + 1
                ' Type 1 is passed to both helpers, so the current split and the total are read
                ' from the same feature-code category.
                vintNumberPixelFeatureCodeCounter = GetFeatureCodeCountByType(1)
                m_vintNumberChoicePixelFeatureCode = GetFeatureCodeCountTotalByType(1)


                ' Example: current split 1 of 2 gives "Half & Half:  Split ( 1 of 2 )".
                ' vintQtyPixelFeatureCodeCounter is raised above but does not appear in this
                ' header.
                Me.lblLabe268FCQuestionHdr.Text = "Half & Half:  Split ( " & vintNumberPixelFeatureCodeCounter & " of " & m_vintNumberChoicePixelFeatureCode & " )"


                btnMenu36DivideFC.Enabled = False
                btnMenu36DivideFC.Visible = False
                txtqtyDivideFQ.Visible = False

            End If


        Catch ex As Exception

            MsgBox("Error #506168, " & Err.Description & ". Please contact your system manager. ")

        End Try

    End Sub

    ''Find if Category Selected is a PixelCombo. Called by FindItemHasQuestion Function
    ''Called by FindItemHasComboFreeOptionsOnSop Sub


    Public Sub FindItemHasPixelCombo(ByVal apiItemId As String, ByVal apiModifier As Integer, ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer)
        ''This code finds if a product in the ordering screen has PixelCombo attach.
        ''
        '             'apiModifier = 1 if its a main product 
        '              ' 2 for modifier 2


        Dim vstrSqlCmdPro2 As String = ""
        ' FindItemHasPixelCombo runs in four stages. It counts the item's combo definitions,
        ' updates the total-quantity counters, loads the item's combo entries into
        ' myCPixelComboItemList, and then cycles the entry at vintPixelComboQty. Each load stage
        ' uses the cached DataTable first and calls a stored procedure only when the cache yields
        ' no rows.
        Dim vstrSqlCmd As String = ""

        Dim sqlCmdFindCatHasMod_Pro2 As Odbc.OdbcCommand

        Dim objData As Odbc.OdbcDataReader
        Dim objData_Pro2 As Odbc.OdbcDataReader


        ' vintSrcPixelCombo is a progress code reported by every error message, so a failure can
        ' be traced to the stage that raised it.
        Dim vintSrcPixelCombo As Integer = Nothing
        Dim vstrItemCodeChild As String = ""
        Dim vstrOptionIndexChild As String = ""
        Dim vintPriceMode As Integer = 0
        Dim vdblFixedPrice As Double = 0.0
        ' Holds the list entry chosen in the last stage. It starts as an empty PxCombo so it is
        ' never Nothing.
        Dim myPxComboProc As New PxCombo

        ' Reset on each call; it becomes True only if the current item has definition rows in the
        ' cache or the database.
        vboolItemHasPixelCombo = False
        Dim vintItemHasPixelCombo As Integer = 0
        Dim vboolFindItemHasPixelCombo As Boolean = False

        Try

            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then

                vintSrcPixelCombo = 443
                Dim vDataRowVar As Data.DataRow()
                Dim vboolFoundRowVar As Boolean = False
                Dim vintCntr As Integer = 0
                Dim vintCount As Integer = 0

                '-----  FindItemHasPixzelCombo-------
                vintSrcPixelCombo = 3

                ''If there is data already fetch, there is no need to read again
                Try
                    ''For multi company add cpnyID

                    If pTypeMultiCpny = 1 Then

                        ' Quotes in the item id are doubled so the DataTable filter expression
                        ' stays valid. In multi-company mode the filter also matches CpnyID.
                        vDataRowVar = dtRtPxCb75804PixelComboItemDef_DT.Select("PrdLnkNo = '" & apiItemId.Trim.Replace("'", "''") & "' and CpnyID = " & pCpnyID)
                    Else

                        vDataRowVar = dtRtPxCb75804PixelComboItemDef_DT.Select("PrdLnkNo = '" & apiItemId.Trim.Replace("'", "''") & "'")
                    End If

                    vintSrcPixelCombo = 4

                    If (Not vDataRowVar Is Nothing) Then
                        Try
                            For vintCntr = 0 To (vDataRowVar.Length() - 1)

                                vintSrcPixelCombo = 7

                                ' ToString turns DBNull into an empty string, so rows whose
                                ' PrdLnkNo is null are not counted.
                                If Not String.IsNullOrEmpty(vDataRowVar(vintCntr).Item("PrdLnkNo").ToString()) Then
                                    vintSrcPixelCombo = 8
                                    vintCount = vintCount + 1
                                    vboolFoundRowVar = True

                                End If

                            Next
                        Catch ex As Exception

                            MsgBox("Error #22238, " & Err.Description & ". Please contact your system manager. " & vintSrcPixelCombo)
                        End Try

                        ' The cached count replaces vintPixelComboCount only when at least one row
                        ' matched; otherwise the stored procedure path below supplies it.
                        If vboolFoundRowVar = True Then

                            vintPixelComboCount = vintCount
                        End If

                    End If
                Catch ex As Exception

                    MsgBox("Error #614239, " & Err.Description & ". Please contact your system manager. " & vintSrcPixelCombo)

                End Try

                ' If neither the cache nor the procedure returns a row, vintPixelComboCount keeps
                ' the value left by an earlier call, because it is a form-level field not reset
                ' here.
                If vboolFoundRowVar = False Then

                    ''-------------------------------------------
                    ''Read the count from the database
                    ''-------------------------------------------
                    vStrSqlCmd = "{call SpGetSopPixelPosPrdCbodtRtPxCb75804SrcCountCpny(?,?)}"
                    ' The company variant takes two parameters and the plain one takes one. This
                    ' must match the parameters added below, which also depend on pTypeMultiCpny.
                    If pTypeMultiCpny <> 1 Then
                        vStrSqlCmd = "{call SpGetSopPixelPosPrdCbodtRtPxCb75804SrcCount(?)}"

                    End If

                    ' The count uses connection sqlConncnConEvviTix2, which is opened and closed
                    ' within this block.
                    Dim vCmdGetmwIdx As New Odbc.OdbcCommand(vStrSqlCmd, sqlConncnConEvviTix2)
                    vCmdGetmwIdx.CommandType = CommandType.StoredProcedure

                    Try

                        vCmdGetmwIdx.Parameters.Add("@PrdLnkNo", Odbc.OdbcType.NVarChar, 20).Value = apiItemId.Trim
                        If pTypeMultiCpny = 1 Then
                            vCmdGetmwIdx.Parameters.Add("@CpnyID", Odbc.OdbcType.Int).Value = pCpnyID

                        End If

                    Catch ex As Exception
                        MsgBox("Error #22240 " & Err.Description & ". Please contact your system manager.")
                    End Try

                    Try

                        sqlConncnConEvviTix2.Open()

                        objData = vCmdGetmwIdx.ExecuteReader
                        vintSrcPixelCombo = 4

                        If objData.HasRows Then
                            vintSrcPixelCombo = 9

                            ' If several rows come back, the last row's first column wins; a null
                            ' value sets the count to 0.
                            While objData.Read
                                If Not String.IsNullOrEmpty(objData.Item(0).ToString) Then
                                    vintPixelComboCount = CInt(objData.Item(0))

                                Else
                                    vintPixelComboCount = 0


                                End If

                            End While

                        End If
                        ' The connection is closed on the success path and also in the Catch, so a
                        ' failed read does not leave it open for the next call.
                        sqlConncnConEvviTix2.Close()

                    Catch ex As Exception

                        MsgBox("Error #22242 " & Err.Description & ". Please contact your system manager. " & vintSrcPixelCombo)

                        sqlConncnConEvviTix2.Close()
                    End Try

                End If
                vintSrcPixelCombo = 450

            End If

            '-----------------------------------------------------------------------_
            ''Quantity of Pixel Comboes Attached to a Same product
            ''There may be 2,3,4 pixelcombo combined with questions attached to a same product
            ''For Modifier 2 the Quantity from modifier 1 must be added to the consecutive modifier 
            ''----------------------------
            If apiModifier = 1 Then

                ''If there 1 or more (numeber greated than 0) pixelcombo to activate in this product
                If vintPixelComboCount > 0 Then

                    ''If the List is not empty 
                    ''Add the new quantity of items with Pixel to be activated 
                    If myCPixelComboItemList.Count > 0 Then

                        ' When the list already holds entries from earlier items, this item's
                        ' count is added to the running total. Example: total 2 plus a count of 3
                        ' gives 5, and the current index is kept.
                        m_vintQtyPixelCombo = m_vintQtyPixelCombo + vintPixelComboCount

                    Else

                        ''If the list is empty add the quantity of current items that has PXComb
                        m_vintQtyPixelCombo = vintPixelComboCount
                        ' An empty list means a fresh combo run, so the total restarts at this
                        ' item's count and the cycle index returns to the first entry.
                        vintPixelComboQty = 0
                    End If

                End If


            Else
                ''This is the Modifier 2 that is not in this sub
                'Empty the list 

                myCPixelComboItemList.Clear()

                ' Any apiModifier other than 1 drops earlier entries, so the total and index
                ' describe only this item.
                m_vintQtyPixelCombo = vintPixelComboCount
                vintPixelComboQty = 0

            End If

            ''------------------
            vintItemHasPixelCombo = 0
            ' vintItemHasPixelCombo counts the entries this call adds or matches, and it bounds
            ' the cycle index in the last stage.
            vintSrcPixelCombo = 4

            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then


                Dim vDataRowVar_Itm As Data.DataRow()
                Dim vboolFoundRowVar_Itm As Boolean = False
                Dim vintCntr_Itm As Integer = 0

                vintSrcPixelCombo = 3

                ''If there is data already fetch, there is no need to read again
                Try

                    If pTypeMultiCpny = 1 Then

                        ' Rows are sorted by seq, so list entries follow that order when they come
                        ' from the cache.
                        vDataRowVar_Itm = dtRtPxCb75805PixelComboItemDef_DT.Select("PrdLnkNo = '" & apiItemId.Trim.Replace("'", "''") & "' and CpnyID = " & pCpnyID, "seq")
                    Else
                        vDataRowVar_Itm = dtRtPxCb75805PixelComboItemDef_DT.Select("PrdLnkNo= '" & apiItemId.Trim.Replace("'", "''") & "'", "seq")

                    End If
                    vintSrcPixelCombo = 4

                    If (Not vDataRowVar_Itm Is Nothing) Then

                        ' Select never returns Nothing, so the flag is set only when at least one
                        ' cached row matches.
                        If vDataRowVar_Itm.Length() > 0 Then
                            vboolItemHasPixelCombo = True
                        End If
                        Try
                            For vintCntr_Itm = 0 To (vDataRowVar_Itm.Length() - 1)
                                vintSrcPixelCombo = 7

                                ' A row with a non-blank link number marks the item as found even
                                ' when its combo id is 0. This blocks the database fallback
                                ' without adding an entry.
                                If Not String.IsNullOrEmpty(vDataRowVar_Itm(vintCntr_Itm).Item("PrdLnkNo").ToString()) Then
                                    vintSrcPixelCombo = 8
                                    Dim vstrCboID_Itm As String = ""

                                    If Not String.IsNullOrEmpty(vDataRowVar_Itm(vintCntr_Itm).Item("PrdCboID").ToString()) Then
                                        vstrCboID_Itm = vDataRowVar_Itm(vintCntr_Itm).Item("PrdCboID").ToString().Trim
                                    End If
                                    vintSrcPixelCombo = 26
                                    ' Set for every non-blank row, before the PrdCboID check, so
                                    ' an item whose only rows have combo id 0 has this flag True
                                    ' but vintItemHasPixelCombo still 0. The last stage then skips
                                    ' cycling.
                                    vboolFindItemHasPixelCombo = True
                                    vintSrcPixelCombo = 28
                                    ' Only rows with a real combo id (neither blank nor "0")
                                    ' become list entries.
                                    If Not String.IsNullOrEmpty(vDataRowVar_Itm(vintCntr_Itm).Item("PrdCboID").ToString()) And (CStr(vDataRowVar_Itm(vintCntr_Itm).Item("PrdCboID").ToString()).Trim) <> "0" Then
                                        vintSrcPixelCombo = 29

                                        If Not String.IsNullOrEmpty(vDataRowVar_Itm(vintCntr_Itm).Item("itmcd").ToString()) Then
                                            vstrItemCodeChild = vDataRowVar_Itm(vintCntr_Itm).Item("itmcd").ToString().Trim
                                        Else
                                            vstrItemCodeChild = ""
                                        End If

                                        If Not String.IsNullOrEmpty(vDataRowVar_Itm(vintCntr_Itm).Item("OptIdx").ToString()) Then
                                            vstrOptionIndexChild = vDataRowVar_Itm(vintCntr_Itm).Item("OptIdx").ToString().Trim
                                        Else
                                            vstrOptionIndexChild = ""
                                        End If

                                        If Not String.IsNullOrEmpty(vDataRowVar_Itm(vintCntr_Itm).Item("PrcMd").ToString()) Then
                                            ' Blank price mode and fixed price default to 0, and
                                            ' blank child code or option index default to an empty
                                            ' string. Neither empty string equals "-1", so such
                                            ' entries match neither routing branch later.
                                            vintPriceMode = CInt(vDataRowVar_Itm(vintCntr_Itm).Item("PrcMd"))
                                        Else
                                            vintPriceMode = 0
                                        End If

                                        If Not String.IsNullOrEmpty(vDataRowVar_Itm(vintCntr_Itm).Item("FxPrc").ToString()) Then
                                            vdblFixedPrice = CDbl(vDataRowVar_Itm(vintCntr_Itm).Item("FxPrc"))
                                        Else
                                            vdblFixedPrice = 0
                                        End If

                                        ' A new entry starts with Proccessed False so the later
                                        ' flow can mark it once handled.
                                        Dim myPxCom As New PxCombo
                                        myPxCom.ProductCboID = vstrCboID_Itm
                                        myPxCom.ProductLnkCbNo = apiItemId.Trim
                                        myPxCom.ItemCodeChild = vstrItemCodeChild.Trim
                                        myPxCom.OptionIndexChild = vstrOptionIndexChild.Trim
                                        myPxCom.PriceMode = vintPriceMode
                                        myPxCom.FixedPrice = vdblFixedPrice
                                        myPxCom.Proccessed = False

                                        ' Whether a repeated definition is skipped depends on how
                                        ' PxCombo defines equality.
                                        If Not myCPixelComboItemList.Contains(myPxCom) Then
                                            myCPixelComboItemList.Add(myPxCom)
                                        End If

                                        ' This form-level flag is not reset in this method, so a
                                        ' True from an earlier item carries over.
                                        _vboolFindIfItemHasPixelCombo = True
                                        vintItemHasPixelCombo = vintItemHasPixelCombo + 1

                                    End If
                                    ' Any cached row with a non-blank link number skips the
                                    ' database read below.
                                    vboolFoundRowVar_Itm = True

                                End If

                            Next
                        Catch ex As Exception

                            MsgBox("Error #584252, " & Err.Description & ". Please contact your system manager. " & vintSrcPixelCombo)
                        End Try

                    End If
                Catch ex As Exception

                    MsgBox("Error #515256, " & Err.Description & ". Please contact your system manager. " & vintSrcPixelCombo)

                End Try

                ' The stored procedure is read only when the cache gave no usable rows for this
                ' item.
                If vboolFoundRowVar_Itm = False Then

                    ''----------------------------
                    ''Read ItemDef from the database
                    If pTypeMultiCpny = 1 Then
                        vstrSqlCmdPro2 = "{call spGetItmCatdtRtPxCb75805Src2Cpny (?,?)}"
                    Else
                        vstrSqlCmdPro2 = "{call spGetItmCatdtRtPxCb75805Src2 (?)}"
                    End If

                    ' Definitions use a separate connection, sqlConncnConEvviTix3, rather than the
                    ' one used for the count.
                    sqlCmdFindCatHasMod_Pro2 = New Odbc.OdbcCommand(vstrSqlCmdPro2, sqlConncnConEvviTix3)

                    sqlCmdFindCatHasMod_Pro2.CommandType = CommandType.StoredProcedure
                    Try
                        sqlCmdFindCatHasMod_Pro2.Parameters.Add("@PrdLnkNo", Odbc.OdbcType.NVarChar, 20).Value = apiItemId.Trim

                        If pTypeMultiCpny = 1 Then
                            sqlCmdFindCatHasMod_Pro2.Parameters.Add("@CpnyID", Odbc.OdbcType.Int).Value = pCpnyID

                        End If

                    Catch ex As Exception
                        ' A parameter failure logs the error and leaves the method, so nothing is
                        ' cycled for this item.
                        WriteLogFilesACD("logsec.log", "Error 3001, Creating parameter verify licensed. Please Contact your system manager." & ex.Message.ToString)
                        sqlConncnConEvviTix3.Close()

                        Exit Sub

                    End Try

                    Try

                        sqlConncnConEvviTix3.Open()

                        ''Here we read ItemDef table
                        objData_Pro2 = sqlCmdFindCatHasMod_Pro2.ExecuteReader

                        vintSrcPixelCombo = 3

                        ' Unlike the cache path, any returned row sets vboolItemHasPixelCombo,
                        ' even if its combo id is 0.
                        If objData_Pro2.HasRows Then
                            vboolItemHasPixelCombo = True

                            ' Each row is converted into a list entry using the same rules as the
                            ' cache loop above.
                            While objData_Pro2.Read
                                Dim vstrCboID As String = ""

                                If Not String.IsNullOrEmpty(objData_Pro2.Item("PrdCboID").ToString()) Then
                                    vstrCboID = objData_Pro2.Item("PrdCboID").ToString().Trim
                                End If

                                vboolFindItemHasPixelCombo = True

                                ' VB's And evaluates both sides, which is harmless here because
                                ' ToString on a DBNull field returns an empty string.
                                If Not String.IsNullOrEmpty(objData_Pro2.Item("PrdCboID").ToString()) And (CStr(objData_Pro2.Item("PrdCboID").ToString()).Trim) <> "0" Then
                                    If Not String.IsNullOrEmpty(objData_Pro2.Item("itmcd").ToString()) Then
                                        vstrItemCodeChild = objData_Pro2.Item("itmcd").ToString().Trim
                                    Else
                                        vstrItemCodeChild = ""
                                    End If

                                    If Not String.IsNullOrEmpty(objData_Pro2.Item("OptIdx").ToString()) Then
                                        vstrOptionIndexChild = objData_Pro2.Item("OptIdx").ToString().Trim
                                    Else
                                        vstrOptionIndexChild = ""
                                    End If

                                    If Not String.IsNullOrEmpty(objData_Pro2.Item("PrcMd").ToString()) Then
                                        vintPriceMode = CInt(objData_Pro2.Item("PrcMd"))
                                    Else
                                        vintPriceMode = 0
                                    End If

                                    If Not String.IsNullOrEmpty(objData_Pro2.Item("FxPrc").ToString()) Then
                                        vdblFixedPrice = CDbl(objData_Pro2.Item("FxPrc"))
                                    Else
                                        vdblFixedPrice = 0
                                    End If

                                    Dim myPxCom As New PxCombo
                                    myPxCom.ProductCboID = vstrCboID
                                    myPxCom.ProductLnkCbNo = apiItemId.Trim
                                    myPxCom.ItemCodeChild = vstrItemCodeChild.Trim
                                    myPxCom.OptionIndexChild = vstrOptionIndexChild.Trim
                                    myPxCom.PriceMode = vintPriceMode
                                    myPxCom.FixedPrice = vdblFixedPrice
                                    myPxCom.Proccessed = False

                                    If Not myCPixelComboItemList.Contains(myPxCom) Then
                                        myCPixelComboItemList.Add(myPxCom)
                                    End If

                                    _vboolFindIfItemHasPixelCombo = True
                                    vintItemHasPixelCombo = vintItemHasPixelCombo + 1

                                End If


                            End While

                        End If

                        ' The command is disposed and the connection closed on success; the Catch
                        ' does the same before leaving.
                        sqlCmdFindCatHasMod_Pro2.Dispose()
                        sqlConncnConEvviTix3.Close()
                    Catch ex As Exception

                        ' On a read failure the user is shown the progress code, the error is
                        ' logged, and the method returns without cycling.
                        MsgBox("Error #22244 " & Err.Description & ". Please contact your system manager. " & vintSrcPixelCombo)
                        '-----Manejo de errores
                        WriteLogFilesACD("logsec.log", "Error 1002, Trying to read licensed key. Please Contact your system manager." & ex.Message.ToString)
                        sqlConncnConEvviTix3.Close()
                        sqlCmdFindCatHasMod_Pro2.Dispose()
                        Exit Sub

                    End Try

                End If

            End If
            '----
            ''------------------------------------------------------------------
            ''If the item has pixel combos, cycle the selected one

            If vboolFindItemHasPixelCombo = True And vintItemHasPixelCombo > 0 Then

                ''-------------------Find Combo of Item id ---------------------------

                If vintPixelComboQty >= vintItemHasPixelCombo Then

                    ' Clamps the index to the last of this item's entries. Example: three entries
                    ' and an index of 5 give index 2. The clamp uses only this item's count, while
                    ' the list can also hold earlier items' entries when apiModifier is 1.
                    vintPixelComboQty = vintItemHasPixelCombo - 1
                End If

                ''The pixel combo is taken from the list of pixel
                ''comboes that are attached to a same product


                If myCPixelComboItemList(vintPixelComboQty).ProductLnkCbNo <> "" Then

                    ' The entry at the current index is the one cycled now; a blank link number on
                    ' that entry skips cycling.
                    myPxComboProc = myCPixelComboItemList(vintPixelComboQty)

                    ' Marks that a question is combined with a pixel combo whenever an entry was
                    ' added; the flag may already be True from a previous item.
                    If _vboolFindIfItemHasPixelCombo Then

                        _vboolFindItemHasQuestionCombinedWithPixelCmbo = True

                    End If

                    ' Signals the rest of the form that a combo-with-question run is in progress.
                    _vboolFindItemHasQuestionCombinedWithPixelCbo_Running = True

                    ' The choice counter restarts at 0 for each cycled entry, which the combo
                    ' header then shows.
                    vintNumberPixelComboCounter = 0

                    ''--------------------------
                    ''Parent product goes to the forced question, child product cycles the pixel combo

                    If myPxComboProc.ItemCodeChild.Trim = "-1" And myPxComboProc.OptionIndexChild.Trim <> "-1" Then
                        ' An entry with child code "-1" and a real option index goes to the
                        ' forced-question flow, carrying its price mode and fixed price. An entry
                        ' with both set to "-1", or with neither, matches no branch and is not
                        ' cycled.
                        FindItmHasForceQuestionFromCombo(myPxComboProc.ProductLnkCbNo.Trim, myPxComboProc.OptionIndexChild, myPxComboProc.PriceMode, myPxComboProc.FixedPrice, 0, pTypeMultiCpny, pCpnyID)
                    ElseIf myPxComboProc.ItemCodeChild.Trim <> "-1" And myPxComboProc.OptionIndexChild.Trim = "-1" Then

                        ''Put front of the main panel 
                        grpCtFrame24FC.BringToFront()
                        ' The panel is brought to the front and placed at the top-left of the form
                        ' before the combo choices are shown on it.
                        grpCtFrame24FC.Left = 5
                        grpCtFrame24FC.Top = 4
                        ' An entry with a real child code and option index "-1" is cycled as a
                        ' combo. The company arguments are passed on, but the toolbar push inside
                        ' uses the form's company setting.
                        CycleItemHasPixelCombo(myPxComboProc.ProductLnkCbNo.Trim, myPxComboProc.ProductCboID.Trim, myPxComboProc.PriceMode, myPxComboProc.FixedPrice, pTypeMultiCpny, pCpnyID)

                    End If

                End If

            End If

        Catch ex As Exception

            ' The trailing number is the progress code of the last stage reached.
            MsgBox("Error, " & Err.Description & ". Please contact your system manager. " & vintSrcPixelCombo)

        End Try


    End Sub


End Class
