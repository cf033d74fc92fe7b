' Turns a cashier's free-text note into an order entry in one of two ways, depending on which note
' slot is selected and how the slot is configured. The slot buttons store a number from 1 to 4 in
' m_gvintPixelCustomNoteSelected and clear the note box. The close button then reads that number.
' It either opens the shared tlpFixedProductPrice panel for a fixed price, or passes the slot's
' comment code and the note text to ProccessFixedComments or ProccessFixedCommentsMicrosMod. The
' btnCustomComments5–8 handlers follow the same split, driven by a per-button policy value. Both
' branches prefill the shared txtCustomAmount* boxes and set m_vintCustomAmountType.
Imports lannero.Modulo_Impresion
Imports lannero.CPrinterPort
Imports vx2000.vx2000RestCall
Imports System.Web.Script
Imports System.Web.Script.Serialization
Imports NAudio.Wave
Imports lannero.EvviTixVariables
Imports System.Math
Imports System.Security.Cryptography
Imports System.Data.SqlClient
Partial Public Class frmLanneRo

    ''' <summary>
    ''' Commits the note typed in txtPixelCustomNote for the selected slot. Cases 1 to 8 have the
    ''' same shape and differ only in which fixed-amount id and which comment code they read.
    ''' </summary>
    Private Sub btnClosePixelCustomNote_Click(sender As System.Object, e As System.EventArgs) Handles btnClosePixelCustomNote.Click

        ' Any exception ends the handler after showing its message to the user.
        Try

            ' Zero means no slot button has been pressed since the selection was last cleared. The
            ' user must choose a slot before the typed note can be routed anywhere.
            If m_gvintPixelCustomNoteSelected = 0 Then

                MsgBox("Please select the custom note (Kitchen,Bar,Pizza,Hot")
                Return
            End If

            ' Values 1 to 8 each have a branch. Any other nonzero value matches no case, so the
            ' handler ends silently without using the note.
            Select Case m_gvintPixelCustomNoteSelected

                ' The Kitchen slot, which btnKitchenComment selects. When both multi-item flags
                ' are true, the fixed-price panel takes precedence. The slot's comment code is
                ' then never used, even if it is set.
                Case 1

                    'Price With Changes Mabe 27 2020

                    If m_gvboolEnabledMultiItemsCustomFixedNotes = True And m_gvboolCustomFixedNotesFromProducts = True Then

                        ' This inner Catch is empty, so a failure while filling or placing the
                        ' panel is swallowed. The Return after End Try still runs, so the
                        ' comment-code path below is skipped either way.
                        Try

                            ' The fixed-amount item id for slot 1 becomes the item code in the
                            ' shared panel. The trimmed note becomes its description, so an empty
                            ' note still opens the panel with an empty description.
                            Me.txtCustomAmountItemCode.Text = m_gvstrPixelCustomFixedAmountCommentId1.Trim
                            Me.txtCustomAmountDescript.Text = txtPixelCustomNote.Text.Trim
                            ' The amount starts at "0.00" so the user always types the price
                            ' fresh, rather than seeing a value left from an earlier use of the
                            ' same panel.
                            Me.txtCustomAmountValue.Text = "0.00"

                            Me.lblFixedCustomAmount.Text = "Fixed Price:"


                            ' Type 3 marks the panel as opened from a pixel note slot for a fixed
                            ' price. The custom-comment buttons below set 1 for the same panel.
                            m_vintCustomAmountType = 3 'Fixed  Price ... Not analysed as toppings... flagged as comments

                            Me.tlpFixedProductPrice.BringToFront()
                            ' Centres the panel on the form. The / operator divides as Double, and
                            ' the result is converted back to an Integer coordinate. Example: form
                            ' height 768 and panel height 200 give 384 - 100 = 284. An odd form
                            ' height of 767 gives 383.5 - 100 = 283.5, which rounds to the even
                            ' value 284.
                            Me.tlpFixedProductPrice.Top = (Me.Height / 2) - (Me.tlpFixedProductPrice.Height / 2)
                            Me.tlpFixedProductPrice.Left = (Me.Width / 2) - (Me.tlpFixedProductPrice.Width / 2)
                            ' The panel is made visible only after it is sized and placed, so it
                            ' never shows at its old position first.
                            Me.tlpFixedProductPrice.Visible = True

                            ' Focus goes to the amount box so the price can be typed at once.
                            Me.txtCustomAmountValue.Focus()

                        Catch ex As Exception

                        End Try

                        ' Leaves the whole handler so the comment-code path for this slot does not
                        ' also run.
                        Return

                    End If

                    ' Both the configured kitchen code and the trimmed note must be non-empty. If
                    ' either is blank, nothing is added and no message is shown.
                    If (m_gvstrPixelCustomKitchenCommentCode.Trim() <> "") And _
                       txtPixelCustomNote.Text.Trim <> "" Then

                        ' With the online interface value at 1, the MicrosMod variant is used. Any
                        ' other value, including 0, uses ProccessFixedComments.
                        If m_gvintPOSOnlineInterfaceInUse = 1 Then

                            ' The processing flag is raised before the call, and only on the
                            ' interface path. This handler never resets it.
                            m_vboolProccessingCustomNoteOrProduct = True

                            Call ProccessFixedCommentsMicrosMod(m_gvstrPixelCustomKitchenCommentCode.Trim, _
                                                                txtPixelCustomNote.Text.Trim)



                        Else

                            ' Gets the same trimmed code and note text as the interface path, just
                            ' without the flag being set first.
                            Call ProccessFixedComments(m_gvstrPixelCustomKitchenCommentCode.Trim, _
                                                           txtPixelCustomNote.Text.Trim)
                        End If

                    End If


                ' The Bar slot, which btnBarComment selects. It follows the same order as slot 1,
                ' using fixed-amount id 2 and the bar comment code.
                Case 2


                    'Price With Changes Mabe 27 2020

                    If m_gvboolEnabledMultiItemsCustomFixedNotes = True And m_gvboolCustomFixedNotesFromProducts = True Then

                        Try

                            ' The fixed-amount id for slot 2 fills the item code. Everything else
                            ' in the panel is set exactly as in slot 1.
                            Me.txtCustomAmountItemCode.Text = m_gvstrPixelCustomFixedAmountCommentId2.Trim
                            Me.txtCustomAmountDescript.Text = txtPixelCustomNote.Text.Trim
                            Me.txtCustomAmountValue.Text = "0.00"

                            Me.lblFixedCustomAmount.Text = "Fixed Price:"


                            m_vintCustomAmountType = 3 'Fixed  Price ... Not analysed as toppings... flagged as comments

                            Me.tlpFixedProductPrice.BringToFront()
                            Me.tlpFixedProductPrice.Top = (Me.Height / 2) - (Me.tlpFixedProductPrice.Height / 2)
                            Me.tlpFixedProductPrice.Left = (Me.Width / 2) - (Me.tlpFixedProductPrice.Width / 2)
                            Me.tlpFixedProductPrice.Visible = True

                            Me.txtCustomAmountValue.Focus()

                        Catch ex As Exception

                        End Try

                        Return

                    End If

                    ' The bar code and the note must both be non-blank before anything is sent.
                    If (m_gvstrPixelCustomBarCommentCode.Trim() <> "") And _
                      txtPixelCustomNote.Text.Trim <> "" Then

                        If m_gvintPOSOnlineInterfaceInUse = 1 Then

                            m_vboolProccessingCustomNoteOrProduct = True

                            Call ProccessFixedCommentsMicrosMod(m_gvstrPixelCustomBarCommentCode.Trim, _
                                                                txtPixelCustomNote.Text.Trim)


                        Else

                            Call ProccessFixedComments(m_gvstrPixelCustomBarCommentCode.Trim, _
                                                           txtPixelCustomNote.Text.Trim)
                        End If

                    End If

                ' The Pizza slot, which btnPizzaComment selects. It uses fixed-amount id 3 and the
                ' pizza comment code.
                Case 3

                    'Price With Changes Mabe 27 2020

                    If m_gvboolEnabledMultiItemsCustomFixedNotes = True And m_gvboolCustomFixedNotesFromProducts = True Then

                        Try

                            Me.txtCustomAmountItemCode.Text = m_gvstrPixelCustomFixedAmountCommentId3.Trim
                            Me.txtCustomAmountDescript.Text = txtPixelCustomNote.Text.Trim
                            Me.txtCustomAmountValue.Text = "0.00"

                            Me.lblFixedCustomAmount.Text = "Fixed Price:"


                            m_vintCustomAmountType = 3 'Fixed  Price ... Not analysed as toppings... flagged as comments

                            Me.tlpFixedProductPrice.BringToFront()
                            Me.tlpFixedProductPrice.Top = (Me.Height / 2) - (Me.tlpFixedProductPrice.Height / 2)
                            Me.tlpFixedProductPrice.Left = (Me.Width / 2) - (Me.tlpFixedProductPrice.Width / 2)
                            Me.tlpFixedProductPrice.Visible = True

                            Me.txtCustomAmountValue.Focus()

                        Catch ex As Exception

                        End Try

                        Return

                    End If

                    ' The pizza code and the trimmed note must both be non-blank. Otherwise the
                    ' slot does nothing.
                    If (m_gvstrPixelCustomPizzaCommentCode.Trim() <> "") And _
                        txtPixelCustomNote.Text.Trim <> "" Then


                        If m_gvintPOSOnlineInterfaceInUse = 1 Then

                            m_vboolProccessingCustomNoteOrProduct = True

                            Call ProccessFixedCommentsMicrosMod(m_gvstrPixelCustomPizzaCommentCode.Trim, _
                                                                txtPixelCustomNote.Text.Trim)


                        Else

                            Call ProccessFixedComments(m_gvstrPixelCustomPizzaCommentCode.Trim, _
                                                           txtPixelCustomNote.Text.Trim)
                        End If

                    End If

                ' The Hot slot, which btnHotComment selects. It uses fixed-amount id 4 and the hot
                ' comment code.
                Case 4

                    'Price With Changes Mabe 27 2020

                    If m_gvboolEnabledMultiItemsCustomFixedNotes = True And m_gvboolCustomFixedNotesFromProducts = True Then

                        Try

                            Me.txtCustomAmountItemCode.Text = m_gvstrPixelCustomFixedAmountCommentId4.Trim
                            Me.txtCustomAmountDescript.Text = txtPixelCustomNote.Text.Trim
                            Me.txtCustomAmountValue.Text = "0.00"

                            Me.lblFixedCustomAmount.Text = "Fixed Price:"


                            m_vintCustomAmountType = 3 'Fixed  Price ... Not analysed as toppings... flagged as comments

                            Me.tlpFixedProductPrice.BringToFront()
                            Me.tlpFixedProductPrice.Top = (Me.Height / 2) - (Me.tlpFixedProductPrice.Height / 2)
                            Me.tlpFixedProductPrice.Left = (Me.Width / 2) - (Me.tlpFixedProductPrice.Width / 2)
                            Me.tlpFixedProductPrice.Visible = True

                            Me.txtCustomAmountValue.Focus()

                        Catch ex As Exception

                        End Try

                        Return

                    End If

                    ' The hot code and the trimmed note must both be non-blank before anything is
                    ' sent.
                    If (m_gvstrPixelCustomhotCommentCode.Trim() <> "") And _
                       txtPixelCustomNote.Text.Trim <> "" Then


                        If m_gvintPOSOnlineInterfaceInUse = 1 Then

                            m_vboolProccessingCustomNoteOrProduct = True

                            Call ProccessFixedCommentsMicrosMod(m_gvstrPixelCustomhotCommentCode.Trim, _
                                                                txtPixelCustomNote.Text.Trim)

                        Else

                            Call ProccessFixedComments(m_gvstrPixelCustomhotCommentCode.Trim, _
                                                       txtPixelCustomNote.Text.Trim)
                        End If

                    End If


                ' Slot 5 repeats the same two-way choice with fixed-amount id 5 and
                ' m_gvstrPixelCustom5CommentCode. None of the four slot buttons in this class
                ' stores this value.
                Case 5


                    'Price With Changes Mabe 27 2020

                    If m_gvboolEnabledMultiItemsCustomFixedNotes = True And m_gvboolCustomFixedNotesFromProducts = True Then

                        Try

                            Me.txtCustomAmountItemCode.Text = m_gvstrPixelCustomFixedAmountCommentId5.Trim
                            Me.txtCustomAmountDescript.Text = txtPixelCustomNote.Text.Trim
                            Me.txtCustomAmountValue.Text = "0.00"

                            Me.lblFixedCustomAmount.Text = "Fixed Price:"


                            m_vintCustomAmountType = 3 'Fixed  Price ... Not analysed as toppings... flagged as comments

                            Me.tlpFixedProductPrice.BringToFront()
                            Me.tlpFixedProductPrice.Top = (Me.Height / 2) - (Me.tlpFixedProductPrice.Height / 2)
                            Me.tlpFixedProductPrice.Left = (Me.Width / 2) - (Me.tlpFixedProductPrice.Width / 2)
                            Me.tlpFixedProductPrice.Visible = True

                            Me.txtCustomAmountValue.Focus()

                        Catch ex As Exception

                        End Try

                        Return

                    End If

                    If (m_gvstrPixelCustom5CommentCode.Trim() <> "") And _
                       txtPixelCustomNote.Text.Trim <> "" Then

                        If m_gvintPOSOnlineInterfaceInUse = 1 Then

                            m_vboolProccessingCustomNoteOrProduct = True

                            Call ProccessFixedCommentsMicrosMod(m_gvstrPixelCustom5CommentCode.Trim, _
                                                                txtPixelCustomNote.Text.Trim)

                        Else

                            Call ProccessFixedComments(m_gvstrPixelCustom5CommentCode.Trim, _
                                                       txtPixelCustomNote.Text.Trim)
                        End If

                    End If


                ' Slot 6 uses fixed-amount id 6 and m_gvstrPixelCustom6CommentCode, in the same
                ' order as the other slots.
                Case 6

                    'Price With Changes Mabe 27 2020

                    If m_gvboolEnabledMultiItemsCustomFixedNotes = True And m_gvboolCustomFixedNotesFromProducts = True Then

                        Try

                            Me.txtCustomAmountItemCode.Text = m_gvstrPixelCustomFixedAmountCommentId6.Trim
                            Me.txtCustomAmountDescript.Text = txtPixelCustomNote.Text.Trim
                            Me.txtCustomAmountValue.Text = "0.00"

                            Me.lblFixedCustomAmount.Text = "Fixed Price:"


                            m_vintCustomAmountType = 3 'Fixed  Price ... Not analysed as toppings... flagged as comments

                            Me.tlpFixedProductPrice.BringToFront()
                            Me.tlpFixedProductPrice.Top = (Me.Height / 2) - (Me.tlpFixedProductPrice.Height / 2)
                            Me.tlpFixedProductPrice.Left = (Me.Width / 2) - (Me.tlpFixedProductPrice.Width / 2)
                            Me.tlpFixedProductPrice.Visible = True

                            Me.txtCustomAmountValue.Focus()

                        Catch ex As Exception

                        End Try

                        Return

                    End If

                    If (m_gvstrPixelCustom6CommentCode.Trim() <> "") And _
                       txtPixelCustomNote.Text.Trim <> "" Then

                        If m_gvintPOSOnlineInterfaceInUse = 1 Then

                            m_vboolProccessingCustomNoteOrProduct = True

                            Call ProccessFixedCommentsMicrosMod(m_gvstrPixelCustom6CommentCode.Trim, _
                                                                txtPixelCustomNote.Text.Trim)

                        Else

                            Call ProccessFixedComments(m_gvstrPixelCustom6CommentCode.Trim, _
                                                       txtPixelCustomNote.Text.Trim)


                        End If

                    End If

                ' Slot 7 uses fixed-amount id 7 and m_gvstrPixelCustom7CommentCode.
                Case 7

                    'Price With Changes Mabe 27 2020

                    If m_gvboolEnabledMultiItemsCustomFixedNotes = True And m_gvboolCustomFixedNotesFromProducts = True Then

                        Try

                            Me.txtCustomAmountItemCode.Text = m_gvstrPixelCustomFixedAmountCommentId7.Trim
                            Me.txtCustomAmountDescript.Text = txtPixelCustomNote.Text.Trim
                            Me.txtCustomAmountValue.Text = "0.00"

                            Me.lblFixedCustomAmount.Text = "Fixed Price:"


                            m_vintCustomAmountType = 3 'Fixed  Price ... Not analysed as toppings... flagged as comments

                            Me.tlpFixedProductPrice.BringToFront()
                            Me.tlpFixedProductPrice.Top = (Me.Height / 2) - (Me.tlpFixedProductPrice.Height / 2)
                            Me.tlpFixedProductPrice.Left = (Me.Width / 2) - (Me.tlpFixedProductPrice.Width / 2)
                            Me.tlpFixedProductPrice.Visible = True

                            Me.txtCustomAmountValue.Focus()

                        Catch ex As Exception

                        End Try

                        Return

                    End If

                    If (m_gvstrPixelCustom7CommentCode.Trim() <> "") And _
                       txtPixelCustomNote.Text.Trim <> "" Then


                        If m_gvintPOSOnlineInterfaceInUse = 1 Then

                            m_vboolProccessingCustomNoteOrProduct = True

                            Call ProccessFixedCommentsMicrosMod(m_gvstrPixelCustom7CommentCode.Trim, _
                                                                txtPixelCustomNote.Text.Trim)

                        Else

                            Call ProccessFixedComments(m_gvstrPixelCustom7CommentCode.Trim, _
                                                       txtPixelCustomNote.Text.Trim)

                        End If

                    End If

                ' Slot 8 uses fixed-amount id 8 and m_gvstrPixelCustom8CommentCode. It is the last
                ' value the Select handles.
                Case 8


                    'Price With Changes Mabe 27 2020

                    If m_gvboolEnabledMultiItemsCustomFixedNotes = True And m_gvboolCustomFixedNotesFromProducts = True Then

                        Try

                            Me.txtCustomAmountItemCode.Text = m_gvstrPixelCustomFixedAmountCommentId8.Trim
                            Me.txtCustomAmountDescript.Text = txtPixelCustomNote.Text.Trim
                            Me.txtCustomAmountValue.Text = "0.00"

                            Me.lblFixedCustomAmount.Text = "Fixed Price:"


                            m_vintCustomAmountType = 3 'Fixed  Price ... Not analysed as toppings... flagged as comments

                            Me.tlpFixedProductPrice.BringToFront()
                            Me.tlpFixedProductPrice.Top = (Me.Height / 2) - (Me.tlpFixedProductPrice.Height / 2)
                            Me.tlpFixedProductPrice.Left = (Me.Width / 2) - (Me.tlpFixedProductPrice.Width / 2)
                            Me.tlpFixedProductPrice.Visible = True

                            Me.txtCustomAmountValue.Focus()

                        Catch ex As Exception

                        End Try

                        Return

                    End If

                    If (m_gvstrPixelCustom8CommentCode.Trim() <> "") And _
                       txtPixelCustomNote.Text.Trim <> "" Then

                        If m_gvintPOSOnlineInterfaceInUse = 1 Then

                            m_vboolProccessingCustomNoteOrProduct = True

                            Call ProccessFixedCommentsMicrosMod(m_gvstrPixelCustom8CommentCode.Trim, _
                                                                txtPixelCustomNote.Text.Trim)
                        Else

                            Call ProccessFixedComments(m_gvstrPixelCustom8CommentCode.Trim, _
                                                       txtPixelCustomNote.Text.Trim)
                        End If

                    End If


            End Select

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Empty handler. Edits to the note box have no effect until the close button is pressed.
    ''' </summary>
    Private Sub txtPixelCustomNote_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtPixelCustomNote.TextChanged

    End Sub

    ''' <summary>
    ''' Selects slot 1 and starts a fresh note. Choosing another slot later discards whatever was
    ''' typed, because each slot button clears the box.
    ''' </summary>
    Private Sub btnKitchenComment_Click(sender As System.Object, e As System.EventArgs) Handles btnKitchenComment.Click

        Try
            m_gvintPixelCustomNoteSelected = 1
            ' Clearing the box ensures a note typed for one slot is never sent under another
            ' slot's code.
            txtPixelCustomNote.Text = ""
            ' Focus returns to the note box so typing can start right after the slot is chosen.
            txtPixelCustomNote.Focus()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Selects slot 2 (Bar) and clears the note box, in the same way as the kitchen button.
    ''' </summary>
    Private Sub btnBarComment_Click(sender As System.Object, e As System.EventArgs) Handles btnBarComment.Click

        Try
            m_gvintPixelCustomNoteSelected = 2
            txtPixelCustomNote.Text = ""
            txtPixelCustomNote.Focus()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Selects slot 3 (Pizza) and clears the note box.
    ''' </summary>
    Private Sub btnPizzaComment_Click(sender As System.Object, e As System.EventArgs) Handles btnPizzaComment.Click

        Try
            m_gvintPixelCustomNoteSelected = 3
            txtPixelCustomNote.Text = ""
            txtPixelCustomNote.Focus()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Selects slot 4 (Hot) and clears the note box. Only slots 1 to 4 have a selecting button in
    ''' this class.
    ''' </summary>
    Private Sub btnHotComment_Click(sender As System.Object, e As System.EventArgs) Handles btnHotComment.Click

        Try
            m_gvintPixelCustomNoteSelected = 4
            txtPixelCustomNote.Text = ""
            txtPixelCustomNote.Focus()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Empty handler. Changes to this box trigger nothing here.
    ''' </summary>
    Private Sub txtOrderNote0Products_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtOrderNote0Products.TextChanged

    End Sub

    ''' <summary>
    ''' A preset note button. Its Tag holds the item code and its Text holds the note. The
    ''' per-button policy value decides whether the note is added straight away or first priced in
    ''' the shared panel.
    ''' </summary>
    Private Sub btnCustomComments5_Click(sender As System.Object, e As System.EventArgs) Handles btnCustomComments5.Click

        ' The chosen note's text is shown before the Try block, so the display updates even if the
        ' processing below fails.
        Me.txtLabel288SelectedNoteDs2.Text = btnCustomComments5.Text
        ' The policy value is copied into the "selected" field before branching. The copy
        ' therefore always records the last preset pressed, whichever branch runs.
        m_vintPolicyEnabledRequestTypeCustomAmountSelected = m_vintPolicyEnabledRequestTypeCustomAmount5

        Try

            ' Only a policy of exactly 0 adds the note directly. Any other value, including
            ' negatives, opens the custom-amount panel.
            If m_vintPolicyEnabledRequestTypeCustomAmount5 = 0 Then

                ' Tag must be set for ToString to work. If Tag is Nothing, the call throws, and
                ' the outer Catch shows that message instead of adding anything.
                If btnCustomComments5.Tag.ToString().Trim() <> "" And btnCustomComments5.Text.Trim() <> "" Then

                    ' The trimmed Tag is sent as the comment code and the trimmed button text as
                    ' the note. This mirrors how the pixel slots pass a code and text.
                    Call ProccessFixedComments(btnCustomComments5.Tag.ToString().Trim(), btnCustomComments5.Text.Trim())
                End If

            Else

                'Code Added To Process Custom Notes As Custom Amounts

                Me.txtCustomAmountItemCode.Text = btnCustomComments5.Tag.ToString().Trim
                Me.txtCustomAmountDescript.Text = btnCustomComments5.Text.Trim
                ' As in the fixed-price path, the amount starts at "0.00" for the user to
                ' overwrite.
                Me.txtCustomAmountValue.Text = "0.00"

                ' The product-notes panel is hidden so the amount panel is not drawn beside it.
                ' The fixed-price path above does not hide it.
                Me.tlpFN9ProductNotes2.Visible = False

                ' Both flags are cleared so the amount entered next is handled neither as a
                ' topping option nor as a comment item. The fixed-price path leaves these flags as
                ' they were.
                vboolRestaurantToppingOption = False
                vboolItemisComment = False

                ' The label distinguishes this panel use from the "Fixed Price:" label set by the
                ' pixel note slots.
                Me.lblFixedCustomAmount.Text = "Custom Amount:"

                ' Type 1 identifies a custom amount from a preset button, as opposed to type 3
                ' from a pixel note slot.
                m_vintCustomAmountType = 1 'Custom Amount ... Not analysed as toppings... flagged as comments

                Me.tlpFixedProductPrice.BringToFront()
                ' The panel is placed at fixed coordinates 260, 308 rather than centred on the
                ' form size as the pixel slots do.
                Me.tlpFixedProductPrice.Top = 260
                Me.tlpFixedProductPrice.Left = 308
                Me.tlpFixedProductPrice.Visible = True

                ' Focus is put on the amount so the price can be entered immediately.
                Me.txtCustomAmountValue.Focus()

            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Same flow as button 5, using button 6's Tag, Text and
    ''' m_vintPolicyEnabledRequestTypeCustomAmount6.
    ''' </summary>
    Private Sub btnCustomComments6_Click(sender As System.Object, e As System.EventArgs) Handles btnCustomComments6.Click

        Me.txtLabel288SelectedNoteDs2.Text = btnCustomComments6.Text
        m_vintPolicyEnabledRequestTypeCustomAmountSelected = m_vintPolicyEnabledRequestTypeCustomAmount6

        Try

            ' Policy 0 adds the note directly, and any other value opens the custom-amount panel
            ' at the fixed position.
            If m_vintPolicyEnabledRequestTypeCustomAmount6 = 0 Then

                If btnCustomComments6.Tag.ToString().Trim() <> "" And btnCustomComments6.Text.Trim() <> "" Then

                    Call ProccessFixedComments(btnCustomComments6.Tag.ToString().Trim(), btnCustomComments6.Text.Trim())

                End If

            Else

                'Code Added To Process Custom Notes As Custom Amounts

                Me.txtCustomAmountItemCode.Text = btnCustomComments6.Tag.ToString().Trim
                Me.txtCustomAmountDescript.Text = btnCustomComments6.Text.Trim
                Me.txtCustomAmountValue.Text = "0.00"

                ' Hides the product-notes panel before the amount panel appears, as for button 5.
                Me.tlpFN9ProductNotes2.Visible = False

                vboolRestaurantToppingOption = False
                vboolItemisComment = False

                Me.lblFixedCustomAmount.Text = "Custom Amount:"

                m_vintCustomAmountType = 1 'Custom Amount ... Not analysed as toppings... flagged as comments

                Me.tlpFixedProductPrice.BringToFront()
                Me.tlpFixedProductPrice.Top = 260
                Me.tlpFixedProductPrice.Left = 308
                Me.tlpFixedProductPrice.Visible = True

                Me.txtCustomAmountValue.Focus()

            End If


        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Same flow as button 5, using button 7's Tag, Text and
    ''' m_vintPolicyEnabledRequestTypeCustomAmount7.
    ''' </summary>
    Private Sub btnCustomComments7_Click(sender As System.Object, e As System.EventArgs) Handles btnCustomComments7.Click

        Me.txtLabel288SelectedNoteDs2.Text = btnCustomComments7.Text
        m_vintPolicyEnabledRequestTypeCustomAmountSelected = m_vintPolicyEnabledRequestTypeCustomAmount7


        Try

            If m_vintPolicyEnabledRequestTypeCustomAmount7 = 0 Then

                ' Both the Tag code and the button text must be non-blank. Otherwise the click
                ' only updates the displayed note and the selected policy.
                If btnCustomComments7.Tag.ToString().Trim() <> "" And btnCustomComments7.Text.Trim() <> "" Then

                    Call ProccessFixedComments(btnCustomComments7.Tag.ToString().Trim(), btnCustomComments7.Text.Trim())

                End If

            Else

                'Code Added To Process Custom Notes As Custom Amounts

                Me.txtCustomAmountItemCode.Text = btnCustomComments7.Tag.ToString().Trim
                Me.txtCustomAmountDescript.Text = btnCustomComments7.Text.Trim
                Me.txtCustomAmountValue.Text = "0.00"

                Me.tlpFN9ProductNotes2.Visible = False

                vboolRestaurantToppingOption = False
                vboolItemisComment = False

                Me.lblFixedCustomAmount.Text = "Custom Amount:"

                ' Type 1 again tells the shared panel it was opened for a custom amount.
                m_vintCustomAmountType = 1 'Custom Amount ... Not analysed as toppings... flagged as comments

                Me.tlpFixedProductPrice.BringToFront()
                Me.tlpFixedProductPrice.Top = 260
                Me.tlpFixedProductPrice.Left = 308
                Me.tlpFixedProductPrice.Visible = True

                Me.txtCustomAmountValue.Focus()

            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Same flow as button 5, using button 8's Tag, Text and
    ''' m_vintPolicyEnabledRequestTypeCustomAmount8.
    ''' </summary>
    Private Sub btnCustomComments8_Click(sender As System.Object, e As System.EventArgs) Handles btnCustomComments8.Click

        Me.txtLabel288SelectedNoteDs2.Text = btnCustomComments8.Text
        m_vintPolicyEnabledRequestTypeCustomAmountSelected = m_vintPolicyEnabledRequestTypeCustomAmount8

        Try

            ' Policy 0 adds the preset note directly. Any other value routes it through the
            ' custom-amount panel.
            If m_vintPolicyEnabledRequestTypeCustomAmount8 = 0 Then

                If btnCustomComments8.Tag.ToString().Trim() <> "" And btnCustomComments8.Text.Trim() <> "" Then

                    Call ProccessFixedComments(btnCustomComments8.Tag.ToString().Trim(), btnCustomComments8.Text.Trim())

                End If

            Else

                'Code Added To Process Custom Notes As Custom Amounts

                Me.txtCustomAmountItemCode.Text = btnCustomComments8.Tag.ToString().Trim
                Me.txtCustomAmountDescript.Text = btnCustomComments8.Text.Trim
                Me.txtCustomAmountValue.Text = "0.00"

                Me.tlpFN9ProductNotes2.Visible = False

                vboolRestaurantToppingOption = False
                vboolItemisComment = False

                Me.lblFixedCustomAmount.Text = "Custom Amount:"

                ' The custom-amount type is set just before the panel is shown, so whatever reads
                ' the panel's values sees type 1 for this button.
                m_vintCustomAmountType = 1 'Custom Amount ... Not analysed as toppings... flagged as comments

                Me.tlpFixedProductPrice.BringToFront()
                Me.tlpFixedProductPrice.Top = 260
                Me.tlpFixedProductPrice.Left = 308
                Me.tlpFixedProductPrice.Visible = True

                Me.txtCustomAmountValue.Focus()

            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

End Class
