Imports System.Data.OleDb
Imports System
Imports System.Windows.Forms
Imports System.IO
Imports System.ComponentModel
Imports AxVAXSIPUSERAGENTOCXLib
Imports System.Xml.XPath
Imports System.Data
Imports NAudio.CoreAudioApi

Imports VB = Microsoft.VisualBasic
Imports System.Text.RegularExpressions
Imports System.Text.Encoding

Partial Public Class frmLanneRo
#Region ".NET declareations"
    Inherits System.Windows.Forms.Form
#End Region
#Region "FindItemHasForceQuestionNewPOS"
    'FindItemHasForceQuestionNewPOS
    Sub FindItemHasForceQuestionNewPOS(ByVal apiItemId As String, ByVal apiModifier As Integer, ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer)
        ' This method counts and loads the mandatory follow-up questions for apiItemId into five
        ' parallel ForceQuestion arrays, then opens the question panel for the entry at
        ' vintForceQuestionQty. Index i in every array describes the same pending question, so the
        ' five arrays must always be resized together. Most errors are shown or logged and then
        ' swallowed. Any other failure is shown by the outer Catch and ends the call with the
        ' arrays partly updated.
        Dim strSQLString As String = ""
        Dim strSQLString_SQLServer As String = "" 'SQL Server format for tables
        Dim strSQLCmd As String = ""
        Dim dtrOleDBRead_SearchData As OleDb.OleDbDataReader 'Declares variable to capture reader 
        Dim sqlRdr_SearchData_SQLServer As Odbc.OdbcDataReader
        Dim sqlRdr_SQLServer As Odbc.OdbcDataReader

        ' intFinalCaseNumber records the last step reached and is added to error messages. The
        ' same numbers recur in different sections, so a number alone does not identify the spot.
        Dim intFinalCaseNumber As Integer = 0

        ' This flag is reset on every call and set True again only by the question lookups below.
        vboolItemHasForceQuestion = False
        Dim vintCountSearchFind As Integer = 0
        Dim vintCounterItemObtained As Integer = 0
        Dim vboolItemHasForceQuestion_ToInsert As Boolean = False
        Dim strIsOn As String = ""

        strIsOn = ""

        Dim vlngForceQtyForceQuestionCounter As Long = 0
        Dim vlngForceQtyForceQuestionCounter_End As Long = 0
        Dim vlngForceQtyForceQuestionCounter_firstTimeNoHit As Long = 0
        Dim vlngForceQtyForceQuestionCounter_TEMP As Long = 0
        Dim vlngForceQtyForceQuestionCounter_End_TEMP As Long = 0
        Dim vlngForceQtyForceQuestionCounter_firstTimeNoHit_TEMP As Long = 0
        Dim boolNewElementsAddedForceQuestion As Boolean = False
        Try

            'Initialize variable to find items flag
            'Find how many  force questions this item has
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then 'SQL Server

                '#M1
                intFinalCaseNumber = 443
                Dim vboolFoundItemFChFY2 As Boolean = False
                Dim dtrNewDataReaderFChFY2 As System.Data.DataRow()
                Dim intcounterdtrNewDataReaderFChFY2 As Integer = 0
                Dim intFxdtrNewDataReaderFChFY2 As Integer = 0

                intFinalCaseNumber = 3
                Try
                    '@ 52901 
                    If pTypeMultiCpny = 1 Then
                        ' The in-memory table is tried first. When pTypeMultiCpny = 1, rows must
                        ' also match pCpnyID. apiItemId is placed inside quotes in the filter
                        ' text.
                        dtrNewDataReaderFChFY2 = dtRtItCh75207ForceChoiceItemDef_DT.Select("itmcd = '" & apiItemId.Trim & "' and CpnyID = " & pCpnyID)
                    Else
                        dtrNewDataReaderFChFY2 = dtRtItCh75207ForceChoiceItemDef_DT.Select("itmcd = '" & apiItemId.Trim & "'")
                    End If
                    intFinalCaseNumber = 4
                    If Not dtrNewDataReaderFChFY2 Is Nothing Then

                        Try
                            For intFxdtrNewDataReaderFChFY2 = 0 To dtrNewDataReaderFChFY2.Length - 1
                                intFinalCaseNumber = 7
                                If Not String.IsNullOrEmpty(dtrNewDataReaderFChFY2(intFxdtrNewDataReaderFChFY2)("itmcd").ToString) Then 'Question defintion
                                    intFinalCaseNumber = 8
                                    intcounterdtrNewDataReaderFChFY2 = intcounterdtrNewDataReaderFChFY2 + 1
                                    vboolFoundItemFChFY2 = True
                                End If
                            Next
                        Catch ex As Exception
                            MsgBox("Error #635218, " & Err.Description & ". Please contact your system manager. " & intFinalCaseNumber)
                        End Try

                        If vboolFoundItemFChFY2 Then
                            '52901
                            vintForceQuestionCount = intcounterdtrNewDataReaderFChFY2
                        End If 'If vboolFoundItemFChFY2 Then

                    End If

                Catch ex As Exception
                    MsgBox("Error #515240, " & Err.Description & ". Please contact your system manager. " & intFinalCaseNumber)
                End Try

                ' The stored procedure is asked only when the cached table gave no row with an
                ' item code; otherwise the cached count stands.
                If vboolFoundItemFChFY2 = False Then

                    '#M1
                    'Find based on cpny if needed
                    If pTypeMultiCpny = 1 Then
                        'Find based on cpny
                        strSQLString_SQLServer = "{call spGetSQLItmFChdtRtItCh75207CountCpny(?,?)}"
                    Else '#M1
                        strSQLString_SQLServer = "{call spGetSQLItmFChdtRtItCh75207Count(?)}"
                    End If '#M1

                    Dim sqlCmd_SQLServer As New Odbc.OdbcCommand(strSQLString_SQLServer, sqlConncnConEvviTix2)
                    sqlCmd_SQLServer.CommandType = CommandType.StoredProcedure

                    Try
                        'Add parameters procedure 
                        sqlCmd_SQLServer.Parameters.Add("@itmcd", Odbc.OdbcType.NVarChar, 20).Value = apiItemId.Trim '#M1
                        If pTypeMultiCpny = 1 Then '#M1
                            'Find based on cpny
                            sqlCmd_SQLServer.Parameters.Add("@CpnyID", Odbc.OdbcType.Int).Value = pCpnyID
                        End If
                    Catch ex As Exception
                        MsgBox("Error #22241 " & Err.Description & ". Please contact your system manager. " & intFinalCaseNumber)
                    End Try

                    Try

                        'Open connection
                        sqlConncnConEvviTix2.Open()

                        sqlRdr_SQLServer = sqlCmd_SQLServer.ExecuteReader() 'Execute procedure 
                        intFinalCaseNumber = 4
                        If sqlRdr_SQLServer.HasRows Then

                            intFinalCaseNumber = 9
                            Do While sqlRdr_SQLServer.Read()

                                ' If several rows come back, the last value is kept. A null first
                                ' column counts as zero.
                                If Not String.IsNullOrEmpty(sqlRdr_SQLServer(0).ToString) Then 'Question defintion
                                    vintForceQuestionCount = sqlRdr_SQLServer(0) 'Add value to global variable
                                Else
                                    vintForceQuestionCount = 0 'Add value to global variable
                                End If
                            Loop

                        End If
                        sqlConncnConEvviTix2.Close()

                    Catch ex As Exception
                        MsgBox("Error #22242 " & Err.Description & ". Please contact your system manager. " & intFinalCaseNumber)
                        sqlConncnConEvviTix2.Close()
                    End Try

                End If 'If vboolFoundItemFChFY2 = False Then
                intFinalCaseNumber = 450


            Else   'Access
                'Do statement that must run if database type is Access

                strSQLString = "SELECT COUNT(*) from dtRtItCh75207 WHERE itmcd = ?"
                Try
                    'Initialize OLEDB oblavo
                    OledbConnEvviTix1 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                Catch oleDbNewConnectionError As System.Exception
                    System.Windows.Forms.MessageBox.Show("Error 90180,:" & vbNewLine & oleDbNewConnectionError.Message)
                End Try

                Dim OledbCmdEvviTix1 As OleDb.OleDbCommand = New OleDb.OleDbCommand(strSQLString, OledbConnEvviTix1)
                OledbCmdEvviTix1.CommandType = CommandType.Text
                OledbCmdEvviTix1.Parameters.AddWithValue("@itmcd", apiItemId.Trim)

                Try
                    'Open connection
                    OledbConnEvviTix1.Open()
                    dtrOleDBRead_SearchData = OledbCmdEvviTix1.ExecuteReader()
                    intFinalCaseNumber = 4
                    If dtrOleDBRead_SearchData.HasRows Then
                        intFinalCaseNumber = 9
                        Do While dtrOleDBRead_SearchData.Read()
                            If Not String.IsNullOrEmpty(dtrOleDBRead_SearchData(0).ToString) Then 'Question defintion
                                vintForceQuestionCount = dtrOleDBRead_SearchData(0) 'Add value to global variable
                            Else
                                vintForceQuestionCount = 0 'Add value to global variable
                            End If
                        Loop
                    End If

                    'Close connection
                    OledbConnEvviTix1.Close()
                    dtrOleDBRead_SearchData.Close()

                Catch ex As Exception
                    ' A read error here shows no message, and vintForceQuestionCount keeps its
                    ' previous value.
                    OledbConnEvviTix1.Close()
                End Try
                'End of do statement that must run if database type is Access


            End If 'Database type 'SQL SERVER or Access
            'End of find how many force questions this item has

            Dim intXTemp As Integer = 0

            ' apiModifier 1 means a new item from the call. Any other value is a re-order, which
            ' discards the pending queue and restarts at index 0.
            If apiModifier = 1 Then 'Normal call 'New Arrays ReDim
                'Only if new item added by phone call
                If vboolForceQuestionFromForceQuestion = True Then 'Add new items at existing index

                    'Original vSTR arrays, variable added
                    vlngForceQtyForceQuestionCounter = 1
                    vlngForceQtyForceQuestionCounter_End = 1
                    'End of Original vSTR arrays, variable added

                    intFinalCaseNumber = 23
                    Dim lngVarCounterForceQuestion As Long = vintForceQtyForceQuestionCounter
                    intFinalCaseNumber = 24
                    Dim vIntArrayItemIDs_TempX As Long = UBound(vSTRArrayItemIDForceQuestion)

                    intFinalCaseNumber = 25
                    ' A queue with upper bound 0 is not split; the Else below sizes the arrays
                    ' fresh instead.
                    If vIntArrayItemIDs_TempX > 0 Then
                        Try
                            intFinalCaseNumber = 27
                            Dim vintCounterSearchItem_TempX As Integer = 0
                            ' The pending queue is split around the current question. Non-empty
                            ' entries at or before vintCurrentQuestionForceQuestionQtyIndex go to
                            ' the _TEMP_Ini arrays and later ones go to the _TEMP_End arrays, so
                            ' this item's questions land between them. Empty slots are dropped.
                            For vintCounterSearchItem_TempX = 0 To UBound(vSTRArrayItemIDForceQuestion)
                                intFinalCaseNumber = 28
                                If Not String.IsNullOrEmpty(vSTRArrayItemIDForceQuestion(vintCounterSearchItem_TempX)) Then
                                    If vintCounterSearchItem_TempX <= vintCurrentQuestionForceQuestionQtyIndex Then
                                        boolNewElementsAddedForceQuestion = True
                                        intFinalCaseNumber = 29
                                        ' Errors in this block are swallowed by an empty Catch,
                                        ' unlike the _TEMP_End branch, which shows #4440992.
                                        Try

                                            'Original vSTR arrays, variable added
                                            vlngForceQtyForceQuestionCounter_TEMP = vlngForceQtyForceQuestionCounter - 1

                                            ReDim Preserve vSTRArrayItemIDForceQuestion_TEMP_Ini(vlngForceQtyForceQuestionCounter)
                                            ReDim Preserve vdblArrayPriceModeForceQuestion_TEMP_Ini(vlngForceQtyForceQuestionCounter)
                                            ReDim Preserve vSTRArrayParentIDForceQuestion_TEMP_Ini(vlngForceQtyForceQuestionCounter)
                                            ReDim Preserve vSTRArrayItemChIDForceQuestion_TEMP_Ini(vlngForceQtyForceQuestionCounter)
                                            ReDim Preserve vLngArrayUniqIDForceQuestion_TEMP_Ini(vlngForceQtyForceQuestionCounter)

                                            intFinalCaseNumber = 30
                                            vSTRArrayItemIDForceQuestion_TEMP_Ini(vlngForceQtyForceQuestionCounter_TEMP) = vSTRArrayItemIDForceQuestion(vintCounterSearchItem_TempX) 'Add value to global variable
                                            intFinalCaseNumber = 31
                                            vdblArrayPriceModeForceQuestion_TEMP_Ini(vlngForceQtyForceQuestionCounter_TEMP) = vdblArrayPriceModeForceQuestion(vintCounterSearchItem_TempX) 'Add value to global variable
                                            intFinalCaseNumber = 32
                                            vSTRArrayParentIDForceQuestion_TEMP_Ini(vlngForceQtyForceQuestionCounter_TEMP) = vSTRArrayParentIDForceQuestion(vintCounterSearchItem_TempX) 'Add value to global variable
                                            intFinalCaseNumber = 33
                                            vSTRArrayItemChIDForceQuestion_TEMP_Ini(vlngForceQtyForceQuestionCounter_TEMP) = vSTRArrayItemChIDForceQuestion(vintCounterSearchItem_TempX) 'Add value to global variable
                                            intFinalCaseNumber = 34
                                            'end of Original vSTR arrays, variable added
                                            vLngArrayUniqIDForceQuestion_TEMP_Ini(vlngForceQtyForceQuestionCounter_TEMP) = vLngArrayUniqIDForceQuestion(vintCounterSearchItem_TempX) 'Add value to global variable

                                            FindQuestionDefName(vSTRArrayItemIDForceQuestion_TEMP_Ini(vlngForceQtyForceQuestionCounter_TEMP), pTypeMultiCpny, pCpnyID, sqlConncnConEvviTix3c)
                                            intFinalCaseNumber = 35
                                            vlngForceQtyForceQuestionCounter = vlngForceQtyForceQuestionCounter + 1

                                            ' This value is replaced after the merge below, where
                                            ' the first free slot is recalculated.
                                            vintCounterItemObtained = CInt(vlngForceQtyForceQuestionCounter)
                                        Catch
                                        End Try

                                    Else

                                        boolNewElementsAddedForceQuestion = True
                                        Try
                                            intFinalCaseNumber = 37

                                            'Original vSTR arrays, variable added
                                            vlngForceQtyForceQuestionCounter_End_TEMP = vlngForceQtyForceQuestionCounter_End - 1

                                            ReDim Preserve vSTRArrayItemIDForceQuestion_TEMP_End(vlngForceQtyForceQuestionCounter_End)
                                            ReDim Preserve vdblArrayPriceModeForceQuestion_TEMP_End(vlngForceQtyForceQuestionCounter_End)
                                            ReDim Preserve vSTRArrayParentIDForceQuestion_TEMP_End(vlngForceQtyForceQuestionCounter_End)
                                            ReDim Preserve vSTRArrayItemChIDForceQuestion_TEMP_End(vlngForceQtyForceQuestionCounter_End)
                                            ReDim Preserve vLngArrayUniqIDForceQuestion_TEMP_End(vlngForceQtyForceQuestionCounter_End)

                                            intFinalCaseNumber = 40
                                            vSTRArrayItemIDForceQuestion_TEMP_End(vlngForceQtyForceQuestionCounter_End_TEMP) = vSTRArrayItemIDForceQuestion(vintCounterSearchItem_TempX) 'Add value to global variable
                                            vdblArrayPriceModeForceQuestion_TEMP_End(vlngForceQtyForceQuestionCounter_End_TEMP) = vdblArrayPriceModeForceQuestion(vintCounterSearchItem_TempX) 'Add value to global variable
                                            vSTRArrayParentIDForceQuestion_TEMP_End(vlngForceQtyForceQuestionCounter_End_TEMP) = vSTRArrayParentIDForceQuestion(vintCounterSearchItem_TempX) 'Add value to global variable
                                            vSTRArrayItemChIDForceQuestion_TEMP_End(vlngForceQtyForceQuestionCounter_End_TEMP) = vSTRArrayItemChIDForceQuestion(vintCounterSearchItem_TempX) 'Add value to global variable
                                            'end of Original vSTR arrays, variable added
                                            vLngArrayUniqIDForceQuestion_TEMP_End(vlngForceQtyForceQuestionCounter_End_TEMP) = vLngArrayUniqIDForceQuestion(vintCounterSearchItem_TempX) 'Add value to global variable

                                            vlngForceQtyForceQuestionCounter_End = vlngForceQtyForceQuestionCounter_End + 1


                                            FindQuestionDefName(vSTRArrayItemIDForceQuestion_TEMP_End(vlngForceQtyForceQuestionCounter_End_TEMP), pTypeMultiCpny, pCpnyID, sqlConncnConEvviTix3c)

                                            intFinalCaseNumber = 46

                                        Catch exSwitchItmsMiddle As Exception
                                            MsgBox("Error # 4440992 " & Err.Description & ". Please contact your system manager.")
                                        End Try


                                    End If

                                End If 'If Not String.IsNullOrEmpty(vSTRArrayItemIDForceQuestion(vintCounterSearchItem_TempX)) Then
                            Next vintCounterSearchItem_TempX 'Find items by array value

                            intFinalCaseNumber = 48
                        Catch ex As Exception
                            MsgBox("Error #019090 " & Err.Description & ". Please contact your system manager. " & intFinalCaseNumber)
                        End Try

                        intFinalCaseNumber = 49


                        If boolNewElementsAddedForceQuestion = True Then
                            Try
                                intFinalCaseNumber = 50

                                'Original vSTR arrays, variable added
                                vintForceQtyForceQuestionCounter = vintForceQtyForceQuestionCounter - 1

                                intFinalCaseNumber = 51
                                ' VB arrays are reference types, so these lines make the main
                                ' arrays share the _TEMP_Ini arrays. The ReDim lines below then
                                ' give _TEMP_Ini new arrays, which leaves the main arrays holding
                                ' the kept entries rather than clearing them.
                                vSTRArrayItemIDForceQuestion = vSTRArrayItemIDForceQuestion_TEMP_Ini 'Add value to global variable
                                vdblArrayPriceModeForceQuestion = vdblArrayPriceModeForceQuestion_TEMP_Ini 'Add value to global variable
                                vSTRArrayParentIDForceQuestion = vSTRArrayParentIDForceQuestion_TEMP_Ini 'Add value to global variable
                                vSTRArrayItemChIDForceQuestion = vSTRArrayItemChIDForceQuestion_TEMP_Ini 'Add value to global variable
                                'end of Original vSTR arrays, variable added
                                vLngArrayUniqIDForceQuestion = vLngArrayUniqIDForceQuestion_TEMP_Ini 'Add value to global variable

                                intFinalCaseNumber = 56


                                ReDim vSTRArrayItemIDForceQuestion_TEMP_Ini(0)
                                ReDim vdblArrayPriceModeForceQuestion_TEMP_Ini(0)
                                ReDim vSTRArrayParentIDForceQuestion_TEMP_Ini(0)
                                ReDim vSTRArrayItemChIDForceQuestion_TEMP_Ini(0)
                                ReDim vLngArrayUniqIDForceQuestion_TEMP_Ini(0)

                                ' This grows the main arrays by one slot past the kept entries.
                                ' Example: two kept entries leave _TEMP_Ini ending at index 2, so
                                ' the main arrays now end at index 3, and vintCounterItemObtained
                                ' becomes 2, the first slot this item's questions are written to.
                                vlngForceQtyForceQuestionCounter_firstTimeNoHit = UBound(vLngArrayUniqIDForceQuestion) 'return last index
                                vlngForceQtyForceQuestionCounter_firstTimeNoHit = vlngForceQtyForceQuestionCounter_firstTimeNoHit + 1

                                ReDim Preserve vSTRArrayItemIDForceQuestion(vlngForceQtyForceQuestionCounter_firstTimeNoHit)
                                ReDim Preserve vdblArrayPriceModeForceQuestion(vlngForceQtyForceQuestionCounter_firstTimeNoHit)
                                ReDim Preserve vSTRArrayParentIDForceQuestion(vlngForceQtyForceQuestionCounter_firstTimeNoHit)
                                ReDim Preserve vSTRArrayItemChIDForceQuestion(vlngForceQtyForceQuestionCounter_firstTimeNoHit)
                                ReDim Preserve vLngArrayUniqIDForceQuestion(vlngForceQtyForceQuestionCounter_firstTimeNoHit)

                                vintCounterItemObtained = UBound(vLngArrayUniqIDForceQuestion) - 1 'return last index
                            Catch exDim1 As Exception
                                MsgBox("Error #4444009, redim#1 " & Err.Description & "Please contact your system manager.")
                            End Try

                            ' The pending total grows by one when the merged queue has more than
                            ' one slot. Otherwise it is reset to this item's count and the
                            ' position goes back to 0.
                            If UBound(vSTRArrayItemIDForceQuestion) > 0 Then
                                m_vintForceQtyForceQuestion = m_vintForceQtyForceQuestion + 1
                            Else
                                m_vintForceQtyForceQuestion = vintForceQuestionCount
                                vintForceQuestionQty = 0
                            End If

                        End If


                    Else
                        'Get arrays from index 0
                        ReDim vSTRArrayItemIDForceQuestion(vintForceQuestionCount)
                        ReDim vdblArrayPriceModeForceQuestion(vintForceQuestionCount)
                        ReDim vSTRArrayParentIDForceQuestion(vintForceQuestionCount)
                        ReDim vSTRArrayItemChIDForceQuestion(vintForceQuestionCount)
                        ReDim vLngArrayUniqIDForceQuestion(vintForceQuestionCount)
                        ' ReDim with upper bound vintForceQuestionCount gives count + 1 slots.
                        ' Questions fill indexes 0 to count - 1 and the last slot stays empty.
                        ' Example: 3 questions use indexes 0 to 2 of 0 to 3.
                        m_vintForceQtyForceQuestion = vintForceQuestionCount
                        vintForceQuestionQty = 0
                    End If

                    intFinalCaseNumber = 58

                Else
                    vintCounterItemObtained = 0 'Return new index for new array
                    If vintForceQuestionCount > 0 Then
                        'Add new items at existing index
                        If UBound(vSTRArrayItemIDForceQuestion) > 0 Then
                            ' Preserve keeps every entry and the arrays grow by Count slots.
                            ' Writing starts at the old spare last slot.
                            vintCounterItemObtained = UBound(vSTRArrayItemIDForceQuestion)
                            GrowForceQuestionArrays(vintCounterItemObtained + vintForceQuestionCount)
                            m_vintForceQtyForceQuestion = m_vintForceQtyForceQuestion + vintForceQuestionCount
                        Else
                            'Get arrays from index 0
                            ReDim vSTRArrayItemIDForceQuestion(vintForceQuestionCount)
                            ReDim vdblArrayPriceModeForceQuestion(vintForceQuestionCount)
                            ReDim vSTRArrayParentIDForceQuestion(vintForceQuestionCount)
                            ReDim vSTRArrayItemChIDForceQuestion(vintForceQuestionCount)
                            ReDim vLngArrayUniqIDForceQuestion(vintForceQuestionCount)
                            m_vintForceQtyForceQuestion = vintForceQuestionCount
                            vintForceQuestionQty = 0
                        End If

                    End If

                End If 'Add force to same pos or next pos

            Else

                'For re-orders
                ReDim vSTRArrayItemIDForceQuestion(vintForceQuestionCount)
                ReDim vdblArrayPriceModeForceQuestion(vintForceQuestionCount)
                ReDim vSTRArrayParentIDForceQuestion(vintForceQuestionCount)
                ReDim vSTRArrayItemChIDForceQuestion(vintForceQuestionCount)
                ReDim vLngArrayUniqIDForceQuestion(vintForceQuestionCount)

                ' ReDim leaves string slots as Nothing. This loop turns every slot except the last
                ' into an empty string, so the slot at index vintForceQuestionCount stays Nothing.
                For intXTemp = 0 To (UBound(vSTRArrayItemIDForceQuestion) - 1)
                    vSTRArrayItemIDForceQuestion(intXTemp) = "" 'Add value to global variable
                    vdblArrayPriceModeForceQuestion(intXTemp) = 0 'Add value to global variable
                    vSTRArrayParentIDForceQuestion(intXTemp) = "" 'Add value to global variable
                    vSTRArrayItemChIDForceQuestion(intXTemp) = "" 'Add value to global variable
                Next

                m_vintForceQtyForceQuestion = vintForceQuestionCount
                vintForceQuestionQty = 0 'Add value to global variable
                vintCounterItemObtained = 0 'Return new index for new array
            End If 'Add force for same pos or next pos


            intFinalCaseNumber = 4
            Dim vintFirstNewForceQuestion As Integer = vintCounterItemObtained
            'Determine how to manage inserting table based on database being used (Access or SQL Server)
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then 'SQL Server

                Dim vboolFoundItemFCh75207 As Boolean = False

                Dim dtrNewDataReaderFCh As System.Data.DataRow()
                Dim intFx As Integer = 0
                intFinalCaseNumber = 3
                Try
                    If pTypeMultiCpny = 1 Then
                        dtrNewDataReaderFCh = dtRtItCh75207ForceChoiceItemDef_DT.Select("itmcd = '" & apiItemId.Trim & "' and CpnyID = " & pCpnyID, "id")
                    Else
                        dtrNewDataReaderFCh = dtRtItCh75207ForceChoiceItemDef_DT.Select("itmcd = '" & apiItemId.Trim & "'", "id")
                    End If

                    intFinalCaseNumber = 4
                    If Not dtrNewDataReaderFCh Is Nothing AndAlso dtrNewDataReaderFCh.Length > 0 Then
                        vboolItemHasForceQuestion = True 'Add value to global variable 
                        Try
                            For intFx = 0 To dtrNewDataReaderFCh.Length - 1
                                intFinalCaseNumber = 7
                                ' In this cached path, the flag is set for every matched row
                                ' before the QstnId and validation checks. The stored-procedure
                                ' and Access paths set it only when a question is actually queued.
                                _vboolFindItemHasFoundForceQuestion = True 'Add value to global variable
                                If Not String.IsNullOrEmpty(dtrNewDataReaderFCh(intFx)("itmcd").ToString) Then 'Find coupons
                                    intFinalCaseNumber = 8

                                    'Do not send coupon if question is 0 
                                    If Not String.IsNullOrEmpty(dtrNewDataReaderFCh(intFx)("QstnId").ToString) Then 'Question defintion
                                        strIsOn = dtrNewDataReaderFCh(intFx)("QstnId").ToString.Trim 'Add value to variable
                                    Else
                                        strIsOn = "" 'Add value to variable
                                    End If
                                    intFinalCaseNumber = 26

                                    'Validate if it has been hitted before
                                    Dim boolItemHasForceQuestion As Boolean = False
                                    ' A false result skips this row but does not stop the loop.
                                    boolItemHasForceQuestion = ValidateCycleItemHasForceQuestion(strIsOn.Trim, pTypeMultiCpny, pCpnyID) 'Validate , boolItemIdIsCoupon


                                    intFinalCaseNumber = 27

                                    If boolItemHasForceQuestion Then
                                        vboolItemHasForceQuestion_ToInsert = True
                                        intFinalCaseNumber = 28
                                        'Do not send coupon if question is 0 
                                        If Not String.IsNullOrEmpty(dtrNewDataReaderFCh(intFx)("QstnId").ToString) And dtrNewDataReaderFCh(intFx)("QstnId").ToString.Trim <> "0" Then 'Question defintion


                                            intFinalCaseNumber = 29

                                            ' Writing starts at vintCounterItemObtained, the first
                                            ' free slot chosen by the sizing step above. The arrays
                                            ' grow so that a spare last slot stays after each row.
                                            GrowForceQuestionArrays(vintCounterItemObtained + 1)
                                            vSTRArrayItemIDForceQuestion(vintCounterItemObtained) = dtrNewDataReaderFCh(intFx)("QstnId").ToString.Trim  'Add value to global variable
                                            FindQuestionDefName(dtrNewDataReaderFCh(intFx)("QstnId").ToString.Trim, pTypeMultiCpny, pCpnyID, sqlConncnConEvviTix3c)
                                            ' New entries get UniqID 0. Entries carried over by
                                            ' the merge keep their existing value.
                                            vLngArrayUniqIDForceQuestion(vintCounterItemObtained) = 0  'Add value to global variable
                                            If Not String.IsNullOrEmpty(dtrNewDataReaderFCh(intFx)("PrcMd").ToString) Then 'Question defintion
                                                vdblArrayPriceModeForceQuestion(vintCounterItemObtained) = dtrNewDataReaderFCh(intFx)("PrcMd") 'Add value to global variable
                                            Else
                                                vdblArrayPriceModeForceQuestion(vintCounterItemObtained) = 0 'Add value to global variable
                                            End If

                                            intFinalCaseNumber = 32

                                            If Not String.IsNullOrEmpty(dtrNewDataReaderFCh(intFx)("itmcd").ToString) Then
                                                vSTRArrayItemChIDForceQuestion(vintCounterItemObtained) = dtrNewDataReaderFCh(intFx)("itmcd").ToString.Trim 'Add value to global variable
                                            Else
                                                ' The integer 0 is converted implicitly, so the slot
                                                ' holds the string "0".
                                                vSTRArrayItemChIDForceQuestion(vintCounterItemObtained) = 0 'Add value to global variable
                                            End If


                                            vSTRArrayParentIDForceQuestion(vintCounterItemObtained) = apiItemId.Trim 'Add value to global variable
                                            ' Name lookups run only in this cached path. The
                                            ' stored-procedure and Access paths call neither
                                            ' FindItemNameInfo2 nor FindQuestionDefName for new
                                            ' questions.
                                            FindItemNameInfo2(vSTRArrayItemChIDForceQuestion(vintCounterItemObtained)) 'Find description for file name
                                            FindItemNameInfo2(apiItemId.Trim) 'Find description for file name
                                            vintCounterItemObtained = vintCounterItemObtained + 1 'Return new index for new array


                                        End If 'Find coupons
                                    End If

                                    ' This flag is set for any matched row that has an item code,
                                    ' whether or not a question was queued. As a result, the
                                    ' stored procedure below runs only when the cached table has
                                    ' no such row for this item.
                                    vboolFoundItemFCh75207 = True
                                End If
                            Next 'search Items

                        Catch ex As Exception
                            MsgBox("Error #584242, " & Err.Description & ". Please contact your system manager. " & intFinalCaseNumber)
                        End Try

                    End If  'Find coupons

                Catch ex As Exception
                    MsgBox("Error #515246, " & Err.Description & ". Please contact your system manager. " & intFinalCaseNumber)
                End Try

                If vboolFoundItemFCh75207 = False Then
                    If pTypeMultiCpny = 1 Then
                        strSQLString = "{call spGetSQLItmFChdtRtItCh75207Cpny (?,?)}"
                    Else

                        strSQLString = "{call spGetSQLItmFChdtRtItCh75207 (?)}"

                    End If 'If pTypeMultiCpny = 1 Then

                    Dim sqlCmd_SQLServer As New Odbc.OdbcCommand(strSQLString, sqlConncnConEvviTix3)
                    sqlCmd_SQLServer.CommandType = CommandType.StoredProcedure

                    Try
                        'Add parameters procedure 
                        sqlCmd_SQLServer.Parameters.Add("@itmcd", Odbc.OdbcType.NVarChar, 20).Value = apiItemId.Trim  'Item 
                        If pTypeMultiCpny = 1 Then
                            sqlCmd_SQLServer.Parameters.Add("@CpnyID", Odbc.OdbcType.Int).Value = pCpnyID
                        End If
                    Catch ex As Exception
                        ' A parameter error ends the method, so no question panel opens for this
                        ' item.
                        MsgBox("Error 3001, Creating parameter verify licensed. Please Contact your system manager." & ex.Message.ToString)
                        WriteLogFilesACD("logsec.log", "Error 3001, Creating parameter verify licensed. Please Contact your system manager." & ex.Message.ToString)
                        sqlConncnConEvviTix3.Close()
                        Exit Sub
                    End Try

                    Try
                        'Open connection
                        sqlConncnConEvviTix3.Open()


                        sqlRdr_SQLServer = sqlCmd_SQLServer.ExecuteReader() 'Execute procedure 
                        intFinalCaseNumber = 3
                        If sqlRdr_SQLServer.HasRows Then
                            vboolItemHasForceQuestion = True 'Add value to global variable 
                            Do While sqlRdr_SQLServer.Read()
                                'Do not send coupon if question is 0 
                                If Not String.IsNullOrEmpty(sqlRdr_SQLServer("QstnId").ToString) Then 'Question defintion
                                    strIsOn = sqlRdr_SQLServer("QstnId").ToString.Trim 'Add value to variable
                                Else
                                    strIsOn = "" 'Add value to variable
                                End If
                                Dim boolItemHasForceQuestion As Boolean = ValidateCycleItemHasForceQuestion(strIsOn.Trim, pTypeMultiCpny, pCpnyID)

                                If boolItemHasForceQuestion Then

                                    vboolItemHasForceQuestion_ToInsert = True
                                    'Do not send coupon if question is 0 
                                    If Not String.IsNullOrEmpty(sqlRdr_SQLServer("QstnId").ToString) And sqlRdr_SQLServer("QstnId").ToString.Trim <> "0" Then 'Question defintion
                                        _vboolFindItemHasFoundForceQuestion = True 'Add value to global variable
                                        GrowForceQuestionArrays(vintCounterItemObtained + 1)
                                        vSTRArrayItemIDForceQuestion(vintCounterItemObtained) = sqlRdr_SQLServer("QstnId").ToString.Trim 'Add value to global variable
                                        vLngArrayUniqIDForceQuestion(vintCounterItemObtained) = 0 'Add value to global variable
                                        If Not String.IsNullOrEmpty(sqlRdr_SQLServer("PrcMd").ToString) Then 'Question defintion
                                            vdblArrayPriceModeForceQuestion(vintCounterItemObtained) = sqlRdr_SQLServer("PrcMd") 'Add value to global variable
                                        Else
                                            vdblArrayPriceModeForceQuestion(vintCounterItemObtained) = 0 'Add value to global variable
                                        End If

                                        If Not String.IsNullOrEmpty(sqlRdr_SQLServer("itmcd").ToString) Then
                                            vSTRArrayItemChIDForceQuestion(vintCounterItemObtained) = sqlRdr_SQLServer("itmcd").ToString.Trim 'Add value to global variable
                                        Else
                                            vSTRArrayItemChIDForceQuestion(vintCounterItemObtained) = 0 'Add value to global variable
                                        End If


                                        vSTRArrayParentIDForceQuestion(vintCounterItemObtained) = apiItemId.Trim 'Add value to global variable
                                        vintCounterItemObtained = vintCounterItemObtained + 1 'Return new index for new array

                                    End If 'Find coupons 
                                End If

                            Loop
                        End If

                        'Close and dispose procedure
                        sqlCmd_SQLServer.Dispose()

                        'Close connection
                        sqlConncnConEvviTix3.Close()
                    Catch ex As Exception

                        ' A read error ends the method. Entries already written stay in the
                        ' arrays, the _TEMP_End entries are not appended back, and the panel does
                        ' not open.
                        MsgBox("Error #22244 " & Err.Description & ". Please contact your system manager. " & intFinalCaseNumber)
                        WriteLogFilesACD("logsec.log", "Error 1002, Trying to read licensed key. Please Contact your system manager." & ex.Message.ToString)

                        sqlConncnConEvviTix3.Close()
                        sqlCmd_SQLServer.Dispose()
                        Exit Sub
                    End Try
                End If 'If vboolFoundItemFCh75207 = False Then


            Else   'Access
                'Do statement that must run if database type is Access


                strSQLString = "select itmcd,itmds,QstnId,PrcMd from dtRtItCh75207 Where itmcd = ? order by QstnId desc"

                Try
                    'Initialize OLEDB oblavo
                    OledbConnEvviTix2 = New OleDb.OleDbConnection(gStrConnectionStringDB1) 'Add value to global variable
                Catch ex As System.Exception
                    WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & Err.Description)
                End Try
                Dim OledbCmdEvviTix2 As OleDb.OleDbCommand = New OleDb.OleDbCommand(strSQLString, OledbConnEvviTix2)
                OledbCmdEvviTix2.CommandType = CommandType.Text
                OledbCmdEvviTix2.Parameters.AddWithValue("@itmcd", apiItemId.Trim)

                Try
                    'Open connection
                    OledbConnEvviTix2.Open()
                    dtrOleDBRead_SearchData = OledbCmdEvviTix2.ExecuteReader()
                    intFinalCaseNumber = 3
                    If dtrOleDBRead_SearchData.HasRows Then
                        vboolItemHasForceQuestion = True
                        Do While dtrOleDBRead_SearchData.Read()

                            'Do not send coupon if question is 0 
                            If Not String.IsNullOrEmpty(dtrOleDBRead_SearchData("QstnId").ToString) Then 'Question defintion
                                strIsOn = dtrOleDBRead_SearchData("QstnId").ToString.Trim 'Add value to variable
                            Else
                                strIsOn = "" 'Add value to variable
                            End If
                            Dim boolItemHasForceQuestion As Boolean = ValidateCycleItemHasForceQuestion(strIsOn.Trim, pTypeMultiCpny, pCpnyID)


                            If boolItemHasForceQuestion Then
                                vboolItemHasForceQuestion_ToInsert = True
                                'Do not send coupon if question is 0 
                                If Not String.IsNullOrEmpty(dtrOleDBRead_SearchData("QstnId").ToString) And dtrOleDBRead_SearchData("QstnId").ToString.Trim <> "0" Then 'Question defintion
                                    _vboolFindItemHasFoundForceQuestion = True 'Add value to global variable
                                    GrowForceQuestionArrays(vintCounterItemObtained + 1)
                                    vSTRArrayItemIDForceQuestion(vintCounterItemObtained) = dtrOleDBRead_SearchData("QstnId").ToString.Trim 'Add value to global variable
                                    vLngArrayUniqIDForceQuestion(vintCounterItemObtained) = 0 'Add value to global variable
                                    If Not String.IsNullOrEmpty(dtrOleDBRead_SearchData("PrcMd").ToString) Then 'Question defintion
                                        vdblArrayPriceModeForceQuestion(vintCounterItemObtained) = dtrOleDBRead_SearchData("PrcMd") 'Add value to global variable
                                    Else
                                        vdblArrayPriceModeForceQuestion(vintCounterItemObtained) = 0 'Add value to global variable
                                    End If

                                    If Not String.IsNullOrEmpty(dtrOleDBRead_SearchData("itmcd").ToString) Then
                                        vSTRArrayItemChIDForceQuestion(vintCounterItemObtained) = dtrOleDBRead_SearchData("itmcd").ToString.Trim 'Add value to global variable
                                    Else
                                        vSTRArrayItemChIDForceQuestion(vintCounterItemObtained) = 0 'Add value to global variable
                                    End If


                                    vSTRArrayParentIDForceQuestion(vintCounterItemObtained) = apiItemId.Trim 'Add value to global variable
                                    vintCounterItemObtained = vintCounterItemObtained + 1 'Return new index for new array


                                End If 'Find coupons 
                            End If
                        Loop
                    End If 'Find coupons

                Catch ex As Exception
                    ' As with the SQL Server path, this exits before the deferred entries are
                    ' appended back and before the panel opens.
                    WriteLogFilesACD("logerr2.log", "Error 1002, Trying to read licensed key. Please Contact your system manager." & ex.Message.ToString)
                    OledbConnEvviTix2.Close()
                    OledbCmdEvviTix2.Dispose()
                    Exit Sub
                End Try
                OledbCmdEvviTix2.Dispose()
                OledbConnEvviTix2.Close()

            End If 'Database type 'SQL SERVER or Access

            intFinalCaseNumber = 116
            If boolNewElementsAddedForceQuestion = True Then
                boolNewElementsAddedForceQuestion = False

                intFinalCaseNumber = 117
                ' Deferred entries are appended after this item's questions. The first one goes
                ' into the current last slot, and each further one grows the arrays by one.
                ' Example: arrays ending at index 3 take the first deferred entry at index 3 and
                ' the second at index 4.
                vlngForceQtyForceQuestionCounter = UBound(vSTRArrayItemIDForceQuestion) 'return last index
                vlngForceQtyForceQuestionCounter = vlngForceQtyForceQuestionCounter + 1
                vlngForceQtyForceQuestionCounter_firstTimeNoHit = vlngForceQtyForceQuestionCounter - 1

                'Reassign values to original arrays
                Try
                    intFinalCaseNumber = 118
                    For vintCounterSearchItem = 0 To UBound(vSTRArrayItemIDForceQuestion_TEMP_End)
                        Try
                            intFinalCaseNumber = 120
                            ' The empty spare slot at the end of the _TEMP_End arrays is skipped
                            ' here, as are any Nothing slots.
                            If Not String.IsNullOrEmpty(vSTRArrayItemIDForceQuestion_TEMP_End(vintCounterSearchItem)) Then
                                Try
                                    ReDim Preserve vSTRArrayItemIDForceQuestion(vlngForceQtyForceQuestionCounter)
                                    ReDim Preserve vdblArrayPriceModeForceQuestion(vlngForceQtyForceQuestionCounter)
                                    ReDim Preserve vSTRArrayParentIDForceQuestion(vlngForceQtyForceQuestionCounter)
                                    ReDim Preserve vSTRArrayItemChIDForceQuestion(vlngForceQtyForceQuestionCounter)
                                    ReDim Preserve vLngArrayUniqIDForceQuestion(vlngForceQtyForceQuestionCounter)

                                    intFinalCaseNumber = 128
                                    vSTRArrayItemIDForceQuestion(vlngForceQtyForceQuestionCounter_firstTimeNoHit) = vSTRArrayItemIDForceQuestion_TEMP_End(vintCounterSearchItem) 'Add value to global variable
                                    vdblArrayPriceModeForceQuestion(vlngForceQtyForceQuestionCounter_firstTimeNoHit) = vdblArrayPriceModeForceQuestion_TEMP_End(vintCounterSearchItem) 'Add value to global variable
                                    vSTRArrayParentIDForceQuestion(vlngForceQtyForceQuestionCounter_firstTimeNoHit) = vSTRArrayParentIDForceQuestion_TEMP_End(vintCounterSearchItem) 'Add value to global variable
                                    vSTRArrayItemChIDForceQuestion(vlngForceQtyForceQuestionCounter_firstTimeNoHit) = vSTRArrayItemChIDForceQuestion_TEMP_End(vintCounterSearchItem) 'Add value to global variable
                                    vLngArrayUniqIDForceQuestion(vlngForceQtyForceQuestionCounter_firstTimeNoHit) = vLngArrayUniqIDForceQuestion_TEMP_End(vintCounterSearchItem) 'Add value to global variable

                                    intFinalCaseNumber = 134
                                    FindQuestionDefName(vSTRArrayItemIDForceQuestion(vlngForceQtyForceQuestionCounter_firstTimeNoHit), pTypeMultiCpny, pCpnyID, sqlConncnConEvviTix3c)

                                    vlngForceQtyForceQuestionCounter_firstTimeNoHit = vlngForceQtyForceQuestionCounter_firstTimeNoHit + 1
                                    vlngForceQtyForceQuestionCounter = vlngForceQtyForceQuestionCounter + 1

                                Catch

                                End Try

                            End If
                        Catch exSwitchItmsEnd As Exception
                            MsgBox("Error #444094 " & Err.Description & ". Please contact your system manager. " & intFinalCaseNumber)
                        End Try
                    Next vintCounterSearchItem
                    intFinalCaseNumber = 140

                    'Reassign values to original arrays at the end of the original array

                    ReDim vSTRArrayItemIDForceQuestion_TEMP_End(0)
                    ReDim vdblArrayPriceModeForceQuestion_TEMP_End(0)
                    ReDim vSTRArrayParentIDForceQuestion_TEMP_End(0)
                    ReDim vSTRArrayItemChIDForceQuestion_TEMP_End(0)
                    ReDim vLngArrayUniqIDForceQuestion_TEMP_End(0)

                Catch

                End Try
                'End of Reassign values to original arrays at the end of the original array
                ReDim vSTRArrayItemIDForceQuestion_TEMP_Ini(0)
                ReDim vdblArrayPriceModeForceQuestion_TEMP_Ini(0)
                ReDim vSTRArrayParentIDForceQuestion_TEMP_Ini(0)
                ReDim vSTRArrayItemChIDForceQuestion_TEMP_Ini(0)
                ReDim vLngArrayUniqIDForceQuestion_TEMP_Ini(0)

                ReDim vSTRArrayItemIDForceQuestion_TEMP_End(0)
                ReDim vdblArrayPriceModeForceQuestion_TEMP_End(0)
                ReDim vSTRArrayParentIDForceQuestion_TEMP_End(0)
                ReDim vSTRArrayItemChIDForceQuestion_TEMP_End(0)
                ReDim vLngArrayUniqIDForceQuestion_TEMP_End(0)

            End If
            intFinalCaseNumber = 150


            ' The panel opens only if a question passed validation and vintCounterItemObtained is
            ' above 0. In the merge case that counter also includes kept entries.
            If vboolItemHasForceQuestion_ToInsert = True And vintCounterItemObtained > 0 Then

                ' The panel shows the first question written by this call, after those queued
                ' before it.
                vintForceQuestionQty = vintFirstNewForceQuestion

                ' Trim on a slot that is still Nothing throws. The outer Catch then shows the
                ' error, and the panel does not open.
                If vSTRArrayItemIDForceQuestion(vintForceQuestionQty).Trim <> "" Then

                    'Declare global variables legend
                    grpCtFrame24FC.BringToFront()
                    ' The panel is placed at a fixed spot on the form. Both row counters start at
                    ' 0 so the panel loads its rows from the beginning.
                    grpCtFrame24FC.Left = 5 'Frame x coordinate
                    grpCtFrame24FC.Top = 4 'Frame y coordinate 
                    vintNumberChoiceForceQuestionCounter = 0 'Number of rows already loaded into frame
                    vintFreeChoiceForceQuestionCounter = 0 'Number of rows already loaded into frame


                    'Global variable will be used by hit item to print combo
                    If _vboolFindItemHasFoundForceQuestion = True Then
                        _vboolFindItemHasQuestionCombinedWithPixelCb_FChoice = True
                    End If


                    ' The panel opens with the question at vintForceQuestionQty, along with its
                    ' price mode and parent item.
                    CycleItemHasForceQuestionNewPOS(vSTRArrayItemIDForceQuestion(vintForceQuestionQty).Trim, vdblArrayPriceModeForceQuestion(vintForceQuestionQty), vSTRArrayParentIDForceQuestion(vintForceQuestionQty), pTypeMultiCpny, pCpnyID)

                    Dim boolValidateCycleItemHasQuestions As Boolean = vboolItemHasForceQuestion

                End If

            End If

        Catch excpForceQuestion As Exception
            MsgBox(Err.Description & ". Please contact your system manager. " & intFinalCaseNumber)
        End Try
    End Sub
#End Region

End Class
