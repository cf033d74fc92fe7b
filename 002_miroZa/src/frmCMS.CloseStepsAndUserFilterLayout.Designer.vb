Partial Class frmCMS
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart9()
        Me.Panel42.Size = New System.Drawing.Size(207, 34)
        Me.Panel42.TabIndex = 391
        Me.txtNewComplain.Location = New System.Drawing.Point(5, 5)
        Me.txtNewComplain.Name = "txtNewComplain"
        Me.txtNewComplain.Size = New System.Drawing.Size(194, 20)
        Me.txtNewComplain.TabIndex = 0
        Me.btnClose.Location = New System.Drawing.Point(219, 114)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(55, 30)
        Me.btnClose.TabIndex = 390
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        Me.Label159.BackColor = System.Drawing.Color.Transparent
        Me.Label159.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label159.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label159.Location = New System.Drawing.Point(3, 4)
        Me.Label159.Name = "Label159"
        Me.Label159.Size = New System.Drawing.Size(156, 15)
        Me.Label159.TabIndex = 205
        Me.Label159.Text = "Complain List:"
        Me.Label159.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.Location = New System.Drawing.Point(219, 42)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(55, 30)
        Me.btnSave.TabIndex = 195
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        Me.TableLayoutPanel13.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.TableLayoutPanel13.ColumnCount = 1
        Me.TableLayoutPanel13.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel13.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel13.Controls.Add(Me.lstComplainList, 0, 0)
        Me.TableLayoutPanel13.Location = New System.Drawing.Point(4, 22)
        Me.TableLayoutPanel13.Name = "TableLayoutPanel13"
        Me.TableLayoutPanel13.RowCount = 1
        Me.TableLayoutPanel13.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.TableLayoutPanel13.Size = New System.Drawing.Size(207, 199)
        Me.TableLayoutPanel13.TabIndex = 194
        Me.lstComplainList.FormattingEnabled = True
        Me.lstComplainList.IntegralHeight = False
        Me.lstComplainList.Location = New System.Drawing.Point(6, 6)
        Me.lstComplainList.Name = "lstComplainList"
        Me.lstComplainList.Size = New System.Drawing.Size(195, 187)
        Me.lstComplainList.TabIndex = 390
        Me.tlpSecondQueueEnabled.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.tlpSecondQueueEnabled.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.tlpSecondQueueEnabled.ColumnCount = 1
        Me.tlpSecondQueueEnabled.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpSecondQueueEnabled.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpSecondQueueEnabled.Controls.Add(Me.GroupBox30, 0, 0)
        Me.tlpSecondQueueEnabled.Location = New System.Drawing.Point(257, 1172)
        Me.tlpSecondQueueEnabled.Name = "tlpSecondQueueEnabled"
        Me.tlpSecondQueueEnabled.RowCount = 1
        Me.tlpSecondQueueEnabled.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.tlpSecondQueueEnabled.Size = New System.Drawing.Size(235, 165)
        Me.tlpSecondQueueEnabled.TabIndex = 429
        Me.tlpSecondQueueEnabled.Visible = False
        Me.GroupBox30.BackColor = System.Drawing.SystemColors.Window
        Me.GroupBox30.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.GroupBox30.Controls.Add(Me.btnStopSecondQueue)
        Me.GroupBox30.Controls.Add(Me.cmdCloseSecondQueue)
        Me.GroupBox30.Controls.Add(Me.btnStartSecondQueue)
        Me.GroupBox30.Controls.Add(Me.cmbSecondQueue)
        Me.GroupBox30.Controls.Add(Me.Label160)
        Me.GroupBox30.Controls.Add(Me.Label161)
        Me.GroupBox30.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.GroupBox30.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox30.Name = "GroupBox30"
        Me.GroupBox30.Padding = New System.Windows.Forms.Padding(5)
        Me.GroupBox30.Size = New System.Drawing.Size(223, 152)
        Me.GroupBox30.TabIndex = 342
        Me.GroupBox30.TabStop = False
        Me.btnStopSecondQueue.Location = New System.Drawing.Point(79, 97)
        Me.btnStopSecondQueue.Name = "btnStopSecondQueue"
        Me.btnStopSecondQueue.Size = New System.Drawing.Size(72, 30)
        Me.btnStopSecondQueue.TabIndex = 430
        Me.btnStopSecondQueue.Text = "Stop"
        Me.btnStopSecondQueue.UseVisualStyleBackColor = True
        Me.cmdCloseSecondQueue.Location = New System.Drawing.Point(156, 98)
        Me.cmdCloseSecondQueue.Name = "cmdCloseSecondQueue"
        Me.cmdCloseSecondQueue.Size = New System.Drawing.Size(55, 30)
        Me.cmdCloseSecondQueue.TabIndex = 429
        Me.cmdCloseSecondQueue.Text = "Close"
        Me.cmdCloseSecondQueue.UseVisualStyleBackColor = True
        Me.btnStartSecondQueue.Location = New System.Drawing.Point(7, 96)
        Me.btnStartSecondQueue.Name = "btnStartSecondQueue"
        Me.btnStartSecondQueue.Size = New System.Drawing.Size(72, 30)
        Me.btnStartSecondQueue.TabIndex = 428
        Me.btnStartSecondQueue.Text = "Start"
        Me.btnStartSecondQueue.UseVisualStyleBackColor = True
        Me.cmbSecondQueue.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSecondQueue.Location = New System.Drawing.Point(7, 59)
        Me.cmbSecondQueue.Name = "cmbSecondQueue"
        Me.cmbSecondQueue.Size = New System.Drawing.Size(205, 21)
        Me.cmbSecondQueue.TabIndex = 427
        Me.Label160.Location = New System.Drawing.Point(7, 41)
        Me.Label160.Name = "Label160"
        Me.Label160.Size = New System.Drawing.Size(72, 16)
        Me.Label160.TabIndex = 338
        Me.Label160.Text = "Queue Name : "
        Me.Label161.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label161.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label161.Location = New System.Drawing.Point(8, 18)
        Me.Label161.Name = "Label161"
        Me.Label161.Size = New System.Drawing.Size(204, 16)
        Me.Label161.TabIndex = 321
        Me.Label161.Text = "Queue Forward:"
        Me.tlpSelectCompany.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.tlpSelectCompany.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.tlpSelectCompany.ColumnCount = 1
        Me.tlpSelectCompany.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpSelectCompany.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpSelectCompany.Controls.Add(Me.Panel66, 0, 0)
        Me.tlpSelectCompany.Location = New System.Drawing.Point(451, 1382)
        Me.tlpSelectCompany.Name = "tlpSelectCompany"
        Me.tlpSelectCompany.RowCount = 1
        Me.tlpSelectCompany.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.tlpSelectCompany.Size = New System.Drawing.Size(289, 79)
        Me.tlpSelectCompany.TabIndex = 435
        Me.tlpSelectCompany.Visible = False
        Me.Panel66.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Panel66.Controls.Add(Me.cmbCompanySelectedID)
        Me.Panel66.Controls.Add(Me.Label162)
        Me.Panel66.Controls.Add(Me.btnCloseCompanySel)
        Me.Panel66.Controls.Add(Me.TableLayoutPanel38)
        Me.Panel66.Location = New System.Drawing.Point(6, 6)
        Me.Panel66.Name = "Panel66"
        Me.Panel66.Size = New System.Drawing.Size(277, 67)
        Me.Panel66.TabIndex = 0
        Me.cmbCompanySelectedID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCompanySelectedID.Location = New System.Drawing.Point(120, -1)
        Me.cmbCompanySelectedID.Name = "cmbCompanySelectedID"
        Me.cmbCompanySelectedID.Size = New System.Drawing.Size(81, 21)
        Me.cmbCompanySelectedID.TabIndex = 394
        Me.cmbCompanySelectedID.Visible = False
        Me.Label162.BackColor = System.Drawing.Color.Transparent
        Me.Label162.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label162.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label162.Location = New System.Drawing.Point(3, 4)
        Me.Label162.Name = "Label162"
        Me.Label162.Size = New System.Drawing.Size(106, 15)
        Me.Label162.TabIndex = 205
        Me.Label162.Text = "Company :"
        Me.Label162.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCloseCompanySel.Location = New System.Drawing.Point(223, 24)
        Me.btnCloseCompanySel.Name = "btnCloseCompanySel"
        Me.btnCloseCompanySel.Size = New System.Drawing.Size(44, 28)
        Me.btnCloseCompanySel.TabIndex = 195
        Me.btnCloseCompanySel.Text = "Ok"
        Me.btnCloseCompanySel.UseVisualStyleBackColor = True
        Me.TableLayoutPanel38.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.TableLayoutPanel38.ColumnCount = 1
        Me.TableLayoutPanel38.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel38.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel38.Controls.Add(Me.cmbCompanySelected, 0, 0)
        Me.TableLayoutPanel38.Location = New System.Drawing.Point(4, 22)
        Me.TableLayoutPanel38.Name = "TableLayoutPanel38"
        Me.TableLayoutPanel38.RowCount = 1
        Me.TableLayoutPanel38.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.TableLayoutPanel38.Size = New System.Drawing.Size(214, 33)
        Me.TableLayoutPanel38.TabIndex = 194
        Me.cmbCompanySelected.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCompanySelected.Location = New System.Drawing.Point(6, 6)
        Me.cmbCompanySelected.Name = "cmbCompanySelected"
        Me.cmbCompanySelected.Size = New System.Drawing.Size(202, 21)
        Me.cmbCompanySelected.TabIndex = 384
        Me.tlpCloseBySteps.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.tlpCloseBySteps.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.tlpCloseBySteps.ColumnCount = 1
        Me.tlpCloseBySteps.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpCloseBySteps.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpCloseBySteps.Controls.Add(Me.GroupBox31, 0, 0)
        Me.tlpCloseBySteps.Location = New System.Drawing.Point(157, 1113)
        Me.tlpCloseBySteps.Name = "tlpCloseBySteps"
        Me.tlpCloseBySteps.RowCount = 1
        Me.tlpCloseBySteps.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.tlpCloseBySteps.Size = New System.Drawing.Size(302, 381)
        Me.tlpCloseBySteps.TabIndex = 436
        Me.tlpCloseBySteps.Visible = False
        Me.GroupBox31.BackColor = System.Drawing.SystemColors.Window
        Me.GroupBox31.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.GroupBox31.Controls.Add(Me.lblCount)
        Me.GroupBox31.Controls.Add(Me.rdbBatch)
        Me.GroupBox31.Controls.Add(Me.rdbTransactions)
        Me.GroupBox31.Controls.Add(Me.Label163)
        Me.GroupBox31.Controls.Add(Me.Label95)
        Me.GroupBox31.Controls.Add(Me.cmdCloseAll)
        Me.GroupBox31.Controls.Add(Me.TableLayoutPanel12)
        Me.GroupBox31.Controls.Add(Me.dtpEndofDateFin)
        Me.GroupBox31.Controls.Add(Me.btnEmptyTbls)
        Me.GroupBox31.Controls.Add(Me.Label96)
        Me.GroupBox31.Controls.Add(Me.btnELDtls)
        Me.GroupBox31.Controls.Add(Me.dtpEndofDateIni)
        Me.GroupBox31.Controls.Add(Me.btnESDtls)
        Me.GroupBox31.Controls.Add(Me.btnEShdrs)
        Me.GroupBox31.Controls.Add(Me.btnEQClls)
        Me.GroupBox31.Controls.Add(Me.btnECllRecords)
        Me.GroupBox31.Controls.Add(Me.chkCEmptyTables)
        Me.GroupBox31.Controls.Add(Me.chkCLoginDetails)
        Me.GroupBox31.Controls.Add(Me.chkCloseSalesDetails)
        Me.GroupBox31.Controls.Add(Me.chkCloseSalesHeaders)
        Me.GroupBox31.Controls.Add(Me.chkCloseQueueClls)
        Me.GroupBox31.Controls.Add(Me.chkCloseCallRecords)
        Me.GroupBox31.Controls.Add(Me.btnCloseEndofDayParts)
        Me.GroupBox31.Controls.Add(Me.Label164)
        Me.GroupBox31.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.GroupBox31.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox31.Name = "GroupBox31"
        Me.GroupBox31.Padding = New System.Windows.Forms.Padding(5)
        Me.GroupBox31.Size = New System.Drawing.Size(290, 369)
        Me.GroupBox31.TabIndex = 342
        Me.GroupBox31.TabStop = False
        Me.lblCount.AutoSize = True
        Me.lblCount.Location = New System.Drawing.Point(17, 255)
        Me.lblCount.Name = "lblCount"
        Me.lblCount.Size = New System.Drawing.Size(0, 13)
        Me.lblCount.TabIndex = 461
        Me.rdbBatch.AutoSize = True
        Me.rdbBatch.Location = New System.Drawing.Point(158, 79)
        Me.rdbBatch.Name = "rdbBatch"
        Me.rdbBatch.Size = New System.Drawing.Size(64, 17)
        Me.rdbBatch.TabIndex = 460
        Me.rdbBatch.Text = "Batches"
        Me.rdbBatch.UseVisualStyleBackColor = True
        Me.rdbTransactions.AutoSize = True
        Me.rdbTransactions.Checked = True
        Me.rdbTransactions.Location = New System.Drawing.Point(68, 78)
        Me.rdbTransactions.Name = "rdbTransactions"
        Me.rdbTransactions.Size = New System.Drawing.Size(86, 17)
        Me.rdbTransactions.TabIndex = 459
        Me.rdbTransactions.TabStop = True
        Me.rdbTransactions.Text = "Transactions"
        Me.rdbTransactions.UseVisualStyleBackColor = True
        Me.Label163.BackColor = System.Drawing.Color.Transparent
        Me.Label163.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label163.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label163.Location = New System.Drawing.Point(2, 7)
        Me.Label163.Name = "Label163"
        Me.Label163.Size = New System.Drawing.Size(156, 15)
        Me.Label163.TabIndex = 444
        Me.Label163.Text = "End of Day:"
        Me.Label163.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCloseAll.Location = New System.Drawing.Point(224, 13)
        Me.cmdCloseAll.Name = "cmdCloseAll"
        Me.cmdCloseAll.Size = New System.Drawing.Size(58, 30)
        Me.cmdCloseAll.TabIndex = 443
        Me.cmdCloseAll.Text = "Start"
        Me.cmdCloseAll.UseVisualStyleBackColor = True
        Me.btnEmptyTbls.Location = New System.Drawing.Point(136, 234)
        Me.btnEmptyTbls.Name = "btnEmptyTbls"
        Me.btnEmptyTbls.Size = New System.Drawing.Size(25, 20)
        Me.btnEmptyTbls.TabIndex = 442
        Me.btnEmptyTbls.UseVisualStyleBackColor = True
        Me.btnELDtls.Location = New System.Drawing.Point(136, 208)
        Me.btnELDtls.Name = "btnELDtls"
        Me.btnELDtls.Size = New System.Drawing.Size(25, 20)
        Me.btnELDtls.TabIndex = 441
        Me.btnELDtls.UseVisualStyleBackColor = True
        Me.btnESDtls.Location = New System.Drawing.Point(136, 182)
        Me.btnESDtls.Name = "btnESDtls"
        Me.btnESDtls.Size = New System.Drawing.Size(25, 20)
        Me.btnESDtls.TabIndex = 440
        Me.btnESDtls.UseVisualStyleBackColor = True
        Me.btnEShdrs.Location = New System.Drawing.Point(136, 157)
        Me.btnEShdrs.Name = "btnEShdrs"
        Me.btnEShdrs.Size = New System.Drawing.Size(25, 20)
        Me.btnEShdrs.TabIndex = 439
        Me.btnEShdrs.UseVisualStyleBackColor = True
        Me.btnEQClls.Location = New System.Drawing.Point(136, 131)
        Me.btnEQClls.Name = "btnEQClls"
        Me.btnEQClls.Size = New System.Drawing.Size(25, 20)
        Me.btnEQClls.TabIndex = 438
        Me.btnEQClls.UseVisualStyleBackColor = True
        Me.btnECllRecords.Location = New System.Drawing.Point(136, 106)
        Me.btnECllRecords.Name = "btnECllRecords"
        Me.btnECllRecords.Size = New System.Drawing.Size(25, 20)
        Me.btnECllRecords.TabIndex = 437
        Me.btnECllRecords.UseVisualStyleBackColor = True
        Me.chkCEmptyTables.AutoSize = True
        Me.chkCEmptyTables.Location = New System.Drawing.Point(12, 234)
        Me.chkCEmptyTables.Name = "chkCEmptyTables"
        Me.chkCEmptyTables.Size = New System.Drawing.Size(90, 17)
        Me.chkCEmptyTables.TabIndex = 436
        Me.chkCEmptyTables.Text = "Empty Tables"
        Me.chkCEmptyTables.UseVisualStyleBackColor = True
        Me.chkCLoginDetails.AutoSize = True
        Me.chkCLoginDetails.Location = New System.Drawing.Point(12, 209)
        Me.chkCLoginDetails.Name = "chkCLoginDetails"
        Me.chkCLoginDetails.Size = New System.Drawing.Size(87, 17)
        Me.chkCLoginDetails.TabIndex = 435
        Me.chkCLoginDetails.Text = "Login Details"
        Me.chkCLoginDetails.UseVisualStyleBackColor = True
        Me.chkCloseSalesDetails.AutoSize = True
        Me.chkCloseSalesDetails.Location = New System.Drawing.Point(12, 183)
        Me.chkCloseSalesDetails.Name = "chkCloseSalesDetails"
        Me.chkCloseSalesDetails.Size = New System.Drawing.Size(87, 17)
        Me.chkCloseSalesDetails.TabIndex = 434
        Me.chkCloseSalesDetails.Text = "Sales Details"
        Me.chkCloseSalesDetails.UseVisualStyleBackColor = True
        Me.chkCloseSalesHeaders.AutoSize = True
        Me.chkCloseSalesHeaders.Location = New System.Drawing.Point(12, 157)
        Me.chkCloseSalesHeaders.Name = "chkCloseSalesHeaders"
        Me.chkCloseSalesHeaders.Size = New System.Drawing.Size(95, 17)
        Me.chkCloseSalesHeaders.TabIndex = 433
        Me.chkCloseSalesHeaders.Text = "Sales Headers"
        Me.chkCloseSalesHeaders.UseVisualStyleBackColor = True
        Me.chkCloseQueueClls.AutoSize = True
        Me.chkCloseQueueClls.Location = New System.Drawing.Point(12, 132)
        Me.chkCloseQueueClls.Name = "chkCloseQueueClls"
        Me.chkCloseQueueClls.Size = New System.Drawing.Size(83, 17)
        Me.chkCloseQueueClls.TabIndex = 432
        Me.chkCloseQueueClls.Text = "Queue Calls"
        Me.chkCloseQueueClls.UseVisualStyleBackColor = True
        Me.chkCloseCallRecords.AutoSize = True
        Me.chkCloseCallRecords.Location = New System.Drawing.Point(12, 106)
        Me.chkCloseCallRecords.Name = "chkCloseCallRecords"
        Me.chkCloseCallRecords.Size = New System.Drawing.Size(98, 17)
        Me.chkCloseCallRecords.TabIndex = 431
        Me.chkCloseCallRecords.Text = "Recorded Calls"
        Me.chkCloseCallRecords.UseVisualStyleBackColor = True
        Me.btnCloseEndofDayParts.Location = New System.Drawing.Point(224, 44)
        Me.btnCloseEndofDayParts.Name = "btnCloseEndofDayParts"
        Me.btnCloseEndofDayParts.Size = New System.Drawing.Size(58, 30)
        Me.btnCloseEndofDayParts.TabIndex = 429
        Me.btnCloseEndofDayParts.Text = "Close"
        Me.btnCloseEndofDayParts.UseVisualStyleBackColor = True
        Me.Label164.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label164.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label164.Location = New System.Drawing.Point(8, 78)
        Me.Label164.Name = "Label164"
        Me.Label164.Size = New System.Drawing.Size(56, 16)
        Me.Label164.TabIndex = 321
        Me.Label164.Text = "Options:"
        Me.tlpChangeStatus.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.tlpChangeStatus.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.tlpChangeStatus.ColumnCount = 1
        Me.tlpChangeStatus.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpChangeStatus.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpChangeStatus.Controls.Add(Me.GroupBox32, 0, 0)
        Me.tlpChangeStatus.Location = New System.Drawing.Point(196, 86)
        Me.tlpChangeStatus.Name = "tlpChangeStatus"
        Me.tlpChangeStatus.RowCount = 1
        Me.tlpChangeStatus.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.tlpChangeStatus.Size = New System.Drawing.Size(235, 165)
        Me.tlpChangeStatus.TabIndex = 437
        Me.tlpChangeStatus.Visible = False
        Me.GroupBox32.BackColor = System.Drawing.SystemColors.Window
        Me.GroupBox32.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.GroupBox32.Controls.Add(Me.lblOriginalCheckNo)
        Me.GroupBox32.Controls.Add(Me.lblTrackID)
        Me.GroupBox32.Controls.Add(Me.lblCheckNoSelChange)
        Me.GroupBox32.Controls.Add(Me.lblNameSelChange)
        Me.GroupBox32.Controls.Add(Me.lblStatusSelChange)
        Me.GroupBox32.Controls.Add(Me.lblOrderSelChange)
        Me.GroupBox32.Controls.Add(Me.txtCheckNo)
        Me.GroupBox32.Controls.Add(Me.Label167)
        Me.GroupBox32.Controls.Add(Me.cmdCloseChangeStatus)
        Me.GroupBox32.Controls.Add(Me.cmdChangeStatus)
        Me.GroupBox32.Controls.Add(Me.cmbNewStatus)
        Me.GroupBox32.Controls.Add(Me.Label165)
        Me.GroupBox32.Controls.Add(Me.Label166)
        Me.GroupBox32.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.GroupBox32.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox32.Name = "GroupBox32"
        Me.GroupBox32.Padding = New System.Windows.Forms.Padding(5)
        Me.GroupBox32.Size = New System.Drawing.Size(223, 152)
        Me.GroupBox32.TabIndex = 342
        Me.GroupBox32.TabStop = False
        Me.lblOriginalCheckNo.Location = New System.Drawing.Point(10, 33)
        Me.lblOriginalCheckNo.Name = "lblOriginalCheckNo"
        Me.lblOriginalCheckNo.Size = New System.Drawing.Size(49, 16)
        Me.lblOriginalCheckNo.TabIndex = 437
        Me.lblOriginalCheckNo.Text = ": "
        Me.lblTrackID.Location = New System.Drawing.Point(104, 97)
        Me.lblTrackID.Name = "lblTrackID"
        Me.lblTrackID.Size = New System.Drawing.Size(49, 16)
        Me.lblTrackID.TabIndex = 436
        Me.lblTrackID.Text = ": "
        Me.lblCheckNoSelChange.Location = New System.Drawing.Point(162, 20)
        Me.lblCheckNoSelChange.Name = "lblCheckNoSelChange"
        Me.lblCheckNoSelChange.Size = New System.Drawing.Size(49, 16)
        Me.lblCheckNoSelChange.TabIndex = 435
        Me.lblCheckNoSelChange.Text = ": "
        Me.lblNameSelChange.Location = New System.Drawing.Point(103, 52)
        Me.lblNameSelChange.Name = "lblNameSelChange"
        Me.lblNameSelChange.Size = New System.Drawing.Size(106, 16)
        Me.lblNameSelChange.TabIndex = 434
        Me.lblNameSelChange.Text = ":"
        Me.lblStatusSelChange.Location = New System.Drawing.Point(103, 36)
        Me.lblStatusSelChange.Name = "lblStatusSelChange"
        Me.lblStatusSelChange.Size = New System.Drawing.Size(106, 16)
        Me.lblStatusSelChange.TabIndex = 433
        Me.lblStatusSelChange.Text = ": "
        Me.lblOrderSelChange.Location = New System.Drawing.Point(103, 18)
        Me.lblOrderSelChange.Name = "lblOrderSelChange"
        Me.lblOrderSelChange.Size = New System.Drawing.Size(49, 16)
        Me.lblOrderSelChange.TabIndex = 432
        Me.lblOrderSelChange.Text = ": "
        Me.txtCheckNo.Enabled = False
        Me.txtCheckNo.Location = New System.Drawing.Point(7, 119)
        Me.txtCheckNo.Name = "txtCheckNo"
        Me.txtCheckNo.Size = New System.Drawing.Size(73, 20)
        Me.txtCheckNo.TabIndex = 430
        Me.Label167.AutoSize = True
        Me.Label167.Location = New System.Drawing.Point(6, 104)
        Me.Label167.Name = "Label167"
        Me.Label167.Size = New System.Drawing.Size(61, 13)
        Me.Label167.TabIndex = 431
        Me.Label167.Text = "Check No.:"
        Me.cmdCloseChangeStatus.Location = New System.Drawing.Point(159, 112)
        Me.cmdCloseChangeStatus.Name = "cmdCloseChangeStatus"
        Me.cmdCloseChangeStatus.Size = New System.Drawing.Size(55, 30)
        Me.cmdCloseChangeStatus.TabIndex = 429
        Me.cmdCloseChangeStatus.Text = "Close"
        Me.cmdCloseChangeStatus.UseVisualStyleBackColor = True
        Me.cmdChangeStatus.Location = New System.Drawing.Point(103, 112)
        Me.cmdChangeStatus.Name = "cmdChangeStatus"
        Me.cmdChangeStatus.Size = New System.Drawing.Size(55, 30)
        Me.cmdChangeStatus.TabIndex = 428
        Me.cmdChangeStatus.Text = "Ok"
        Me.cmdChangeStatus.UseVisualStyleBackColor = True
        Me.cmbNewStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNewStatus.Items.AddRange(New Object() {"RECEIVED-CANCELLED", "RECEIVED"})
        Me.cmbNewStatus.Location = New System.Drawing.Point(7, 72)
        Me.cmbNewStatus.Name = "cmbNewStatus"
        Me.cmbNewStatus.Size = New System.Drawing.Size(205, 21)
        Me.cmbNewStatus.TabIndex = 427
        Me.Label165.Location = New System.Drawing.Point(7, 54)
        Me.Label165.Name = "Label165"
        Me.Label165.Size = New System.Drawing.Size(72, 16)
        Me.Label165.TabIndex = 338
        Me.Label165.Text = "Status : "
        Me.Label166.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label166.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label166.Location = New System.Drawing.Point(5, 18)
        Me.Label166.Name = "Label166"
        Me.Label166.Size = New System.Drawing.Size(97, 16)
        Me.Label166.TabIndex = 321
        Me.Label166.Text = "Change Status:"
        Me.tlpSplashLoading.BackColor = System.Drawing.SystemColors.Control
        Me.tlpSplashLoading.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.tlpSplashLoading.ColumnCount = 1
        Me.tlpSplashLoading.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpSplashLoading.Controls.Add(Me.TableLayoutPanel11, 0, 0)
        Me.tlpSplashLoading.Location = New System.Drawing.Point(178, 262)
        Me.tlpSplashLoading.Name = "tlpSplashLoading"
        Me.tlpSplashLoading.RowCount = 1
        Me.tlpSplashLoading.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpSplashLoading.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 210.0!))
        Me.tlpSplashLoading.Size = New System.Drawing.Size(190, 213)
        Me.tlpSplashLoading.TabIndex = 439
        Me.tlpSplashLoading.Visible = False
        Me.TableLayoutPanel11.ColumnCount = 1
        Me.TableLayoutPanel11.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel11.Controls.Add(Me.Panel43, 0, 0)
        Me.TableLayoutPanel11.Controls.Add(Me.PictureBox9, 0, 1)
        Me.TableLayoutPanel11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel11.Location = New System.Drawing.Point(6, 6)
        Me.TableLayoutPanel11.Name = "TableLayoutPanel11"
        Me.TableLayoutPanel11.RowCount = 2
        Me.TableLayoutPanel11.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 12.43781!))
        Me.TableLayoutPanel11.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 87.56219!))
        Me.TableLayoutPanel11.Size = New System.Drawing.Size(178, 201)
        Me.TableLayoutPanel11.TabIndex = 0
        Me.Panel43.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel43.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel43.Controls.Add(Me.Label170)
        Me.Panel43.Location = New System.Drawing.Point(3, 3)
        Me.Panel43.Name = "Panel43"
        Me.Panel43.Size = New System.Drawing.Size(172, 18)
        Me.Panel43.TabIndex = 206
        Me.Label170.BackColor = System.Drawing.Color.Transparent
        Me.Label170.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label170.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Label170.Location = New System.Drawing.Point(2, 2)
        Me.Label170.Name = "Label170"
        Me.Label170.Size = New System.Drawing.Size(128, 14)
        Me.Label170.TabIndex = 0
        Me.Label170.Text = "Please wait....."
        Me.Label170.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.PictureBox9.BackgroundImage = My.Resources.Resources.loading3
        Me.PictureBox9.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox9.Location = New System.Drawing.Point(3, 27)
        Me.PictureBox9.Name = "PictureBox9"
        Me.PictureBox9.Size = New System.Drawing.Size(172, 171)
        Me.PictureBox9.TabIndex = 207
        Me.PictureBox9.TabStop = False
        Me.tlpBreakOptionList.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.tlpBreakOptionList.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.tlpBreakOptionList.ColumnCount = 1
        Me.tlpBreakOptionList.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpBreakOptionList.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpBreakOptionList.Controls.Add(Me.Panel44, 0, 0)
        Me.tlpBreakOptionList.Location = New System.Drawing.Point(369, 1225)
        Me.tlpBreakOptionList.Name = "tlpBreakOptionList"
        Me.tlpBreakOptionList.RowCount = 1
        Me.tlpBreakOptionList.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.tlpBreakOptionList.Size = New System.Drawing.Size(289, 287)
        Me.tlpBreakOptionList.TabIndex = 440
        Me.tlpBreakOptionList.Visible = False
        Me.Panel44.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Panel44.Controls.Add(Me.btnDelBkOpt)
        Me.Panel44.Controls.Add(Me.Panel46)
        Me.Panel44.Controls.Add(Me.btnCloseBkOpt)
        Me.Panel44.Controls.Add(Me.Label173)
        Me.Panel44.Controls.Add(Me.btnAddBkOpt)
        Me.Panel44.Controls.Add(Me.TableLayoutPanel15)
        Me.Panel44.Location = New System.Drawing.Point(6, 6)
        Me.Panel44.Name = "Panel44"
        Me.Panel44.Size = New System.Drawing.Size(277, 275)
        Me.Panel44.TabIndex = 0
        Me.btnDelBkOpt.Location = New System.Drawing.Point(219, 59)
        Me.btnDelBkOpt.Name = "btnDelBkOpt"
        Me.btnDelBkOpt.Size = New System.Drawing.Size(55, 30)
        Me.btnDelBkOpt.TabIndex = 394
        Me.btnDelBkOpt.Text = "Delete"
        Me.btnDelBkOpt.UseVisualStyleBackColor = True
        Me.Panel46.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel46.Controls.Add(Me.txtBreakOption)
        Me.Panel46.Location = New System.Drawing.Point(4, 228)
        Me.Panel46.Name = "Panel46"
        Me.Panel46.Size = New System.Drawing.Size(207, 34)
        Me.Panel46.TabIndex = 391
        Me.txtBreakOption.Location = New System.Drawing.Point(5, 5)
        Me.txtBreakOption.Name = "txtBreakOption"
        Me.txtBreakOption.Size = New System.Drawing.Size(194, 20)
        Me.txtBreakOption.TabIndex = 0
        Me.btnCloseBkOpt.Location = New System.Drawing.Point(219, 95)
        Me.btnCloseBkOpt.Name = "btnCloseBkOpt"
        Me.btnCloseBkOpt.Size = New System.Drawing.Size(55, 30)
        Me.btnCloseBkOpt.TabIndex = 390
        Me.btnCloseBkOpt.Text = "Close"
        Me.btnCloseBkOpt.UseVisualStyleBackColor = True
        Me.Label173.BackColor = System.Drawing.Color.Transparent
        Me.Label173.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label173.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label173.Location = New System.Drawing.Point(3, 4)
        Me.Label173.Name = "Label173"
        Me.Label173.Size = New System.Drawing.Size(156, 15)
        Me.Label173.TabIndex = 205
        Me.Label173.Text = "Break Options:"
        Me.Label173.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddBkOpt.Location = New System.Drawing.Point(219, 23)
        Me.btnAddBkOpt.Name = "btnAddBkOpt"
        Me.btnAddBkOpt.Size = New System.Drawing.Size(55, 30)
        Me.btnAddBkOpt.TabIndex = 195
        Me.btnAddBkOpt.Text = "Add"
        Me.btnAddBkOpt.UseVisualStyleBackColor = True
        Me.TableLayoutPanel15.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.TableLayoutPanel15.ColumnCount = 1
        Me.TableLayoutPanel15.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel15.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel15.Controls.Add(Me.lstBreakOptions, 0, 0)
        Me.TableLayoutPanel15.Location = New System.Drawing.Point(4, 22)
        Me.TableLayoutPanel15.Name = "TableLayoutPanel15"
        Me.TableLayoutPanel15.RowCount = 1
        Me.TableLayoutPanel15.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.TableLayoutPanel15.Size = New System.Drawing.Size(207, 199)
        Me.TableLayoutPanel15.TabIndex = 194
        Me.lstBreakOptions.FormattingEnabled = True
        Me.lstBreakOptions.IntegralHeight = False
        Me.lstBreakOptions.Location = New System.Drawing.Point(6, 6)
        Me.lstBreakOptions.Name = "lstBreakOptions"
        Me.lstBreakOptions.Size = New System.Drawing.Size(195, 187)
        Me.lstBreakOptions.TabIndex = 390
        Me.tlbFilterUser.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.tlbFilterUser.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.tlbFilterUser.ColumnCount = 1
        Me.tlbFilterUser.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlbFilterUser.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlbFilterUser.Controls.Add(Me.GroupBox33, 0, 0)
        Me.tlbFilterUser.Location = New System.Drawing.Point(1796, 286)
        Me.tlbFilterUser.Name = "tlbFilterUser"
        Me.tlbFilterUser.RowCount = 1
        Me.tlbFilterUser.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.tlbFilterUser.Size = New System.Drawing.Size(319, 160)
        Me.tlbFilterUser.TabIndex = 441
        Me.tlbFilterUser.Visible = False
        Me.GroupBox33.BackColor = System.Drawing.SystemColors.Window
        Me.GroupBox33.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.GroupBox33.Controls.Add(Me.GroupBox34)
        Me.GroupBox33.Controls.Add(Me.btnCloseUserFilter)
        Me.GroupBox33.Controls.Add(Me.Label180)
        Me.GroupBox33.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.GroupBox33.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox33.Name = "GroupBox33"
        Me.GroupBox33.Padding = New System.Windows.Forms.Padding(5)
        Me.GroupBox33.Size = New System.Drawing.Size(307, 146)
        Me.GroupBox33.TabIndex = 342
        Me.GroupBox33.TabStop = False
        Me.GroupBox34.Controls.Add(Me.rbFilterAll)
        Me.GroupBox34.Controls.Add(Me.rbFilterBreak)
        Me.GroupBox34.Controls.Add(Me.rbFilterIdle)
        Me.GroupBox34.Controls.Add(Me.rbFilterOffLine)
        Me.GroupBox34.Controls.Add(Me.rbFilterBusy)
        Me.GroupBox34.Location = New System.Drawing.Point(5, 42)
        Me.GroupBox34.Name = "GroupBox34"
        Me.GroupBox34.Size = New System.Drawing.Size(294, 58)
        Me.GroupBox34.TabIndex = 435
        Me.GroupBox34.TabStop = False
        Me.GroupBox34.Text = "Options"
        Me.rbFilterAll.AutoSize = True
        Me.rbFilterAll.Checked = True
        Me.rbFilterAll.Location = New System.Drawing.Point(8, 21)
        Me.rbFilterAll.Name = "rbFilterAll"
        Me.rbFilterAll.Size = New System.Drawing.Size(36, 17)
        Me.rbFilterAll.TabIndex = 430
        Me.rbFilterAll.TabStop = True
        Me.rbFilterAll.Text = "All"
        Me.rbFilterAll.UseVisualStyleBackColor = True
        Me.rbFilterBreak.AutoSize = True
        Me.rbFilterBreak.Location = New System.Drawing.Point(224, 22)
        Me.rbFilterBreak.Name = "rbFilterBreak"
        Me.rbFilterBreak.Size = New System.Drawing.Size(53, 17)
        Me.rbFilterBreak.TabIndex = 434
        Me.rbFilterBreak.Text = "Break"
        Me.rbFilterBreak.UseVisualStyleBackColor = True
        Me.rbFilterIdle.AutoSize = True
        Me.rbFilterIdle.Location = New System.Drawing.Point(57, 21)
        Me.rbFilterIdle.Name = "rbFilterIdle"
        Me.rbFilterIdle.Size = New System.Drawing.Size(42, 17)
        Me.rbFilterIdle.TabIndex = 431
        Me.rbFilterIdle.Text = "Idle"
        Me.rbFilterIdle.UseVisualStyleBackColor = True
        Me.rbFilterOffLine.AutoSize = True
        Me.rbFilterOffLine.Location = New System.Drawing.Point(158, 22)
        Me.rbFilterOffLine.Name = "rbFilterOffLine"
        Me.rbFilterOffLine.Size = New System.Drawing.Size(62, 17)
        Me.rbFilterOffLine.TabIndex = 433
        Me.rbFilterOffLine.Text = "Off Line"
        Me.rbFilterOffLine.UseVisualStyleBackColor = True
        Me.rbFilterBusy.AutoSize = True
        Me.rbFilterBusy.Location = New System.Drawing.Point(105, 22)
        Me.rbFilterBusy.Name = "rbFilterBusy"
        Me.rbFilterBusy.Size = New System.Drawing.Size(48, 17)
        Me.rbFilterBusy.TabIndex = 432
        Me.rbFilterBusy.Text = "Busy"
        Me.rbFilterBusy.UseVisualStyleBackColor = True
        Me.btnCloseUserFilter.Location = New System.Drawing.Point(112, 106)
        Me.btnCloseUserFilter.Name = "btnCloseUserFilter"
        Me.btnCloseUserFilter.Size = New System.Drawing.Size(80, 30)
        Me.btnCloseUserFilter.TabIndex = 429
        Me.btnCloseUserFilter.Text = "Apply"
        Me.btnCloseUserFilter.UseVisualStyleBackColor = True
        Me.Label180.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label180.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label180.Location = New System.Drawing.Point(5, 18)
        Me.Label180.Name = "Label180"
        Me.Label180.Size = New System.Drawing.Size(97, 16)
        Me.Label180.TabIndex = 321
        Me.Label180.Text = "Filter Users:"
        Me.stbStatus.BackColor = System.Drawing.Color.Transparent
        Me.stbStatus.BackgroundImage = My.Resources.Resources.captchabg
        Me.stbStatus.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.stbStatus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblStatus, Me.lblStationInf, Me.lblUserInf, Me.lblProxyInf})
        Me.stbStatus.Location = New System.Drawing.Point(0, 714)
        Me.stbStatus.Name = "stbStatus"
        Me.stbStatus.Size = New System.Drawing.Size(1026, 22)
        Me.stbStatus.TabIndex = 220
        Me.stbStatus.Text = "StatusStrip1"
        Me.lblStatus.AutoSize = False
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(200, 17)
        Me.lblStationInf.AutoSize = False
        Me.lblStationInf.Image = My.Resources.Resources.Checking_area
        Me.lblStationInf.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblStationInf.Name = "lblStationInf"
        Me.lblStationInf.Size = New System.Drawing.Size(120, 17)
        Me.lblUserInf.AutoSize = False
        Me.lblUserInf.Image = My.Resources.Resources.User
        Me.lblUserInf.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblUserInf.Name = "lblUserInf"
        Me.lblUserInf.Size = New System.Drawing.Size(120, 17)
        Me.lblProxyInf.AutoSize = False
        Me.lblProxyInf.Image = My.Resources.Resources.Server
        Me.lblProxyInf.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblProxyInf.Name = "lblProxyInf"
        Me.lblProxyInf.Size = New System.Drawing.Size(120, 17)
        Me.PictureBox1.Image = My.Resources.Resources.imgpanel2
        Me.PictureBox1.Location = New System.Drawing.Point(351, 309)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(320, 4)
        Me.PictureBox1.TabIndex = 202
        Me.PictureBox1.TabStop = False
        Me.PictureBox2.Image = My.Resources.Resources.imgpanel2
        Me.PictureBox2.Location = New System.Drawing.Point(350, 50)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(320, 4)
        Me.PictureBox2.TabIndex = 200
        Me.PictureBox2.TabStop = False
        Me.PanelScreen.AllowDrop = True
        Me.PanelScreen.BackgroundImage = My.Resources.Resources.ccdexscrnew3
        Me.PanelScreen.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PanelScreen.Controls.Add(Me.lblDuration)
        Me.PanelScreen.Controls.Add(Me.lblCallerInfo)
        Me.PanelScreen.Controls.Add(Me.pictImgLine8)
        Me.PanelScreen.Controls.Add(Me.pictImgLine7)
        Me.PanelScreen.Controls.Add(Me.pictImgLine6)
        Me.PanelScreen.Controls.Add(Me.pictImgLine5)
        Me.PanelScreen.Controls.Add(Me.pictImgLine4)
        Me.PanelScreen.Controls.Add(Me.pictImgLine3)
        Me.PanelScreen.Controls.Add(Me.pictImgLine2)
        Me.PanelScreen.Controls.Add(Me.pictImgLine1)
        Me.PanelScreen.Controls.Add(Me.lblimgspk)
        Me.PanelScreen.Controls.Add(Me.lblTalkTime)
        Me.PanelScreen.Controls.Add(Me.PanelSpk)
        Me.PanelScreen.Controls.Add(Me.lblimgmuteon)
        Me.PanelScreen.Controls.Add(Me.pictOffLine)
        Me.PanelScreen.Controls.Add(Me.lblExtension)
        Me.PanelScreen.Controls.Add(Me.lblDisplayLine)
        Me.PanelScreen.Controls.Add(Me.lblScrDisplay)
        Me.PanelScreen.Controls.Add(Me.cmbNumberToDial)
        Me.PanelScreen.Controls.Add(Me.cmdOnOffLine)
        Me.PanelScreen.Controls.Add(Me.cmdHangupCall)
        Me.PanelScreen.Controls.Add(Me.BtnDialPadNo)
        Me.PanelScreen.Controls.Add(Me.BtnDialPad0)
        Me.PanelScreen.Controls.Add(Me.BtnDialPadStar)
        Me.PanelScreen.Controls.Add(Me.BnThreeWay)
        Me.PanelScreen.Controls.Add(Me.cmdHold)
        Me.PanelScreen.Controls.Add(Me.BtnDialPad9)
        Me.PanelScreen.Controls.Add(Me.BtnDialPad8)
        Me.PanelScreen.Controls.Add(Me.BtnDialPad7)
        Me.PanelScreen.Controls.Add(Me.BnForwardTo)
        Me.PanelScreen.Controls.Add(Me.Cancel)
        Me.PanelScreen.Controls.Add(Me.BtnDialPad6)
        Me.PanelScreen.Controls.Add(Me.BtnDialPad5)
        Me.PanelScreen.Controls.Add(Me.BtnDialPad4)
        Me.PanelScreen.Controls.Add(Me.DialDirect)
        Me.PanelScreen.Controls.Add(Me.BtnDialPad2)
        Me.PanelScreen.Controls.Add(Me.BnTransferDial)
        Me.PanelScreen.Controls.Add(Me.BtnDialPad3)
        Me.PanelScreen.Controls.Add(Me.BtnDialPad1)
        Me.PanelScreen.Controls.Add(Me.lblMicSel)
        Me.PanelScreen.Location = New System.Drawing.Point(358, 54)
        Me.PanelScreen.Name = "PanelScreen"
        Me.PanelScreen.Size = New System.Drawing.Size(308, 256)
        Me.PanelScreen.TabIndex = 198
        Me.lblDuration.AutoSize = True
        Me.lblDuration.BackColor = System.Drawing.Color.Transparent
        Me.lblDuration.Font = New System.Drawing.Font("Tahoma", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDuration.Location = New System.Drawing.Point(216, 73)
        Me.lblDuration.Name = "lblDuration"
        Me.lblDuration.Size = New System.Drawing.Size(17, 10)
        Me.lblDuration.TabIndex = 216
        Me.lblDuration.Text = "    "
        Me.lblCallerInfo.AutoSize = True
        Me.lblCallerInfo.BackColor = System.Drawing.Color.Transparent
    End Sub

End Class
