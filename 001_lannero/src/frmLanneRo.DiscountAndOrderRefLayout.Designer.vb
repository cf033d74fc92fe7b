Partial Class frmLanneRo
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart9()
        Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle29 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle30 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle31 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle32 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle33 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.tlpFN11DiscountList.Controls.Add(Me.Panel116, 0, 1)
        Me.tlpFN11DiscountList.Location = New System.Drawing.Point(516, 575)
        Me.tlpFN11DiscountList.Name = "tlpFN11DiscountList"
        Me.tlpFN11DiscountList.RowCount = 2
        Me.tlpFN11DiscountList.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.tlpFN11DiscountList.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 59.0!))
        Me.tlpFN11DiscountList.Size = New System.Drawing.Size(339, 456)
        Me.tlpFN11DiscountList.TabIndex = 415
        Me.tlpFN11DiscountList.Visible = False
        '
        'Panel40
        '
        Me.Panel40.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Panel40.Controls.Add(Me.lstDealyQty)
        Me.Panel40.Controls.Add(Me.lstDealxQty)
        Me.Panel40.Controls.Add(Me.lstDiscountTaxDisable)
        Me.Panel40.Controls.Add(Me.lstDiscountTypeID)
        Me.Panel40.Controls.Add(Me.lstDealItemConditions)
        Me.Panel40.Controls.Add(Me.lstDealCategoryConditions)
        Me.Panel40.Controls.Add(Me.lstPaymentUseDeal)
        Me.Panel40.Controls.Add(Me.lstPaymentApplyEnabled)
        Me.Panel40.Controls.Add(Me.lstPaymentApplyTo)
        Me.Panel40.Controls.Add(Me.lstPaymentApplyBy)
        Me.Panel40.Controls.Add(Me.lstPaymentMethodPixel9)
        Me.Panel40.Controls.Add(Me.chkCPInfEnbldDiscountPercent)
        Me.Panel40.Controls.Add(Me.lstPaymentMethodPixel8)
        Me.Panel40.Controls.Add(Me.TableLayoutPanel15)
        Me.Panel40.Controls.Add(Me.lblDiscountChargeBy)
        Me.Panel40.Controls.Add(Me.lstPaymentMethodPixel7)
        Me.Panel40.Controls.Add(Me.lstPaymentMethodPixel6)
        Me.Panel40.Controls.Add(Me.Label103)
        Me.Panel40.Controls.Add(Me.TableLayoutPanel14)
        Me.Panel40.Location = New System.Drawing.Point(4, 4)
        Me.Panel40.Name = "Panel40"
        Me.Panel40.Size = New System.Drawing.Size(331, 388)
        Me.Panel40.TabIndex = 0
        '
        'lstDealyQty
        '
        Me.lstDealyQty.FormattingEnabled = True
        Me.lstDealyQty.Location = New System.Drawing.Point(135, 315)
        Me.lstDealyQty.Name = "lstDealyQty"
        Me.lstDealyQty.Size = New System.Drawing.Size(53, 30)
        Me.lstDealyQty.TabIndex = 223
        Me.lstDealyQty.Visible = False
        '
        'lstDealxQty
        '
        Me.lstDealxQty.FormattingEnabled = True
        Me.lstDealxQty.Location = New System.Drawing.Point(92, 314)
        Me.lstDealxQty.Name = "lstDealxQty"
        Me.lstDealxQty.Size = New System.Drawing.Size(53, 30)
        Me.lstDealxQty.TabIndex = 222
        Me.lstDealxQty.Visible = False
        '
        'lstDiscountTaxDisable
        '
        Me.lstDiscountTaxDisable.FormattingEnabled = True
        Me.lstDiscountTaxDisable.Location = New System.Drawing.Point(284, 298)
        Me.lstDiscountTaxDisable.Name = "lstDiscountTaxDisable"
        Me.lstDiscountTaxDisable.Size = New System.Drawing.Size(53, 30)
        Me.lstDiscountTaxDisable.TabIndex = 221
        Me.lstDiscountTaxDisable.Visible = False
        '
        'lstDiscountTypeID
        '
        Me.lstDiscountTypeID.FormattingEnabled = True
        Me.lstDiscountTypeID.Location = New System.Drawing.Point(218, 230)
        Me.lstDiscountTypeID.Name = "lstDiscountTypeID"
        Me.lstDiscountTypeID.Size = New System.Drawing.Size(53, 30)
        Me.lstDiscountTypeID.TabIndex = 220
        Me.lstDiscountTypeID.Visible = False
        '
        'lstDealItemConditions
        '
        Me.lstDealItemConditions.FormattingEnabled = True
        Me.lstDealItemConditions.Location = New System.Drawing.Point(247, 294)
        Me.lstDealItemConditions.Name = "lstDealItemConditions"
        Me.lstDealItemConditions.Size = New System.Drawing.Size(53, 30)
        Me.lstDealItemConditions.TabIndex = 219
        Me.lstDealItemConditions.Visible = False
        '
        'lstDealCategoryConditions
        '
        Me.lstDealCategoryConditions.FormattingEnabled = True
        Me.lstDealCategoryConditions.Location = New System.Drawing.Point(284, 267)
        Me.lstDealCategoryConditions.Name = "lstDealCategoryConditions"
        Me.lstDealCategoryConditions.Size = New System.Drawing.Size(53, 30)
        Me.lstDealCategoryConditions.TabIndex = 218
        Me.lstDealCategoryConditions.Visible = False
        '
        'lstPaymentUseDeal
        '
        Me.lstPaymentUseDeal.FormattingEnabled = True
        Me.lstPaymentUseDeal.Location = New System.Drawing.Point(234, 263)
        Me.lstPaymentUseDeal.Name = "lstPaymentUseDeal"
        Me.lstPaymentUseDeal.Size = New System.Drawing.Size(53, 30)
        Me.lstPaymentUseDeal.TabIndex = 217
        Me.lstPaymentUseDeal.Visible = False
        '
        'lstPaymentApplyEnabled
        '
        Me.lstPaymentApplyEnabled.FormattingEnabled = True
        Me.lstPaymentApplyEnabled.Location = New System.Drawing.Point(216, -9)
        Me.lstPaymentApplyEnabled.Name = "lstPaymentApplyEnabled"
        Me.lstPaymentApplyEnabled.Size = New System.Drawing.Size(53, 30)
        Me.lstPaymentApplyEnabled.TabIndex = 216
        Me.lstPaymentApplyEnabled.Visible = False
        '
        'lstPaymentApplyTo
        '
        Me.lstPaymentApplyTo.FormattingEnabled = True
        Me.lstPaymentApplyTo.Location = New System.Drawing.Point(193, 357)
        Me.lstPaymentApplyTo.Name = "lstPaymentApplyTo"
        Me.lstPaymentApplyTo.Size = New System.Drawing.Size(126, 30)
        Me.lstPaymentApplyTo.TabIndex = 215
        Me.lstPaymentApplyTo.Visible = False
        '
        'lstPaymentApplyBy
        '
        Me.lstPaymentApplyBy.FormattingEnabled = True
        Me.lstPaymentApplyBy.Location = New System.Drawing.Point(218, 328)
        Me.lstPaymentApplyBy.Name = "lstPaymentApplyBy"
        Me.lstPaymentApplyBy.Size = New System.Drawing.Size(100, 30)
        Me.lstPaymentApplyBy.TabIndex = 214
        Me.lstPaymentApplyBy.Visible = False
        '
        'lstPaymentMethodPixel9
        '
        Me.lstPaymentMethodPixel9.FormattingEnabled = True
        Me.lstPaymentMethodPixel9.Location = New System.Drawing.Point(273, 233)
        Me.lstPaymentMethodPixel9.Name = "lstPaymentMethodPixel9"
        Me.lstPaymentMethodPixel9.Size = New System.Drawing.Size(53, 30)
        Me.lstPaymentMethodPixel9.TabIndex = 212
        Me.lstPaymentMethodPixel9.Visible = False
        '
        'chkCPInfEnbldDiscountPercent
        '
        Me.chkCPInfEnbldDiscountPercent.AutoSize = True
        Me.chkCPInfEnbldDiscountPercent.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCPInfEnbldDiscountPercent.Location = New System.Drawing.Point(194, 330)
        Me.chkCPInfEnbldDiscountPercent.Name = "chkCPInfEnbldDiscountPercent"
        Me.chkCPInfEnbldDiscountPercent.Size = New System.Drawing.Size(63, 17)
        Me.chkCPInfEnbldDiscountPercent.TabIndex = 211
        Me.chkCPInfEnbldDiscountPercent.Text = "Percent"
        Me.chkCPInfEnbldDiscountPercent.UseVisualStyleBackColor = True
        '
        'lstPaymentMethodPixel8
        '
        Me.lstPaymentMethodPixel8.FormattingEnabled = True
        Me.lstPaymentMethodPixel8.Location = New System.Drawing.Point(270, 209)
        Me.lstPaymentMethodPixel8.Name = "lstPaymentMethodPixel8"
        Me.lstPaymentMethodPixel8.Size = New System.Drawing.Size(53, 30)
        Me.lstPaymentMethodPixel8.TabIndex = 0
        Me.lstPaymentMethodPixel8.Visible = False
        '
        'TableLayoutPanel15
        '
        Me.TableLayoutPanel15.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.TableLayoutPanel15.ColumnCount = 1
        Me.TableLayoutPanel15.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel15.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel15.Controls.Add(Me.txtCPInf61DiscountAmount, 0, 0)
        Me.TableLayoutPanel15.Location = New System.Drawing.Point(3, 345)
        Me.TableLayoutPanel15.Name = "TableLayoutPanel15"
        Me.TableLayoutPanel15.RowCount = 1
        Me.TableLayoutPanel15.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.TableLayoutPanel15.Size = New System.Drawing.Size(320, 34)
        Me.TableLayoutPanel15.TabIndex = 210
        '
        'txtCPInf61DiscountAmount
        '
        Me.txtCPInf61DiscountAmount.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCPInf61DiscountAmount.Location = New System.Drawing.Point(6, 6)
        Me.txtCPInf61DiscountAmount.Multiline = True
        Me.txtCPInf61DiscountAmount.Name = "txtCPInf61DiscountAmount"
        Me.txtCPInf61DiscountAmount.Size = New System.Drawing.Size(308, 20)
        Me.txtCPInf61DiscountAmount.TabIndex = 390
        '
        'lblDiscountChargeBy
        '
        Me.lblDiscountChargeBy.BackColor = System.Drawing.Color.Transparent
        Me.lblDiscountChargeBy.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDiscountChargeBy.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDiscountChargeBy.Location = New System.Drawing.Point(3, 328)
        Me.lblDiscountChargeBy.Name = "lblDiscountChargeBy"
        Me.lblDiscountChargeBy.Size = New System.Drawing.Size(156, 15)
        Me.lblDiscountChargeBy.TabIndex = 209
        Me.lblDiscountChargeBy.Text = "Amount:"
        Me.lblDiscountChargeBy.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lstPaymentMethodPixel7
        '
        Me.lstPaymentMethodPixel7.FormattingEnabled = True
        Me.lstPaymentMethodPixel7.Location = New System.Drawing.Point(266, 181)
        Me.lstPaymentMethodPixel7.Name = "lstPaymentMethodPixel7"
        Me.lstPaymentMethodPixel7.Size = New System.Drawing.Size(54, 30)
        Me.lstPaymentMethodPixel7.TabIndex = 208
        Me.lstPaymentMethodPixel7.Visible = False
        '
        'lstPaymentMethodPixel6
        '
        Me.lstPaymentMethodPixel6.FormattingEnabled = True
        Me.lstPaymentMethodPixel6.Location = New System.Drawing.Point(171, -5)
        Me.lstPaymentMethodPixel6.Name = "lstPaymentMethodPixel6"
        Me.lstPaymentMethodPixel6.Size = New System.Drawing.Size(54, 30)
        Me.lstPaymentMethodPixel6.TabIndex = 207
        Me.lstPaymentMethodPixel6.Visible = False
        '
        'Label103
        '
        Me.Label103.BackColor = System.Drawing.Color.Transparent
        Me.Label103.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label103.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label103.Location = New System.Drawing.Point(3, 4)
        Me.Label103.Name = "Label103"
        Me.Label103.Size = New System.Drawing.Size(156, 15)
        Me.Label103.TabIndex = 205
        Me.Label103.Text = "Discount List:"
        Me.Label103.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TableLayoutPanel14
        '
        Me.TableLayoutPanel14.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.TableLayoutPanel14.ColumnCount = 1
        Me.TableLayoutPanel14.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel14.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel14.Controls.Add(Me.lstPaymentMethodPixel5, 0, 0)
        Me.TableLayoutPanel14.Location = New System.Drawing.Point(4, 22)
        Me.TableLayoutPanel14.Name = "TableLayoutPanel14"
        Me.TableLayoutPanel14.RowCount = 1
        Me.TableLayoutPanel14.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.TableLayoutPanel14.Size = New System.Drawing.Size(318, 302)
        Me.TableLayoutPanel14.TabIndex = 194
        '
        'lstPaymentMethodPixel5
        '
        Me.lstPaymentMethodPixel5.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstPaymentMethodPixel5.FormattingEnabled = True
        Me.lstPaymentMethodPixel5.Location = New System.Drawing.Point(6, 6)
        Me.lstPaymentMethodPixel5.Name = "lstPaymentMethodPixel5"
        Me.lstPaymentMethodPixel5.Size = New System.Drawing.Size(306, 286)
        Me.lstPaymentMethodPixel5.TabIndex = 0
        '
        'Panel116
        '
        Me.Panel116.BackColor = System.Drawing.Color.LightBlue
        Me.Panel116.Controls.Add(Me.btnApplyFixedAmountPercent)
        Me.Panel116.Controls.Add(Me.btnApplyDiscountList44)
        Me.Panel116.Controls.Add(Me.btnCancelDiscountList44)
        Me.Panel116.Controls.Add(Me.btnDeleteDiscount)
        Me.Panel116.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel116.Location = New System.Drawing.Point(4, 399)
        Me.Panel116.Name = "Panel116"
        Me.Panel116.Size = New System.Drawing.Size(331, 53)
        Me.Panel116.TabIndex = 1
        '
        'btnApplyFixedAmountPercent
        '
        Me.btnApplyFixedAmountPercent.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnApplyFixedAmountPercent.Location = New System.Drawing.Point(76, 10)
        Me.btnApplyFixedAmountPercent.Name = "btnApplyFixedAmountPercent"
        Me.btnApplyFixedAmountPercent.Size = New System.Drawing.Size(70, 34)
        Me.btnApplyFixedAmountPercent.TabIndex = 214
        Me.btnApplyFixedAmountPercent.Text = "Fixed"
        Me.btnApplyFixedAmountPercent.UseVisualStyleBackColor = True
        Me.btnApplyFixedAmountPercent.Visible = False
        '
        'btnApplyDiscountList44
        '
        Me.btnApplyDiscountList44.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnApplyDiscountList44.Location = New System.Drawing.Point(179, 10)
        Me.btnApplyDiscountList44.Name = "btnApplyDiscountList44"
        Me.btnApplyDiscountList44.Size = New System.Drawing.Size(70, 34)
        Me.btnApplyDiscountList44.TabIndex = 195
        Me.btnApplyDiscountList44.Text = "Apply"
        Me.btnApplyDiscountList44.UseVisualStyleBackColor = True
        '
        'btnCancelDiscountList44
        '
        Me.btnCancelDiscountList44.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnCancelDiscountList44.Location = New System.Drawing.Point(252, 10)
        Me.btnCancelDiscountList44.Name = "btnCancelDiscountList44"
        Me.btnCancelDiscountList44.Size = New System.Drawing.Size(70, 34)
        Me.btnCancelDiscountList44.TabIndex = 206
        Me.btnCancelDiscountList44.Text = "Close"
        Me.btnCancelDiscountList44.UseVisualStyleBackColor = True
        '
        'btnDeleteDiscount
        '
        Me.btnDeleteDiscount.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnDeleteDiscount.Location = New System.Drawing.Point(4, 10)
        Me.btnDeleteDiscount.Name = "btnDeleteDiscount"
        Me.btnDeleteDiscount.Size = New System.Drawing.Size(70, 34)
        Me.btnDeleteDiscount.TabIndex = 213
        Me.btnDeleteDiscount.Text = "Delete"
        Me.btnDeleteDiscount.UseVisualStyleBackColor = True
        '
        'tlpFN12ChangeProductPrice
        '
        Me.tlpFN12ChangeProductPrice.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.tlpFN12ChangeProductPrice.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpFN12ChangeProductPrice.ColumnCount = 1
        Me.tlpFN12ChangeProductPrice.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpFN12ChangeProductPrice.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpFN12ChangeProductPrice.Controls.Add(Me.Panel41, 0, 0)
        Me.tlpFN12ChangeProductPrice.Controls.Add(Me.Panel97, 0, 1)
        Me.tlpFN12ChangeProductPrice.Location = New System.Drawing.Point(1630, 300)
        Me.tlpFN12ChangeProductPrice.Name = "tlpFN12ChangeProductPrice"
        Me.tlpFN12ChangeProductPrice.RowCount = 2
        Me.tlpFN12ChangeProductPrice.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.tlpFN12ChangeProductPrice.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.tlpFN12ChangeProductPrice.Size = New System.Drawing.Size(332, 251)
        Me.tlpFN12ChangeProductPrice.TabIndex = 416
        Me.tlpFN12ChangeProductPrice.Visible = False
        '
        'Panel41
        '
        Me.Panel41.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Panel41.Controls.Add(Me.txtCPInf88PriceProdNewPrice)
        Me.Panel41.Controls.Add(Me.Label108)
        Me.Panel41.Controls.Add(Me.txtCPInf87QtyProdNewQty)
        Me.Panel41.Controls.Add(Me.Label107)
        Me.Panel41.Controls.Add(Me.chkCPInfSelPrdFreePrice)
        Me.Panel41.Controls.Add(Me.Label106)
        Me.Panel41.Controls.Add(Me.TableLayoutPanel17)
        Me.Panel41.Controls.Add(Me.Label105)
        Me.Panel41.Controls.Add(Me.TableLayoutPanel16)
        Me.Panel41.Location = New System.Drawing.Point(4, 4)
        Me.Panel41.Name = "Panel41"
        Me.Panel41.Size = New System.Drawing.Size(324, 192)
        Me.Panel41.TabIndex = 0
        '
        'txtCPInf88PriceProdNewPrice
        '
        Me.txtCPInf88PriceProdNewPrice.Location = New System.Drawing.Point(101, 163)
        Me.txtCPInf88PriceProdNewPrice.Name = "txtCPInf88PriceProdNewPrice"
        Me.txtCPInf88PriceProdNewPrice.Size = New System.Drawing.Size(89, 20)
        Me.txtCPInf88PriceProdNewPrice.TabIndex = 383
        '
        'Label108
        '
        Me.Label108.AutoSize = True
        Me.Label108.Location = New System.Drawing.Point(99, 146)
        Me.Label108.Name = "Label108"
        Me.Label108.Size = New System.Drawing.Size(59, 13)
        Me.Label108.TabIndex = 382
        Me.Label108.Text = "New Price:"
        '
        'txtCPInf87QtyProdNewQty
        '
        Me.txtCPInf87QtyProdNewQty.Location = New System.Drawing.Point(6, 163)
        Me.txtCPInf87QtyProdNewQty.Name = "txtCPInf87QtyProdNewQty"
        Me.txtCPInf87QtyProdNewQty.Size = New System.Drawing.Size(89, 20)
        Me.txtCPInf87QtyProdNewQty.TabIndex = 381
        '
        'Label107
        '
        Me.Label107.AutoSize = True
        Me.Label107.Location = New System.Drawing.Point(4, 146)
        Me.Label107.Name = "Label107"
        Me.Label107.Size = New System.Drawing.Size(51, 13)
        Me.Label107.TabIndex = 380
        Me.Label107.Text = "New Qty:"
        '
        'chkCPInfSelPrdFreePrice
        '
        Me.chkCPInfSelPrdFreePrice.AutoSize = True
        Me.chkCPInfSelPrdFreePrice.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCPInfSelPrdFreePrice.Location = New System.Drawing.Point(270, 61)
        Me.chkCPInfSelPrdFreePrice.Name = "chkCPInfSelPrdFreePrice"
        Me.chkCPInfSelPrdFreePrice.Size = New System.Drawing.Size(47, 17)
        Me.chkCPInfSelPrdFreePrice.TabIndex = 211
        Me.chkCPInfSelPrdFreePrice.Text = "Free"
        Me.chkCPInfSelPrdFreePrice.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.chkCPInfSelPrdFreePrice.UseVisualStyleBackColor = True
        '
        'Label106
        '
        Me.Label106.BackColor = System.Drawing.Color.Transparent
        Me.Label106.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label106.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label106.Location = New System.Drawing.Point(3, 74)
        Me.Label106.Name = "Label106"
        Me.Label106.Size = New System.Drawing.Size(156, 15)
        Me.Label106.TabIndex = 210
        Me.Label106.Text = "New Product:"
        Me.Label106.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TableLayoutPanel17
        '
        Me.TableLayoutPanel17.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.TableLayoutPanel17.ColumnCount = 1
        Me.TableLayoutPanel17.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel17.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel17.Controls.Add(Me.txtCPInf63NewProdNewPrice, 0, 0)
        Me.TableLayoutPanel17.Location = New System.Drawing.Point(4, 92)
        Me.TableLayoutPanel17.Name = "TableLayoutPanel17"
        Me.TableLayoutPanel17.RowCount = 1
        Me.TableLayoutPanel17.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.TableLayoutPanel17.Size = New System.Drawing.Size(313, 34)
        Me.TableLayoutPanel17.TabIndex = 209
        '
        'txtCPInf63NewProdNewPrice
        '
        Me.txtCPInf63NewProdNewPrice.Location = New System.Drawing.Point(6, 6)
        Me.txtCPInf63NewProdNewPrice.Name = "txtCPInf63NewProdNewPrice"
        Me.txtCPInf63NewProdNewPrice.Size = New System.Drawing.Size(301, 20)
        Me.txtCPInf63NewProdNewPrice.TabIndex = 390
        '
        'Label105
        '
        Me.Label105.BackColor = System.Drawing.Color.Transparent
        Me.Label105.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label105.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label105.Location = New System.Drawing.Point(3, 4)
        Me.Label105.Name = "Label105"
        Me.Label105.Size = New System.Drawing.Size(156, 15)
        Me.Label105.TabIndex = 205
        Me.Label105.Text = "Selected Product:"
        Me.Label105.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TableLayoutPanel16
        '
        Me.TableLayoutPanel16.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.TableLayoutPanel16.ColumnCount = 1
        Me.TableLayoutPanel16.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel16.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel16.Controls.Add(Me.txtCPInf62SelProdNewPrice, 0, 0)
        Me.TableLayoutPanel16.Location = New System.Drawing.Point(4, 22)
        Me.TableLayoutPanel16.Name = "TableLayoutPanel16"
        Me.TableLayoutPanel16.RowCount = 1
        Me.TableLayoutPanel16.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.TableLayoutPanel16.Size = New System.Drawing.Size(313, 34)
        Me.TableLayoutPanel16.TabIndex = 194
        '
        'txtCPInf62SelProdNewPrice
        '
        Me.txtCPInf62SelProdNewPrice.Location = New System.Drawing.Point(6, 6)
        Me.txtCPInf62SelProdNewPrice.Name = "txtCPInf62SelProdNewPrice"
        Me.txtCPInf62SelProdNewPrice.Size = New System.Drawing.Size(301, 20)
        Me.txtCPInf62SelProdNewPrice.TabIndex = 390
        '
        'Panel97
        '
        Me.Panel97.BackColor = System.Drawing.Color.LightBlue
        Me.Panel97.Controls.Add(Me.btnMenu55OkChangePrd)
        Me.Panel97.Controls.Add(Me.btnMenu55CancelChangePrd)
        Me.Panel97.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel97.Location = New System.Drawing.Point(4, 203)
        Me.Panel97.Name = "Panel97"
        Me.Panel97.Size = New System.Drawing.Size(324, 44)
        Me.Panel97.TabIndex = 1
        '
        'btnMenu55OkChangePrd
        '
        Me.btnMenu55OkChangePrd.FlatAppearance.BorderSize = 0
        Me.btnMenu55OkChangePrd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMenu55OkChangePrd.Location = New System.Drawing.Point(107, 4)
        Me.btnMenu55OkChangePrd.Name = "btnMenu55OkChangePrd"
        Me.btnMenu55OkChangePrd.Size = New System.Drawing.Size(50, 34)
        Me.btnMenu55OkChangePrd.TabIndex = 195
        Me.btnMenu55OkChangePrd.Text = "Ok"
        Me.btnMenu55OkChangePrd.UseVisualStyleBackColor = True
        '
        'btnMenu55CancelChangePrd
        '
        Me.btnMenu55CancelChangePrd.FlatAppearance.BorderSize = 0
        Me.btnMenu55CancelChangePrd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMenu55CancelChangePrd.Location = New System.Drawing.Point(163, 4)
        Me.btnMenu55CancelChangePrd.Name = "btnMenu55CancelChangePrd"
        Me.btnMenu55CancelChangePrd.Size = New System.Drawing.Size(50, 34)
        Me.btnMenu55CancelChangePrd.TabIndex = 206
        Me.btnMenu55CancelChangePrd.Text = "Close"
        Me.btnMenu55CancelChangePrd.UseVisualStyleBackColor = True
        '
        'tlpFN14LastOrderRef
        '
        Me.tlpFN14LastOrderRef.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.tlpFN14LastOrderRef.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpFN14LastOrderRef.ColumnCount = 1
        Me.tlpFN14LastOrderRef.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpFN14LastOrderRef.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpFN14LastOrderRef.Controls.Add(Me.Panel42, 0, 0)
        Me.tlpFN14LastOrderRef.Controls.Add(Me.Panel98, 0, 1)
        Me.tlpFN14LastOrderRef.Location = New System.Drawing.Point(-1193, 20)
        Me.tlpFN14LastOrderRef.Name = "tlpFN14LastOrderRef"
        Me.tlpFN14LastOrderRef.RowCount = 2
        Me.tlpFN14LastOrderRef.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.tlpFN14LastOrderRef.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 51.0!))
        Me.tlpFN14LastOrderRef.Size = New System.Drawing.Size(449, 653)
        Me.tlpFN14LastOrderRef.TabIndex = 417
        Me.tlpFN14LastOrderRef.Visible = False
        '
        'Panel42
        '
        Me.Panel42.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Panel42.Controls.Add(Me.txtTipRef)
        Me.Panel42.Controls.Add(Me.chkTaxIDRef)
        Me.Panel42.Controls.Add(Me.dtpFutureDateRef)
        Me.Panel42.Controls.Add(Me.txtFutureTypeRef)
        Me.Panel42.Controls.Add(Me.txtLoyaltyMemberIDRef)
        Me.Panel42.Controls.Add(Me.Label210)
        Me.Panel42.Controls.Add(Me.txtTokenRef)
        Me.Panel42.Controls.Add(Me.txtEmailRef)
        Me.Panel42.Controls.Add(Me.txtExtensionRef)
        Me.Panel42.Controls.Add(Me.Label209)
        Me.Panel42.Controls.Add(Me.txtDepartRef)
        Me.Panel42.Controls.Add(Me.txtCustomerTypeRef)
        Me.Panel42.Controls.Add(Me.Label208)
        Me.Panel42.Controls.Add(Me.Label207)
        Me.Panel42.Controls.Add(Me.Label206)
        Me.Panel42.Controls.Add(Me.txtStateRef)
        Me.Panel42.Controls.Add(Me.Label205)
        Me.Panel42.Controls.Add(Me.txtZipCodeRef)
        Me.Panel42.Controls.Add(Me.Label204)
        Me.Panel42.Controls.Add(Me.txtAddressNoRef)
        Me.Panel42.Controls.Add(Me.lblCPInfLabel111)
        Me.Panel42.Controls.Add(Me.txtCPInf83OrdRefDiscount)
        Me.Panel42.Controls.Add(Me.txtCPInf84OrdRefTotal)
        Me.Panel42.Controls.Add(Me.Label124)
        Me.Panel42.Controls.Add(Me.Label125)
        Me.Panel42.Controls.Add(Me.txtCPInf81OrdRefSubTotal)
        Me.Panel42.Controls.Add(Me.Label126)
        Me.Panel42.Controls.Add(Me.txtCPInf82OrdRefTax)
        Me.Panel42.Controls.Add(Me.Label127)
        Me.Panel42.Controls.Add(Me.grdItemsMod4)
        Me.Panel42.Controls.Add(Me.Label123)
        Me.Panel42.Controls.Add(Me.txtCPInf65OrdRefOrderType)
        Me.Panel42.Controls.Add(Me.Label122)
        Me.Panel42.Controls.Add(Me.txtCPInf67OrdRefBranch)
        Me.Panel42.Controls.Add(Me.Label121)
        Me.Panel42.Controls.Add(Me.txtCPInf69OrdRefAgentName)
        Me.Panel42.Controls.Add(Me.Label120)
        Me.Panel42.Controls.Add(Me.txtCPInf70OrdRefPaymentType)
        Me.Panel42.Controls.Add(Me.Label119)
        Me.Panel42.Controls.Add(Me.txtCPInf71OrdRefSalesType)
        Me.Panel42.Controls.Add(Me.Label118)
        Me.Panel42.Controls.Add(Me.txtCPInf72OrdRefOrderTime)
        Me.Panel42.Controls.Add(Me.Label117)
        Me.Panel42.Controls.Add(Me.txtCPInf76OrdRefAddrRef)
        Me.Panel42.Controls.Add(Me.txtCPInf80OrdRefTaxID)
        Me.Panel42.Controls.Add(Me.txtCPInf79OrdRefCty)
        Me.Panel42.Controls.Add(Me.txtCPInf78OrdRefAddr2)
        Me.Panel42.Controls.Add(Me.Label116)
        Me.Panel42.Controls.Add(Me.txtCPInf66OrdRefPaymentMethod)
        Me.Panel42.Controls.Add(Me.Label115)
        Me.Panel42.Controls.Add(Me.txtCPInf68OrdRefPayment)
        Me.Panel42.Controls.Add(Me.Label114)
        Me.Panel42.Controls.Add(Me.txtCPInf73OrdRefDeliveryZone)
        Me.Panel42.Controls.Add(Me.Label112)
        Me.Panel42.Controls.Add(Me.txtCPInf74OrdRefCustomerName)
        Me.Panel42.Controls.Add(Me.Label111)
        Me.Panel42.Controls.Add(Me.TableLayoutPanel11)
        Me.Panel42.Controls.Add(Me.txtCPInf77OrdRefAddr1)
        Me.Panel42.Controls.Add(Me.Label109)
        Me.Panel42.Controls.Add(Me.txtCPInf75OrdRefCustomerPhone)
        Me.Panel42.Controls.Add(Me.Label110)
        Me.Panel42.Location = New System.Drawing.Point(4, 4)
        Me.Panel42.Name = "Panel42"
        Me.Panel42.Size = New System.Drawing.Size(436, 593)
        Me.Panel42.TabIndex = 0
        '
        'txtTipRef
        '
        Me.txtTipRef.Location = New System.Drawing.Point(26, 35)
        Me.txtTipRef.Name = "txtTipRef"
        Me.txtTipRef.Size = New System.Drawing.Size(44, 20)
        Me.txtTipRef.TabIndex = 440
        Me.txtTipRef.Visible = False
        '
        'chkTaxIDRef
        '
        Me.chkTaxIDRef.AutoSize = True
        Me.chkTaxIDRef.Location = New System.Drawing.Point(91, 38)
        Me.chkTaxIDRef.Name = "chkTaxIDRef"
        Me.chkTaxIDRef.Size = New System.Drawing.Size(68, 17)
        Me.chkTaxIDRef.TabIndex = 439
        Me.chkTaxIDRef.Text = "Tax Free"
        Me.chkTaxIDRef.UseVisualStyleBackColor = True
        '
        'dtpFutureDateRef
        '
        Me.dtpFutureDateRef.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFutureDateRef.Location = New System.Drawing.Point(140, 202)
        Me.dtpFutureDateRef.Name = "dtpFutureDateRef"
        Me.dtpFutureDateRef.Size = New System.Drawing.Size(88, 20)
        Me.dtpFutureDateRef.TabIndex = 438
        '
        'txtFutureTypeRef
        '
        Me.txtFutureTypeRef.Location = New System.Drawing.Point(136, 192)
        Me.txtFutureTypeRef.Name = "txtFutureTypeRef"
        Me.txtFutureTypeRef.Size = New System.Drawing.Size(44, 20)
        Me.txtFutureTypeRef.TabIndex = 437
        Me.txtFutureTypeRef.Visible = False
        '
        'txtLoyaltyMemberIDRef
        '
        Me.txtLoyaltyMemberIDRef.Location = New System.Drawing.Point(329, 302)
        Me.txtLoyaltyMemberIDRef.Name = "txtLoyaltyMemberIDRef"
        Me.txtLoyaltyMemberIDRef.Size = New System.Drawing.Size(100, 20)
        Me.txtLoyaltyMemberIDRef.TabIndex = 434
        '
        'Label210
        '
        Me.Label210.AutoSize = True
        Me.Label210.Location = New System.Drawing.Point(291, 306)
        Me.Label210.Name = "Label210"
        Me.Label210.Size = New System.Drawing.Size(42, 13)
        Me.Label210.TabIndex = 436
        Me.Label210.Text = "Mbr ID:"
        '
        'txtTokenRef
        '
        Me.txtTokenRef.Location = New System.Drawing.Point(184, 191)
        Me.txtTokenRef.Name = "txtTokenRef"
        Me.txtTokenRef.Size = New System.Drawing.Size(44, 20)
        Me.txtTokenRef.TabIndex = 435
        Me.txtTokenRef.Visible = False
        '
        'txtEmailRef
        '
        Me.txtEmailRef.Location = New System.Drawing.Point(91, 192)
        Me.txtEmailRef.Name = "txtEmailRef"
        Me.txtEmailRef.Size = New System.Drawing.Size(44, 20)
        Me.txtEmailRef.TabIndex = 433
        Me.txtEmailRef.Visible = False
        '
        'txtExtensionRef
        '
        Me.txtExtensionRef.Location = New System.Drawing.Point(187, 304)
        Me.txtExtensionRef.Name = "txtExtensionRef"
        Me.txtExtensionRef.Size = New System.Drawing.Size(104, 20)
        Me.txtExtensionRef.TabIndex = 432
        '
        'Label209
        '
        Me.Label209.AutoSize = True
        Me.Label209.Location = New System.Drawing.Point(156, 310)
        Me.Label209.Name = "Label209"
        Me.Label209.Size = New System.Drawing.Size(31, 13)
        Me.Label209.TabIndex = 431
        Me.Label209.Text = "Ext. :"
        '
        'txtDepartRef
        '
        Me.txtDepartRef.Location = New System.Drawing.Point(58, 307)
        Me.txtDepartRef.Name = "txtDepartRef"
        Me.txtDepartRef.Size = New System.Drawing.Size(96, 20)
        Me.txtDepartRef.TabIndex = 430
        '
        'txtCustomerTypeRef
        '
        Me.txtCustomerTypeRef.Location = New System.Drawing.Point(186, 278)
        Me.txtCustomerTypeRef.Name = "txtCustomerTypeRef"
        Me.txtCustomerTypeRef.Size = New System.Drawing.Size(105, 20)
        Me.txtCustomerTypeRef.TabIndex = 429
        '
        'Label208
        '
        Me.Label208.AutoSize = True
        Me.Label208.Location = New System.Drawing.Point(121, 281)
        Me.Label208.Name = "Label208"
        Me.Label208.Size = New System.Drawing.Size(66, 13)
        Me.Label208.TabIndex = 428
        Me.Label208.Text = "Client Type :"
        '
        'Label207
        '
        Me.Label207.AutoSize = True
        Me.Label207.Location = New System.Drawing.Point(3, 310)
        Me.Label207.Name = "Label207"
        Me.Label207.Size = New System.Drawing.Size(45, 13)
        Me.Label207.TabIndex = 427
        Me.Label207.Text = "Depart :"
        '
        'Label206
        '
        Me.Label206.AutoSize = True
        Me.Label206.Location = New System.Drawing.Point(156, 255)
        Me.Label206.Name = "Label206"
        Me.Label206.Size = New System.Drawing.Size(30, 13)
        Me.Label206.TabIndex = 426
        Me.Label206.Text = "City :"
        '
        'txtStateRef
        '
        Me.txtStateRef.Location = New System.Drawing.Point(329, 249)
        Me.txtStateRef.Name = "txtStateRef"
        Me.txtStateRef.Size = New System.Drawing.Size(101, 20)
        Me.txtStateRef.TabIndex = 425
        '
        'Label205
        '
        Me.Label205.AutoSize = True
        Me.Label205.Location = New System.Drawing.Point(290, 255)
        Me.Label205.Name = "Label205"
        Me.Label205.Size = New System.Drawing.Size(38, 13)
        Me.Label205.TabIndex = 424
        Me.Label205.Text = "State :"
        '
        'txtZipCodeRef
        '
        Me.txtZipCodeRef.Location = New System.Drawing.Point(58, 276)
        Me.txtZipCodeRef.Name = "txtZipCodeRef"
        Me.txtZipCodeRef.Size = New System.Drawing.Size(58, 20)
        Me.txtZipCodeRef.TabIndex = 423
        '
        'Label204
        '
        Me.Label204.AutoSize = True
        Me.Label204.Location = New System.Drawing.Point(4, 282)
        Me.Label204.Name = "Label204"
        Me.Label204.Size = New System.Drawing.Size(56, 13)
        Me.Label204.TabIndex = 422
        Me.Label204.Text = "Zip Code :"
        '
        'txtAddressNoRef
        '
        Me.txtAddressNoRef.Location = New System.Drawing.Point(369, 225)
        Me.txtAddressNoRef.Name = "txtAddressNoRef"
        Me.txtAddressNoRef.Size = New System.Drawing.Size(60, 20)
        Me.txtAddressNoRef.TabIndex = 421
        '
        'lblCPInfLabel111
        '
        Me.lblCPInfLabel111.Location = New System.Drawing.Point(233, 99)
        Me.lblCPInfLabel111.Name = "lblCPInfLabel111"
        Me.lblCPInfLabel111.Size = New System.Drawing.Size(196, 13)
        Me.lblCPInfLabel111.TabIndex = 420
        '
        'txtCPInf83OrdRefDiscount
        '
        Me.txtCPInf83OrdRefDiscount.Location = New System.Drawing.Point(213, 562)
        Me.txtCPInf83OrdRefDiscount.Name = "txtCPInf83OrdRefDiscount"
        Me.txtCPInf83OrdRefDiscount.Size = New System.Drawing.Size(110, 20)
        Me.txtCPInf83OrdRefDiscount.TabIndex = 419
        '
        'txtCPInf84OrdRefTotal
        '
        Me.txtCPInf84OrdRefTotal.Location = New System.Drawing.Point(327, 562)
        Me.txtCPInf84OrdRefTotal.Name = "txtCPInf84OrdRefTotal"
        Me.txtCPInf84OrdRefTotal.Size = New System.Drawing.Size(102, 20)
        Me.txtCPInf84OrdRefTotal.TabIndex = 418
        '
        'Label124
        '
        Me.Label124.AutoSize = True
        Me.Label124.Location = New System.Drawing.Point(324, 546)
        Me.Label124.Name = "Label124"
        Me.Label124.Size = New System.Drawing.Size(34, 13)
        Me.Label124.TabIndex = 417
        Me.Label124.Text = "Total:"
        '
        'Label125
        '
        Me.Label125.AutoSize = True
        Me.Label125.Location = New System.Drawing.Point(2, 547)
        Me.Label125.Name = "Label125"
        Me.Label125.Size = New System.Drawing.Size(56, 13)
        Me.Label125.TabIndex = 416
        Me.Label125.Text = "Sub Total:"
        '
        'txtCPInf81OrdRefSubTotal
        '
        Me.txtCPInf81OrdRefSubTotal.Location = New System.Drawing.Point(5, 563)
        Me.txtCPInf81OrdRefSubTotal.Name = "txtCPInf81OrdRefSubTotal"
        Me.txtCPInf81OrdRefSubTotal.Size = New System.Drawing.Size(101, 20)
        Me.txtCPInf81OrdRefSubTotal.TabIndex = 415
        '
        'Label126
        '
        Me.Label126.AutoSize = True
        Me.Label126.Location = New System.Drawing.Point(107, 547)
        Me.Label126.Name = "Label126"
        Me.Label126.Size = New System.Drawing.Size(28, 13)
        Me.Label126.TabIndex = 414
        Me.Label126.Text = "Tax:"
        '
        'txtCPInf82OrdRefTax
        '
        Me.txtCPInf82OrdRefTax.Location = New System.Drawing.Point(110, 563)
        Me.txtCPInf82OrdRefTax.Name = "txtCPInf82OrdRefTax"
        Me.txtCPInf82OrdRefTax.Size = New System.Drawing.Size(99, 20)
        Me.txtCPInf82OrdRefTax.TabIndex = 413
        '
        'Label127
        '
        Me.Label127.AutoSize = True
        Me.Label127.Location = New System.Drawing.Point(209, 547)
        Me.Label127.Name = "Label127"
        Me.Label127.Size = New System.Drawing.Size(52, 13)
        Me.Label127.TabIndex = 412
        Me.Label127.Text = "Discount:"
        '
        'grdItemsMod4
        '
        Me.grdItemsMod4.AllowUserToAddRows = False
        Me.grdItemsMod4.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdItemsMod4.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle27.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle27.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle27.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle27.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle27.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle27.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdItemsMod4.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle27
        Me.grdItemsMod4.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdItemsMod4.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn11, Me.DataGridViewTextBoxColumn12, Me.DataGridViewTextBoxColumn13, Me.DataGridViewTextBoxColumn14, Me.DataGridViewTextBoxColumn15, Me.DataGridViewTextBoxColumn16, Me.DataGridViewTextBoxColumn17, Me.DataGridViewTextBoxColumn18, Me.DataGridViewTextBoxColumn19, Me.DataGridViewTextBoxColumn20, Me.DataGridViewTextBoxColumn21, Me.DataGridViewTextBoxColumn22, Me.DataGridViewTextBoxColumn23, Me.DataGridViewTextBoxColumn24, Me.DataGridViewTextBoxColumn25, Me.DataGridViewTextBoxColumn26, Me.DataGridViewTextBoxColumn27, Me.DataGridViewTextBoxColumn28, Me.DataGridViewTextBoxColumn29, Me.DataGridViewTextBoxColumn30, Me.DataGridViewTextBoxColumn31, Me.DataGridViewTextBoxColumn32, Me.DataGridViewTextBoxColumn33, Me.DataGridViewTextBoxColumn34, Me.DataGridViewTextBoxColumn35, Me.DataGridViewTextBoxColumn36, Me.DataGridViewTextBoxColumn37, Me.DataGridViewTextBoxColumn38, Me.DataGridViewTextBoxColumn39, Me.DataGridViewTextBoxColumn40, Me.DataGridViewTextBoxColumn41, Me.DataGridViewTextBoxColumn42, Me.Column2ComboItmType, Me.Column1ComboMealGroupId, Me.Column1ComboMealObject, Me.Column1ComboMealInf1, Me.Column2ComboGroupItemDef, Me.DataGridViewImageColumn1, Me.DataGridViewTextBoxColumn161, Me.DataGridViewTextBoxColumn162})
        DataGridViewCellStyle28.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle28.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle28.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle28.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle28.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle28.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdItemsMod4.DefaultCellStyle = DataGridViewCellStyle28
        Me.grdItemsMod4.Location = New System.Drawing.Point(2, 402)
        Me.grdItemsMod4.MultiSelect = False
        Me.grdItemsMod4.Name = "grdItemsMod4"
        DataGridViewCellStyle29.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle29.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle29.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle29.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle29.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle29.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdItemsMod4.RowHeadersDefaultCellStyle = DataGridViewCellStyle29
        Me.grdItemsMod4.RowHeadersVisible = False
        Me.grdItemsMod4.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.grdItemsMod4.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdItemsMod4.Size = New System.Drawing.Size(427, 141)
        Me.grdItemsMod4.TabIndex = 411
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "Qty"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.Width = 34
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "Size"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.Visible = False
        Me.DataGridViewTextBoxColumn2.Width = 40
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.HeaderText = "Description"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.Width = 180
        '
        'DataGridViewTextBoxColumn11
        '
        DataGridViewCellStyle30.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle30.Format = "N2"
        DataGridViewCellStyle30.NullValue = Nothing
        Me.DataGridViewTextBoxColumn11.DefaultCellStyle = DataGridViewCellStyle30
        Me.DataGridViewTextBoxColumn11.HeaderText = "Price"
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        Me.DataGridViewTextBoxColumn11.Width = 65
        '
        'DataGridViewTextBoxColumn12
        '
        DataGridViewCellStyle31.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle31.Format = "N2"
        DataGridViewCellStyle31.NullValue = Nothing
        Me.DataGridViewTextBoxColumn12.DefaultCellStyle = DataGridViewCellStyle31
        Me.DataGridViewTextBoxColumn12.HeaderText = "Total"
        Me.DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
        Me.DataGridViewTextBoxColumn12.Width = 65
        '
        'DataGridViewTextBoxColumn13
        '
        DataGridViewCellStyle32.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle32.Format = "N2"
        DataGridViewCellStyle32.NullValue = Nothing
        Me.DataGridViewTextBoxColumn13.DefaultCellStyle = DataGridViewCellStyle32
        Me.DataGridViewTextBoxColumn13.HeaderText = "Tax"
        Me.DataGridViewTextBoxColumn13.Name = "DataGridViewTextBoxColumn13"
        Me.DataGridViewTextBoxColumn13.Width = 75
        '
        'DataGridViewTextBoxColumn14
        '
        Me.DataGridViewTextBoxColumn14.HeaderText = "Item ID"
        Me.DataGridViewTextBoxColumn14.Name = "DataGridViewTextBoxColumn14"
        Me.DataGridViewTextBoxColumn14.Width = 75
        '
        'DataGridViewTextBoxColumn15
        '
        Me.DataGridViewTextBoxColumn15.HeaderText = "Item Size ID"
        Me.DataGridViewTextBoxColumn15.Name = "DataGridViewTextBoxColumn15"
        Me.DataGridViewTextBoxColumn15.Visible = False
        Me.DataGridViewTextBoxColumn15.Width = 75
        '
        'DataGridViewTextBoxColumn16
        '
        Me.DataGridViewTextBoxColumn16.HeaderText = "Store ID"
        Me.DataGridViewTextBoxColumn16.Name = "DataGridViewTextBoxColumn16"
        Me.DataGridViewTextBoxColumn16.Visible = False
        '
        'DataGridViewTextBoxColumn17
        '
        Me.DataGridViewTextBoxColumn17.HeaderText = "Store Name"
        Me.DataGridViewTextBoxColumn17.Name = "DataGridViewTextBoxColumn17"
        Me.DataGridViewTextBoxColumn17.Visible = False
        '
        'DataGridViewTextBoxColumn18
        '
        DataGridViewCellStyle33.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle33.Format = "N2"
        DataGridViewCellStyle33.NullValue = Nothing
        Me.DataGridViewTextBoxColumn18.DefaultCellStyle = DataGridViewCellStyle33
        Me.DataGridViewTextBoxColumn18.HeaderText = "Item Cost"
        Me.DataGridViewTextBoxColumn18.Name = "DataGridViewTextBoxColumn18"
        Me.DataGridViewTextBoxColumn18.Visible = False
        Me.DataGridViewTextBoxColumn18.Width = 75
        '
        'DataGridViewTextBoxColumn19
        '
        Me.DataGridViewTextBoxColumn19.HeaderText = "Free Shipping Included"
        Me.DataGridViewTextBoxColumn19.Name = "DataGridViewTextBoxColumn19"
        Me.DataGridViewTextBoxColumn19.Visible = False
        Me.DataGridViewTextBoxColumn19.Width = 75
        '
        'DataGridViewTextBoxColumn20
        '
        Me.DataGridViewTextBoxColumn20.HeaderText = "Tax Payment"
        Me.DataGridViewTextBoxColumn20.Name = "DataGridViewTextBoxColumn20"
        Me.DataGridViewTextBoxColumn20.Visible = False
        Me.DataGridViewTextBoxColumn20.Width = 75
        '
        'DataGridViewTextBoxColumn21
        '
        Me.DataGridViewTextBoxColumn21.HeaderText = "Tax Included"
        Me.DataGridViewTextBoxColumn21.Name = "DataGridViewTextBoxColumn21"
        Me.DataGridViewTextBoxColumn21.Visible = False
        Me.DataGridViewTextBoxColumn21.Width = 75
        '
        'DataGridViewTextBoxColumn22
        '
        Me.DataGridViewTextBoxColumn22.HeaderText = "Price Mode"
        Me.DataGridViewTextBoxColumn22.Name = "DataGridViewTextBoxColumn22"
        '
        'DataGridViewTextBoxColumn23
        '
        Me.DataGridViewTextBoxColumn23.HeaderText = "Product Note"
        Me.DataGridViewTextBoxColumn23.Name = "DataGridViewTextBoxColumn23"
        '
        'DataGridViewTextBoxColumn24
        '
        Me.DataGridViewTextBoxColumn24.HeaderText = "Item Type"
        Me.DataGridViewTextBoxColumn24.Name = "DataGridViewTextBoxColumn24"
        '
        'DataGridViewTextBoxColumn25
        '
        Me.DataGridViewTextBoxColumn25.HeaderText = "Website Product Name"
        Me.DataGridViewTextBoxColumn25.Name = "DataGridViewTextBoxColumn25"
        '
        'DataGridViewTextBoxColumn26
        '
        Me.DataGridViewTextBoxColumn26.HeaderText = "Mod Type"
        Me.DataGridViewTextBoxColumn26.Name = "DataGridViewTextBoxColumn26"
        '
        'DataGridViewTextBoxColumn27
        '
        Me.DataGridViewTextBoxColumn27.HeaderText = "Modifier Group"
        Me.DataGridViewTextBoxColumn27.Name = "DataGridViewTextBoxColumn27"
        '
        'DataGridViewTextBoxColumn28
        '
        Me.DataGridViewTextBoxColumn28.HeaderText = "Item Number"
        Me.DataGridViewTextBoxColumn28.Name = "DataGridViewTextBoxColumn28"
        '
        'DataGridViewTextBoxColumn29
        '
        Me.DataGridViewTextBoxColumn29.HeaderText = "Modifier Qty"
        Me.DataGridViewTextBoxColumn29.Name = "DataGridViewTextBoxColumn29"
        '
        'DataGridViewTextBoxColumn30
        '
        Me.DataGridViewTextBoxColumn30.HeaderText = "Row Item No."
        Me.DataGridViewTextBoxColumn30.Name = "DataGridViewTextBoxColumn30"
        '
        'DataGridViewTextBoxColumn31
        '
        Me.DataGridViewTextBoxColumn31.HeaderText = "Group Code Id"
        Me.DataGridViewTextBoxColumn31.Name = "DataGridViewTextBoxColumn31"
        '
        'DataGridViewTextBoxColumn32
        '
        Me.DataGridViewTextBoxColumn32.HeaderText = "Group Header"
        Me.DataGridViewTextBoxColumn32.Name = "DataGridViewTextBoxColumn32"
        '
        'DataGridViewTextBoxColumn33
        '
        Me.DataGridViewTextBoxColumn33.HeaderText = "Key Option"
        Me.DataGridViewTextBoxColumn33.Name = "DataGridViewTextBoxColumn33"
        '
        'DataGridViewTextBoxColumn34
        '
        Me.DataGridViewTextBoxColumn34.HeaderText = "Child Modifier"
        Me.DataGridViewTextBoxColumn34.Name = "DataGridViewTextBoxColumn34"
        '
        'DataGridViewTextBoxColumn35
        '
        Me.DataGridViewTextBoxColumn35.HeaderText = "RelMod DocID"
        Me.DataGridViewTextBoxColumn35.Name = "DataGridViewTextBoxColumn35"
        '
        'DataGridViewTextBoxColumn36
        '
        Me.DataGridViewTextBoxColumn36.HeaderText = "RelMod ModID"
        Me.DataGridViewTextBoxColumn36.Name = "DataGridViewTextBoxColumn36"
        '
        'DataGridViewTextBoxColumn37
        '
        Me.DataGridViewTextBoxColumn37.HeaderText = "POS Item ID"
        Me.DataGridViewTextBoxColumn37.Name = "DataGridViewTextBoxColumn37"
        '
        'DataGridViewTextBoxColumn38
        '
        Me.DataGridViewTextBoxColumn38.HeaderText = "Parent ID"
        Me.DataGridViewTextBoxColumn38.Name = "DataGridViewTextBoxColumn38"
        '
        'DataGridViewTextBoxColumn39
        '
        Me.DataGridViewTextBoxColumn39.HeaderText = "Answer ID"
        Me.DataGridViewTextBoxColumn39.Name = "DataGridViewTextBoxColumn39"
        '
        'DataGridViewTextBoxColumn40
        '
        Me.DataGridViewTextBoxColumn40.HeaderText = "Answer Price"
        Me.DataGridViewTextBoxColumn40.Name = "DataGridViewTextBoxColumn40"
        '
        'DataGridViewTextBoxColumn41
        '
        Me.DataGridViewTextBoxColumn41.HeaderText = "Forced Answer"
        Me.DataGridViewTextBoxColumn41.Name = "DataGridViewTextBoxColumn41"
        '
        'DataGridViewTextBoxColumn42
        '
        Me.DataGridViewTextBoxColumn42.HeaderText = "Combo Item ID"
        Me.DataGridViewTextBoxColumn42.Name = "DataGridViewTextBoxColumn42"
        '
        'Column2ComboItmType
        '
        Me.Column2ComboItmType.HeaderText = "ComboItmType"
        Me.Column2ComboItmType.Name = "Column2ComboItmType"
        '
        'Column1ComboMealGroupId
        '
        Me.Column1ComboMealGroupId.HeaderText = "ComboMealGroupId"
        Me.Column1ComboMealGroupId.Name = "Column1ComboMealGroupId"
        '
        'Column1ComboMealObject
        '
        Me.Column1ComboMealObject.HeaderText = "ComboMealObject"
        Me.Column1ComboMealObject.Name = "Column1ComboMealObject"
        '
        'Column1ComboMealInf1
        '
        Me.Column1ComboMealInf1.HeaderText = "ComboMealInf1"
        Me.Column1ComboMealInf1.Name = "Column1ComboMealInf1"
        '
        'Column2ComboGroupItemDef
        '
        Me.Column2ComboGroupItemDef.HeaderText = "ComboGroupItemDef"
        Me.Column2ComboGroupItemDef.Name = "Column2ComboGroupItemDef"
        '
        'DataGridViewImageColumn1
        '
        Me.DataGridViewImageColumn1.HeaderText = ""
        Me.DataGridViewImageColumn1.Name = "DataGridViewImageColumn1"
        Me.DataGridViewImageColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewImageColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.DataGridViewImageColumn1.Width = 30
        '
        'DataGridViewTextBoxColumn161
        '
        Me.DataGridViewTextBoxColumn161.HeaderText = "Rnd Discount ID"
        Me.DataGridViewTextBoxColumn161.Name = "DataGridViewTextBoxColumn161"
        '
        'DataGridViewTextBoxColumn162
        '
        Me.DataGridViewTextBoxColumn162.HeaderText = "UserDef1"
        Me.DataGridViewTextBoxColumn162.Name = "DataGridViewTextBoxColumn162"
        Me.DataGridViewTextBoxColumn162.Visible = False
        '
        'Label123
        '
        Me.Label123.AutoSize = True
        Me.Label123.Location = New System.Drawing.Point(1, 386)
        Me.Label123.Name = "Label123"
        Me.Label123.Size = New System.Drawing.Size(71, 13)
        Me.Label123.TabIndex = 410
        Me.Label123.Text = "Order Details:"
        '
        'txtCPInf65OrdRefOrderType
        '
        Me.txtCPInf65OrdRefOrderType.Location = New System.Drawing.Point(306, 198)
        Me.txtCPInf65OrdRefOrderType.Name = "txtCPInf65OrdRefOrderType"
        Me.txtCPInf65OrdRefOrderType.Size = New System.Drawing.Size(123, 20)
        Me.txtCPInf65OrdRefOrderType.TabIndex = 409
        '
        'Label122
        '
        Me.Label122.AutoSize = True
        Me.Label122.Location = New System.Drawing.Point(231, 203)
        Me.Label122.Name = "Label122"
        Me.Label122.Size = New System.Drawing.Size(63, 13)
        Me.Label122.TabIndex = 408
        Me.Label122.Text = "Order Type:"
        '
        'txtCPInf67OrdRefBranch
        '
        Me.txtCPInf67OrdRefBranch.Location = New System.Drawing.Point(306, 170)
        Me.txtCPInf67OrdRefBranch.Name = "txtCPInf67OrdRefBranch"
        Me.txtCPInf67OrdRefBranch.Size = New System.Drawing.Size(123, 20)
        Me.txtCPInf67OrdRefBranch.TabIndex = 407
        '
        'Label121
        '
        Me.Label121.AutoSize = True
        Me.Label121.Location = New System.Drawing.Point(231, 174)
        Me.Label121.Name = "Label121"
        Me.Label121.Size = New System.Drawing.Size(44, 13)
        Me.Label121.TabIndex = 406
        Me.Label121.Text = "Branch:"
        '
        'txtCPInf69OrdRefAgentName
        '
        Me.txtCPInf69OrdRefAgentName.Location = New System.Drawing.Point(306, 141)
        Me.txtCPInf69OrdRefAgentName.Name = "txtCPInf69OrdRefAgentName"
        Me.txtCPInf69OrdRefAgentName.Size = New System.Drawing.Size(123, 20)
        Me.txtCPInf69OrdRefAgentName.TabIndex = 405
        '
        'Label120
        '
        Me.Label120.AutoSize = True
        Me.Label120.Location = New System.Drawing.Point(231, 145)
        Me.Label120.Name = "Label120"
        Me.Label120.Size = New System.Drawing.Size(69, 13)
        Me.Label120.TabIndex = 404
        Me.Label120.Text = "Agent Name:"
        '
        'txtCPInf70OrdRefPaymentType
        '
        Me.txtCPInf70OrdRefPaymentType.Location = New System.Drawing.Point(306, 113)
        Me.txtCPInf70OrdRefPaymentType.Name = "txtCPInf70OrdRefPaymentType"
        Me.txtCPInf70OrdRefPaymentType.Size = New System.Drawing.Size(123, 20)
        Me.txtCPInf70OrdRefPaymentType.TabIndex = 403
        '
        'Label119
        '
        Me.Label119.AutoSize = True
        Me.Label119.Location = New System.Drawing.Point(231, 115)
        Me.Label119.Name = "Label119"
        Me.Label119.Size = New System.Drawing.Size(78, 13)
        Me.Label119.TabIndex = 402
        Me.Label119.Text = "Payment Type:"
        '
        'txtCPInf71OrdRefSalesType
        '
        Me.txtCPInf71OrdRefSalesType.Location = New System.Drawing.Point(307, 77)
        Me.txtCPInf71OrdRefSalesType.Name = "txtCPInf71OrdRefSalesType"
        Me.txtCPInf71OrdRefSalesType.Size = New System.Drawing.Size(123, 20)
        Me.txtCPInf71OrdRefSalesType.TabIndex = 401
        '
        'Label118
        '
        Me.Label118.AutoSize = True
        Me.Label118.Location = New System.Drawing.Point(232, 84)
        Me.Label118.Name = "Label118"
        Me.Label118.Size = New System.Drawing.Size(63, 13)
        Me.Label118.TabIndex = 400
        Me.Label118.Text = "Sales Type:"
        '
        'txtCPInf72OrdRefOrderTime
        '
        Me.txtCPInf72OrdRefOrderTime.Location = New System.Drawing.Point(306, 44)
        Me.txtCPInf72OrdRefOrderTime.Name = "txtCPInf72OrdRefOrderTime"
        Me.txtCPInf72OrdRefOrderTime.Size = New System.Drawing.Size(123, 20)
        Me.txtCPInf72OrdRefOrderTime.TabIndex = 399
        '
        'Label117
        '
        Me.Label117.AutoSize = True
        Me.Label117.Location = New System.Drawing.Point(231, 51)
        Me.Label117.Name = "Label117"
        Me.Label117.Size = New System.Drawing.Size(62, 13)
        Me.Label117.TabIndex = 398
        Me.Label117.Text = "Order Time:"
        '
        'txtCPInf76OrdRefAddrRef
        '
        Me.txtCPInf76OrdRefAddrRef.Location = New System.Drawing.Point(4, 336)
        Me.txtCPInf76OrdRefAddrRef.Multiline = True
        Me.txtCPInf76OrdRefAddrRef.Name = "txtCPInf76OrdRefAddrRef"
        Me.txtCPInf76OrdRefAddrRef.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtCPInf76OrdRefAddrRef.Size = New System.Drawing.Size(425, 47)
        Me.txtCPInf76OrdRefAddrRef.TabIndex = 397
        '
        'txtCPInf80OrdRefTaxID
        '
        Me.txtCPInf80OrdRefTaxID.Location = New System.Drawing.Point(329, 278)
        Me.txtCPInf80OrdRefTaxID.Name = "txtCPInf80OrdRefTaxID"
        Me.txtCPInf80OrdRefTaxID.Size = New System.Drawing.Size(100, 20)
        Me.txtCPInf80OrdRefTaxID.TabIndex = 396
        '
        'txtCPInf79OrdRefCty
        '
        Me.txtCPInf79OrdRefCty.Location = New System.Drawing.Point(186, 252)
        Me.txtCPInf79OrdRefCty.Name = "txtCPInf79OrdRefCty"
        Me.txtCPInf79OrdRefCty.Size = New System.Drawing.Size(105, 20)
        Me.txtCPInf79OrdRefCty.TabIndex = 395
        '
        'txtCPInf78OrdRefAddr2
        '
        Me.txtCPInf78OrdRefAddr2.Location = New System.Drawing.Point(4, 251)
        Me.txtCPInf78OrdRefAddr2.Name = "txtCPInf78OrdRefAddr2"
        Me.txtCPInf78OrdRefAddr2.Size = New System.Drawing.Size(153, 20)
        Me.txtCPInf78OrdRefAddr2.TabIndex = 394
        '
        'Label116
        '
        Me.Label116.AutoSize = True
        Me.Label116.Location = New System.Drawing.Point(3, 205)
        Me.Label116.Name = "Label116"
        Me.Label116.Size = New System.Drawing.Size(77, 13)
        Me.Label116.TabIndex = 393
        Me.Label116.Text = "Order Address:"
        '
        'txtCPInf66OrdRefPaymentMethod
        '
        Me.txtCPInf66OrdRefPaymentMethod.Location = New System.Drawing.Point(91, 166)
        Me.txtCPInf66OrdRefPaymentMethod.Name = "txtCPInf66OrdRefPaymentMethod"
        Me.txtCPInf66OrdRefPaymentMethod.Size = New System.Drawing.Size(136, 20)
        Me.txtCPInf66OrdRefPaymentMethod.TabIndex = 392
        '
        'Label115
        '
        Me.Label115.AutoSize = True
        Me.Label115.Location = New System.Drawing.Point(3, 170)
        Me.Label115.Name = "Label115"
        Me.Label115.Size = New System.Drawing.Size(90, 13)
        Me.Label115.TabIndex = 391
        Me.Label115.Text = "Payment Method:"
        '
        'txtCPInf68OrdRefPayment
        '
        Me.txtCPInf68OrdRefPayment.Location = New System.Drawing.Point(91, 137)
        Me.txtCPInf68OrdRefPayment.Name = "txtCPInf68OrdRefPayment"
        Me.txtCPInf68OrdRefPayment.Size = New System.Drawing.Size(136, 20)
        Me.txtCPInf68OrdRefPayment.TabIndex = 390
        '
        'Label114
        '
        Me.Label114.AutoSize = True
        Me.Label114.Location = New System.Drawing.Point(3, 141)
        Me.Label114.Name = "Label114"
        Me.Label114.Size = New System.Drawing.Size(51, 13)
        Me.Label114.TabIndex = 389
        Me.Label114.Text = "Payment:"
        '
        'txtCPInf73OrdRefDeliveryZone
        '
        Me.txtCPInf73OrdRefDeliveryZone.Location = New System.Drawing.Point(91, 109)
        Me.txtCPInf73OrdRefDeliveryZone.Name = "txtCPInf73OrdRefDeliveryZone"
        Me.txtCPInf73OrdRefDeliveryZone.Size = New System.Drawing.Size(136, 20)
        Me.txtCPInf73OrdRefDeliveryZone.TabIndex = 388
        '
        'Label112
        '
        Me.Label112.AutoSize = True
        Me.Label112.Location = New System.Drawing.Point(3, 113)
        Me.Label112.Name = "Label112"
        Me.Label112.Size = New System.Drawing.Size(76, 13)
        Me.Label112.TabIndex = 387
        Me.Label112.Text = "Delivery Zone:"
        '
        'txtCPInf74OrdRefCustomerName
        '
        Me.txtCPInf74OrdRefCustomerName.Location = New System.Drawing.Point(91, 83)
        Me.txtCPInf74OrdRefCustomerName.Name = "txtCPInf74OrdRefCustomerName"
        Me.txtCPInf74OrdRefCustomerName.Size = New System.Drawing.Size(136, 20)
        Me.txtCPInf74OrdRefCustomerName.TabIndex = 386
        '
        'Label111
        '
        Me.Label111.AutoSize = True
        Me.Label111.Location = New System.Drawing.Point(3, 87)
        Me.Label111.Name = "Label111"
        Me.Label111.Size = New System.Drawing.Size(85, 13)
        Me.Label111.TabIndex = 385
        Me.Label111.Text = "Customer Name:"
        '
        'TableLayoutPanel11
        '
        Me.TableLayoutPanel11.BackColor = System.Drawing.SystemColors.Window
        Me.TableLayoutPanel11.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.TableLayoutPanel11.ColumnCount = 1
        Me.TableLayoutPanel11.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel11.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel11.Controls.Add(Me.Label113, 0, 0)
        Me.TableLayoutPanel11.Location = New System.Drawing.Point(4, 10)
        Me.TableLayoutPanel11.Name = "TableLayoutPanel11"
        Me.TableLayoutPanel11.RowCount = 1
        Me.TableLayoutPanel11.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.TableLayoutPanel11.Size = New System.Drawing.Size(426, 27)
        Me.TableLayoutPanel11.TabIndex = 384
        '
        'Label113
        '
        Me.Label113.BackColor = System.Drawing.Color.Transparent
        Me.Label113.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    End Sub
End Class
