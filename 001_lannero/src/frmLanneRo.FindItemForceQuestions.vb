' Looks up the force questions set for an item, queues them in five parallel arrays and starts the
' first new one on the grpCtFrame24FC panel. FindItemHasForceQuestion first counts the item's
' rows, then sizes, appends to or splits the queue arrays, then writes each row that
' ValidateCycleItemHasForceQuestion accepts, and finally passes the first new slot to
' CycleItemHasForceQuestion. When m_gvintWorkingDatabaseType_SQLServer_Access is 1, data comes
' from the in-memory table dtRtItCh75207ForceChoiceItemDef_DT, with stored procedures over ODBC as
' the fallback. Otherwise it comes from OleDb text queries. When
' vboolForceQuestionFromForceQuestion is set, the queue is cut after the current question so the
' new questions sit before the rest. GrowForceQuestionArrays keeps the five arrays the same length
' whenever a write index passes their bound.
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports AxVAXSIPUSERAGENTOCXLib
Imports System.Runtime.InteropServices
Imports System.IO
Imports NAudio
Imports NAudio.Wave
Imports System.IO.Ports
Imports System.Security.Permissions
Imports Microsoft.Win32
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports System.Web
Imports System.Web.Script.Serialization
Imports Microsoft.VisualBasic.FileIO
Imports System.Xml.Serialization

Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

#Region "Functions"

    ''' <summary>
    ''' Finds the force questions for apiItemId, places them in the shared queue arrays and opens
    ''' the first one. apiModifier 1 keeps the current queue, either appending to it or splitting it
    ''' after the current question when vboolForceQuestionFromForceQuestion is set. Any other value
    ''' rebuilds the queue and clears myForcedChoiceOptList. pTypeMultiCpny 1 adds the CpnyID filter
    ''' on the DataTable and stored-procedure paths. Results are left in vboolItemHasForceQuestion,
    ''' vintForceQuestionCount, m_vintForceQtyForceQuestion and vintForceQuestionQty.
    ''' </summary>
    Public Sub FindItemHasForceQuestion(ByVal apiItemId As String, ByVal apiModifier As Integer, ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer)

        Dim stSQL As String = ""
        Dim stSQLAS4 As String = ""
        'Srting for sql statement
        Dim sqlQuery As OdbcCommand
        Dim sqlQuery2 As OleDbCommand
        Dim sqlReader As OdbcDataReader
        Dim sqlReader2 As OleDbDataReader
        Dim sqlReader3 As OdbcDataReader
        ' Set before each risky step and appended to most error messages, so a reported number
        ' shows the last step reached.
        Dim tintsqlCodeLineNumberPOS As Integer = 0
        ' Reset on every call. Only the load step sets it True, and it does so whenever it finds
        ' any row for the item, even if no row is queued afterwards.
        vboolItemHasForceQuestion = False
        Dim tmpVintCounterIndex As Integer = 0
        ' Set when at least one row passes ValidateCycleItemHasForceQuestion. Together with a
        ' non-zero write index, it decides whether the panel is opened at the end.
        Dim vboolSaveFoundForceQuestion As Boolean = False
        Dim tempForceQuestionId As String = ""
        tempForceQuestionId = ""

        ' Split counters for the nested case. _Ini counts entries copied into the head arrays and
        ' _End counts those copied into the tail arrays. _Start is the next slot when the tail is
        ' appended back after the new questions.
        Dim vdblCounterIndexForceQuestion_Start As Long = 0
        Dim vdblCounterIndexForceQuestion_End As Long = 0
        Dim vdblCounterIndexForceQuestion_Ini As Long = 0
        ' Becomes True as soon as the split loop handles its first index, and tells the step after
        ' loading to append the tail arrays back onto the queue.
        Dim vboolMoveInatInVector As Boolean = False
        Dim tmpDouble As Double
        Dim myStrTempValue As String


        ' An exception that reaches the outer catch is reported with the progress marker. The
        ' arrays keep whatever state they had reached, and the panel is not opened.
        Try

            ' Value 1 counts from dtRtItCh75207ForceChoiceItemDef_DT, with a stored-procedure
            ' fallback over ODBC. Any other value counts with an OleDb text query.
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then

                tintsqlCodeLineNumberPOS = 443
                Dim vboolSearchItemFC As Boolean = False

                Dim rowsItems3() As DataRow

                Dim vintTempForceQuestionCount_Cpny As Integer = 0
                Dim tintIndex As Integer = 0

                tintsqlCodeLineNumberPOS = 3
                Try
                    If pTypeMultiCpny = 1 Then
                        ' The trimmed item code goes between single quotes in a DataTable.Select
                        ' filter. With pTypeMultiCpny 1, the CpnyID clause limits matches to
                        ' pCpnyID.
                        rowsItems3 = dtRtItCh75207ForceChoiceItemDef_DT.Select("itmcd = '" & apiItemId.Trim & "' and CpnyID = " & pCpnyID)
                    Else
                        rowsItems3 = dtRtItCh75207ForceChoiceItemDef_DT.Select("itmcd = '" & apiItemId.Trim & "'")
                    End If

                    tintsqlCodeLineNumberPOS = 4
                    If rowsItems3 IsNot Nothing Then
                        Try


                            ' Only rows with a non-empty itmcd are counted. Example: three
                            ' matches, one of them with a blank itmcd, give a count of 2 and mark
                            ' the search as found.
                            For tintIndex = 0 To rowsItems3.Length - 1
                                tintsqlCodeLineNumberPOS = 7
                                If Not String.IsNullOrEmpty(rowsItems3(tintIndex)("itmcd").ToString) Then


                                    tintsqlCodeLineNumberPOS = 8
                                    vintTempForceQuestionCount_Cpny = vintTempForceQuestionCount_Cpny + 1
                                    vboolSearchItemFC = True

                                End If
                            Next

                        Catch ex As Exception
                            MsgBox("Error #635218, " & Err.Description() & ". Please contact your system manager. " & tintsqlCodeLineNumberPOS)
                        End Try
                        'with return data, we start temporary variables
                        If vboolSearchItemFC Then
                            ' vintForceQuestionCount is replaced only when at least one row was
                            ' counted. Otherwise the stored procedure below supplies it.
                            vintForceQuestionCount = vintTempForceQuestionCount_Cpny
                        End If

                    End If
                Catch ex As Exception
                    ' If Select throws, vboolSearchItemFC is still False, so the procedure
                    ' fallback below still runs.
                    MsgBox("Error #515240, " & Err.Description() & ". Please contact your system manager. " & tintsqlCodeLineNumberPOS)
                End Try


                'data not found we'll try in AS4
                If vboolSearchItemFC = False Then

                    ' The Cpny procedure variant takes pCpnyID as its second argument. Both
                    ' variants take the trimmed item code first.
                    If pTypeMultiCpny = 1 Then
                        stSQLAS4 = "{call spGetSQLItmFChdtRtItCh75207CountCpny(?,?)}"

                    Else
                        stSQLAS4 = "{call spGetSQLItmFChdtRtItCh75207Count(?)}"

                    End If

                    sqlQuery = New OdbcCommand(stSQLAS4, sqlConncnConEvviTix2)
                    sqlQuery.CommandType = CommandType.StoredProcedure


                    Try


                        ' ODBC binds parameters to the ? markers by position, not by name, so
                        ' @itmcd must be added before @CpnyID to match the call text.
                        sqlQuery.Parameters.Add("@itmcd", Odbc.OdbcType.NVarChar, 20).Value = apiItemId.Trim
                        If pTypeMultiCpny = 1 Then


                            sqlQuery.Parameters.Add("@CpnyID", Odbc.OdbcType.Int).Value = pCpnyID
                        End If
                    Catch ex As Exception
                        ' A failure while adding parameters is reported, but execution goes on to
                        ' open the connection and run the call.
                        Call MsgBox("Error #22241 " & Err.Description() & ". Please contact your system manager. " & tintsqlCodeLineNumberPOS)
                    End Try
                    Try
                        'initialize variables according to table fields
                        sqlConncnConEvviTix2.Open()
                        sqlReader = sqlQuery.ExecuteReader()
                        tintsqlCodeLineNumberPOS = 4
                        If sqlReader.HasRows Then
                            tintsqlCodeLineNumberPOS = 9
                            ' Each row overwrites the count, so the first column of the last row
                            ' is kept, and a null or empty value gives 0. When no rows come back,
                            ' vintForceQuestionCount keeps the value it held before this call.
                            Do While sqlReader.Read()
                                If Not String.IsNullOrEmpty(sqlReader.Item(0).ToString) Then
                                    vintForceQuestionCount = sqlReader.Item(0)
                                Else
                                    vintForceQuestionCount = 0
                                End If

                            Loop
                        End If
                        sqlConncnConEvviTix2.Close()
                    Catch ex As Exception
                        Call MsgBox("Error #22242 " & Err.Description() & ". Please contact your system manager. " & tintsqlCodeLineNumberPOS)
                        ' OdbcConnection.Open throws when the connection is already open, so the
                        ' connection is closed on both outcomes before any later call opens it.
                        sqlConncnConEvviTix2.Close()
                    End Try

                End If

                tintsqlCodeLineNumberPOS = 450


            Else
                'select if data exists
                stSQL = "SELECT COUNT(*) from dtRtItCh75207 WHERE itmcd = ?"


                'opens connection
                Try
                    ' A new OleDbConnection built from gStrConnectionStringDB1 is assigned to
                    ' OledbConnEvviTix1 on every call.
                    OledbConnEvviTix1 = New OleDbConnection(gStrConnectionStringDB1)
                Catch ex As Exception
                    MessageBox.Show("Error 90180,:" & vbCrLf & ex.Message)


                End Try

                sqlQuery2 = New OleDbCommand(stSQL, OledbConnEvviTix1)
                sqlQuery2.CommandType = CommandType.Text
                ' This path counts by itmcd only; pTypeMultiCpny and pCpnyID play no part. OleDb
                ' also binds the ? marker by position.
                sqlQuery2.Parameters.AddWithValue("@itmcd", apiItemId.Trim)

                Try
                    OledbConnEvviTix1.Open()
                    sqlReader2 = sqlQuery2.ExecuteReader
                    tintsqlCodeLineNumberPOS = 4
                    If sqlReader2.HasRows Then
                        tintsqlCodeLineNumberPOS = 9
                        Do While sqlReader2.Read()
                            If Not String.IsNullOrEmpty(sqlReader2.Item(0).ToString) Then
                                vintForceQuestionCount = sqlReader2.Item(0)
                            Else
                                vintForceQuestionCount = 0
                            End If

                        Loop
                    End If
                    OledbConnEvviTix1.Close()
                    sqlReader2.Close()
                Catch ex As Exception
                    OledbConnEvviTix1.Close()
                End Try
            End If

            Dim indexIF As Integer = 0


            ' apiModifier 1 keeps the existing queue entries. Any other value goes to the rebuild
            ' branch further down.
            If apiModifier = 1 Then
                tintsqlCodeLineNumberPOS = 20
                ' The flag is cleared here, so only this call does the split. The queue is cut
                ' after the current question: new questions go in after it, and the rest of the
                ' old queue is appended back after them.
                If vboolForceQuestionFromForceQuestion Then
                    vboolForceQuestionFromForceQuestion = False
                    vdblCounterIndexForceQuestion_Ini = 0
                    vdblCounterIndexForceQuestion_End = 0


                    tintsqlCodeLineNumberPOS = 21

                    Dim vdblQtyArrayItemID As Long = vintForceQtyForceQuestionCounter
                    Dim vdblActualUpperBound As Long
                    tintsqlCodeLineNumberPOS = 22
                    vdblActualUpperBound = UBound(vSTRArrayItemIDForceQuestion)

                    tintsqlCodeLineNumberPOS = 23
                    ' With a single slot (UBound 0) there is nothing to split, so the Else branch
                    ' rebuilds the arrays for the new count instead.
                    If vdblActualUpperBound > 0 Then
                        Try
                            tintsqlCodeLineNumberPOS = 24
                            ' Example: vintCurrentQuestionForceQuestionQtyIndex 1 with UBound 3
                            ' sends slots 0 and 1 to the _TEMP_Ini head arrays and slots 2 and 3
                            ' to the _TEMP_End tail arrays. The current question stays in the head
                            ' because the test is less-or-equal.
                            For indexCont = 0 To UBound(vSTRArrayItemIDForceQuestion)
                                tintsqlCodeLineNumberPOS = 25
                                If indexCont <= vintCurrentQuestionForceQuestionQtyIndex Then
                                    vboolMoveInatInVector = True
                                    tintsqlCodeLineNumberPOS = 26

                                    Try
                                        tintsqlCodeLineNumberPOS = 27
                                        ' Each ReDim Preserve to the counter makes the counter the
                                        ' new last slot. After k copies, the head arrays hold
                                        ' exactly k entries in their original order.
                                        ReDim Preserve vSTRArrayItemIDForceQuestion_TEMP_Ini(CInt(vdblCounterIndexForceQuestion_Ini))
                                        ReDim Preserve vdblArrayPriceModeForceQuestion_TEMP_Ini(CInt(vdblCounterIndexForceQuestion_Ini))
                                        tintsqlCodeLineNumberPOS = 28
                                        ReDim Preserve vSTRArrayParentIDForceQuestion_TEMP_Ini(CInt(vdblCounterIndexForceQuestion_Ini))
                                        ReDim Preserve vSTRArrayItemChIDForceQuestion_TEMP_Ini(CInt(vdblCounterIndexForceQuestion_Ini))
                                        ReDim Preserve vLngArrayUniqIDForceQuestion_TEMP_Ini(CInt(vdblCounterIndexForceQuestion_Ini))


                                        tintsqlCodeLineNumberPOS = 30
                                        vSTRArrayItemIDForceQuestion_TEMP_Ini(CInt(vdblCounterIndexForceQuestion_Ini)) = vSTRArrayItemIDForceQuestion(indexCont)
                                        tintsqlCodeLineNumberPOS = 31
                                        vdblArrayPriceModeForceQuestion_TEMP_Ini(CInt(vdblCounterIndexForceQuestion_Ini)) = vdblArrayPriceModeForceQuestion(indexCont)
                                        tintsqlCodeLineNumberPOS = 32
                                        vSTRArrayParentIDForceQuestion_TEMP_Ini(CInt(vdblCounterIndexForceQuestion_Ini)) = vSTRArrayParentIDForceQuestion(indexCont)
                                        tintsqlCodeLineNumberPOS = 33
                                        vSTRArrayItemChIDForceQuestion_TEMP_Ini(CInt(vdblCounterIndexForceQuestion_Ini)) = vSTRArrayItemChIDForceQuestion(indexCont)
                                        tintsqlCodeLineNumberPOS = 34
                                        vLngArrayUniqIDForceQuestion_TEMP_Ini(CInt(vdblCounterIndexForceQuestion_Ini)) = vLngArrayUniqIDForceQuestion(indexCont)


                                        'item already Is used in force question, must be re-file and removed from global arrays

                                        tintsqlCodeLineNumberPOS = 35
                                        vdblCounterIndexForceQuestion_Ini = vdblCounterIndexForceQuestion_Ini + 1
                                        tmpVintCounterIndex = vdblCounterIndexForceQuestion_Ini
                                    Catch ex As Exception

                                    End Try

                                Else
                                    vboolMoveInatInVector = True
                                    Try
                                        tintsqlCodeLineNumberPOS = 37
                                        ' The tail copy uses the same grow-then-write pattern with
                                        ' its own counter, which keeps the later entries in their
                                        ' original order.
                                        ReDim Preserve vSTRArrayItemIDForceQuestion_TEMP_End(CInt(vdblCounterIndexForceQuestion_End))
                                        ReDim Preserve vdblArrayPriceModeForceQuestion_TEMP_End(CInt(vdblCounterIndexForceQuestion_End))
                                        ReDim Preserve vSTRArrayParentIDForceQuestion_TEMP_End(CInt(vdblCounterIndexForceQuestion_End))
                                        ReDim Preserve vSTRArrayItemChIDForceQuestion_TEMP_End(CInt(vdblCounterIndexForceQuestion_End))
                                        ReDim Preserve vLngArrayUniqIDForceQuestion_TEMP_End(CInt(vdblCounterIndexForceQuestion_End))


                                        tintsqlCodeLineNumberPOS = 40
                                        vSTRArrayItemIDForceQuestion_TEMP_End(CInt(vdblCounterIndexForceQuestion_End)) = vSTRArrayItemIDForceQuestion(indexCont)
                                        vdblArrayPriceModeForceQuestion_TEMP_End(CInt(vdblCounterIndexForceQuestion_End)) = vdblArrayPriceModeForceQuestion(indexCont)
                                        vSTRArrayParentIDForceQuestion_TEMP_End(CInt(vdblCounterIndexForceQuestion_End)) = vSTRArrayParentIDForceQuestion(indexCont)
                                        vSTRArrayItemChIDForceQuestion_TEMP_End(CInt(vdblCounterIndexForceQuestion_End)) = vSTRArrayItemChIDForceQuestion(indexCont)
                                        vLngArrayUniqIDForceQuestion_TEMP_End(CInt(vdblCounterIndexForceQuestion_End)) = vLngArrayUniqIDForceQuestion(indexCont)


                                        'item already Is used in force question, must be re-file and removed from global arrays

                                        vdblCounterIndexForceQuestion_End = vdblCounterIndexForceQuestion_End + 1

                                        tintsqlCodeLineNumberPOS = 46
                                    Catch ex As Exception

                                    End Try

                                End If
                            Next
                            tintsqlCodeLineNumberPOS = 48

                        Catch ex As Exception
                            Call MsgBox("Error #019090 " & Err.Description() & ". Please contact your system manager. " & tintsqlCodeLineNumberPOS)

                        End Try

                        tintsqlCodeLineNumberPOS = 49

                        If vboolMoveInatInVector Then
                            'Funçao pra arrumar vetores pra rodar as forcas
                            Try
                                tintsqlCodeLineNumberPOS = 50
                                ' vintForceQtyForceQuestionCounter drops by one for each call that
                                ' performs the split.
                                vintForceQtyForceQuestionCounter = vintForceQtyForceQuestionCounter - 1
                                tintsqlCodeLineNumberPOS = 51
                                ' Array assignment shares the head arrays instead of copying them.
                                ' The ReDim lines below then give the _TEMP_Ini names new one-slot
                                ' arrays, so the queue keeps the head and the next split starts
                                ' from empty temp arrays.
                                vSTRArrayItemIDForceQuestion = vSTRArrayItemIDForceQuestion_TEMP_Ini
                                vdblArrayPriceModeForceQuestion = vdblArrayPriceModeForceQuestion_TEMP_Ini
                                vSTRArrayParentIDForceQuestion = vSTRArrayParentIDForceQuestion_TEMP_Ini
                                vSTRArrayItemChIDForceQuestion = vSTRArrayItemChIDForceQuestion_TEMP_Ini
                                vLngArrayUniqIDForceQuestion = vLngArrayUniqIDForceQuestion_TEMP_Ini


                                tintsqlCodeLineNumberPOS = 56
                                ReDim vSTRArrayItemIDForceQuestion_TEMP_Ini(0)
                                ReDim vdblArrayPriceModeForceQuestion_TEMP_Ini(0)
                                ReDim vSTRArrayParentIDForceQuestion_TEMP_Ini(0)
                                ReDim vSTRArrayItemChIDForceQuestion_TEMP_Ini(0)
                                ReDim vLngArrayUniqIDForceQuestion_TEMP_Ini(0)

                                ' The ReDim Preserve below keeps the entries just copied into the
                                ' head and adds one empty slot after them, where the new questions
                                ' are written. Example: current index 1 gives a two-entry head
                                ' (UBound 1), so the arrays become slots 0 to 2 with slot 2 empty.
                                tmpVintCounterIndex = UBound(vLngArrayUniqIDForceQuestion)
                                tmpVintCounterIndex = tmpVintCounterIndex + 1

                                ReDim Preserve vSTRArrayItemIDForceQuestion(tmpVintCounterIndex)
                                ReDim Preserve vdblArrayPriceModeForceQuestion(tmpVintCounterIndex)
                                ReDim Preserve vSTRArrayParentIDForceQuestion(tmpVintCounterIndex)
                                ReDim Preserve vSTRArrayItemChIDForceQuestion(tmpVintCounterIndex)
                                ReDim Preserve vLngArrayUniqIDForceQuestion(tmpVintCounterIndex)

                            Catch ex As Exception

                            End Try
                            ' After the spare slot is added, UBound equals the head length. A
                            ' two-entry head gives UBound 2 and adds one to
                            ' m_vintForceQtyForceQuestion. An empty head gives UBound 0, which
                            ' resets it to vintForceQuestionCount and sets vintForceQuestionQty to
                            ' 0.
                            If UBound(vSTRArrayItemIDForceQuestion) > 0 Then
                                m_vintForceQtyForceQuestion = m_vintForceQtyForceQuestion + 1

                            Else
                                m_vintForceQtyForceQuestion = vintForceQuestionCount
                                vintForceQuestionQty = 0
                            End If
                        End If

                    Else
                        ' Fresh arrays get vintForceQuestionCount + 1 slots. ReDim without
                        ' Preserve drops every queued entry, and tmpVintCounterIndex is still 0
                        ' here, so writing starts at slot 0.
                        ReDim vSTRArrayItemIDForceQuestion(vintForceQuestionCount)
                        ReDim vdblArrayPriceModeForceQuestion(vintForceQuestionCount)
                        ReDim vSTRArrayParentIDForceQuestion(vintForceQuestionCount)
                        ReDim vSTRArrayItemChIDForceQuestion(vintForceQuestionCount)
                        ReDim vLngArrayUniqIDForceQuestion(vintForceQuestionCount)

                        m_vintForceQtyForceQuestion = vintForceQuestionCount
                        vintForceQuestionQty = 0

                    End If
                    tintsqlCodeLineNumberPOS = 58

                Else
                    tintsqlCodeLineNumberPOS = 60
                    tmpVintCounterIndex = 0
                    ' With a count of 0, the arrays are left as they are and tmpVintCounterIndex
                    ' stays 0.
                    If vintForceQuestionCount > 0 Then

                        ' With an existing queue, the arrays grow by Count slots and Preserve keeps
                        ' every entry. Writing below starts at the old spare last slot, while
                        ' m_vintForceQtyForceQuestion adds Count to its earlier total.
                        If UBound(vSTRArrayItemIDForceQuestion) > 0 Then
                            ' Example: UBound 2 (two queued entries plus a spare) with a count of
                            ' 3 grows the arrays to UBound 5. New questions are written from slot
                            ' 2, so they fill slots 2 to 4 and slot 5 becomes the new spare.
                            tmpVintCounterIndex = UBound(vSTRArrayItemIDForceQuestion)
                            GrowForceQuestionArrays(tmpVintCounterIndex + vintForceQuestionCount)

                            m_vintForceQtyForceQuestion = m_vintForceQtyForceQuestion + vintForceQuestionCount
                        Else
                            ' A one-slot queue is rebuilt instead: a count of 2 gives slots 0 to
                            ' 2, writing starts at 0, and slot 2 stays spare.
                            ReDim vSTRArrayItemIDForceQuestion(vintForceQuestionCount)
                            ReDim vdblArrayPriceModeForceQuestion(vintForceQuestionCount)
                            ReDim vSTRArrayParentIDForceQuestion(vintForceQuestionCount)
                            ReDim vSTRArrayItemChIDForceQuestion(vintForceQuestionCount)
                            ReDim vLngArrayUniqIDForceQuestion(vintForceQuestionCount)

                            m_vintForceQtyForceQuestion = vintForceQuestionCount
                            vintForceQuestionQty = 0

                        End If
                    End If

                End If

            Else

                tintsqlCodeLineNumberPOS = 70
                ' Rebuild for any apiModifier other than 1: the arrays get count + 1 slots, then
                ' slots 0 to count - 1 of four arrays are set to empty or 0.
                ' vLngArrayUniqIDForceQuestion and the last slot keep the defaults that ReDim
                ' gives them. With a count of 0 the loop body does not run.
                ReDim vSTRArrayItemIDForceQuestion(vintForceQuestionCount)
                ReDim vdblArrayPriceModeForceQuestion(vintForceQuestionCount)
                ReDim vSTRArrayParentIDForceQuestion(vintForceQuestionCount)
                ReDim vSTRArrayItemChIDForceQuestion(vintForceQuestionCount)
                ReDim vLngArrayUniqIDForceQuestion(vintForceQuestionCount)
                For indexIF = 0 To UBound(vSTRArrayItemIDForceQuestion) - 1

                    vSTRArrayItemIDForceQuestion(indexIF) = ""
                    vdblArrayPriceModeForceQuestion(indexIF) = 0
                    vSTRArrayParentIDForceQuestion(indexIF) = ""
                    vSTRArrayItemChIDForceQuestion(indexIF) = ""

                Next
                m_vintForceQtyForceQuestion = vintForceQuestionCount
                ' The option list is cleared only on this rebuild path. The append and split paths
                ' leave it as it is.
                Me.myForcedChoiceOptList.Clear()
                vintForceQuestionQty = 0
                tmpVintCounterIndex = 0

            End If
            tintsqlCodeLineNumberPOS = 72
            ' Saved before loading so that the panel later starts at the first slot written by
            ' this call. That slot is 0 after a rebuild, the old spare slot after an append, or
            ' the slot after the head after a split.
            Dim vintFirstNewForceQuestion As Integer = tmpVintCounterIndex

            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                Dim rowsItems5() As DataRow
                Dim vboolRecordFound As Boolean = False

                Dim tintIndex As Integer = 0
                tintsqlCodeLineNumberPOS = 73
                Try
                    If pTypeMultiCpny = 1 Then
                        ' Rows are sorted by the id column, which sets the order in which the
                        ' questions are queued.
                        rowsItems5 = dtRtItCh75207ForceChoiceItemDef_DT.Select("itmcd = '" & apiItemId.Trim & "' and CpnyID = " & pCpnyID, "id")
                    Else
                        rowsItems5 = dtRtItCh75207ForceChoiceItemDef_DT.Select("itmcd = '" & apiItemId.Trim & "'", "id")
                    End If

                    tintsqlCodeLineNumberPOS = 74
                    If rowsItems5 IsNot Nothing AndAlso rowsItems5.Length > 0 Then
                        ' Any matching row marks the item as having force questions, even if no
                        ' row later passes validation.
                        vboolItemHasForceQuestion = True
                        'with return data, we start temporary variables

                        Try

                            For tintIndex = 0 To rowsItems5.Length - 1
                                tintsqlCodeLineNumberPOS = 75
                                ' This flag is set for every matched row here, and this method
                                ' never sets it back to False.
                                _vboolFindItemHasFoundForceQuestion = True
                                If Not String.IsNullOrEmpty(rowsItems5(tintIndex)("itmcd").ToString) Then
                                    tintsqlCodeLineNumberPOS = 76

                                    If Not String.IsNullOrEmpty(rowsItems5(tintIndex)("QstnId").ToString) Then
                                        tempForceQuestionId = rowsItems5(tintIndex)("QstnId").ToString.Trim
                                    Else
                                        tempForceQuestionId = ""
                                    End If

                                    tintsqlCodeLineNumberPOS = 77
                                    ' A row is queued only when ValidateCycleItemHasForceQuestion
                                    ' returns True for its QstnId. An empty QstnId is passed as an
                                    ' empty string.
                                    Dim bRet As Boolean = ValidateCycleItemHasForceQuestion(tempForceQuestionId.Trim, pTypeMultiCpny, pCpnyID)

                                    tintsqlCodeLineNumberPOS = 79
                                    If bRet Then
                                        vboolSaveFoundForceQuestion = True

                                        tintsqlCodeLineNumberPOS = 80

                                        ' The arrays grow when the write index passes the upper
                                        ' bound, so each accepted row gets its own slot.
                                        GrowForceQuestionArrays(tmpVintCounterIndex)


                                        ' The arrays have already grown by this point, so a
                                        ' validated row whose QstnId is empty or "0" can leave one
                                        ' unused slot at the end without moving the write index.
                                        ' Example: index 2 and UBound 1 grow to UBound 2, a "0"
                                        ' row writes nothing, and the next accepted row still goes
                                        ' to slot 2.
                                        If Not String.IsNullOrEmpty(rowsItems5(tintIndex)("QstnId").ToString) And rowsItems5(tintIndex)("QstnId").ToString.Trim <> "0" Then

                                            tintsqlCodeLineNumberPOS = 81
                                            vSTRArrayItemIDForceQuestion(tmpVintCounterIndex) = rowsItems5(tintIndex)("QstnId").ToString.Trim
                                            tintsqlCodeLineNumberPOS = 82
                                            ' New entries always get 0 in
                                            ' vLngArrayUniqIDForceQuestion.
                                            vLngArrayUniqIDForceQuestion(tmpVintCounterIndex) = 0
                                            tintsqlCodeLineNumberPOS = 83
                                            tempForceQuestionId = rowsItems5(tintIndex)("QstnId").ToString.Trim
                                            If Not String.IsNullOrEmpty(rowsItems5(tintIndex)("PrcMd").ToString) Then
                                                vdblArrayPriceModeForceQuestion(tmpVintCounterIndex) = rowsItems5(tintIndex)("PrcMd")
                                                tmpDouble = rowsItems5(tintIndex)("PrcMd")
                                            Else
                                                vdblArrayPriceModeForceQuestion(tmpVintCounterIndex) = 0
                                            End If
                                            tintsqlCodeLineNumberPOS = 84
                                            If Not String.IsNullOrEmpty(rowsItems5(tintIndex)("itmcd").ToString) Then
                                                ' The row's own itmcd goes to
                                                ' vSTRArrayItemChIDForceQuestion, and apiItemId goes
                                                ' to vSTRArrayParentIDForceQuestion just below, so
                                                ' each new slot records both codes.
                                                vSTRArrayItemChIDForceQuestion(tmpVintCounterIndex) = rowsItems5(tintIndex)("itmcd").ToString.Trim
                                                myStrTempValue = rowsItems5(tintIndex)("itmcd").ToString.Trim
                                            Else
                                                vSTRArrayItemChIDForceQuestion(tmpVintCounterIndex) = 0
                                            End If
                                            tintsqlCodeLineNumberPOS = 85
                                            vSTRArrayParentIDForceQuestion(tmpVintCounterIndex) = apiItemId.Trim

                                            tmpVintCounterIndex = tmpVintCounterIndex + 1
                                        End If
                                    End If
                                    ' Set for every row with a non-empty itmcd, whether or not it
                                    ' was queued, so a rejected row still prevents the procedure
                                    ' fallback below.
                                    vboolRecordFound = True
                                End If
                            Next
                        Catch ex As Exception
                            Call MsgBox("Error #584232, " & Err.Description() & ". Please contact your system manager. " & tmpVintCounterIndex & " " & tintsqlCodeLineNumberPOS)
                        End Try


                    End If
                Catch ex As Exception
                    Call MsgBox("Error #515236, " & Err.Description() & ". Please contact your system manager. " & tintsqlCodeLineNumberPOS)
                End Try

                tintsqlCodeLineNumberPOS = 86
                ' Runs only when no table row had a non-empty itmcd. The procedure rows go through
                ' the same validation and slot writing as the table rows.
                If vboolRecordFound = False Then ' /// REVIEW IF DATA IS STILL IN AS/400

                    If pTypeMultiCpny = 1 Then
                        stSQL = "{call spGetSQLItmFChdtRtItCh75207Cpny (?,?)}"
                    Else
                        stSQL = "{call spGetSQLItmFChdtRtItCh75207 (?)}"

                    End If

                    ' This lookup uses the separate connection sqlConncnConEvviTix3 from
                    ' ModuloConexion, not the one used for the count.
                    Dim sqlQuery3 As OdbcCommand = New OdbcCommand(stSQL, ModuloConexion.sqlConncnConEvviTix3)

                    sqlQuery3.CommandType = CommandType.StoredProcedure
                    Try


                        sqlQuery3.Parameters.Add("@itmcd", Odbc.OdbcType.NVarChar, 20).Value = apiItemId.Trim
                        If pTypeMultiCpny = 1 Then


                            sqlQuery3.Parameters.Add("@CpnyID", Odbc.OdbcType.Int).Value = pCpnyID
                        End If
                    Catch ex As Exception
                        Call MsgBox("Error 3001, Creating parameter verify licensed. Please Contact your system manager." & ex.Message.ToString)
                        Call WriteLogFilesACD("logsec.log", "Error 3001, Creating parameter verify licensed. Please Contact your system manager." & ex.Message.ToString)
                        sqlConncnConEvviTix3.Close()

                        ' Leaving here skips the tail re-append and the panel, so entries already
                        ' moved into the _TEMP_End arrays stay there.
                        Exit Sub
                    End Try
                    Try
                        sqlConncnConEvviTix3.Open()
                        sqlReader3 = sqlQuery3.ExecuteReader()
                        tintsqlCodeLineNumberPOS = 93

                        If sqlReader3.HasRows Then
                            vboolItemHasForceQuestion = True
                            tintsqlCodeLineNumberPOS = 94
                            Do While sqlReader3.Read()
                                tintsqlCodeLineNumberPOS = 95
                                If Not String.IsNullOrEmpty(sqlReader3.Item("QstnId").ToString) Then
                                    tempForceQuestionId = sqlReader3.Item("QstnId").ToString.Trim
                                Else
                                    tempForceQuestionId = ""
                                End If
                                tintsqlCodeLineNumberPOS = 96
                                Dim bRet As Boolean = ValidateCycleItemHasForceQuestion(tempForceQuestionId.Trim, pTypeMultiCpny, pCpnyID)
                                tintsqlCodeLineNumberPOS = 97
                                If bRet Then
                                    vboolSaveFoundForceQuestion = True
                                    tintsqlCodeLineNumberPOS = 98
                                    ' Unlike the table path, the arrays grow only after the
                                    ' empty-or-"0" check, so a skipped row adds no slot.
                                    If Not String.IsNullOrEmpty(sqlReader3.Item("QstnId").ToString) And sqlReader3.Item("QstnId").ToString.Trim <> "0" Then
                                        tintsqlCodeLineNumberPOS = 99
                                        ' Here the found flag is set only for queued rows, whereas
                                        ' the table path sets it for every matched row.
                                        _vboolFindItemHasFoundForceQuestion = True

                                        tintsqlCodeLineNumberPOS = 100
                                        GrowForceQuestionArrays(tmpVintCounterIndex)
                                        vSTRArrayItemIDForceQuestion(tmpVintCounterIndex) = sqlReader3.Item("QstnId").ToString.Trim
                                        tempForceQuestionId = sqlReader3.Item("QstnId").ToString.Trim
                                        vLngArrayUniqIDForceQuestion(tmpVintCounterIndex) = 0
                                        tintsqlCodeLineNumberPOS = 102
                                        If Not String.IsNullOrEmpty(sqlReader3.Item("PrcMd").ToString) Then
                                            vdblArrayPriceModeForceQuestion(tmpVintCounterIndex) = sqlReader3.Item("PrcMd")
                                            tmpDouble = sqlReader3.Item("PrcMd")
                                        Else
                                            vdblArrayPriceModeForceQuestion(tmpVintCounterIndex) = 0
                                        End If
                                        tintsqlCodeLineNumberPOS = 104
                                        If Not String.IsNullOrEmpty(sqlReader3.Item("itmcd").ToString) Then
                                            vSTRArrayItemChIDForceQuestion(tmpVintCounterIndex) = sqlReader3.Item("itmcd").ToString.Trim
                                            myStrTempValue = sqlReader3.Item("itmcd").ToString.Trim
                                        Else
                                            vSTRArrayItemChIDForceQuestion(tmpVintCounterIndex) = 0
                                        End If
                                        vSTRArrayParentIDForceQuestion(tmpVintCounterIndex) = apiItemId.Trim

                                        tmpVintCounterIndex = tmpVintCounterIndex + 1
                                    End If
                                End If

                            Loop

                        End If
                        sqlQuery3.Dispose()
                        sqlConncnConEvviTix3.Close()
                    Catch ex As Exception
                        Call MsgBox("Error #22244 " & Err.Description() & ". Please contact your system manager. " & tintsqlCodeLineNumberPOS)
                        Call WriteLogFilesACD("logsec.log", "Error 1002, Trying to read licensed key. Please Contact your system manager." & ex.Message.ToString)
                        sqlConncnConEvviTix3.Close()
                        sqlQuery3.Dispose()

                        ' As with the parameter failure, returning here skips the tail re-append
                        ' and the panel.
                        Exit Sub
                    End Try
                End If

            Else


                ' The OleDb path has no CpnyID filter and queues rows in descending QstnId order,
                ' unlike the id order used on the table path.
                stSQL = "select itmcd,itmds,QstnId,PrcMd from dtRtItCh75207 Where itmcd = ? order by QstnId desc"

                Try
                    OledbConnEvviTix2 = New OleDbConnection(gStrConnectionStringDB1)
                Catch ex As Exception
                    ' A failure to build the connection is only logged, with no message box.
                    Call WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & Err.Description())

                End Try

                sqlQuery2 = New OleDbCommand(stSQL, OledbConnEvviTix2)
                sqlQuery2.CommandType = CommandType.Text
                sqlQuery2.Parameters.AddWithValue("@itmcd", apiItemId.Trim)


                Try
                    OledbConnEvviTix2.Open()
                    sqlReader2 = sqlQuery2.ExecuteReader()
                    tintsqlCodeLineNumberPOS = 103

                    If sqlReader2.HasRows Then
                        vboolItemHasForceQuestion = True
                        Do While sqlReader2.Read()
                            If Not String.IsNullOrEmpty(sqlReader2.Item("QstnId").ToString) Then
                                tempForceQuestionId = sqlReader2.Item("QstnId").ToString.Trim
                            Else
                                tempForceQuestionId = ""
                            End If

                            ' The rules match the procedure path. Each row is validated, and an
                            ' empty or "0" QstnId is skipped. The arrays grow only for a queued
                            ' row, and then all five arrays are written and the index advances.
                            Dim bRet As Boolean = ValidateCycleItemHasForceQuestion(tempForceQuestionId.Trim, pTypeMultiCpny, pCpnyID)
                            If bRet Then
                                vboolSaveFoundForceQuestion = True

                                If Not String.IsNullOrEmpty(sqlReader2.Item("QstnId").ToString) And sqlReader2.Item("QstnId").ToString.Trim <> "0" Then

                                    _vboolFindItemHasFoundForceQuestion = True
                                    GrowForceQuestionArrays(tmpVintCounterIndex)
                                    vSTRArrayItemIDForceQuestion(tmpVintCounterIndex) = sqlReader2.Item("QstnId").ToString.Trim
                                    tempForceQuestionId = sqlReader2.Item("QstnId").ToString.Trim
                                    vLngArrayUniqIDForceQuestion(tmpVintCounterIndex) = 0
                                    If Not String.IsNullOrEmpty(sqlReader2.Item("PrcMd").ToString) Then
                                        vdblArrayPriceModeForceQuestion(tmpVintCounterIndex) = sqlReader2.Item("PrcMd")
                                        tmpDouble = sqlReader2.Item("PrcMd")
                                    Else
                                        vdblArrayPriceModeForceQuestion(tmpVintCounterIndex) = 0
                                    End If
                                    If Not String.IsNullOrEmpty(sqlReader2.Item("itmcd").ToString) Then
                                        vSTRArrayItemChIDForceQuestion(tmpVintCounterIndex) = sqlReader2.Item("itmcd").ToString.Trim
                                        myStrTempValue = sqlReader2.Item("itmcd").ToString.Trim
                                    Else
                                        vSTRArrayItemChIDForceQuestion(tmpVintCounterIndex) = 0
                                    End If
                                    vSTRArrayParentIDForceQuestion(tmpVintCounterIndex) = apiItemId.Trim

                                    tmpVintCounterIndex = tmpVintCounterIndex + 1

                                End If
                            End If
                        Loop

                    End If
                Catch ex As Exception
                    ' A read failure is logged without a message, and the call ends before the
                    ' tail re-append and the panel steps.
                    Call WriteLogFilesACD("logerr2.log", "Error 1002, Trying to read licensed key. Please Contact your system manager." & ex.Message.ToString)
                    OledbConnEvviTix2.Close()
                    sqlQuery2.Dispose()
                    Exit Sub
                End Try
                sqlQuery2.Dispose()
                OledbConnEvviTix2.Close()


            End If


            tintsqlCodeLineNumberPOS = 116


            ' Set only by the split branch. The tail arrays are appended after the last slot
            ' written by this call, so the queue order becomes head, new questions, tail.
            If vboolMoveInatInVector Then
                vboolMoveInatInVector = False
                tintsqlCodeLineNumberPOS = 117
                ' Example: a two-entry head is grown to UBound 2, and two new questions are
                ' written at slots 2 and 3 (UBound 3). _Start is then 4, and a two-entry tail
                ' lands at slots 4 and 5. If no question was written, slot 2 stays empty between
                ' the head and the tail.
                vdblCounterIndexForceQuestion_Start = UBound(vSTRArrayItemIDForceQuestion) + 1

                Try

                    Dim vintCounterTEMPSTART As Integer = 0
                    tintsqlCodeLineNumberPOS = 118
                    For vintCounterTEMPSTART = 0 To UBound(vSTRArrayItemIDForceQuestion_TEMP_End)
                        Try
                            tintsqlCodeLineNumberPOS = 120
                            ' Each tail entry grows all five arrays by one, up to its own index,
                            ' before it is written, so the arrays keep one length.
                            ReDim Preserve vSTRArrayItemIDForceQuestion(CInt(vdblCounterIndexForceQuestion_Start))
                            ReDim Preserve vdblArrayPriceModeForceQuestion(CInt(vdblCounterIndexForceQuestion_Start))
                            ReDim Preserve vSTRArrayParentIDForceQuestion(CInt(vdblCounterIndexForceQuestion_Start))
                            ReDim Preserve vSTRArrayItemChIDForceQuestion(CInt(vdblCounterIndexForceQuestion_Start))
                            ReDim Preserve vLngArrayUniqIDForceQuestion(CInt(vdblCounterIndexForceQuestion_Start))


                            tintsqlCodeLineNumberPOS = 128
                            vSTRArrayItemIDForceQuestion(CInt(vdblCounterIndexForceQuestion_Start)) = vSTRArrayItemIDForceQuestion_TEMP_End(vintCounterTEMPSTART)
                            vdblArrayPriceModeForceQuestion(CInt(vdblCounterIndexForceQuestion_Start)) = vdblArrayPriceModeForceQuestion_TEMP_End(vintCounterTEMPSTART)
                            vSTRArrayParentIDForceQuestion(CInt(vdblCounterIndexForceQuestion_Start)) = vSTRArrayParentIDForceQuestion_TEMP_End(vintCounterTEMPSTART)
                            vSTRArrayItemChIDForceQuestion(CInt(vdblCounterIndexForceQuestion_Start)) = vSTRArrayItemChIDForceQuestion_TEMP_End(vintCounterTEMPSTART)
                            vLngArrayUniqIDForceQuestion(CInt(vdblCounterIndexForceQuestion_Start)) = vLngArrayUniqIDForceQuestion_TEMP_End(vintCounterTEMPSTART)
                            'item already Is used in force question, must be re-file and removed from global arrays
                            tintsqlCodeLineNumberPOS = 134
                            vdblCounterIndexForceQuestion_Start = vdblCounterIndexForceQuestion_Start + 1

                        Catch ex As Exception

                        End Try
                    Next
                    tintsqlCodeLineNumberPOS = 140
                    ' The tail arrays are cut back to one empty slot so the next split starts from
                    ' empty.
                    ReDim vSTRArrayItemIDForceQuestion_TEMP_End(0)
                    ReDim vdblArrayPriceModeForceQuestion_TEMP_End(0)
                    ReDim vSTRArrayParentIDForceQuestion_TEMP_End(0)
                    ReDim vSTRArrayItemChIDForceQuestion_TEMP_End(0)
                    ReDim vLngArrayUniqIDForceQuestion_TEMP_End(0)

                Catch ex As Exception

                End Try

            End If

            tintsqlCodeLineNumberPOS = 150
            ' Both a validated row and a write index above 0 are needed. The index test looks at
            ' the total, so after an append the old entries alone already make the index non-zero.
            If vboolSaveFoundForceQuestion And tmpVintCounterIndex > 0 Then
                tintsqlCodeLineNumberPOS = 154

                ' The panel shows the first question written by this call, after those queued
                ' before it.
                vintForceQuestionQty = vintFirstNewForceQuestion

                ' A blank question ID at the first new slot means nothing is opened.
                If vSTRArrayItemIDForceQuestion(vintForceQuestionQty).Trim = "" Then


                Else


                    tintsqlCodeLineNumberPOS = 156
                    ' The panel is raised and moved to left 5, top 4 before the question cycle
                    ' starts.
                    Me.grpCtFrame24FC.BringToFront()
                    Me.grpCtFrame24FC.Left = 5
                    Me.grpCtFrame24FC.Top = 4


                    tintsqlCodeLineNumberPOS = 158
                    ' Both choice counters start at 0 for the question about to be shown.
                    vintNumberChoiceForceQuestionCounter = 0
                    vintFreeChoiceForceQuestionCounter = 0

                    If _vboolFindItemHasQuestionCombinedWithPixelFeatureCode_Running Then
                        _vboolFindItemPixelFeatureCode_hasForcedQuestion = True
                    End If
                    If _vboolFindItemHasFoundForceQuestion Then
                        _vboolFindItemHasQuestionCombinedWithPixelCb_FChoice = True
                    End If

                    ' CycleItemHasForceQuestion receives the QstnId, PrcMd and parent item of the
                    ' slot at vintForceQuestionQty, so the first question added by this call is
                    ' started, not one queued earlier.
                    CycleItemHasForceQuestion(vSTRArrayItemIDForceQuestion(vintForceQuestionQty).Trim, vdblArrayPriceModeForceQuestion(vintForceQuestionQty), vSTRArrayParentIDForceQuestion(vintForceQuestionQty), pTypeMultiCpny, pCpnyID)
                    If vboolItemHasForceQuestion = False Then
                        'force question procesed and not found anymore (chef level modifications for example).

                    Else

                    End If

                End If


            End If


        Catch ex As Exception
            Call MsgBox(Err.Description() & ". Please contact your system manager. " & tintsqlCodeLineNumberPOS)

        End Try

    End Sub

    ''' <summary>
    ''' Grows the five queue arrays together so that pIndex is a valid slot.
    ''' </summary>
    Private Sub GrowForceQuestionArrays(ByVal pIndex As Integer)
        ' Only the bound of the item-ID array is checked, so the five arrays must stay the same
        ' length; every resize of them in this file changes all five together. A pIndex at or
        ' below the bound leaves them untouched, and Preserve keeps existing entries. Example:
        ' UBound 3 with pIndex 5 gives slots 0 to 5, with slots 4 and 5 empty.
        If pIndex > UBound(vSTRArrayItemIDForceQuestion) Then
            ReDim Preserve vSTRArrayItemIDForceQuestion(pIndex)
            ReDim Preserve vdblArrayPriceModeForceQuestion(pIndex)
            ReDim Preserve vSTRArrayParentIDForceQuestion(pIndex)
            ReDim Preserve vSTRArrayItemChIDForceQuestion(pIndex)
            ReDim Preserve vLngArrayUniqIDForceQuestion(pIndex)
        End If
    End Sub

#End Region

End Class
