' Queues and launches the forced-question and feature-code prompts for an item, and answers count
' queries about what has been queued. The forced-question path fills five parallel arrays at slot
' 0 and hands that slot to CycleItemHasForceQuestion. The feature-code path reads a numeric code
' and up to ten shift-page columns for the item. It tries the cached product DataTable first and
' otherwise an ODBC stored procedure. Each non-blank shift page becomes a pxFeatureCode entry in
' myPixelFeatureCodeList, and the first unprocessed entry is marked processed and passed to
' CycleItemHasPixelFeatureCode. The counting helpers read that list and
' myPixelForcedChoiceDefaultList, so their answers depend on what the feature-code path has queued
' and marked.
Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

#Region "ForceQuestionSection"

    ''' <summary>
    ''' Question IDs queued for forced-question prompting. The four arrays below are resized
    ''' together and read at the same index, so slot n of each describes one queued question.
    ''' </summary>
    Private vSTRArrayItemIDForceQuestion() As String
    ''' <summary>
    ''' Parent item for each queued question, passed to CycleItemHasForceQuestion together with the
    ''' question ID.
    ''' </summary>
    Private vSTRArrayParentIDForceQuestion() As String
    ''' <summary>
    ''' Price mode per queued question, stored as Double although it arrives as an Integer
    ''' parameter.
    ''' </summary>
    Private vdblArrayPriceModeForceQuestion() As Double
    ''' <summary>
    ''' Child item per slot. FindItmHasForceQuestionFromCombo writes the product link number here,
    ''' the same value it writes as the parent.
    ''' </summary>
    Private vSTRArrayItemChIDForceQuestion() As String
    ''' <summary>
    ''' Unique ID per slot. FindItmHasForceQuestionFromCombo always stores 0 here.
    ''' </summary>
    Private vLngArrayUniqIDForceQuestion() As Long

#End Region

#Region "PixelFeatureCodeCodeSection"

#End Region


#Region "ForceQuestionSection"

    ''' <summary>
    ''' Queues one forced question coming from a combo and opens it. The arrays are first resized to
    ''' upper bound 1. When apiModifier is 1 earlier contents are kept; otherwise the queue starts
    ''' fresh. Then, if ValidateCycleItemHasForceQuestion accepts the question ID, slot 0 is filled,
    ''' grpCtFrame24FC is shown and CycleItemHasForceQuestion runs for that slot. Any exception ends
    ''' the method silently, leaving whatever flags and arrays were already changed.
    ''' </summary>
    Public Sub FindItmHasForceQuestionFromCombo(ByVal apiItemIdPrdLnkNo As String, ByVal apiOptIdxQuestion As String, ByVal apiPriceMode As Integer, _
                                       ByVal apiFixedPrice As Double, ByVal apiModifier As Integer, _
                                       pTypeMultiCpny As Integer, _
                                       pCpnyID As Integer)

        ' Cleared first so the flag is False if the method throws early. It is set True further
        ' down even when no question ends up queued.
        vboolItemHasForceQuestion = False

        Dim UBArray As Integer = 0
        Dim vCounter As Integer = 0
        Dim vboolItemHastoAddMore As Boolean = False

        Dim ItemIdTemp As String = ""

        ItemIdTemp = ""

        Try

            ' Fixed at 1, so every ReDim below gives upper bound 1 (two slots) and every running
            ' total grows by exactly 1.
            vintForceQuestionCount = 1

            Dim i As Integer = 0

            ' apiModifier 1 adds to an existing queue. When the arrays already have an upper bound
            ' above 0 they are kept with ReDim Preserve and the total grows. For example, a fresh
            ' item sets m_vintForceQtyForceQuestion to 1, and two later modifier calls raise it to
            ' 3. Any other value starts a new queue.
            If apiModifier = 1 Then
                If vintForceQuestionCount > 0 Then
                    'Lets verify if we need to redimend the array
                    If UBound(vSTRArrayItemIDForceQuestion) > 0 Then
                        ReDim Preserve vSTRArrayItemIDForceQuestion(vintForceQuestionCount)
                        ReDim Preserve vdblArrayPriceModeForceQuestion(vintForceQuestionCount)
                        ReDim Preserve vSTRArrayParentIDForceQuestion(vintForceQuestionCount)
                        ReDim Preserve vSTRArrayItemChIDForceQuestion(vintForceQuestionCount)
                        ReDim Preserve vLngArrayUniqIDForceQuestion(vintForceQuestionCount)

                        m_vintForceQtyForceQuestion = m_vintForceQtyForceQuestion + vintForceQuestionCount
                    Else
                        ' Reached on the modifier path when the arrays have upper bound 0, so it
                        ' acts like a fresh start: the queue total becomes 1 and the display
                        ' position goes back to 0.
                        ReDim vSTRArrayItemIDForceQuestion(vintForceQuestionCount)
                        ReDim vdblArrayPriceModeForceQuestion(vintForceQuestionCount)
                        ReDim vSTRArrayParentIDForceQuestion(vintForceQuestionCount)
                        ReDim vSTRArrayItemChIDForceQuestion(vintForceQuestionCount)
                        ReDim vLngArrayUniqIDForceQuestion(vintForceQuestionCount)

                        m_vintForceQtyForceQuestion = vintForceQuestionCount
                        vintForceQuestionQty = 0

                    End If
                End If
            Else
                'Clean the array always is a new item or reset.
                ReDim vSTRArrayItemIDForceQuestion(vintForceQuestionCount)
                ReDim vdblArrayPriceModeForceQuestion(vintForceQuestionCount)
                ReDim vSTRArrayParentIDForceQuestion(vintForceQuestionCount)
                ReDim vSTRArrayItemChIDForceQuestion(vintForceQuestionCount)
                ReDim vLngArrayUniqIDForceQuestion(vintForceQuestionCount)

                ' UBound is 1 here, so the loop below sets only slot 0 to empty strings and zero.
                ' Slot 1 keeps the Nothing that ReDim leaves in string arrays, and the unique ID
                ' array already holds zeros from ReDim.
                UBArray = UBound(vSTRArrayItemIDForceQuestion)

                For i = 0 To UBArray - 1
                    vSTRArrayItemIDForceQuestion(i) = ""
                    vdblArrayPriceModeForceQuestion(i) = 0
                    vSTRArrayParentIDForceQuestion(i) = ""
                    vSTRArrayItemChIDForceQuestion(i) = ""
                Next

                m_vintForceQtyForceQuestion = vintForceQuestionCount
                vintForceQuestionQty = 0

            End If

            ' vCounter counts the slots filled in this call. It is the only queue length used by
            ' the cap and the display step below.
            vCounter = 0
            vboolItemHasForceQuestion = True
            ItemIdTemp = apiOptIdxQuestion.Trim

            'We will add all the items that it has the Force Question.
            If ValidateCycleItemHasForceQuestion(ItemIdTemp.Trim, _
                                            pTypeMultiCpny, _
                                            pCpnyID) = True Then

                ' Reached only when ValidateCycleItemHasForceQuestion returns True for the trimmed
                ' question ID. Otherwise vCounter stays 0 and nothing is shown.
                vboolItemHastoAddMore = True

                ' -1 marks no question. The validator may still pass, but no slot is written,
                ' vCounter stays 0 and the prompt is not opened.
                If apiOptIdxQuestion.Trim <> "-1" Then
                    ' Slot 0 is written even on the modifier path, so a question preserved there
                    ' from an earlier call is replaced by this one.
                    vSTRArrayItemIDForceQuestion(vCounter) = apiOptIdxQuestion.Trim
                    vLngArrayUniqIDForceQuestion(vCounter) = 0
                    vdblArrayPriceModeForceQuestion(vCounter) = apiPriceMode
                    vSTRArrayItemChIDForceQuestion(vCounter) = apiItemIdPrdLnkNo.Trim
                    vSTRArrayParentIDForceQuestion(vCounter) = apiItemIdPrdLnkNo.Trim

                    vCounter = vCounter + 1

                End If
            End If

            If vboolItemHastoAddMore = True And vCounter > 0 Then
                ' The position is capped at the last index queued, which is 0 here.
                If vintForceQuestionQty > vCounter - 1 Then
                    vintForceQuestionQty = vCounter - 1
                End If

                ' A blank question ID in the chosen slot stops here. Otherwise the frame is placed
                ' at 5,4 above other controls, and both choice counters are cleared so
                ' CycleItemHasForceQuestion starts counting from zero.
                If vSTRArrayItemIDForceQuestion(vintForceQuestionQty).Trim <> "" Then
                    grpCtFrame24FC.BringToFront()
                    grpCtFrame24FC.Left = 5
                    grpCtFrame24FC.Top = 4

                    vintNumberChoiceForceQuestionCounter = 0
                    vintFreeChoiceForceQuestionCounter = 0
                    'First I will need to find if the Item Has a Force Question.
                    CycleItemHasForceQuestion(vSTRArrayItemIDForceQuestion(vintForceQuestionQty).Trim, _
                                              vdblArrayPriceModeForceQuestion(vintForceQuestionQty),
                                              vSTRArrayParentIDForceQuestion(vintForceQuestionQty), _
                                              pTypeMultiCpny, _
                                              pCpnyID)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "PixelFeatureCodeSection"

    ''' <summary>
    ''' Collects the shift pages tied to an item's feature code and opens the first one not yet
    ''' processed. With apiModifier 1 the existing list is kept and its running total grows;
    ''' otherwise the list is cleared. When the working database type is 1, the code is read from
    ''' the cached product table, or from a stored procedure if no cached row gives a usable code.
    ''' Each non-blank shift page becomes a pxFeatureCode entry of type 1. Lookup errors show a
    ''' numbered message with the stage reached; errors elsewhere end the method silently.
    ''' </summary>
    Public Sub FindItemHasPixelFeatureCodeHH(apiItemId As String,
                                          apiModifier As Integer,
                                          pTypeMultiCpny As Integer,
                                          pCpnyID As Integer)

        Dim SQL As String = ""

        Dim rstLocItemsFtrCd As Odbc.OdbcDataReader

        ' Stage marker appended to the error message boxes, so a report shows how far the lookup
        ' got: 3 before a query, 4 after the cache select, 7 when a row is read, 8 after its item
        ' code passed.
        Dim vstrReturnMsgBoxFromSource As Integer = 0
        Dim vboolItemHastoAddMore As Boolean = False
        Dim vCounter As Integer = 0

        Dim mainClass As New pxFeatureCode

        vboolItemHasPixelFeatureCode = False

        ' In the cache path this counts queued shift pages. In the stored-procedure path it counts
        ' rows with a non-empty item code. Either way it later caps the display position.
        Dim vintCounterSwitch As Integer = 0
        Dim vSTRPrpcShiftPage As String = ""
        Dim vSTRPrpcRptCtgModi As String = ""
        vSTRPrpcShiftPage = ""

        Dim vSTRFirstLetterFtrCode As Integer = 0
        Dim vSTROtherLetterFtrCode As Integer = 0
        Dim vintFindLocFirstSwChar As Integer = 0
        Dim vSTRLoopFieldName As String = ""
        Dim vintQtyItemHasPixelFeatureCode As Integer = 0

        'We need to know if this item come from a combo if so we need to not clean both array.

        Try
            ' vintPixelFeatureCodeCount still holds the value left by the previous call, normally
            ' the number of shift pages that call found. With modifier 1 the running total
            ' therefore adds the previous item's page count, and nothing changes when that count
            ' is 0.
            If apiModifier = 1 Then
                If vintPixelFeatureCodeCount > 0 Then
                    If myPixelFeatureCodeList.Count > 0 Then
                        m_vintQtyPixelFeatureCode = m_vintQtyPixelFeatureCode + vintPixelFeatureCodeCount
                    Else
                        m_vintQtyPixelFeatureCode = vintPixelFeatureCodeCount

                        vintPixelFeatureCodeQty = 0
                    End If
                End If

            Else
                'Clean the array always is a new item or reset.
                myPixelFeatureCodeList.Clear()
                m_vintQtyPixelFeatureCode = vintPixelFeatureCodeCount
                vintPixelFeatureCodeQty = 0
            End If

            vintCounterSwitch = 0

            vstrReturnMsgBoxFromSource = 4

            ' Any other database type skips both lookups, so only entries already in the list can
            ' be shown.
            If EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                Dim vboolFoundFrom42151 As Boolean = False
                Dim vintContFound42151 As Integer = 0
                Dim vdataRows42151 As DataRow()

                vstrReturnMsgBoxFromSource = 3

                Try
                    If pTypeMultiCpny = 1 Then
                        ' Single quotes in the item code are doubled so the DataTable filter
                        ' string stays valid. Rows come back ordered by id and, for multi-company
                        ' use, are limited to pCpnyID.
                        vdataRows42151 = EvviTixVariables.dtRtLitm75101Products_DT.Select("itmcd = '" & apiItemId.Trim().Replace("'", "''") & "' and ftrdCde is not null and CpnyID = " & pCpnyID, "id")
                    Else
                        vdataRows42151 = EvviTixVariables.dtRtLitm75101Products_DT.Select("itmcd= '" & apiItemId.Trim().Replace("'", "''") & "' and ftrdCde is not null ", "id")
                    End If

                    vstrReturnMsgBoxFromSource = 4

                    ' DataTable.Select returns an empty array rather than Nothing when no row
                    ' matches; the flag then stays False.
                    If vdataRows42151 Is Nothing OrElse vdataRows42151.Length = 0 Then
                    Else
                        vboolItemHasPixelFeatureCode = True
                        Try
                            For vintContFound42151 = 0 To vdataRows42151.Length - 1
                                vstrReturnMsgBoxFromSource = 7

                                If Not String.IsNullOrEmpty(vdataRows42151(vintContFound42151)("itmcd").ToString()) Then
                                    vstrReturnMsgBoxFromSource = 8

                                    If Not String.IsNullOrEmpty(vdataRows42151(vintContFound42151)("ftrdCde").ToString()) Then
                                        ' The cast throws on a non-numeric code. That ends the row
                                        ' loop and shows error 584262.
                                        vSTRFirstLetterFtrCode = CType(vdataRows42151(vintContFound42151)("ftrdCde"), Integer)
                                    Else
                                        vSTRFirstLetterFtrCode = 0
                                    End If

                                    ' Only codes whose first digit is 2 are used. The last digit
                                    ' becomes m_vdblForcedChoiceQuantityDiv, so 205 gives 5 and
                                    ' 210 gives 0. A code such as 25 also sets it to 5, but it
                                    ' falls to Case Else below and queues no page.
                                    If vSTRFirstLetterFtrCode <> 0 And Strings.Left(vSTRFirstLetterFtrCode.ToString().Trim(), 1) = "2" Then
                                        Try
                                            vSTROtherLetterFtrCode = CType(Strings.Right(vSTRFirstLetterFtrCode.ToString().Trim(), 1), Integer)
                                            m_vdblForcedChoiceQuantityDiv = vSTROtherLetterFtrCode
                                        Catch ex As Exception

                                        End Try
                                        ' Codes 202 to 210 set how many shift columns to read,
                                        ' which is the code minus 200; for example, 205 reads
                                        ' shft1 through shft5. Any other code gives -1 and queues
                                        ' nothing.
                                        Select Case vSTRFirstLetterFtrCode
                                            Case 202
                                                vintFindLocFirstSwChar = 2
                                            Case 203
                                                vintFindLocFirstSwChar = 3
                                            Case 204
                                                vintFindLocFirstSwChar = 4
                                            Case 205
                                                vintFindLocFirstSwChar = 5
                                            Case 206
                                                vintFindLocFirstSwChar = 6
                                            Case 207
                                                vintFindLocFirstSwChar = 7
                                            Case 208
                                                vintFindLocFirstSwChar = 8
                                            Case 209
                                                vintFindLocFirstSwChar = 9
                                            Case 210
                                                vintFindLocFirstSwChar = 10
                                            Case Else
                                                vintFindLocFirstSwChar = -1
                                        End Select

                                        If vintFindLocFirstSwChar <> -1 Then
                                            For ContLoop1 As Integer = 1 To vintFindLocFirstSwChar
                                                vSTRLoopFieldName = "shft" + ContLoop1.ToString()

                                                ' Blank columns are skipped. A code of 205 with only
                                                ' shft1 and shft3 filled therefore queues two
                                                ' entries.
                                                If Not String.IsNullOrEmpty(vdataRows42151(vintContFound42151)(vSTRLoopFieldName).ToString()) Then
                                                    vSTRPrpcShiftPage = vdataRows42151(vintContFound42151)(vSTRLoopFieldName).ToString().Trim()
                                                Else
                                                    vSTRPrpcShiftPage = ""
                                                End If

                                                If vSTRPrpcShiftPage.Trim() <> "" Then


                                                    ' usrdf1 becomes the report category unless it is
                                                    ' empty or 0, in which case the entry gets a blank
                                                    ' category.
                                                    If Not String.IsNullOrEmpty(vdataRows42151(vintContFound42151)("usrdf1").ToString()) And vdataRows42151(vintContFound42151)("usrdf1").ToString().Trim() <> "0" And vdataRows42151(vintContFound42151)("usrdf1").ToString().Trim() <> "" Then
                                                        vSTRPrpcRptCtgModi = vdataRows42151(vintContFound42151)("usrdf1").ToString().Trim()
                                                    Else
                                                        vSTRPrpcRptCtgModi = ""
                                                    End If

                                                    Dim child As New pxFeatureCode
                                                    child.productCode = apiItemId.Trim
                                                    child.shiftPageMod = vSTRPrpcShiftPage.Trim
                                                    child.reportCatMod = vSTRPrpcRptCtgModi.Trim
                                                    child.shiftPageType = 1
                                                    child.proccessed = False

                                                    ' Duplicates are judged by the equality
                                                    ' pxFeatureCode provides. The counters below grow
                                                    ' even when the entry is not added.
                                                    If (Not myPixelFeatureCodeList.Contains(child)) Then
                                                        myPixelFeatureCodeList.Add(child)
                                                    End If

                                                    vintQtyItemHasPixelFeatureCode = vintQtyItemHasPixelFeatureCode + 1
                                                    _vboolFindItemHasPixelFeatureCode = True

                                                    vintCounterSwitch = vintCounterSwitch + 1
                                                End If
                                            Next

                                            ' Set for any row with a code from 202 to 210, even
                                            ' when every shift column was blank. That alone is
                                            ' enough to skip the stored-procedure lookup.
                                            vboolFoundFrom42151 = True
                                        End If
                                    End If
                                End If
                            Next
                        Catch ex As Exception
                            MsgBox("Error #584262, " & Err.Description & ". Please contact your system manager. " & vstrReturnMsgBoxFromSource)
                        End Try
                    End If
                Catch ex As Exception
                    MsgBox("Error #515236, " & Err.Description & ". Please contact your system manager. " & vstrReturnMsgBoxFromSource)
                End Try

                ' The stored procedure is queried only when no cached row had a code from 202 to
                ' 210, which includes the case where the cache select threw.
                If vboolFoundFrom42151 = False Then
                    If pTypeMultiCpny = 1 Then
                        SQL = "{call spGetSQLdtRtlitm75101srcInf2Cpny (?,?)}"
                    Else
                        SQL = "{call spGetSQLdtRtlitm75101srcInf2 (?)}"
                    End If

                    ' The command runs on sqlConncnConEvviTix3. That connection is opened just
                    ' before the reader and closed after it, on both the success and the failure
                    ' path.
                    Dim odbcCmd3 As New Odbc.OdbcCommand(SQL, ModuloConexion.sqlConncnConEvviTix3)

                    odbcCmd3.CommandType = CommandType.StoredProcedure

                    Try
                        ' Add @itmcd parameter.
                        odbcCmd3.Parameters.Add("@itmcd", Odbc.OdbcType.NVarChar, 20).Value = apiItemId.Trim
                        ' The company ID is a second positional parameter. It is added only for
                        ' the multi-company procedure, matching that procedure's two placeholders.
                        If pTypeMultiCpny = 1 Then
                            odbcCmd3.Parameters.Add("@CpnyID", Odbc.OdbcType.Int).Value = pCpnyID
                        End If
                    Catch ex As Exception
                        ' A parameter failure is only logged, and the method returns before the
                        ' list is examined, so nothing is shown.
                        Call WriteLogFilesACD("logsec.log", "Error 3001, Creating parameter verify licensed. Please Contact your system manager." & ex.Message.ToString())
                        ModuloConexion.sqlConncnConEvviTix3.Close()
                        Exit Sub
                    End Try

                    'Define working source
                    Try
                        ModuloConexion.sqlConncnConEvviTix3.Open()

                        rstLocItemsFtrCd = odbcCmd3.ExecuteReader

                        vstrReturnMsgBoxFromSource = 3

                        If rstLocItemsFtrCd.HasRows Then
                            vboolItemHasPixelFeatureCode = True
                            While rstLocItemsFtrCd.Read()
                                If Not String.IsNullOrEmpty(rstLocItemsFtrCd("itmcd").ToString()) Then
                                    If Not String.IsNullOrEmpty(rstLocItemsFtrCd("ftrdCde").ToString()) Then
                                        vSTRFirstLetterFtrCode = CType(rstLocItemsFtrCd("ftrdCde"), Integer)
                                    Else
                                        vSTRFirstLetterFtrCode = 0
                                    End If
                                    ' Same rule as the cache path: the code must start with 2.
                                    ' Here its last digit is stored in vintPixelFeatureCodeCount
                                    ' rather than in m_vdblForcedChoiceQuantityDiv.
                                    If vSTRFirstLetterFtrCode <> 0 And Strings.Left(vSTRFirstLetterFtrCode.ToString().Trim(), 1) = 2 Then

                                        Try
                                            vSTROtherLetterFtrCode = CType(Strings.Right(vSTRFirstLetterFtrCode.ToString().Trim(), 1), Integer)
                                            vintPixelFeatureCodeCount = vSTROtherLetterFtrCode
                                        Catch ex As Exception

                                        End Try

                                        Select Case vSTRFirstLetterFtrCode
                                            Case 202
                                                vintFindLocFirstSwChar = 2
                                            Case 203
                                                vintFindLocFirstSwChar = 3
                                            Case 204
                                                vintFindLocFirstSwChar = 4
                                            Case 205
                                                vintFindLocFirstSwChar = 5
                                            Case 206
                                                vintFindLocFirstSwChar = 6
                                            Case 207
                                                vintFindLocFirstSwChar = 7
                                            Case 208
                                                vintFindLocFirstSwChar = 8
                                            Case 209
                                                vintFindLocFirstSwChar = 9
                                            Case 210
                                                vintFindLocFirstSwChar = 10
                                            Case Else
                                                vintFindLocFirstSwChar = -1
                                        End Select

                                        If vintFindLocFirstSwChar <> -1 Then
                                            For ContLoop1 As Integer = 1 To vintFindLocFirstSwChar
                                                vSTRLoopFieldName = "shft" + ContLoop1.ToString()

                                                If Not String.IsNullOrEmpty(rstLocItemsFtrCd(vSTRLoopFieldName).ToString()) Then
                                                    vSTRPrpcShiftPage = rstLocItemsFtrCd(vSTRLoopFieldName).ToString().Trim()
                                                Else
                                                    vSTRPrpcShiftPage = ""
                                                End If

                                                If vSTRPrpcShiftPage.Trim() <> "" Then


                                                    ' The category comes from PrdCboID. It is used only
                                                    ' when PrdCboID is non-empty and usrdf1 is neither
                                                    ' blank nor 0.
                                                    If Not String.IsNullOrEmpty(rstLocItemsFtrCd("PrdCboID").ToString()) And rstLocItemsFtrCd("usrdf1").ToString().Trim() <> "0" And rstLocItemsFtrCd("usrdf1").ToString().Trim() <> "" Then
                                                        vSTRPrpcRptCtgModi = rstLocItemsFtrCd("PrdCboID").ToString().Trim()
                                                    Else
                                                        vSTRPrpcRptCtgModi = ""
                                                    End If


                                                    Dim child As New pxFeatureCode
                                                    child.productCode = apiItemId.Trim
                                                    child.shiftPageMod = vSTRPrpcShiftPage.Trim
                                                    child.reportCatMod = vSTRPrpcRptCtgModi.Trim
                                                    child.shiftPageType = 1
                                                    child.proccessed = False

                                                    If (Not myPixelFeatureCodeList.Contains(child)) Then
                                                        myPixelFeatureCodeList.Add(child)
                                                    End If

                                                    vintQtyItemHasPixelFeatureCode = vintQtyItemHasPixelFeatureCode + 1
                                                    _vboolFindItemHasPixelFeatureCode = True

                                                End If
                                            Next
                                        End If
                                    End If
                                    ' Counted once per row with an item code, whether or not that
                                    ' row queued a page.
                                    vintCounterSwitch = vintCounterSwitch + 1
                                End If
                            End While
                        End If
                        odbcCmd3.Dispose()
                        ModuloConexion.sqlConncnConEvviTix3.Close()
                    Catch ex As Exception
                        ' A query failure shows error 22244, logs it, closes the connection and
                        ' returns before the list is examined.
                        MsgBox("Error #22244 " & Err.Description & ". Please contact your system manager. " & vstrReturnMsgBoxFromSource)
                        Call WriteLogFilesACD("logsec.log", "Error 1002, Trying to read licensed key. Please Contact your system manager." & ex.Message.ToString())
                        ModuloConexion.sqlConncnConEvviTix3.Close()
                        odbcCmd3.Dispose()
                        Exit Sub
                    End Try
                End If

            End If

            ' From here vintPixelFeatureCodeCount holds the pages counted in this call. The next
            ' modifier call adds this value to the running total.
            vintPixelFeatureCodeCount = vintQtyItemHasPixelFeatureCode
            'Fill the array matrix.
            'We need to check if the array has been updated and the item is still on the list
            If myPixelFeatureCodeList.Count > 0 Then
                ' The display position cannot exceed vintCounterSwitch. For example, a position of
                ' 4 after a call that counted 2 becomes 2.
                If vintPixelFeatureCodeQty > vintCounterSwitch Then
                    vintPixelFeatureCodeQty = vintCounterSwitch
                End If

                'First traversal the arraylist from the last count had proccessed item
                'If we have reach the end of the list this will find if is other items
                'to display
                'work with master item, it should be the first one then all child items PLU related
                For i As Integer = 0 To myPixelFeatureCodeList.Count - 1
                    ' The first entry still marked unprocessed is chosen, so entries kept from an
                    ' earlier modifier call are shown before new ones. With three entries where
                    ' the first two are processed, index 2 is chosen.
                    If myPixelFeatureCodeList.Item(i).proccessed = False Then
                        vboolItemHastoAddMore = True
                        vCounter = i
                        Exit For
                    End If
                Next

                'If we have a new item to proccess, is it an
                'item or choice proccess a new choice and default choice
                If (vboolItemHastoAddMore = True) Then
                    vboolItemHastoAddMore = False

                    mainClass = myPixelFeatureCodeList.Item(vCounter)

                    ' This method only ever sets the combined flag to True and never clears it.
                    If _vboolFindItemHasPixelFeatureCode Then
                        _vboolFindItemHasQuestionCombinedWithPixelFeatureCode = True
                    End If

                    _vboolFindItemHasQuestionCombinedWithPixelFeatureCode_Running = True 'this one is for close the question group box and not other one
                    vintNumberPixelFeatureCodeCounter = 0

                    ' The running total is reset to 1. The choice count is the last digit of the
                    ' last code parsed in this call, or 0 when no code was parsed.
                    m_vintQtyPixelFeatureCode = 1

                    m_vintNumberChoicePixelFeatureCode = vSTROtherLetterFtrCode

                    If (mainClass.shiftPageMod.Trim() <> "") Then
                        'Lets fill the parent controls. OR first attack the child object
                        grpCtFrame24FC.BringToFront()
                        grpCtFrame24FC.Left = 5
                        grpCtFrame24FC.Top = 4

                        ' The entry is marked processed before CycleItemHasPixelFeatureCode runs,
                        ' so the next pass through this selection picks the following entry. An
                        ' entry with a blank shift page is never marked and would be picked again
                        ' each time.
                        myPixelFeatureCodeList.Item(vCounter).proccessed = True
                        'get default forced choice for the first shift page
                        m_vboolForcedChoiceHasDefaultOptions = False

                        'Now we call the CycleItemHasPixelFeatureCode to proccess the child item /  first page
                        'ShiftPage is == to the forcedchoice in the object
                        CycleItemHasPixelFeatureCode(mainClass.productCode.Trim, mainClass.shiftPageMod.Trim, 1, 0, pTypeMultiCpny, pCpnyID)
                    End If
                End If
            End If
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Reports whether the item has any feature code whose first digit is 2, using the same two
    ''' lookups as FindItemHasPixelFeatureCodeHH without queueing anything. vboolFoundFrom42151 is
    ''' never set here, so with database type 1 the stored procedure always runs after the cache
    ''' check. A qualifying row from either source makes the result True. Other database types
    ''' return False.
    ''' </summary>
    Public Function CheckIfItemHasPixelFeatureCodeHH(apiItemId As String, _
                                                   pTypeMultiCpny As Boolean, _
                                                   pCpnyID As Integer) As Boolean

        Dim SQL As String = ""

        Dim rstLocItemsFtrCd As Odbc.OdbcDataReader

        Dim vstrReturnMsgBoxFromSource As Integer = 0

        Dim vSTRFirstLetterFtrCode As Integer = 0

        Dim vboolItemHasFeatureCode As Boolean = False

        Try

            vstrReturnMsgBoxFromSource = 4

            If EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                Dim vboolFoundFrom42151 As Boolean = False
                Dim vintContFound42151 As Integer = 0
                Dim vdataRows42151 As DataRow()

                vstrReturnMsgBoxFromSource = 3

                Try
                    If pTypeMultiCpny Then
                        vdataRows42151 = EvviTixVariables.dtRtLitm75101Products_DT.Select("itmcd = '" & apiItemId.Trim().Replace("'", "''") & "' and ftrdCde is not null and CpnyID = " & pCpnyID, "id")
                    Else
                        vdataRows42151 = EvviTixVariables.dtRtLitm75101Products_DT.Select("itmcd= '" & apiItemId.Trim().Replace("'", "''") & "' and ftrdCde is not null ", "id")
                    End If

                    vstrReturnMsgBoxFromSource = 4

                    ' The cache loop stops at the first qualifying code. A non-numeric code
                    ' throws, shows error 584262 and ends the loop, keeping the result found so
                    ' far.
                    If vdataRows42151 Is Nothing Then
                    Else
                        Try
                            For vintContFound42151 = 0 To vdataRows42151.Length - 1
                                vstrReturnMsgBoxFromSource = 7

                                If Not String.IsNullOrEmpty(vdataRows42151(vintContFound42151)("itmcd").ToString()) Then
                                    vstrReturnMsgBoxFromSource = 8

                                    If Not String.IsNullOrEmpty(vdataRows42151(vintContFound42151)("ftrdCde").ToString()) Then
                                        vSTRFirstLetterFtrCode = CType(vdataRows42151(vintContFound42151)("ftrdCde"), Integer)
                                    Else
                                        vSTRFirstLetterFtrCode = 0
                                    End If

                                    If vSTRFirstLetterFtrCode <> 0 And Strings.Left(vSTRFirstLetterFtrCode.ToString().Trim(), 1) = "2" Then
                                        vboolItemHasFeatureCode = True
                                        Exit For
                                    End If
                                End If
                            Next
                        Catch ex As Exception
                            MsgBox("Error #584262, " & Err.Description & ". Please contact your system manager. " & vstrReturnMsgBoxFromSource)
                        End Try
                    End If
                Catch ex As Exception
                    MsgBox("Error #515236, " & Err.Description & ". Please contact your system manager. " & vstrReturnMsgBoxFromSource)
                End Try

                If vboolFoundFrom42151 = False Then
                    If pTypeMultiCpny Then
                        SQL = "{call spGetSQLdtRtlitm75101srcInf2Cpny (?,?)}"
                    Else
                        SQL = "{call spGetSQLdtRtlitm75101srcInf2 (?)}"
                    End If

                    Dim odbcCmd3 As New Odbc.OdbcCommand(SQL, ModuloConexion.sqlConncnConEvviTix3)

                    odbcCmd3.CommandType = CommandType.StoredProcedure

                    Try
                        ' Add @itmcd parameter.
                        odbcCmd3.Parameters.Add("@itmcd", Odbc.OdbcType.NVarChar, 20).Value = apiItemId.Trim
                        If pTypeMultiCpny Then
                            odbcCmd3.Parameters.Add("@CpnyID", Odbc.OdbcType.Int).Value = pCpnyID
                        End If
                    Catch ex As Exception
                        ' A parameter failure is logged and the function exits. Exit Function
                        ' returns the default False here, even when the cache lookup already found
                        ' a code.
                        Call WriteLogFilesACD("logsec.log", "Error 3001, Creating parameter verify licensed. Please Contact your system manager." & ex.Message.ToString())
                        ModuloConexion.sqlConncnConEvviTix3.Close()
                        Exit Function
                    End Try

                    'Define working source
                    Try
                        ModuloConexion.sqlConncnConEvviTix3.Open()

                        rstLocItemsFtrCd = odbcCmd3.ExecuteReader

                        vstrReturnMsgBoxFromSource = 3

                        If rstLocItemsFtrCd.HasRows Then
                            While rstLocItemsFtrCd.Read()
                                If Not String.IsNullOrEmpty(rstLocItemsFtrCd("itmcd").ToString()) Then
                                    If Not String.IsNullOrEmpty(rstLocItemsFtrCd("ftrdCde").ToString()) Then
                                        vSTRFirstLetterFtrCode = CType(rstLocItemsFtrCd("ftrdCde"), Integer)
                                    Else
                                        vSTRFirstLetterFtrCode = 0
                                    End If
                                    If vSTRFirstLetterFtrCode <> 0 And Strings.Left(vSTRFirstLetterFtrCode.ToString().Trim(), 1) = 2 Then
                                        vboolItemHasFeatureCode = True
                                    End If
                                End If
                            End While
                        End If

                        odbcCmd3.Dispose()
                        ModuloConexion.sqlConncnConEvviTix3.Close()
                    Catch ex As Exception
                        ' A query failure likewise returns False, discarding any True already
                        ' found in the cache.
                        MsgBox("Error #22244 " & Err.Description & ". Please contact your system manager. " & vstrReturnMsgBoxFromSource)
                        ModuloConexion.sqlConncnConEvviTix3.Close()
                        odbcCmd3.Dispose()
                        Exit Function
                    End Try
                End If
            End If
        Catch ex As Exception

        End Try

        ' Reached on success or after a swallowed outer exception, and returns whatever was found
        ' before that point.
        CheckIfItemHasPixelFeatureCodeHH = vboolItemHasFeatureCode

    End Function

    ''' <summary>
    ''' Counts queued entries of the given shift-page type, processed or not. Every entry queued in
    ''' this file has type 1, and an empty list gives 0.
    ''' </summary>
    Public Function GetFeatureCodeCountTotalByType(ByVal ptype As Integer) As Integer
        Dim resp As Integer = 0
        Try
            If (myPixelFeatureCodeList.Count > 0) Then
                For i As Integer = 0 To myPixelFeatureCodeList.Count - 1
                    If (myPixelFeatureCodeList.Item(i).shiftPageType = ptype) Then
                        resp = resp + 1
                    End If
                Next
            End If
        Catch ex As Exception
        End Try
        Return resp
    End Function

    ''' <summary>
    ''' Counts entries already marked processed, such as those FindItemHasPixelFeatureCodeHH has
    ''' handed to CycleItemHasPixelFeatureCode.
    ''' </summary>
    Public Function GetFeatureCodeCount() As Integer
        Dim resp As Integer = 0
        Try
            If (myPixelFeatureCodeList.Count > 0) Then
                For i As Integer = 0 To myPixelFeatureCodeList.Count - 1
                    If (myPixelFeatureCodeList.Item(i).proccessed = True) Then
                        resp = resp + 1
                    End If
                Next
            End If
        Catch ex As Exception
        End Try
        Return resp
    End Function

    ''' <summary>
    ''' Counts processed entries of one type. Subtracting this from GetFeatureCodeCountTotalByType
    ''' gives how many of that type are left; for example, 3 total with 1 processed leaves 2.
    ''' </summary>
    Public Function GetFeatureCodeCountByType(ByVal pType As Integer) As Integer
        Dim resp As Integer = 0
        Try
            If (myPixelFeatureCodeList.Count > 0) Then
                For i As Integer = 0 To myPixelFeatureCodeList.Count - 1
                    If (myPixelFeatureCodeList.Item(i).shiftPageType = pType) Then
                        If (myPixelFeatureCodeList.Item(i).proccessed = True) Then
                            resp = resp + 1
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
        End Try
        Return resp
    End Function


    ''' <summary>
    ''' Looks for a default forced-choice entry matching both the child item code and the question
    ''' ID, ignoring surrounding spaces, and stops at the first match. An exception, such as a field
    ''' being Nothing, ends the search with the result reached so far.
    ''' </summary>
    Public Function CheckIfForcedDefaultItemFCExist(ByVal pItemCode As String, ByVal pForceChoice As String) As Boolean
        Dim resp As Boolean = False

        Try
            If (myPixelForcedChoiceDefaultList.Count > 0) Then
                For i As Integer = 0 To myPixelForcedChoiceDefaultList.Count - 1
                    If myPixelForcedChoiceDefaultList.Item(i).ItemCodeChild.Trim = pItemCode.Trim And myPixelForcedChoiceDefaultList.Item(i).QuestionID.Trim = pForceChoice.Trim Then
                        resp = True
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
        End Try

        CheckIfForcedDefaultItemFCExist = resp
    End Function

    ''' <summary>
    ''' Counts default forced-choice entries whose AddRemove is 1. Entries with any other value are
    ''' not counted, and an empty list gives 0.
    ''' </summary>
    Public Function GetForcedDefaultTotalToADD() As Integer
        Dim resp As Integer = 0

        Try
            If (myPixelForcedChoiceDefaultList.Count > 0) Then
                For i As Integer = 0 To myPixelForcedChoiceDefaultList.Count - 1
                    If myPixelForcedChoiceDefaultList.Item(i).AddRemove = 1 Then
                        resp = resp + 1
                    End If
                Next
            End If
        Catch ex As Exception
        End Try

        GetForcedDefaultTotalToADD = resp
    End Function

#End Region

End Class
