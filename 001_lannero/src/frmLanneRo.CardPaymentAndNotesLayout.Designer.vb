Partial Class frmLanneRo
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart11()
        Dim DataGridViewCellStyle81 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle82 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle83 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle84 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle85 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle86 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle87 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle88 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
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
        Me.TableLayoutPanel20.Size = New System.Drawing.Size(414, 27)
        Me.TableLayoutPanel20.TabIndex = 384
        '
        'lblHInfo21LastOrderInf
        '
        Me.lblHInfo21LastOrderInf.BackColor = System.Drawing.Color.Transparent
        Me.lblHInfo21LastOrderInf.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHInfo21LastOrderInf.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHInfo21LastOrderInf.Location = New System.Drawing.Point(6, 3)
        Me.lblHInfo21LastOrderInf.Name = "lblHInfo21LastOrderInf"
        Me.lblHInfo21LastOrderInf.Size = New System.Drawing.Size(401, 15)
        Me.lblHInfo21LastOrderInf.TabIndex = 206
        Me.lblHInfo21LastOrderInf.Text = "Last Order Informations:"
        Me.lblHInfo21LastOrderInf.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        'Panel84
        '
        Me.Panel84.BackColor = System.Drawing.Color.LightBlue
        Me.Panel84.Controls.Add(Me.btnMenu29SendToBranchOLF)
        Me.Panel84.Controls.Add(Me.btnMenu27EditOLF)
        Me.Panel84.Controls.Add(Me.btnMenu28CancelOLF)
        Me.Panel84.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel84.Location = New System.Drawing.Point(3, 591)
        Me.Panel84.Name = "Panel84"
        Me.Panel84.Size = New System.Drawing.Size(427, 45)
        Me.Panel84.TabIndex = 0
        '
        'btnMenu29SendToBranchOLF
        '
        Me.btnMenu29SendToBranchOLF.FlatAppearance.BorderColor = System.Drawing.Color.LightBlue
        Me.btnMenu29SendToBranchOLF.FlatAppearance.BorderSize = 0
        Me.btnMenu29SendToBranchOLF.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnMenu29SendToBranchOLF.Location = New System.Drawing.Point(10, 7)
        Me.btnMenu29SendToBranchOLF.Name = "btnMenu29SendToBranchOLF"
        Me.btnMenu29SendToBranchOLF.Size = New System.Drawing.Size(144, 34)
        Me.btnMenu29SendToBranchOLF.TabIndex = 422
        Me.btnMenu29SendToBranchOLF.Text = "Save Complaint"
        Me.btnMenu29SendToBranchOLF.UseVisualStyleBackColor = True
        '
        'btnMenu27EditOLF
        '
        Me.btnMenu27EditOLF.FlatAppearance.BorderColor = System.Drawing.Color.SkyBlue
        Me.btnMenu27EditOLF.FlatAppearance.BorderSize = 0
        Me.btnMenu27EditOLF.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnMenu27EditOLF.Location = New System.Drawing.Point(284, 7)
        Me.btnMenu27EditOLF.Name = "btnMenu27EditOLF"
        Me.btnMenu27EditOLF.Size = New System.Drawing.Size(69, 34)
        Me.btnMenu27EditOLF.TabIndex = 195
        Me.btnMenu27EditOLF.Text = "Edit"
        Me.btnMenu27EditOLF.UseVisualStyleBackColor = True
        '
        'btnMenu28CancelOLF
        '
        Me.btnMenu28CancelOLF.FlatAppearance.BorderColor = System.Drawing.Color.LightBlue
        Me.btnMenu28CancelOLF.FlatAppearance.BorderSize = 0
        Me.btnMenu28CancelOLF.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnMenu28CancelOLF.Location = New System.Drawing.Point(354, 7)
        Me.btnMenu28CancelOLF.Name = "btnMenu28CancelOLF"
        Me.btnMenu28CancelOLF.Size = New System.Drawing.Size(66, 34)
        Me.btnMenu28CancelOLF.TabIndex = 206
        Me.btnMenu28CancelOLF.Text = "Close"
        Me.btnMenu28CancelOLF.UseVisualStyleBackColor = True
        '
        'tlpFN9ProductNotes
        '
        Me.tlpFN9ProductNotes.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.tlpFN9ProductNotes.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpFN9ProductNotes.ColumnCount = 1
        Me.tlpFN9ProductNotes.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpFN9ProductNotes.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpFN9ProductNotes.Controls.Add(Me.TableLayoutPanel40, 0, 0)
        Me.tlpFN9ProductNotes.Location = New System.Drawing.Point(1445, 169)
        Me.tlpFN9ProductNotes.Name = "tlpFN9ProductNotes"
        Me.tlpFN9ProductNotes.RowCount = 1
        Me.tlpFN9ProductNotes.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.tlpFN9ProductNotes.Size = New System.Drawing.Size(496, 214)
        Me.tlpFN9ProductNotes.TabIndex = 421
        Me.tlpFN9ProductNotes.Visible = False
        '
        'TableLayoutPanel40
        '
        Me.TableLayoutPanel40.ColumnCount = 1
        Me.TableLayoutPanel40.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel40.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel40.Controls.Add(Me.Panel73, 0, 1)
        Me.TableLayoutPanel40.Controls.Add(Me.TableLayoutPanel41, 0, 0)
        Me.TableLayoutPanel40.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel40.Location = New System.Drawing.Point(4, 4)
        Me.TableLayoutPanel40.Name = "TableLayoutPanel40"
        Me.TableLayoutPanel40.RowCount = 2
        Me.TableLayoutPanel40.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 84.12017!))
        Me.TableLayoutPanel40.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 15.87983!))
        Me.TableLayoutPanel40.Size = New System.Drawing.Size(488, 206)
        Me.TableLayoutPanel40.TabIndex = 0
        '
        'Panel73
        '
        Me.Panel73.BackColor = System.Drawing.Color.LightBlue
        Me.Panel73.Controls.Add(Me.btnCloseChangeFor)
        Me.Panel73.Location = New System.Drawing.Point(3, 176)
        Me.Panel73.Name = "Panel73"
        Me.Panel73.Size = New System.Drawing.Size(482, 27)
        Me.Panel73.TabIndex = 0
        '
        'btnCloseChangeFor
        '
        Me.btnCloseChangeFor.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnCloseChangeFor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnCloseChangeFor.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnCloseChangeFor.FlatAppearance.BorderSize = 0
        Me.btnCloseChangeFor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCloseChangeFor.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCloseChangeFor.Location = New System.Drawing.Point(0, 0)
        Me.btnCloseChangeFor.Name = "btnCloseChangeFor"
        Me.btnCloseChangeFor.Size = New System.Drawing.Size(482, 27)
        Me.btnCloseChangeFor.TabIndex = 383
        Me.btnCloseChangeFor.Text = "Ok"
        Me.btnCloseChangeFor.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel41
        '
        Me.TableLayoutPanel41.ColumnCount = 1
        Me.TableLayoutPanel41.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel41.Controls.Add(Me.Panel74, 0, 1)
        Me.TableLayoutPanel41.Controls.Add(Me.Panel83, 0, 0)
        Me.TableLayoutPanel41.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel41.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel41.Name = "TableLayoutPanel41"
        Me.TableLayoutPanel41.RowCount = 2
        Me.TableLayoutPanel41.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 83.59789!))
        Me.TableLayoutPanel41.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.40212!))
        Me.TableLayoutPanel41.Size = New System.Drawing.Size(482, 167)
        Me.TableLayoutPanel41.TabIndex = 1
        '
        'Panel74
        '
        Me.Panel74.Controls.Add(Me.txtLabel288SelectedNoteDs)
        Me.Panel74.Location = New System.Drawing.Point(3, 142)
        Me.Panel74.Name = "Panel74"
        Me.Panel74.Size = New System.Drawing.Size(476, 22)
        Me.Panel74.TabIndex = 0
        '
        'txtLabel288SelectedNoteDs
        '
        Me.txtLabel288SelectedNoteDs.Location = New System.Drawing.Point(0, 0)
        Me.txtLabel288SelectedNoteDs.Multiline = True
        Me.txtLabel288SelectedNoteDs.Name = "txtLabel288SelectedNoteDs"
        Me.txtLabel288SelectedNoteDs.Size = New System.Drawing.Size(476, 22)
        Me.txtLabel288SelectedNoteDs.TabIndex = 390
        '
        'Panel83
        '
        Me.Panel83.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Panel83.Controls.Add(Me.Label152)
        Me.Panel83.Controls.Add(Me.btnMenu45Cambio0PNotes)
        Me.Panel83.Controls.Add(Me.btnMenu40KitchenPNotes)
        Me.Panel83.Controls.Add(Me.btnMenu42PizzaPNotes4)
        Me.Panel83.Controls.Add(Me.btnMenu41BarPNotes)
        Me.Panel83.Controls.Add(Me.btnMenu47Cambio3PNotes)
        Me.Panel83.Controls.Add(Me.btnMenu42PizzaPNotes)
        Me.Panel83.Controls.Add(Me.btnMenu46Cambio2PNotes)
        Me.Panel83.Controls.Add(Me.btnMenu45Cambio1PNotes)
        Me.Panel83.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel83.Location = New System.Drawing.Point(3, 3)
        Me.Panel83.Name = "Panel83"
        Me.Panel83.Size = New System.Drawing.Size(476, 133)
        Me.Panel83.TabIndex = 1
        '
        'Label152
        '
        Me.Label152.BackColor = System.Drawing.Color.Transparent
        Me.Label152.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label152.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label152.Location = New System.Drawing.Point(11, 5)
        Me.Label152.Name = "Label152"
        Me.Label152.Size = New System.Drawing.Size(89, 15)
        Me.Label152.TabIndex = 205
        Me.Label152.Text = "Change for:"
        Me.Label152.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnMenu45Cambio0PNotes
        '
        Me.btnMenu45Cambio0PNotes.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnMenu45Cambio0PNotes.FlatAppearance.BorderSize = 0
        Me.btnMenu45Cambio0PNotes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMenu45Cambio0PNotes.Location = New System.Drawing.Point(11, 27)
        Me.btnMenu45Cambio0PNotes.Name = "btnMenu45Cambio0PNotes"
        Me.btnMenu45Cambio0PNotes.Size = New System.Drawing.Size(112, 44)
        Me.btnMenu45Cambio0PNotes.TabIndex = 390
        Me.btnMenu45Cambio0PNotes.Text = "+ Change for 100"
        Me.btnMenu45Cambio0PNotes.UseVisualStyleBackColor = False
        '
        'btnMenu40KitchenPNotes
        '
        Me.btnMenu40KitchenPNotes.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnMenu40KitchenPNotes.FlatAppearance.BorderSize = 0
        Me.btnMenu40KitchenPNotes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMenu40KitchenPNotes.Location = New System.Drawing.Point(10, 74)
        Me.btnMenu40KitchenPNotes.Name = "btnMenu40KitchenPNotes"
        Me.btnMenu40KitchenPNotes.Size = New System.Drawing.Size(112, 44)
        Me.btnMenu40KitchenPNotes.TabIndex = 195
        Me.btnMenu40KitchenPNotes.Text = "Other comments1"
        Me.btnMenu40KitchenPNotes.UseVisualStyleBackColor = False
        '
        'btnMenu42PizzaPNotes4
        '
        Me.btnMenu42PizzaPNotes4.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnMenu42PizzaPNotes4.FlatAppearance.BorderSize = 0
        Me.btnMenu42PizzaPNotes4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMenu42PizzaPNotes4.Location = New System.Drawing.Point(355, 74)
        Me.btnMenu42PizzaPNotes4.Name = "btnMenu42PizzaPNotes4"
        Me.btnMenu42PizzaPNotes4.Size = New System.Drawing.Size(112, 44)
        Me.btnMenu42PizzaPNotes4.TabIndex = 389
        Me.btnMenu42PizzaPNotes4.Text = "Other Comments 4"
        Me.btnMenu42PizzaPNotes4.UseVisualStyleBackColor = False
        '
        'btnMenu41BarPNotes
        '
        Me.btnMenu41BarPNotes.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnMenu41BarPNotes.FlatAppearance.BorderSize = 0
        Me.btnMenu41BarPNotes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMenu41BarPNotes.Location = New System.Drawing.Point(125, 74)
        Me.btnMenu41BarPNotes.Name = "btnMenu41BarPNotes"
        Me.btnMenu41BarPNotes.Size = New System.Drawing.Size(112, 44)
        Me.btnMenu41BarPNotes.TabIndex = 384
        Me.btnMenu41BarPNotes.Text = "Other Comments 2"
        Me.btnMenu41BarPNotes.UseVisualStyleBackColor = False
        '
        'btnMenu47Cambio3PNotes
        '
        Me.btnMenu47Cambio3PNotes.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnMenu47Cambio3PNotes.FlatAppearance.BorderSize = 0
        Me.btnMenu47Cambio3PNotes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMenu47Cambio3PNotes.Location = New System.Drawing.Point(356, 27)
        Me.btnMenu47Cambio3PNotes.Name = "btnMenu47Cambio3PNotes"
        Me.btnMenu47Cambio3PNotes.Size = New System.Drawing.Size(112, 44)
        Me.btnMenu47Cambio3PNotes.TabIndex = 388
        Me.btnMenu47Cambio3PNotes.Text = "+ Change for 2000"
        Me.btnMenu47Cambio3PNotes.UseVisualStyleBackColor = False
        '
        'btnMenu42PizzaPNotes
        '
        Me.btnMenu42PizzaPNotes.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnMenu42PizzaPNotes.FlatAppearance.BorderSize = 0
        Me.btnMenu42PizzaPNotes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMenu42PizzaPNotes.Location = New System.Drawing.Point(240, 74)
        Me.btnMenu42PizzaPNotes.Name = "btnMenu42PizzaPNotes"
        Me.btnMenu42PizzaPNotes.Size = New System.Drawing.Size(112, 44)
        Me.btnMenu42PizzaPNotes.TabIndex = 385
        Me.btnMenu42PizzaPNotes.Text = "Other comments 3"
        Me.btnMenu42PizzaPNotes.UseVisualStyleBackColor = False
        '
        'btnMenu46Cambio2PNotes
        '
        Me.btnMenu46Cambio2PNotes.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnMenu46Cambio2PNotes.FlatAppearance.BorderSize = 0
        Me.btnMenu46Cambio2PNotes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMenu46Cambio2PNotes.Location = New System.Drawing.Point(241, 27)
        Me.btnMenu46Cambio2PNotes.Name = "btnMenu46Cambio2PNotes"
        Me.btnMenu46Cambio2PNotes.Size = New System.Drawing.Size(112, 44)
        Me.btnMenu46Cambio2PNotes.TabIndex = 387
        Me.btnMenu46Cambio2PNotes.Text = "+ Change for 1000"
        Me.btnMenu46Cambio2PNotes.UseVisualStyleBackColor = False
        '
        'btnMenu45Cambio1PNotes
        '
        Me.btnMenu45Cambio1PNotes.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnMenu45Cambio1PNotes.FlatAppearance.BorderSize = 0
        Me.btnMenu45Cambio1PNotes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMenu45Cambio1PNotes.Location = New System.Drawing.Point(126, 27)
        Me.btnMenu45Cambio1PNotes.Name = "btnMenu45Cambio1PNotes"
        Me.btnMenu45Cambio1PNotes.Size = New System.Drawing.Size(112, 44)
        Me.btnMenu45Cambio1PNotes.TabIndex = 386
        Me.btnMenu45Cambio1PNotes.Text = "+ Change for 500"
        Me.btnMenu45Cambio1PNotes.UseVisualStyleBackColor = False
        '
        'chkIsCustomNote
        '
        Me.chkIsCustomNote.AutoSize = True
        Me.chkIsCustomNote.Location = New System.Drawing.Point(198, 16)
        Me.chkIsCustomNote.Name = "chkIsCustomNote"
        Me.chkIsCustomNote.Size = New System.Drawing.Size(98, 17)
        Me.chkIsCustomNote.TabIndex = 391
        Me.chkIsCustomNote.Text = "Is Custom Note"
        Me.chkIsCustomNote.UseVisualStyleBackColor = True
        Me.chkIsCustomNote.Visible = False
        '
        'txtCPInfo60PNCustomNote
        '
        Me.txtCPInfo60PNCustomNote.Location = New System.Drawing.Point(172, 37)
        Me.txtCPInfo60PNCustomNote.Multiline = True
        Me.txtCPInfo60PNCustomNote.Name = "txtCPInfo60PNCustomNote"
        Me.txtCPInfo60PNCustomNote.Size = New System.Drawing.Size(107, 20)
        Me.txtCPInfo60PNCustomNote.TabIndex = 390
        '
        'tlpFN17OutofSales
        '
        Me.tlpFN17OutofSales.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.tlpFN17OutofSales.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpFN17OutofSales.ColumnCount = 1
        Me.tlpFN17OutofSales.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpFN17OutofSales.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpFN17OutofSales.Controls.Add(Me.Panel51, 0, 0)
        Me.tlpFN17OutofSales.Controls.Add(Me.Panel101, 0, 1)
        Me.tlpFN17OutofSales.Location = New System.Drawing.Point(1351, 257)
        Me.tlpFN17OutofSales.Name = "tlpFN17OutofSales"
        Me.tlpFN17OutofSales.RowCount = 2
        Me.tlpFN17OutofSales.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.tlpFN17OutofSales.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 47.0!))
        Me.tlpFN17OutofSales.Size = New System.Drawing.Size(332, 283)
        Me.tlpFN17OutofSales.TabIndex = 422
        Me.tlpFN17OutofSales.Visible = False
        '
        'Panel51
        '
        Me.Panel51.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Panel51.Controls.Add(Me.TableLayoutPanel27)
        Me.Panel51.Controls.Add(Me.Label138)
        Me.Panel51.Controls.Add(Me.lblOutofSalesObjectTitle)
        Me.Panel51.Controls.Add(Me.Label131)
        Me.Panel51.Controls.Add(Me.TableLayoutPanel25)
        Me.Panel51.Controls.Add(Me.lblOutofSalesTitle)
        Me.Panel51.Controls.Add(Me.TableLayoutPanel26)
        Me.Panel51.Location = New System.Drawing.Point(4, 4)
        Me.Panel51.Name = "Panel51"
        Me.Panel51.Size = New System.Drawing.Size(324, 224)
        Me.Panel51.TabIndex = 0
        '
        'TableLayoutPanel27
        '
        Me.TableLayoutPanel27.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.TableLayoutPanel27.ColumnCount = 1
        Me.TableLayoutPanel27.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel27.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel27.Controls.Add(Me.txtCPInfo85NoteOutofSales, 0, 0)
        Me.TableLayoutPanel27.Location = New System.Drawing.Point(4, 146)
        Me.TableLayoutPanel27.Name = "TableLayoutPanel27"
        Me.TableLayoutPanel27.RowCount = 1
        Me.TableLayoutPanel27.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.TableLayoutPanel27.Size = New System.Drawing.Size(308, 65)
        Me.TableLayoutPanel27.TabIndex = 384
        '
        'txtCPInfo85NoteOutofSales
        '
        Me.txtCPInfo85NoteOutofSales.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCPInfo85NoteOutofSales.Location = New System.Drawing.Point(6, 6)
        Me.txtCPInfo85NoteOutofSales.Multiline = True
        Me.txtCPInfo85NoteOutofSales.Name = "txtCPInfo85NoteOutofSales"
        Me.txtCPInfo85NoteOutofSales.Size = New System.Drawing.Size(295, 53)
        Me.txtCPInfo85NoteOutofSales.TabIndex = 390
        '
        'Label138
        '
        Me.Label138.AutoSize = True
        Me.Label138.Location = New System.Drawing.Point(9, 133)
        Me.Label138.Name = "Label138"
        Me.Label138.Size = New System.Drawing.Size(33, 13)
        Me.Label138.TabIndex = 383
        Me.Label138.Text = "Note:"
        '
        'lblOutofSalesObjectTitle
        '
        Me.lblOutofSalesObjectTitle.AutoSize = True
        Me.lblOutofSalesObjectTitle.Location = New System.Drawing.Point(7, 77)
        Me.lblOutofSalesObjectTitle.Name = "lblOutofSalesObjectTitle"
        Me.lblOutofSalesObjectTitle.Size = New System.Drawing.Size(78, 13)
        Me.lblOutofSalesObjectTitle.TabIndex = 382
        Me.lblOutofSalesObjectTitle.Text = "Product Name:"
        '
        'Label131
        '
        Me.Label131.AutoSize = True
        Me.Label131.Location = New System.Drawing.Point(7, 23)
        Me.Label131.Name = "Label131"
        Me.Label131.Size = New System.Drawing.Size(75, 13)
        Me.Label131.TabIndex = 380
        Me.Label131.Text = "Branch Name:"
        '
        'TableLayoutPanel25
        '
        Me.TableLayoutPanel25.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.TableLayoutPanel25.ColumnCount = 1
        Me.TableLayoutPanel25.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel25.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel25.Controls.Add(Me.txtLabel2125ProductNameOut, 0, 0)
        Me.TableLayoutPanel25.Location = New System.Drawing.Point(4, 92)
        Me.TableLayoutPanel25.Name = "TableLayoutPanel25"
        Me.TableLayoutPanel25.RowCount = 1
        Me.TableLayoutPanel25.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.TableLayoutPanel25.Size = New System.Drawing.Size(310, 34)
        Me.TableLayoutPanel25.TabIndex = 209
        '
        'txtLabel2125ProductNameOut
        '
        Me.txtLabel2125ProductNameOut.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtLabel2125ProductNameOut.Location = New System.Drawing.Point(6, 6)
        Me.txtLabel2125ProductNameOut.Multiline = True
        Me.txtLabel2125ProductNameOut.Name = "txtLabel2125ProductNameOut"
        Me.txtLabel2125ProductNameOut.Size = New System.Drawing.Size(298, 20)
        Me.txtLabel2125ProductNameOut.TabIndex = 390
        '
        'lblOutofSalesTitle
        '
        Me.lblOutofSalesTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblOutofSalesTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOutofSalesTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOutofSalesTitle.Location = New System.Drawing.Point(3, 4)
        Me.lblOutofSalesTitle.Name = "lblOutofSalesTitle"
        Me.lblOutofSalesTitle.Size = New System.Drawing.Size(242, 15)
        Me.lblOutofSalesTitle.TabIndex = 205
        Me.lblOutofSalesTitle.Text = "Product Out of Sales:"
        Me.lblOutofSalesTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TableLayoutPanel26
        '
        Me.TableLayoutPanel26.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.TableLayoutPanel26.ColumnCount = 1
        Me.TableLayoutPanel26.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel26.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel26.Controls.Add(Me.txtLabel2124StoreName, 0, 0)
        Me.TableLayoutPanel26.Location = New System.Drawing.Point(4, 39)
        Me.TableLayoutPanel26.Name = "TableLayoutPanel26"
        Me.TableLayoutPanel26.RowCount = 1
        Me.TableLayoutPanel26.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.TableLayoutPanel26.Size = New System.Drawing.Size(310, 34)
        Me.TableLayoutPanel26.TabIndex = 194
        '
        'txtLabel2124StoreName
        '
        Me.txtLabel2124StoreName.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtLabel2124StoreName.Location = New System.Drawing.Point(6, 6)
        Me.txtLabel2124StoreName.Multiline = True
        Me.txtLabel2124StoreName.Name = "txtLabel2124StoreName"
        Me.txtLabel2124StoreName.Size = New System.Drawing.Size(298, 20)
        Me.txtLabel2124StoreName.TabIndex = 390
        '
        'Panel101
        '
        Me.Panel101.BackColor = System.Drawing.Color.LightBlue
        Me.Panel101.Controls.Add(Me.btnMenu59OutOfSales)
        Me.Panel101.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel101.Location = New System.Drawing.Point(4, 238)
        Me.Panel101.Name = "Panel101"
        Me.Panel101.Size = New System.Drawing.Size(324, 41)
        Me.Panel101.TabIndex = 1
        '
        'btnMenu59OutOfSales
        '
        Me.btnMenu59OutOfSales.FlatAppearance.BorderSize = 0
        Me.btnMenu59OutOfSales.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMenu59OutOfSales.Location = New System.Drawing.Point(150, 4)
        Me.btnMenu59OutOfSales.Name = "btnMenu59OutOfSales"
        Me.btnMenu59OutOfSales.Size = New System.Drawing.Size(50, 34)
        Me.btnMenu59OutOfSales.TabIndex = 195
        Me.btnMenu59OutOfSales.Text = "Ok"
        Me.btnMenu59OutOfSales.UseVisualStyleBackColor = True
        '
        'tlpFramePayment
        '
        Me.tlpFramePayment.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.tlpFramePayment.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.tlpFramePayment.ColumnCount = 1
        Me.tlpFramePayment.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpFramePayment.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpFramePayment.Controls.Add(Me.Panel54, 0, 0)
        Me.tlpFramePayment.Controls.Add(Me.Panel104, 0, 1)
        Me.tlpFramePayment.Location = New System.Drawing.Point(179, 126)
        Me.tlpFramePayment.Name = "tlpFramePayment"
        Me.tlpFramePayment.RowCount = 2
        Me.tlpFramePayment.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.tlpFramePayment.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.tlpFramePayment.Size = New System.Drawing.Size(283, 450)
        Me.tlpFramePayment.TabIndex = 423
        Me.tlpFramePayment.Visible = False
        '
        'Panel54
        '
        Me.Panel54.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Panel54.Controls.Add(Me.txtCreditCardPhone)
        Me.Panel54.Controls.Add(Me.Label101)
        Me.Panel54.Controls.Add(Me.txtPropinaVoluntaria)
        Me.Panel54.Controls.Add(Me.Label16)
        Me.Panel54.Controls.Add(Me.tlpPanelECRiWaitResponse)
        Me.Panel54.Controls.Add(Me.cmbPymCreditCardType)
        Me.Panel54.Controls.Add(Me.txtPaymentAmount)
        Me.Panel54.Controls.Add(Me.Label15)
        Me.Panel54.Controls.Add(Me.txtApprovalNo)
        Me.Panel54.Controls.Add(Me.Label4)
        Me.Panel54.Controls.Add(Me.TableLayoutPanel31)
        Me.Panel54.Controls.Add(Me.txtPymCreditCardNumber)
        Me.Panel54.Controls.Add(Me.txtCvvCode)
        Me.Panel54.Controls.Add(Me.Label160)
        Me.Panel54.Controls.Add(Me.txtExpirationDate)
        Me.Panel54.Controls.Add(Me.txtCreditCardNumberDisplay)
        Me.Panel54.Controls.Add(Me.Label159)
        Me.Panel54.Controls.Add(Me.txtCreditCardName)
        Me.Panel54.Controls.Add(Me.cmbPymCodCreditCardType)
        Me.Panel54.Controls.Add(Me.Label155)
        Me.Panel54.Controls.Add(Me.Label156)
        Me.Panel54.Controls.Add(Me.Label157)
        Me.Panel54.Controls.Add(Me.Label158)
        Me.Panel54.Location = New System.Drawing.Point(6, 6)
        Me.Panel54.Name = "Panel54"
        Me.Panel54.Size = New System.Drawing.Size(271, 385)
        Me.Panel54.TabIndex = 0
        '
        'txtCreditCardPhone
        '
        Me.txtCreditCardPhone.Location = New System.Drawing.Point(10, 267)
        Me.txtCreditCardPhone.Name = "txtCreditCardPhone"
        Me.txtCreditCardPhone.Size = New System.Drawing.Size(114, 20)
        Me.txtCreditCardPhone.TabIndex = 418
        '
        'Label101
        '
        Me.Label101.AutoSize = True
        Me.Label101.Location = New System.Drawing.Point(9, 252)
        Me.Label101.Name = "Label101"
        Me.Label101.Size = New System.Drawing.Size(41, 13)
        Me.Label101.TabIndex = 419
        Me.Label101.Text = "Phone:"
        '
        'txtPropinaVoluntaria
        '
        Me.txtPropinaVoluntaria.Location = New System.Drawing.Point(145, 267)
        Me.txtPropinaVoluntaria.Name = "txtPropinaVoluntaria"
        Me.txtPropinaVoluntaria.Size = New System.Drawing.Size(113, 20)
        Me.txtPropinaVoluntaria.TabIndex = 416
        Me.txtPropinaVoluntaria.Text = "0"
        Me.txtPropinaVoluntaria.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(144, 252)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(25, 13)
        Me.Label16.TabIndex = 417
        Me.Label16.Text = "Tip:"
        '
        'tlpPanelECRiWaitResponse
        '
        Me.tlpPanelECRiWaitResponse.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.tlpPanelECRiWaitResponse.ColumnCount = 1
        Me.tlpPanelECRiWaitResponse.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpPanelECRiWaitResponse.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpPanelECRiWaitResponse.Controls.Add(Me.lblWaitECRiResponse, 0, 0)
        Me.tlpPanelECRiWaitResponse.Location = New System.Drawing.Point(3, 148)
        Me.tlpPanelECRiWaitResponse.Name = "tlpPanelECRiWaitResponse"
        Me.tlpPanelECRiWaitResponse.RowCount = 1
        Me.tlpPanelECRiWaitResponse.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.tlpPanelECRiWaitResponse.Size = New System.Drawing.Size(261, 43)
        Me.tlpPanelECRiWaitResponse.TabIndex = 415
        Me.tlpPanelECRiWaitResponse.Visible = False
        '
        'lblWaitECRiResponse
        '
        Me.lblWaitECRiResponse.AutoSize = True
        Me.lblWaitECRiResponse.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWaitECRiResponse.Location = New System.Drawing.Point(6, 3)
        Me.lblWaitECRiResponse.Name = "lblWaitECRiResponse"
        Me.lblWaitECRiResponse.Size = New System.Drawing.Size(224, 29)
        Me.lblWaitECRiResponse.TabIndex = 383
        Me.lblWaitECRiResponse.Text = "Waiting response...."
        '
        'cmbPymCreditCardType
        '
        Me.cmbPymCreditCardType.Location = New System.Drawing.Point(6, 42)
        Me.cmbPymCreditCardType.Name = "cmbPymCreditCardType"
        Me.cmbPymCreditCardType.Size = New System.Drawing.Size(250, 21)
        Me.cmbPymCreditCardType.TabIndex = 385
        '
        'txtPaymentAmount
        '
        Me.txtPaymentAmount.Location = New System.Drawing.Point(143, 227)
        Me.txtPaymentAmount.Name = "txtPaymentAmount"
        Me.txtPaymentAmount.Size = New System.Drawing.Size(113, 20)
        Me.txtPaymentAmount.TabIndex = 413
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(142, 212)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(46, 13)
        Me.Label15.TabIndex = 414
        Me.Label15.Text = "Amount:"
        '
        'txtApprovalNo
        '
        Me.txtApprovalNo.Location = New System.Drawing.Point(11, 227)
        Me.txtApprovalNo.Name = "txtApprovalNo"
        Me.txtApprovalNo.Size = New System.Drawing.Size(114, 20)
        Me.txtApprovalNo.TabIndex = 390
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 212)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(69, 13)
        Me.Label4.TabIndex = 412
        Me.Label4.Text = "Approval No:"
        '
        'TableLayoutPanel31
        '
        Me.TableLayoutPanel31.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.TableLayoutPanel31.ColumnCount = 1
        Me.TableLayoutPanel31.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel31.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel31.Controls.Add(Me.lstPaymentProgress, 0, 0)
        Me.TableLayoutPanel31.Location = New System.Drawing.Point(3, 292)
        Me.TableLayoutPanel31.Name = "TableLayoutPanel31"
        Me.TableLayoutPanel31.RowCount = 1
        Me.TableLayoutPanel31.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.TableLayoutPanel31.Size = New System.Drawing.Size(261, 90)
        Me.TableLayoutPanel31.TabIndex = 410
        '
        'lstPaymentProgress
        '
        Me.lstPaymentProgress.FormattingEnabled = True
        Me.lstPaymentProgress.IntegralHeight = False
        Me.lstPaymentProgress.Location = New System.Drawing.Point(6, 6)
        Me.lstPaymentProgress.Name = "lstPaymentProgress"
        Me.lstPaymentProgress.Size = New System.Drawing.Size(249, 78)
        Me.lstPaymentProgress.TabIndex = 0
        '
        'txtPymCreditCardNumber
        '
        Me.txtPymCreditCardNumber.Location = New System.Drawing.Point(165, 16)
        Me.txtPymCreditCardNumber.Name = "txtPymCreditCardNumber"
        Me.txtPymCreditCardNumber.Size = New System.Drawing.Size(44, 20)
        Me.txtPymCreditCardNumber.TabIndex = 409
        Me.txtPymCreditCardNumber.TabStop = False
        Me.txtPymCreditCardNumber.Visible = False
        '
        'txtCvvCode
        '
        Me.txtCvvCode.Location = New System.Drawing.Point(142, 187)
        Me.txtCvvCode.Name = "txtCvvCode"
        Me.txtCvvCode.Size = New System.Drawing.Size(116, 20)
        Me.txtCvvCode.TabIndex = 389
        '
        'Label160
        '
        Me.Label160.AutoSize = True
        Me.Label160.Location = New System.Drawing.Point(141, 172)
        Me.Label160.Name = "Label160"
        Me.Label160.Size = New System.Drawing.Size(57, 13)
        Me.Label160.TabIndex = 406
        Me.Label160.Text = "Cvv Code:"
        '
        'txtExpirationDate
        '
        Me.txtExpirationDate.Location = New System.Drawing.Point(9, 187)
        Me.txtExpirationDate.Name = "txtExpirationDate"
        Me.txtExpirationDate.Size = New System.Drawing.Size(116, 20)
        Me.txtExpirationDate.TabIndex = 388
        '
        'txtCreditCardNumberDisplay
        '
        Me.txtCreditCardNumberDisplay.Location = New System.Drawing.Point(8, 138)
        Me.txtCreditCardNumberDisplay.Name = "txtCreditCardNumberDisplay"
        Me.txtCreditCardNumberDisplay.Size = New System.Drawing.Size(248, 20)
        Me.txtCreditCardNumberDisplay.TabIndex = 387
        '
        'Label159
        '
        Me.Label159.AutoSize = True
        Me.Label159.Location = New System.Drawing.Point(7, 120)
        Me.Label159.Name = "Label159"
        Me.Label159.Size = New System.Drawing.Size(102, 13)
        Me.Label159.TabIndex = 403
        Me.Label159.Text = "Credit Card Number:"
        '
        'txtCreditCardName
        '
        Me.txtCreditCardName.Location = New System.Drawing.Point(8, 90)
        Me.txtCreditCardName.Name = "txtCreditCardName"
        Me.txtCreditCardName.Size = New System.Drawing.Size(248, 20)
        Me.txtCreditCardName.TabIndex = 386
        '
        'cmbPymCodCreditCardType
        '
        Me.cmbPymCodCreditCardType.Location = New System.Drawing.Point(212, 4)
        Me.cmbPymCodCreditCardType.Name = "cmbPymCodCreditCardType"
        Me.cmbPymCodCreditCardType.Size = New System.Drawing.Size(34, 21)
        Me.cmbPymCodCreditCardType.TabIndex = 401
        Me.cmbPymCodCreditCardType.TabStop = False
        Me.cmbPymCodCreditCardType.Visible = False
        '
        'Label155
        '
        Me.Label155.AutoSize = True
        Me.Label155.Location = New System.Drawing.Point(7, 170)
        Me.Label155.Name = "Label155"
        Me.Label155.Size = New System.Drawing.Size(82, 13)
        Me.Label155.TabIndex = 383
        Me.Label155.Text = "Expiration Date:"
        '
        'Label156
        '
        Me.Label156.AutoSize = True
        Me.Label156.Location = New System.Drawing.Point(7, 72)
        Me.Label156.Name = "Label156"
        Me.Label156.Size = New System.Drawing.Size(108, 13)
        Me.Label156.TabIndex = 382
        Me.Label156.Text = "Name on Credit Card:"
        '
        'Label157
        '
        Me.Label157.AutoSize = True
        Me.Label157.Location = New System.Drawing.Point(7, 26)
        Me.Label157.Name = "Label157"
        Me.Label157.Size = New System.Drawing.Size(59, 13)
        Me.Label157.TabIndex = 380
        Me.Label157.Text = "Card Type:"
        '
        'Label158
        '
        Me.Label158.BackColor = System.Drawing.Color.Transparent
        Me.Label158.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label158.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label158.Location = New System.Drawing.Point(3, 3)
        Me.Label158.Name = "Label158"
        Me.Label158.Size = New System.Drawing.Size(156, 15)
        Me.Label158.TabIndex = 205
        Me.Label158.Text = "Payment Information: "
        Me.Label158.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel104
        '
        Me.Panel104.BackColor = System.Drawing.Color.LightBlue
        Me.Panel104.Controls.Add(Me.btnCancel)
        Me.Panel104.Controls.Add(Me.btnMenu9OKCrdCardPymnt)
        Me.Panel104.Controls.Add(Me.btnProccessPayment)
        Me.Panel104.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel104.Location = New System.Drawing.Point(6, 400)
        Me.Panel104.Name = "Panel104"
        Me.Panel104.Size = New System.Drawing.Size(271, 44)
        Me.Panel104.TabIndex = 1
        '
        'btnCancel
        '
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnCancel.Location = New System.Drawing.Point(4, 6)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(62, 32)
        Me.btnCancel.TabIndex = 418
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnMenu9OKCrdCardPymnt
        '
        Me.btnMenu9OKCrdCardPymnt.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnMenu9OKCrdCardPymnt.Location = New System.Drawing.Point(183, 6)
        Me.btnMenu9OKCrdCardPymnt.Name = "btnMenu9OKCrdCardPymnt"
        Me.btnMenu9OKCrdCardPymnt.Size = New System.Drawing.Size(84, 32)
        Me.btnMenu9OKCrdCardPymnt.TabIndex = 3
        Me.btnMenu9OKCrdCardPymnt.Text = "Close"
        Me.btnMenu9OKCrdCardPymnt.UseVisualStyleBackColor = True
        '
        'btnProccessPayment
        '
        Me.btnProccessPayment.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnProccessPayment.Location = New System.Drawing.Point(95, 6)
        Me.btnProccessPayment.Name = "btnProccessPayment"
        Me.btnProccessPayment.Size = New System.Drawing.Size(84, 32)
        Me.btnProccessPayment.TabIndex = 392
        Me.btnProccessPayment.Text = "Start"
        Me.btnProccessPayment.UseVisualStyleBackColor = True
        '
        'tlpFN6ModifiersGrid3
        '
        Me.tlpFN6ModifiersGrid3.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.tlpFN6ModifiersGrid3.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.tlpFN6ModifiersGrid3.ColumnCount = 1
        Me.tlpFN6ModifiersGrid3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpFN6ModifiersGrid3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpFN6ModifiersGrid3.Controls.Add(Me.Panel55, 0, 0)
        Me.tlpFN6ModifiersGrid3.Location = New System.Drawing.Point(1470, 224)
        Me.tlpFN6ModifiersGrid3.Name = "tlpFN6ModifiersGrid3"
        Me.tlpFN6ModifiersGrid3.RowCount = 1
        Me.tlpFN6ModifiersGrid3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.tlpFN6ModifiersGrid3.Size = New System.Drawing.Size(494, 309)
        Me.tlpFN6ModifiersGrid3.TabIndex = 424
        Me.tlpFN6ModifiersGrid3.Visible = False
        '
        'Panel55
        '
        Me.Panel55.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Panel55.Controls.Add(Me.Label161)
        Me.Panel55.Controls.Add(Me.btnMenuGridMod3)
        Me.Panel55.Controls.Add(Me.TableLayoutPanel28)
        Me.Panel55.Location = New System.Drawing.Point(6, 6)
        Me.Panel55.Name = "Panel55"
        Me.Panel55.Size = New System.Drawing.Size(482, 297)
        Me.Panel55.TabIndex = 0
        '
        'Label161
        '
        Me.Label161.BackColor = System.Drawing.Color.Transparent
        Me.Label161.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label161.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label161.Location = New System.Drawing.Point(3, 4)
        Me.Label161.Name = "Label161"
        Me.Label161.Size = New System.Drawing.Size(156, 15)
        Me.Label161.TabIndex = 205
        Me.Label161.Text = "Modifiers:"
        Me.Label161.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnMenuGridMod3
        '
        Me.btnMenuGridMod3.Location = New System.Drawing.Point(430, 252)
        Me.btnMenuGridMod3.Name = "btnMenuGridMod3"
        Me.btnMenuGridMod3.Size = New System.Drawing.Size(50, 34)
        Me.btnMenuGridMod3.TabIndex = 195
        Me.btnMenuGridMod3.Text = "Ok"
        Me.btnMenuGridMod3.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel28
        '
        Me.TableLayoutPanel28.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.TableLayoutPanel28.ColumnCount = 1
        Me.TableLayoutPanel28.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel28.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel28.Controls.Add(Me.grdItemsMod3, 0, 0)
        Me.TableLayoutPanel28.Location = New System.Drawing.Point(4, 22)
        Me.TableLayoutPanel28.Name = "TableLayoutPanel28"
        Me.TableLayoutPanel28.RowCount = 1
        Me.TableLayoutPanel28.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.TableLayoutPanel28.Size = New System.Drawing.Size(475, 224)
        Me.TableLayoutPanel28.TabIndex = 194
        '
        'grdItemsMod3
        '
        Me.grdItemsMod3.AllowUserToAddRows = False
        Me.grdItemsMod3.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdItemsMod3.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle81.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle81.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle81.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle81.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle81.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle81.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle81.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdItemsMod3.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle81
        Me.grdItemsMod3.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdItemsMod3.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn78, Me.DataGridViewTextBoxColumn79, Me.DataGridViewTextBoxColumn80, Me.DataGridViewTextBoxColumn81, Me.DataGridViewTextBoxColumn82, Me.DataGridViewTextBoxColumn83, Me.DataGridViewTextBoxColumn84, Me.DataGridViewTextBoxColumn85, Me.DataGridViewTextBoxColumn86, Me.DataGridViewTextBoxColumn87, Me.DataGridViewTextBoxColumn88, Me.DataGridViewTextBoxColumn89, Me.DataGridViewTextBoxColumn90, Me.DataGridViewTextBoxColumn91, Me.DataGridViewTextBoxColumn92, Me.DataGridViewTextBoxColumn93, Me.DataGridViewTextBoxColumn94, Me.DataGridViewTextBoxColumn95, Me.DataGridViewTextBoxColumn96, Me.DataGridViewTextBoxColumn97, Me.DataGridViewTextBoxColumn98, Me.DataGridViewTextBoxColumn99, Me.DataGridViewTextBoxColumn100, Me.DataGridViewTextBoxColumn101, Me.DataGridViewTextBoxColumn102, Me.DataGridViewTextBoxColumn103, Me.DataGridViewTextBoxColumn104, Me.DataGridViewTextBoxColumn105, Me.DataGridViewTextBoxColumn106, Me.DataGridViewTextBoxColumn107, Me.DataGridViewTextBoxColumn108, Me.DataGridViewTextBoxColumn109, Me.DataGridViewTextBoxColumn110, Me.DataGridViewTextBoxColumn111, Me.DataGridViewTextBoxColumn112, Me.Column3ComboItmType, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn148, Me.Column3ComboGroupItemDef, Me.DataGridViewImageColumn4, Me.DataGridViewTextBoxColumn159, Me.DataGridViewTextBoxColumn160})
        DataGridViewCellStyle82.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle82.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle82.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle82.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle82.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle82.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle82.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdItemsMod3.DefaultCellStyle = DataGridViewCellStyle82
        Me.grdItemsMod3.Location = New System.Drawing.Point(6, 6)
        Me.grdItemsMod3.MultiSelect = False
        Me.grdItemsMod3.Name = "grdItemsMod3"
        DataGridViewCellStyle83.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle83.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle83.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle83.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle83.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle83.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle83.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdItemsMod3.RowHeadersDefaultCellStyle = DataGridViewCellStyle83
        Me.grdItemsMod3.RowHeadersVisible = False
        Me.grdItemsMod3.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.grdItemsMod3.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdItemsMod3.Size = New System.Drawing.Size(463, 212)
        Me.grdItemsMod3.TabIndex = 3
        '
        'DataGridViewTextBoxColumn78
        '
        Me.DataGridViewTextBoxColumn78.HeaderText = "Qty"
        Me.DataGridViewTextBoxColumn78.Name = "DataGridViewTextBoxColumn78"
        Me.DataGridViewTextBoxColumn78.Width = 34
        '
        'DataGridViewTextBoxColumn79
        '
        Me.DataGridViewTextBoxColumn79.HeaderText = "Size"
        Me.DataGridViewTextBoxColumn79.Name = "DataGridViewTextBoxColumn79"
        Me.DataGridViewTextBoxColumn79.Visible = False
        Me.DataGridViewTextBoxColumn79.Width = 40
        '
        'DataGridViewTextBoxColumn80
        '
        Me.DataGridViewTextBoxColumn80.HeaderText = "Description"
        Me.DataGridViewTextBoxColumn80.Name = "DataGridViewTextBoxColumn80"
        Me.DataGridViewTextBoxColumn80.Width = 180
        '
        'DataGridViewTextBoxColumn81
        '
        DataGridViewCellStyle84.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle84.Format = "N2"
        DataGridViewCellStyle84.NullValue = Nothing
        Me.DataGridViewTextBoxColumn81.DefaultCellStyle = DataGridViewCellStyle84
        Me.DataGridViewTextBoxColumn81.HeaderText = "Price"
        Me.DataGridViewTextBoxColumn81.Name = "DataGridViewTextBoxColumn81"
        Me.DataGridViewTextBoxColumn81.Width = 65
        '
        'DataGridViewTextBoxColumn82
        '
        DataGridViewCellStyle85.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle85.Format = "N2"
        DataGridViewCellStyle85.NullValue = Nothing
        Me.DataGridViewTextBoxColumn82.DefaultCellStyle = DataGridViewCellStyle85
        Me.DataGridViewTextBoxColumn82.HeaderText = "Total"
        Me.DataGridViewTextBoxColumn82.Name = "DataGridViewTextBoxColumn82"
        Me.DataGridViewTextBoxColumn82.Width = 65
        '
        'DataGridViewTextBoxColumn83
        '
        DataGridViewCellStyle86.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle86.Format = "N2"
        DataGridViewCellStyle86.NullValue = Nothing
        Me.DataGridViewTextBoxColumn83.DefaultCellStyle = DataGridViewCellStyle86
        Me.DataGridViewTextBoxColumn83.HeaderText = "Tax"
        Me.DataGridViewTextBoxColumn83.Name = "DataGridViewTextBoxColumn83"
        Me.DataGridViewTextBoxColumn83.Width = 75
        '
        'DataGridViewTextBoxColumn84
        '
        Me.DataGridViewTextBoxColumn84.HeaderText = "Item ID"
        Me.DataGridViewTextBoxColumn84.Name = "DataGridViewTextBoxColumn84"
        Me.DataGridViewTextBoxColumn84.Width = 75
        '
        'DataGridViewTextBoxColumn85
        '
        Me.DataGridViewTextBoxColumn85.HeaderText = "Item Size ID"
        Me.DataGridViewTextBoxColumn85.Name = "DataGridViewTextBoxColumn85"
        Me.DataGridViewTextBoxColumn85.Visible = False
        Me.DataGridViewTextBoxColumn85.Width = 75
        '
        'DataGridViewTextBoxColumn86
        '
        Me.DataGridViewTextBoxColumn86.HeaderText = "Store ID"
        Me.DataGridViewTextBoxColumn86.Name = "DataGridViewTextBoxColumn86"
        Me.DataGridViewTextBoxColumn86.Visible = False
        '
        'DataGridViewTextBoxColumn87
        '
        Me.DataGridViewTextBoxColumn87.HeaderText = "Store Name"
        Me.DataGridViewTextBoxColumn87.Name = "DataGridViewTextBoxColumn87"
        Me.DataGridViewTextBoxColumn87.Visible = False
        '
        'DataGridViewTextBoxColumn88
        '
        Me.DataGridViewTextBoxColumn88.HeaderText = "Item Cost"
        Me.DataGridViewTextBoxColumn88.Name = "DataGridViewTextBoxColumn88"
        Me.DataGridViewTextBoxColumn88.Visible = False
        Me.DataGridViewTextBoxColumn88.Width = 75
        '
        'DataGridViewTextBoxColumn89
        '
        Me.DataGridViewTextBoxColumn89.HeaderText = "Free Shipping Included"
        Me.DataGridViewTextBoxColumn89.Name = "DataGridViewTextBoxColumn89"
        Me.DataGridViewTextBoxColumn89.Visible = False
        Me.DataGridViewTextBoxColumn89.Width = 75
        '
        'DataGridViewTextBoxColumn90
        '
        Me.DataGridViewTextBoxColumn90.HeaderText = "Tax Payment"
        Me.DataGridViewTextBoxColumn90.Name = "DataGridViewTextBoxColumn90"
        Me.DataGridViewTextBoxColumn90.Visible = False
        Me.DataGridViewTextBoxColumn90.Width = 75
        '
        'DataGridViewTextBoxColumn91
        '
        Me.DataGridViewTextBoxColumn91.HeaderText = "Tax Included"
        Me.DataGridViewTextBoxColumn91.Name = "DataGridViewTextBoxColumn91"
        Me.DataGridViewTextBoxColumn91.Visible = False
        Me.DataGridViewTextBoxColumn91.Width = 75
        '
        'DataGridViewTextBoxColumn92
        '
        Me.DataGridViewTextBoxColumn92.HeaderText = "Price Mode"
        Me.DataGridViewTextBoxColumn92.Name = "DataGridViewTextBoxColumn92"
        '
        'DataGridViewTextBoxColumn93
        '
        Me.DataGridViewTextBoxColumn93.HeaderText = "Product Note"
        Me.DataGridViewTextBoxColumn93.Name = "DataGridViewTextBoxColumn93"
        '
        'DataGridViewTextBoxColumn94
        '
        Me.DataGridViewTextBoxColumn94.HeaderText = "Item Type"
        Me.DataGridViewTextBoxColumn94.Name = "DataGridViewTextBoxColumn94"
        '
        'DataGridViewTextBoxColumn95
        '
        Me.DataGridViewTextBoxColumn95.HeaderText = "Website Product Name"
        Me.DataGridViewTextBoxColumn95.Name = "DataGridViewTextBoxColumn95"
        '
        'DataGridViewTextBoxColumn96
        '
        Me.DataGridViewTextBoxColumn96.HeaderText = "Mod Type"
        Me.DataGridViewTextBoxColumn96.Name = "DataGridViewTextBoxColumn96"
        '
        'DataGridViewTextBoxColumn97
        '
        Me.DataGridViewTextBoxColumn97.HeaderText = "Modifier Group"
        Me.DataGridViewTextBoxColumn97.Name = "DataGridViewTextBoxColumn97"
        '
        'DataGridViewTextBoxColumn98
        '
        Me.DataGridViewTextBoxColumn98.HeaderText = "Item Number"
        Me.DataGridViewTextBoxColumn98.Name = "DataGridViewTextBoxColumn98"
        '
        'DataGridViewTextBoxColumn99
        '
        Me.DataGridViewTextBoxColumn99.HeaderText = "Modifier Qty"
        Me.DataGridViewTextBoxColumn99.Name = "DataGridViewTextBoxColumn99"
        '
        'DataGridViewTextBoxColumn100
        '
        Me.DataGridViewTextBoxColumn100.HeaderText = "Row Item No."
        Me.DataGridViewTextBoxColumn100.Name = "DataGridViewTextBoxColumn100"
        '
        'DataGridViewTextBoxColumn101
        '
        Me.DataGridViewTextBoxColumn101.HeaderText = "Group Code Id"
        Me.DataGridViewTextBoxColumn101.Name = "DataGridViewTextBoxColumn101"
        '
        'DataGridViewTextBoxColumn102
        '
        Me.DataGridViewTextBoxColumn102.HeaderText = "Group Header"
        Me.DataGridViewTextBoxColumn102.Name = "DataGridViewTextBoxColumn102"
        '
        'DataGridViewTextBoxColumn103
        '
        Me.DataGridViewTextBoxColumn103.HeaderText = "Key Option"
        Me.DataGridViewTextBoxColumn103.Name = "DataGridViewTextBoxColumn103"
        '
        'DataGridViewTextBoxColumn104
        '
        Me.DataGridViewTextBoxColumn104.HeaderText = "Child Modifier"
        Me.DataGridViewTextBoxColumn104.Name = "DataGridViewTextBoxColumn104"
        '
        'DataGridViewTextBoxColumn105
        '
        Me.DataGridViewTextBoxColumn105.HeaderText = "RelMod DocID"
        Me.DataGridViewTextBoxColumn105.Name = "DataGridViewTextBoxColumn105"
        '
        'DataGridViewTextBoxColumn106
        '
        Me.DataGridViewTextBoxColumn106.HeaderText = "RelMod ModID"
        Me.DataGridViewTextBoxColumn106.Name = "DataGridViewTextBoxColumn106"
        '
        'DataGridViewTextBoxColumn107
        '
        Me.DataGridViewTextBoxColumn107.HeaderText = "POS Item ID"
        Me.DataGridViewTextBoxColumn107.Name = "DataGridViewTextBoxColumn107"
        '
        'DataGridViewTextBoxColumn108
        '
        Me.DataGridViewTextBoxColumn108.HeaderText = "Parent ID"
        Me.DataGridViewTextBoxColumn108.Name = "DataGridViewTextBoxColumn108"
        '
        'DataGridViewTextBoxColumn109
        '
        Me.DataGridViewTextBoxColumn109.HeaderText = "Answer ID"
        Me.DataGridViewTextBoxColumn109.Name = "DataGridViewTextBoxColumn109"
        '
        'DataGridViewTextBoxColumn110
        '
        Me.DataGridViewTextBoxColumn110.HeaderText = "Answer Price"
        Me.DataGridViewTextBoxColumn110.Name = "DataGridViewTextBoxColumn110"
        '
        'DataGridViewTextBoxColumn111
        '
        Me.DataGridViewTextBoxColumn111.HeaderText = "Forced Answer"
        Me.DataGridViewTextBoxColumn111.Name = "DataGridViewTextBoxColumn111"
        '
        'DataGridViewTextBoxColumn112
        '
        Me.DataGridViewTextBoxColumn112.HeaderText = "Combo Item ID"
        Me.DataGridViewTextBoxColumn112.Name = "DataGridViewTextBoxColumn112"
        '
        'Column3ComboItmType
        '
        Me.Column3ComboItmType.HeaderText = "ComboItmType"
        Me.Column3ComboItmType.Name = "Column3ComboItmType"
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.HeaderText = "ComboMealGroupId"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.HeaderText = "ComboMealObject"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        '
        'DataGridViewTextBoxColumn148
        '
        Me.DataGridViewTextBoxColumn148.HeaderText = "ComboMealInf1"
        Me.DataGridViewTextBoxColumn148.Name = "DataGridViewTextBoxColumn148"
        '
        'Column3ComboGroupItemDef
        '
        Me.Column3ComboGroupItemDef.HeaderText = "ComboGroupItemDef"
        Me.Column3ComboGroupItemDef.Name = "Column3ComboGroupItemDef"
        '
        'DataGridViewImageColumn4
        '
        Me.DataGridViewImageColumn4.HeaderText = ""
        Me.DataGridViewImageColumn4.Name = "DataGridViewImageColumn4"
        Me.DataGridViewImageColumn4.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewImageColumn4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.DataGridViewImageColumn4.Width = 30
        '
        'DataGridViewTextBoxColumn159
        '
        Me.DataGridViewTextBoxColumn159.HeaderText = "Rnd Discount ID"
        Me.DataGridViewTextBoxColumn159.Name = "DataGridViewTextBoxColumn159"
        '
        'DataGridViewTextBoxColumn160
        '
        Me.DataGridViewTextBoxColumn160.HeaderText = "UserDef1"
        Me.DataGridViewTextBoxColumn160.Name = "DataGridViewTextBoxColumn160"
        Me.DataGridViewTextBoxColumn160.Visible = False
        '
        'TimerMunchClt
        '
        Me.TimerMunchClt.Interval = 200
        '
        'grdItemsMod1
        '
        Me.grdItemsMod1.AllowUserToAddRows = False
        Me.grdItemsMod1.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdItemsMod1.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle87.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle87.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle87.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle87.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle87.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle87.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle87.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdItemsMod1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle87
        Me.grdItemsMod1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdItemsMod1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn113, Me.DataGridViewTextBoxColumn114, Me.DataGridViewTextBoxColumn115, Me.DataGridViewTextBoxColumn116, Me.DataGridViewTextBoxColumn117, Me.DataGridViewTextBoxColumn118, Me.DataGridViewTextBoxColumn119, Me.DataGridViewTextBoxColumn120, Me.DataGridViewTextBoxColumn121, Me.DataGridViewTextBoxColumn122, Me.DataGridViewTextBoxColumn123, Me.DataGridViewTextBoxColumn124, Me.DataGridViewTextBoxColumn125, Me.DataGridViewTextBoxColumn126, Me.DataGridViewTextBoxColumn127, Me.DataGridViewTextBoxColumn128, Me.DataGridViewTextBoxColumn129, Me.DataGridViewTextBoxColumn130, Me.DataGridViewTextBoxColumn131, Me.DataGridViewTextBoxColumn132, Me.DataGridViewTextBoxColumn133, Me.DataGridViewTextBoxColumn134, Me.DataGridViewTextBoxColumn135, Me.DataGridViewTextBoxColumn136, Me.DataGridViewTextBoxColumn137, Me.DataGridViewTextBoxColumn138, Me.DataGridViewTextBoxColumn139, Me.DataGridViewTextBoxColumn140, Me.DataGridViewTextBoxColumn141, Me.DataGridViewTextBoxColumn142, Me.DataGridViewTextBoxColumn143, Me.DataGridViewTextBoxColumn144, Me.DataGridViewTextBoxColumn145, Me.DataGridViewTextBoxColumn146, Me.DataGridViewTextBoxColumn147, Me.Column6ComboItmType, Me.DataGridViewTextBoxColumn154, Me.DataGridViewTextBoxColumn155, Me.DataGridViewTextBoxColumn156, Me.Column5ComboGroupItemDef, Me.DataGridViewImageColumn5, Me.Column1, Me.Column2})
        DataGridViewCellStyle88.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle88.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle88.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle88.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle88.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle88.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle88.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdItemsMod1.DefaultCellStyle = DataGridViewCellStyle88
        Me.grdItemsMod1.Location = New System.Drawing.Point(1529, 38)
        Me.grdItemsMod1.MultiSelect = False
        Me.grdItemsMod1.Name = "grdItemsMod1"

    End Sub

End Class
