' Handles mouse and click events on the order-entry form, without keeping data of its own. Every
' numbered product button in the plain and FC series, except btnPrd61, sends its hover to
' FindItemMouseOver. The four custom comment buttons each check their own policy number. A zero
' policy adds the button's Tag and Text to the item as a fixed comment through
' ProccessFixedComments. Any other policy opens the custom-amount panel with the code and
' description already filled in. A timer polls a flag and a typed-text field and calls
' GAddressAutoComplete once per flagged change, and the other handlers show or hide overlay
' panels.
#Region "Imports Region"

Imports System
Imports System.Threading
Imports System.Net.Sockets
Imports System.Data.Odbc
Imports System.Math
Imports System.Data.OleDb
Imports System.Drawing.Drawing2D
Imports System.Web.Script.Serialization

#End Region

Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

    '************************************************************************************
    '*** Pulso un producto sin variedades Código mouseover Labes - Imagenes - Productos
    '************************************************************************************
    Private Sub btnPrd04_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrd04.MouseHover
        ' Hover handlers for the plain product buttons pass their own sender to the shared
        ' routine, which is how FindItemMouseOver can tell which button is under the pointer. None
        ' of them does any other work, so hover behaviour is changed only in FindItemMouseOver.
        FindItemMouseOver(sender, e)
    End Sub
    Private Sub btnPrd05_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrd05.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrd06_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrd06.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrd07_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrd07.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrd08_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrd08.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrd09_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrd09.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrd10_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrd10.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrd11_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrd11.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrd12_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrd12.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrd13_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrd13.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrd14_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrd14.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrd15_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrd15.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrd16_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrd16.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrd17_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrd17.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrd18_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrd18.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrd19_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrd19.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrd20_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrd20.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrd21_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrd21.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrd22_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrd22.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrd23_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrd23.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrd24_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrd24.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrd25_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrd25.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrd26_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrd26.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrd27_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrd27.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrd28_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrd28.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrd29_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrd29.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrd30_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrd30.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrd31_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrd31.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrd32_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrd32.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrd33_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrd33.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrd34_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrd34.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrd35_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrd35.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrd36_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrd36.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrd37_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrd37.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrd38_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrd38.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrd39_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrd39.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrd40_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrd40.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrd41_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrd41.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrd42_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrd42.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrd43_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrd43.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrd44_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrd44.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrd45_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrd45.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrd46_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrd46.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrd47_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrd47.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrd48_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrd48.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrd49_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrd49.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrd50_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrd50.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrd51_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrd51.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrd52_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrd52.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrd53_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrd53.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrd54_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrd54.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrd55_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrd55.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrd56_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrd56.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrd57_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrd57.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrd58_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrd58.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrd59_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrd59.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrd60_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrd60.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrd61_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrd61.MouseHover

    End Sub

    ''' <summary>
    ''' The FC series uses the same forwarding as the plain product buttons. The Handles clause
    ''' binds each method to its control, not the method's position in the file, so the order of
    ''' these handlers does not matter.
    ''' </summary>
    Private Sub btnPrdFC01_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrdFC01.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrdFC02_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrdFC02.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrdFC03_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrdFC03.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrdFC04_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrdFC04.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrdFC05_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrdFC05.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrdFC06_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrdFC06.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrdFC07_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrdFC07.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrdFC08_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrdFC08.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrdFC09_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrdFC09.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrdFC10_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrdFC10.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrdFC11_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrdFC11.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrdFC12_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrdFC12.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrdFC13_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrdFC13.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrdFC14_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrdFC14.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrdFC15_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrdFC15.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrdFC16_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrdFC16.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrdFC17_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrdFC17.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrdFC19_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrdFC19.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrdFC20_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrdFC20.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrdFC21_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrdFC21.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrdFC22_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrdFC22.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrdFC24_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrdFC24.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrdFC23_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrdFC23.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrdFC25_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrdFC25.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrdFC26_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrdFC26.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrdFC27_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrdFC27.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnPrdFC28_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrdFC28.MouseHover
        FindItemMouseOver(sender, e)
    End Sub

    Private Sub btnClosePhonebook_Click(sender As System.Object, e As System.EventArgs) Handles btnClosePhonebook.Click
        ' Closing the phonebook only hides its panel. Nothing in it is cleared, so reopening shows
        ' whatever it held before.
        tlpFN15PhoneBook.Visible = False
    End Sub

    Private Sub btnSaveNewLabel_Click_1(sender As System.Object, e As System.EventArgs)
    End Sub

    Private Sub btnCancelNewLabel_Click_1(sender As System.Object, e As System.EventArgs)
    End Sub


    '*****************************************************
    '*** Fijar las ordenes anteriores
    '*****************************************************
    Private Sub tstbtnSendReference_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tstbtnSendReference.Click
        ' Builds the last-order reference first and shows the panel only if that succeeds. If
        ' fnAddLastOrderReference throws, the positioning and Visible lines are skipped and the
        ' user sees the exception text in a message box.
        Try
            fnAddLastOrderReference()
            ' The panel is raised above overlapping controls before it is placed, so it is not
            ' drawn behind another overlay at the same spot.
            tlpFN14LastOrderRef.BringToFront()
            ' The offsets (top 20, left 180) are relative to the panel's parent container, and
            ' tstbtnShowReference_Click uses the same values, so both buttons open the panel in
            ' one place.
            tlpFN14LastOrderRef.Top = 20
            tlpFN14LastOrderRef.Left = 180
            tlpFN14LastOrderRef.Visible = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub tstbtnShowReference_Click(sender As System.Object, e As System.EventArgs) Handles tstbtnShowReference.Click
        Try
            ' Shows the reference panel without calling fnAddLastOrderReference, so it displays
            ' whatever the last send built. Unlike the send button, this handler ignores
            ' exceptions and gives the user no message.
            tlpFN14LastOrderRef.BringToFront()
            tlpFN14LastOrderRef.Top = 20
            tlpFN14LastOrderRef.Left = 180
            tlpFN14LastOrderRef.Visible = True
        Catch ex As Exception

        End Try
    End Sub


    '*****************************************************
    '*** Eventos del timer que verifica el tecleo del cliente en el auto complete
    '*****************************************************
    Private Sub TimerGoogleComplete_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerGoogleComplete.Tick
        ' The timer is switched off on entry and back on at the end, so no new tick starts while
        ' this one is working. Both Catch blocks are empty, so any failure still reaches the
        ' re-enable line and polling continues.
        TimerGoogleComplete.Enabled = False
        Try
            Try
                ' The flag gates the search. It is cleared before the length check and before the
                ' lookup, so each time it is set yields at most one search attempt, even when the
                ' text is too short or GAddressAutoComplete throws.
                If m_vboolEnabledExsecuteGoogleAutoSearch Then
                    m_vboolEnabledExsecuteGoogleAutoSearch = False
                    ' Counts characters only after trimming, for example "  ab " becomes "ab" with
                    ' length 2 and is skipped, while "Mai" with length 3 triggers a lookup. If the
                    ' text field is Nothing, Trim throws and the empty Catch swallows it, which
                    ' ends the tick without a search.
                    If m_vstrTextToGoogleAutoSearch.Trim.ToString.Length >= 3 Then
                        GAddressAutoComplete()
                    End If
                End If
            Catch ex As Exception
            End Try
        Catch ex As Exception
        End Try
        ' Reached on every path because all exceptions are caught above. Without it a single
        ' failed tick would stop address completion for the rest of the session.
        TimerGoogleComplete.Enabled = True
    End Sub


    Private Sub txtNoteLastOrderNo_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtNoteLastOrderNo.TextChanged

    End Sub

    Private Sub btnCloseCustomNote2_Click(sender As Object, e As EventArgs) Handles btnCloseCustomNote2.Click
        ' Only hides the second notes panel. The selected-note textbox and the policy fields keep
        ' their values until the next comment button press.
        tlpFN9ProductNotes2.Visible = False
    End Sub

    ''' <summary>
    ''' Handles comment button 1. The button's Tag holds an item code and its Text holds a
    ''' description, and m_vintPolicyEnabledRequestTypeCustomAmount1 decides what happens. Zero adds
    ''' the pair directly as a fixed comment. Any other value, including a negative one, opens the
    ''' custom-amount panel so the user can type a price for that code. Buttons 2 to 4 repeat this
    ''' logic with their own button and policy field.
    ''' </summary>
    Private Sub btnCustomComments1_Click(sender As Object, e As EventArgs) Handles btnCustomComments1.Click
        ' The selected-note textbox shows the button text before any check, so it updates even
        ' when the Tag is empty and nothing gets added.
        txtLabel288SelectedNoteDs2.Text = btnCustomComments1.Text
        ' Records the policy of the last pressed button. This happens outside the Try, so the
        ' recorded value changes even if the rest of the handler fails.
        m_vintPolicyEnabledRequestTypeCustomAmountSelected = m_vintPolicyEnabledRequestTypeCustomAmount1
        Try
            'Agregar Comentario Al Item
            If m_vintPolicyEnabledRequestTypeCustomAmount1 = 0 Then
                ' If the Tag or the Text trims to an empty string, no comment is added and no
                ' message appears. For example, a button whose Text is "   " does nothing on this
                ' path.
                If btnCustomComments1.Tag.ToString.Trim <> "" And btnCustomComments1.Text.Trim <> "" Then
                    ProccessFixedComments(btnCustomComments1.Tag.ToString.Trim, btnCustomComments1.Text.Trim)
                End If
            Else

                ' On the amount path the Tag becomes the item code and the Text becomes the
                ' description. Neither is checked for emptiness here, unlike the comment path.
                txtCustomAmountItemCode.Text = btnCustomComments1.Tag.ToString.Trim
                txtCustomAmountDescript.Text = btnCustomComments1.Text.Trim
                ' The amount is reset to "0.00" so a value typed for an earlier item does not
                ' carry over into this one.
                txtCustomAmountValue.Text = "0.00"
                ' The notes panel is hidden so the price panel replaces it instead of stacking on
                ' top of it.
                tlpFN9ProductNotes2.Visible = False
                ' Both mode flags are cleared so that no topping-option or comment mode left over
                ' from an earlier action stays set while this amount is entered.
                vboolRestaurantToppingOption = False
                vboolItemisComment = False
                ' The amount path of every custom comment button sets the same label text and
                ' amount type 1. Code that reads m_vintCustomAmountType therefore cannot tell from
                ' it which of the four buttons opened the panel;
                ' m_vintPolicyEnabledRequestTypeCustomAmountSelected carries that choice instead.
                lblFixedCustomAmount.Text = "Custom Amount:"
                m_vintCustomAmountType = 1
                tlpFixedProductPrice.BringToFront()
                ' The panel opens at a fixed spot (top 260, left 308) relative to its parent,
                ' whichever button was pressed.
                tlpFixedProductPrice.Top = 260
                tlpFixedProductPrice.Left = 308
                tlpFixedProductPrice.Visible = True
                ' Focus comes after Visible is set to True, because a control that is not visible
                ' cannot take focus and the call would have no effect. The user can then type the
                ' amount straight away.
                txtCustomAmountValue.Focus()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as button 1, using button 2's Tag and Text and
    ''' m_vintPolicyEnabledRequestTypeCustomAmount2. A change made to one of these four handlers has
    ''' to be copied into the other three by hand.
    ''' </summary>
    Private Sub btnCustomComments2_Click(sender As Object, e As EventArgs) Handles btnCustomComments2.Click
        txtLabel288SelectedNoteDs2.Text = btnCustomComments2.Text
        m_vintPolicyEnabledRequestTypeCustomAmountSelected = m_vintPolicyEnabledRequestTypeCustomAmount2
        Try
            'Agregar Comentario Al Item
            If m_vintPolicyEnabledRequestTypeCustomAmount2 = 0 Then
                ' Both sides of And are evaluated. A Tag of Nothing throws and the click ends
                ' in the Catch.
                If btnCustomComments2.Tag.ToString.Trim <> "" And btnCustomComments2.Text.Trim <> "" Then
                    ProccessFixedComments(btnCustomComments2.Tag.ToString.Trim, btnCustomComments2.Text.Trim)
                End If
            Else

                ' Fills the code and description from button 2. The remaining steps match button
                ' 1: reset the amount, hide the notes panel, clear the flags, set type 1 and show
                ' the price panel with focus.
                txtCustomAmountItemCode.Text = btnCustomComments2.Tag.ToString.Trim
                txtCustomAmountDescript.Text = btnCustomComments2.Text.Trim
                txtCustomAmountValue.Text = "0.00"
                tlpFN9ProductNotes2.Visible = False
                vboolRestaurantToppingOption = False
                vboolItemisComment = False
                lblFixedCustomAmount.Text = "Custom Amount:"
                m_vintCustomAmountType = 1
                tlpFixedProductPrice.BringToFront()
                tlpFixedProductPrice.Top = 260
                tlpFixedProductPrice.Left = 308
                tlpFixedProductPrice.Visible = True
                txtCustomAmountValue.Focus()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as button 1, using button 3's Tag and Text and
    ''' m_vintPolicyEnabledRequestTypeCustomAmount3.
    ''' </summary>
    Private Sub btnCustomComments3_Click(sender As Object, e As EventArgs) Handles btnCustomComments3.Click
        txtLabel288SelectedNoteDs2.Text = btnCustomComments3.Text
        m_vintPolicyEnabledRequestTypeCustomAmountSelected = m_vintPolicyEnabledRequestTypeCustomAmount3
        Try
            'Agregar Comentario Al Item
            If m_vintPolicyEnabledRequestTypeCustomAmount3 = 0 Then
                ' The empty-text check works as it does for button 1. A Tag of Nothing makes
                ' ToString throw, and the Catch shows that error in a message box.
                If btnCustomComments3.Tag.ToString.Trim <> "" And btnCustomComments3.Text.Trim <> "" Then
                    ProccessFixedComments(btnCustomComments3.Tag.ToString.Trim, btnCustomComments3.Text.Trim)
                End If
            Else

                ' Opens the custom-amount panel for button 3's code, with the same reset, position
                ' and focus order as button 1.
                txtCustomAmountItemCode.Text = btnCustomComments3.Tag.ToString.Trim
                txtCustomAmountDescript.Text = btnCustomComments3.Text.Trim
                txtCustomAmountValue.Text = "0.00"
                tlpFN9ProductNotes2.Visible = False
                vboolRestaurantToppingOption = False
                vboolItemisComment = False
                lblFixedCustomAmount.Text = "Custom Amount:"
                m_vintCustomAmountType = 1
                tlpFixedProductPrice.BringToFront()
                tlpFixedProductPrice.Top = 260
                tlpFixedProductPrice.Left = 308
                tlpFixedProductPrice.Visible = True
                txtCustomAmountValue.Focus()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as button 1, using button 4's Tag and Text and
    ''' m_vintPolicyEnabledRequestTypeCustomAmount4.
    ''' </summary>
    Private Sub btnCustomComments4_Click(sender As Object, e As EventArgs) Handles btnCustomComments4.Click
        txtLabel288SelectedNoteDs2.Text = btnCustomComments4.Text
        m_vintPolicyEnabledRequestTypeCustomAmountSelected = m_vintPolicyEnabledRequestTypeCustomAmount4
        Try
            'Agregar Comentario Al Item
            If m_vintPolicyEnabledRequestTypeCustomAmount4 = 0 Then
                ' Only when both the Tag and the Text trim to non-empty strings is the pair passed
                ' to ProccessFixedComments as code and description.
                If btnCustomComments4.Tag.ToString.Trim <> "" And btnCustomComments4.Text.Trim <> "" Then
                    ProccessFixedComments(btnCustomComments4.Tag.ToString.Trim, btnCustomComments4.Text.Trim)
                End If
            Else

                ' Opens the custom-amount panel for button 4's code, with the same reset, position
                ' and focus order as button 1.
                txtCustomAmountItemCode.Text = btnCustomComments4.Tag.ToString.Trim
                txtCustomAmountDescript.Text = btnCustomComments4.Text.Trim
                txtCustomAmountValue.Text = "0.00"
                tlpFN9ProductNotes2.Visible = False
                vboolRestaurantToppingOption = False
                vboolItemisComment = False
                lblFixedCustomAmount.Text = "Custom Amount:"
                m_vintCustomAmountType = 1
                tlpFixedProductPrice.BringToFront()
                tlpFixedProductPrice.Top = 260
                tlpFixedProductPrice.Left = 308
                tlpFixedProductPrice.Visible = True
                txtCustomAmountValue.Focus()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub cmdLoadTaxBox_Click(sender As Object, e As EventArgs) Handles cmdLoadTaxBox.Click
        ' Everything this button does is in ShowNewPOSFiscalDocType. It has no error handling of
        ' its own, so any exception that method lets out is not caught in this handler.
        ShowNewPOSFiscalDocType()
    End Sub
End Class
