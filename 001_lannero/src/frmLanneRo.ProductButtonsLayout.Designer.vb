Partial Class frmLanneRo
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLanneRo))
        Me.GroupBoxMenuProduct.Controls.Add(Me.txtQtyPizza)
        Me.GroupBoxMenuProduct.Controls.Add(Me.ctToolBarModifiers)
        Me.GroupBoxMenuProduct.Controls.Add(Me.btnMenu17GoForward)
        Me.GroupBoxMenuProduct.Controls.Add(Me.btnMenu16GoBack)
        Me.GroupBoxMenuProduct.Controls.Add(Me.ctToolBarTelephony)
        Me.GroupBoxMenuProduct.Controls.Add(Me.Panel29)
        Me.GroupBoxMenuProduct.Controls.Add(Me.PanelMenu)
        Me.GroupBoxMenuProduct.Controls.Add(Me.ctToolBarOfertas)
        Me.GroupBoxMenuProduct.Controls.Add(Me.ctToolBarGral6AllowedCond)
        Me.GroupBoxMenuProduct.Controls.Add(Me.PanelButon2)
        Me.GroupBoxMenuProduct.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBoxMenuProduct.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBoxMenuProduct.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBoxMenuProduct.Location = New System.Drawing.Point(3, 3)
        Me.GroupBoxMenuProduct.Name = "GroupBoxMenuProduct"
        Me.GroupBoxMenuProduct.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBoxMenuProduct.Size = New System.Drawing.Size(945, 311)
        Me.GroupBoxMenuProduct.TabIndex = 119
        Me.GroupBoxMenuProduct.TabStop = False
        '
        'PanelTabGral4_5
        '
        Me.PanelTabGral4_5.Controls.Add(Me.ctToolBarGral3MenuCategory)
        Me.PanelTabGral4_5.Controls.Add(Me.ctToolBarGral5)
        Me.PanelTabGral4_5.Controls.Add(Me.ctToolBarGral4)
        Me.PanelTabGral4_5.Location = New System.Drawing.Point(2, 3)
        Me.PanelTabGral4_5.Name = "PanelTabGral4_5"
        Me.PanelTabGral4_5.Size = New System.Drawing.Size(922, 21)
        Me.PanelTabGral4_5.TabIndex = 410
        '
        'ctToolBarGral3MenuCategory
        '
        Me.ctToolBarGral3MenuCategory.AutoSize = False
        Me.ctToolBarGral3MenuCategory.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ctToolBarGral3MenuCategory.CanOverflow = False
        Me.ctToolBarGral3MenuCategory.Dock = System.Windows.Forms.DockStyle.None
        Me.ctToolBarGral3MenuCategory.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tstbtnSizeAllLevels, Me.ToolStripSeparator5, Me.ToolStripButton11, Me.ToolStripSeparator6, Me.tstLbl4PaymentToken})
        Me.ctToolBarGral3MenuCategory.Location = New System.Drawing.Point(634, 1)
        Me.ctToolBarGral3MenuCategory.Name = "ctToolBarGral3MenuCategory"
        Me.ctToolBarGral3MenuCategory.Size = New System.Drawing.Size(287, 20)
        Me.ctToolBarGral3MenuCategory.TabIndex = 402
        '
        'tstbtnSizeAllLevels
        '
        Me.tstbtnSizeAllLevels.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tstbtnSizeAllLevels.Name = "tstbtnSizeAllLevels"
        Me.tstbtnSizeAllLevels.Size = New System.Drawing.Size(57, 17)
        Me.tstbtnSizeAllLevels.Text = "All levels"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 20)
        '
        'ToolStripButton11
        '
        Me.ToolStripButton11.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton11.Name = "ToolStripButton11"
        Me.ToolStripButton11.Size = New System.Drawing.Size(44, 17)
        Me.ToolStripButton11.Text = "Drinks"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 20)
        '
        'tstLbl4PaymentToken
        '
        Me.tstLbl4PaymentToken.Name = "tstLbl4PaymentToken"
        Me.tstLbl4PaymentToken.Size = New System.Drawing.Size(0, 17)
        '
        'ctToolBarGral5
        '
        Me.ctToolBarGral5.AutoSize = False
        Me.ctToolBarGral5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ctToolBarGral5.Dock = System.Windows.Forms.DockStyle.None
        Me.ctToolBarGral5.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ctToolBarGral5.Location = New System.Drawing.Point(318, 1)
        Me.ctToolBarGral5.Name = "ctToolBarGral5"
        Me.ctToolBarGral5.Size = New System.Drawing.Size(313, 19)
        Me.ctToolBarGral5.TabIndex = 229
        '
        'ctToolBarGral4
        '
        Me.ctToolBarGral4.AutoSize = False
        Me.ctToolBarGral4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ctToolBarGral4.Dock = System.Windows.Forms.DockStyle.None
        Me.ctToolBarGral4.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ctToolBarGral4.Location = New System.Drawing.Point(2, 1)
        Me.ctToolBarGral4.Name = "ctToolBarGral4"
        Me.ctToolBarGral4.Size = New System.Drawing.Size(313, 19)
        Me.ctToolBarGral4.TabIndex = 228
        '
        'Panel35
        '
        Me.Panel35.Controls.Add(Me.ToolStrip4)
        Me.Panel35.Location = New System.Drawing.Point(1, 3)
        Me.Panel35.Name = "Panel35"
        Me.Panel35.Size = New System.Drawing.Size(874, 21)
        Me.Panel35.TabIndex = 409
        '
        'ToolStrip4
        '
        Me.ToolStrip4.AutoSize = False
        Me.ToolStrip4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ToolStrip4.CanOverflow = False
        Me.ToolStrip4.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip4.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip4.Location = New System.Drawing.Point(1, 1)
        Me.ToolStrip4.Name = "ToolStrip4"
        Me.ToolStrip4.Size = New System.Drawing.Size(631, 19)
        Me.ToolStrip4.TabIndex = 228
        '
        'PictureBox6
        '
        Me.PictureBox6.BackgroundImage = CType(resources.GetObject("PictureBox6.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox6.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox6.Location = New System.Drawing.Point(944, -6)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(8, 349)
        Me.PictureBox6.TabIndex = 408
        Me.PictureBox6.TabStop = False
        Me.PictureBox6.Visible = False
        '
        'PanelButon1
        '
        Me.PanelButon1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.PanelButon1.Controls.Add(Me.btnPrd62)
        Me.PanelButon1.Controls.Add(Me.btnPrd61)
        Me.PanelButon1.Controls.Add(Me.btnPrd30)
        Me.PanelButon1.Controls.Add(Me.btnPrd29)
        Me.PanelButon1.Controls.Add(Me.btnPrd28)
        Me.PanelButon1.Controls.Add(Me.btnPrd27)
        Me.PanelButon1.Controls.Add(Me.btnPrd26)
        Me.PanelButon1.Controls.Add(Me.btnPrd25)
        Me.PanelButon1.Controls.Add(Me.btnPrd24)
        Me.PanelButon1.Controls.Add(Me.btnPrd23)
        Me.PanelButon1.Controls.Add(Me.btnPrd22)
        Me.PanelButon1.Controls.Add(Me.btnPrd21)
        Me.PanelButon1.Controls.Add(Me.btnPrd20)
        Me.PanelButon1.Controls.Add(Me.btnPrd19)
        Me.PanelButon1.Controls.Add(Me.btnPrd18)
        Me.PanelButon1.Controls.Add(Me.btnPrd17)
        Me.PanelButon1.Controls.Add(Me.btnPrd16)
        Me.PanelButon1.Controls.Add(Me.btnPrd15)
        Me.PanelButon1.Controls.Add(Me.btnPrd14)
        Me.PanelButon1.Controls.Add(Me.btnPrd13)
        Me.PanelButon1.Controls.Add(Me.btnPrd12)
        Me.PanelButon1.Controls.Add(Me.btnPrd11)
        Me.PanelButon1.Controls.Add(Me.btnPrd10)
        Me.PanelButon1.Controls.Add(Me.btnPrd09)
        Me.PanelButon1.Controls.Add(Me.btnPrd08)
        Me.PanelButon1.Controls.Add(Me.btnPrd07)
        Me.PanelButon1.Controls.Add(Me.btnPrd06)
        Me.PanelButon1.Controls.Add(Me.btnPrd05)
        Me.PanelButon1.Controls.Add(Me.btnPrd04)
        Me.PanelButon1.Controls.Add(Me.btnPrd03)
        Me.PanelButon1.Controls.Add(Me.btnPrd02)
        Me.PanelButon1.Controls.Add(Me.btnPrd01)
        Me.PanelButon1.Location = New System.Drawing.Point(2, 85)
        Me.PanelButon1.Name = "PanelButon1"
        Me.PanelButon1.Size = New System.Drawing.Size(922, 169)
        Me.PanelButon1.TabIndex = 406
        '
        'btnPrd62
        '
        Me.btnPrd62.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd62.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd62.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd62.FlatAppearance.BorderSize = 0
        Me.btnPrd62.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd62.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd62.Location = New System.Drawing.Point(799, 126)
        Me.btnPrd62.Name = "btnPrd62"
        Me.btnPrd62.Size = New System.Drawing.Size(112, 39)
        Me.btnPrd62.TabIndex = 415
        Me.btnPrd62.UseVisualStyleBackColor = False
        '
        'btnPrd61
        '
        Me.btnPrd61.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd61.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd61.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd61.FlatAppearance.BorderSize = 0
        Me.btnPrd61.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd61.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd61.Location = New System.Drawing.Point(799, 85)
        Me.btnPrd61.Name = "btnPrd61"
        Me.btnPrd61.Size = New System.Drawing.Size(112, 39)
        Me.btnPrd61.TabIndex = 414
        Me.btnPrd61.UseVisualStyleBackColor = False
        '
        'btnPrd30
        '
        Me.btnPrd30.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd30.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd30.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrd30.FlatAppearance.BorderSize = 0
        Me.btnPrd30.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd30.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd30.Location = New System.Drawing.Point(799, 44)
        Me.btnPrd30.Name = "btnPrd30"
        Me.btnPrd30.Size = New System.Drawing.Size(112, 39)
        Me.btnPrd30.TabIndex = 413
        Me.btnPrd30.UseVisualStyleBackColor = False
        '
        'btnPrd29
        '
        Me.btnPrd29.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd29.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd29.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrd29.FlatAppearance.BorderSize = 0
        Me.btnPrd29.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd29.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd29.Location = New System.Drawing.Point(799, 3)
        Me.btnPrd29.Name = "btnPrd29"
        Me.btnPrd29.Size = New System.Drawing.Size(112, 39)
        Me.btnPrd29.TabIndex = 412
        Me.btnPrd29.UseVisualStyleBackColor = False
        '
        'btnPrd28
        '
        Me.btnPrd28.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd28.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd28.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrd28.FlatAppearance.BorderSize = 0
        Me.btnPrd28.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd28.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd28.Location = New System.Drawing.Point(685, 126)
        Me.btnPrd28.Name = "btnPrd28"
        Me.btnPrd28.Size = New System.Drawing.Size(112, 39)
        Me.btnPrd28.TabIndex = 411
        Me.btnPrd28.UseVisualStyleBackColor = False
        '
        'btnPrd27
        '
        Me.btnPrd27.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd27.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd27.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrd27.FlatAppearance.BorderSize = 0
        Me.btnPrd27.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd27.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd27.Location = New System.Drawing.Point(685, 85)
        Me.btnPrd27.Name = "btnPrd27"
        Me.btnPrd27.Size = New System.Drawing.Size(112, 39)
        Me.btnPrd27.TabIndex = 410
        Me.btnPrd27.UseVisualStyleBackColor = False
        '
        'btnPrd26
        '
        Me.btnPrd26.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd26.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd26.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrd26.FlatAppearance.BorderSize = 0
        Me.btnPrd26.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd26.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd26.Location = New System.Drawing.Point(685, 44)
        Me.btnPrd26.Name = "btnPrd26"
        Me.btnPrd26.Size = New System.Drawing.Size(112, 39)
        Me.btnPrd26.TabIndex = 409
        Me.btnPrd26.UseVisualStyleBackColor = False
        '
        'btnPrd25
        '
        Me.btnPrd25.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd25.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd25.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrd25.FlatAppearance.BorderSize = 0
        Me.btnPrd25.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd25.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd25.Location = New System.Drawing.Point(685, 3)
        Me.btnPrd25.Name = "btnPrd25"
        Me.btnPrd25.Size = New System.Drawing.Size(112, 39)
        Me.btnPrd25.TabIndex = 408
        Me.btnPrd25.UseVisualStyleBackColor = False
        '
        'btnPrd24
        '
        Me.btnPrd24.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd24.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd24.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrd24.FlatAppearance.BorderSize = 0
        Me.btnPrd24.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd24.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd24.Location = New System.Drawing.Point(571, 126)
        Me.btnPrd24.Name = "btnPrd24"
        Me.btnPrd24.Size = New System.Drawing.Size(112, 39)
        Me.btnPrd24.TabIndex = 407
        Me.btnPrd24.UseVisualStyleBackColor = False
        '
        'btnPrd23
        '
        Me.btnPrd23.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd23.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd23.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrd23.FlatAppearance.BorderSize = 0
        Me.btnPrd23.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd23.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd23.Location = New System.Drawing.Point(457, 126)
        Me.btnPrd23.Name = "btnPrd23"
        Me.btnPrd23.Size = New System.Drawing.Size(112, 39)
        Me.btnPrd23.TabIndex = 406
        Me.btnPrd23.UseVisualStyleBackColor = False
        '
        'btnPrd22
        '
        Me.btnPrd22.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd22.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd22.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrd22.FlatAppearance.BorderSize = 0
        Me.btnPrd22.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd22.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd22.Location = New System.Drawing.Point(343, 126)
        Me.btnPrd22.Name = "btnPrd22"
        Me.btnPrd22.Size = New System.Drawing.Size(112, 39)
        Me.btnPrd22.TabIndex = 405
        Me.btnPrd22.UseVisualStyleBackColor = False
        '
        'btnPrd21
        '
        Me.btnPrd21.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd21.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd21.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrd21.FlatAppearance.BorderSize = 0
        Me.btnPrd21.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd21.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd21.Location = New System.Drawing.Point(229, 126)
        Me.btnPrd21.Name = "btnPrd21"
        Me.btnPrd21.Size = New System.Drawing.Size(112, 39)
        Me.btnPrd21.TabIndex = 404
        Me.btnPrd21.UseVisualStyleBackColor = False
        '
        'btnPrd20
        '
        Me.btnPrd20.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd20.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd20.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrd20.FlatAppearance.BorderSize = 0
        Me.btnPrd20.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd20.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd20.Location = New System.Drawing.Point(115, 126)
        Me.btnPrd20.Name = "btnPrd20"
        Me.btnPrd20.Size = New System.Drawing.Size(112, 39)
        Me.btnPrd20.TabIndex = 403
        Me.btnPrd20.UseVisualStyleBackColor = False
        '
        'btnPrd19
        '
        Me.btnPrd19.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd19.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd19.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrd19.FlatAppearance.BorderSize = 0
        Me.btnPrd19.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd19.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd19.Location = New System.Drawing.Point(1, 126)
        Me.btnPrd19.Name = "btnPrd19"
        Me.btnPrd19.Size = New System.Drawing.Size(112, 39)
        Me.btnPrd19.TabIndex = 402
        Me.btnPrd19.UseVisualStyleBackColor = False
        '
        'btnPrd18
        '
        Me.btnPrd18.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd18.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd18.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrd18.FlatAppearance.BorderSize = 0
        Me.btnPrd18.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd18.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd18.Location = New System.Drawing.Point(571, 85)
        Me.btnPrd18.Name = "btnPrd18"
        Me.btnPrd18.Size = New System.Drawing.Size(112, 39)
        Me.btnPrd18.TabIndex = 401
        Me.btnPrd18.UseVisualStyleBackColor = False
        '
        'btnPrd17
        '
        Me.btnPrd17.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd17.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd17.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrd17.FlatAppearance.BorderSize = 0
        Me.btnPrd17.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd17.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd17.Location = New System.Drawing.Point(457, 85)
        Me.btnPrd17.Name = "btnPrd17"
        Me.btnPrd17.Size = New System.Drawing.Size(112, 39)
        Me.btnPrd17.TabIndex = 400
        Me.btnPrd17.UseVisualStyleBackColor = False
        '
        'btnPrd16
        '
        Me.btnPrd16.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd16.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd16.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrd16.FlatAppearance.BorderSize = 0
        Me.btnPrd16.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd16.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd16.Location = New System.Drawing.Point(343, 85)
        Me.btnPrd16.Name = "btnPrd16"
        Me.btnPrd16.Size = New System.Drawing.Size(112, 39)
        Me.btnPrd16.TabIndex = 399
        Me.btnPrd16.UseVisualStyleBackColor = False
        '
        'btnPrd15
        '
        Me.btnPrd15.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd15.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd15.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrd15.FlatAppearance.BorderSize = 0
        Me.btnPrd15.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd15.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd15.Location = New System.Drawing.Point(229, 85)
        Me.btnPrd15.Name = "btnPrd15"
        Me.btnPrd15.Size = New System.Drawing.Size(112, 39)
        Me.btnPrd15.TabIndex = 398
        Me.btnPrd15.UseVisualStyleBackColor = False
        '
        'btnPrd14
        '
        Me.btnPrd14.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd14.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd14.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrd14.FlatAppearance.BorderSize = 0
        Me.btnPrd14.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd14.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd14.Location = New System.Drawing.Point(115, 85)
        Me.btnPrd14.Name = "btnPrd14"
        Me.btnPrd14.Size = New System.Drawing.Size(112, 39)
        Me.btnPrd14.TabIndex = 397
        Me.btnPrd14.UseVisualStyleBackColor = False
        '
        'btnPrd13
        '
        Me.btnPrd13.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd13.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd13.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrd13.FlatAppearance.BorderSize = 0
        Me.btnPrd13.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd13.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd13.Location = New System.Drawing.Point(1, 85)
        Me.btnPrd13.Name = "btnPrd13"
        Me.btnPrd13.Size = New System.Drawing.Size(112, 39)
        Me.btnPrd13.TabIndex = 396
        Me.btnPrd13.UseVisualStyleBackColor = False
        '
        'btnPrd12
        '
        Me.btnPrd12.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd12.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd12.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrd12.FlatAppearance.BorderSize = 0
        Me.btnPrd12.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd12.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd12.Location = New System.Drawing.Point(571, 44)
        Me.btnPrd12.Name = "btnPrd12"
        Me.btnPrd12.Size = New System.Drawing.Size(112, 39)
        Me.btnPrd12.TabIndex = 395
        Me.btnPrd12.UseVisualStyleBackColor = False
        '
        'btnPrd11
        '
        Me.btnPrd11.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd11.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd11.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrd11.FlatAppearance.BorderSize = 0
        Me.btnPrd11.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd11.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd11.Location = New System.Drawing.Point(457, 44)
        Me.btnPrd11.Name = "btnPrd11"
        Me.btnPrd11.Size = New System.Drawing.Size(112, 39)
        Me.btnPrd11.TabIndex = 394
        Me.btnPrd11.UseVisualStyleBackColor = False
        '
        'btnPrd10
        '
        Me.btnPrd10.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd10.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd10.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrd10.FlatAppearance.BorderSize = 0
        Me.btnPrd10.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd10.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd10.Location = New System.Drawing.Point(343, 44)
        Me.btnPrd10.Name = "btnPrd10"
        Me.btnPrd10.Size = New System.Drawing.Size(112, 39)
        Me.btnPrd10.TabIndex = 393
        Me.btnPrd10.UseVisualStyleBackColor = False
        '
        'btnPrd09
        '
        Me.btnPrd09.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd09.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd09.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrd09.FlatAppearance.BorderSize = 0
        Me.btnPrd09.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd09.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd09.Location = New System.Drawing.Point(229, 44)
        Me.btnPrd09.Name = "btnPrd09"
        Me.btnPrd09.Size = New System.Drawing.Size(112, 39)
        Me.btnPrd09.TabIndex = 392
        Me.btnPrd09.UseVisualStyleBackColor = False
        '
        'btnPrd08
        '
        Me.btnPrd08.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd08.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd08.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrd08.FlatAppearance.BorderSize = 0
        Me.btnPrd08.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd08.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd08.Location = New System.Drawing.Point(115, 44)
        Me.btnPrd08.Name = "btnPrd08"
        Me.btnPrd08.Size = New System.Drawing.Size(112, 39)
        Me.btnPrd08.TabIndex = 391
        Me.btnPrd08.UseVisualStyleBackColor = False
        '
        'btnPrd07
        '
        Me.btnPrd07.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd07.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd07.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrd07.FlatAppearance.BorderSize = 0
        Me.btnPrd07.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd07.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd07.Location = New System.Drawing.Point(1, 44)
        Me.btnPrd07.Name = "btnPrd07"
        Me.btnPrd07.Size = New System.Drawing.Size(112, 39)
        Me.btnPrd07.TabIndex = 390
        Me.btnPrd07.UseVisualStyleBackColor = False
        '
        'btnPrd06
        '
        Me.btnPrd06.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd06.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd06.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrd06.FlatAppearance.BorderSize = 0
        Me.btnPrd06.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd06.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd06.Location = New System.Drawing.Point(571, 3)
        Me.btnPrd06.Name = "btnPrd06"
        Me.btnPrd06.Size = New System.Drawing.Size(112, 39)
        Me.btnPrd06.TabIndex = 389
        Me.btnPrd06.UseVisualStyleBackColor = False
        '
        'btnPrd05
        '
        Me.btnPrd05.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd05.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd05.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrd05.FlatAppearance.BorderSize = 0
        Me.btnPrd05.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd05.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd05.Location = New System.Drawing.Point(457, 3)
        Me.btnPrd05.Name = "btnPrd05"
        Me.btnPrd05.Size = New System.Drawing.Size(112, 39)
        Me.btnPrd05.TabIndex = 388
        Me.btnPrd05.UseVisualStyleBackColor = False
        '
        'btnPrd04
        '
        Me.btnPrd04.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd04.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd04.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrd04.FlatAppearance.BorderSize = 0
        Me.btnPrd04.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd04.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd04.Location = New System.Drawing.Point(343, 3)
        Me.btnPrd04.Name = "btnPrd04"
        Me.btnPrd04.Size = New System.Drawing.Size(112, 39)
        Me.btnPrd04.TabIndex = 387
        Me.btnPrd04.UseVisualStyleBackColor = False
        '
        'btnPrd03
        '
        Me.btnPrd03.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd03.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd03.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrd03.FlatAppearance.BorderSize = 0
        Me.btnPrd03.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd03.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd03.Location = New System.Drawing.Point(229, 3)
        Me.btnPrd03.Name = "btnPrd03"
        Me.btnPrd03.Size = New System.Drawing.Size(112, 39)
        Me.btnPrd03.TabIndex = 386
        Me.btnPrd03.UseVisualStyleBackColor = False
        '
        'btnPrd02
        '
        Me.btnPrd02.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd02.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd02.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrd02.FlatAppearance.BorderSize = 0
        Me.btnPrd02.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd02.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd02.Location = New System.Drawing.Point(115, 3)
        Me.btnPrd02.Name = "btnPrd02"
        Me.btnPrd02.Size = New System.Drawing.Size(112, 39)
        Me.btnPrd02.TabIndex = 385
        Me.btnPrd02.UseVisualStyleBackColor = False
        '
        'btnPrd01
        '
        Me.btnPrd01.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd01.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd01.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrd01.FlatAppearance.BorderSize = 0
        Me.btnPrd01.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd01.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd01.Location = New System.Drawing.Point(1, 3)
        Me.btnPrd01.Name = "btnPrd01"
        Me.btnPrd01.Size = New System.Drawing.Size(112, 39)
        Me.btnPrd01.TabIndex = 384
        Me.btnPrd01.UseVisualStyleBackColor = False
        '
        'PanelFooter
        '
        Me.PanelFooter.Controls.Add(Me.GroupBox27)
        Me.PanelFooter.Controls.Add(Me.btnMoreProd)
        Me.PanelFooter.Controls.Add(Me.btnBackProd)
        Me.PanelFooter.Location = New System.Drawing.Point(0, 256)
        Me.PanelFooter.Name = "PanelFooter"
        Me.PanelFooter.Size = New System.Drawing.Size(924, 39)
        Me.PanelFooter.TabIndex = 405
        '
        'GroupBox27
        '
        Me.GroupBox27.Controls.Add(Me.txtProductInfo)
        Me.GroupBox27.Controls.Add(Me.txtPrice)
        Me.GroupBox27.Controls.Add(Me.txtDescription)
        Me.GroupBox27.Location = New System.Drawing.Point(4, -2)
        Me.GroupBox27.Name = "GroupBox27"
        Me.GroupBox27.Size = New System.Drawing.Size(780, 39)
        Me.GroupBox27.TabIndex = 383
        Me.GroupBox27.TabStop = False
        Me.GroupBox27.Text = "Product Informations:"
        '
        'txtProductInfo
        '
        Me.txtProductInfo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtProductInfo.ForeColor = System.Drawing.Color.Gray
        Me.txtProductInfo.Location = New System.Drawing.Point(419, 16)
        Me.txtProductInfo.Multiline = True
        Me.txtProductInfo.Name = "txtProductInfo"
        Me.txtProductInfo.Size = New System.Drawing.Size(345, 16)
        Me.txtProductInfo.TabIndex = 235
        Me.txtProductInfo.Text = "Description"
        '
        'txtPrice
        '
        Me.txtPrice.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtPrice.ForeColor = System.Drawing.Color.Gray
        Me.txtPrice.Location = New System.Drawing.Point(8, 16)
        Me.txtPrice.Multiline = True
        Me.txtPrice.Name = "txtPrice"
        Me.txtPrice.Size = New System.Drawing.Size(103, 16)
        Me.txtPrice.TabIndex = 232
        Me.txtPrice.Text = "Price"
        '
        'txtDescription
        '
        Me.txtDescription.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtDescription.ForeColor = System.Drawing.Color.Gray
        Me.txtDescription.Location = New System.Drawing.Point(125, 15)
        Me.txtDescription.Multiline = True
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(281, 16)
        Me.txtDescription.TabIndex = 234
        Me.txtDescription.Text = "Name"
        '
        'btnMoreProd
        '
        Me.btnMoreProd.BackColor = System.Drawing.Color.LightBlue
        Me.btnMoreProd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnMoreProd.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnMoreProd.FlatAppearance.BorderSize = 0
        Me.btnMoreProd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMoreProd.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMoreProd.Location = New System.Drawing.Point(855, 3)
        Me.btnMoreProd.Name = "btnMoreProd"
        Me.btnMoreProd.Size = New System.Drawing.Size(65, 33)
        Me.btnMoreProd.TabIndex = 382
        Me.btnMoreProd.Text = "More >>"
        Me.btnMoreProd.UseVisualStyleBackColor = False
        '
        'btnBackProd
        '
        Me.btnBackProd.BackColor = System.Drawing.Color.LightBlue
        Me.btnBackProd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnBackProd.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnBackProd.FlatAppearance.BorderSize = 0
        Me.btnBackProd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBackProd.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBackProd.Location = New System.Drawing.Point(790, 3)
        Me.btnBackProd.Name = "btnBackProd"
        Me.btnBackProd.Size = New System.Drawing.Size(63, 33)
        Me.btnBackProd.TabIndex = 381
        Me.btnBackProd.Text = "<< Back"
        Me.btnBackProd.UseVisualStyleBackColor = False
        '
        'btnMenu18GoBackModifier
        '
        Me.btnMenu18GoBackModifier.BackgroundImage = CType(resources.GetObject("btnMenu18GoBackModifier.BackgroundImage"), System.Drawing.Image)
        Me.btnMenu18GoBackModifier.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnMenu18GoBackModifier.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnMenu18GoBackModifier.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMenu18GoBackModifier.Location = New System.Drawing.Point(55, 64)
        Me.btnMenu18GoBackModifier.Name = "btnMenu18GoBackModifier"
        Me.btnMenu18GoBackModifier.Size = New System.Drawing.Size(24, 20)
        Me.btnMenu18GoBackModifier.TabIndex = 404
        Me.btnMenu18GoBackModifier.UseVisualStyleBackColor = True
        '
        'txtQtyPizza
        '
        Me.txtQtyPizza.DecimalPlaces = 2
        Me.txtQtyPizza.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtQtyPizza.Location = New System.Drawing.Point(3, 64)
        Me.txtQtyPizza.Name = "txtQtyPizza"
        Me.txtQtyPizza.Size = New System.Drawing.Size(53, 22)
        Me.txtQtyPizza.TabIndex = 403
        Me.txtQtyPizza.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'ctToolBarModifiers
        '
        Me.ctToolBarModifiers.AutoSize = False
        Me.ctToolBarModifiers.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ctToolBarModifiers.Dock = System.Windows.Forms.DockStyle.None
        Me.ctToolBarModifiers.Location = New System.Drawing.Point(83, 64)
        Me.ctToolBarModifiers.Name = "ctToolBarModifiers"
        Me.ctToolBarModifiers.Size = New System.Drawing.Size(841, 19)
        Me.ctToolBarModifiers.TabIndex = 401
        '
        'btnMenu17GoForward
        '
        Me.btnMenu17GoForward.BackgroundImage = CType(resources.GetObject("btnMenu17GoForward.BackgroundImage"), System.Drawing.Image)
        Me.btnMenu17GoForward.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnMenu17GoForward.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnMenu17GoForward.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMenu17GoForward.Location = New System.Drawing.Point(903, 44)
        Me.btnMenu17GoForward.Name = "btnMenu17GoForward"
        Me.btnMenu17GoForward.Size = New System.Drawing.Size(24, 19)
        Me.btnMenu17GoForward.TabIndex = 400
        Me.btnMenu17GoForward.UseVisualStyleBackColor = True
        '
        'btnMenu16GoBack
        '
        Me.btnMenu16GoBack.BackgroundImage = CType(resources.GetObject("btnMenu16GoBack.BackgroundImage"), System.Drawing.Image)
        Me.btnMenu16GoBack.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnMenu16GoBack.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnMenu16GoBack.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMenu16GoBack.Location = New System.Drawing.Point(2, 44)
        Me.btnMenu16GoBack.Name = "btnMenu16GoBack"
        Me.btnMenu16GoBack.Size = New System.Drawing.Size(24, 18)
        Me.btnMenu16GoBack.TabIndex = 399
        Me.btnMenu16GoBack.UseVisualStyleBackColor = True
        '
        'ctToolBarTelephony
        '
        Me.ctToolBarTelephony.AutoSize = False
        Me.ctToolBarTelephony.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ctToolBarTelephony.Dock = System.Windows.Forms.DockStyle.None
        Me.ctToolBarTelephony.Location = New System.Drawing.Point(0, 26)
        Me.ctToolBarTelephony.Name = "ctToolBarTelephony"
        Me.ctToolBarTelephony.Size = New System.Drawing.Size(925, 19)
        Me.ctToolBarTelephony.TabIndex = 228
        '
        'Panel29
        '
        Me.Panel29.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel29.BackgroundImage = CType(resources.GetObject("Panel29.BackgroundImage"), System.Drawing.Image)
        Me.Panel29.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel29.Controls.Add(Me.lblHInfo14MenuSelections)
        Me.Panel29.Location = New System.Drawing.Point(27, 46)
        Me.Panel29.Name = "Panel29"
        Me.Panel29.Size = New System.Drawing.Size(883, 16)
        Me.Panel29.TabIndex = 47
        '
        'lblHInfo14MenuSelections
        '
        Me.lblHInfo14MenuSelections.BackColor = System.Drawing.Color.Transparent
        Me.lblHInfo14MenuSelections.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHInfo14MenuSelections.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHInfo14MenuSelections.Location = New System.Drawing.Point(3, 0)
        Me.lblHInfo14MenuSelections.Name = "lblHInfo14MenuSelections"
        Me.lblHInfo14MenuSelections.Size = New System.Drawing.Size(877, 16)
        Me.lblHInfo14MenuSelections.TabIndex = 1
        Me.lblHInfo14MenuSelections.Text = ">>"
        Me.lblHInfo14MenuSelections.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanelMenu
        '
        Me.PanelMenu.Controls.Add(Me.OptMenuTypes1)
        Me.PanelMenu.Controls.Add(Me.OptMenuTypes4)
        Me.PanelMenu.Controls.Add(Me.OptMenuTypes3)
        Me.PanelMenu.Controls.Add(Me.OptMenuTypes2)
        Me.PanelMenu.Location = New System.Drawing.Point(2, 5)
        Me.PanelMenu.Name = "PanelMenu"
        Me.PanelMenu.Size = New System.Drawing.Size(922, 21)
        Me.PanelMenu.TabIndex = 412
        '
        'OptMenuTypes1
        '
        Me.OptMenuTypes1.AutoSize = True
        Me.OptMenuTypes1.Location = New System.Drawing.Point(5, 1)
        Me.OptMenuTypes1.Name = "OptMenuTypes1"
        Me.OptMenuTypes1.Size = New System.Drawing.Size(101, 17)
        Me.OptMenuTypes1.TabIndex = 0
        Me.OptMenuTypes1.TabStop = True
        Me.OptMenuTypes1.Text = "RadioButton1"
        Me.OptMenuTypes1.UseVisualStyleBackColor = True
        Me.OptMenuTypes1.Visible = False
        '
        'OptMenuTypes4
        '
        Me.OptMenuTypes4.AutoSize = True
        Me.OptMenuTypes4.Location = New System.Drawing.Point(475, 3)
        Me.OptMenuTypes4.Name = "OptMenuTypes4"
        Me.OptMenuTypes4.Size = New System.Drawing.Size(101, 17)
        Me.OptMenuTypes4.TabIndex = 3
        Me.OptMenuTypes4.TabStop = True
        Me.OptMenuTypes4.Text = "RadioButton4"
        Me.OptMenuTypes4.UseVisualStyleBackColor = True
        Me.OptMenuTypes4.Visible = False
        '
        'OptMenuTypes3
        '
        Me.OptMenuTypes3.AutoSize = True
        Me.OptMenuTypes3.Location = New System.Drawing.Point(314, 1)
        Me.OptMenuTypes3.Name = "OptMenuTypes3"
        Me.OptMenuTypes3.Size = New System.Drawing.Size(101, 17)
        Me.OptMenuTypes3.TabIndex = 2
        Me.OptMenuTypes3.TabStop = True
        Me.OptMenuTypes3.Text = "RadioButton3"
        Me.OptMenuTypes3.UseVisualStyleBackColor = True
        Me.OptMenuTypes3.Visible = False
        '
        'OptMenuTypes2
        '
        Me.OptMenuTypes2.AutoSize = True
        Me.OptMenuTypes2.Location = New System.Drawing.Point(157, 3)
        Me.OptMenuTypes2.Name = "OptMenuTypes2"
        Me.OptMenuTypes2.Size = New System.Drawing.Size(101, 17)
        Me.OptMenuTypes2.TabIndex = 1
        Me.OptMenuTypes2.TabStop = True
        Me.OptMenuTypes2.Text = "RadioButton2"
        Me.OptMenuTypes2.UseVisualStyleBackColor = True
        Me.OptMenuTypes2.Visible = False
        '
        'ctToolBarOfertas
        '
        Me.ctToolBarOfertas.AutoSize = False
        Me.ctToolBarOfertas.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ctToolBarOfertas.Dock = System.Windows.Forms.DockStyle.None
        Me.ctToolBarOfertas.Location = New System.Drawing.Point(80, 65)
        Me.ctToolBarOfertas.Name = "ctToolBarOfertas"
        Me.ctToolBarOfertas.Size = New System.Drawing.Size(562, 19)
        Me.ctToolBarOfertas.TabIndex = 413
        '
        'ctToolBarGral6AllowedCond
        '
        Me.ctToolBarGral6AllowedCond.AutoSize = False
        Me.ctToolBarGral6AllowedCond.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ctToolBarGral6AllowedCond.Dock = System.Windows.Forms.DockStyle.None
        Me.ctToolBarGral6AllowedCond.Location = New System.Drawing.Point(81, 64)
        Me.ctToolBarGral6AllowedCond.Name = "ctToolBarGral6AllowedCond"
        Me.ctToolBarGral6AllowedCond.Size = New System.Drawing.Size(844, 19)
        Me.ctToolBarGral6AllowedCond.TabIndex = 411
        '
        'PanelButon2
        '
        Me.PanelButon2.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.PanelButon2.Controls.Add(Me.btnPrd64)
        Me.PanelButon2.Controls.Add(Me.btnPrd63)
        Me.PanelButon2.Controls.Add(Me.btnPrd60)
        Me.PanelButon2.Controls.Add(Me.btnPrd59)
        Me.PanelButon2.Controls.Add(Me.btnPrd58)
        Me.PanelButon2.Controls.Add(Me.btnPrd57)
        Me.PanelButon2.Controls.Add(Me.btnPrd56)
        Me.PanelButon2.Controls.Add(Me.btnPrd55)
        Me.PanelButon2.Controls.Add(Me.btnPrd54)
        Me.PanelButon2.Controls.Add(Me.btnPrd53)
        Me.PanelButon2.Controls.Add(Me.btnPrd52)
        Me.PanelButon2.Controls.Add(Me.btnPrd51)
        Me.PanelButon2.Controls.Add(Me.btnPrd50)
        Me.PanelButon2.Controls.Add(Me.btnPrd49)
        Me.PanelButon2.Controls.Add(Me.btnPrd48)
        Me.PanelButon2.Controls.Add(Me.btnPrd47)
        Me.PanelButon2.Controls.Add(Me.btnPrd46)
        Me.PanelButon2.Controls.Add(Me.btnPrd45)
        Me.PanelButon2.Controls.Add(Me.btnPrd44)
        Me.PanelButon2.Controls.Add(Me.btnPrd43)
        Me.PanelButon2.Controls.Add(Me.btnPrd42)
        Me.PanelButon2.Controls.Add(Me.btnPrd41)
        Me.PanelButon2.Controls.Add(Me.btnPrd40)
        Me.PanelButon2.Controls.Add(Me.btnPrd39)
        Me.PanelButon2.Controls.Add(Me.btnPrd38)
        Me.PanelButon2.Controls.Add(Me.btnPrd37)
        Me.PanelButon2.Controls.Add(Me.btnPrd36)
        Me.PanelButon2.Controls.Add(Me.btnPrd35)
        Me.PanelButon2.Controls.Add(Me.btnPrd34)
        Me.PanelButon2.Controls.Add(Me.btnPrd33)
        Me.PanelButon2.Controls.Add(Me.btnPrd32)
        Me.PanelButon2.Controls.Add(Me.btnPrd31)
        Me.PanelButon2.Location = New System.Drawing.Point(3, 85)
        Me.PanelButon2.Name = "PanelButon2"
        Me.PanelButon2.Size = New System.Drawing.Size(917, 172)
        Me.PanelButon2.TabIndex = 407
        Me.PanelButon2.Visible = False
        '
        'btnPrd64
        '
        Me.btnPrd64.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd64.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd64.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrd64.FlatAppearance.BorderSize = 0
        Me.btnPrd64.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd64.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd64.Location = New System.Drawing.Point(800, 129)
        Me.btnPrd64.Name = "btnPrd64"
        Me.btnPrd64.Size = New System.Drawing.Size(112, 40)
        Me.btnPrd64.TabIndex = 415
        Me.btnPrd64.UseVisualStyleBackColor = False
        '
        'btnPrd63
        '
        Me.btnPrd63.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd63.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd63.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrd63.FlatAppearance.BorderSize = 0
        Me.btnPrd63.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd63.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd63.Location = New System.Drawing.Point(800, 87)
        Me.btnPrd63.Name = "btnPrd63"
        Me.btnPrd63.Size = New System.Drawing.Size(112, 40)
        Me.btnPrd63.TabIndex = 414
        Me.btnPrd63.UseVisualStyleBackColor = False
        '
        'btnPrd60
        '
        Me.btnPrd60.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd60.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd60.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrd60.FlatAppearance.BorderSize = 0
        Me.btnPrd60.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd60.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd60.Location = New System.Drawing.Point(800, 45)
        Me.btnPrd60.Name = "btnPrd60"
        Me.btnPrd60.Size = New System.Drawing.Size(112, 40)
        Me.btnPrd60.TabIndex = 413
        Me.btnPrd60.UseVisualStyleBackColor = False
        '
        'btnPrd59
        '
        Me.btnPrd59.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd59.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd59.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrd59.FlatAppearance.BorderSize = 0
        Me.btnPrd59.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd59.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd59.Location = New System.Drawing.Point(800, 3)
        Me.btnPrd59.Name = "btnPrd59"
        Me.btnPrd59.Size = New System.Drawing.Size(112, 40)
        Me.btnPrd59.TabIndex = 412
        Me.btnPrd59.UseVisualStyleBackColor = False
        '
        'btnPrd58
        '
        Me.btnPrd58.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd58.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd58.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrd58.FlatAppearance.BorderSize = 0
        Me.btnPrd58.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd58.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd58.Location = New System.Drawing.Point(686, 129)
        Me.btnPrd58.Name = "btnPrd58"
        Me.btnPrd58.Size = New System.Drawing.Size(112, 40)
        Me.btnPrd58.TabIndex = 411
        Me.btnPrd58.UseVisualStyleBackColor = False
        '
        'btnPrd57
        '
        Me.btnPrd57.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd57.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd57.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrd57.FlatAppearance.BorderSize = 0
        Me.btnPrd57.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd57.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd57.Location = New System.Drawing.Point(686, 87)
        Me.btnPrd57.Name = "btnPrd57"
        Me.btnPrd57.Size = New System.Drawing.Size(112, 40)
        Me.btnPrd57.TabIndex = 410
        Me.btnPrd57.UseVisualStyleBackColor = False
        '
        'btnPrd56
        '
        Me.btnPrd56.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd56.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd56.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrd56.FlatAppearance.BorderSize = 0
        Me.btnPrd56.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd56.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd56.Location = New System.Drawing.Point(686, 45)
        Me.btnPrd56.Name = "btnPrd56"
        Me.btnPrd56.Size = New System.Drawing.Size(112, 40)
        Me.btnPrd56.TabIndex = 409
        Me.btnPrd56.UseVisualStyleBackColor = False
        '
        'btnPrd55
        '
        Me.btnPrd55.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd55.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd55.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrd55.FlatAppearance.BorderSize = 0
        Me.btnPrd55.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd55.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd55.Location = New System.Drawing.Point(686, 3)
        Me.btnPrd55.Name = "btnPrd55"
        Me.btnPrd55.Size = New System.Drawing.Size(112, 40)
        Me.btnPrd55.TabIndex = 408
        Me.btnPrd55.UseVisualStyleBackColor = False
        '
        'btnPrd54
        '
        Me.btnPrd54.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd54.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd54.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrd54.FlatAppearance.BorderSize = 0
        Me.btnPrd54.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd54.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd54.Location = New System.Drawing.Point(572, 129)
        Me.btnPrd54.Name = "btnPrd54"
        Me.btnPrd54.Size = New System.Drawing.Size(112, 40)
        Me.btnPrd54.TabIndex = 407
        Me.btnPrd54.UseVisualStyleBackColor = False
        '
        'btnPrd53
        '
        Me.btnPrd53.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd53.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd53.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrd53.FlatAppearance.BorderSize = 0
        Me.btnPrd53.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd53.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd53.Location = New System.Drawing.Point(458, 129)
        Me.btnPrd53.Name = "btnPrd53"
        Me.btnPrd53.Size = New System.Drawing.Size(112, 40)
        Me.btnPrd53.TabIndex = 406
        Me.btnPrd53.UseVisualStyleBackColor = False
        '
        'btnPrd52
        '
        Me.btnPrd52.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd52.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd52.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrd52.FlatAppearance.BorderSize = 0
        Me.btnPrd52.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd52.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd52.Location = New System.Drawing.Point(344, 129)
        Me.btnPrd52.Name = "btnPrd52"
        Me.btnPrd52.Size = New System.Drawing.Size(112, 40)
        Me.btnPrd52.TabIndex = 405
        Me.btnPrd52.UseVisualStyleBackColor = False
        '
        'btnPrd51
        '
        Me.btnPrd51.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd51.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd51.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrd51.FlatAppearance.BorderSize = 0
        Me.btnPrd51.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd51.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd51.Location = New System.Drawing.Point(230, 129)
        Me.btnPrd51.Name = "btnPrd51"
        Me.btnPrd51.Size = New System.Drawing.Size(112, 40)
        Me.btnPrd51.TabIndex = 404
        Me.btnPrd51.UseVisualStyleBackColor = False
        '
        'btnPrd50
        '
        Me.btnPrd50.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd50.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd50.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrd50.FlatAppearance.BorderSize = 0
        Me.btnPrd50.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd50.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd50.Location = New System.Drawing.Point(116, 129)
        Me.btnPrd50.Name = "btnPrd50"
        Me.btnPrd50.Size = New System.Drawing.Size(112, 40)
        Me.btnPrd50.TabIndex = 403
        Me.btnPrd50.UseVisualStyleBackColor = False
        '
        'btnPrd49
        '
        Me.btnPrd49.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd49.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd49.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrd49.FlatAppearance.BorderSize = 0
        Me.btnPrd49.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd49.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd49.Location = New System.Drawing.Point(2, 129)
        Me.btnPrd49.Name = "btnPrd49"
        Me.btnPrd49.Size = New System.Drawing.Size(112, 40)
        Me.btnPrd49.TabIndex = 402
        Me.btnPrd49.UseVisualStyleBackColor = False
        '
        'btnPrd48
        '
        Me.btnPrd48.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd48.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd48.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrd48.FlatAppearance.BorderSize = 0
        Me.btnPrd48.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd48.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    End Sub

End Class
