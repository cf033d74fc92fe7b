' Keeps the agent's station in step with its coaching row and handles edits to the order cart.
' CheckIfAgenthasCoaching reads the coaching row for this station's monitoring host name through
' OLE DB or an ODBC stored procedure. It then switches the station into normal, priority or break
' coaching, or back out of coaching, and may first hand the live call to an extension through
' TransferCallCutCoaching. The cart handlers read and write fixed column indexes of
' grdShoppingCar: 0 quantity, 4 line total, 6 and 19 to 21 menu keys, 16 item type, 22 row
' position. They add or remove discount lines, open the change-product panel, or list modifiers
' for the line by POS interface type, pushing the key onto the go-back history arrays. The other
' handlers position panels, pick stores and zones, and save customer details.
Imports System.Math
Imports System.Threading
Imports System.Net.Dns
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports NAudio.Wave

Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form
#Region "VOIP Vonage Package PCSIP"
    ''' <summary>
    ''' vboolCheckifAgenthascoacing is raised while the check runs and lowered on each exit path,
    ''' including the early returns after a failed query. After a failed query no coaching change
    ''' and no restore takes place.
    ''' </summary>
    Private Sub CheckIfAgenthasCoaching()
        vboolCheckifAgenthascoacing = True
        Dim strSQLOLECheckifAgenthasCoaching As String = ""
        Dim strSQLSQLCheckifAgenthasCoaching As String = ""
        Dim GetInfoCheckifAgenthasCoachingODBC As System.Data.Odbc.OdbcDataReader
        Dim GetInfoCheckifAgenthasCoachingOLE As System.Data.OleDb.OleDbDataReader
        ' -1 marks an empty column. Only the values 1, 2 and 3 lead to action, so -1 falls through
        ' and changes nothing.
        Dim vLngenbledNoYes As Integer = -1
        Dim vLngCutNoYes As Integer = -1
        ' True when the query returned at least one row. This picks between entering coaching and
        ' restoring the normal state below.
        Dim vboolCheckIfAgentChangeState As Boolean = False
        Dim vstrCheckIfAgentExtNo As String = ""
        Try
            Try
                ' Database type 1 goes to the ODBC stored-procedure branch. Any other value runs
                ' the OLE DB text query below, and both branches meet at the shared decision code.
                If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then GoTo SQLServerCmdCheckifAgenthasCoaching
                strSQLOLECheckifAgenthasCoaching = "select * from dtAgchng20101 where hstnm = ?"
                Dim CmdOLECheckifAgenthasCoaching As OleDbCommand
                Try
                    ' A new OLE DB connection is built from gStrConnectionStringDB1 on each check.
                    OledbConnEvviTix1 = New OleDbConnection(gStrConnectionStringDB1)
                Catch ex As Exception
                End Try
                CmdOLECheckifAgenthasCoaching = New System.Data.OleDb.OleDbCommand(strSQLOLECheckifAgenthasCoaching, OledbConnEvviTix1)
                CmdOLECheckifAgenthasCoaching.CommandType = System.Data.CommandType.Text
                ' OLE DB binds ? placeholders by position, so the name given here is ignored and
                ' only the order of parameters counts.
                CmdOLECheckifAgenthasCoaching.Parameters.AddWithValue("@hstnm", varStrStationHostNameMonitoring.Trim)
                Try
                    OledbConnEvviTix1.Open()
                    GetInfoCheckifAgenthasCoachingOLE = CmdOLECheckifAgenthasCoaching.ExecuteReader
                    ' With several rows the loop overwrites the same three values, so the last row
                    ' read wins. For example, rows with enbld 1 then 3 leave 3.
                    If GetInfoCheckifAgenthasCoachingOLE.HasRows Then
                        vboolCheckIfAgentChangeState = True
                        While GetInfoCheckifAgenthasCoachingOLE.Read()
                            If Not String.IsNullOrEmpty(GetInfoCheckifAgenthasCoachingOLE.Item("enbld").ToString()) Then
                                ' A non-numeric enbld or cut value makes CInt throw. The catch
                                ' below then ends the check without any state change.
                                vLngenbledNoYes = CInt(GetInfoCheckifAgenthasCoachingOLE.Item("enbld").ToString().Trim())
                            Else
                                vLngenbledNoYes = -1
                            End If
                            If Not String.IsNullOrEmpty(GetInfoCheckifAgenthasCoachingOLE.Item("cut").ToString()) Then
                                vLngCutNoYes = CInt(GetInfoCheckifAgenthasCoachingOLE.Item("cut").ToString().Trim())
                            Else
                                vLngCutNoYes = -1
                            End If
                            If Not String.IsNullOrEmpty(GetInfoCheckifAgenthasCoachingOLE.Item("ExtNo").ToString()) Then
                                vstrCheckIfAgentExtNo = GetInfoCheckifAgenthasCoachingOLE.Item("ExtNo").ToString().Trim()
                            Else
                                vstrCheckIfAgentExtNo = ""
                            End If
                        End While
                    Else
                        vboolCheckIfAgentChangeState = False
                    End If
                    OledbConnEvviTix1.Close()
                    GetInfoCheckifAgenthasCoachingOLE.Close()
                Catch pOLEException As System.Exception
                    OledbConnEvviTix1.Close()
                    vboolCheckifAgenthascoacing = False
                    Return
                End Try
                ' Skips the ODBC branch so both paths continue at the shared decision code.
                GoTo endCmdCheckifAgenthasCoaching
SQLServerCmdCheckifAgenthasCoaching:
                ' ODBC call escape syntax for a stored procedure with one positional parameter,
                ' the station host name.
                strSQLSQLCheckifAgenthasCoaching = "{call spGetSQLAgentdtAgchng20101Chng (?)}"
                Dim CmdSQLCheckifAgenthasCoaching As New System.Data.Odbc.OdbcCommand(strSQLSQLCheckifAgenthasCoaching, sqlConncnConEvviTix)
                CmdSQLCheckifAgenthasCoaching.CommandType = System.Data.CommandType.StoredProcedure
                Try
                    CmdSQLCheckifAgenthasCoaching.Parameters.Add("@hstnm", Odbc.OdbcType.NVarChar, 80).Value = varStrStationHostNameMonitoring.Trim

                Catch pSQLException As System.Exception
                    CmdSQLCheckifAgenthasCoaching.Dispose()
                    vboolCheckifAgenthascoacing = False
                    Return
                End Try
                Try
                    sqlConncnConEvviTix.Open()
                    ' The ODBC branch reads the same three columns, with the same -1 and empty
                    ' defaults and the same last-row-wins rule as the OLE DB branch.
                    GetInfoCheckifAgenthasCoachingODBC = CmdSQLCheckifAgenthasCoaching.ExecuteReader()
                    If GetInfoCheckifAgenthasCoachingODBC.HasRows Then
                        vboolCheckIfAgentChangeState = True
                        While GetInfoCheckifAgenthasCoachingODBC.Read()
                            If Not String.IsNullOrEmpty(GetInfoCheckifAgenthasCoachingODBC.Item("enbld").ToString()) Then
                                vLngenbledNoYes = CInt(GetInfoCheckifAgenthasCoachingODBC.Item("enbld").ToString().Trim())
                            Else
                                vLngenbledNoYes = -1
                            End If
                            If Not String.IsNullOrEmpty(GetInfoCheckifAgenthasCoachingODBC.Item("cut").ToString()) Then
                                vLngCutNoYes = CInt(GetInfoCheckifAgenthasCoachingODBC.Item("cut").ToString().Trim())
                            Else
                                vLngCutNoYes = -1
                            End If
                            If Not String.IsNullOrEmpty(GetInfoCheckifAgenthasCoachingODBC.Item("ExtNo").ToString()) Then
                                vstrCheckIfAgentExtNo = GetInfoCheckifAgenthasCoachingODBC.Item("ExtNo").ToString().Trim()
                            Else
                                vstrCheckIfAgentExtNo = ""
                            End If
                        End While
                    Else
                        vboolCheckIfAgentChangeState = False
                    End If
                    sqlConncnConEvviTix.Close()
                Catch pODBCException As System.Exception
                    sqlConncnConEvviTix.Close()
                    vboolCheckifAgenthascoacing = False
                    Return
                End Try
' An exception outside the inner handlers is swallowed here. The decision below then still runs
' with whatever values were read so far.
EndCmdCheckifAgenthasCoaching:
            Catch ex As Exception
            End Try
            ' Decision table. A row with enbld 1 starts normal coaching, and with cut 1 and a
            ' non-blank extension the call is transferred first. enbld 2 starts priority coaching
            ' and 3 starts break coaching. Any other enbld value does nothing even though a row
            ' exists.
            If vboolCheckIfAgentChangeState Then
                If vLngenbledNoYes = 1 Then
                    ' UpdateAgentCoaching is called first in each enabled branch, before any
                    ' transfer, flag change or button routine.
                    UpdateAgentCoaching(varStrStationHostNameMonitoring)
                    ' The transfer needs both cut = 1 and an extension. For example, cut 1 with a
                    ' blank ExtNo skips the transfer but still starts coaching.
                    If vLngCutNoYes = 1 AndAlso vstrCheckIfAgentExtNo.Trim <> "" Then
                        TransferCallCutCoaching(vstrCheckIfAgentExtNo.Trim)
                    End If
                    ' The coaching-on flag is set before btnGoCoaching runs. The restore branch
                    ' below depends on this flag to undo coaching once the row is gone.
                    m_vboolAgentOffLineQueueCoachingOn = True
                    btnGoCoaching()
                ElseIf vLngenbledNoYes = 2 Then
                    UpdateAgentCoaching(varStrStationHostNameMonitoring)
                    m_vboolAgentOffLineQueueCoachingOn = True
                    m_vboolAgentOffLineQueueCoachingOnPriority = True
                    btnGoCoachingPriority()
                ElseIf vLngenbledNoYes = 3 Then
                    UpdateAgentCoaching(varStrStationHostNameMonitoring)
                    m_vboolAgentOffLineQueueCoachingOn = True
                    m_vboolAgentOffLineQueueCoachingOnBreak = True
                    btnGoCoachingBreak()
                End If
            ElseIf m_vboolAgentOffLineQueueCoachingOn Then
                m_vboolAgentOffLineQueueCoachingOn = False
                m_vboolAgentOffLineQueueCoachingOnPriority = False
                m_vboolAgentOffLineQueueCoachingOnBreak = False
                btnRestartCoaching()
            End If
        Catch ex As Exception
            ' Unexpected failures are written under code 210011 to Logfile.txt in the current
            ' directory, and the in-progress flag is still lowered below.
            UpdateLog("Error 210011 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try
        vboolCheckifAgenthascoacing = False
    End Sub
    ''' <summary>
    ''' Transfers the call on the selected line to the given extension, then disconnects that line
    ''' and clears transfer state. A blank extension, or a line that is not busy, does nothing; a
    ''' transfer that fails leaves the call on its line.
    ''' </summary>
    Public Sub TransferCallCutCoaching(pTransferExt As String)
        If pTransferExt.Trim <> "" Then
            Dim strDialString As String = ""
            Dim varLngLine As Long = 0
            ' The extension is expanded by vfullDialString and placed in a SIP URI at
            ' vstrVoIpSIPProxyServer, giving sip:<dial string>@<proxy>.
            strDialString = vfullDialString(pTransferExt.Trim)
            Thread.Sleep(50)
            Dim strVoIpPhoneNumber As String = ""
            strVoIpPhoneNumber = "sip:" & strDialString & "@" & vstrVoIpSIPProxyServer
            ' The line acted on is the one selected in cboLineSel, and its index is used as the
            ' line number.
            varLngLine = cboLineSel.SelectedIndex
            If vsuao.IsLineBusy(varLngLine) Then
                ' Result is a shared field that each vsuao call overwrites. A failed transfer
                ' reports the error and leaves the counters and transfer state untouched.
                Result = vsuao.TransferCall(varLngLine, strVoIpPhoneNumber)
                If Result = False Then
                    ErrorMessages()
                    Exit Sub
                End If
                Thread.Sleep(225)
                ' The selected line is read again after the 225 ms pause, and the same index is
                ' then disconnected.
                varLngLine = cboLineSel.SelectedIndex
                Result = vsuao.Disconnect(varLngLine)
                ' A failed disconnect is reported, but the open-line count, status and transfer
                ' state below are still updated.
                If Result = False Then
                    ErrorMessages()
                End If
                ' Clamped at zero. From 1 the count becomes 0, and from 0 it would reach -1 and is
                ' reset to 0.
                m_gvlngTotalLinesOpenNow -= 1
                If m_gvlngTotalLinesOpenNow < 1 Then
                    m_gvlngTotalLinesOpenNow = 0
                End If
                fnSetOffPictLastLine(m_gvlngTotalLinesOpenNow)
                ' Marks the dialer outcome of this call as a transfer.
                varStrStatusUserAccionFromDialerAuto = "TRANSFERED"
                If vBoolOnRecordingCall(LineNo) Then
                    fmTAPIExStopRecord(vstrVoIpSipFileNameBeingRecorded(LineNo), LineNo)
                End If
                '****************************************************************************
                'Reset all variables for transfer, conference and drop call 1
                '****************************************************************************
                vboolTransferConferenceCallActivate = 0
                ' -1 means there is no source line left for a pending transfer.
                vintLineNo2ToTrnasferFrom = -1
                vboolEnabledDialTo = False
            End If
        End If
    End Sub
#End Region
    Private Sub imgPictOffers_Click(sender As System.Object, e As System.EventArgs)
    End Sub
    Private Sub lstCallDisposition_SelectedIndexChanged(sender As System.Object, e As System.EventArgs)
    End Sub
    ''' <summary>
    ''' The contacts form is shown modeless, with the trimmed client phone, or an empty string, in
    ''' its Tag. The three order-copy-from-history fields are reset first and TimerQuery is started.
    ''' </summary>
    Private Sub btnClientProfile_Click(sender As System.Object, e As System.EventArgs) Handles btnClientProfile.Click
        Dim pFrmContacts As New frmContacts
        If txtPhoneClient.Text.Trim <> "" Then
            pFrmContacts.Tag = txtPhoneClient.Text.Trim()
        Else
            pFrmContacts.Tag = ""
        End If
        TimerQuery.Enabled = True
        m_gvboolFindingOrderCopyFromCustomerHistory = False
        m_gvboolSelectedOrderCopyFromCustomerHistory = False
        m_gvstrSelectedOrderNoFromCustomerHistory = ""
        pFrmContacts.Show()
    End Sub
    Private Sub cmdSaveAddress_Click(sender As System.Object, e As System.EventArgs) Handles cmdSaveAddress.Click
        ' An email is required only when POS interface 4, the web-integration policy and web
        ' interface 9 all hold. VB's And evaluates all three operands.
        If EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 4 And EvviTixVariables.m_vboolPolicyEnabledSubPosOptionWebIntegreation And EvviTixVariables.m_gvintPolicyWebIPOSOnlineInterfaceInUse = 9 Then
            If txtSelectedEmail.Text.Trim = "" Then
                MsgBox("Please enter a valid email.")
                Return
            End If
        End If
        Dim pIntCallerID As Integer = 0
        ' The caller ID found on one connection is passed with three other connections to
        ' UpdateCustomerInfo. "Done." is shown after it returns, without checking any result.
        pIntCallerID = FindIDCallOrderName(sqlConncnConEvviTix5_cllid)
        UpdateCustomerInfo(pIntCallerID, sqlConncnConEvviTix5_upd, sqlConncnConEvviTix8, sqlConncnConCallCenterDEx)
        MsgBox("Done.", Microsoft.VisualBasic.MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Save Customer")
    End Sub
    Private Sub btnLocationOutOfSales_Click(sender As System.Object, e As System.EventArgs) Handles btnLocationOutOfSales.Click
        tlpFN17LocationOutofSales.Visible = False
    End Sub
    Private Sub tlpFN6LastOrderInfo_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tlpFN6LastOrderInfo.MouseDown
        ' The Tag holds the mouse and panel positions at press time. A non-Nothing Tag means a
        ' drag is in progress.
        tlpFN6LastOrderInfo.Tag = New ClassDragCtrlInf(MousePosition, tlpFN6LastOrderInfo.Location)
    End Sub

    Private Sub tlpFN6LastOrderInfo_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tlpFN6LastOrderInfo.MouseMove
        If Not tlpFN6LastOrderInfo.Tag Is Nothing Then
            ' The new location comes from the positions stored at press time and the current mouse
            ' position.
            Dim pNewLoc As Point = CType(tlpFN6LastOrderInfo.Tag, ClassDragCtrlInf).NewLocation(MousePosition)
            ' The panel moves only if its whole rectangle stays inside the form's client area.
            ' Otherwise it stays at its last accepted spot.
            If Me.ClientRectangle.Contains(New Rectangle(pNewLoc, tlpFN6LastOrderInfo.Size)) Then
                tlpFN6LastOrderInfo.Location = pNewLoc
            End If
        End If
    End Sub

    Private Sub tlpFN6LastOrderInfo_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tlpFN6LastOrderInfo.MouseUp
        ' Clearing the Tag ends the drag, so later mouse moves are ignored.
        tlpFN6LastOrderInfo.Tag = Nothing
    End Sub
    Private Sub tlpFN6LastOrderInfo_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles tlpFN6LastOrderInfo.Paint
    End Sub
    Private Sub btnRefreshZones_Click(sender As System.Object, e As System.EventArgs) Handles btnRefreshZones.Click
        Dim m_vintSetEnableCallCenterIDActivate As Integer = 0
        Dim m_vintSetSelectedCallCenterID As Integer = 0
        ' With company IDs enabled, zones are filtered by the selected call-center company (flag 1
        ' plus its ID). Otherwise 0 and 0 are passed.
        If m_vboolEnabledCompanyID Then
            m_vintSetSelectedCallCenterID = vintSelectedCallCpnyID
            m_vintSetEnableCallCenterIDActivate = 1
        End If
        ' An empty store code is passed, so zones are refilled without a store.
        FillDeliveryZone("", m_vintSetEnableCallCenterIDActivate, m_vintSetSelectedCallCenterID)
    End Sub
    ''' <summary>
    ''' The store the agent picks: its code follows in cmbStoresId (read when the order is saved)
    ''' and its delivery zones are listed.
    ''' </summary>
    Private Sub cmbStores_SelectionChangeCommitted(sender As System.Object, e As System.EventArgs) Handles cmbStores.SelectionChangeCommitted
        Dim vintSetEnableCallCenterIDActivate As Integer = 0
        Dim vintSetSelectedCallCenterID As Integer = 0
        If m_vboolEnabledCompanyID Then
            vintSetSelectedCallCenterID = vintSelectedCallCpnyID
            vintSetEnableCallCenterIDActivate = 1
        End If
        ' cmbStores and cmbStoresId are kept aligned by index. If cmbStoresId has fewer items, it
        ' keeps its previous selection and that code is used for the zones.
        If cmbStores.SelectedIndex < cmbStoresId.Items.Count Then cmbStoresId.SelectedIndex = cmbStores.SelectedIndex
        FillDeliveryZone(cmbStoresId.Text.Trim, vintSetEnableCallCenterIDActivate, vintSetSelectedCallCenterID)
    End Sub
    ''' <summary>
    ''' The delivery zone the agent picks sends the order to the store that serves it.
    ''' </summary>
    Private Sub ctCmbDeliveryZone_SelectionChangeCommitted(sender As System.Object, e As System.EventArgs) Handles ctCmbDeliveryZone.SelectionChangeCommitted
        SetStoreDeliveryzone()
    End Sub
    Private Sub grdShoppingCar_CellDoubleClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdShoppingCar.CellDoubleClick
    End Sub
    ''' <summary>
    ''' Shared by btnChanceProduct and btnChangeFor.
    ''' </summary>
    Private Sub btnChanceProduct_Click(sender As System.Object, e As System.EventArgs) Handles btnChanceProduct.Click, btnChangeFor.Click
        Try
            ' With no current row the access throws. The exception is ignored here, and the next
            ' block's own handler catches it again, so nothing changes.
            If grdShoppingCar.CurrentRow.Index = -1 Then Return
        Catch ex As Exception
        End Try
        Try
            ' The row position is kept so the change made from the panel can find the line again.
            vlngPositionItemChangeSelected = grdShoppingCar.CurrentRow.Index
            ' Cart grid columns used here: 16 is the item type, 2 the description, 0 the quantity.
            Dim strItemTypeID As String = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(16).Value.ToString.Trim
            ' Type 2 (modifier) lines get a blank product, so the change panel below is only shown
            ' for item lines (type 1), whose quantity is in column 0.
            If strItemTypeID = "2" Then
                txtCPInf62SelProdNewPrice.Text = ""
            ElseIf strItemTypeID = "1" Then
                txtCPInf62SelProdNewPrice.Text = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(2).Value.ToString.Trim
            End If
            Try
                ' A quantity that does not convert leaves the previous vdblChangeItemQty in place.
                vdblChangeItemQty = CDbl(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(0).Value)
            Catch ex As Exception
            End Try
            ' The panel opens at a fixed position (left 168, top 100) and only when a description
            ' was filled in.
            If txtCPInf62SelProdNewPrice.Text.Trim <> "" Then
                vBoolChangingItemSelected = True
                tlpFN12ChangeProductPrice.BringToFront()
                tlpFN12ChangeProductPrice.Top = 100
                tlpFN12ChangeProductPrice.Left = 168
                tlpFN12ChangeProductPrice.Visible = True
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' The payment-method panel is shared. The else branch restores the credit, process and prepay
    ''' controls and the title that the first branch hides.
    ''' </summary>
    Private Sub btnDiscountList_Click(sender As System.Object, e As System.EventArgs) Handles btnDiscountList.Click
        m_gboolItemTouchedForDiscount = False
        lblDiscountChargeBy.Text = "Amount:"
        ' Interface 1 with the general-discount policy uses the payment-method panel as a
        ' general-discount list. VB's And evaluates both operands.
        If m_gvintPOSOnlineInterfaceInUse = 1 And m_vboolPolicyEnabledUseGeneralDiscount Then
            tlpFN10PaymentMethod.BringToFront()
            tlpFN10PaymentMethod.Top = 100
            tlpFN10PaymentMethod.Left = 168
            FillPaymentMethodListMicrosGeneralDiscount()
            tlpFN10PaymentMethod.Visible = True
            cmdCreditLimit.Visible = False
            btnProccessCrd.Visible = False
            chkOrderPrepay.Visible = False
            lblPaymentMthTitle.Text = "General Discount:"
        Else
            tlpFN11DiscountList.BringToFront()
            tlpFN11DiscountList.Top = 100
            tlpFN11DiscountList.Left = 168
            FillCouponDiscountList()
            tlpFN11DiscountList.Visible = True
            cmdCreditLimit.Visible = True
            btnProccessCrd.Visible = True
            chkOrderPrepay.Visible = True
            lblPaymentMthTitle.Text = "Payment Method"
        End If
    End Sub
    ''' <summary>
    ''' Applies the coupon or discount chosen in the list as a cart line of negative price: the
    ''' amount typed, or else the coupon's own amount; with the percent box checked, that percent of
    ''' the order subtotal. The panel closes and the totals are recalculated.
    ''' </summary>
    Private Sub btnApplyDiscountList44_Click(sender As System.Object, e As System.EventArgs) Handles btnApplyDiscountList44.Click
        ' lstPaymentMethodPixel5, 6 and 7 are read in parallel with this one index. No selection
        ' gives -1 and stops here.
        Dim vintDiscount As Integer = lstPaymentMethodPixel5.SelectedIndex
        Try
            If vintDiscount < 0 Then
                MsgBox("Please select the discount.", MsgBoxStyle.Information)
                Exit Sub
            End If
            ' Val gives 0 when the listed amount has no leading number. A numeric typed amount
            ' then replaces it.
            Dim vdblAmount As Double = Val(lstPaymentMethodPixel7.Items(vintDiscount).ToString)
            If IsNumeric(txtCPInf61DiscountAmount.Text.Trim) Then vdblAmount = CDbl(txtCPInf61DiscountAmount.Text.Trim)
            ' Percent mode. A subtotal of 80 with 15 typed gives 80 × 15 / 100 = 12.
            If chkCPInfEnbldDiscountPercent.Checked Then vdblAmount = ClearTexboxCommaValue(txtOrderGranSubTotal.Text) * vdblAmount / 100
            ' The sign of the input is ignored and the result is always negative. With rounding to
            ' 2 places, 7.456 and -7.456 both become -7.46.
            vdblAmount = -Math.Round(Math.Abs(vdblAmount), m_vintGeneralDecimalRoundingPoint)
            ' One random six-character key is passed twice to the new row and written to column
            ' 41.
            Dim vstrRndDoc As String = fSearchRandom(6)
            Dim vlngRow As Long = AddPizzaItemsGridRow("1", lstPaymentMethodPixel6.Items(vintDiscount).ToString, "", lstPaymentMethodPixel5.Items(vintDiscount).ToString, 1, 1, 0, 0, vstrActiveMenuOpt, "", 0, "", vstrRndDoc, vstrRndDoc, 0)
            ' A negative row index means no line was added. The totals are then left alone, but
            ' the panel still closes below.
            If vlngRow >= 0 Then
                ' Columns 3 and 4 both get the negative amount. Column 4 is the one
                ' btnDeleteDiscount tests.
                grdShoppingCar.Rows(CInt(vlngRow)).Cells(3).Value = vdblAmount
                grdShoppingCar.Rows(CInt(vlngRow)).Cells(4).Value = vdblAmount
                grdShoppingCar.Rows(CInt(vlngRow)).Cells(13).Value = "1"
                grdShoppingCar.Rows(CInt(vlngRow)).Cells(41).Value = vstrRndDoc
                RecalculateGranTotal()
            End If
            txtCPInf61DiscountAmount.Text = ""
            tlpFN11DiscountList.Visible = False
        Catch ex As Exception
            MsgBox("Error #9101001, " & Err.Description & ". Please contact your system manager.")
        End Try
    End Sub
    Private Sub btnCancelDiscountList44_Click(sender As System.Object, e As System.EventArgs) Handles btnCancelDiscountList44.Click
        tlpFN11DiscountList.Visible = False
    End Sub
    ''' <summary>
    ''' Takes the discounts applied (the lines of negative total) off the order.
    ''' </summary>
    Private Sub btnDeleteDiscount_Click(sender As System.Object, e As System.EventArgs) Handles btnDeleteDiscount.Click
        ' Walking backwards keeps the rows not yet checked at their indexes. Any line whose column
        ' 4 total is below zero is removed, whatever added it.
        For vintRow As Integer = grdShoppingCar.Rows.Count - 1 To 0 Step -1
            If ClearTexboxCommaValue(ShoppingCarCellText(grdShoppingCar.Rows(vintRow), 4)) < 0 Then grdShoppingCar.Rows.RemoveAt(vintRow)
        Next
        ' Column 22 is renumbered to the new row positions. For example, rows left at old
        ' positions 0, 1 and 3 become 0, 1 and 2.
        For vintRow As Integer = 0 To grdShoppingCar.Rows.Count - 1
            grdShoppingCar.Rows(vintRow).Cells(22).Value = vintRow
        Next
        RecalculateGranTotal()
        tlpFN11DiscountList.Visible = False
    End Sub
    ''' <summary>
    ''' Opens the modifier menu for the double-clicked cart line, dispatching on the POS interface
    ''' type 0 to 4. Item lines (type 1) need a column 6 key and modifier lines (type 2) need a
    ''' column 20 key. Any exception is ignored.
    ''' </summary>
    Private Sub grdShoppingCar_DoubleClick(sender As System.Object, e As System.EventArgs) Handles grdShoppingCar.DoubleClick
        Dim intTempLoc As Integer = 0
        Dim strTempItemDesc As String = ""
        Dim vStrSiteItemWebDimID As String = ""
        Dim varSngQty As Double = 0
        Dim vLngSelectedCallCenterIDTemp As Integer = 0
        Dim vboolFilterCallenterID2 As Integer = 0
        ' With company IDs enabled, every modifier lookup below is filtered by the selected
        ' call-center company.
        If m_vboolEnabledCompanyID Then
            vLngSelectedCallCenterIDTemp = vintSelectedCallCpnyID
            vboolFilterCallenterID2 = 1
        End If
        Try
            Dim strItemTypeID As String = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(16).Value.ToString.Trim
            If strItemTypeID = "1" Then
                If grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(6).Value.ToString.Trim <> "" Then
                    ' Cleared before the display call so the history push below happens only if
                    ' that display routine sets it again.
                    vboolModifiersItemDisplayed = False
                    If EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 0 Then
                        DisplayMenuModifiersItems(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(6).Value.ToString.Trim, False, -1, "", vboolFilterCallenterID2, vLngSelectedCallCenterIDTemp)
                    ElseIf EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 1 Then
                        vboolRestaurantToppingOption = True
                        vboolRestaurantToppingOptionPriceEnabled = True
                        vboolRestaurantToppingOptionDisableReq = True
                        vboolRestaurantToppingOptionCondiment = True
                        ' Interface 1 uses the column 19 text up to its first dash. For example,
                        ' "Large-Pepperoni" gives "Large", and text without a dash is used whole.
                        intTempLoc = InStr(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(19).Value.ToString.Trim, "-", CompareMethod.Text)
                        If intTempLoc > 0 Then
                            strTempItemDesc = Strings.Left(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(19).Value.ToString.Trim, intTempLoc - 1)
                        Else
                            strTempItemDesc = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(19).Value.ToString.Trim
                        End If
                        Try
                            If grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(0).Value.ToString.Trim <> "" Then
                                ' The line quantity from column 0 is copied to txtQtyPizza. A
                                ' failure keeps the box's previous value.
                                varSngQty = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(0).Value
                                txtQtyPizza.Value = varSngQty
                            End If
                        Catch ex As Exception
                        End Try
                        ctToolBarModifiers.Items.Clear()
                        DisplayMenuModifiersItemsMics(strTempItemDesc.Trim, False, -1, "", vboolFilterCallenterID2, vLngSelectedCallCenterIDTemp)
                    ElseIf EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 2 Then
                        ctToolBarModifiers.Items.Clear()
                        ' The lookup is followed by reads of vintUseItemCategoryPixel and
                        ' vstrReportNoItemCatPixel. A value of 0 lists modifiers by item key,
                        ' otherwise by report number, and a blank report number shows nothing.
                        FindItemCatReportModifierPixel(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(6).Value.ToString.Trim)
                        If vintUseItemCategoryPixel = 0 Then
                            DisplayCatReportModifiersPixel(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(6).Value.ToString.Trim, True)
                        Else
                            If vstrReportNoItemCatPixel.Trim <> "" Then
                                DisplayCatReportNoModifiersPixel(vstrReportNoItemCatPixel.Trim, True)
                            End If
                        End If
                    ElseIf EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 3 Then
                        vboolRestaurantToppingOption = True
                        vboolRestaurantToppingOptionPriceEnabled = True
                        vboolRestaurantToppingOptionDisableReq = True
                        vboolRestaurantToppingOptionCondiment = True
                        ctToolBarModifiers.Items.Clear()
                        vStrSiteItemWebDimID = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(6).Value.ToString.Trim
                        DisplayMenuModifiersItems(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(6).Value.ToString.Trim, False, -1, "", vboolFilterCallenterID2, vLngSelectedCallCenterIDTemp)
                        ' Interface 3 also lists product dimensions for the same column 6 key
                        ' after the modifiers.
                        DisplayProdDimItemsNewPOS(vStrSiteItemWebDimID.Trim, vboolFilterCallenterID2, vLngSelectedCallCenterIDTemp)
                    ElseIf EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 4 Then
                        vboolRestaurantToppingOption = True
                        vboolRestaurantToppingOptionPriceEnabled = True
                        vboolRestaurantToppingOptionDisableReq = True
                        vboolRestaurantToppingOptionCondiment = True
                        ctToolBarModifiers.Items.Clear()
                        DisplayMenuModifiersItems(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(6).Value.ToString.Trim, False, -1, "", vboolFilterCallenterID2, vLngSelectedCallCenterIDTemp)
                    End If
                    If vboolModifiersItemDisplayed Then
                        vboolModifiersItemDisplayed = False
                        Try
                            ' The next history slot is one past the current upper bound. For
                            ' example, upper bound 2 gives count 3, the arrays grow to upper bound
                            ' 3, and the key is written at index 2. Error number 9 resets the
                            ' count to 1, and any other error adds one.
                            vlngModMenuKeyOptCountGoBack = UBound(vstrLastModMenuGrpIDSelectedGoBack) + 1
                        Catch
                            If Err.Number = 9 Then
                                vlngModMenuKeyOptCountGoBack = 1
                            Else
                                vlngModMenuKeyOptCountGoBack += 1
                            End If
                        End Try
                        ReDim Preserve vstrLastModMenuGrpIDSelectedGoBack(vlngModMenuKeyOptCountGoBack), vstrLastModMenuIDTypeSelectedGoBack(vlngModMenuKeyOptCountGoBack)
                        vstrLastModMenuGrpIDSelectedGoBack(vlngModMenuKeyOptCountGoBack - 1) = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(6).Value.ToString.Trim
                        ' Entry type "2" is recorded with the column 6 key. The forward history is
                        ' cut back to upper bound 1 and flagged to restart.
                        vstrLastModMenuIDTypeSelectedGoBack(vlngModMenuKeyOptCountGoBack - 1) = "2"
                        vboolModMenuKeyOptCountGoForwardStart = True
                        ReDim Preserve vstrLastModMenuGrpIDSelectedGoForward(1), vstrLastModMenuIDTypeSelectedGoForward(1)
                    End If
                    ' Interface 1 also lists the items allowed for the item code found from the
                    ' column 6 key.
                    If EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 1 Then
                        Dim vstrItemCodeChangedTemp As String
                        vstrItemCodeChangedTemp = FindItemsAllwedInfo(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(6).Value.ToString.Trim)
                        DisplayMenuModifierAllowedItemMics(vstrItemCodeChangedTemp, True, 0, "", vboolFilterCallenterID2, vLngSelectedCallCenterIDTemp)
                    End If
                End If
            ElseIf strItemTypeID = "2" Then
                ' A modifier line is handled only when its column 20 key is set.
                If grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(20).Value.ToString.Trim <> "" Then
                    vboolModifiersItemDisplayed = False
                    If EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 0 Then
                        ' Interface 0 looks modifiers up by the column 19 text as a whole.
                        DisplayMenuModifiersItems(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(19).Value.ToString.Trim, False, -1, "", vboolFilterCallenterID2, vLngSelectedCallCenterIDTemp)
                    ElseIf EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 1 Then
                        vboolRestaurantToppingOption = True
                        vboolRestaurantToppingOptionPriceEnabled = True
                        vboolRestaurantToppingOptionDisableReq = True
                        vboolRestaurantToppingOptionCondiment = True
                        intTempLoc = InStr(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(19).Value.ToString.Trim, "-", CompareMethod.Text)
                        If intTempLoc > 0 Then
                            strTempItemDesc = Strings.Left(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(19).Value.ToString.Trim, intTempLoc - 1)
                        Else
                            strTempItemDesc = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(19).Value.ToString.Trim
                        End If
                        Try
                            If grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(21).Value.ToString.Trim <> "" Then
                                ' For modifier lines the quantity comes from column 21 rather than
                                ' column 0.
                                varSngQty = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(21).Value
                                txtQtyPizza.Value = varSngQty
                            End If
                        Catch ex As Exception
                        End Try
                        ctToolBarModifiers.Items.Clear()
                        DisplayMenuModifiersItemsMics(strTempItemDesc, False, -1, "", vboolFilterCallenterID2, vLngSelectedCallCenterIDTemp)
                    ElseIf EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 2 Then
                        vboolRestaurantToppingOption = True
                        ctToolBarModifiers.Items.Clear()
                        FindItemCatReportModifierPixel(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(20).Value.ToString.Trim)
                        If vintUseItemCategoryPixel = 0 Then
                            DisplayCatReportModifiersPixel(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(20).Value.ToString.Trim, True)
                        Else
                            If vstrReportNoItemCatPixel.Trim <> "" Then
                                DisplayCatReportNoModifiersPixel(vstrReportNoItemCatPixel.Trim, True)
                            End If
                        End If
                    ElseIf EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 3 Then
                        vboolRestaurantToppingOption = True
                        ctToolBarModifiers.Items.Clear()
                        ' Interfaces 3 and 4 use the Pixel display routine with the column 6 key,
                        ' even for modifier lines.
                        DisplayMenuModifiersItemsPixel(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(6).Value.ToString.Trim, False, -1, "", vboolFilterCallenterID2, vLngSelectedCallCenterIDTemp)
                    ElseIf EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 4 Then
                        ctToolBarModifiers.Items.Clear()
                        vboolRestaurantToppingOption = True
                        DisplayMenuModifiersItemsPixel(grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(6).Value.ToString.Trim, False, -1, "", vboolFilterCallenterID2, vLngSelectedCallCenterIDTemp)
                    End If
                    If vboolModifiersItemDisplayed Then
                        vboolModifiersItemDisplayed = False
                        Try
                            vlngModMenuKeyOptCountGoBack = UBound(vstrLastModMenuGrpIDSelectedGoBack) + 1
                        Catch
                            If Err.Number = 9 Then
                                vlngModMenuKeyOptCountGoBack = 1
                            Else
                                vlngModMenuKeyOptCountGoBack += 1
                            End If
                        End Try
                        ReDim Preserve vstrLastModMenuGrpIDSelectedGoBack(vlngModMenuKeyOptCountGoBack), vstrLastModMenuIDTypeSelectedGoBack(vlngModMenuKeyOptCountGoBack)
                        ' For modifier lines the history records the column 20 key instead of
                        ' column 6.
                        vstrLastModMenuGrpIDSelectedGoBack(vlngModMenuKeyOptCountGoBack - 1) = grdShoppingCar.Rows(grdShoppingCar.CurrentRow.Index).Cells(20).Value.ToString.Trim
                        vstrLastModMenuIDTypeSelectedGoBack(vlngModMenuKeyOptCountGoBack - 1) = "2"
                        vboolModMenuKeyOptCountGoForwardStart = True
                        ReDim Preserve vstrLastModMenuGrpIDSelectedGoForward(1), vstrLastModMenuIDTypeSelectedGoForward(1)
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    Private Sub cmdCloseCustomerInfo_Click(sender As System.Object, e As System.EventArgs) Handles cmdCloseCustomerInfo.Click
        tlpFNCustomerInfo.Visible = False
    End Sub
End Class
