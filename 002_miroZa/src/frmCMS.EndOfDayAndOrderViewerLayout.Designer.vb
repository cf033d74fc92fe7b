Partial Class frmCMS
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart8()
        '
        'txtCPInfo54LOFBranch
        '
        Me.txtCPInfo54LOFBranch.Size = New System.Drawing.Size(123, 20)
        Me.txtCPInfo54LOFBranch.TabIndex = 407
        '
        'Label142
        '
        Me.Label142.AutoSize = True
        Me.Label142.Location = New System.Drawing.Point(231, 174)
        Me.Label142.Name = "Label142"
        Me.Label142.Size = New System.Drawing.Size(44, 13)
        Me.Label142.TabIndex = 406
        Me.Label142.Text = "Branch:"
        '
        'txtCPInfo52LOFAgentName
        '
        Me.txtCPInfo52LOFAgentName.Location = New System.Drawing.Point(306, 141)
        Me.txtCPInfo52LOFAgentName.Name = "txtCPInfo52LOFAgentName"
        Me.txtCPInfo52LOFAgentName.Size = New System.Drawing.Size(123, 20)
        Me.txtCPInfo52LOFAgentName.TabIndex = 405
        '
        'Label143
        '
        Me.Label143.AutoSize = True
        Me.Label143.Location = New System.Drawing.Point(231, 145)
        Me.Label143.Name = "Label143"
        Me.Label143.Size = New System.Drawing.Size(69, 13)
        Me.Label143.TabIndex = 404
        Me.Label143.Text = "Agent Name:"
        '
        'txtCPInfo51LOFStatus
        '
        Me.txtCPInfo51LOFStatus.Location = New System.Drawing.Point(306, 113)
        Me.txtCPInfo51LOFStatus.Name = "txtCPInfo51LOFStatus"
        Me.txtCPInfo51LOFStatus.Size = New System.Drawing.Size(123, 20)
        Me.txtCPInfo51LOFStatus.TabIndex = 403
        '
        'Label144
        '
        Me.Label144.AutoSize = True
        Me.Label144.Location = New System.Drawing.Point(231, 115)
        Me.Label144.Name = "Label144"
        Me.Label144.Size = New System.Drawing.Size(40, 13)
        Me.Label144.TabIndex = 402
        Me.Label144.Text = "Status:"
        '
        'txtCPInfo50LOFReadyTime
        '
        Me.txtCPInfo50LOFReadyTime.Location = New System.Drawing.Point(307, 82)
        Me.txtCPInfo50LOFReadyTime.Name = "txtCPInfo50LOFReadyTime"
        Me.txtCPInfo50LOFReadyTime.Size = New System.Drawing.Size(123, 20)
        Me.txtCPInfo50LOFReadyTime.TabIndex = 401
        '
        'Label145
        '
        Me.Label145.AutoSize = True
        Me.Label145.Location = New System.Drawing.Point(232, 89)
        Me.Label145.Name = "Label145"
        Me.Label145.Size = New System.Drawing.Size(67, 13)
        Me.Label145.TabIndex = 400
        Me.Label145.Text = "Ready Time:"
        '
        'txtCPInfo49LOFOrderTime
        '
        Me.txtCPInfo49LOFOrderTime.Location = New System.Drawing.Point(306, 53)
        Me.txtCPInfo49LOFOrderTime.Name = "txtCPInfo49LOFOrderTime"
        Me.txtCPInfo49LOFOrderTime.Size = New System.Drawing.Size(123, 20)
        Me.txtCPInfo49LOFOrderTime.TabIndex = 399
        '
        'Label146
        '
        Me.Label146.AutoSize = True
        Me.Label146.Location = New System.Drawing.Point(231, 60)
        Me.Label146.Name = "Label146"
        Me.Label146.Size = New System.Drawing.Size(62, 13)
        Me.Label146.TabIndex = 398
        Me.Label146.Text = "Order Time:"
        '
        'txtCPInfo45LOFOrderAddress
        '
        Me.txtCPInfo45LOFOrderAddress.Location = New System.Drawing.Point(4, 247)
        Me.txtCPInfo45LOFOrderAddress.Multiline = True
        Me.txtCPInfo45LOFOrderAddress.Name = "txtCPInfo45LOFOrderAddress"
        Me.txtCPInfo45LOFOrderAddress.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtCPInfo45LOFOrderAddress.Size = New System.Drawing.Size(425, 82)
        Me.txtCPInfo45LOFOrderAddress.TabIndex = 397
        '
        'Label147
        '
        Me.Label147.AutoSize = True
        Me.Label147.Location = New System.Drawing.Point(3, 232)
        Me.Label147.Name = "Label147"
        Me.Label147.Size = New System.Drawing.Size(77, 13)
        Me.Label147.TabIndex = 393
        Me.Label147.Text = "Order Address:"
        '
        'txtCPInfo55LOFApprovalNo
        '
        Me.txtCPInfo55LOFApprovalNo.Location = New System.Drawing.Point(91, 166)
        Me.txtCPInfo55LOFApprovalNo.Name = "txtCPInfo55LOFApprovalNo"
        Me.txtCPInfo55LOFApprovalNo.Size = New System.Drawing.Size(136, 20)
        Me.txtCPInfo55LOFApprovalNo.TabIndex = 392
        '
        'Label148
        '
        Me.Label148.AutoSize = True
        Me.Label148.Location = New System.Drawing.Point(3, 170)
        Me.Label148.Name = "Label148"
        Me.Label148.Size = New System.Drawing.Size(72, 13)
        Me.Label148.TabIndex = 391
        Me.Label148.Text = "Approval No.:"
        '
        'txtCPInfo53LOFPaymentType
        '
        Me.txtCPInfo53LOFPaymentType.Location = New System.Drawing.Point(91, 137)
        Me.txtCPInfo53LOFPaymentType.Name = "txtCPInfo53LOFPaymentType"
        Me.txtCPInfo53LOFPaymentType.Size = New System.Drawing.Size(136, 20)
        Me.txtCPInfo53LOFPaymentType.TabIndex = 390
        '
        'Label149
        '
        Me.Label149.AutoSize = True
        Me.Label149.Location = New System.Drawing.Point(3, 141)
        Me.Label149.Name = "Label149"
        Me.Label149.Size = New System.Drawing.Size(78, 13)
        Me.Label149.TabIndex = 389
        Me.Label149.Text = "Payment Type:"
        '
        'txtCPInfo48LOFCheckID
        '
        Me.txtCPInfo48LOFCheckID.Location = New System.Drawing.Point(91, 109)
        Me.txtCPInfo48LOFCheckID.Name = "txtCPInfo48LOFCheckID"
        Me.txtCPInfo48LOFCheckID.Size = New System.Drawing.Size(136, 20)
        Me.txtCPInfo48LOFCheckID.TabIndex = 388
        '
        'Label150
        '
        Me.Label150.AutoSize = True
        Me.Label150.Location = New System.Drawing.Point(3, 113)
        Me.Label150.Name = "Label150"
        Me.Label150.Size = New System.Drawing.Size(41, 13)
        Me.Label150.TabIndex = 387
        Me.Label150.Text = "Phone:"
        '
        'txtCPInfo47LOFOnlineOrderID
        '
        Me.txtCPInfo47LOFOnlineOrderID.Location = New System.Drawing.Point(91, 83)
        Me.txtCPInfo47LOFOnlineOrderID.Name = "txtCPInfo47LOFOnlineOrderID"
        Me.txtCPInfo47LOFOnlineOrderID.Size = New System.Drawing.Size(136, 20)
        Me.txtCPInfo47LOFOnlineOrderID.TabIndex = 386
        '
        'Label151
        '
        Me.Label151.AutoSize = True
        Me.Label151.Location = New System.Drawing.Point(3, 87)
        Me.Label151.Name = "Label151"
        Me.Label151.Size = New System.Drawing.Size(58, 13)
        Me.Label151.TabIndex = 385
        Me.Label151.Text = "Check No:"
        '
        'TableLayoutPanel20
        '
        Me.TableLayoutPanel20.BackColor = System.Drawing.SystemColors.Window
        Me.TableLayoutPanel20.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.TableLayoutPanel20.ColumnCount = 1
        Me.TableLayoutPanel20.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel20.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel20.Controls.Add(Me.lblHInfo21LastOrderInf, 0, 0)
        Me.TableLayoutPanel20.Location = New System.Drawing.Point(4, 19)
        Me.TableLayoutPanel20.Name = "TableLayoutPanel20"
        Me.TableLayoutPanel20.RowCount = 1
        Me.TableLayoutPanel20.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.TableLayoutPanel20.Size = New System.Drawing.Size(426, 27)
        Me.TableLayoutPanel20.TabIndex = 384
        '
        'lblHInfo21LastOrderInf
        '
        Me.lblHInfo21LastOrderInf.BackColor = System.Drawing.Color.Transparent
        Me.lblHInfo21LastOrderInf.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHInfo21LastOrderInf.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHInfo21LastOrderInf.Location = New System.Drawing.Point(6, 3)
        Me.lblHInfo21LastOrderInf.Name = "lblHInfo21LastOrderInf"
        Me.lblHInfo21LastOrderInf.Size = New System.Drawing.Size(414, 15)
        Me.lblHInfo21LastOrderInf.TabIndex = 206
        Me.lblHInfo21LastOrderInf.Text = "Order Informations:"
        Me.lblHInfo21LastOrderInf.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtCPInfo46LOFOrderID
        '
        Me.txtCPInfo46LOFOrderID.Location = New System.Drawing.Point(91, 55)
        Me.txtCPInfo46LOFOrderID.Name = "txtCPInfo46LOFOrderID"
        Me.txtCPInfo46LOFOrderID.Size = New System.Drawing.Size(134, 20)
        Me.txtCPInfo46LOFOrderID.TabIndex = 381
        '
        'Label154
        '
        Me.Label154.AutoSize = True
        Me.Label154.Location = New System.Drawing.Point(3, 59)
        Me.Label154.Name = "Label154"
        Me.Label154.Size = New System.Drawing.Size(50, 13)
        Me.Label154.TabIndex = 380
        Me.Label154.Text = "Order ID:"
        '
        'btnMenu28CancelOLF
        '
        Me.btnMenu28CancelOLF.Location = New System.Drawing.Point(364, 608)
        Me.btnMenu28CancelOLF.Name = "btnMenu28CancelOLF"
        Me.btnMenu28CancelOLF.Size = New System.Drawing.Size(66, 34)
        Me.btnMenu28CancelOLF.TabIndex = 206
        Me.btnMenu28CancelOLF.Text = "Close"
        Me.btnMenu28CancelOLF.UseVisualStyleBackColor = True
        '
        'btnMenu27EditOLF
        '
        Me.btnMenu27EditOLF.Location = New System.Drawing.Point(289, 608)
        Me.btnMenu27EditOLF.Name = "btnMenu27EditOLF"
        Me.btnMenu27EditOLF.Size = New System.Drawing.Size(69, 34)
        Me.btnMenu27EditOLF.TabIndex = 195
        Me.btnMenu27EditOLF.Text = "Edit"
        Me.btnMenu27EditOLF.UseVisualStyleBackColor = True
        Me.btnMenu27EditOLF.Visible = False
        '
        'tlpEndofDay
        '
        Me.tlpEndofDay.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.tlpEndofDay.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.tlpEndofDay.ColumnCount = 1
        Me.tlpEndofDay.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpEndofDay.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpEndofDay.Controls.Add(Me.Panel36, 0, 0)
        Me.tlpEndofDay.Location = New System.Drawing.Point(45, 173)
        Me.tlpEndofDay.Name = "tlpEndofDay"
        Me.tlpEndofDay.RowCount = 1
        Me.tlpEndofDay.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.tlpEndofDay.Size = New System.Drawing.Size(289, 152)
        Me.tlpEndofDay.TabIndex = 422
        Me.tlpEndofDay.Visible = False
        '
        'Panel36
        '
        Me.Panel36.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Panel36.Controls.Add(Me.Label171)
        Me.Panel36.Controls.Add(Me.dtpEndofDateImportFin)
        Me.Panel36.Controls.Add(Me.Label172)
        Me.Panel36.Controls.Add(Me.dtpEndofDateImportIni)
        Me.Panel36.Controls.Add(Me.btnEndofDateClose)
        Me.Panel36.Controls.Add(Me.Label91)
        Me.Panel36.Controls.Add(Me.btnEndofDay)
        Me.Panel36.Location = New System.Drawing.Point(6, 6)
        Me.Panel36.Name = "Panel36"
        Me.Panel36.Size = New System.Drawing.Size(277, 140)
        Me.Panel36.TabIndex = 0
        '
        'Label171
        '
        Me.Label171.Location = New System.Drawing.Point(110, 28)
        Me.Label171.Name = "Label171"
        Me.Label171.Size = New System.Drawing.Size(68, 16)
        Me.Label171.TabIndex = 394
        Me.Label171.Text = "Date To:"
        '
        'dtpEndofDateImportFin
        '
        Me.dtpEndofDateImportFin.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpEndofDateImportFin.Location = New System.Drawing.Point(113, 45)
        Me.dtpEndofDateImportFin.Name = "dtpEndofDateImportFin"
        Me.dtpEndofDateImportFin.Size = New System.Drawing.Size(97, 20)
        Me.dtpEndofDateImportFin.TabIndex = 393
        '
        'Label172
        '
        Me.Label172.Location = New System.Drawing.Point(3, 28)
        Me.Label172.Name = "Label172"
        Me.Label172.Size = New System.Drawing.Size(68, 16)
        Me.Label172.TabIndex = 392
        Me.Label172.Text = "Date From:"
        '
        'dtpEndofDateImportIni
        '
        Me.dtpEndofDateImportIni.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpEndofDateImportIni.Location = New System.Drawing.Point(6, 45)
        Me.dtpEndofDateImportIni.Name = "dtpEndofDateImportIni"
        Me.dtpEndofDateImportIni.Size = New System.Drawing.Size(99, 20)
        Me.dtpEndofDateImportIni.TabIndex = 391
        '
        'btnEndofDateClose
        '
        Me.btnEndofDateClose.Location = New System.Drawing.Point(219, 41)
        Me.btnEndofDateClose.Name = "btnEndofDateClose"
        Me.btnEndofDateClose.Size = New System.Drawing.Size(55, 30)
        Me.btnEndofDateClose.TabIndex = 390
        Me.btnEndofDateClose.Text = "Close"
        Me.btnEndofDateClose.UseVisualStyleBackColor = True
        '
        'Label91
        '
        Me.Label91.BackColor = System.Drawing.Color.Transparent
        Me.Label91.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label91.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label91.Location = New System.Drawing.Point(3, 4)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(170, 15)
        Me.Label91.TabIndex = 205
        Me.Label91.Text = "Azure End of Day Import:"
        Me.Label91.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnEndofDay
        '
        Me.btnEndofDay.Location = New System.Drawing.Point(219, 9)
        Me.btnEndofDay.Name = "btnEndofDay"
        Me.btnEndofDay.Size = New System.Drawing.Size(55, 30)
        Me.btnEndofDay.TabIndex = 195
        Me.btnEndofDay.Text = "Start"
        Me.btnEndofDay.UseVisualStyleBackColor = True
        '
        'Label95
        '
        Me.Label95.Location = New System.Drawing.Point(107, 33)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(68, 16)
        Me.Label95.TabIndex = 389
        Me.Label95.Text = "Date To:"
        '
        'dtpEndofDateFin
        '
        Me.dtpEndofDateFin.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpEndofDateFin.Location = New System.Drawing.Point(110, 50)
        Me.dtpEndofDateFin.Name = "dtpEndofDateFin"
        Me.dtpEndofDateFin.Size = New System.Drawing.Size(97, 20)
        Me.dtpEndofDateFin.TabIndex = 388
        '
        'Label96
        '
        Me.Label96.Location = New System.Drawing.Point(0, 33)
        Me.Label96.Name = "Label96"
        Me.Label96.Size = New System.Drawing.Size(68, 16)
        Me.Label96.TabIndex = 387
        Me.Label96.Text = "Date From:"
        '
        'dtpEndofDateIni
        '
        Me.dtpEndofDateIni.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpEndofDateIni.Location = New System.Drawing.Point(3, 50)
        Me.dtpEndofDateIni.Name = "dtpEndofDateIni"
        Me.dtpEndofDateIni.Size = New System.Drawing.Size(99, 20)
        Me.dtpEndofDateIni.TabIndex = 386
        '
        'TableLayoutPanel12
        '
        Me.TableLayoutPanel12.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.TableLayoutPanel12.ColumnCount = 1
        Me.TableLayoutPanel12.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel12.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel12.Controls.Add(Me.lstCloseProgress, 0, 0)
        Me.TableLayoutPanel12.Location = New System.Drawing.Point(3, 269)
        Me.TableLayoutPanel12.Name = "TableLayoutPanel12"
        Me.TableLayoutPanel12.RowCount = 1
        Me.TableLayoutPanel12.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.TableLayoutPanel12.Size = New System.Drawing.Size(279, 88)
        Me.TableLayoutPanel12.TabIndex = 194
        '
        'lstCloseProgress
        '
        Me.lstCloseProgress.FormattingEnabled = True
        Me.lstCloseProgress.IntegralHeight = False
        Me.lstCloseProgress.Location = New System.Drawing.Point(6, 6)
        Me.lstCloseProgress.Name = "lstCloseProgress"
        Me.lstCloseProgress.Size = New System.Drawing.Size(264, 76)
        Me.lstCloseProgress.TabIndex = 390
        '
        'grpOrderViewer
        '
        Me.grpOrderViewer.BackColor = System.Drawing.SystemColors.Control
        Me.grpOrderViewer.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.grpOrderViewer.Controls.Add(Me.lblDetailOrder)
        Me.grpOrderViewer.Controls.Add(Me.ListView1)
        Me.grpOrderViewer.Controls.Add(Me.txtPosOrderId)
        Me.grpOrderViewer.Controls.Add(Me.Label93)
        Me.grpOrderViewer.Controls.Add(Me.Label97)
        Me.grpOrderViewer.Controls.Add(Me.txtStatus)
        Me.grpOrderViewer.Controls.Add(Me.Label98)
        Me.grpOrderViewer.Controls.Add(Me.txtAgentName)
        Me.grpOrderViewer.Controls.Add(Me.Label99)
        Me.grpOrderViewer.Controls.Add(Me.txtTaxID)
        Me.grpOrderViewer.Controls.Add(Me.txtPayment)
        Me.grpOrderViewer.Controls.Add(Me.Label100)
        Me.grpOrderViewer.Controls.Add(Me.Label101)
        Me.grpOrderViewer.Controls.Add(Me.txtSalesType)
        Me.grpOrderViewer.Controls.Add(Me.Label102)
        Me.grpOrderViewer.Controls.Add(Me.txtDeliveryZone)
        Me.grpOrderViewer.Controls.Add(Me.Label103)
        Me.grpOrderViewer.Controls.Add(Me.txtOrderTime)
        Me.grpOrderViewer.Controls.Add(Me.Label104)
        Me.grpOrderViewer.Controls.Add(Me.txtLocationID)
        Me.grpOrderViewer.Controls.Add(Me.btnCloseViewer)
        Me.grpOrderViewer.Controls.Add(Me.Label105)
        Me.grpOrderViewer.Controls.Add(Me.Label106)
        Me.grpOrderViewer.Controls.Add(Me.txtAddress)
        Me.grpOrderViewer.Controls.Add(Me.txtOrderType)
        Me.grpOrderViewer.Controls.Add(Me.Label107)
        Me.grpOrderViewer.Controls.Add(Me.lblOrderInfo)
        Me.grpOrderViewer.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.grpOrderViewer.Location = New System.Drawing.Point(6, 6)
        Me.grpOrderViewer.Name = "grpOrderViewer"
        Me.grpOrderViewer.Padding = New System.Windows.Forms.Padding(5)
        Me.grpOrderViewer.Size = New System.Drawing.Size(475, 441)
        Me.grpOrderViewer.TabIndex = 423
        Me.grpOrderViewer.TabStop = False
        '
        'lblDetailOrder
        '
        Me.lblDetailOrder.Location = New System.Drawing.Point(8, 32)
        Me.lblDetailOrder.Name = "lblDetailOrder"
        Me.lblDetailOrder.Size = New System.Drawing.Size(454, 16)
        Me.lblDetailOrder.TabIndex = 360
        '
        'ListView1
        '
        Me.ListView1.Location = New System.Drawing.Point(8, 250)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(454, 152)
        Me.ListView1.TabIndex = 359
        Me.ListView1.UseCompatibleStateImageBehavior = False
        '
        'txtPosOrderId
        '
        Me.txtPosOrderId.AcceptsReturn = True
        Me.txtPosOrderId.AcceptsTab = True
        Me.txtPosOrderId.BackColor = System.Drawing.SystemColors.Window
        Me.txtPosOrderId.Location = New System.Drawing.Point(145, 135)
        Me.txtPosOrderId.MaxLength = 15
        Me.txtPosOrderId.Name = "txtPosOrderId"
        Me.txtPosOrderId.Size = New System.Drawing.Size(95, 20)
        Me.txtPosOrderId.TabIndex = 358
        Me.txtPosOrderId.TabStop = False
        Me.txtPosOrderId.Tag = "SNSNSNSXX.WorkLineCotiza@Dsc"
        '
        'Label93
        '
        Me.Label93.Location = New System.Drawing.Point(95, 138)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(72, 16)
        Me.Label93.TabIndex = 357
        Me.Label93.Text = "POS #:"
        '
        'Label97
        '
        Me.Label97.Location = New System.Drawing.Point(245, 192)
        Me.Label97.Name = "Label97"
        Me.Label97.Size = New System.Drawing.Size(72, 16)
        Me.Label97.TabIndex = 356
        Me.Label97.Text = "Status:"
        '
        'txtStatus
        '
        Me.txtStatus.AcceptsReturn = True
        Me.txtStatus.AcceptsTab = True
        Me.txtStatus.BackColor = System.Drawing.SystemColors.Window
        Me.txtStatus.Location = New System.Drawing.Point(321, 188)
        Me.txtStatus.MaxLength = 15
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.Size = New System.Drawing.Size(142, 20)
        Me.txtStatus.TabIndex = 355
        Me.txtStatus.TabStop = False
        Me.txtStatus.Tag = "SNSNSNSXX.WorkLineCotiza@Dsc"
        '
        'Label98
        '
        Me.Label98.Location = New System.Drawing.Point(246, 166)
        Me.Label98.Name = "Label98"
        Me.Label98.Size = New System.Drawing.Size(72, 16)
        Me.Label98.TabIndex = 354
        Me.Label98.Text = "Agent:"
        '
        'txtAgentName
        '
        Me.txtAgentName.AcceptsReturn = True
        Me.txtAgentName.AcceptsTab = True
        Me.txtAgentName.BackColor = System.Drawing.SystemColors.Window
        Me.txtAgentName.Location = New System.Drawing.Point(322, 162)
        Me.txtAgentName.MaxLength = 15
        Me.txtAgentName.Name = "txtAgentName"
        Me.txtAgentName.Size = New System.Drawing.Size(142, 20)
        Me.txtAgentName.TabIndex = 353
        Me.txtAgentName.TabStop = False
        Me.txtAgentName.Tag = "SNSNSNSXX.WorkLineCotiza@Dsc"
        '
        'Label99
        '
        Me.Label99.Location = New System.Drawing.Point(246, 140)
        Me.Label99.Name = "Label99"
        Me.Label99.Size = New System.Drawing.Size(72, 16)
        Me.Label99.TabIndex = 352
        Me.Label99.Text = "Tax ID:"
        '
        'txtTaxID
        '
        Me.txtTaxID.AcceptsReturn = True
        Me.txtTaxID.AcceptsTab = True
        Me.txtTaxID.BackColor = System.Drawing.SystemColors.Window
        Me.txtTaxID.Location = New System.Drawing.Point(322, 136)
        Me.txtTaxID.MaxLength = 15
        Me.txtTaxID.Name = "txtTaxID"
        Me.txtTaxID.Size = New System.Drawing.Size(142, 20)
        Me.txtTaxID.TabIndex = 351
        Me.txtTaxID.TabStop = False
        Me.txtTaxID.Tag = "SNSNSNSXX.WorkLineCotiza@Dsc"
        '
        'txtPayment
        '
        Me.txtPayment.AcceptsReturn = True
        Me.txtPayment.AcceptsTab = True
        Me.txtPayment.BackColor = System.Drawing.SystemColors.Window
        Me.txtPayment.Location = New System.Drawing.Point(98, 82)
        Me.txtPayment.MaxLength = 15
        Me.txtPayment.Name = "txtPayment"
        Me.txtPayment.Size = New System.Drawing.Size(141, 20)
        Me.txtPayment.TabIndex = 332
        Me.txtPayment.TabStop = False
        Me.txtPayment.Tag = "SNSNSNSXX.WorkLineCotiza@Dsc"
        '
        'Label100
        '
        Me.Label100.Location = New System.Drawing.Point(8, 231)
        Me.Label100.Name = "Label100"
        Me.Label100.Size = New System.Drawing.Size(72, 16)
        Me.Label100.TabIndex = 350
        Me.Label100.Text = "Products :"
        '
        'Label101
        '
        Me.Label101.Location = New System.Drawing.Point(246, 114)
        Me.Label101.Name = "Label101"
        Me.Label101.Size = New System.Drawing.Size(72, 16)
        Me.Label101.TabIndex = 348
        Me.Label101.Text = "Sales Type:"
        '
        'txtSalesType
        '
        Me.txtSalesType.AcceptsReturn = True
        Me.txtSalesType.AcceptsTab = True
        Me.txtSalesType.BackColor = System.Drawing.SystemColors.Window
        Me.txtSalesType.Location = New System.Drawing.Point(322, 110)
        Me.txtSalesType.MaxLength = 15
        Me.txtSalesType.Name = "txtSalesType"
        Me.txtSalesType.Size = New System.Drawing.Size(142, 20)
        Me.txtSalesType.TabIndex = 347
        Me.txtSalesType.TabStop = False
        Me.txtSalesType.Tag = "SNSNSNSXX.WorkLineCotiza@Dsc"
        '
        'Label102
        '
        Me.Label102.Location = New System.Drawing.Point(8, 112)
        Me.Label102.Name = "Label102"
        Me.Label102.Size = New System.Drawing.Size(78, 16)
        Me.Label102.TabIndex = 346
        Me.Label102.Text = "Delivery Zone:"
        '
        'txtDeliveryZone
        '
        Me.txtDeliveryZone.AcceptsReturn = True
        Me.txtDeliveryZone.AcceptsTab = True
        Me.txtDeliveryZone.BackColor = System.Drawing.SystemColors.Window
        Me.txtDeliveryZone.Location = New System.Drawing.Point(97, 108)
        Me.txtDeliveryZone.MaxLength = 15
        Me.txtDeliveryZone.Name = "txtDeliveryZone"
        Me.txtDeliveryZone.Size = New System.Drawing.Size(143, 20)
        Me.txtDeliveryZone.TabIndex = 345
        Me.txtDeliveryZone.TabStop = False
        Me.txtDeliveryZone.Tag = "SNSNSNSXX.WorkLineCotiza@Dsc"
        '
        'Label103
        '
        Me.Label103.Location = New System.Drawing.Point(245, 88)
        Me.Label103.Name = "Label103"
        Me.Label103.Size = New System.Drawing.Size(72, 16)
        Me.Label103.TabIndex = 344
        Me.Label103.Text = "Order Time:"
        '
        'txtOrderTime
        '
        Me.txtOrderTime.AcceptsReturn = True
        Me.txtOrderTime.AcceptsTab = True
        Me.txtOrderTime.BackColor = System.Drawing.SystemColors.Window
        Me.txtOrderTime.Location = New System.Drawing.Point(321, 84)
        Me.txtOrderTime.MaxLength = 15
        Me.txtOrderTime.Name = "txtOrderTime"
        Me.txtOrderTime.Size = New System.Drawing.Size(143, 20)
        Me.txtOrderTime.TabIndex = 343
        Me.txtOrderTime.TabStop = False
        Me.txtOrderTime.Tag = "SNSNSNSXX.WorkLineCotiza@Dsc"
        '
        'Label104
        '
        Me.Label104.Location = New System.Drawing.Point(8, 86)
        Me.Label104.Name = "Label104"
        Me.Label104.Size = New System.Drawing.Size(91, 16)
        Me.Label104.TabIndex = 342
        Me.Label104.Text = "Payment Method:"
        '
        'txtLocationID
        '
        Me.txtLocationID.AcceptsReturn = True
        Me.txtLocationID.AcceptsTab = True
        Me.txtLocationID.Location = New System.Drawing.Point(321, 57)
        Me.txtLocationID.MaxLength = 15
        Me.txtLocationID.Name = "txtLocationID"
        Me.txtLocationID.Size = New System.Drawing.Size(143, 20)
        Me.txtLocationID.TabIndex = 341
        Me.txtLocationID.Tag = "SNSNSNSXX.WorkLineCotiza@ITM"
        '
        'btnCloseViewer
        '
        Me.btnCloseViewer.Location = New System.Drawing.Point(393, 408)
        Me.btnCloseViewer.Name = "btnCloseViewer"
        Me.btnCloseViewer.Size = New System.Drawing.Size(71, 25)
        Me.btnCloseViewer.TabIndex = 339
        Me.btnCloseViewer.Text = "&Close"
        Me.btnCloseViewer.UseVisualStyleBackColor = True
        '
        'Label105
        '
        Me.Label105.Location = New System.Drawing.Point(8, 141)
        Me.Label105.Name = "Label105"
        Me.Label105.Size = New System.Drawing.Size(72, 16)
        Me.Label105.TabIndex = 338
        Me.Label105.Text = "Address : "
        '
        'Label106
        '
        Me.Label106.Location = New System.Drawing.Point(8, 59)
        Me.Label106.Name = "Label106"
        Me.Label106.Size = New System.Drawing.Size(72, 16)
        Me.Label106.TabIndex = 335
        Me.Label106.Text = "Order Type:"
        '
        'txtAddress
        '
        Me.txtAddress.AcceptsReturn = True
        Me.txtAddress.AcceptsTab = True
        Me.txtAddress.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtAddress.Location = New System.Drawing.Point(9, 160)
        Me.txtAddress.MaxLength = 254
        Me.txtAddress.Multiline = True
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtAddress.Size = New System.Drawing.Size(231, 68)
        Me.txtAddress.TabIndex = 330
        Me.txtAddress.Tag = "SNSNSNSXX.WorkLineCotiza@Ubica"
        '
        'txtOrderType
        '
        Me.txtOrderType.AcceptsReturn = True
        Me.txtOrderType.AcceptsTab = True
        Me.txtOrderType.Location = New System.Drawing.Point(97, 56)
        Me.txtOrderType.MaxLength = 15
        Me.txtOrderType.Name = "txtOrderType"
        Me.txtOrderType.Size = New System.Drawing.Size(143, 20)
        Me.txtOrderType.TabIndex = 324
        Me.txtOrderType.Tag = "SNSNSNSXX.WorkLineCotiza@ITM"
        '
        'Label107
        '
        Me.Label107.Location = New System.Drawing.Point(244, 60)
        Me.Label107.Name = "Label107"
        Me.Label107.Size = New System.Drawing.Size(88, 16)
        Me.Label107.TabIndex = 329
        Me.Label107.Text = "Location ID:"
        '
        'lblOrderInfo
        '
        Me.lblOrderInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOrderInfo.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblOrderInfo.Location = New System.Drawing.Point(8, 13)
        Me.lblOrderInfo.Name = "lblOrderInfo"
        Me.lblOrderInfo.Size = New System.Drawing.Size(119, 16)
        Me.lblOrderInfo.TabIndex = 321
        Me.lblOrderInfo.Text = "Order Informations:"
        '
        'tlpgrpOrderViewer
        '
        Me.tlpgrpOrderViewer.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.tlpgrpOrderViewer.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.tlpgrpOrderViewer.ColumnCount = 1
        Me.tlpgrpOrderViewer.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpgrpOrderViewer.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpgrpOrderViewer.Controls.Add(Me.grpOrderViewer, 0, 0)
        Me.tlpgrpOrderViewer.Location = New System.Drawing.Point(1205, 226)
        Me.tlpgrpOrderViewer.Name = "tlpgrpOrderViewer"
        Me.tlpgrpOrderViewer.RowCount = 1
        Me.tlpgrpOrderViewer.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.tlpgrpOrderViewer.Size = New System.Drawing.Size(487, 453)
        Me.tlpgrpOrderViewer.TabIndex = 424
        Me.tlpgrpOrderViewer.Visible = False
        '
        'tlpPanelReadyTime
        '
        Me.tlpPanelReadyTime.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.tlpPanelReadyTime.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.tlpPanelReadyTime.ColumnCount = 1
        Me.tlpPanelReadyTime.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpPanelReadyTime.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpPanelReadyTime.Controls.Add(Me.GroupBox22, 0, 0)
        Me.tlpPanelReadyTime.Location = New System.Drawing.Point(128, 1182)
        Me.tlpPanelReadyTime.Name = "tlpPanelReadyTime"
        Me.tlpPanelReadyTime.RowCount = 1
        Me.tlpPanelReadyTime.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.tlpPanelReadyTime.Size = New System.Drawing.Size(235, 165)
        Me.tlpPanelReadyTime.TabIndex = 425
        Me.tlpPanelReadyTime.Visible = False
        '
        'GroupBox22
        '
        Me.GroupBox22.BackColor = System.Drawing.SystemColors.Window
        Me.GroupBox22.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.GroupBox22.Controls.Add(Me.cmbLocationRdyTmCodeId)
        Me.GroupBox22.Controls.Add(Me.btnCloseRd)
        Me.GroupBox22.Controls.Add(Me.btnSaveRd)
        Me.GroupBox22.Controls.Add(Me.cmbLocationRdyTm)
        Me.GroupBox22.Controls.Add(Me.cmbLocationIdRdyTm)
        Me.GroupBox22.Controls.Add(Me.Label135)
        Me.GroupBox22.Controls.Add(Me.Label138)
        Me.GroupBox22.Controls.Add(Me.txtReadyTime)
        Me.GroupBox22.Controls.Add(Me.Label139)
        Me.GroupBox22.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.GroupBox22.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox22.Name = "GroupBox22"
        Me.GroupBox22.Padding = New System.Windows.Forms.Padding(5)
        Me.GroupBox22.Size = New System.Drawing.Size(223, 152)
        Me.GroupBox22.TabIndex = 342
        Me.GroupBox22.TabStop = False
        '
        'cmbLocationRdyTmCodeId
        '
        Me.cmbLocationRdyTmCodeId.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLocationRdyTmCodeId.Location = New System.Drawing.Point(69, 20)
        Me.cmbLocationRdyTmCodeId.Name = "cmbLocationRdyTmCodeId"
        Me.cmbLocationRdyTmCodeId.Size = New System.Drawing.Size(62, 21)
        Me.cmbLocationRdyTmCodeId.TabIndex = 430
        Me.cmbLocationRdyTmCodeId.Visible = False
        '
        'btnCloseRd
        '
        Me.btnCloseRd.Location = New System.Drawing.Point(157, 98)
        Me.btnCloseRd.Name = "btnCloseRd"
        Me.btnCloseRd.Size = New System.Drawing.Size(55, 30)
        Me.btnCloseRd.TabIndex = 429
        Me.btnCloseRd.Text = "Close"
        Me.btnCloseRd.UseVisualStyleBackColor = True
        '
        'btnSaveRd
        '
        Me.btnSaveRd.Location = New System.Drawing.Point(96, 98)
        Me.btnSaveRd.Name = "btnSaveRd"
        Me.btnSaveRd.Size = New System.Drawing.Size(55, 30)
        Me.btnSaveRd.TabIndex = 428
        Me.btnSaveRd.Text = "Save"
        Me.btnSaveRd.UseVisualStyleBackColor = True
        '
        'cmbLocationRdyTm
        '
        Me.cmbLocationRdyTm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLocationRdyTm.Location = New System.Drawing.Point(7, 59)
        Me.cmbLocationRdyTm.Name = "cmbLocationRdyTm"
        Me.cmbLocationRdyTm.Size = New System.Drawing.Size(205, 21)
        Me.cmbLocationRdyTm.TabIndex = 427
        '
        'cmbLocationIdRdyTm
        '
        Me.cmbLocationIdRdyTm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLocationIdRdyTm.Location = New System.Drawing.Point(132, 13)
        Me.cmbLocationIdRdyTm.Name = "cmbLocationIdRdyTm"
        Me.cmbLocationIdRdyTm.Size = New System.Drawing.Size(62, 21)
        Me.cmbLocationIdRdyTm.TabIndex = 426
        Me.cmbLocationIdRdyTm.Visible = False
        '
        'Label135
        '
        Me.Label135.Location = New System.Drawing.Point(7, 41)
        Me.Label135.Name = "Label135"
        Me.Label135.Size = New System.Drawing.Size(72, 16)
        Me.Label135.TabIndex = 338
        Me.Label135.Text = "Location : "
        '
        'Label138
        '
        Me.Label138.Location = New System.Drawing.Point(6, 86)
        Me.Label138.Name = "Label138"
        Me.Label138.Size = New System.Drawing.Size(72, 16)
        Me.Label138.TabIndex = 335
        Me.Label138.Text = "Time :"
        '
        'txtReadyTime
        '
        Me.txtReadyTime.AcceptsReturn = True
        Me.txtReadyTime.AcceptsTab = True
        Me.txtReadyTime.Location = New System.Drawing.Point(8, 104)
        Me.txtReadyTime.MaxLength = 15
        Me.txtReadyTime.Name = "txtReadyTime"
        Me.txtReadyTime.Size = New System.Drawing.Size(77, 20)
        Me.txtReadyTime.TabIndex = 324
        Me.txtReadyTime.Tag = "SNSNSNSXX.WorkLineCotiza@ITM"
        '
        'Label139
        '
        Me.Label139.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label139.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label139.Location = New System.Drawing.Point(8, 18)
        Me.Label139.Name = "Label139"
        Me.Label139.Size = New System.Drawing.Size(204, 16)
        Me.Label139.TabIndex = 321
        Me.Label139.Text = "Ready Time:"
        '
        'tlpPanelBreakTime
        '
        Me.tlpPanelBreakTime.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.tlpPanelBreakTime.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.tlpPanelBreakTime.ColumnCount = 1
        Me.tlpPanelBreakTime.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpPanelBreakTime.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpPanelBreakTime.Controls.Add(Me.GroupBox28, 0, 0)
        Me.tlpPanelBreakTime.Location = New System.Drawing.Point(1073, 284)
        Me.tlpPanelBreakTime.Name = "tlpPanelBreakTime"
        Me.tlpPanelBreakTime.RowCount = 1
        Me.tlpPanelBreakTime.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.tlpPanelBreakTime.Size = New System.Drawing.Size(235, 165)
        Me.tlpPanelBreakTime.TabIndex = 426
        Me.tlpPanelBreakTime.Visible = False
        '
        'GroupBox28
        '
        Me.GroupBox28.BackColor = System.Drawing.SystemColors.Window
        Me.GroupBox28.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.GroupBox28.Controls.Add(Me.bnCloseBk)
        Me.GroupBox28.Controls.Add(Me.btnSaveBk)
        Me.GroupBox28.Controls.Add(Me.cmbUserBrkTm)
        Me.GroupBox28.Controls.Add(Me.cmbUserIDBrkTm)
        Me.GroupBox28.Controls.Add(Me.Label136)
        Me.GroupBox28.Controls.Add(Me.Label152)
        Me.GroupBox28.Controls.Add(Me.txtBreakTime)
        Me.GroupBox28.Controls.Add(Me.Label153)
        Me.GroupBox28.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.GroupBox28.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox28.Name = "GroupBox28"
        Me.GroupBox28.Padding = New System.Windows.Forms.Padding(5)
        Me.GroupBox28.Size = New System.Drawing.Size(223, 152)
        Me.GroupBox28.TabIndex = 342
        Me.GroupBox28.TabStop = False
        '
        'bnCloseBk
        '
        Me.bnCloseBk.Location = New System.Drawing.Point(157, 98)
        Me.bnCloseBk.Name = "bnCloseBk"
        Me.bnCloseBk.Size = New System.Drawing.Size(55, 30)
        Me.bnCloseBk.TabIndex = 429
        Me.bnCloseBk.Text = "Close"
        Me.bnCloseBk.UseVisualStyleBackColor = True
        '
        'btnSaveBk
        '
        Me.btnSaveBk.Location = New System.Drawing.Point(96, 98)
        Me.btnSaveBk.Name = "btnSaveBk"
        Me.btnSaveBk.Size = New System.Drawing.Size(55, 30)
        Me.btnSaveBk.TabIndex = 428
        Me.btnSaveBk.Text = "Save"
        Me.btnSaveBk.UseVisualStyleBackColor = True
        '
        'cmbUserBrkTm
        '
        Me.cmbUserBrkTm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUserBrkTm.Location = New System.Drawing.Point(7, 59)
        Me.cmbUserBrkTm.Name = "cmbUserBrkTm"
        Me.cmbUserBrkTm.Size = New System.Drawing.Size(205, 21)
        Me.cmbUserBrkTm.TabIndex = 427
        '
        'cmbUserIDBrkTm
        '
        Me.cmbUserIDBrkTm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUserIDBrkTm.Location = New System.Drawing.Point(132, 13)
        Me.cmbUserIDBrkTm.Name = "cmbUserIDBrkTm"
        Me.cmbUserIDBrkTm.Size = New System.Drawing.Size(62, 21)
        Me.cmbUserIDBrkTm.TabIndex = 426
        Me.cmbUserIDBrkTm.Visible = False
        '
        'Label136
        '
        Me.Label136.Location = New System.Drawing.Point(7, 41)
        Me.Label136.Name = "Label136"
        Me.Label136.Size = New System.Drawing.Size(72, 16)
        Me.Label136.TabIndex = 338
        Me.Label136.Text = "User : "
        '
        'Label152
        '
        Me.Label152.Location = New System.Drawing.Point(6, 86)
        Me.Label152.Name = "Label152"
        Me.Label152.Size = New System.Drawing.Size(72, 16)
        Me.Label152.TabIndex = 335
        Me.Label152.Text = "Time :"
        '
        'txtBreakTime
        '
        Me.txtBreakTime.AcceptsReturn = True
        Me.txtBreakTime.AcceptsTab = True
        Me.txtBreakTime.Location = New System.Drawing.Point(8, 104)
        Me.txtBreakTime.MaxLength = 15
        Me.txtBreakTime.Name = "txtBreakTime"
        Me.txtBreakTime.Size = New System.Drawing.Size(77, 20)
        Me.txtBreakTime.TabIndex = 324
        Me.txtBreakTime.Tag = "SNSNSNSXX.WorkLineCotiza@ITM"
        '
        'Label153
        '
        Me.Label153.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label153.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label153.Location = New System.Drawing.Point(8, 18)
        Me.Label153.Name = "Label153"
        Me.Label153.Size = New System.Drawing.Size(204, 16)
        Me.Label153.TabIndex = 321
        Me.Label153.Text = "Break Time:"
        '
        'tlpPanelLocationOutofSales
        '
        Me.tlpPanelLocationOutofSales.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.tlpPanelLocationOutofSales.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.tlpPanelLocationOutofSales.ColumnCount = 1
        Me.tlpPanelLocationOutofSales.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpPanelLocationOutofSales.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpPanelLocationOutofSales.Controls.Add(Me.GroupBox29, 0, 0)
        Me.tlpPanelLocationOutofSales.Location = New System.Drawing.Point(396, 186)
        Me.tlpPanelLocationOutofSales.Name = "tlpPanelLocationOutofSales"
        Me.tlpPanelLocationOutofSales.RowCount = 1
        Me.tlpPanelLocationOutofSales.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.tlpPanelLocationOutofSales.Size = New System.Drawing.Size(235, 165)
        Me.tlpPanelLocationOutofSales.TabIndex = 427
        Me.tlpPanelLocationOutofSales.Visible = False
        '
        'GroupBox29
        '
        Me.GroupBox29.BackColor = System.Drawing.SystemColors.Window
        Me.GroupBox29.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.GroupBox29.Controls.Add(Me.btnLocationOnSales)
        Me.GroupBox29.Controls.Add(Me.btnCloseLocationOut)
        Me.GroupBox29.Controls.Add(Me.btnLocationOutofSales)
        Me.GroupBox29.Controls.Add(Me.cmbLocationOutOfSales)
        Me.GroupBox29.Controls.Add(Me.cmbLocationIDOutOfSales)
        Me.GroupBox29.Controls.Add(Me.Label116)
        Me.GroupBox29.Controls.Add(Me.Label157)
        Me.GroupBox29.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.GroupBox29.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox29.Name = "GroupBox29"
        Me.GroupBox29.Padding = New System.Windows.Forms.Padding(5)
        Me.GroupBox29.Size = New System.Drawing.Size(223, 152)
        Me.GroupBox29.TabIndex = 342
        Me.GroupBox29.TabStop = False
        '
        'btnLocationOnSales
        '
        Me.btnLocationOnSales.Location = New System.Drawing.Point(79, 97)
        Me.btnLocationOnSales.Name = "btnLocationOnSales"
        Me.btnLocationOnSales.Size = New System.Drawing.Size(72, 30)
        Me.btnLocationOnSales.TabIndex = 430
        Me.btnLocationOnSales.Text = "On sales"
        Me.btnLocationOnSales.UseVisualStyleBackColor = True
        '
        'btnCloseLocationOut
        '
        Me.btnCloseLocationOut.Location = New System.Drawing.Point(156, 98)
        Me.btnCloseLocationOut.Name = "btnCloseLocationOut"
        Me.btnCloseLocationOut.Size = New System.Drawing.Size(55, 30)
        Me.btnCloseLocationOut.TabIndex = 429
        Me.btnCloseLocationOut.Text = "Close"
        Me.btnCloseLocationOut.UseVisualStyleBackColor = True
        '
        'btnLocationOutofSales
        '
        Me.btnLocationOutofSales.Location = New System.Drawing.Point(7, 96)
        Me.btnLocationOutofSales.Name = "btnLocationOutofSales"
        Me.btnLocationOutofSales.Size = New System.Drawing.Size(72, 30)
        Me.btnLocationOutofSales.TabIndex = 428
        Me.btnLocationOutofSales.Text = "Out of sales"
        Me.btnLocationOutofSales.UseVisualStyleBackColor = True
        '
        'cmbLocationOutOfSales
        '
        Me.cmbLocationOutOfSales.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLocationOutOfSales.Location = New System.Drawing.Point(7, 59)
        Me.cmbLocationOutOfSales.Name = "cmbLocationOutOfSales"
        Me.cmbLocationOutOfSales.Size = New System.Drawing.Size(205, 21)
        Me.cmbLocationOutOfSales.TabIndex = 427
        '
        'cmbLocationIDOutOfSales
        '
        Me.cmbLocationIDOutOfSales.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLocationIDOutOfSales.Location = New System.Drawing.Point(143, 13)
        Me.cmbLocationIDOutOfSales.Name = "cmbLocationIDOutOfSales"
        Me.cmbLocationIDOutOfSales.Size = New System.Drawing.Size(62, 21)
        Me.cmbLocationIDOutOfSales.TabIndex = 426
        Me.cmbLocationIDOutOfSales.Visible = False
        '
        'Label116
        '
        Me.Label116.Location = New System.Drawing.Point(7, 41)
        Me.Label116.Name = "Label116"
        Me.Label116.Size = New System.Drawing.Size(72, 16)
        Me.Label116.TabIndex = 338
        Me.Label116.Text = "Location : "
        '
        'Label157
        '
        Me.Label157.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label157.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label157.Location = New System.Drawing.Point(8, 18)
        Me.Label157.Name = "Label157"
        Me.Label157.Size = New System.Drawing.Size(204, 16)
        Me.Label157.TabIndex = 321
        Me.Label157.Text = "Location out of sales:"
        '
        'tlpComplainList
        '
        Me.tlpComplainList.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.tlpComplainList.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.tlpComplainList.ColumnCount = 1
        Me.tlpComplainList.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpComplainList.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpComplainList.Controls.Add(Me.Panel37, 0, 0)
        Me.tlpComplainList.Location = New System.Drawing.Point(1100, 438)
        Me.tlpComplainList.Name = "tlpComplainList"
        Me.tlpComplainList.RowCount = 1
        Me.tlpComplainList.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.tlpComplainList.Size = New System.Drawing.Size(289, 287)
        Me.tlpComplainList.TabIndex = 428
        Me.tlpComplainList.Visible = False
        '
        'Panel37
        '
        Me.Panel37.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Panel37.Controls.Add(Me.btnDeleteComplain)
        Me.Panel37.Controls.Add(Me.btnNewComplain)
        Me.Panel37.Controls.Add(Me.lstComplainIDList)
        Me.Panel37.Controls.Add(Me.Panel42)
        Me.Panel37.Controls.Add(Me.btnClose)
        Me.Panel37.Controls.Add(Me.Label159)
        Me.Panel37.Controls.Add(Me.btnSave)
        Me.Panel37.Controls.Add(Me.TableLayoutPanel13)
        Me.Panel37.Location = New System.Drawing.Point(6, 6)
        Me.Panel37.Name = "Panel37"
        Me.Panel37.Size = New System.Drawing.Size(277, 275)
        Me.Panel37.TabIndex = 0
        '
        'btnDeleteComplain
        '
        Me.btnDeleteComplain.Location = New System.Drawing.Point(219, 78)
        Me.btnDeleteComplain.Name = "btnDeleteComplain"
        Me.btnDeleteComplain.Size = New System.Drawing.Size(55, 30)
        Me.btnDeleteComplain.TabIndex = 394
        Me.btnDeleteComplain.Text = "Delete"
        Me.btnDeleteComplain.UseVisualStyleBackColor = True
        '
        'btnNewComplain
        '
        Me.btnNewComplain.Location = New System.Drawing.Point(219, 7)
        Me.btnNewComplain.Name = "btnNewComplain"
        Me.btnNewComplain.Size = New System.Drawing.Size(55, 30)
        Me.btnNewComplain.TabIndex = 393
        Me.btnNewComplain.Text = "New"
        Me.btnNewComplain.UseVisualStyleBackColor = True
        '
        'lstComplainIDList
        '
        Me.lstComplainIDList.FormattingEnabled = True
        Me.lstComplainIDList.IntegralHeight = False
        Me.lstComplainIDList.Location = New System.Drawing.Point(227, 144)
        Me.lstComplainIDList.Name = "lstComplainIDList"
        Me.lstComplainIDList.Size = New System.Drawing.Size(41, 84)
        Me.lstComplainIDList.TabIndex = 392
        Me.lstComplainIDList.Visible = False
        '
        'Panel42
        '
        Me.Panel42.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel42.Controls.Add(Me.txtNewComplain)
        Me.Panel42.Location = New System.Drawing.Point(4, 228)
        Me.Panel42.Name = "Panel42"
    End Sub

End Class
