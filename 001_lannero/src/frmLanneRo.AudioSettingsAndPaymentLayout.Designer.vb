Partial Class frmLanneRo
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart8()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLanneRo))
        '
        'cmbDispositionQ
        '
        Me.cmbDispositionQ.Location = New System.Drawing.Point(61, 75)
        Me.cmbDispositionQ.Name = "cmbDispositionQ"
        Me.cmbDispositionQ.Size = New System.Drawing.Size(177, 21)
        Me.cmbDispositionQ.TabIndex = 392
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(3, 74)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(62, 16)
        Me.Label5.TabIndex = 391
        Me.Label5.Text = "Status :"
        '
        'cmbQueueList
        '
        Me.cmbQueueList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbQueueList.Location = New System.Drawing.Point(61, 19)
        Me.cmbQueueList.Name = "cmbQueueList"
        Me.cmbQueueList.Size = New System.Drawing.Size(177, 21)
        Me.cmbQueueList.TabIndex = 383
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(400, 51)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(68, 16)
        Me.Label7.TabIndex = 389
        Me.Label7.Text = "Time To:"
        '
        'dtpEndTimeQ
        '
        Me.dtpEndTimeQ.Enabled = False
        Me.dtpEndTimeQ.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpEndTimeQ.Location = New System.Drawing.Point(403, 68)
        Me.dtpEndTimeQ.Name = "dtpEndTimeQ"
        Me.dtpEndTimeQ.Size = New System.Drawing.Size(136, 20)
        Me.dtpEndTimeQ.TabIndex = 388
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(400, 8)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(68, 16)
        Me.Label22.TabIndex = 387
        Me.Label22.Text = "Time From:"
        '
        'dtpInitTimeQ
        '
        Me.dtpInitTimeQ.Enabled = False
        Me.dtpInitTimeQ.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpInitTimeQ.Location = New System.Drawing.Point(403, 25)
        Me.dtpInitTimeQ.Name = "dtpInitTimeQ"
        Me.dtpInitTimeQ.Size = New System.Drawing.Size(136, 20)
        Me.dtpInitTimeQ.TabIndex = 386
        '
        'Label43
        '
        Me.Label43.Location = New System.Drawing.Point(251, 51)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(117, 16)
        Me.Label43.TabIndex = 385
        Me.Label43.Text = "Date To:"
        '
        'dtpEndDateQ
        '
        Me.dtpEndDateQ.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpEndDateQ.Location = New System.Drawing.Point(254, 68)
        Me.dtpEndDateQ.Name = "dtpEndDateQ"
        Me.dtpEndDateQ.Size = New System.Drawing.Size(143, 20)
        Me.dtpEndDateQ.TabIndex = 384
        '
        'cmbUserFilterQ
        '
        Me.cmbUserFilterQ.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUserFilterQ.Location = New System.Drawing.Point(61, 46)
        Me.cmbUserFilterQ.Name = "cmbUserFilterQ"
        Me.cmbUserFilterQ.Size = New System.Drawing.Size(177, 21)
        Me.cmbUserFilterQ.TabIndex = 18
        '
        'Label45
        '
        Me.Label45.Location = New System.Drawing.Point(3, 19)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(62, 16)
        Me.Label45.TabIndex = 382
        Me.Label45.Text = "Queue :"
        '
        'chkusedatetimeQ
        '
        Me.chkusedatetimeQ.Location = New System.Drawing.Point(469, 6)
        Me.chkusedatetimeQ.Name = "chkusedatetimeQ"
        Me.chkusedatetimeQ.Size = New System.Drawing.Size(70, 16)
        Me.chkusedatetimeQ.TabIndex = 378
        Me.chkusedatetimeQ.Text = "Use time"
        '
        'Label46
        '
        Me.Label46.Location = New System.Drawing.Point(251, 8)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(117, 16)
        Me.Label46.TabIndex = 376
        Me.Label46.Text = "Date From:"
        '
        'dtpInitDateQ
        '
        Me.dtpInitDateQ.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpInitDateQ.Location = New System.Drawing.Point(254, 25)
        Me.dtpInitDateQ.Name = "dtpInitDateQ"
        Me.dtpInitDateQ.Size = New System.Drawing.Size(143, 20)
        Me.dtpInitDateQ.TabIndex = 375
        '
        'cmdFilterCallsQ
        '
        Me.cmdFilterCallsQ.Image = CType(resources.GetObject("cmdFilterCallsQ.Image"), System.Drawing.Image)
        Me.cmdFilterCallsQ.Location = New System.Drawing.Point(551, 27)
        Me.cmdFilterCallsQ.Name = "cmdFilterCallsQ"
        Me.cmdFilterCallsQ.Size = New System.Drawing.Size(58, 67)
        Me.cmdFilterCallsQ.TabIndex = 373
        Me.cmdFilterCallsQ.UseVisualStyleBackColor = True
        '
        'Label51
        '
        Me.Label51.Location = New System.Drawing.Point(3, 47)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(56, 16)
        Me.Label51.TabIndex = 17
        Me.Label51.Text = "User :"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.btnStopAutoDialer)
        Me.GroupBox7.Controls.Add(Me.btnStartAutoDial)
        Me.GroupBox7.Controls.Add(Me.chkAutoSearchQ)
        Me.GroupBox7.Controls.Add(Me.chkUseFilterQ)
        Me.GroupBox7.Controls.Add(Me.btnFindQ)
        Me.GroupBox7.Controls.Add(Me.Label56)
        Me.GroupBox7.Controls.Add(Me.cmbSearchParamsQ)
        Me.GroupBox7.Controls.Add(Me.Label57)
        Me.GroupBox7.Controls.Add(Me.cmbSearchByQ)
        Me.GroupBox7.Location = New System.Drawing.Point(622, 7)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(340, 106)
        Me.GroupBox7.TabIndex = 328
        Me.GroupBox7.TabStop = False
        '
        'btnStopAutoDialer
        '
        Me.btnStopAutoDialer.Image = My.Resources.Resources.Task_list_page
        Me.btnStopAutoDialer.Location = New System.Drawing.Point(270, 21)
        Me.btnStopAutoDialer.Name = "btnStopAutoDialer"
        Me.btnStopAutoDialer.Size = New System.Drawing.Size(58, 67)
        Me.btnStopAutoDialer.TabIndex = 378
        Me.btnStopAutoDialer.UseVisualStyleBackColor = True
        '
        'btnStartAutoDial
        '
        Me.btnStartAutoDial.Image = My.Resources.Resources.Phone_number1
        Me.btnStartAutoDial.Location = New System.Drawing.Point(211, 21)
        Me.btnStartAutoDial.Name = "btnStartAutoDial"
        Me.btnStartAutoDial.Size = New System.Drawing.Size(58, 67)
        Me.btnStartAutoDial.TabIndex = 377
        Me.btnStartAutoDial.UseVisualStyleBackColor = True
        '
        'chkAutoSearchQ
        '
        Me.chkAutoSearchQ.Location = New System.Drawing.Point(67, 5)
        Me.chkAutoSearchQ.Name = "chkAutoSearchQ"
        Me.chkAutoSearchQ.Size = New System.Drawing.Size(88, 16)
        Me.chkAutoSearchQ.TabIndex = 375
        Me.chkAutoSearchQ.Text = "Auto Search"
        Me.chkAutoSearchQ.Visible = False
        '
        'chkUseFilterQ
        '
        Me.chkUseFilterQ.Checked = True
        Me.chkUseFilterQ.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUseFilterQ.Location = New System.Drawing.Point(2, 86)
        Me.chkUseFilterQ.Name = "chkUseFilterQ"
        Me.chkUseFilterQ.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkUseFilterQ.Size = New System.Drawing.Size(70, 16)
        Me.chkUseFilterQ.TabIndex = 374
        Me.chkUseFilterQ.Text = "Use filter"
        Me.chkUseFilterQ.Visible = False
        '
        'btnFindQ
        '
        Me.btnFindQ.Image = CType(resources.GetObject("btnFindQ.Image"), System.Drawing.Image)
        Me.btnFindQ.Location = New System.Drawing.Point(152, 21)
        Me.btnFindQ.Name = "btnFindQ"
        Me.btnFindQ.Size = New System.Drawing.Size(58, 67)
        Me.btnFindQ.TabIndex = 372
        Me.btnFindQ.UseVisualStyleBackColor = True
        '
        'Label56
        '
        Me.Label56.Location = New System.Drawing.Point(6, 51)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(84, 16)
        Me.Label56.TabIndex = 22
        Me.Label56.Text = "Parameter"
        '
        'cmbSearchParamsQ
        '
        Me.cmbSearchParamsQ.Location = New System.Drawing.Point(8, 67)
        Me.cmbSearchParamsQ.Name = "cmbSearchParamsQ"
        Me.cmbSearchParamsQ.Size = New System.Drawing.Size(140, 21)
        Me.cmbSearchParamsQ.TabIndex = 21
        '
        'Label57
        '
        Me.Label57.Location = New System.Drawing.Point(4, 10)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(144, 16)
        Me.Label57.TabIndex = 17
        Me.Label57.Text = "Search by"
        '
        'cmbSearchByQ
        '
        Me.cmbSearchByQ.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSearchByQ.Location = New System.Drawing.Point(7, 26)
        Me.cmbSearchByQ.Name = "cmbSearchByQ"
        Me.cmbSearchByQ.Size = New System.Drawing.Size(141, 21)
        Me.cmbSearchByQ.TabIndex = 18
        '
        'TabPage15
        '
        Me.TabPage15.Controls.Add(Me.ToolStrip)
        Me.TabPage15.Controls.Add(Me.ToolStripContainer)
        Me.TabPage15.Location = New System.Drawing.Point(4, 22)
        Me.TabPage15.Name = "TabPage15"
        Me.TabPage15.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage15.Size = New System.Drawing.Size(951, 317)
        Me.TabPage15.TabIndex = 7
        Me.TabPage15.Text = "Web navigator"
        Me.TabPage15.UseVisualStyleBackColor = True
        '
        'ToolStrip
        '
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BackToolStripButton, Me.ForwardToolStripButton, Me.RefreshToolStripButton, Me.ToolStripSeparator13, Me.ToolStripLabel13, Me.cboAddress, Me.ToolStripSeparator14, Me.ToolStripLabel14, Me.tsttxtUrlAddress, Me.tstbuttonStop})
        Me.ToolStrip.Location = New System.Drawing.Point(3, 3)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Size = New System.Drawing.Size(945, 25)
        Me.ToolStrip.TabIndex = 0
        Me.ToolStrip.Text = "ToolStrip1"
        '
        'BackToolStripButton
        '
        Me.BackToolStripButton.Image = CType(resources.GetObject("BackToolStripButton.Image"), System.Drawing.Image)
        Me.BackToolStripButton.ImageTransparentColor = System.Drawing.Color.Black
        Me.BackToolStripButton.Name = "BackToolStripButton"
        Me.BackToolStripButton.Size = New System.Drawing.Size(52, 22)
        Me.BackToolStripButton.Text = "Back"
        Me.BackToolStripButton.ToolTipText = "Back to the previous item"
        '
        'ForwardToolStripButton
        '
        Me.ForwardToolStripButton.Image = CType(resources.GetObject("ForwardToolStripButton.Image"), System.Drawing.Image)
        Me.ForwardToolStripButton.ImageTransparentColor = System.Drawing.Color.Black
        Me.ForwardToolStripButton.Name = "ForwardToolStripButton"
        Me.ForwardToolStripButton.Size = New System.Drawing.Size(70, 22)
        Me.ForwardToolStripButton.Text = "Forward"
        Me.ForwardToolStripButton.ToolTipText = "Move forward to the next item"
        '
        'RefreshToolStripButton
        '
        Me.RefreshToolStripButton.Image = CType(resources.GetObject("RefreshToolStripButton.Image"), System.Drawing.Image)
        Me.RefreshToolStripButton.ImageTransparentColor = System.Drawing.Color.Black
        Me.RefreshToolStripButton.Name = "RefreshToolStripButton"
        Me.RefreshToolStripButton.Size = New System.Drawing.Size(66, 22)
        Me.RefreshToolStripButton.Text = "Refresh"
        Me.RefreshToolStripButton.ToolTipText = "Refresh Browser"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripLabel13
        '
        Me.ToolStripLabel13.Name = "ToolStripLabel13"
        Me.ToolStripLabel13.Size = New System.Drawing.Size(41, 22)
        Me.ToolStripLabel13.Text = "Select:"
        '
        'cboAddress
        '
        Me.cboAddress.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAddress.Name = "cboAddress"
        Me.cboAddress.Size = New System.Drawing.Size(160, 25)
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripLabel14
        '
        Me.ToolStripLabel14.Name = "ToolStripLabel14"
        Me.ToolStripLabel14.Size = New System.Drawing.Size(52, 22)
        Me.ToolStripLabel14.Text = "Address:"
        '
        'tsttxtUrlAddress
        '
        Me.tsttxtUrlAddress.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tsttxtUrlAddress.Name = "tsttxtUrlAddress"
        Me.tsttxtUrlAddress.Size = New System.Drawing.Size(140, 25)
        '
        'tstbuttonStop
        '
        Me.tstbuttonStop.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tstbuttonStop.Image = CType(resources.GetObject("tstbuttonStop.Image"), System.Drawing.Image)
        Me.tstbuttonStop.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tstbuttonStop.Name = "tstbuttonStop"
        Me.tstbuttonStop.Size = New System.Drawing.Size(23, 22)
        Me.tstbuttonStop.Text = "Stop"
        '
        'ToolStripContainer
        '
        '
        'ToolStripContainer.BottomToolStripPanel
        '
        Me.ToolStripContainer.BottomToolStripPanel.Controls.Add(Me.StatusStrip)
        '
        'ToolStripContainer.ContentPanel
        '
        Me.ToolStripContainer.ContentPanel.Controls.Add(Me.WebBrowserStatus)
        Me.ToolStripContainer.ContentPanel.Size = New System.Drawing.Size(963, 271)
        Me.ToolStripContainer.Location = New System.Drawing.Point(3, 26)
        Me.ToolStripContainer.Name = "ToolStripContainer"
        Me.ToolStripContainer.Size = New System.Drawing.Size(963, 318)
        Me.ToolStripContainer.TabIndex = 9
        Me.ToolStripContainer.Text = "ToolStripContainer1"
        '
        'StatusStrip
        '
        Me.StatusStrip.Dock = System.Windows.Forms.DockStyle.None
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 0)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(963, 22)
        Me.StatusStrip.TabIndex = 6
        Me.StatusStrip.Text = "StatusStrip"
        '
        'ToolStripStatusLabel
        '
        Me.ToolStripStatusLabel.Name = "ToolStripStatusLabel"
        Me.ToolStripStatusLabel.Size = New System.Drawing.Size(0, 17)
        '
        'WebBrowserStatus
        '
        Me.WebBrowserStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebBrowserStatus.Location = New System.Drawing.Point(0, 0)
        Me.WebBrowserStatus.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowserStatus.Name = "WebBrowserStatus"
        Me.WebBrowserStatus.Size = New System.Drawing.Size(963, 271)
        Me.WebBrowserStatus.TabIndex = 0
        '
        'tstoptPeymentType
        '
        Me.tstoptPeymentType.AutoSize = False
        Me.tstoptPeymentType.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.tstoptPeymentType.CanOverflow = False
        Me.tstoptPeymentType.Dock = System.Windows.Forms.DockStyle.None
        Me.tstoptPeymentType.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbCreditCard, Me.tsbCash, Me.tsbeCheck, Me.tstLabelPaymentProgress, Me.tstBtnShowTokens, Me.tstLabelBPToken})
        Me.tstoptPeymentType.Location = New System.Drawing.Point(4, 32)
        Me.tstoptPeymentType.Name = "tstoptPeymentType"
        Me.tstoptPeymentType.Size = New System.Drawing.Size(466, 35)
        Me.tstoptPeymentType.TabIndex = 413
        Me.tstoptPeymentType.Tag = "0"
        '
        'tsbCreditCard
        '
        Me.tsbCreditCard.Checked = True
        Me.tsbCreditCard.CheckOnClick = True
        Me.tsbCreditCard.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsbCreditCard.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbCreditCard.Image = CType(resources.GetObject("tsbCreditCard.Image"), System.Drawing.Image)
        Me.tsbCreditCard.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCreditCard.Name = "tsbCreditCard"
        Me.tsbCreditCard.Size = New System.Drawing.Size(68, 32)
        Me.tsbCreditCard.Tag = "0"
        Me.tsbCreditCard.Text = "CreditCard"
        '
        'tsbCash
        '
        Me.tsbCash.CheckOnClick = True
        Me.tsbCash.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbCash.Image = CType(resources.GetObject("tsbCash.Image"), System.Drawing.Image)
        Me.tsbCash.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCash.Name = "tsbCash"
        Me.tsbCash.Size = New System.Drawing.Size(42, 32)
        Me.tsbCash.Tag = "1"
        Me.tsbCash.Text = "C.O.D"
        '
        'tsbeCheck
        '
        Me.tsbeCheck.CheckOnClick = True
        Me.tsbeCheck.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbeCheck.Image = CType(resources.GetObject("tsbeCheck.Image"), System.Drawing.Image)
        Me.tsbeCheck.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbeCheck.Name = "tsbeCheck"
        Me.tsbeCheck.Size = New System.Drawing.Size(50, 32)
        Me.tsbeCheck.Tag = "2"
        Me.tsbeCheck.Text = "eCheck"
        '
        'tstLabelPaymentProgress
        '
        Me.tstLabelPaymentProgress.Name = "tstLabelPaymentProgress"
        Me.tstLabelPaymentProgress.Size = New System.Drawing.Size(0, 32)
        '
        'tstBtnShowTokens
        '
        Me.tstBtnShowTokens.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tstBtnShowTokens.Image = My.Resources.Resources.Search
        Me.tstBtnShowTokens.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tstBtnShowTokens.Name = "tstBtnShowTokens"
        Me.tstBtnShowTokens.Size = New System.Drawing.Size(23, 32)
        Me.tstBtnShowTokens.Text = "ToolStripButton4"
        '
        'tstLabelBPToken
        '
        Me.tstLabelBPToken.Name = "tstLabelBPToken"
        Me.tstLabelBPToken.Size = New System.Drawing.Size(0, 32)
        '
        'txtOrderNote1Delivery
        '
        Me.txtOrderNote1Delivery.Location = New System.Drawing.Point(6, 37)
        Me.txtOrderNote1Delivery.MaxLength = 60
        Me.txtOrderNote1Delivery.Multiline = True
        Me.txtOrderNote1Delivery.Name = "txtOrderNote1Delivery"
        Me.txtOrderNote1Delivery.Size = New System.Drawing.Size(90, 21)
        Me.txtOrderNote1Delivery.TabIndex = 384
        '
        'txtOrderNote2Order
        '
        Me.txtOrderNote2Order.Location = New System.Drawing.Point(104, 38)
        Me.txtOrderNote2Order.MaxLength = 60
        Me.txtOrderNote2Order.Multiline = True
        Me.txtOrderNote2Order.Name = "txtOrderNote2Order"
        Me.txtOrderNote2Order.Size = New System.Drawing.Size(62, 21)
        Me.txtOrderNote2Order.TabIndex = 387
        '
        'btnMenu6ProductNote
        '
        Me.btnMenu6ProductNote.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnMenu6ProductNote.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnMenu6ProductNote.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnMenu6ProductNote.FlatAppearance.BorderSize = 0
        Me.btnMenu6ProductNote.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMenu6ProductNote.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMenu6ProductNote.Location = New System.Drawing.Point(0, 0)
        Me.btnMenu6ProductNote.Name = "btnMenu6ProductNote"
        Me.btnMenu6ProductNote.Size = New System.Drawing.Size(303, 27)
        Me.btnMenu6ProductNote.TabIndex = 382
        Me.btnMenu6ProductNote.Text = "Ok"
        Me.btnMenu6ProductNote.UseVisualStyleBackColor = True
        '
        'txtOrderNote0Products
        '
        Me.txtOrderNote0Products.Location = New System.Drawing.Point(1, 4)
        Me.txtOrderNote0Products.Multiline = True
        Me.txtOrderNote0Products.Name = "txtOrderNote0Products"
        Me.txtOrderNote0Products.Size = New System.Drawing.Size(299, 19)
        Me.txtOrderNote0Products.TabIndex = 234
        '
        'btnMenu1Payment
        '
        Me.btnMenu1Payment.BackColor = System.Drawing.Color.LightBlue
        Me.btnMenu1Payment.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnMenu1Payment.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnMenu1Payment.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnMenu1Payment.FlatAppearance.BorderSize = 0
        Me.btnMenu1Payment.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMenu1Payment.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMenu1Payment.Location = New System.Drawing.Point(3, 3)
        Me.btnMenu1Payment.Name = "btnMenu1Payment"
        Me.btnMenu1Payment.Size = New System.Drawing.Size(347, 27)
        Me.btnMenu1Payment.TabIndex = 383
        Me.btnMenu1Payment.Text = "Payment"
        Me.btnMenu1Payment.UseVisualStyleBackColor = False
        '
        'txtNote
        '
        Me.txtNote.Location = New System.Drawing.Point(174, 715)
        Me.txtNote.Multiline = True
        Me.txtNote.Name = "txtNote"
        Me.txtNote.Size = New System.Drawing.Size(46, 19)
        Me.txtNote.TabIndex = 227
        Me.txtNote.Visible = False
        '
        'txtEmailClient
        '
        Me.txtEmailClient.Location = New System.Drawing.Point(12, 715)
        Me.txtEmailClient.Name = "txtEmailClient"
        Me.txtEmailClient.Size = New System.Drawing.Size(55, 20)
        Me.txtEmailClient.TabIndex = 232
        Me.txtEmailClient.Visible = False
        '
        'tlpPanelPhoto
        '
        Me.tlpPanelPhoto.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.tlpPanelPhoto.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.tlpPanelPhoto.ColumnCount = 1
        Me.tlpPanelPhoto.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpPanelPhoto.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpPanelPhoto.Controls.Add(Me.pictContactImg, 0, 0)
        Me.tlpPanelPhoto.Location = New System.Drawing.Point(121, 708)
        Me.tlpPanelPhoto.Name = "tlpPanelPhoto"
        Me.tlpPanelPhoto.RowCount = 1
        Me.tlpPanelPhoto.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.tlpPanelPhoto.Size = New System.Drawing.Size(47, 28)
        Me.tlpPanelPhoto.TabIndex = 223
        Me.tlpPanelPhoto.Visible = False
        '
        'pictContactImg
        '
        Me.pictContactImg.Location = New System.Drawing.Point(6, 6)
        Me.pictContactImg.Name = "pictContactImg"
        Me.pictContactImg.Size = New System.Drawing.Size(35, 16)
        Me.pictContactImg.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pictContactImg.TabIndex = 0
        Me.pictContactImg.TabStop = False
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(3, 30)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(291, 302)
        Me.TabControl1.TabIndex = 200
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Panel3)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(283, 276)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Codec/Settings"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.SystemColors.Window
        Me.Panel3.Controls.Add(Me.Frame5)
        Me.Panel3.Controls.Add(Me.Frame6)
        Me.Panel3.Controls.Add(Me.Panel4)
        Me.Panel3.Location = New System.Drawing.Point(-1, 4)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(283, 269)
        Me.Panel3.TabIndex = 3
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.SystemColors.Window
        Me.Frame5.Controls.Add(Me.CheckForceInbandDTMF)
        Me.Frame5.Controls.Add(Me.CheckAGC)
        Me.Frame5.Controls.Add(Me.CheckDisturb)
        Me.Frame5.Controls.Add(Me.CheckMicBoost)
        Me.Frame5.Controls.Add(Me.CheckEchoCancel)
        Me.Frame5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(6, 109)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(269, 139)
        Me.Frame5.TabIndex = 110
        Me.Frame5.TabStop = False
        Me.Frame5.Text = " Other Settings "
        '
        'CheckForceInbandDTMF
        '
        Me.CheckForceInbandDTMF.BackColor = System.Drawing.SystemColors.Window
        Me.CheckForceInbandDTMF.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckForceInbandDTMF.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckForceInbandDTMF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckForceInbandDTMF.Location = New System.Drawing.Point(8, 117)
        Me.CheckForceInbandDTMF.Name = "CheckForceInbandDTMF"
        Me.CheckForceInbandDTMF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckForceInbandDTMF.Size = New System.Drawing.Size(146, 17)
        Me.CheckForceInbandDTMF.TabIndex = 80
        Me.CheckForceInbandDTMF.Text = "Force Inband DTMF"
        Me.CheckForceInbandDTMF.UseVisualStyleBackColor = False
        Me.CheckForceInbandDTMF.Visible = False
        '
        'CheckAGC
        '
        Me.CheckAGC.BackColor = System.Drawing.SystemColors.Window
        Me.CheckAGC.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckAGC.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckAGC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckAGC.Location = New System.Drawing.Point(8, 45)
        Me.CheckAGC.Name = "CheckAGC"
        Me.CheckAGC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckAGC.Size = New System.Drawing.Size(169, 17)
        Me.CheckAGC.TabIndex = 79
        Me.CheckAGC.Text = "AGC (Auto Gain Control)"
        Me.CheckAGC.UseVisualStyleBackColor = False
        '
        'CheckDisturb
        '
        Me.CheckDisturb.BackColor = System.Drawing.SystemColors.Window
        Me.CheckDisturb.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckDisturb.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckDisturb.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckDisturb.Location = New System.Drawing.Point(8, 93)
        Me.CheckDisturb.Name = "CheckDisturb"
        Me.CheckDisturb.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckDisturb.Size = New System.Drawing.Size(100, 17)
        Me.CheckDisturb.TabIndex = 53
        Me.CheckDisturb.Text = "Don't disturb"
        Me.CheckDisturb.UseVisualStyleBackColor = False
        Me.CheckDisturb.Visible = False
        '
        'CheckMicBoost
        '
        Me.CheckMicBoost.BackColor = System.Drawing.SystemColors.Window
        Me.CheckMicBoost.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckMicBoost.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckMicBoost.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckMicBoost.Location = New System.Drawing.Point(8, 69)
        Me.CheckMicBoost.Name = "CheckMicBoost"
        Me.CheckMicBoost.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckMicBoost.Size = New System.Drawing.Size(161, 17)
        Me.CheckMicBoost.TabIndex = 52
        Me.CheckMicBoost.Text = "Mic Boost"
        Me.CheckMicBoost.UseVisualStyleBackColor = False
        '
        'CheckEchoCancel
        '
        Me.CheckEchoCancel.BackColor = System.Drawing.SystemColors.Window
        Me.CheckEchoCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckEchoCancel.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckEchoCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckEchoCancel.Location = New System.Drawing.Point(8, 21)
        Me.CheckEchoCancel.Name = "CheckEchoCancel"
        Me.CheckEchoCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckEchoCancel.Size = New System.Drawing.Size(163, 17)
        Me.CheckEchoCancel.TabIndex = 51
        Me.CheckEchoCancel.Text = "Echo/Noise Cancellation"
        Me.CheckEchoCancel.UseVisualStyleBackColor = False
        '
        'Frame6
        '
        Me.Frame6.BackColor = System.Drawing.SystemColors.Window
        Me.Frame6.Controls.Add(Me.CheckG729)
        Me.Frame6.Controls.Add(Me.CheckG711U)
        Me.Frame6.Controls.Add(Me.CheckG711A)
        Me.Frame6.Controls.Add(Me.CheckiLBC)
        Me.Frame6.Controls.Add(Me.CheckGSM610)
        Me.Frame6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame6.Location = New System.Drawing.Point(3, 31)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame6.Size = New System.Drawing.Size(273, 69)
        Me.Frame6.TabIndex = 109
        Me.Frame6.TabStop = False
        Me.Frame6.Text = " Supported Voice Codecs "
        '
        'CheckG729
        '
        Me.CheckG729.BackColor = System.Drawing.SystemColors.Window
        Me.CheckG729.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckG729.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckG729.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckG729.Location = New System.Drawing.Point(199, 24)
        Me.CheckG729.Name = "CheckG729"
        Me.CheckG729.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckG729.Size = New System.Drawing.Size(57, 17)
        Me.CheckG729.TabIndex = 51
        Me.CheckG729.Text = "G729"
        Me.CheckG729.UseVisualStyleBackColor = False
        '
        'CheckG711U
        '
        Me.CheckG711U.BackColor = System.Drawing.SystemColors.Window
        Me.CheckG711U.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckG711U.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckG711U.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckG711U.Location = New System.Drawing.Point(95, 24)
        Me.CheckG711U.Name = "CheckG711U"
        Me.CheckG711U.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckG711U.Size = New System.Drawing.Size(98, 17)
        Me.CheckG711U.TabIndex = 50
        Me.CheckG711U.Text = "G711 U-LAW"
        Me.CheckG711U.UseVisualStyleBackColor = False
        '
        'CheckG711A
        '
        Me.CheckG711A.BackColor = System.Drawing.SystemColors.Window
        Me.CheckG711A.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckG711A.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckG711A.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckG711A.Location = New System.Drawing.Point(95, 47)
        Me.CheckG711A.Name = "CheckG711A"
        Me.CheckG711A.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckG711A.Size = New System.Drawing.Size(98, 17)
        Me.CheckG711A.TabIndex = 49
        Me.CheckG711A.Text = "G711 A-LAW"
        Me.CheckG711A.UseVisualStyleBackColor = False
        '
        'CheckiLBC
        '
        Me.CheckiLBC.BackColor = System.Drawing.SystemColors.Window
        Me.CheckiLBC.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckiLBC.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckiLBC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckiLBC.Location = New System.Drawing.Point(8, 47)
        Me.CheckiLBC.Name = "CheckiLBC"
        Me.CheckiLBC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckiLBC.Size = New System.Drawing.Size(57, 17)
        Me.CheckiLBC.TabIndex = 48
        Me.CheckiLBC.Text = "iLBC"
        Me.CheckiLBC.UseVisualStyleBackColor = False
        '
        'CheckGSM610
        '
        Me.CheckGSM610.BackColor = System.Drawing.SystemColors.Window
        Me.CheckGSM610.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckGSM610.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckGSM610.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckGSM610.Location = New System.Drawing.Point(8, 24)
        Me.CheckGSM610.Name = "CheckGSM610"
        Me.CheckGSM610.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckGSM610.Size = New System.Drawing.Size(81, 17)
        Me.CheckGSM610.TabIndex = 47
        Me.CheckGSM610.Text = "GSM 6.10"
        Me.CheckGSM610.UseVisualStyleBackColor = False
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.Silver
        Me.Panel4.Controls.Add(Me.Label2)
        Me.Panel4.Location = New System.Drawing.Point(1, 1)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(281, 21)
        Me.Panel4.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label2.Location = New System.Drawing.Point(2, 1)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(275, 20)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Codec/Settings"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Panel5)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(283, 276)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Sound(s)"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.GroupBox1)
        Me.Panel5.Controls.Add(Me.GroupBox2)
        Me.Panel5.Controls.Add(Me.Panel6)
        Me.Panel5.Location = New System.Drawing.Point(-1, 3)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(286, 267)
        Me.Panel5.TabIndex = 2
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.Window
        Me.GroupBox1.Controls.Add(Me.ListAudioOut)
        Me.GroupBox1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox1.Location = New System.Drawing.Point(7, 141)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox1.Size = New System.Drawing.Size(272, 119)
        Me.GroupBox1.TabIndex = 158
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = " Audio OUT "
        '
        'ListAudioOut
        '
        Me.ListAudioOut.BackColor = System.Drawing.SystemColors.Window
        Me.ListAudioOut.Cursor = System.Windows.Forms.Cursors.Default
        Me.ListAudioOut.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListAudioOut.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ListAudioOut.Location = New System.Drawing.Point(6, 17)
        Me.ListAudioOut.Name = "ListAudioOut"
        Me.ListAudioOut.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ListAudioOut.Size = New System.Drawing.Size(260, 95)
        Me.ListAudioOut.TabIndex = 45
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.SystemColors.Window
        Me.GroupBox2.Controls.Add(Me.ListAudioIn)
        Me.GroupBox2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox2.Location = New System.Drawing.Point(7, 24)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox2.Size = New System.Drawing.Size(272, 111)
        Me.GroupBox2.TabIndex = 157
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = " Audio IN"
        '
        'ListAudioIn
        '
        Me.ListAudioIn.BackColor = System.Drawing.SystemColors.Window
        Me.ListAudioIn.Cursor = System.Windows.Forms.Cursors.Default
        Me.ListAudioIn.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListAudioIn.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ListAudioIn.Location = New System.Drawing.Point(6, 17)
        Me.ListAudioIn.Name = "ListAudioIn"
        Me.ListAudioIn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ListAudioIn.Size = New System.Drawing.Size(260, 82)
        Me.ListAudioIn.TabIndex = 45
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.Silver
        Me.Panel6.Controls.Add(Me.Label3)
        Me.Panel6.Location = New System.Drawing.Point(1, 1)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(283, 22)
        Me.Panel6.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label3.Location = New System.Drawing.Point(2, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(275, 20)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Sound Device(s)"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tlpSettings
        '
        Me.tlpSettings.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.tlpSettings.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpSettings.ColumnCount = 1
        Me.tlpSettings.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpSettings.Controls.Add(Me.Panel7, 0, 0)
        Me.tlpSettings.Controls.Add(Me.Panel111, 0, 1)
        Me.tlpSettings.Location = New System.Drawing.Point(1607, 242)
        Me.tlpSettings.Name = "tlpSettings"
        Me.tlpSettings.RowCount = 2
        Me.tlpSettings.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpSettings.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.tlpSettings.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 375.0!))
        Me.tlpSettings.Size = New System.Drawing.Size(303, 396)
        Me.tlpSettings.TabIndex = 226
        Me.tlpSettings.Visible = False
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.SystemColors.Window
        Me.Panel7.Controls.Add(Me.TabControl1)
        Me.Panel7.Controls.Add(Me.Panel15)
        Me.Panel7.Location = New System.Drawing.Point(4, 4)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(291, 338)
        Me.Panel7.TabIndex = 0
        '
        'Panel15
        '
        Me.Panel15.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Panel15.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel15.Controls.Add(Me.Label31)
        Me.Panel15.Location = New System.Drawing.Point(0, 3)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(288, 22)
        Me.Panel15.TabIndex = 205
        '
        'Label31
        '
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label31.Location = New System.Drawing.Point(0, 2)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(283, 17)
        Me.Label31.TabIndex = 0
        Me.Label31.Text = "Settings"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel111
        '
        Me.Panel111.BackColor = System.Drawing.Color.LightBlue
        Me.Panel111.Controls.Add(Me.cmbCloseSettings)
        Me.Panel111.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel111.Location = New System.Drawing.Point(4, 353)
        Me.Panel111.Name = "Panel111"
        Me.Panel111.Size = New System.Drawing.Size(295, 39)
        Me.Panel111.TabIndex = 1
        '
        'cmbCloseSettings
        '
        Me.cmbCloseSettings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmbCloseSettings.FlatAppearance.BorderSize = 0
        Me.cmbCloseSettings.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmbCloseSettings.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCloseSettings.Location = New System.Drawing.Point(0, 0)
        Me.cmbCloseSettings.Name = "cmbCloseSettings"
        Me.cmbCloseSettings.Size = New System.Drawing.Size(295, 39)
        Me.cmbCloseSettings.TabIndex = 231
        Me.cmbCloseSettings.Text = "Close"
        Me.cmbCloseSettings.UseVisualStyleBackColor = True
        '
        'TimerRefreshUsers
        '
        Me.TimerRefreshUsers.Interval = 1000
        '
        'ToolStrip6
        '
        Me.ToolStrip6.AutoSize = False
        Me.ToolStrip6.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ToolStrip6.CanOverflow = False
        Me.ToolStrip6.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip6.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip6.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tstbtnServerPROXY, Me.ToolStripSeparator1, Me.tstBtnExit})
        Me.ToolStrip6.Location = New System.Drawing.Point(1206, 0)
        Me.ToolStrip6.Name = "ToolStrip6"
        Me.ToolStrip6.Size = New System.Drawing.Size(158, 21)
        Me.ToolStrip6.TabIndex = 229
        '
        'tstbtnServerPROXY
        '
        Me.tstbtnServerPROXY.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tstbtnServerPROXY.Name = "tstbtnServerPROXY"
        Me.tstbtnServerPROXY.Size = New System.Drawing.Size(75, 18)
        Me.tstbtnServerPROXY.Text = "Sip Account"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 21)
        '
        'tstBtnExit
        '
        Me.tstBtnExit.Image = CType(resources.GetObject("tstBtnExit.Image"), System.Drawing.Image)
        Me.tstBtnExit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tstBtnExit.Name = "tstBtnExit"
        Me.tstBtnExit.Size = New System.Drawing.Size(46, 18)
        Me.tstBtnExit.Text = "Exit"
        '
        'tstbtnFind
        '
        Me.tstbtnFind.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.tstbtnFind.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tstbtnFind.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tstbtnFind.Name = "tstbtnFind"
        Me.tstbtnFind.Size = New System.Drawing.Size(23, 19)
        Me.tstbtnFind.Text = "ToolStripButton1"
        Me.tstbtnFind.ToolTipText = "Find contact"
        '
        'tstbtnSave
        '
        Me.tstbtnSave.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.tstbtnSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tstbtnSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tstbtnSave.Name = "tstbtnSave"
        Me.tstbtnSave.Size = New System.Drawing.Size(23, 19)
        Me.tstbtnSave.Text = "tstbtnSave"
        Me.tstbtnSave.ToolTipText = "Save changes"
        '
        'cmbCodCreditCardType
        '
        Me.cmbCodCreditCardType.Location = New System.Drawing.Point(543, 705)
        Me.cmbCodCreditCardType.Name = "cmbCodCreditCardType"
        Me.cmbCodCreditCardType.Size = New System.Drawing.Size(34, 21)
        Me.cmbCodCreditCardType.TabIndex = 403
        Me.cmbCodCreditCardType.Visible = False
        '
        'cmbCreditCardType
        '
        Me.cmbCreditCardType.Location = New System.Drawing.Point(571, 702)
        Me.cmbCreditCardType.Name = "cmbCreditCardType"
        Me.cmbCreditCardType.Size = New System.Drawing.Size(34, 21)
        Me.cmbCreditCardType.TabIndex = 404
        Me.cmbCreditCardType.Visible = False
        '
        'btnFindASMemberList
        '
        Me.btnFindASMemberList.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnFindASMemberList.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFindASMemberList.Image = My.Resources.Resources.Search
        Me.btnFindASMemberList.Location = New System.Drawing.Point(142, 18)
        Me.btnFindASMemberList.Name = "btnFindASMemberList"
        Me.btnFindASMemberList.Size = New System.Drawing.Size(18, 18)
        Me.btnFindASMemberList.TabIndex = 458
        Me.btnFindASMemberList.UseVisualStyleBackColor = True
        '
        'Label181
        '
        Me.Label181.BackColor = System.Drawing.Color.Transparent
        Me.Label181.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label181.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label181.Location = New System.Drawing.Point(103, 20)
        Me.Label181.Name = "Label181"
        Me.Label181.Size = New System.Drawing.Size(41, 15)
        Me.Label181.TabIndex = 457
        Me.Label181.Text = "AS ID:"
        Me.Label181.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblWebMemberID
        '
        Me.lblWebMemberID.AutoSize = True
        Me.lblWebMemberID.Location = New System.Drawing.Point(169, 21)
        Me.lblWebMemberID.Name = "lblWebMemberID"
        Me.lblWebMemberID.Size = New System.Drawing.Size(0, 13)
        Me.lblWebMemberID.TabIndex = 456
        '
        'Label167
        '
        Me.Label167.BackColor = System.Drawing.Color.Transparent
        Me.Label167.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label167.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label167.Location = New System.Drawing.Point(1, 20)
        Me.Label167.Name = "Label167"
        Me.Label167.Size = New System.Drawing.Size(93, 15)
        Me.Label167.TabIndex = 455
        Me.Label167.Text = "Email:"
        Me.Label167.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSelectedEmail
        '
        Me.txtSelectedEmail.Location = New System.Drawing.Point(4, 38)
        Me.txtSelectedEmail.Name = "txtSelectedEmail"
        Me.txtSelectedEmail.Size = New System.Drawing.Size(210, 20)
        Me.txtSelectedEmail.TabIndex = 390
        '
        'Button3
        '
        Me.Button3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button3.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.Location = New System.Drawing.Point(93, 61)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(21, 22)
        Me.Button3.TabIndex = 453
        Me.Button3.UseVisualStyleBackColor = True
        Me.Button3.Visible = False
        '
        'txtAddressGeoDur
        '
        Me.txtAddressGeoDur.Location = New System.Drawing.Point(3, 144)
        Me.txtAddressGeoDur.Name = "txtAddressGeoDur"
        Me.txtAddressGeoDur.Size = New System.Drawing.Size(46, 20)
        Me.txtAddressGeoDur.TabIndex = 452
        Me.txtAddressGeoDur.Visible = False
        '
        'txtAddressGeoDistance
        '
        Me.txtAddressGeoDistance.Location = New System.Drawing.Point(6, 127)
        Me.txtAddressGeoDistance.Name = "txtAddressGeoDistance"
        Me.txtAddressGeoDistance.Size = New System.Drawing.Size(46, 20)
        Me.txtAddressGeoDistance.TabIndex = 451
        Me.txtAddressGeoDistance.Visible = False
        '
        'txtAddressGeoString
        '
        Me.txtAddressGeoString.Location = New System.Drawing.Point(6, 106)
        Me.txtAddressGeoString.Name = "txtAddressGeoString"
        Me.txtAddressGeoString.Size = New System.Drawing.Size(46, 20)
        Me.txtAddressGeoString.TabIndex = 450
        Me.txtAddressGeoString.Visible = False
        '
        'btnFindGeoLoc
        '
        Me.btnFindGeoLoc.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnFindGeoLoc.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFindGeoLoc.Image = My.Resources.Resources.Search
        Me.btnFindGeoLoc.Location = New System.Drawing.Point(66, 61)
        Me.btnFindGeoLoc.Name = "btnFindGeoLoc"
        Me.btnFindGeoLoc.Size = New System.Drawing.Size(23, 21)
        Me.btnFindGeoLoc.TabIndex = 449
        Me.btnFindGeoLoc.UseVisualStyleBackColor = True
        '
        'txtAddressGeoCode
        '
        Me.txtAddressGeoCode.Location = New System.Drawing.Point(4, 82)
        Me.txtAddressGeoCode.Name = "txtAddressGeoCode"
        Me.txtAddressGeoCode.Size = New System.Drawing.Size(213, 20)
        Me.txtAddressGeoCode.TabIndex = 390
        '
        'Label165
        '
        Me.Label165.BackColor = System.Drawing.Color.Transparent
        Me.Label165.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label165.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label165.Location = New System.Drawing.Point(1, 63)
        Me.Label165.Name = "Label165"
        Me.Label165.Size = New System.Drawing.Size(92, 15)
        Me.Label165.TabIndex = 215
        Me.Label165.Text = "Geocode:"
        Me.Label165.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSelCard
        '
        Me.txtSelCard.Location = New System.Drawing.Point(5, 78)
        Me.txtSelCard.Name = "txtSelCard"
        Me.txtSelCard.Size = New System.Drawing.Size(113, 20)
        Me.txtSelCard.TabIndex = 390
        '
        'Label97
        '
        Me.Label97.BackColor = System.Drawing.Color.Transparent
        Me.Label97.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label97.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label97.Location = New System.Drawing.Point(5, 62)
        Me.Label97.Name = "Label97"
        Me.Label97.Size = New System.Drawing.Size(93, 15)
        Me.Label97.TabIndex = 213
        Me.Label97.Text = "Card:"
        Me.Label97.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSelAprovalNo
        '
        Me.txtSelAprovalNo.Location = New System.Drawing.Point(5, 38)
        Me.txtSelAprovalNo.Name = "txtSelAprovalNo"
        Me.txtSelAprovalNo.Size = New System.Drawing.Size(113, 20)
        Me.txtSelAprovalNo.TabIndex = 390
        '
        'Label74
        '
        Me.Label74.BackColor = System.Drawing.Color.Transparent
        Me.Label74.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label74.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label74.Location = New System.Drawing.Point(2, 18)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(93, 15)
        Me.Label74.TabIndex = 211
        Me.Label74.Text = "Aproval No:"
        Me.Label74.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tlpFN10PaymentMethod
        '
        Me.tlpFN10PaymentMethod.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.tlpFN10PaymentMethod.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.tlpFN10PaymentMethod.ColumnCount = 1
        Me.tlpFN10PaymentMethod.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpFN10PaymentMethod.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpFN10PaymentMethod.Controls.Add(Me.Panel39, 0, 0)
        Me.tlpFN10PaymentMethod.Controls.Add(Me.Panel117, 0, 1)
        Me.tlpFN10PaymentMethod.Location = New System.Drawing.Point(864, 40)
        Me.tlpFN10PaymentMethod.Name = "tlpFN10PaymentMethod"
        Me.tlpFN10PaymentMethod.RowCount = 2
        Me.tlpFN10PaymentMethod.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.tlpFN10PaymentMethod.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.tlpFN10PaymentMethod.Size = New System.Drawing.Size(339, 354)
        Me.tlpFN10PaymentMethod.TabIndex = 414
        Me.tlpFN10PaymentMethod.Visible = False
        '
        'Panel39
        '
        Me.Panel39.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Panel39.Controls.Add(Me.chkOrderPrepay)
        Me.Panel39.Controls.Add(Me.lstPaymentMethodPixel3)
        Me.Panel39.Controls.Add(Me.lstPaymentMethodPixel2)
        Me.Panel39.Controls.Add(Me.lstPaymentMethodPixel1)
        Me.Panel39.Controls.Add(Me.lblPaymentMthTitle)
        Me.Panel39.Controls.Add(Me.TableLayoutPanel13)
        Me.Panel39.Location = New System.Drawing.Point(6, 6)
        Me.Panel39.Name = "Panel39"
        Me.Panel39.Size = New System.Drawing.Size(327, 284)
        Me.Panel39.TabIndex = 0
        '
        'chkOrderPrepay
        '
        Me.chkOrderPrepay.AutoSize = True
        Me.chkOrderPrepay.Location = New System.Drawing.Point(3, 263)
        Me.chkOrderPrepay.Name = "chkOrderPrepay"
        Me.chkOrderPrepay.Size = New System.Drawing.Size(75, 17)
        Me.chkOrderPrepay.TabIndex = 215
        Me.chkOrderPrepay.Text = "Is pre-paid"
        Me.chkOrderPrepay.UseVisualStyleBackColor = True
        '
        'lstPaymentMethodPixel3
        '
        Me.lstPaymentMethodPixel3.FormattingEnabled = True
        Me.lstPaymentMethodPixel3.Location = New System.Drawing.Point(262, 265)
        Me.lstPaymentMethodPixel3.Name = "lstPaymentMethodPixel3"
        Me.lstPaymentMethodPixel3.Size = New System.Drawing.Size(54, 30)
        Me.lstPaymentMethodPixel3.TabIndex = 209
        Me.lstPaymentMethodPixel3.Visible = False
        '
        'lstPaymentMethodPixel2
        '
        Me.lstPaymentMethodPixel2.FormattingEnabled = True
        Me.lstPaymentMethodPixel2.Location = New System.Drawing.Point(259, 247)
        Me.lstPaymentMethodPixel2.Name = "lstPaymentMethodPixel2"
        Me.lstPaymentMethodPixel2.Size = New System.Drawing.Size(54, 30)
        Me.lstPaymentMethodPixel2.TabIndex = 208
        Me.lstPaymentMethodPixel2.Visible = False
        '
        'lstPaymentMethodPixel1
        '
        Me.lstPaymentMethodPixel1.FormattingEnabled = True
        Me.lstPaymentMethodPixel1.Location = New System.Drawing.Point(259, 225)
        Me.lstPaymentMethodPixel1.Name = "lstPaymentMethodPixel1"
        Me.lstPaymentMethodPixel1.Size = New System.Drawing.Size(54, 30)
        Me.lstPaymentMethodPixel1.TabIndex = 207
        Me.lstPaymentMethodPixel1.Visible = False
        '
        'lblPaymentMthTitle
        '
        Me.lblPaymentMthTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblPaymentMthTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPaymentMthTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPaymentMthTitle.Location = New System.Drawing.Point(3, 4)
        Me.lblPaymentMthTitle.Name = "lblPaymentMthTitle"
        Me.lblPaymentMthTitle.Size = New System.Drawing.Size(156, 15)
        Me.lblPaymentMthTitle.TabIndex = 205
        Me.lblPaymentMthTitle.Text = "Payment Method:"
        Me.lblPaymentMthTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TableLayoutPanel13
        '
        Me.TableLayoutPanel13.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.TableLayoutPanel13.ColumnCount = 1
        Me.TableLayoutPanel13.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel13.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel13.Controls.Add(Me.lstPaymentMethodPixel0, 0, 0)
        Me.TableLayoutPanel13.Location = New System.Drawing.Point(4, 22)
        Me.TableLayoutPanel13.Name = "TableLayoutPanel13"
        Me.TableLayoutPanel13.RowCount = 1
        Me.TableLayoutPanel13.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.TableLayoutPanel13.Size = New System.Drawing.Size(321, 236)
        Me.TableLayoutPanel13.TabIndex = 194
        '
        'lstPaymentMethodPixel0
        '
        Me.lstPaymentMethodPixel0.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstPaymentMethodPixel0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstPaymentMethodPixel0.FormattingEnabled = True
        Me.lstPaymentMethodPixel0.Location = New System.Drawing.Point(6, 6)
        Me.lstPaymentMethodPixel0.Name = "lstPaymentMethodPixel0"
        Me.lstPaymentMethodPixel0.Size = New System.Drawing.Size(309, 224)
        Me.lstPaymentMethodPixel0.TabIndex = 0
        '
        'Panel117
        '
        Me.Panel117.BackColor = System.Drawing.Color.LightBlue
        Me.Panel117.Controls.Add(Me.btnSelectPM38)
        Me.Panel117.Controls.Add(Me.cmdCreditLimit)
        Me.Panel117.Controls.Add(Me.btnProccessCrd)
        Me.Panel117.Controls.Add(Me.btnClosePM38)
        Me.Panel117.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel117.Location = New System.Drawing.Point(6, 304)
        Me.Panel117.Name = "Panel117"
        Me.Panel117.Size = New System.Drawing.Size(327, 44)
        Me.Panel117.TabIndex = 1
        '
        'btnSelectPM38
        '
        Me.btnSelectPM38.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnSelectPM38.Location = New System.Drawing.Point(6, 5)
        Me.btnSelectPM38.Name = "btnSelectPM38"
        Me.btnSelectPM38.Size = New System.Drawing.Size(70, 34)
        Me.btnSelectPM38.TabIndex = 195
        Me.btnSelectPM38.Text = "Select"
        Me.btnSelectPM38.UseVisualStyleBackColor = True
        '
        'cmdCreditLimit
        '
        Me.cmdCreditLimit.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdCreditLimit.Location = New System.Drawing.Point(180, 6)
        Me.cmdCreditLimit.Name = "cmdCreditLimit"
        Me.cmdCreditLimit.Size = New System.Drawing.Size(70, 34)
        Me.cmdCreditLimit.TabIndex = 210
        Me.cmdCreditLimit.Text = "Credit"
        Me.cmdCreditLimit.UseVisualStyleBackColor = True
        '
        'btnProccessCrd
        '
        Me.btnProccessCrd.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnProccessCrd.Location = New System.Drawing.Point(106, 6)
        Me.btnProccessCrd.Name = "btnProccessCrd"
        Me.btnProccessCrd.Size = New System.Drawing.Size(70, 34)
        Me.btnProccessCrd.TabIndex = 214
        Me.btnProccessCrd.Text = "Start"
        Me.btnProccessCrd.UseVisualStyleBackColor = True
        '
        'btnClosePM38
        '
        Me.btnClosePM38.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnClosePM38.Location = New System.Drawing.Point(253, 6)
        Me.btnClosePM38.Name = "btnClosePM38"
        Me.btnClosePM38.Size = New System.Drawing.Size(70, 34)
        Me.btnClosePM38.TabIndex = 206
        Me.btnClosePM38.Text = "Close"
        Me.btnClosePM38.UseVisualStyleBackColor = True
        '
        'tlpFN11DiscountList
        '
        Me.tlpFN11DiscountList.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.tlpFN11DiscountList.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpFN11DiscountList.ColumnCount = 1
        Me.tlpFN11DiscountList.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpFN11DiscountList.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpFN11DiscountList.Controls.Add(Me.Panel40, 0, 0)

    End Sub


End Class
