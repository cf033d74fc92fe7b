' Drives modifier navigation and offer lookup on the main form. The two Push methods follow one
' pattern. Each stores the chosen menu group and option in form-level state and shows the matching
' products. It then appends an entry to four parallel back-history arrays, rebuilds the breadcrumb
' label from that history, and resets the four parallel forward-history arrays declared here.
' ShowOfferDetails and FindModifierMenuIdOptions read rows either through an ODBC stored procedure
' or an OleDb query, chosen by m_gvintWorkingDatabaseType_SQLServer_Access, and copy them into a
' grid or into shared modifier fields. Errors are caught locally and reported in message boxes
' carrying numeric progress markers.
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports lannero.ModuloConexion
Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

    'moving forth and backward tasks
    Private vstrLastKeyOptSelectedGoForward() As String
    Private vstrLastMenuGrpIDSelectedGoForward() As String
    Private vstrLastKeyOptTypeSelectedGoForward() As String
    Private vstrLastModGroupIDSelectedGoForward() As String
    'original color settings at button
    ''' <summary>
    ''' Records a combo modifier selection: shows the group's products when a group code is given,
    ''' appends the option to the back history, rebuilds the breadcrumb label and clears the forward
    ''' history.
    ''' </summary>
    Public Sub PushToolBarModifiersCombo(ByVal pbmMenu As String, ByVal pbmModGroup As String, ByVal pbmModName As String)
        ' boolFoundMatch only records that the exception path below has already set the history
        ' count, so the normal increment is skipped.
        Dim boolFoundMatch As Boolean
        m_vstrOptionModifierGroupIdSelected = ""

        Dim intCounterId14 As Integer = 0
        Dim intRecCount As Integer = 0
        Dim intObjCnpyId As Integer = 0
        Dim intEnbindCnpyId As Integer = 0
        ' When company filtering is on, the selected caller company ID and a flag of 1 are passed
        ' to the display routine; otherwise both stay 0.
        If m_vboolEnabledCompanyID Then
            intObjCnpyId = vintSelectedCallCpnyID
            intEnbindCnpyId = 1
        End If
        Try
            ' intRecCount is raised at each stage (1, 7, 9, 12, 14, 16, 18), and its last value is
            ' appended to the error message so a failure can be placed among these steps.
            intRecCount = 1
            vMenuGrp = pbmMenu.Trim()
            vstrKeyMod = pbmModName
            vstrActiveModifierOpt = vstrKeyMod.Trim()
            vstrCodeIdMod = pbmModGroup
            vboolRestaurantToppingOption = True    'enabling pop up for restaurant menus
            vboolModMenuKeyOptCountGoForwardStart = True
            intRecCount = 7
            ' A blank group code skips the product display and paging setup, but the option is
            ' still pushed onto the back history below.
            If Not vstrCodeIdMod.Trim() = "" Then
                m_vstrOptionModifierGroupIdSelected = vstrCodeIdMod.Trim()
                ' The page count is looked up with the group code prefixed by "C". Paging is
                ' enabled only when more than one page exists, and browsing restarts at page 1
                ' with this combo as the next/back filter.
                EvviTixVariables.m_gvintTotalProductPagesByComboMeal = SearchModifierPages("C" + vstrCodeIdMod.Trim(), m_vboolEnabledCompanyID, vintSelectedCallCpnyID)
                If EvviTixVariables.m_gvintTotalProductPagesByComboMeal > 1 Then
                    EvviTixVariables.m_gvboolEnabledUsePagesByComboMealToFilterProducts = True
                Else
                    EvviTixVariables.m_gvboolEnabledUsePagesByComboMealToFilterProducts = False
                End If
                EvviTixVariables.m_gvintNextProductPagesByCategory = 1
                EvviTixVariables.m_gvstrCurrentComboMeal_filterNextBack = vstrCodeIdMod.Trim()
                EvviTixVariables.m_gvintProccessingMenuOptionOrForcedChoiceOrCombo = 3
                DisplayProductGroupModifiersCombo(vstrCodeIdMod.Trim(), intEnbindCnpyId, intObjCnpyId)
                ' Stored after the display call because this value is what gets written into the
                ' ModGroup back-history slot further down; with a blank code it keeps its previous
                ' value.
                vstrGroupModifierIdItemSelected = pbmModGroup 'because we need the code to the Modifiers
                vboolRestaurantToppingOptionCondimentAdded = False
            End If
            intRecCount = 9
            'Going back if required
            boolFoundMatch = False
            ' Normally the count becomes UBound + 1: if the array was last sized to bound 3, the
            ' count becomes 4. If UBound throws with Err.Number 9, the count restarts at 1; any
            ' other error increments the previous count.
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
            ' ReDim Preserve to bound count keeps existing entries and adds an empty trailing slot
            ' at index count. The new entry goes at count - 1, which was the previous trailing
            ' slot. Example: bound 3 gives count 4, the arrays grow to bound 4, the entry is
            ' written at 3, and index 4 stays empty. All four arrays must be resized together
            ' because they are read by the same index.
            ReDim Preserve vstrLastKeyOptSelectedGoBack(vlngMenuKeyOptCountGoBack)
            ReDim Preserve vstrLastMenuGrpIDSelectedGoBack(vlngMenuKeyOptCountGoBack)
            ReDim Preserve vstrLastKeyOptTypeSelectedGoBack(vlngMenuKeyOptCountGoBack)
            ReDim Preserve vstrLastModGroupIDSelectedGoBack(vlngMenuKeyOptCountGoBack)
            intRecCount = 14

            vstrLastMenuGrpIDSelectedGoBack(vlngMenuKeyOptCountGoBack - 1) = vMenuGrp
            vstrLastKeyOptSelectedGoBack(vlngMenuKeyOptCountGoBack - 1) = vstrKeyMod
            ' The entry type is stored as the string "2"; both push methods write this same value.
            vstrLastKeyOptTypeSelectedGoBack(vlngMenuKeyOptCountGoBack - 1) = 2
            vstrLastModGroupIDSelectedGoBack(vlngMenuKeyOptCountGoBack - 1) = vstrGroupModifierIdItemSelected
            'add stored ModifierString to the Selection Label
            Me.lblHInfo14MenuSelections.Text = ""
            intRecCount = 16

            ' Rebuilds the breadcrumb from indices 0 to UBound - 1, which skips the trailing empty
            ' slot. Blank entries are also skipped, and each kept one is prefixed with "»".
            ' Example: entries "Pizza" and "Large" give "»Pizza»Large". Errors inside the loop are
            ' swallowed, leaving whatever text was built so far.
            Try
                For intCounterId14 = 0 To (UBound(vstrLastKeyOptSelectedGoBack) - 1)
                    If Not String.IsNullOrEmpty(vstrLastKeyOptSelectedGoBack(intCounterId14).ToString()) And (vstrLastKeyOptSelectedGoBack(intCounterId14).Trim()) <> "" Then
                        Me.lblHInfo14MenuSelections.Text = Me.lblHInfo14MenuSelections.Text.Trim() + "»" + vstrLastKeyOptSelectedGoBack(intCounterId14)
                    End If
                Next
            Catch ex As Exception

            End Try
            intRecCount = 18
            ' A new selection invalidates forward navigation, so the forward arrays are recreated
            ' empty instead of preserved.
            vboolMenuKeyOptCountGoForwardStart = True
            ReDim vstrLastKeyOptSelectedGoForward(1)
            ReDim vstrLastMenuGrpIDSelectedGoForward(1)
            ReDim vstrLastKeyOptTypeSelectedGoForward(1)
            ReDim vstrLastModGroupIDSelectedGoForward(1)
        Catch ex As Exception
            ' The message includes the last intRecCount value to show how far the method got.
            MsgBox("Error #33234401, " + Err.Description + ". Please contact your system manager. " + intRecCount.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Lists the items of one offer. Rows whose sze column equals the trimmed anoCategory are
    ''' loaded into grdItemsMod0, and the grid panel is brought forward only when at least one row
    ''' was loaded.
    ''' </summary>
    Public Sub ShowOfferDetails(ByVal anoCategory As String)
        Dim dtRtMnuKeyMdsConsulta As String = "" 'Table
        Dim sqlQuery As String = ""
        Dim vstrItemCodeNoPresentationView As String = ""
        Dim vstrItemNamePresentationView As String = ""
        Dim vdblPricePresentationView As Double = 0
        Dim vdblQtyPresentationView As Double = 0
        Dim vlngMaxRecordsFreeView As Long = 0
        Dim vstrSizeView As String = "" 'instead of the Item Name 
        Dim intCounterId As Integer = 0
        Dim row_numberNoKey As Long = 0
        ' The grid is cleared first so that rows from a previously shown offer never mix with this
        ' one, even when the query below fails.
        grdItemsMod0.Rows.Clear()
        intCounterId = 1
        Try
            Try
                ' A value of 1 selects the ODBC stored procedure on the shared
                ' sqlConncnConEvviTix2. Any other value uses an OleDb text query on a new
                ' connection built from gStrConnectionStringDB1.
                If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                    ' intCounterId takes the values 443, 4, 9 and 450 as the read progresses, and
                    ' the value is shown in the error message.
                    intCounterId = 443
                    sqlQuery = "{call spGetSQLSpdtRtCitm75109srcSze(?)}"
                    Dim comando2 As New Odbc.OdbcCommand(sqlQuery, sqlConncnConEvviTix2)
                    comando2.CommandType = CommandType.StoredProcedure
                    Try
                        'como el parámetro ya tiene ese nombre, agregamos "@", para extraer desde la clase, deben tener los mismos nombres
                        'pero si se trabaja con la propiedad Odbc.OdbcCommand.Parameters.Add("", Odbc.OdbcType.NVarChar).Value = "", no es necesario tener los mismos nombres en clase de VB.NET y PRoc Almacenado SQL Server
                        comando2.Parameters.Add("@sze", Odbc.OdbcType.NVarChar, 20).Value = (anoCategory.Trim())

                    Catch ex As Exception
                        MsgBox("Error 120044 " + Err.Description + ". Please contact your system manager.")
                    End Try
                    Try
                        sqlConncnConEvviTix2.Open()
                        Dim re2 As Odbc.OdbcDataReader = comando2.ExecuteReader()
                        intCounterId = 4
                        If re2.HasRows = True Then
                            intCounterId = 9
                            'get number of rows in order to save it in the table
                            While re2.Read()
                                ' Each column that reads as null or empty becomes "" or 0 before
                                ' conversion, so CDbl and CLng only see non-empty values. A
                                ' non-numeric value would still raise and be reported by the Catch
                                ' below.
                                If Not String.IsNullOrEmpty(re2("itmcd").ToString()) Then
                                    vstrItemCodeNoPresentationView = re2("itmcd").ToString().Trim()
                                Else
                                    vstrItemCodeNoPresentationView = ""
                                End If
                                If Not String.IsNullOrEmpty(re2("itmds").ToString()) Then
                                    vstrItemNamePresentationView = re2("itmds").ToString().Trim()
                                Else
                                    vstrItemNamePresentationView = ""
                                End If
                                If Not String.IsNullOrEmpty(re2("prc").ToString()) Then
                                    vdblPricePresentationView = CDbl(re2("prc"))
                                Else
                                    vdblPricePresentationView = 0
                                End If
                                If Not String.IsNullOrEmpty(re2("qty").ToString()) Then
                                    vdblQtyPresentationView = CDbl(re2("qty"))
                                Else
                                    vdblQtyPresentationView = 0
                                End If
                                If Not String.IsNullOrEmpty(re2("free").ToString()) Then
                                    vlngMaxRecordsFreeView = CLng(re2("free"))
                                Else
                                    vlngMaxRecordsFreeView = 0
                                End If
                                If Not String.IsNullOrEmpty(re2("sze").ToString()) Then
                                    vstrSizeView = CStr(re2("sze"))
                                Else
                                    vstrSizeView = ""
                                End If
                                ' Cells 0 to 5 receive code, name, price, quantity, free count and
                                ' size, in the grid's column order. Each added row becomes the
                                ' current and selected row, so after the loop the last row read is
                                ' current.
                                Dim newRow34 As New DataGridViewRow()
                                newRow34.CreateCells(grdItemsMod0)
                                newRow34.Cells(0).Value = vstrItemCodeNoPresentationView.Trim()
                                newRow34.Cells(1).Value = vstrItemNamePresentationView.Trim()
                                newRow34.Cells(2).Value = vdblPricePresentationView
                                newRow34.Cells(3).Value = vdblQtyPresentationView
                                newRow34.Cells(4).Value = vlngMaxRecordsFreeView
                                newRow34.Cells(5).Value = vstrSizeView
                                row_numberNoKey = grdItemsMod0.Rows.Add(newRow34)
                                grdItemsMod0.CurrentCell = Me.grdItemsMod0.Rows(row_numberNoKey).Cells(0)
                                Me.grdItemsMod0.Rows(row_numberNoKey).Selected = True
                            End While
                        End If
                        ' The shared connection is closed on success and again in the Catch, so
                        ' the next call can open it again.
                        sqlConncnConEvviTix2.Close()
                    Catch ex As Exception
                        MsgBox("Error 2002042, " + Err.Description + ". Please contact your system manager. " + intCounterId.ToString())
                        sqlConncnConEvviTix2.Close()
                    End Try
                    intCounterId = 450
                Else
                    ' OleDb placeholders are positional, so the "@sze" name given below is not
                    ' used for matching; the single value fills the only "?".
                    sqlQuery = "select itmcd,itmds,prc,qty,free,sze,id from dtRtCitm75109 where sze = ?"
                    Try
                        'Conexión a la base de datos
                        OledbConnEvviTix1 = New OleDbConnection(gStrConnectionStringDB1)
                    Catch ex2 As Exception
                        MessageBox.Show("Error 90180,:" + vbCrLf + ex2.Message)
                    End Try
                    Dim comando2 As New OleDbCommand(sqlQuery, OledbConnEvviTix1)
                    comando2.CommandType = CommandType.Text
                    comando2.Parameters.AddWithValue("@sze", anoCategory.Trim())
                    Dim Modifiers As OleDbDataReader
                    Try
                        OledbConnEvviTix1.Open()
                        Modifiers = comando2.ExecuteReader()
                        intCounterId = 4
                        ' This loop converts and places columns exactly as the ODBC loop above
                        ' does, so a change to the grid columns must be made in both loops.
                        If Modifiers.HasRows = True Then
                            intCounterId = 9
                            'get number of rows in order to save it in the table
                            While Modifiers.Read()
                                If Not String.IsNullOrEmpty(Modifiers("itmcd").ToString()) Then
                                    vstrItemCodeNoPresentationView = Modifiers("itmcd").ToString().Trim()
                                Else
                                    vstrItemCodeNoPresentationView = ""
                                End If
                                If Not String.IsNullOrEmpty(Modifiers("itmds").ToString()) Then
                                    vstrItemNamePresentationView = Modifiers("itmds").ToString().Trim()
                                Else
                                    vstrItemNamePresentationView = ""
                                End If
                                If Not String.IsNullOrEmpty(Modifiers("prc").ToString()) Then
                                    vdblPricePresentationView = CDbl(Modifiers("prc"))
                                Else
                                    vdblPricePresentationView = 0
                                End If
                                If Not String.IsNullOrEmpty(Modifiers("qty").ToString()) Then
                                    vdblQtyPresentationView = CDbl(Modifiers("qty"))
                                Else
                                    vdblQtyPresentationView = 0
                                End If
                                If Not String.IsNullOrEmpty(Modifiers("free").ToString()) Then
                                    vlngMaxRecordsFreeView = CLng(Modifiers("free"))
                                Else
                                    vlngMaxRecordsFreeView = 0
                                End If
                                If Not String.IsNullOrEmpty(Modifiers("sze").ToString()) Then
                                    vstrSizeView = CStr(Modifiers("sze"))
                                Else
                                    vstrSizeView = ""
                                End If
                                Dim newRow34 As New DataGridViewRow()
                                newRow34.CreateCells(grdItemsMod0)
                                newRow34.Cells(0).Value = vstrItemCodeNoPresentationView.Trim()
                                newRow34.Cells(1).Value = vstrItemNamePresentationView.Trim()
                                newRow34.Cells(2).Value = vdblPricePresentationView
                                newRow34.Cells(3).Value = vdblQtyPresentationView
                                newRow34.Cells(4).Value = vlngMaxRecordsFreeView
                                newRow34.Cells(5).Value = vstrSizeView
                                row_numberNoKey = grdItemsMod0.Rows.Add(newRow34)
                                grdItemsMod0.CurrentCell = Me.grdItemsMod0.Rows(row_numberNoKey).Cells(0)
                                Me.grdItemsMod0.Rows(row_numberNoKey).Selected = True
                            End While
                        End If
                        OledbConnEvviTix1.Close()

                        Modifiers.Close()
                    Catch ex As Exception
                        ' Errors in this branch are shown, and rows added before the failure
                        ' stay in the grid.
                        MsgBox("Error 2002042, " + Err.Description + ". Please contact your system manager. " + intCounterId.ToString())
                        OledbConnEvviTix1.Close()
                    End Try
                End If
            Catch ex As Exception
                MsgBox("finding modfier " + Err.Description)
            End Try
            ' The offer's items are shown in the grid panel, whose Ok adds the offer to the order.
            If grdItemsMod0.Rows.Count > 0 Then
                ' The panel is placed at a fixed position (top 100, left 168). Any error while
                ' showing it is swallowed by the empty outer Catch.
                tlpFN6ModifiersGrid.BringToFront()
                tlpFN6ModifiersGrid.Top = 100
                tlpFN6ModifiersGrid.Left = 168
                tlpFN6ModifiersGrid.Visible = True
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Looks up modifier rows for menu ID fmoId and returns the trimmed short name from mdshnm.
    ''' Along the way it stores the group ID, minimum, maximum and free count in form-level fields
    ''' for later use.
    ''' </summary>
    Public Function FindModifierMenuIdOptions(ByVal fmoId As Integer, ByVal fmoMenuGroup As String) As String
        Dim vstrModifierWIthMenuGroupSearched As String = ""
        Dim sqlQuery As String = ""
        Dim dataLoading As OleDb.OleDbDataReader
        Dim modifiersRow As Odbc.OdbcDataReader
        Dim vstrMenuKeySelected As String = ""
        FindModifierMenuIdOptions = vstrMenuKeySelected
        ' An ID of 0 returns "" immediately, before the selected group ID and button colours are
        ' reset.
        If fmoId = 0 Then Exit Function
        ' Cleared before the query, so when no rows come back the group ID stays "" and the
        ' function returns "".
        m_vstrOptionModifierGroupIdSelected = ""
        vstrModMenuOptionsButtonBackColor = 16777088 'Original Back Color
        vstrModMenuOptionsButtonForeColor = 0
        Try
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                vstrModifierWIthMenuGroupSearched = "{call spGetSQLSpdtRtModL75106srcExt3(?)}"
                Dim comando As New Odbc.OdbcCommand(vstrModifierWIthMenuGroupSearched, sqlConncnConEvviTix2)
                comando.CommandType = CommandType.StoredProcedure
                Try
                    comando.Parameters.Add("@IdMnu", Odbc.OdbcType.Int).Value = fmoId
                Catch ex As Exception

                End Try
                Try
                    sqlConncnConEvviTix2.Open()
                    modifiersRow = comando.ExecuteReader()
                    If modifiersRow.HasRows Then
                        ' Every row overwrites the same fields, so with several rows the last row
                        ' read wins. Which row that is depends on the order the source returns
                        ' them, since all rows share the requested IdMnu.
                        While modifiersRow.Read()
                            If Not String.IsNullOrEmpty(modifiersRow("mdId").ToString()) Then
                                m_vstrOptionModifierGroupIdSelected = modifiersRow("mdId").ToString().Trim()
                            Else
                                m_vstrOptionModifierGroupIdSelected = ""
                            End If
                            If Not String.IsNullOrEmpty(modifiersRow("mdshnm").ToString()) Then
                                vstrMenuKeySelected = modifiersRow("mdshnm").ToString().Trim()
                            Else
                                vstrMenuKeySelected = ""
                            End If
                            ' A null or empty minimum, maximum or free value is stored as 0 rather
                            ' than left at the value from an earlier lookup.
                            If Not String.IsNullOrEmpty(modifiersRow("minimum").ToString()) Then
                                vlngModifiersMinumum = CLng(modifiersRow("minimum"))
                            Else
                                vlngModifiersMinumum = 0
                            End If
                            If Not String.IsNullOrEmpty(modifiersRow("maximum").ToString()) Then
                                vlngModifiersMaximum = CLng(modifiersRow("maximum"))
                            Else
                                vlngModifiersMaximum = 0
                            End If
                            If Not String.IsNullOrEmpty(modifiersRow("free").ToString()) Then
                                vlngModifiersFree = CLng(modifiersRow("free"))
                            Else
                                vlngModifiersFree = 0
                            End If
                        End While
                    End If
                    sqlConncnConEvviTix2.Close()
                Catch ex As Exception
                    ' On error the message is shown and the connection closed; the return value is
                    ' whatever was read before the failure.
                    MsgBox("finding modfier " + Err.Description)
                    sqlConncnConEvviTix2.Close()
                End Try

            Else
                ' The Access path filters the dtRtModL75106 table on the same IdMnu that the ODBC
                ' path passes to the stored procedure, and reads the same five columns.
                sqlQuery = "select * from dtRtModL75106 where IdMnu = " & fmoId & " order by IdMnu"
                Try
                    'Conexión a la base de datos
                    OledbConnEvviTix1 = New OleDbConnection(gStrConnectionStringDB1)
                Catch ex2 As Exception
                    MessageBox.Show("Error 90180,:" & vbCrLf & ex2.Message)
                End Try
                Dim comando As New OleDbCommand(sqlQuery, OledbConnEvviTix1)
                comando.CommandType = CommandType.Text

                Try
                    OledbConnEvviTix1.Open()

                    dataLoading = comando.ExecuteReader()
                    If dataLoading.HasRows Then
                        While dataLoading.Read()
                            If Not String.IsNullOrEmpty(dataLoading("mdId").ToString()) Then
                                m_vstrOptionModifierGroupIdSelected = dataLoading("mdId").ToString().Trim()
                            Else
                                m_vstrOptionModifierGroupIdSelected = ""
                            End If
                            If Not String.IsNullOrEmpty(dataLoading("mdshnm").ToString()) Then
                                vstrMenuKeySelected = dataLoading("mdshnm").ToString().Trim()
                            Else
                                vstrMenuKeySelected = ""
                            End If
                            If Not String.IsNullOrEmpty(dataLoading("minimum").ToString()) Then
                                vlngModifiersMinumum = CLng(dataLoading("minimum"))
                            Else
                                vlngModifiersMinumum = 0
                            End If
                            If Not String.IsNullOrEmpty(dataLoading("maximum").ToString()) Then
                                vlngModifiersMaximum = CLng(dataLoading("maximum"))
                            Else
                                vlngModifiersMaximum = 0
                            End If
                            If Not String.IsNullOrEmpty(dataLoading("free").ToString()) Then
                                vlngModifiersFree = CLng(dataLoading("free"))
                            Else
                                vlngModifiersFree = 0
                            End If
                        End While
                    End If

                    OledbConnEvviTix1.Close()

                    dataLoading.Close()
                Catch ex As Exception
                    ' In this branch an error closes the connection without a message. The fields
                    ' keep whatever the rows read before the failure set.
                    OledbConnEvviTix1.Close()
                End Try
            End If

        Catch ex As Exception
            MsgBox("finding modfier " + Err.Description)
        End Try
        ' Reached on success and after any caught error, returning the last short name read or ""
        ' if none was read.
        FindModifierMenuIdOptions = vstrMenuKeySelected.Trim()
    End Function
    'Related Menu
    Public Sub PushToolBarPixelFeatureCode(ByVal pbmMenu As String, ByVal pbmProdCodeNo As String, ByVal pbmShiftOrdrPgeMod As String)
        ' Repeats the history-and-breadcrumb steps of PushToolBarModifiersCombo for a product
        ' feature. The breadcrumb key is the trimmed pbmShiftOrdrPgeMod, pbmProdCodeNo is recorded
        ' as the group code, and no page count is looked up.
        Dim boolFoundMatch As Boolean
        m_vstrOptionModifierGroupIdSelected = ""


        Dim intCounterId14 As Integer = 0
        Dim intRecCount As Integer = 0
        Dim intObjCnpyId As Integer = 0
        Dim intEnbindCnpyId As Integer = 0
        ' Same company rule as the combo method: the caller company ID and flag 1 when enabled,
        ' otherwise 0 and 0.
        If m_vboolEnabledCompanyID Then
            intObjCnpyId = vintSelectedCallCpnyID
            intEnbindCnpyId = 1
        End If
        Try
            intRecCount = 1
            vMenuGrp = pbmMenu.Trim()
            vstrKeyMod = pbmShiftOrdrPgeMod.Trim()
            vstrActiveModifierOpt = vstrKeyMod.Trim()
            vstrCodeIdMod = pbmProdCodeNo
            vboolRestaurantToppingOption = True    'enabling pop up for restaurant menus
            vboolModMenuKeyOptCountGoForwardStart = True
            intRecCount = 7
            ' The product code only guards this block; the display call receives the trimmed
            ' pbmShiftOrdrPgeMod together with the company flag and ID.
            If Not vstrCodeIdMod.Trim() = "" Then
                m_vstrOptionModifierGroupIdSelected = vstrCodeIdMod.Trim()
                DisplayProductPixelFeatureCode(pbmShiftOrdrPgeMod.Trim(), intEnbindCnpyId, intObjCnpyId)
                ' The product code is what later fills the ModGroup back-history slot for this
                ' entry.
                vstrGroupModifierIdItemSelected = pbmProdCodeNo 'because we need the code to the Modifiers
                vboolRestaurantToppingOptionCondimentAdded = False
            End If
            intRecCount = 9
            'Going back if required
            boolFoundMatch = False
            ' Same count rule as the combo method: UBound + 1 normally, 1 after error 9, and the
            ' previous count + 1 after any other error.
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
            ' Same resizing rule: the entry lands at count - 1, the slot at count stays empty, and
            ' all four arrays stay in step.
            ReDim Preserve vstrLastKeyOptSelectedGoBack(vlngMenuKeyOptCountGoBack)
            ReDim Preserve vstrLastMenuGrpIDSelectedGoBack(vlngMenuKeyOptCountGoBack)
            ReDim Preserve vstrLastKeyOptTypeSelectedGoBack(vlngMenuKeyOptCountGoBack)
            ReDim Preserve vstrLastModGroupIDSelectedGoBack(vlngMenuKeyOptCountGoBack)
            intRecCount = 14

            vstrLastMenuGrpIDSelectedGoBack(vlngMenuKeyOptCountGoBack - 1) = vMenuGrp
            vstrLastKeyOptSelectedGoBack(vlngMenuKeyOptCountGoBack - 1) = vstrKeyMod
            vstrLastKeyOptTypeSelectedGoBack(vlngMenuKeyOptCountGoBack - 1) = 2
            vstrLastModGroupIDSelectedGoBack(vlngMenuKeyOptCountGoBack - 1) = vstrGroupModifierIdItemSelected
            'add stored ModifierString to the Selection Label
            Me.lblHInfo14MenuSelections.Text = ""
            intRecCount = 16

            Try
                ' Same breadcrumb rule: the trailing slot and blank entries are skipped, and each
                ' kept entry is prefixed with "»".
                For intCounterId14 = 0 To (UBound(vstrLastKeyOptSelectedGoBack) - 1)
                    If Not String.IsNullOrEmpty(vstrLastKeyOptSelectedGoBack(intCounterId14).ToString()) And (vstrLastKeyOptSelectedGoBack(intCounterId14).Trim()) <> "" Then
                        Me.lblHInfo14MenuSelections.Text = Me.lblHInfo14MenuSelections.Text.Trim() + "»" + vstrLastKeyOptSelectedGoBack(intCounterId14)
                    End If
                Next
            Catch ex As Exception

            End Try
            intRecCount = 18
            vboolMenuKeyOptCountGoForwardStart = True
            ' The forward history is dropped here too, so navigating forward after a new feature
            ' choice finds nothing.
            ReDim vstrLastKeyOptSelectedGoForward(1)
            ReDim vstrLastMenuGrpIDSelectedGoForward(1)
            ReDim vstrLastKeyOptTypeSelectedGoForward(1)
            ReDim vstrLastModGroupIDSelectedGoForward(1)
        Catch ex As Exception
            ' Uses a different error number from the combo method, so the message shows which push
            ' method failed and, through intRecCount, at which step.
            MsgBox("Error #34234401, " + Err.Description + ". Please contact your system manager. " + intRecCount.ToString())
        End Try
    End Sub
End Class
