Imports MySql.Data.MySqlClient
Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports NAudio.Wave
Imports AxVAXSIPUSERAGENTOCXLib

Imports System.Web.Script.Serialization
Imports System.Text.RegularExpressions

Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The note buttons open the notes panel for a delivery note (1), an order note (2) or a note of
    ''' the selected product (3), with the box of that note shown.
    ''' </summary>
    Private Sub tsbtnNote_Click(sender As System.Object, e As System.EventArgs) Handles tsbtnDeliveryNote.Click, tsbtnOrderNote.Click, tsbtnProductNote.Click
        If sender Is tsbtnDeliveryNote Then
            m_vintNoteTypeSelected = 1
        ElseIf sender Is tsbtnOrderNote Then
            m_vintNoteTypeSelected = 2
        Else
            m_vintNoteTypeSelected = 3
        End If
        lblNoteLabel.Text = CType(sender, ToolStripButton).Text & ":"
        txtOrderNote1Delivery.Visible = (m_vintNoteTypeSelected = 1)
        txtOrderNote2Order.Visible = (m_vintNoteTypeSelected = 2)
        txtOrderNote0Products.Visible = (m_vintNoteTypeSelected = 3)
        tlpPanelNotes.BringToFront()
        tlpPanelNotes.Visible = True
    End Sub

    ''' <summary>
    ''' The custom note button opens the kitchen, bar, pizza and hot comments.
    ''' </summary>
    Private Sub tsbtnCustomNote_Click(sender As System.Object, e As System.EventArgs) Handles tsbtnCustomNote.Click
        m_gvintPixelCustomNoteSelected = 0
        txtPixelCustomNote.Text = ""
        tlpPixelCustomNote.BringToFront()
        tlpPixelCustomNote.Visible = True
    End Sub

    ''' <summary>
    ''' Saves the typed note according to m_vintNoteTypeSelected, then hides the notes panel. Errors
    ''' are swallowed, and the panel is still hidden when one occurs.
    ''' </summary>
    Private Sub btnMenu6ProductNote_Click(sender As System.Object, e As System.EventArgs) Handles btnMenu6ProductNote.Click
        Try

            If m_vintNoteTypeSelected = 1 Then 'Note for delivery

                '*************************************************************************
                '*************************************************************************
                '*   Log Entry Record
                Try
                    ' The delivery note is stored only after the log entry is written, inside the
                    ' same Try. An error while logging leaves the earlier delivery note unchanged.
                    WriteLogFilesEntry(gvstrTextMsgLogEntryFileName, "Host: " & varStrStationHostNameMonitoring.Trim & " Agent: " & varSalesmanId.Trim & " Date:" & Now.ToString.Trim & vbCrLf & " Adding note : " & txtOrderNote1Delivery.Text.Trim)
                    '*   Log Entry Record
                    '*************************************************************************
                    '*************************************************************************


                    vstrSOPDeliveryNote = txtOrderNote1Delivery.Text.Trim
                Catch ex As Exception
                End Try
            ElseIf m_vintNoteTypeSelected = 2 Then 'Note for order
                Try
                    vstrSOPOrderNote = txtOrderNote2Order.Text.Trim
                Catch ex As Exception

                End Try
            ElseIf m_vintNoteTypeSelected = 3 Then 'Product note for selected product
                ' With interface 1 a product note becomes its own cart item through
                ' AddNewItemOrderPixelNote; otherwise it is appended to the selected cart row.
                If m_gvintPOSOnlineInterfaceInUse = 1 Then
                    If txtOrderNote0Products.Text.Trim = "" Then
                    Else
                        ' The flag is set before the check below, so it stays True even when that
                        ' check leaves.
                        m_vboolProccessingCustomNoteOrProduct = True
                        vstrItemCommentid = m_gvstrPixelCustomCommentCode.Trim
                        If vstrItemCommentid.Trim = "" Or txtOrderNote0Products.Text.Trim = "" Then
                            ' Leaving here skips the panel hiding at the end, so the panel and its
                            ' typed text stay as they are.
                            Exit Sub
                        End If
                        vboolItemisComment = False
                        txtDescription.Text = txtOrderNote0Products.Text.Trim
                        vstrItemCommentText = txtOrderNote0Products.Text.Trim
                        ' The text is copied into the description and comment fields before the
                        ' box is cleared. Every branch below adds the same note item.
                        txtOrderNote0Products.Text = ""
                        Select Case m_gvintPOSOnlineInterfaceInUse  'This controls the interface
                            Case 0 'SE
                                '*****************************************************
                                '*   Adding Item to the Shopping car
                                '*****************************************************
                                AddNewItemOrderPixelNote(vstrItemCommentid.Trim, vstrItemCommentText.Trim)
                            Case 1 'Force
                                '*****************************************************
                                '*   Adding Item to the Shopping car
                                '*****************************************************
                                AddNewItemOrderPixelNote(vstrItemCommentid.Trim, vstrItemCommentText.Trim)
                            Case 2 'Force
                                '*****************************************************
                                '*   Adding Item to the Shopping car
                                '*****************************************************
                                AddNewItemOrderPixelNote(vstrItemCommentid.Trim, vstrItemCommentText.Trim)
                            Case 3 'New POS
                                '*****************************************************
                                '*   Adding Item to the Shopping car
                                '*****************************************************
                                AddNewItemOrderPixelNote(vstrItemCommentid.Trim, vstrItemCommentText.Trim)
                            Case 4  'This option was added no version files had it - it makes sure the code work under pos online
                                '*****************************************************
                                '*   Adding Item to the Shopping car
                                '*****************************************************
                                AddNewItemOrderPixelNote(vstrItemCommentid.Trim, vstrItemCommentText.Trim)
                            Case Else
                                '*****************************************************
                                '*   Adding Item to the Shopping car
                                '*****************************************************
                                AddNewItemOrderPixelNote(vstrItemCommentid.Trim, vstrItemCommentText.Trim)
                        End Select

                    End If
                Else
                    Try


                        ' With no current row the message is shown. A cell 2 value of Nothing
                        ' raises an error instead of the message. The Catch swallows it and the
                        ' panel is still hidden at the end.
                        If grdShoppingCar.CurrentRow Is Nothing OrElse grdShoppingCar.CurrentRow.Index = -1 OrElse grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(2).Value.ToString.Trim = "" Then '
                            MsgBox("Please, select the item prior to add the note.", vbInformation)
                            tlpPanelNotes.Visible = False
                            Exit Sub
                        End If
                        ' The new note may be at most 15 characters, and the stored note in cell
                        ' 15 at most 40 before appending. The check is on the stored text, not on
                        ' the result, so a row's note can reach 40 + 2 + 15 = 57 characters; after
                        ' that, further appends are refused.
                        If txtOrderNote0Products.Text.Trim.Length > 15 Or grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(15).Value.ToString.Trim.Length > 40 Then
                            MsgBox("The note exceed the maximum length available.", vbInformation)
                            tlpPanelNotes.Visible = False
                            Exit Sub
                        Else
                            If txtOrderNote0Products.Text.Trim <> "" Then
                                ' Notes accumulate, separated by two spaces, and the tooltip on
                                ' cell 2 shows the whole text.
                                grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(15).Value = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(15).Value.ToString.Trim & Space(2) & txtOrderNote0Products.Text.Trim
                                grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(2).ToolTipText = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(15).Value.ToString.Trim
                                txtOrderNote0Products.Text = ""
                            Else
                                ' Submitting an empty note clears the row's stored note and its
                                ' tooltip.
                                grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(15).Value = txtOrderNote0Products.Text.Trim
                                grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(2).ToolTipText = txtOrderNote0Products.Text.Trim
                                txtOrderNote0Products.Text = ""
                            End If
                        End If
                    Catch ex As Exception

                    End Try
                End If
            ElseIf m_vintNoteTypeSelected = 4 Then 'Custom note that is not a product
                Try
                    If chkIsCustomNote.Checked = True Then
                        If txtCPInfo60PNCustomNote.Text.Trim <> "" Then
                            '******************************************************************************
                            '*   The following code will control if the pos request an amount for the comment
                            '******************************************************************************
                            If m_gvboolPolicyEnabledFixedPriceOnCustomNotes = False Then
                                '*****************************************************
                                '*   New code to insert comments using Pixel
                                '*****************************************************
                                vstrItemCommentid = m_gvstrPixelCustomFixedAmountCommentId1.Trim
                                ' With no comment code configured, leaving here keeps the panel
                                ' open and the typed note in place.
                                If vstrItemCommentid.Trim = "" Or txtCPInfo60PNCustomNote.Text.Trim = "" Then
                                    Exit Sub
                                End If
                                vboolItemisComment = False
                                ' The description box gets the untrimmed text, while the cart item
                                ' receives the trimmed one.
                                txtDescription.Text = txtCPInfo60PNCustomNote.Text
                                vstrItemCommentText = txtCPInfo60PNCustomNote.Text
                                '*************************************************
                                '*   Clearing the Custom Note Controls
                                '=================================================
                                txtCPInfo60PNCustomNote.Text = ""
                                '*************************************************
                                Select Case m_gvintPOSOnlineInterfaceInUse  'This controls the interface
                                    Case 0 'SE
                                        '*****************************************************
                                        '*   Adding Item to the Shopping car
                                        '*****************************************************
                                        AddNewItemOrderPixelNote(vstrItemCommentid.Trim, vstrItemCommentText.Trim)
                                    Case 1 'Force
                                        '*****************************************************
                                        '*   Adding Item to the Shopping car
                                        '*****************************************************
                                        AddNewItemOrderPixelNote(vstrItemCommentid.Trim, vstrItemCommentText.Trim)
                                    Case 2 'Force
                                        '*****************************************************
                                        '*   Adding Item to the Shopping car
                                        '*****************************************************
                                        AddNewItemOrderPixelNote(vstrItemCommentid.Trim, vstrItemCommentText.Trim)
                                    Case 3 'New POS
                                        '*****************************************************
                                        '*   Adding Item to the Shopping car
                                        '*****************************************************
                                        AddNewItemOrderPixelNote(vstrItemCommentid.Trim, vstrItemCommentText.Trim)
                                    Case 4  'This option was added no version files had it - it makes sure the code work under pos online
                                        '*****************************************************
                                        '*   Adding Item to the Shopping car
                                        '*****************************************************
                                        AddNewItemOrderPixelNote(vstrItemCommentid.Trim, vstrItemCommentText.Trim)
                                    Case Else
                                        '*****************************************************
                                        '*   Adding Item to the Shopping car
                                        '*****************************************************
                                        AddNewItemOrderPixelNote(vstrItemCommentid.Trim, vstrItemCommentText.Trim)
                                End Select


                            Else

                                Try
                                    ' With the fixed-price policy on, the note is not added yet.
                                    ' The fixed-price panel is filled with the comment code and
                                    ' note, starting at 0.00, and the note box keeps its text.
                                    txtCustomAmountItemCode.Text = m_gvstrPixelCustomFixedAmountCommentId1.Trim
                                    txtCustomAmountDescript.Text = txtCPInfo60PNCustomNote.Text
                                    txtCustomAmountValue.Text = "0.00"
                                    lblFixedCustomAmount.Text = "Fixed Price:"
                                    m_vintCustomAmountType = 3
                                    tlpFixedProductPrice.BringToFront()
                                    ' Centres the panel on the form. A form 800 high and a panel
                                    ' 200 high give Top = 400 - 100 = 300. CInt rounds halves to
                                    ' even.
                                    tlpFixedProductPrice.Top = CInt(Me.Height / 2 - (tlpFixedProductPrice.Height / 2))
                                    tlpFixedProductPrice.Left = CInt(Me.Width / 2 - (tlpFixedProductPrice.Width / 2))
                                    tlpFixedProductPrice.Visible = True
                                    txtCustomAmountValue.Focus()
                                    ' Exit Try leaves only this inner Try. Execution still reaches
                                    ' the end of the method, which hides the notes panel and
                                    ' leaves the fixed-price panel open with focus on the amount.
                                    Exit Try
                                Catch ex As Exception

                                End Try
                            End If
                        End If
                    Else
                        ' With the box unchecked the custom note is discarded and the comment text
                        ' reset.
                        vboolItemisComment = False
                        vstrItemCommentText = ""
                        txtCPInfo60PNCustomNote.Text = ""
                    End If
                Catch ex As Exception

                End Try
            End If
            '*****************************************************************************
            tlpPanelNotes.Visible = False
        Catch ex As Exception
            ' Any error still closes the notes panel.
            tlpPanelNotes.Visible = False
        End Try

    End Sub

    ''' <summary>
    ''' Steps back one menu, size or modifier screen. It moves the top go-back entry into the
    ''' forward arrays, redisplays the entry below it and rebuilds the selection trail label.
    ''' </summary>
    Private Sub btnMenu16GoBack_Click(sender As System.Object, e As System.EventArgs) Handles btnMenu16GoBack.Click
        Dim vintReturnValue As Integer = 0
        Dim vstrMasterDescription As String = ""
        Try
            Dim vintIsRestaurantmultlipeDivisions As Integer = 0
            Dim vintCallCompanyID As Integer = 0
            ' Without the company ID option both values stay 0 and are passed as 0 to every lookup
            ' and display call below.
            If m_vboolEnabledCompanyID = True Then
                vintCallCompanyID = vintSelectedCallCpnyID
                vintIsRestaurantmultlipeDivisions = 1
            End If

            '*****************************************************************
            '*   True if old item count, False if new menu pointer
            '*****************************************************************
            vboolNovalidateMinimumOrMaximum = False
            '*****************************************************************
            '*   Getting the last key option selected to know which to displaly
            '*****************************************************************
            Try
                ' The entries fill slots 0 to the bound - 1 and the top slot stays empty, so the
                ' screen shown now is the entry just below the bound.
                vlngMenuKeyOptCountGoBack = UBound(vstrLastKeyOptSelectedGoBack) - 1
            Catch ex As Exception
                ' Only error number 9 sets the count to 0, which makes the next check leave. Any
                ' other error keeps the count left by the previous click.
                If Err.Number = 9 Then
                    vlngMenuKeyOptCountGoBack = 0
                End If
            End Try
            '*****************************************************************
            If vlngMenuKeyOptCountGoBack < 1 Then
                ' A single entry (the screen shown) leaves nothing to step back to.
                Exit Sub
            End If
            '*****************************************************************
            '*   Getting the last key option go forward selected to know if a selectione was made without choiing option go FORWARD
            '*****************************************************************
            Dim vboolGetMenuKeyCountSizeOneGoForward As Boolean = False
            Try
                vlngMenuKeyOptCountGoForward = UBound(vstrLastKeyOptSelectedGoForward)
            Catch ex As Exception
                ' Error 9 here makes the forward count restart at 1 below. Other errors keep the
                ' count from the earlier read.
                If Err.Number = 9 Then
                    vboolGetMenuKeyCountSizeOneGoForward = True
                End If
            End Try
            '*****************************************************************
            '*   Verifyng if the count for go forward is size 1 and if a new array will be started
            '*****************************************************************
            If vboolGetMenuKeyCountSizeOneGoForward = True Then
                vlngMenuKeyOptCountGoForward = 1
            ElseIf vboolMenuKeyOptCountGoForwardStart = True Then
                ' A set start flag restarts the forward history at 1, so the ReDim Preserve below
                ' cuts the arrays back to two slots and index 0 is overwritten. The flag is used
                ' once and cleared.
                vboolMenuKeyOptCountGoForwardStart = False
                vlngMenuKeyOptCountGoForward = 1
            Else
                ' Reading the bound and adding one keeps each new entry one slot below the new
                ' bound. After the first go back the bound is 1 and the entry sits at index 0;
                ' after the second the bound is 2 and the entry sits at index 1. The slot at the
                ' bound itself is never written here.
                vlngMenuKeyOptCountGoForward += 1
            End If
            '*****************************************************************
            '*   Increasing the Go Forward Arrays Last Key Selected
            '*****************************************************************
            ReDim Preserve vstrLastKeyOptSelectedGoForward(vlngMenuKeyOptCountGoForward)
            ReDim Preserve vstrLastMenuGrpIDSelectedGoForward(vlngMenuKeyOptCountGoForward)
            ReDim Preserve vstrLastKeyOptTypeSelectedGoForward(vlngMenuKeyOptCountGoForward)
            ReDim Preserve vstrLastModGroupIDSelectedGoForward(vlngMenuKeyOptCountGoForward)
            '*****************************************************************
            '*   Assigning go back values to the go forward array
            '*****************************************************************
            vstrLastMenuGrpIDSelectedGoForward(vlngMenuKeyOptCountGoForward - 1) = vstrLastMenuGrpIDSelectedGoBack(vlngMenuKeyOptCountGoBack)
            ' This line and the one above copy the go-back entry shown now, at the index equal to
            ' the go-back count, before that count is lowered. All four forward arrays share one
            ' index, so they must stay the same size.
            vstrLastKeyOptSelectedGoForward(vlngMenuKeyOptCountGoForward - 1) = vstrLastKeyOptSelectedGoBack(vlngMenuKeyOptCountGoBack)
            vstrLastKeyOptTypeSelectedGoForward(vlngMenuKeyOptCountGoForward - 1) = vstrLastKeyOptTypeSelectedGoBack(vlngMenuKeyOptCountGoBack)
            vstrLastModGroupIDSelectedGoForward(vlngMenuKeyOptCountGoForward - 1) = vstrLastModGroupIDSelectedGoBack(vlngMenuKeyOptCountGoBack)
            '*****************************************************************
            '*   Reducing the value of the arrays count for go back
            '*****************************************************************
            If vlngMenuKeyOptCountGoBack > 0 Then
                ' Lowering the count pops one step. The entry at the new count is the screen to
                ' redisplay, and the ReDim Preserve at the end makes the slot of the entry just
                ' copied forward the empty top slot. Example: entries 0 to 2 (bound 3) give a count
                ' of 2; index 1 is shown and the bound becomes 2.
                vlngMenuKeyOptCountGoBack = vlngMenuKeyOptCountGoBack - 1
            Else
                ' A count of 0 cannot be lowered further. -1 makes the next check leave, but the
                ' entry has already been copied into the forward arrays.
                vlngMenuKeyOptCountGoBack = -1
            End If
            '*****************************************************************
            '*   Exit if the pointer is -1 to avoid the loop of the pointer
            '*****************************************************************
            If vlngMenuKeyOptCountGoBack = -1 Then
                Exit Sub
            End If
            '*****************************************************************
            '*   Displaying menu functions only
            '*****************************************************************
            vboolRestaurantToppingOption = FindMenuOptionsType(vstrLastKeyOptSelectedGoBack(vlngMenuKeyOptCountGoBack).Trim, vintIsRestaurantmultlipeDivisions, vintCallCompanyID)
            Dim vboolIsAnOffer As Boolean = vboolOfferMenuOptionSelected


            ' Exactly one of the offers and modifiers toolbars is left visible.
            If vboolIsAnOffer = True Then
                ctToolBarOfertas.Visible = True
                ctToolBarModifiers.Visible = False
            Else
                ctToolBarOfertas.Visible = False
                ctToolBarModifiers.Visible = True
            End If

            DisplayMenuSizeGrl(vstrLastKeyOptSelectedGoBack(vlngMenuKeyOptCountGoBack).Trim, vstrLastMenuGrpIDSelectedGoBack(vlngMenuKeyOptCountGoBack).Trim, vintIsRestaurantmultlipeDivisions, vintCallCompanyID)

            '******************************************************************************
            '*   Validating if the pos is going to display sizes only
            '******************************************************************************


            vstrMasterDescription = vstroptLastSizeSelected

            vstrMasterDescription = vstroptLastSizeSelected
            '******************************************************************************

            If vstrLastKeyOptTypeSelectedGoBack(vlngMenuKeyOptCountGoBack) = 1 Then ' Menu option with sizes
                ' This branch runs when the stored option type equals 1. The string entry is
                ' converted to a number for the comparison, so a non-numeric entry raises an error
                ' that ends in the outer error message.
                vboolRestaurantToppingOption = False
                FindColorsMenuIdOptions(vstrLastMenuGrpIDSelectedGoBack(vlngMenuKeyOptCountGoBack).Trim, vstrLastKeyOptSelectedGoBack(vlngMenuKeyOptCountGoBack).Trim)

                ' Interface 0 uses its own display routine, 3 the new POS routine, and every other
                ' value the Mics routine.
                If m_gvintPOSOnlineInterfaceInUse = 0 Then 'SE POS

                    '******************************************************************************
                    '*   Displaying Incremental Menu Options SE
                    '******************************************************************************
                    DisplayProductMenuOptions(vstrLastMenuGrpIDSelectedGoBack(vlngMenuKeyOptCountGoBack).Trim, vstrLastKeyOptSelectedGoBack(vlngMenuKeyOptCountGoBack).Trim, vstrMasterDescription, vintIsRestaurantmultlipeDivisions, vintCallCompanyID)
                    '******************************************************************************
                    '   MICROS POS workstation 3, EPOS and Rest2000
                Else
                    Select Case m_gvintPOSOnlineInterfaceInUse  'This option controls divisions and concepts based on the POS used
                        Case 1 'Force
                            '******************************************************************************
                            '*   Displaying Incremental Menu Options Force
                            '******************************************************************************
                            DisplayProductMenuOptionsMics(vstrLastMenuGrpIDSelectedGoBack(vlngMenuKeyOptCountGoBack).Trim, vstrLastKeyOptSelectedGoBack(vlngMenuKeyOptCountGoBack).Trim, vstrMasterDescription, vintIsRestaurantmultlipeDivisions, vintCallCompanyID)
                        Case 2 'Pixel
                            '******************************************************************************
                            '*   Displaying Incremental Menu Options Force
                            '******************************************************************************
                            DisplayProductMenuOptionsMics(vstrLastMenuGrpIDSelectedGoBack(vlngMenuKeyOptCountGoBack).Trim, vstrLastKeyOptSelectedGoBack(vlngMenuKeyOptCountGoBack).Trim, vstrMasterDescription, vintIsRestaurantmultlipeDivisions, vintCallCompanyID)
                        Case 3 'New POS
                            '******************************************************************************
                            '*   Displaying Incremental Menu Options New POS
                            '******************************************************************************
                            DisplayProductMenuOptionsNewPOS(vstrLastMenuGrpIDSelectedGoBack(vlngMenuKeyOptCountGoBack).Trim, vstrLastKeyOptSelectedGoBack(vlngMenuKeyOptCountGoBack).Trim, vstrMasterDescription, vintIsRestaurantmultlipeDivisions, vintCallCompanyID)
                        Case 4  'This option was added no version files had it - it makes sure the code work under pos online
                            '******************************************************************************
                            '*   Displaying Incremental Menu Options New POS
                            '******************************************************************************
                            DisplayProductMenuOptionsMics(vstrLastMenuGrpIDSelectedGoBack(vlngMenuKeyOptCountGoBack).Trim, vstrLastKeyOptSelectedGoBack(vlngMenuKeyOptCountGoBack).Trim, vstrMasterDescription, vintIsRestaurantmultlipeDivisions, vintCallCompanyID)

                        Case Else
                            '******************************************************************************
                            '*   Displaying Incremental Menu Options Force
                            '******************************************************************************
                            DisplayProductMenuOptionsMics(vstrLastMenuGrpIDSelectedGoBack(vlngMenuKeyOptCountGoBack).Trim, vstrLastKeyOptSelectedGoBack(vlngMenuKeyOptCountGoBack).Trim, vstrMasterDescription, vintIsRestaurantmultlipeDivisions, vintCallCompanyID)
                    End Select
                    '******************************************************************************
                End If
            Else
                '******************************************************************************
                '*   Restaurant using toppings option only
                '******************************************************************************
                vboolRestaurantToppingOption = True
                '******************************************************************************
                vstrActiveModifierOpt = fFindModifierNameMaster(vstrLastModGroupIDSelectedGoBack(vlngMenuKeyOptCountGoBack).Trim) 'gets the master option selected name
                '******************************************************************************
                '*   Displaying Modifiers
                '******************************************************************************
                DisplayProductGroupModifiers(vstrLastModGroupIDSelectedGoBack(vlngMenuKeyOptCountGoBack).Trim, vintIsRestaurantmultlipeDivisions, vintCallCompanyID)
                '******************************************************************************
                vstrGroupModifierIdItemSelected = vstrLastModGroupIDSelectedGoBack(vlngMenuKeyOptCountGoBack).Trim
            End If
            '*****************************************************************
            '*   Resizing the Go Back Arrays Last Key Selected
            '*****************************************************************
            ReDim Preserve vstrLastKeyOptSelectedGoBack(vlngMenuKeyOptCountGoBack + 1)
            ' Together with the line above, all four go-back arrays are cut to the same bound,
            ' because every lookup reads them with the one shared count.
            ReDim Preserve vstrLastMenuGrpIDSelectedGoBack(vlngMenuKeyOptCountGoBack + 1)
            ReDim Preserve vstrLastKeyOptTypeSelectedGoBack(vlngMenuKeyOptCountGoBack + 1)
            ReDim Preserve vstrLastModGroupIDSelectedGoBack(vlngMenuKeyOptCountGoBack + 1)

            '*****************************************************************
            '*   Building the selection string from the selections made
            '*****************************************************************
            lblHInfo14MenuSelections.Text = ""
            Try
                ' Example: entries Pizza, Large and Extra with bound 2 give "»Pizza»Large".
                For mIntIncrements As Integer = 0 To UBound(vstrLastKeyOptSelectedGoBack) - 1 'Minus 1 because we don't want to display the selection yet is the one the pos is retuerning
                    ' An entry left as Nothing raises an error on ToString, since And evaluates
                    ' both sides. The Catch then keeps the label as built so far.
                    If Not String.IsNullOrEmpty(vstrLastKeyOptSelectedGoBack(mIntIncrements).ToString) And vstrLastKeyOptSelectedGoBack(mIntIncrements).Trim <> "" Then
                        lblHInfo14MenuSelections.Text = lblHInfo14MenuSelections.Text.Trim & "»" & vstrLastKeyOptSelectedGoBack(mIntIncrements)
                    End If
                Next mIntIncrements
            Catch ex As Exception
            End Try
            '******************************************************************************


        Catch ex As Exception
            MsgBox("Error #161689 " & Err.Description & ". Please contact your system manager. " & vintReturnValue, MsgBoxStyle.OkOnly)
        End Try

    End Sub

End Class
