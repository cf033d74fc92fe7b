Partial Class frmCMS
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart6()

        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCMS))

        cmbSearchParamsQO.Location = New System.Drawing.Point(4, 69)
        cmbSearchParamsQO.Name = "cmbSearchParamsQO"
        cmbSearchParamsQO.Size = New System.Drawing.Size(135, 21)
        cmbSearchParamsQO.TabIndex = 21
        Label89.Location = New System.Drawing.Point(0, 10)
        Label89.Name = "Label89"
        Label89.Size = New System.Drawing.Size(55, 16)
        Label89.TabIndex = 17
        Label89.Text = "Search by"
        cmbSearchByQO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmbSearchByQO.Location = New System.Drawing.Point(6, 26)
        cmbSearchByQO.Name = "cmbSearchByQO"
        cmbSearchByQO.Size = New System.Drawing.Size(133, 21)
        cmbSearchByQO.TabIndex = 18
        GroupBox24.Controls.Add(btnSelCompanyOrd)
        GroupBox24.Controls.Add(chkHistoryOrders)
        GroupBox24.Controls.Add(cmbUserFilterQO)
        GroupBox24.Controls.Add(cmbcmbOrderBranchID)
        GroupBox24.Controls.Add(cmbUserIDFilterQO)
        GroupBox24.Controls.Add(cmbOrderBranch)
        GroupBox24.Controls.Add(Label90)
        GroupBox24.Controls.Add(dtpEndTimeOrd)
        GroupBox24.Controls.Add(dtpInitTimeOrd)
        GroupBox24.Controls.Add(lblDateTo)
        GroupBox24.Controls.Add(dtpEndDateOrd)
        GroupBox24.Controls.Add(Label92)
        GroupBox24.Controls.Add(chkusedatetimeQO)
        GroupBox24.Controls.Add(lblDateFrom)
        GroupBox24.Controls.Add(dtpInitDateOrd)
        GroupBox24.Controls.Add(cmdFilterCallsQO)
        GroupBox24.Controls.Add(Label94)
        GroupBox24.Location = New System.Drawing.Point(2, 1)
        GroupBox24.Name = "GroupBox24"
        GroupBox24.Size = New System.Drawing.Size(415, 106)
        GroupBox24.TabIndex = 335
        GroupBox24.TabStop = False
        btnSelCompanyOrd.BackgroundImage = CType(resources.GetObject("btnSelCompanyOrd.BackgroundImage"), System.Drawing.Image)
        btnSelCompanyOrd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        btnSelCompanyOrd.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        btnSelCompanyOrd.FlatAppearance.BorderSize = 0
        btnSelCompanyOrd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        btnSelCompanyOrd.Location = New System.Drawing.Point(46, 13)
        btnSelCompanyOrd.Name = "btnSelCompanyOrd"
        btnSelCompanyOrd.Size = New System.Drawing.Size(14, 13)
        btnSelCompanyOrd.TabIndex = 398
        btnSelCompanyOrd.UseVisualStyleBackColor = True
        chkHistoryOrders.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        chkHistoryOrders.Location = New System.Drawing.Point(109, 8)
        chkHistoryOrders.Name = "chkHistoryOrders"
        chkHistoryOrders.Size = New System.Drawing.Size(70, 16)
        chkHistoryOrders.TabIndex = 395
        chkHistoryOrders.Text = "History"
        cmbUserFilterQO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmbUserFilterQO.Location = New System.Drawing.Point(4, 70)
        cmbUserFilterQO.Name = "cmbUserFilterQO"
        cmbUserFilterQO.Size = New System.Drawing.Size(175, 21)
        cmbUserFilterQO.TabIndex = 18
        cmbcmbOrderBranchID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmbcmbOrderBranchID.Location = New System.Drawing.Point(268, 88)
        cmbcmbOrderBranchID.Name = "cmbcmbOrderBranchID"
        cmbcmbOrderBranchID.Size = New System.Drawing.Size(81, 21)
        cmbcmbOrderBranchID.TabIndex = 394
        cmbcmbOrderBranchID.Visible = False
        cmbUserIDFilterQO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmbUserIDFilterQO.Location = New System.Drawing.Point(183, 90)
        cmbUserIDFilterQO.Name = "cmbUserIDFilterQO"
        cmbUserIDFilterQO.Size = New System.Drawing.Size(81, 21)
        cmbUserIDFilterQO.TabIndex = 393
        cmbUserIDFilterQO.Visible = False
        cmbOrderBranch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmbOrderBranch.Location = New System.Drawing.Point(4, 28)
        cmbOrderBranch.Name = "cmbOrderBranch"
        cmbOrderBranch.Size = New System.Drawing.Size(175, 21)
        cmbOrderBranch.TabIndex = 383
        Label90.Location = New System.Drawing.Point(280, 54)
        Label90.Name = "Label90"
        Label90.Size = New System.Drawing.Size(68, 16)
        Label90.TabIndex = 389
        Label90.Text = "Time To:"
        dtpEndTimeOrd.Enabled = False
        dtpEndTimeOrd.Format = System.Windows.Forms.DateTimePickerFormat.Time
        dtpEndTimeOrd.Location = New System.Drawing.Point(283, 71)
        dtpEndTimeOrd.Name = "dtpEndTimeOrd"
        dtpEndTimeOrd.Size = New System.Drawing.Size(85, 20)
        dtpEndTimeOrd.TabIndex = 388
        dtpInitTimeOrd.Enabled = False
        dtpInitTimeOrd.Format = System.Windows.Forms.DateTimePickerFormat.Time
        dtpInitTimeOrd.Location = New System.Drawing.Point(283, 28)
        dtpInitTimeOrd.Name = "dtpInitTimeOrd"
        dtpInitTimeOrd.Size = New System.Drawing.Size(84, 20)
        dtpInitTimeOrd.TabIndex = 386
        lblDateTo.Location = New System.Drawing.Point(182, 53)
        lblDateTo.Name = "lblDateTo"
        lblDateTo.Size = New System.Drawing.Size(68, 16)
        lblDateTo.TabIndex = 385
        lblDateTo.Text = "Date To:"
        dtpEndDateOrd.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        dtpEndDateOrd.Location = New System.Drawing.Point(185, 70)
        dtpEndDateOrd.Name = "dtpEndDateOrd"
        dtpEndDateOrd.Size = New System.Drawing.Size(94, 20)
        dtpEndDateOrd.TabIndex = 384
        Label92.Location = New System.Drawing.Point(2, 12)
        Label92.Name = "Label92"
        Label92.Size = New System.Drawing.Size(62, 16)
        Label92.TabIndex = 382
        Label92.Text = "Branch :"
        chkusedatetimeQO.Location = New System.Drawing.Point(284, 9)
        chkusedatetimeQO.Name = "chkusedatetimeQO"
        chkusedatetimeQO.Size = New System.Drawing.Size(78, 16)
        chkusedatetimeQO.TabIndex = 378
        chkusedatetimeQO.Text = "Time From:"
        lblDateFrom.Location = New System.Drawing.Point(182, 10)
        lblDateFrom.Name = "lblDateFrom"
        lblDateFrom.Size = New System.Drawing.Size(68, 16)
        lblDateFrom.TabIndex = 376
        lblDateFrom.Text = "Date From:"
        dtpInitDateOrd.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        dtpInitDateOrd.Location = New System.Drawing.Point(185, 27)
        dtpInitDateOrd.Name = "dtpInitDateOrd"
        dtpInitDateOrd.Size = New System.Drawing.Size(94, 20)
        dtpInitDateOrd.TabIndex = 375
        cmdFilterCallsQO.Image = CType(resources.GetObject("cmdFilterCallsQO.Image"), System.Drawing.Image)
        cmdFilterCallsQO.Location = New System.Drawing.Point(374, 22)
        cmdFilterCallsQO.Name = "cmdFilterCallsQO"
        cmdFilterCallsQO.Size = New System.Drawing.Size(34, 71)
        cmdFilterCallsQO.TabIndex = 373
        cmdFilterCallsQO.UseVisualStyleBackColor = True
        Label94.Location = New System.Drawing.Point(2, 55)
        Label94.Name = "Label94"
        Label94.Size = New System.Drawing.Size(56, 16)
        Label94.TabIndex = 17
        Label94.Text = "User :"
        TabPage9.Controls.Add(TabControl3)
        TabPage9.Location = New System.Drawing.Point(4, 22)
        TabPage9.Name = "TabPage9"
        TabPage9.Size = New System.Drawing.Size(654, 339)
        TabPage9.TabIndex = 7
        TabPage9.Text = "Location Management"
        TabPage9.UseVisualStyleBackColor = True
        TabControl3.Controls.Add(TabPage10)
        TabControl3.Controls.Add(TabPage11)
        TabControl3.Controls.Add(TabPage12)
        TabControl3.Location = New System.Drawing.Point(0, 2)
        TabControl3.Name = "TabControl3"
        TabControl3.SelectedIndex = 0
        TabControl3.Size = New System.Drawing.Size(728, 341)
        TabControl3.TabIndex = 337
        TabPage10.Controls.Add(tlpGrpAddAll)
        TabPage10.Controls.Add(btnSelCompanyPrd)
        TabPage10.Controls.Add(tlpGrpAddItems)
        TabPage10.Controls.Add(Panel40)
        TabPage10.Controls.Add(dgrdBuscarArticulos)
        TabPage10.Controls.Add(btnGroupOutALL)
        TabPage10.Controls.Add(btnItemOut)
        TabPage10.Controls.Add(GroupBox25)
        TabPage10.Controls.Add(Label120)
        TabPage10.Location = New System.Drawing.Point(4, 22)
        TabPage10.Name = "TabPage10"
        TabPage10.Padding = New System.Windows.Forms.Padding(3)
        TabPage10.Size = New System.Drawing.Size(720, 315)
        TabPage10.TabIndex = 0
        TabPage10.Text = "Products"
        TabPage10.UseVisualStyleBackColor = True
        tlpGrpAddAll.BackColor = System.Drawing.SystemColors.AppWorkspace
        tlpGrpAddAll.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        tlpGrpAddAll.ColumnCount = 1
        tlpGrpAddAll.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        tlpGrpAddAll.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        tlpGrpAddAll.Controls.Add(GrpAddAll, 0, 0)
        tlpGrpAddAll.Location = New System.Drawing.Point(126, 113)
        tlpGrpAddAll.Name = "tlpGrpAddAll"
        tlpGrpAddAll.RowCount = 1
        tlpGrpAddAll.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        tlpGrpAddAll.Size = New System.Drawing.Size(443, 289)
        tlpGrpAddAll.TabIndex = 424
        tlpGrpAddAll.Visible = False
        GrpAddAll.BackColor = System.Drawing.SystemColors.Window
        GrpAddAll.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        GrpAddAll.Controls.Add(btnSaveOutAll)
        GrpAddAll.Controls.Add(btnCancelOutAll)
        GrpAddAll.Controls.Add(Label109)
        GrpAddAll.Controls.Add(cmbLocationIDAll)
        GrpAddAll.Controls.Add(cmbLocationAll)
        GrpAddAll.Controls.Add(txtItemNoteAll)
        GrpAddAll.Controls.Add(Label110)
        GrpAddAll.Controls.Add(Label111)
        GrpAddAll.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        GrpAddAll.Location = New System.Drawing.Point(6, 6)
        GrpAddAll.Name = "GrpAddAll"
        GrpAddAll.Padding = New System.Windows.Forms.Padding(5)
        GrpAddAll.Size = New System.Drawing.Size(431, 275)
        GrpAddAll.TabIndex = 342
        GrpAddAll.TabStop = False
        btnSaveOutAll.Location = New System.Drawing.Point(276, 242)
        btnSaveOutAll.Name = "btnSaveOutAll"
        btnSaveOutAll.Size = New System.Drawing.Size(71, 24)
        btnSaveOutAll.TabIndex = 340
        btnSaveOutAll.Text = "&Save"
        btnSaveOutAll.UseVisualStyleBackColor = True
        btnCancelOutAll.Location = New System.Drawing.Point(353, 242)
        btnCancelOutAll.Name = "btnCancelOutAll"
        btnCancelOutAll.Size = New System.Drawing.Size(71, 24)
        btnCancelOutAll.TabIndex = 339
        btnCancelOutAll.Text = "&Cancel"
        btnCancelOutAll.UseVisualStyleBackColor = True
        Label109.Location = New System.Drawing.Point(8, 82)
        Label109.Name = "Label109"
        Label109.Size = New System.Drawing.Size(72, 16)
        Label109.TabIndex = 338
        Label109.Text = "Note :"
        cmbLocationIDAll.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmbLocationIDAll.Location = New System.Drawing.Point(312, 21)
        cmbLocationIDAll.Name = "cmbLocationIDAll"
        cmbLocationIDAll.Size = New System.Drawing.Size(88, 21)
        cmbLocationIDAll.TabIndex = 337
        cmbLocationIDAll.Visible = False
        cmbLocationAll.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmbLocationAll.Location = New System.Drawing.Point(11, 51)
        cmbLocationAll.Name = "cmbLocationAll"
        cmbLocationAll.Size = New System.Drawing.Size(238, 21)
        cmbLocationAll.TabIndex = 336
        txtItemNoteAll.AcceptsReturn = True
        txtItemNoteAll.AcceptsTab = True
        txtItemNoteAll.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        txtItemNoteAll.Location = New System.Drawing.Point(9, 98)
        txtItemNoteAll.MaxLength = 254
        txtItemNoteAll.Multiline = True
        txtItemNoteAll.Name = "txtItemNoteAll"
        txtItemNoteAll.Size = New System.Drawing.Size(414, 135)
        txtItemNoteAll.TabIndex = 330
        txtItemNoteAll.Tag = "SNSNSNSXX.WorkLineCotiza@Ubica"
        Label110.Location = New System.Drawing.Point(8, 33)
        Label110.Name = "Label110"
        Label110.Size = New System.Drawing.Size(88, 16)
        Label110.TabIndex = 329
        Label110.Text = "Location Name:"
        Label111.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label111.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Label111.Location = New System.Drawing.Point(8, 13)
        Label111.Name = "Label111"
        Label111.Size = New System.Drawing.Size(204, 16)
        Label111.TabIndex = 321
        Label111.Text = "Out of sales Selected:"
        btnSelCompanyPrd.BackgroundImage = CType(resources.GetObject("btnSelCompanyPrd.BackgroundImage"), System.Drawing.Image)
        btnSelCompanyPrd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        btnSelCompanyPrd.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        btnSelCompanyPrd.FlatAppearance.BorderSize = 0
        btnSelCompanyPrd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        btnSelCompanyPrd.Location = New System.Drawing.Point(81, 12)
        btnSelCompanyPrd.Name = "btnSelCompanyPrd"
        btnSelCompanyPrd.Size = New System.Drawing.Size(14, 13)
        btnSelCompanyPrd.TabIndex = 400
        btnSelCompanyPrd.UseVisualStyleBackColor = True
        tlpGrpAddItems.BackColor = System.Drawing.SystemColors.AppWorkspace
        tlpGrpAddItems.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        tlpGrpAddItems.ColumnCount = 1
        tlpGrpAddItems.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        tlpGrpAddItems.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        tlpGrpAddItems.Controls.Add(GrpAddItems, 0, 0)
        tlpGrpAddItems.Location = New System.Drawing.Point(5, 110)
        tlpGrpAddItems.Name = "tlpGrpAddItems"
        tlpGrpAddItems.RowCount = 1
        tlpGrpAddItems.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        tlpGrpAddItems.Size = New System.Drawing.Size(421, 304)
        tlpGrpAddItems.TabIndex = 423
        tlpGrpAddItems.Visible = False
        GrpAddItems.BackColor = System.Drawing.SystemColors.Window
        GrpAddItems.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        GrpAddItems.Controls.Add(btnSaveOut)
        GrpAddItems.Controls.Add(btnCancelOut)
        GrpAddItems.Controls.Add(Label112)
        GrpAddItems.Controls.Add(cmbLocationID)
        GrpAddItems.Controls.Add(cmbLocationName)
        GrpAddItems.Controls.Add(Label113)
        GrpAddItems.Controls.Add(txtItemNote)
        GrpAddItems.Controls.Add(txtDescription)
        GrpAddItems.Controls.Add(txtItem)
        GrpAddItems.Controls.Add(Label114)
        GrpAddItems.Controls.Add(Label115)
        GrpAddItems.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        GrpAddItems.Location = New System.Drawing.Point(6, 6)
        GrpAddItems.Name = "GrpAddItems"
        GrpAddItems.Padding = New System.Windows.Forms.Padding(5)
        GrpAddItems.Size = New System.Drawing.Size(408, 290)
        GrpAddItems.TabIndex = 326
        GrpAddItems.TabStop = False
        btnSaveOut.Location = New System.Drawing.Point(255, 257)
        btnSaveOut.Name = "btnSaveOut"
        btnSaveOut.Size = New System.Drawing.Size(71, 24)
        btnSaveOut.TabIndex = 340
        btnSaveOut.Text = "&Save"
        btnSaveOut.UseVisualStyleBackColor = True
        btnCancelOut.Location = New System.Drawing.Point(332, 257)
        btnCancelOut.Name = "btnCancelOut"
        btnCancelOut.Size = New System.Drawing.Size(71, 24)
        btnCancelOut.TabIndex = 339
        btnCancelOut.Text = "&Cancel"
        btnCancelOut.UseVisualStyleBackColor = True
        Label112.Location = New System.Drawing.Point(8, 114)
        Label112.Name = "Label112"
        Label112.Size = New System.Drawing.Size(72, 16)
        Label112.TabIndex = 338
        Label112.Text = "Note :"
        cmbLocationID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmbLocationID.Location = New System.Drawing.Point(269, 19)
        cmbLocationID.Name = "cmbLocationID"
        cmbLocationID.Size = New System.Drawing.Size(103, 21)
        cmbLocationID.TabIndex = 337
        cmbLocationID.Visible = False
        cmbLocationName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmbLocationName.Location = New System.Drawing.Point(178, 60)
        cmbLocationName.Name = "cmbLocationName"
        cmbLocationName.Size = New System.Drawing.Size(220, 21)
        cmbLocationName.TabIndex = 336
        Label113.Location = New System.Drawing.Point(8, 42)
        Label113.Name = "Label113"
        Label113.Size = New System.Drawing.Size(72, 16)
        Label113.TabIndex = 335
        Label113.Text = "Item No. "
        txtItemNote.AcceptsReturn = True
        txtItemNote.AcceptsTab = True
        txtItemNote.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        txtItemNote.Location = New System.Drawing.Point(9, 133)
        txtItemNote.MaxLength = 254
        txtItemNote.Multiline = True
        txtItemNote.Name = "txtItemNote"
        txtItemNote.Size = New System.Drawing.Size(391, 118)
        txtItemNote.TabIndex = 330
        txtItemNote.Tag = "SNSNSNSXX.WorkLineCotiza@Ubica"
        txtDescription.AcceptsReturn = True
        txtDescription.AcceptsTab = True
        txtDescription.BackColor = System.Drawing.SystemColors.Window
        txtDescription.Location = New System.Drawing.Point(9, 89)
        txtDescription.MaxLength = 15
        txtDescription.Name = "txtDescription"
        txtDescription.Size = New System.Drawing.Size(389, 20)
        txtDescription.TabIndex = 332
        txtDescription.TabStop = False
        txtDescription.Tag = "SNSNSNSXX.WorkLineCotiza@Dsc"
        txtItem.AcceptsReturn = True
        txtItem.AcceptsTab = True
        txtItem.Location = New System.Drawing.Point(10, 60)
        txtItem.MaxLength = 15
        txtItem.Name = "txtItem"
        txtItem.Size = New System.Drawing.Size(128, 20)
        txtItem.TabIndex = 324
        txtItem.Tag = "SNSNSNSXX.WorkLineCotiza@ITM"
        Label114.Location = New System.Drawing.Point(175, 42)
        Label114.Name = "Label114"
        Label114.Size = New System.Drawing.Size(103, 16)
        Label114.TabIndex = 329
        Label114.Text = "Location Name:"
        Label115.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label115.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Label115.Location = New System.Drawing.Point(8, 16)
        Label115.Name = "Label115"
        Label115.Size = New System.Drawing.Size(204, 16)
        Label115.TabIndex = 321
        Label115.Text = "Item out of sales:"
        Panel40.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Panel40.BackgroundImage = My.Resources.Resources.cell_blue
        Panel40.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Panel40.Controls.Add(Label124)
        Panel40.Location = New System.Drawing.Point(6, 118)
        Panel40.Name = "Panel40"
        Panel40.Size = New System.Drawing.Size(644, 25)
        Panel40.TabIndex = 430
        Label124.BackColor = System.Drawing.Color.Transparent
        Label124.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label124.ForeColor = System.Drawing.SystemColors.ControlText
        Label124.Location = New System.Drawing.Point(3, 4)
        Label124.Name = "Label124"
        Label124.Size = New System.Drawing.Size(636, 16)
        Label124.TabIndex = 0
        Label124.Text = "Product list"
        Label124.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        dgrdBuscarArticulos.AllowSorting = False
        dgrdBuscarArticulos.CaptionVisible = False
        dgrdBuscarArticulos.DataMember = ""
        dgrdBuscarArticulos.HeaderForeColor = System.Drawing.SystemColors.ControlText
        dgrdBuscarArticulos.Location = New System.Drawing.Point(5, 142)
        dgrdBuscarArticulos.Name = "dgrdBuscarArticulos"
        dgrdBuscarArticulos.ReadOnly = True
        dgrdBuscarArticulos.Size = New System.Drawing.Size(645, 169)
        dgrdBuscarArticulos.TabIndex = 429
        dgrdBuscarArticulos.TabStop = False
        btnGroupOutALL.Location = New System.Drawing.Point(416, 91)
        btnGroupOutALL.Name = "btnGroupOutALL"
        btnGroupOutALL.Size = New System.Drawing.Size(111, 24)
        btnGroupOutALL.TabIndex = 342
        btnGroupOutALL.Text = "&Group Out of Sales"
        btnGroupOutALL.UseVisualStyleBackColor = True
        btnItemOut.Location = New System.Drawing.Point(533, 91)
        btnItemOut.Name = "btnItemOut"
        btnItemOut.Size = New System.Drawing.Size(111, 24)
        btnItemOut.TabIndex = 340
        btnItemOut.Text = "&Item Out of Sales"
        btnItemOut.UseVisualStyleBackColor = True
        GroupBox25.Controls.Add(btnFindProd)
        GroupBox25.Controls.Add(CheckBox1)
        GroupBox25.Controls.Add(CheckBox4)
        GroupBox25.Controls.Add(Label117)
        GroupBox25.Controls.Add(cmbParametroBusqueda)
        GroupBox25.Controls.Add(Label118)
        GroupBox25.Controls.Add(cmbCompraciones)
        GroupBox25.Controls.Add(Label119)
        GroupBox25.Controls.Add(cmbOrdenBusqueda)
        GroupBox25.Location = New System.Drawing.Point(7, 26)
        GroupBox25.Name = "GroupBox25"
        GroupBox25.Size = New System.Drawing.Size(636, 64)
        GroupBox25.TabIndex = 321
        GroupBox25.TabStop = False
        btnFindProd.Location = New System.Drawing.Point(459, 36)
        btnFindProd.Name = "btnFindProd"
        btnFindProd.Size = New System.Drawing.Size(69, 19)
        btnFindProd.TabIndex = 372
        btnFindProd.Text = "Find"
        btnFindProd.UseVisualStyleBackColor = True
        CheckBox1.Checked = True
        CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        CheckBox1.Location = New System.Drawing.Point(461, 13)
        CheckBox1.Name = "CheckBox1"
        CheckBox1.Size = New System.Drawing.Size(70, 16)
        CheckBox1.TabIndex = 371
        CheckBox1.Text = "Use filter"
        CheckBox4.Location = New System.Drawing.Point(586, 13)
        CheckBox4.Name = "CheckBox4"
        CheckBox4.Size = New System.Drawing.Size(88, 16)
        CheckBox4.TabIndex = 370
        CheckBox4.Text = "Auto Search"
        CheckBox4.Visible = False
        Label117.Location = New System.Drawing.Point(286, 19)
        Label117.Name = "Label117"
        Label117.Size = New System.Drawing.Size(144, 16)
        Label117.TabIndex = 22
        Label117.Text = "Parameter"
        cmbParametroBusqueda.Location = New System.Drawing.Point(286, 35)
        cmbParametroBusqueda.Name = "cmbParametroBusqueda"
        cmbParametroBusqueda.Size = New System.Drawing.Size(160, 21)
        cmbParametroBusqueda.TabIndex = 21
        Label118.Location = New System.Drawing.Point(190, 19)
        Label118.Name = "Label118"
        Label118.Size = New System.Drawing.Size(80, 16)
        Label118.TabIndex = 19
        Label118.Text = "Compare"
        cmbCompraciones.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmbCompraciones.Location = New System.Drawing.Point(190, 35)
        cmbCompraciones.Name = "cmbCompraciones"
        cmbCompraciones.Size = New System.Drawing.Size(88, 21)
        cmbCompraciones.TabIndex = 20
        Label119.Location = New System.Drawing.Point(14, 19)
        Label119.Name = "Label119"
        Label119.Size = New System.Drawing.Size(144, 16)
        Label119.TabIndex = 17
        Label119.Text = "Search by"
        cmbOrdenBusqueda.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmbOrdenBusqueda.Location = New System.Drawing.Point(14, 35)
        cmbOrdenBusqueda.Name = "cmbOrdenBusqueda"
        cmbOrdenBusqueda.Size = New System.Drawing.Size(168, 21)
        cmbOrdenBusqueda.TabIndex = 18
        Label120.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label120.Location = New System.Drawing.Point(6, 10)
        Label120.Name = "Label120"
        Label120.Size = New System.Drawing.Size(144, 16)
        Label120.TabIndex = 320
        Label120.Text = "Search Criteria"
        TabPage11.Controls.Add(btnSelCompanyOut)
        TabPage11.Controls.Add(Panel39)
        TabPage11.Controls.Add(dgrdOutofsales)
        TabPage11.Controls.Add(Label108)
        TabPage11.Controls.Add(cmbLocationIdOutSls)
        TabPage11.Controls.Add(cmbLocationOutSls)
        TabPage11.Controls.Add(tlpgrpNotify)
        TabPage11.Controls.Add(btnDeleteAll)
        TabPage11.Controls.Add(btnDeleteNotify)
        TabPage11.Controls.Add(GroupBox26)
        TabPage11.Controls.Add(Label128)
        TabPage11.Location = New System.Drawing.Point(4, 22)
        TabPage11.Name = "TabPage11"
        TabPage11.Size = New System.Drawing.Size(720, 315)
        TabPage11.TabIndex = 2
        TabPage11.Text = "Product out of sales"
        TabPage11.UseVisualStyleBackColor = True
        btnSelCompanyOut.BackgroundImage = CType(resources.GetObject("btnSelCompanyOut.BackgroundImage"), System.Drawing.Image)
        btnSelCompanyOut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        btnSelCompanyOut.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        btnSelCompanyOut.FlatAppearance.BorderSize = 0
        btnSelCompanyOut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        btnSelCompanyOut.Location = New System.Drawing.Point(83, 14)
        btnSelCompanyOut.Name = "btnSelCompanyOut"
        btnSelCompanyOut.Size = New System.Drawing.Size(14, 13)
        btnSelCompanyOut.TabIndex = 429
        btnSelCompanyOut.UseVisualStyleBackColor = True
        Panel39.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Panel39.BackgroundImage = My.Resources.Resources.cell_blue
        Panel39.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Panel39.Controls.Add(Label129)
        Panel39.Location = New System.Drawing.Point(4, 122)
        Panel39.Name = "Panel39"
        Panel39.Size = New System.Drawing.Size(644, 25)
        Panel39.TabIndex = 428
        Label129.BackColor = System.Drawing.Color.Transparent
        Label129.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label129.ForeColor = System.Drawing.SystemColors.ControlText
        Label129.Location = New System.Drawing.Point(2, 3)
        Label129.Name = "Label129"
        Label129.Size = New System.Drawing.Size(636, 16)
        Label129.TabIndex = 0
        Label129.Text = "Product out of sales"
        Label129.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        dgrdOutofsales.AllowSorting = False
        dgrdOutofsales.CaptionVisible = False
        dgrdOutofsales.DataMember = ""
        dgrdOutofsales.HeaderForeColor = System.Drawing.SystemColors.ControlText
        dgrdOutofsales.Location = New System.Drawing.Point(3, 146)
        dgrdOutofsales.Name = "dgrdOutofsales"
        dgrdOutofsales.ReadOnly = True
        dgrdOutofsales.Size = New System.Drawing.Size(645, 169)
        dgrdOutofsales.TabIndex = 427
        dgrdOutofsales.TabStop = False
        Label108.Location = New System.Drawing.Point(419, 9)
        Label108.Name = "Label108"
        Label108.Size = New System.Drawing.Size(55, 16)
        Label108.TabIndex = 426
        Label108.Text = "Location:"
        cmbLocationIdOutSls.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmbLocationIdOutSls.Location = New System.Drawing.Point(197, 6)
        cmbLocationIdOutSls.Name = "cmbLocationIdOutSls"
        cmbLocationIdOutSls.Size = New System.Drawing.Size(213, 21)
        cmbLocationIdOutSls.TabIndex = 425
        cmbLocationIdOutSls.Visible = False
        cmbLocationOutSls.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmbLocationOutSls.Location = New System.Drawing.Point(476, 6)
        cmbLocationOutSls.Name = "cmbLocationOutSls"
        cmbLocationOutSls.Size = New System.Drawing.Size(168, 21)
        cmbLocationOutSls.TabIndex = 424
        tlpgrpNotify.BackColor = System.Drawing.SystemColors.AppWorkspace
        tlpgrpNotify.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        tlpgrpNotify.ColumnCount = 1
        tlpgrpNotify.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        tlpgrpNotify.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        tlpgrpNotify.Controls.Add(grpNotify, 0, 0)
        tlpgrpNotify.Location = New System.Drawing.Point(119, 305)
        tlpgrpNotify.Name = "tlpgrpNotify"
        tlpgrpNotify.RowCount = 1
        tlpgrpNotify.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        tlpgrpNotify.Size = New System.Drawing.Size(373, 185)
        tlpgrpNotify.TabIndex = 423
        tlpgrpNotify.Visible = False
        grpNotify.BackColor = System.Drawing.SystemColors.Window
        grpNotify.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        grpNotify.Controls.Add(Label121)
        grpNotify.Controls.Add(txtLocationReady)
        grpNotify.Controls.Add(lblNotifyingReady)
        grpNotify.Controls.Add(Label122)
        grpNotify.Controls.Add(txtItemNameReady)
        grpNotify.Controls.Add(txtItemReady)
        grpNotify.Controls.Add(Label123)
        grpNotify.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        grpNotify.Location = New System.Drawing.Point(6, 6)
        grpNotify.Name = "grpNotify"
        grpNotify.Padding = New System.Windows.Forms.Padding(5)
        grpNotify.Size = New System.Drawing.Size(361, 171)
        grpNotify.TabIndex = 342
        grpNotify.TabStop = False
        grpNotify.Visible = False
        Label121.Location = New System.Drawing.Point(169, 44)
        Label121.Name = "Label121"
        Label121.Size = New System.Drawing.Size(72, 16)
        Label121.TabIndex = 338
        Label121.Text = "Location : "
        txtLocationReady.AcceptsReturn = True
        txtLocationReady.AcceptsTab = True
        txtLocationReady.Location = New System.Drawing.Point(171, 62)
        txtLocationReady.MaxLength = 15
        txtLocationReady.Name = "txtLocationReady"
        txtLocationReady.Size = New System.Drawing.Size(177, 20)
        txtLocationReady.TabIndex = 337
        txtLocationReady.Tag = "SNSNSNSXX.WorkLineCotiza@ITM"
        lblNotifyingReady.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblNotifyingReady.ForeColor = System.Drawing.SystemColors.ActiveCaption
        lblNotifyingReady.Location = New System.Drawing.Point(97, 132)
        lblNotifyingReady.Name = "lblNotifyingReady"
        lblNotifyingReady.Size = New System.Drawing.Size(185, 16)
        lblNotifyingReady.TabIndex = 336
        lblNotifyingReady.Text = "Please wait..............."
        Label122.Location = New System.Drawing.Point(8, 44)
        Label122.Name = "Label122"
        Label122.Size = New System.Drawing.Size(72, 16)
        Label122.TabIndex = 335
        Label122.Text = "Item No. "
        txtItemNameReady.AcceptsReturn = True
        txtItemNameReady.AcceptsTab = True
        txtItemNameReady.BackColor = System.Drawing.SystemColors.Window
        txtItemNameReady.Location = New System.Drawing.Point(9, 91)
        txtItemNameReady.MaxLength = 15
        txtItemNameReady.Name = "txtItemNameReady"
        txtItemNameReady.Size = New System.Drawing.Size(339, 20)
        txtItemNameReady.TabIndex = 332
        txtItemNameReady.TabStop = False
        txtItemNameReady.Tag = "SNSNSNSXX.WorkLineCotiza@Dsc"
        txtItemReady.AcceptsReturn = True
        txtItemReady.AcceptsTab = True
        txtItemReady.Location = New System.Drawing.Point(10, 62)
        txtItemReady.MaxLength = 15
        txtItemReady.Name = "txtItemReady"
        txtItemReady.Size = New System.Drawing.Size(128, 20)
        txtItemReady.TabIndex = 324
        txtItemReady.Tag = "SNSNSNSXX.WorkLineCotiza@ITM"
        Label123.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label123.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Label123.Location = New System.Drawing.Point(8, 18)
        Label123.Name = "Label123"
        Label123.Size = New System.Drawing.Size(204, 16)
        Label123.TabIndex = 321
        Label123.Text = "Notifying Call Center:"
        btnDeleteAll.Location = New System.Drawing.Point(461, 95)
        btnDeleteAll.Name = "btnDeleteAll"
        btnDeleteAll.Size = New System.Drawing.Size(89, 24)
        btnDeleteAll.TabIndex = 342
        btnDeleteAll.Text = "&Remove All"
        btnDeleteAll.UseVisualStyleBackColor = True
        btnDeleteNotify.Location = New System.Drawing.Point(556, 95)
        btnDeleteNotify.Name = "btnDeleteNotify"
        btnDeleteNotify.Size = New System.Drawing.Size(89, 24)
        btnDeleteNotify.TabIndex = 340
        btnDeleteNotify.Text = "&Remove Item"
        btnDeleteNotify.UseVisualStyleBackColor = True
        GroupBox26.Controls.Add(btnRefreshOut)
        GroupBox26.Controls.Add(btnfindout)
        GroupBox26.Controls.Add(chkUsefilterOut)
        GroupBox26.Controls.Add(CheckBox5)
        GroupBox26.Controls.Add(Label125)
        GroupBox26.Controls.Add(cmbParameterOut)
        GroupBox26.Controls.Add(Label126)
        GroupBox26.Controls.Add(cmbcompareOut)
        GroupBox26.Controls.Add(Label127)
        GroupBox26.Controls.Add(cmbOrderFindOut)
        GroupBox26.Location = New System.Drawing.Point(8, 27)
        GroupBox26.Name = "GroupBox26"
        GroupBox26.Size = New System.Drawing.Size(636, 67)
        GroupBox26.TabIndex = 326
        GroupBox26.TabStop = False
        btnRefreshOut.Location = New System.Drawing.Point(534, 36)
        btnRefreshOut.Name = "btnRefreshOut"
        btnRefreshOut.Size = New System.Drawing.Size(68, 19)
        btnRefreshOut.TabIndex = 373
        btnRefreshOut.Text = "Refresh"
        btnRefreshOut.UseVisualStyleBackColor = True
        btnfindout.Location = New System.Drawing.Point(459, 36)
        btnfindout.Name = "btnfindout"
        btnfindout.Size = New System.Drawing.Size(69, 19)
        btnfindout.TabIndex = 372
        btnfindout.Text = "Find"
        btnfindout.UseVisualStyleBackColor = True
        chkUsefilterOut.Checked = True
        chkUsefilterOut.CheckState = System.Windows.Forms.CheckState.Checked
        chkUsefilterOut.Location = New System.Drawing.Point(461, 13)
        chkUsefilterOut.Name = "chkUsefilterOut"
        chkUsefilterOut.Size = New System.Drawing.Size(70, 16)
        chkUsefilterOut.TabIndex = 371
        chkUsefilterOut.Text = "Use filter"
        CheckBox5.Location = New System.Drawing.Point(586, 13)
        CheckBox5.Name = "CheckBox5"
        CheckBox5.Size = New System.Drawing.Size(88, 16)
        CheckBox5.TabIndex = 370
        CheckBox5.Text = "Auto Search"
        CheckBox5.Visible = False
        Label125.Location = New System.Drawing.Point(286, 19)
        Label125.Name = "Label125"
        Label125.Size = New System.Drawing.Size(144, 16)
        Label125.TabIndex = 22
        Label125.Text = "Parameter"
        cmbParameterOut.Location = New System.Drawing.Point(286, 35)
        cmbParameterOut.Name = "cmbParameterOut"
        cmbParameterOut.Size = New System.Drawing.Size(160, 21)
        cmbParameterOut.TabIndex = 21
        Label126.Location = New System.Drawing.Point(190, 19)
        Label126.Name = "Label126"
        Label126.Size = New System.Drawing.Size(80, 16)
        Label126.TabIndex = 19
        Label126.Text = "Compare"
        cmbcompareOut.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmbcompareOut.Location = New System.Drawing.Point(190, 35)
        cmbcompareOut.Name = "cmbcompareOut"
        cmbcompareOut.Size = New System.Drawing.Size(88, 21)
        cmbcompareOut.TabIndex = 20
        Label127.Location = New System.Drawing.Point(14, 19)
        Label127.Name = "Label127"
        Label127.Size = New System.Drawing.Size(144, 16)
        Label127.TabIndex = 17
        Label127.Text = "Search by"
        cmbOrderFindOut.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cmbOrderFindOut.Location = New System.Drawing.Point(14, 35)
        cmbOrderFindOut.Name = "cmbOrderFindOut"
        cmbOrderFindOut.Size = New System.Drawing.Size(168, 21)
        cmbOrderFindOut.TabIndex = 18
        Label128.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label128.Location = New System.Drawing.Point(7, 11)
        Label128.Name = "Label128"
        Label128.Size = New System.Drawing.Size(144, 16)
        Label128.TabIndex = 325
        Label128.Text = "Search Criteria"
        TabPage12.Controls.Add(ToolStrip8)
        TabPage12.Controls.Add(btnSelCompanyComplain)
        TabPage12.Controls.Add(Panel38)
        TabPage12.Controls.Add(dgrdComplains)
        TabPage12.Controls.Add(lblgeneralLocation)
        TabPage12.Controls.Add(cmbGeneralLocationId)
        TabPage12.Controls.Add(cmbGeneralLocation)
        TabPage12.Controls.Add(GroupBox27)
        TabPage12.Controls.Add(Label134)
        TabPage12.Location = New System.Drawing.Point(4, 22)
        TabPage12.Name = "TabPage12"
        TabPage12.Size = New System.Drawing.Size(720, 315)
        TabPage12.TabIndex = 3
        TabPage12.Text = "Complains"
        TabPage12.UseVisualStyleBackColor = True
        ToolStrip8.AutoSize = False
        ToolStrip8.BackgroundImage = My.Resources.Resources.cell_blue
        ToolStrip8.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        ToolStrip8.CanOverflow = False
        ToolStrip8.Dock = System.Windows.Forms.DockStyle.None
        ToolStrip8.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        ToolStrip8.Items.AddRange(New System.Windows.Forms.ToolStripItem() {ToolStripLabel19, ToolStripLabel20, ToolStripLabel21, ToolStripButton4})
        ToolStrip8.Location = New System.Drawing.Point(3, 288)
        ToolStrip8.Name = "ToolStrip8"
        ToolStrip8.Size = New System.Drawing.Size(646, 25)
        ToolStrip8.TabIndex = 348
        ToolStripLabel19.Name = "ToolStripLabel19"
        ToolStripLabel19.Size = New System.Drawing.Size(0, 22)
        ToolStripLabel20.Name = "ToolStripLabel20"
        ToolStripLabel20.Size = New System.Drawing.Size(0, 22)
        ToolStripLabel21.Name = "ToolStripLabel21"
        ToolStripLabel21.Size = New System.Drawing.Size(0, 22)
        ToolStripButton4.Image = CType(resources.GetObject("ToolStripButton4.Image"), System.Drawing.Image)
        ToolStripButton4.ImageTransparentColor = System.Drawing.Color.Magenta
        ToolStripButton4.Name = "ToolStripButton4"
        ToolStripButton4.Size = New System.Drawing.Size(103, 22)
        ToolStripButton4.Text = "Export to Excel"
        ToolStripButton4.ToolTipText = "Export excel"
        btnSelCompanyComplain.BackgroundImage = CType(resources.GetObject("btnSelCompanyComplain.BackgroundImage"), System.Drawing.Image)
        btnSelCompanyComplain.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        btnSelCompanyComplain.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        btnSelCompanyComplain.FlatAppearance.BorderSize = 0
        btnSelCompanyComplain.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        btnSelCompanyComplain.Location = New System.Drawing.Point(82, 12)
        btnSelCompanyComplain.Name = "btnSelCompanyComplain"
        btnSelCompanyComplain.Size = New System.Drawing.Size(14, 13)
        btnSelCompanyComplain.TabIndex = 400
        btnSelCompanyComplain.UseVisualStyleBackColor = True
        Panel38.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Panel38.BackgroundImage = My.Resources.Resources.cell_blue
        Panel38.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Panel38.Controls.Add(Label155)
        Panel38.Location = New System.Drawing.Point(5, 96)
        Panel38.Name = "Panel38"
        Panel38.Size = New System.Drawing.Size(644, 25)
        Panel38.TabIndex = 347
        Label155.BackColor = System.Drawing.Color.Transparent
        Label155.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label155.ForeColor = System.Drawing.SystemColors.ControlText
        Label155.Location = New System.Drawing.Point(2, 3)
        Label155.Name = "Label155"
        Label155.Size = New System.Drawing.Size(636, 16)
        Label155.TabIndex = 0
    End Sub

End Class
