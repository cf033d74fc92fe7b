Partial Class frmLanneRo
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart10()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLanneRo))
        Dim DataGridViewCellStyle201 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle202 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle203 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle204 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle205 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle206 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle207 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle208 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle209 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle210 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle211 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle212 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.Label113.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label113.Location = New System.Drawing.Point(6, 3)
        Me.Label113.Name = "Label113"
        Me.Label113.Size = New System.Drawing.Size(414, 15)
        Me.Label113.TabIndex = 206
        Me.Label113.Text = "Order Reference:"
        Me.Label113.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtCPInf77OrdRefAddr1
        '
        Me.txtCPInf77OrdRefAddr1.Location = New System.Drawing.Point(4, 225)
        Me.txtCPInf77OrdRefAddr1.Name = "txtCPInf77OrdRefAddr1"
        Me.txtCPInf77OrdRefAddr1.Size = New System.Drawing.Size(360, 20)
        Me.txtCPInf77OrdRefAddr1.TabIndex = 383
        '
        'Label109
        '
        Me.Label109.AutoSize = True
        Me.Label109.Location = New System.Drawing.Point(290, 281)
        Me.Label109.Name = "Label109"
        Me.Label109.Size = New System.Drawing.Size(42, 13)
        Me.Label109.TabIndex = 382
        Me.Label109.Text = "Tax ID:"
        '
        'txtCPInf75OrdRefCustomerPhone
        '
        Me.txtCPInf75OrdRefCustomerPhone.Location = New System.Drawing.Point(91, 55)
        Me.txtCPInf75OrdRefCustomerPhone.Name = "txtCPInf75OrdRefCustomerPhone"
        Me.txtCPInf75OrdRefCustomerPhone.Size = New System.Drawing.Size(134, 20)
        Me.txtCPInf75OrdRefCustomerPhone.TabIndex = 381
        '
        'Label110
        '
        Me.Label110.AutoSize = True
        Me.Label110.Location = New System.Drawing.Point(3, 59)
        Me.Label110.Name = "Label110"
        Me.Label110.Size = New System.Drawing.Size(88, 13)
        Me.Label110.TabIndex = 380
        Me.Label110.Text = "Customer Phone:"
        '
        'Panel98
        '
        Me.Panel98.BackColor = System.Drawing.Color.LightBlue
        Me.Panel98.Controls.Add(Me.btnMenu57RestoreOrderRef)
        Me.Panel98.Controls.Add(Me.btnMenu56CancelOrderRef)
        Me.Panel98.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel98.Location = New System.Drawing.Point(4, 604)
        Me.Panel98.Name = "Panel98"
        Me.Panel98.Size = New System.Drawing.Size(441, 45)
        Me.Panel98.TabIndex = 1
        '
        'btnMenu57RestoreOrderRef
        '
        Me.btnMenu57RestoreOrderRef.FlatAppearance.BorderSize = 0
        Me.btnMenu57RestoreOrderRef.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMenu57RestoreOrderRef.Location = New System.Drawing.Point(162, 5)
        Me.btnMenu57RestoreOrderRef.Name = "btnMenu57RestoreOrderRef"
        Me.btnMenu57RestoreOrderRef.Size = New System.Drawing.Size(69, 34)
        Me.btnMenu57RestoreOrderRef.TabIndex = 195
        Me.btnMenu57RestoreOrderRef.Text = "Restore"
        Me.btnMenu57RestoreOrderRef.UseVisualStyleBackColor = True
        '
        'btnMenu56CancelOrderRef
        '
        Me.btnMenu56CancelOrderRef.FlatAppearance.BorderSize = 0
        Me.btnMenu56CancelOrderRef.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMenu56CancelOrderRef.Location = New System.Drawing.Point(237, 6)
        Me.btnMenu56CancelOrderRef.Name = "btnMenu56CancelOrderRef"
        Me.btnMenu56CancelOrderRef.Size = New System.Drawing.Size(66, 34)
        Me.btnMenu56CancelOrderRef.TabIndex = 206
        Me.btnMenu56CancelOrderRef.Text = "Close"
        Me.btnMenu56CancelOrderRef.UseVisualStyleBackColor = True
        '
        'tlpFN6ModifiersGrid
        '
        Me.tlpFN6ModifiersGrid.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.tlpFN6ModifiersGrid.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.tlpFN6ModifiersGrid.ColumnCount = 1
        Me.tlpFN6ModifiersGrid.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpFN6ModifiersGrid.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpFN6ModifiersGrid.Controls.Add(Me.Panel43, 0, 0)
        Me.tlpFN6ModifiersGrid.Location = New System.Drawing.Point(1510, 329)
        Me.tlpFN6ModifiersGrid.Name = "tlpFN6ModifiersGrid"
        Me.tlpFN6ModifiersGrid.RowCount = 1
        Me.tlpFN6ModifiersGrid.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.tlpFN6ModifiersGrid.Size = New System.Drawing.Size(494, 309)
        Me.tlpFN6ModifiersGrid.TabIndex = 418
        Me.tlpFN6ModifiersGrid.Visible = False
        '
        'Panel43
        '
        Me.Panel43.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Panel43.Controls.Add(Me.btnMenu19CancelModifierGrids)
        Me.Panel43.Controls.Add(Me.Label128)
        Me.Panel43.Controls.Add(Me.btnMenu19OkModifierGrids)
        Me.Panel43.Controls.Add(Me.TableLayoutPanel19)
        Me.Panel43.Location = New System.Drawing.Point(6, 6)
        Me.Panel43.Name = "Panel43"
        Me.Panel43.Size = New System.Drawing.Size(482, 297)
        Me.Panel43.TabIndex = 0
        '
        'btnMenu19CancelModifierGrids
        '
        Me.btnMenu19CancelModifierGrids.Location = New System.Drawing.Point(424, 252)
        Me.btnMenu19CancelModifierGrids.Name = "btnMenu19CancelModifierGrids"
        Me.btnMenu19CancelModifierGrids.Size = New System.Drawing.Size(50, 34)
        Me.btnMenu19CancelModifierGrids.TabIndex = 206
        Me.btnMenu19CancelModifierGrids.Text = "Close"
        Me.btnMenu19CancelModifierGrids.UseVisualStyleBackColor = True
        '
        'Label128
        '
        Me.Label128.BackColor = System.Drawing.Color.Transparent
        Me.Label128.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label128.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label128.Location = New System.Drawing.Point(3, 4)
        Me.Label128.Name = "Label128"
        Me.Label128.Size = New System.Drawing.Size(156, 15)
        Me.Label128.TabIndex = 205
        Me.Label128.Text = "Modifiers:"
        Me.Label128.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnMenu19OkModifierGrids
        '
        Me.btnMenu19OkModifierGrids.Location = New System.Drawing.Point(368, 252)
        Me.btnMenu19OkModifierGrids.Name = "btnMenu19OkModifierGrids"
        Me.btnMenu19OkModifierGrids.Size = New System.Drawing.Size(50, 34)
        Me.btnMenu19OkModifierGrids.TabIndex = 195
        Me.btnMenu19OkModifierGrids.Text = "Ok"
        Me.btnMenu19OkModifierGrids.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel19
        '
        Me.TableLayoutPanel19.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.TableLayoutPanel19.ColumnCount = 1
        Me.TableLayoutPanel19.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel19.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel19.Controls.Add(Me.grdItemsMod0, 0, 0)
        Me.TableLayoutPanel19.Location = New System.Drawing.Point(4, 22)
        Me.TableLayoutPanel19.Name = "TableLayoutPanel19"
        Me.TableLayoutPanel19.RowCount = 1
        Me.TableLayoutPanel19.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.TableLayoutPanel19.Size = New System.Drawing.Size(475, 224)
        Me.TableLayoutPanel19.TabIndex = 194
        '
        'grdItemsMod0
        '
        Me.grdItemsMod0.AllowUserToAddRows = False
        Me.grdItemsMod0.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdItemsMod0.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle201.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle201.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle201.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle201.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle201.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle201.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle201.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdItemsMod0.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle201
        Me.grdItemsMod0.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdItemsMod0.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ItemCode, Me.LongName, Me.Price, Me.Quantity, Me.Free, Me.CategoryName, Me.DataGridViewImageColumn2})
        DataGridViewCellStyle202.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle202.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle202.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle202.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle202.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle202.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle202.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdItemsMod0.DefaultCellStyle = DataGridViewCellStyle202
        Me.grdItemsMod0.Location = New System.Drawing.Point(6, 6)
        Me.grdItemsMod0.MultiSelect = False
        Me.grdItemsMod0.Name = "grdItemsMod0"
        DataGridViewCellStyle203.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle203.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle203.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle203.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle203.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle203.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle203.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdItemsMod0.RowHeadersDefaultCellStyle = DataGridViewCellStyle203
        Me.grdItemsMod0.RowHeadersVisible = False
        Me.grdItemsMod0.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.grdItemsMod0.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdItemsMod0.Size = New System.Drawing.Size(463, 212)
        Me.grdItemsMod0.TabIndex = 3
        '
        'ItemCode
        '
        Me.ItemCode.HeaderText = "Item Code"
        Me.ItemCode.Name = "ItemCode"
        Me.ItemCode.Width = 80
        '
        'LongName
        '
        Me.LongName.HeaderText = "Long Name"
        Me.LongName.Name = "LongName"
        Me.LongName.Width = 140
        '
        'Price
        '
        DataGridViewCellStyle204.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle204.Format = "N2"
        DataGridViewCellStyle204.NullValue = Nothing
        Me.Price.DefaultCellStyle = DataGridViewCellStyle204
        Me.Price.HeaderText = "Price"
        Me.Price.Name = "Price"
        Me.Price.Width = 80
        '
        'Quantity
        '
        DataGridViewCellStyle205.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle205.Format = "N2"
        DataGridViewCellStyle205.NullValue = Nothing
        Me.Quantity.DefaultCellStyle = DataGridViewCellStyle205
        Me.Quantity.HeaderText = "Quantity"
        Me.Quantity.Name = "Quantity"
        Me.Quantity.Width = 80
        '
        'Free
        '
        Me.Free.HeaderText = "Free"
        Me.Free.Name = "Free"
        Me.Free.Width = 75
        '
        'CategoryName
        '
        Me.CategoryName.HeaderText = "CategoryName"
        Me.CategoryName.Name = "CategoryName"
        Me.CategoryName.Width = 120
        '
        'DataGridViewImageColumn2
        '
        Me.DataGridViewImageColumn2.HeaderText = ""
        Me.DataGridViewImageColumn2.Name = "DataGridViewImageColumn2"
        Me.DataGridViewImageColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewImageColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.DataGridViewImageColumn2.Width = 30
        '
        'tlpFN4POSResponse
        '
        Me.tlpFN4POSResponse.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.tlpFN4POSResponse.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpFN4POSResponse.ColumnCount = 1
        Me.tlpFN4POSResponse.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpFN4POSResponse.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpFN4POSResponse.Controls.Add(Me.TableLayoutPanel45, 0, 0)
        Me.tlpFN4POSResponse.Location = New System.Drawing.Point(1348, 43)
        Me.tlpFN4POSResponse.Name = "tlpFN4POSResponse"
        Me.tlpFN4POSResponse.RowCount = 1
        Me.tlpFN4POSResponse.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.tlpFN4POSResponse.Size = New System.Drawing.Size(339, 308)
        Me.tlpFN4POSResponse.TabIndex = 419
        Me.tlpFN4POSResponse.Visible = False
        '
        'TableLayoutPanel45
        '
        Me.TableLayoutPanel45.ColumnCount = 1
        Me.TableLayoutPanel45.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel45.Controls.Add(Me.Panel44, 0, 0)
        Me.TableLayoutPanel45.Controls.Add(Me.Panel86, 0, 1)
        Me.TableLayoutPanel45.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel45.Location = New System.Drawing.Point(4, 4)
        Me.TableLayoutPanel45.Name = "TableLayoutPanel45"
        Me.TableLayoutPanel45.RowCount = 2
        Me.TableLayoutPanel45.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 85.66666!))
        Me.TableLayoutPanel45.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.33333!))
        Me.TableLayoutPanel45.Size = New System.Drawing.Size(331, 300)
        Me.TableLayoutPanel45.TabIndex = 0
        '
        'Panel44
        '
        Me.Panel44.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Panel44.Controls.Add(Me.txtHInfo13Status)
        Me.Panel44.Controls.Add(Me.Label132)
        Me.Panel44.Controls.Add(Me.txtHInfo12AddressID)
        Me.Panel44.Controls.Add(Me.Label133)
        Me.Panel44.Controls.Add(Me.txtHInfo11TenderID)
        Me.Panel44.Controls.Add(Me.Label134)
        Me.Panel44.Controls.Add(Me.txtHInfo10PatronID)
        Me.Panel44.Controls.Add(Me.Label135)
        Me.Panel44.Controls.Add(Me.txtHInfo9OrderId)
        Me.Panel44.Controls.Add(Me.Label136)
        Me.Panel44.Controls.Add(Me.TableLayoutPanel22)
        Me.Panel44.Controls.Add(Me.TableLayoutPanel21)
        Me.Panel44.Controls.Add(Me.Label129)
        Me.Panel44.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel44.Location = New System.Drawing.Point(3, 3)
        Me.Panel44.Name = "Panel44"
        Me.Panel44.Size = New System.Drawing.Size(325, 251)
        Me.Panel44.TabIndex = 0
        '
        'txtHInfo13Status
        '
        Me.txtHInfo13Status.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.txtHInfo13Status.Location = New System.Drawing.Point(70, 180)
        Me.txtHInfo13Status.Name = "txtHInfo13Status"
        Me.txtHInfo13Status.ReadOnly = True
        Me.txtHInfo13Status.Size = New System.Drawing.Size(204, 20)
        Me.txtHInfo13Status.TabIndex = 412
        '
        'Label132
        '
        Me.Label132.AutoSize = True
        Me.Label132.Location = New System.Drawing.Point(4, 184)
        Me.Label132.Name = "Label132"
        Me.Label132.Size = New System.Drawing.Size(40, 13)
        Me.Label132.TabIndex = 411
        Me.Label132.Text = "Status:"
        '
        'txtHInfo12AddressID
        '
        Me.txtHInfo12AddressID.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.txtHInfo12AddressID.Location = New System.Drawing.Point(70, 151)
        Me.txtHInfo12AddressID.Name = "txtHInfo12AddressID"
        Me.txtHInfo12AddressID.ReadOnly = True
        Me.txtHInfo12AddressID.Size = New System.Drawing.Size(204, 20)
        Me.txtHInfo12AddressID.TabIndex = 410
        '
        'Label133
        '
        Me.Label133.AutoSize = True
        Me.Label133.Location = New System.Drawing.Point(4, 155)
        Me.Label133.Name = "Label133"
        Me.Label133.Size = New System.Drawing.Size(62, 13)
        Me.Label133.TabIndex = 409
        Me.Label133.Text = "Address ID:"
        '
        'txtHInfo11TenderID
        '
        Me.txtHInfo11TenderID.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.txtHInfo11TenderID.Location = New System.Drawing.Point(70, 124)
        Me.txtHInfo11TenderID.Name = "txtHInfo11TenderID"
        Me.txtHInfo11TenderID.ReadOnly = True
        Me.txtHInfo11TenderID.Size = New System.Drawing.Size(204, 20)
        Me.txtHInfo11TenderID.TabIndex = 408
        '
        'Label134
        '
        Me.Label134.AutoSize = True
        Me.Label134.Location = New System.Drawing.Point(4, 127)
        Me.Label134.Name = "Label134"
        Me.Label134.Size = New System.Drawing.Size(58, 13)
        Me.Label134.TabIndex = 407
        Me.Label134.Text = "Tender ID:"
        '
        'txtHInfo10PatronID
        '
        Me.txtHInfo10PatronID.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.txtHInfo10PatronID.Location = New System.Drawing.Point(70, 98)
        Me.txtHInfo10PatronID.Name = "txtHInfo10PatronID"
        Me.txtHInfo10PatronID.ReadOnly = True
        Me.txtHInfo10PatronID.Size = New System.Drawing.Size(204, 20)
        Me.txtHInfo10PatronID.TabIndex = 406
        '
        'Label135
        '
        Me.Label135.AutoSize = True
        Me.Label135.Location = New System.Drawing.Point(4, 101)
        Me.Label135.Name = "Label135"
        Me.Label135.Size = New System.Drawing.Size(55, 13)
        Me.Label135.TabIndex = 405
        Me.Label135.Text = "Patron ID:"
        '
        'txtHInfo9OrderId
        '
        Me.txtHInfo9OrderId.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.txtHInfo9OrderId.Location = New System.Drawing.Point(70, 69)
        Me.txtHInfo9OrderId.Name = "txtHInfo9OrderId"
        Me.txtHInfo9OrderId.ReadOnly = True
        Me.txtHInfo9OrderId.Size = New System.Drawing.Size(204, 20)
        Me.txtHInfo9OrderId.TabIndex = 404
        '
        'Label136
        '
        Me.Label136.AutoSize = True
        Me.Label136.Location = New System.Drawing.Point(4, 73)
        Me.Label136.Name = "Label136"
        Me.Label136.Size = New System.Drawing.Size(50, 13)
        Me.Label136.TabIndex = 403
        Me.Label136.Text = "Order ID:"
        '
        'TableLayoutPanel22
        '
        Me.TableLayoutPanel22.BackColor = System.Drawing.SystemColors.Window
        Me.TableLayoutPanel22.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.TableLayoutPanel22.ColumnCount = 1
        Me.TableLayoutPanel22.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel22.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel22.Controls.Add(Me.lblHInfo2DeliveryTime, 0, 0)
        Me.TableLayoutPanel22.Location = New System.Drawing.Point(3, 211)
        Me.TableLayoutPanel22.Name = "TableLayoutPanel22"
        Me.TableLayoutPanel22.RowCount = 1
        Me.TableLayoutPanel22.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.TableLayoutPanel22.Size = New System.Drawing.Size(320, 27)
        Me.TableLayoutPanel22.TabIndex = 386
        '
        'lblHInfo2DeliveryTime
        '
        Me.lblHInfo2DeliveryTime.BackColor = System.Drawing.Color.Transparent
        Me.lblHInfo2DeliveryTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHInfo2DeliveryTime.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHInfo2DeliveryTime.Location = New System.Drawing.Point(6, 3)
        Me.lblHInfo2DeliveryTime.Name = "lblHInfo2DeliveryTime"
        Me.lblHInfo2DeliveryTime.Size = New System.Drawing.Size(308, 15)
        Me.lblHInfo2DeliveryTime.TabIndex = 206
        Me.lblHInfo2DeliveryTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TableLayoutPanel21
        '
        Me.TableLayoutPanel21.BackColor = System.Drawing.SystemColors.Window
        Me.TableLayoutPanel21.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.TableLayoutPanel21.ColumnCount = 1
        Me.TableLayoutPanel21.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel21.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel21.Controls.Add(Me.lblHInfo8Sending, 0, 0)
        Me.TableLayoutPanel21.Location = New System.Drawing.Point(4, 22)
        Me.TableLayoutPanel21.Name = "TableLayoutPanel21"
        Me.TableLayoutPanel21.RowCount = 1
        Me.TableLayoutPanel21.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.TableLayoutPanel21.Size = New System.Drawing.Size(320, 27)
        Me.TableLayoutPanel21.TabIndex = 385
        '
        'lblHInfo8Sending
        '
        Me.lblHInfo8Sending.BackColor = System.Drawing.Color.Transparent
        Me.lblHInfo8Sending.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHInfo8Sending.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHInfo8Sending.Location = New System.Drawing.Point(6, 3)
        Me.lblHInfo8Sending.Name = "lblHInfo8Sending"
        Me.lblHInfo8Sending.Size = New System.Drawing.Size(308, 15)
        Me.lblHInfo8Sending.TabIndex = 206
        Me.lblHInfo8Sending.Text = "Sending :"
        Me.lblHInfo8Sending.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label129
        '
        Me.Label129.BackColor = System.Drawing.Color.Transparent
        Me.Label129.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label129.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label129.Location = New System.Drawing.Point(3, 4)
        Me.Label129.Name = "Label129"
        Me.Label129.Size = New System.Drawing.Size(156, 15)
        Me.Label129.TabIndex = 205
        Me.Label129.Text = "POS Response:"
        Me.Label129.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel86
        '
        Me.Panel86.BackColor = System.Drawing.Color.LightBlue
        Me.Panel86.Controls.Add(Me.btnCloseFNP4Response)
        Me.Panel86.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel86.Location = New System.Drawing.Point(3, 260)
        Me.Panel86.Name = "Panel86"
        Me.Panel86.Size = New System.Drawing.Size(325, 37)
        Me.Panel86.TabIndex = 0
        '
        'btnCloseFNP4Response
        '
        Me.btnCloseFNP4Response.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnCloseFNP4Response.FlatAppearance.BorderSize = 0
        Me.btnCloseFNP4Response.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCloseFNP4Response.Location = New System.Drawing.Point(0, 0)
        Me.btnCloseFNP4Response.Name = "btnCloseFNP4Response"
        Me.btnCloseFNP4Response.Size = New System.Drawing.Size(325, 37)
        Me.btnCloseFNP4Response.TabIndex = 195
        Me.btnCloseFNP4Response.Text = "Ok"
        Me.btnCloseFNP4Response.UseVisualStyleBackColor = True
        '
        'tlpFN6LastOrderInfo
        '
        Me.tlpFN6LastOrderInfo.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.tlpFN6LastOrderInfo.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpFN6LastOrderInfo.ColumnCount = 1
        Me.tlpFN6LastOrderInfo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpFN6LastOrderInfo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpFN6LastOrderInfo.Controls.Add(Me.TableLayoutPanel23, 0, 0)
        Me.tlpFN6LastOrderInfo.Location = New System.Drawing.Point(1410, 7)
        Me.tlpFN6LastOrderInfo.Name = "tlpFN6LastOrderInfo"
        Me.tlpFN6LastOrderInfo.RowCount = 1
        Me.tlpFN6LastOrderInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.tlpFN6LastOrderInfo.Size = New System.Drawing.Size(441, 647)
        Me.tlpFN6LastOrderInfo.TabIndex = 420
        Me.tlpFN6LastOrderInfo.Visible = False
        '
        'TableLayoutPanel23
        '
        Me.TableLayoutPanel23.ColumnCount = 1
        Me.TableLayoutPanel23.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel23.Controls.Add(Me.Panel45, 0, 0)
        Me.TableLayoutPanel23.Controls.Add(Me.Panel84, 0, 1)
        Me.TableLayoutPanel23.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel23.Location = New System.Drawing.Point(4, 4)
        Me.TableLayoutPanel23.Name = "TableLayoutPanel23"
        Me.TableLayoutPanel23.RowCount = 2
        Me.TableLayoutPanel23.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 92.17527!))
        Me.TableLayoutPanel23.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 7.824726!))
        Me.TableLayoutPanel23.Size = New System.Drawing.Size(433, 639)
        Me.TableLayoutPanel23.TabIndex = 0
        '
        'Panel45
        '
        Me.Panel45.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Panel45.Controls.Add(Me.Label99)
        Me.Panel45.Controls.Add(Me.cmbComplaintType)
        Me.Panel45.Controls.Add(Me.Label77)
        Me.Panel45.Controls.Add(Me.txtLastDiscount)
        Me.Panel45.Controls.Add(Me.Label28)
        Me.Panel45.Controls.Add(Me.txtLastOtherCharges)
        Me.Panel45.Controls.Add(Me.txtCPInfo55LOFApprovalNo)
        Me.Panel45.Controls.Add(Me.txtCPInfo48LOFCheckID)
        Me.Panel45.Controls.Add(Me.txtCPInfo53LOFPaymentType)
        Me.Panel45.Controls.Add(Me.txtCPInfo46LOFOrderID)
        Me.Panel45.Controls.Add(Me.lblOrderSource)
        Me.Panel45.Controls.Add(Me.lblLastOrderTip)
        Me.Panel45.Controls.Add(Me.txtLastOrderTip)
        Me.Panel45.Controls.Add(Me.Label203)
        Me.Panel45.Controls.Add(Me.Label202)
        Me.Panel45.Controls.Add(Me.Label200)
        Me.Panel45.Controls.Add(Me.txtOrderDriverID)
        Me.Panel45.Controls.Add(Me.txtStoreGeoCode)
        Me.Panel45.Controls.Add(Me.btnShowOrderMap)
        Me.Panel45.Controls.Add(Me.txtOrderDriverGeoCode)
        Me.Panel45.Controls.Add(Me.txtOrderGeoCode)
        Me.Panel45.Controls.Add(Me.txtLastTotal)
        Me.Panel45.Controls.Add(Me.txtLastTax)
        Me.Panel45.Controls.Add(Me.txtLastSubTotal)
        Me.Panel45.Controls.Add(Me.txtDriverDuration)
        Me.Panel45.Controls.Add(Me.Label23)
        Me.Panel45.Controls.Add(Me.txtDriverName)
        Me.Panel45.Controls.Add(Me.Label17)
        Me.Panel45.Controls.Add(Me.txtFPOHCusName)
        Me.Panel45.Controls.Add(Me.cmbCPInf11CustomerComplian)
        Me.Panel45.Controls.Add(Me.lblLabel283CurrentTime)
        Me.Panel45.Controls.Add(Me.Label130)
        Me.Panel45.Controls.Add(Me.Label137)
        Me.Panel45.Controls.Add(Me.grdItemsMod2)
        Me.Panel45.Controls.Add(Me.Label140)
        Me.Panel45.Controls.Add(Me.txtCPInfo56LOFOrderType)
        Me.Panel45.Controls.Add(Me.Label141)
        Me.Panel45.Controls.Add(Me.txtCPInfo54LOFBranch)
        Me.Panel45.Controls.Add(Me.Label142)
        Me.Panel45.Controls.Add(Me.txtCPInfo52LOFAgentName)
        Me.Panel45.Controls.Add(Me.Label143)
        Me.Panel45.Controls.Add(Me.txtCPInfo51LOFStatus)
        Me.Panel45.Controls.Add(Me.Label144)
        Me.Panel45.Controls.Add(Me.txtCPInfo50LOFReadyTime)
        Me.Panel45.Controls.Add(Me.Label145)
        Me.Panel45.Controls.Add(Me.txtCPInfo49LOFOrderTime)
        Me.Panel45.Controls.Add(Me.Label146)
        Me.Panel45.Controls.Add(Me.txtCPInfo45LOFOrderAddress)
        Me.Panel45.Controls.Add(Me.Label147)
        Me.Panel45.Controls.Add(Me.Label148)
        Me.Panel45.Controls.Add(Me.Label149)
        Me.Panel45.Controls.Add(Me.Label150)
        Me.Panel45.Controls.Add(Me.txtCPInfo47LOFOnlineOrderID)
        Me.Panel45.Controls.Add(Me.Label151)
        Me.Panel45.Controls.Add(Me.TableLayoutPanel20)
        Me.Panel45.Controls.Add(Me.Label154)
        Me.Panel45.Location = New System.Drawing.Point(3, 3)
        Me.Panel45.Name = "Panel45"
        Me.Panel45.Size = New System.Drawing.Size(427, 582)
        Me.Panel45.TabIndex = 0
        '
        'Label99
        '
        Me.Label99.AutoSize = True
        Me.Label99.Location = New System.Drawing.Point(200, 537)
        Me.Label99.Name = "Label99"
        Me.Label99.Size = New System.Drawing.Size(83, 13)
        Me.Label99.TabIndex = 457
        Me.Label99.Text = "Complaint Type:"
        '
        'cmbComplaintType
        '
        Me.cmbComplaintType.Items.AddRange(New Object() {"FOOD", "DELIVERY", "TIME"})
        Me.cmbComplaintType.Location = New System.Drawing.Point(287, 533)
        Me.cmbComplaintType.Name = "cmbComplaintType"
        Me.cmbComplaintType.Size = New System.Drawing.Size(130, 21)
        Me.cmbComplaintType.TabIndex = 456
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Location = New System.Drawing.Point(218, 493)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(52, 13)
        Me.Label77.TabIndex = 455
        Me.Label77.Text = "Discount:"
        '
        'txtLastDiscount
        '
        Me.txtLastDiscount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLastDiscount.Location = New System.Drawing.Point(222, 507)
        Me.txtLastDiscount.Name = "txtLastDiscount"
        Me.txtLastDiscount.Size = New System.Drawing.Size(63, 20)
        Me.txtLastDiscount.TabIndex = 454
        Me.txtLastDiscount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(152, 493)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(62, 13)
        Me.Label28.TabIndex = 453
        Me.Label28.Text = "Other Fees:"
        '
        'txtLastOtherCharges
        '
        Me.txtLastOtherCharges.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLastOtherCharges.Location = New System.Drawing.Point(156, 507)
        Me.txtLastOtherCharges.Name = "txtLastOtherCharges"
        Me.txtLastOtherCharges.Size = New System.Drawing.Size(63, 20)
        Me.txtLastOtherCharges.TabIndex = 452
        Me.txtLastOtherCharges.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCPInfo55LOFApprovalNo
        '
        Me.txtCPInfo55LOFApprovalNo.Location = New System.Drawing.Point(81, 166)
        Me.txtCPInfo55LOFApprovalNo.Name = "txtCPInfo55LOFApprovalNo"
        Me.txtCPInfo55LOFApprovalNo.Size = New System.Drawing.Size(93, 20)
        Me.txtCPInfo55LOFApprovalNo.TabIndex = 392
        '
        'txtCPInfo48LOFCheckID
        '
        Me.txtCPInfo48LOFCheckID.Location = New System.Drawing.Point(81, 109)
        Me.txtCPInfo48LOFCheckID.Name = "txtCPInfo48LOFCheckID"
        Me.txtCPInfo48LOFCheckID.Size = New System.Drawing.Size(93, 20)
        Me.txtCPInfo48LOFCheckID.TabIndex = 388
        '
        'txtCPInfo53LOFPaymentType
        '
        Me.txtCPInfo53LOFPaymentType.Location = New System.Drawing.Point(81, 137)
        Me.txtCPInfo53LOFPaymentType.Name = "txtCPInfo53LOFPaymentType"
        Me.txtCPInfo53LOFPaymentType.Size = New System.Drawing.Size(93, 20)
        Me.txtCPInfo53LOFPaymentType.TabIndex = 390
        '
        'txtCPInfo46LOFOrderID
        '
        Me.txtCPInfo46LOFOrderID.Location = New System.Drawing.Point(81, 55)
        Me.txtCPInfo46LOFOrderID.Name = "txtCPInfo46LOFOrderID"
        Me.txtCPInfo46LOFOrderID.Size = New System.Drawing.Size(93, 20)
        Me.txtCPInfo46LOFOrderID.TabIndex = 381
        '
        'lblOrderSource
        '
        Me.lblOrderSource.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOrderSource.Location = New System.Drawing.Point(2, 3)
        Me.lblOrderSource.Name = "lblOrderSource"
        Me.lblOrderSource.Size = New System.Drawing.Size(51, 13)
        Me.lblOrderSource.TabIndex = 451
        Me.lblOrderSource.Text = "Source:"
        '
        'lblLastOrderTip
        '
        Me.lblLastOrderTip.AutoSize = True
        Me.lblLastOrderTip.Location = New System.Drawing.Point(19, 493)
        Me.lblLastOrderTip.Name = "lblLastOrderTip"
        Me.lblLastOrderTip.Size = New System.Drawing.Size(25, 13)
        Me.lblLastOrderTip.TabIndex = 450
        Me.lblLastOrderTip.Text = "Tip:"
        Me.lblLastOrderTip.Visible = False
        '
        'txtLastOrderTip
        '
        Me.txtLastOrderTip.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLastOrderTip.Location = New System.Drawing.Point(23, 507)
        Me.txtLastOrderTip.Name = "txtLastOrderTip"
        Me.txtLastOrderTip.Size = New System.Drawing.Size(63, 20)
        Me.txtLastOrderTip.TabIndex = 449
        Me.txtLastOrderTip.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtLastOrderTip.Visible = False
        '
        'Label203
        '
        Me.Label203.AutoSize = True
        Me.Label203.Location = New System.Drawing.Point(348, 492)
        Me.Label203.Name = "Label203"
        Me.Label203.Size = New System.Drawing.Size(28, 13)
        Me.Label203.TabIndex = 448
        Me.Label203.Text = "Tax:"
        '
        'Label202
        '
        Me.Label202.AutoSize = True
        Me.Label202.Location = New System.Drawing.Point(284, 493)
        Me.Label202.Name = "Label202"
        Me.Label202.Size = New System.Drawing.Size(34, 13)
        Me.Label202.TabIndex = 447
        Me.Label202.Text = "Total:"
        '
        'Label200
        '
        Me.Label200.AutoSize = True
        Me.Label200.Location = New System.Drawing.Point(86, 493)
        Me.Label200.Name = "Label200"
        Me.Label200.Size = New System.Drawing.Size(56, 13)
        Me.Label200.TabIndex = 446
        Me.Label200.Text = "Sub Total:"
        '
        'txtOrderDriverID
        '
        Me.txtOrderDriverID.Location = New System.Drawing.Point(188, 1)
        Me.txtOrderDriverID.Name = "txtOrderDriverID"
        Me.txtOrderDriverID.Size = New System.Drawing.Size(25, 20)
        Me.txtOrderDriverID.TabIndex = 445
        Me.txtOrderDriverID.Visible = False
        '
        'txtStoreGeoCode
        '
        Me.txtStoreGeoCode.Location = New System.Drawing.Point(142, 0)
        Me.txtStoreGeoCode.Name = "txtStoreGeoCode"
        Me.txtStoreGeoCode.Size = New System.Drawing.Size(25, 20)
        Me.txtStoreGeoCode.TabIndex = 444
        Me.txtStoreGeoCode.Visible = False
        '
        'btnShowOrderMap
        '
        Me.btnShowOrderMap.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnShowOrderMap.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnShowOrderMap.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnShowOrderMap.Image = CType(resources.GetObject("btnShowOrderMap.Image"), System.Drawing.Image)
        Me.btnShowOrderMap.Location = New System.Drawing.Point(73, 223)
        Me.btnShowOrderMap.Name = "btnShowOrderMap"
        Me.btnShowOrderMap.Size = New System.Drawing.Size(22, 22)
        Me.btnShowOrderMap.TabIndex = 439
        Me.btnShowOrderMap.UseVisualStyleBackColor = True
        '
        'txtOrderDriverGeoCode
        '
        Me.txtOrderDriverGeoCode.Location = New System.Drawing.Point(0, 44)
        Me.txtOrderDriverGeoCode.Name = "txtOrderDriverGeoCode"
        Me.txtOrderDriverGeoCode.Size = New System.Drawing.Size(40, 20)
        Me.txtOrderDriverGeoCode.TabIndex = 438
        Me.txtOrderDriverGeoCode.Visible = False
        '
        'txtOrderGeoCode
        '
        Me.txtOrderGeoCode.Location = New System.Drawing.Point(40, 47)
        Me.txtOrderGeoCode.Name = "txtOrderGeoCode"
        Me.txtOrderGeoCode.Size = New System.Drawing.Size(40, 20)
        Me.txtOrderGeoCode.TabIndex = 437
        Me.txtOrderGeoCode.Visible = False
        '
        'txtLastTotal
        '
        Me.txtLastTotal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLastTotal.Location = New System.Drawing.Point(288, 507)
        Me.txtLastTotal.Name = "txtLastTotal"
        Me.txtLastTotal.Size = New System.Drawing.Size(63, 20)
        Me.txtLastTotal.TabIndex = 436
        Me.txtLastTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtLastTax
        '
        Me.txtLastTax.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLastTax.Location = New System.Drawing.Point(354, 507)
        Me.txtLastTax.Name = "txtLastTax"
        Me.txtLastTax.Size = New System.Drawing.Size(63, 20)
        Me.txtLastTax.TabIndex = 435
        Me.txtLastTax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtLastSubTotal
        '
        Me.txtLastSubTotal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLastSubTotal.Location = New System.Drawing.Point(90, 507)
        Me.txtLastSubTotal.Name = "txtLastSubTotal"
        Me.txtLastSubTotal.Size = New System.Drawing.Size(63, 20)
        Me.txtLastSubTotal.TabIndex = 434
        Me.txtLastSubTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDriverDuration
        '
        Me.txtDriverDuration.Location = New System.Drawing.Point(252, 193)
        Me.txtDriverDuration.Name = "txtDriverDuration"
        Me.txtDriverDuration.Size = New System.Drawing.Size(101, 20)
        Me.txtDriverDuration.TabIndex = 428
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(187, 195)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(61, 13)
        Me.Label23.TabIndex = 427
        Me.Label23.Text = "Driver Dur.:"
        '
        'txtDriverName
        '
        Me.txtDriverName.Location = New System.Drawing.Point(252, 221)
        Me.txtDriverName.Name = "txtDriverName"
        Me.txtDriverName.Size = New System.Drawing.Size(166, 20)
        Me.txtDriverName.TabIndex = 426
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(185, 226)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(69, 13)
        Me.Label17.TabIndex = 425
        Me.Label17.Text = "Driver Name:"
        '
        'txtFPOHCusName
        '
        Me.txtFPOHCusName.Location = New System.Drawing.Point(160, -1)
        Me.txtFPOHCusName.Name = "txtFPOHCusName"
        Me.txtFPOHCusName.Size = New System.Drawing.Size(78, 20)
        Me.txtFPOHCusName.TabIndex = 424
        Me.txtFPOHCusName.Visible = False
        '
        'cmbCPInf11CustomerComplian
        '
        Me.cmbCPInf11CustomerComplian.Location = New System.Drawing.Point(4, 558)
        Me.cmbCPInf11CustomerComplian.Name = "cmbCPInf11CustomerComplian"
        Me.cmbCPInf11CustomerComplian.Size = New System.Drawing.Size(414, 21)
        Me.cmbCPInf11CustomerComplian.TabIndex = 423
        '
        'lblLabel283CurrentTime
        '
        Me.lblLabel283CurrentTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLabel283CurrentTime.Location = New System.Drawing.Point(271, 3)
        Me.lblLabel283CurrentTime.Name = "lblLabel283CurrentTime"
        Me.lblLabel283CurrentTime.Size = New System.Drawing.Size(141, 13)
        Me.lblLabel283CurrentTime.TabIndex = 421
        Me.lblLabel283CurrentTime.Text = "Current Time:"
        '
        'Label130
        '
        Me.Label130.Location = New System.Drawing.Point(192, 99)
        Me.Label130.Name = "Label130"
        Me.Label130.Size = New System.Drawing.Size(180, 12)
        Me.Label130.TabIndex = 420
        '
        'Label137
        '
        Me.Label137.AutoSize = True
        Me.Label137.Location = New System.Drawing.Point(2, 542)
        Me.Label137.Name = "Label137"
        Me.Label137.Size = New System.Drawing.Size(82, 13)
        Me.Label137.TabIndex = 416
        Me.Label137.Text = "Complaint Note:"
        '
        'grdItemsMod2
        '
        Me.grdItemsMod2.AllowUserToAddRows = False
        Me.grdItemsMod2.AllowUserToDeleteRows = False
        Me.grdItemsMod2.AllowUserToResizeRows = False
        Me.grdItemsMod2.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdItemsMod2.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle206.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle206.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle206.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle206.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle206.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle206.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle206.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdItemsMod2.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle206
        Me.grdItemsMod2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdItemsMod2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn43, Me.DataGridViewTextBoxColumn44, Me.DataGridViewTextBoxColumn45, Me.DataGridViewTextBoxColumn46, Me.DataGridViewTextBoxColumn47, Me.DataGridViewTextBoxColumn48, Me.DataGridViewTextBoxColumn49, Me.DataGridViewTextBoxColumn50, Me.DataGridViewTextBoxColumn51, Me.DataGridViewTextBoxColumn52, Me.DataGridViewTextBoxColumn53, Me.DataGridViewTextBoxColumn54, Me.DataGridViewTextBoxColumn55, Me.DataGridViewTextBoxColumn56, Me.DataGridViewTextBoxColumn57, Me.DataGridViewTextBoxColumn58, Me.DataGridViewTextBoxColumn59, Me.DataGridViewTextBoxColumn60, Me.DataGridViewTextBoxColumn61, Me.DataGridViewTextBoxColumn62, Me.DataGridViewTextBoxColumn63, Me.DataGridViewTextBoxColumn64, Me.DataGridViewTextBoxColumn65, Me.DataGridViewTextBoxColumn66, Me.DataGridViewTextBoxColumn67, Me.DataGridViewTextBoxColumn68, Me.DataGridViewTextBoxColumn69, Me.DataGridViewTextBoxColumn70, Me.DataGridViewTextBoxColumn71, Me.DataGridViewTextBoxColumn72, Me.DataGridViewTextBoxColumn73, Me.DataGridViewTextBoxColumn74, Me.DataGridViewTextBoxColumn75, Me.DataGridViewTextBoxColumn76, Me.DataGridViewTextBoxColumn77, Me.Column4ComboItmType, Me.DataGridViewTextBoxColumn149, Me.DataGridViewTextBoxColumn152, Me.DataGridViewTextBoxColumn153, Me.Column5ComboItmType, Me.DataGridViewImageColumn3, Me.DataGridViewTextBoxColumn157, Me.DataGridViewTextBoxColumn158})
        DataGridViewCellStyle207.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle207.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle207.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle207.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle207.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle207.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle207.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdItemsMod2.DefaultCellStyle = DataGridViewCellStyle207
        Me.grdItemsMod2.Location = New System.Drawing.Point(2, 323)
        Me.grdItemsMod2.MultiSelect = False
        Me.grdItemsMod2.Name = "grdItemsMod2"
        DataGridViewCellStyle208.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle208.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle208.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle208.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle208.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle208.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle208.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdItemsMod2.RowHeadersDefaultCellStyle = DataGridViewCellStyle208
        Me.grdItemsMod2.RowHeadersVisible = False
        Me.grdItemsMod2.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.grdItemsMod2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdItemsMod2.Size = New System.Drawing.Size(416, 169)
        Me.grdItemsMod2.TabIndex = 411
        '
        'DataGridViewTextBoxColumn43
        '
        Me.DataGridViewTextBoxColumn43.HeaderText = "Qty"
        Me.DataGridViewTextBoxColumn43.Name = "DataGridViewTextBoxColumn43"
        Me.DataGridViewTextBoxColumn43.Width = 34
        '
        'DataGridViewTextBoxColumn44
        '
        Me.DataGridViewTextBoxColumn44.HeaderText = "Size"
        Me.DataGridViewTextBoxColumn44.Name = "DataGridViewTextBoxColumn44"
        Me.DataGridViewTextBoxColumn44.Visible = False
        Me.DataGridViewTextBoxColumn44.Width = 40
        '
        'DataGridViewTextBoxColumn45
        '
        Me.DataGridViewTextBoxColumn45.HeaderText = "Description"
        Me.DataGridViewTextBoxColumn45.Name = "DataGridViewTextBoxColumn45"
        Me.DataGridViewTextBoxColumn45.Width = 180
        '
        'DataGridViewTextBoxColumn46
        '
        DataGridViewCellStyle209.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle209.Format = "N2"
        DataGridViewCellStyle209.NullValue = Nothing
        Me.DataGridViewTextBoxColumn46.DefaultCellStyle = DataGridViewCellStyle209
        Me.DataGridViewTextBoxColumn46.HeaderText = "Price"
        Me.DataGridViewTextBoxColumn46.Name = "DataGridViewTextBoxColumn46"
        Me.DataGridViewTextBoxColumn46.Width = 65
        '
        'DataGridViewTextBoxColumn47
        '
        DataGridViewCellStyle210.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle210.Format = "N2"
        DataGridViewCellStyle210.NullValue = Nothing
        Me.DataGridViewTextBoxColumn47.DefaultCellStyle = DataGridViewCellStyle210
        Me.DataGridViewTextBoxColumn47.HeaderText = "Total"
        Me.DataGridViewTextBoxColumn47.Name = "DataGridViewTextBoxColumn47"
        Me.DataGridViewTextBoxColumn47.Width = 65
        '
        'DataGridViewTextBoxColumn48
        '
        DataGridViewCellStyle211.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle211.Format = "N2"
        DataGridViewCellStyle211.NullValue = Nothing
        Me.DataGridViewTextBoxColumn48.DefaultCellStyle = DataGridViewCellStyle211
        Me.DataGridViewTextBoxColumn48.HeaderText = "Tax"
        Me.DataGridViewTextBoxColumn48.Name = "DataGridViewTextBoxColumn48"
        Me.DataGridViewTextBoxColumn48.Width = 75
        '
        'DataGridViewTextBoxColumn49
        '
        Me.DataGridViewTextBoxColumn49.HeaderText = "Item ID"
        Me.DataGridViewTextBoxColumn49.Name = "DataGridViewTextBoxColumn49"
        Me.DataGridViewTextBoxColumn49.Width = 75
        '
        'DataGridViewTextBoxColumn50
        '
        Me.DataGridViewTextBoxColumn50.HeaderText = "Item Size ID"
        Me.DataGridViewTextBoxColumn50.Name = "DataGridViewTextBoxColumn50"
        Me.DataGridViewTextBoxColumn50.Visible = False
        Me.DataGridViewTextBoxColumn50.Width = 75
        '
        'DataGridViewTextBoxColumn51
        '
        Me.DataGridViewTextBoxColumn51.HeaderText = "Store ID"
        Me.DataGridViewTextBoxColumn51.Name = "DataGridViewTextBoxColumn51"
        Me.DataGridViewTextBoxColumn51.Visible = False
        '
        'DataGridViewTextBoxColumn52
        '
        Me.DataGridViewTextBoxColumn52.HeaderText = "Store Name"
        Me.DataGridViewTextBoxColumn52.Name = "DataGridViewTextBoxColumn52"
        Me.DataGridViewTextBoxColumn52.Visible = False
        '
        'DataGridViewTextBoxColumn53
        '
        DataGridViewCellStyle212.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle212.Format = "N2"
        DataGridViewCellStyle212.NullValue = Nothing
        Me.DataGridViewTextBoxColumn53.DefaultCellStyle = DataGridViewCellStyle212
        Me.DataGridViewTextBoxColumn53.HeaderText = "Item Cost"
        Me.DataGridViewTextBoxColumn53.Name = "DataGridViewTextBoxColumn53"
        Me.DataGridViewTextBoxColumn53.Visible = False
        Me.DataGridViewTextBoxColumn53.Width = 75
        '
        'DataGridViewTextBoxColumn54
        '
        Me.DataGridViewTextBoxColumn54.HeaderText = "Free Shipping Included"
        Me.DataGridViewTextBoxColumn54.Name = "DataGridViewTextBoxColumn54"
        Me.DataGridViewTextBoxColumn54.Visible = False
        Me.DataGridViewTextBoxColumn54.Width = 75
        '
        'DataGridViewTextBoxColumn55
        '
        Me.DataGridViewTextBoxColumn55.HeaderText = "Tax Payment"
        Me.DataGridViewTextBoxColumn55.Name = "DataGridViewTextBoxColumn55"
        Me.DataGridViewTextBoxColumn55.Visible = False
        Me.DataGridViewTextBoxColumn55.Width = 75
        '
        'DataGridViewTextBoxColumn56
        '
        Me.DataGridViewTextBoxColumn56.HeaderText = "Tax Included"
        Me.DataGridViewTextBoxColumn56.Name = "DataGridViewTextBoxColumn56"
        Me.DataGridViewTextBoxColumn56.Visible = False
        Me.DataGridViewTextBoxColumn56.Width = 75
        '
        'DataGridViewTextBoxColumn57
        '
        Me.DataGridViewTextBoxColumn57.HeaderText = "Price Mode"
        Me.DataGridViewTextBoxColumn57.Name = "DataGridViewTextBoxColumn57"
        '
        'DataGridViewTextBoxColumn58
        '
        Me.DataGridViewTextBoxColumn58.HeaderText = "Product Note"
        Me.DataGridViewTextBoxColumn58.Name = "DataGridViewTextBoxColumn58"
        '
        'DataGridViewTextBoxColumn59
        '
        Me.DataGridViewTextBoxColumn59.HeaderText = "Item Type"
        Me.DataGridViewTextBoxColumn59.Name = "DataGridViewTextBoxColumn59"
        '
        'DataGridViewTextBoxColumn60
        '
        Me.DataGridViewTextBoxColumn60.HeaderText = "Website Product Name"
        Me.DataGridViewTextBoxColumn60.Name = "DataGridViewTextBoxColumn60"
        '
        'DataGridViewTextBoxColumn61
        '
        Me.DataGridViewTextBoxColumn61.HeaderText = "Mod Type"
        Me.DataGridViewTextBoxColumn61.Name = "DataGridViewTextBoxColumn61"
        '
        'DataGridViewTextBoxColumn62
        '
        Me.DataGridViewTextBoxColumn62.HeaderText = "Modifier Group"
        Me.DataGridViewTextBoxColumn62.Name = "DataGridViewTextBoxColumn62"
        '
        'DataGridViewTextBoxColumn63
        '
        Me.DataGridViewTextBoxColumn63.HeaderText = "Item Number"
        Me.DataGridViewTextBoxColumn63.Name = "DataGridViewTextBoxColumn63"
        '
        'DataGridViewTextBoxColumn64
        '
        Me.DataGridViewTextBoxColumn64.HeaderText = "Modifier Qty"
        Me.DataGridViewTextBoxColumn64.Name = "DataGridViewTextBoxColumn64"
        '
        'DataGridViewTextBoxColumn65
        '
        Me.DataGridViewTextBoxColumn65.HeaderText = "Row Item No."
        Me.DataGridViewTextBoxColumn65.Name = "DataGridViewTextBoxColumn65"
        '
        'DataGridViewTextBoxColumn66
        '
        Me.DataGridViewTextBoxColumn66.HeaderText = "Group Code Id"
        Me.DataGridViewTextBoxColumn66.Name = "DataGridViewTextBoxColumn66"
        '
        'DataGridViewTextBoxColumn67
        '
        Me.DataGridViewTextBoxColumn67.HeaderText = "Group Header"
        Me.DataGridViewTextBoxColumn67.Name = "DataGridViewTextBoxColumn67"
        '
        'DataGridViewTextBoxColumn68
        '
        Me.DataGridViewTextBoxColumn68.HeaderText = "Key Option"
        Me.DataGridViewTextBoxColumn68.Name = "DataGridViewTextBoxColumn68"
        '
        'DataGridViewTextBoxColumn69
        '
        Me.DataGridViewTextBoxColumn69.HeaderText = "Child Modifier"
        Me.DataGridViewTextBoxColumn69.Name = "DataGridViewTextBoxColumn69"
        '
        'DataGridViewTextBoxColumn70
        '
        Me.DataGridViewTextBoxColumn70.HeaderText = "RelMod DocID"
        Me.DataGridViewTextBoxColumn70.Name = "DataGridViewTextBoxColumn70"
        '
        'DataGridViewTextBoxColumn71
        '
        Me.DataGridViewTextBoxColumn71.HeaderText = "RelMod ModID"
        Me.DataGridViewTextBoxColumn71.Name = "DataGridViewTextBoxColumn71"
        '
        'DataGridViewTextBoxColumn72
        '
        Me.DataGridViewTextBoxColumn72.HeaderText = "POS Item ID"
        Me.DataGridViewTextBoxColumn72.Name = "DataGridViewTextBoxColumn72"
        '
        'DataGridViewTextBoxColumn73
        '
        Me.DataGridViewTextBoxColumn73.HeaderText = "Parent ID"
        Me.DataGridViewTextBoxColumn73.Name = "DataGridViewTextBoxColumn73"
        '
        'DataGridViewTextBoxColumn74
        '
        Me.DataGridViewTextBoxColumn74.HeaderText = "Answer ID"
        Me.DataGridViewTextBoxColumn74.Name = "DataGridViewTextBoxColumn74"
        '
        'DataGridViewTextBoxColumn75
        '
        Me.DataGridViewTextBoxColumn75.HeaderText = "Answer Price"
        Me.DataGridViewTextBoxColumn75.Name = "DataGridViewTextBoxColumn75"
        '
        'DataGridViewTextBoxColumn76
        '
        Me.DataGridViewTextBoxColumn76.HeaderText = "Forced Answer"
        Me.DataGridViewTextBoxColumn76.Name = "DataGridViewTextBoxColumn76"
        '
        'DataGridViewTextBoxColumn77
        '
        Me.DataGridViewTextBoxColumn77.HeaderText = "Combo Item ID"
        Me.DataGridViewTextBoxColumn77.Name = "DataGridViewTextBoxColumn77"
        '
        'Column4ComboItmType
        '
        Me.Column4ComboItmType.HeaderText = "ComboItmType"
        Me.Column4ComboItmType.Name = "Column4ComboItmType"
        '
        'DataGridViewTextBoxColumn149
        '
        Me.DataGridViewTextBoxColumn149.HeaderText = "ComboMealGroupId"
        Me.DataGridViewTextBoxColumn149.Name = "DataGridViewTextBoxColumn149"
        '
        'DataGridViewTextBoxColumn152
        '
        Me.DataGridViewTextBoxColumn152.HeaderText = "ComboMealObject"
        Me.DataGridViewTextBoxColumn152.Name = "DataGridViewTextBoxColumn152"
        '
        'DataGridViewTextBoxColumn153
        '
        Me.DataGridViewTextBoxColumn153.HeaderText = "ComboMealInf1"
        Me.DataGridViewTextBoxColumn153.Name = "DataGridViewTextBoxColumn153"
        '
        'Column5ComboItmType
        '
        Me.Column5ComboItmType.HeaderText = "ComboItmType"
        Me.Column5ComboItmType.Name = "Column5ComboItmType"
        '
        'DataGridViewImageColumn3
        '
        Me.DataGridViewImageColumn3.HeaderText = ""
        Me.DataGridViewImageColumn3.Name = "DataGridViewImageColumn3"
        Me.DataGridViewImageColumn3.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewImageColumn3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.DataGridViewImageColumn3.Width = 30
        '
        'DataGridViewTextBoxColumn157
        '
        Me.DataGridViewTextBoxColumn157.HeaderText = "Rnd Discount ID"
        Me.DataGridViewTextBoxColumn157.Name = "DataGridViewTextBoxColumn157"
        '
        'DataGridViewTextBoxColumn158
        '
        Me.DataGridViewTextBoxColumn158.HeaderText = "UserDef1"
        Me.DataGridViewTextBoxColumn158.Name = "DataGridViewTextBoxColumn158"
        Me.DataGridViewTextBoxColumn158.Visible = False
        '
        'Label140
        '
        Me.Label140.AutoSize = True
        Me.Label140.Location = New System.Drawing.Point(2, 307)
        Me.Label140.Name = "Label140"
        Me.Label140.Size = New System.Drawing.Size(71, 13)
        Me.Label140.TabIndex = 410
        Me.Label140.Text = "Order Details:"
        '
        'txtCPInfo56LOFOrderType
        '
        Me.txtCPInfo56LOFOrderType.Location = New System.Drawing.Point(81, 191)
        Me.txtCPInfo56LOFOrderType.Name = "txtCPInfo56LOFOrderType"
        Me.txtCPInfo56LOFOrderType.Size = New System.Drawing.Size(93, 20)
        Me.txtCPInfo56LOFOrderType.TabIndex = 409
        '
        'Label141
        '
        Me.Label141.AutoSize = True
        Me.Label141.Location = New System.Drawing.Point(3, 196)
        Me.Label141.Name = "Label141"
        Me.Label141.Size = New System.Drawing.Size(63, 13)
        Me.Label141.TabIndex = 408
        Me.Label141.Text = "Order Type:"
        '
        'txtCPInfo54LOFBranch
        '
        Me.txtCPInfo54LOFBranch.Location = New System.Drawing.Point(252, 166)
        Me.txtCPInfo54LOFBranch.Name = "txtCPInfo54LOFBranch"
        Me.txtCPInfo54LOFBranch.Size = New System.Drawing.Size(166, 20)
        Me.txtCPInfo54LOFBranch.TabIndex = 407
        '
        'Label142
        '
        Me.Label142.AutoSize = True
        Me.Label142.Location = New System.Drawing.Point(185, 170)
        Me.Label142.Name = "Label142"
        Me.Label142.Size = New System.Drawing.Size(44, 13)
        Me.Label142.TabIndex = 406
        Me.Label142.Text = "Branch:"
        '
        'txtCPInfo52LOFAgentName
        '
        Me.txtCPInfo52LOFAgentName.Location = New System.Drawing.Point(252, 137)
        Me.txtCPInfo52LOFAgentName.Name = "txtCPInfo52LOFAgentName"
        Me.txtCPInfo52LOFAgentName.Size = New System.Drawing.Size(166, 20)
        Me.txtCPInfo52LOFAgentName.TabIndex = 405
        '
        'Label143
        '
        Me.Label143.AutoSize = True
        Me.Label143.Location = New System.Drawing.Point(185, 141)
        Me.Label143.Name = "Label143"
        Me.Label143.Size = New System.Drawing.Size(69, 13)
        Me.Label143.TabIndex = 404
        Me.Label143.Text = "Agent Name:"
        '
        'txtCPInfo51LOFStatus
        '
        Me.txtCPInfo51LOFStatus.Location = New System.Drawing.Point(252, 111)
        Me.txtCPInfo51LOFStatus.Name = "txtCPInfo51LOFStatus"
        Me.txtCPInfo51LOFStatus.Size = New System.Drawing.Size(166, 20)
        Me.txtCPInfo51LOFStatus.TabIndex = 403
        '
        'Label144
        '
        Me.Label144.AutoSize = True
        Me.Label144.Location = New System.Drawing.Point(185, 115)
        Me.Label144.Name = "Label144"
        Me.Label144.Size = New System.Drawing.Size(40, 13)
        Me.Label144.TabIndex = 402
        Me.Label144.Text = "Status:"
        '
        'txtCPInfo50LOFReadyTime
        '
        Me.txtCPInfo50LOFReadyTime.Location = New System.Drawing.Point(253, 79)
        Me.txtCPInfo50LOFReadyTime.Name = "txtCPInfo50LOFReadyTime"
        Me.txtCPInfo50LOFReadyTime.Size = New System.Drawing.Size(165, 20)
        Me.txtCPInfo50LOFReadyTime.TabIndex = 401
        '
        'Label145
        '
        Me.Label145.AutoSize = True
        Me.Label145.Location = New System.Drawing.Point(186, 84)
        Me.Label145.Name = "Label145"
        Me.Label145.Size = New System.Drawing.Size(67, 13)
        Me.Label145.TabIndex = 400
        Me.Label145.Text = "Ready Time:"
        '
        'txtCPInfo49LOFOrderTime
        '
        Me.txtCPInfo49LOFOrderTime.Location = New System.Drawing.Point(252, 53)
        Me.txtCPInfo49LOFOrderTime.Name = "txtCPInfo49LOFOrderTime"
        Me.txtCPInfo49LOFOrderTime.Size = New System.Drawing.Size(166, 20)
        Me.txtCPInfo49LOFOrderTime.TabIndex = 399
        '
        'Label146
        '
        Me.Label146.AutoSize = True
        Me.Label146.Location = New System.Drawing.Point(185, 60)
        Me.Label146.Name = "Label146"
        Me.Label146.Size = New System.Drawing.Size(62, 13)
        Me.Label146.TabIndex = 398
        Me.Label146.Text = "Order Time:"
        '
        'txtCPInfo45LOFOrderAddress
        '
        Me.txtCPInfo45LOFOrderAddress.Location = New System.Drawing.Point(4, 245)
        Me.txtCPInfo45LOFOrderAddress.Multiline = True
        Me.txtCPInfo45LOFOrderAddress.Name = "txtCPInfo45LOFOrderAddress"
        Me.txtCPInfo45LOFOrderAddress.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtCPInfo45LOFOrderAddress.Size = New System.Drawing.Size(414, 59)
        Me.txtCPInfo45LOFOrderAddress.TabIndex = 397
        '
        'Label147
        '
        Me.Label147.AutoSize = True
        Me.Label147.Location = New System.Drawing.Point(3, 226)
        Me.Label147.Name = "Label147"
        Me.Label147.Size = New System.Drawing.Size(77, 13)
        Me.Label147.TabIndex = 393
        Me.Label147.Text = "Order Address:"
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
        'Label149
        '
        Me.Label149.AutoSize = True
        Me.Label149.Location = New System.Drawing.Point(3, 141)
        Me.Label149.Name = "Label149"
        Me.Label149.Size = New System.Drawing.Size(78, 13)
        Me.Label149.TabIndex = 389
        Me.Label149.Text = "Payment Type:"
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
        Me.txtCPInfo47LOFOnlineOrderID.Location = New System.Drawing.Point(81, 83)
        Me.txtCPInfo47LOFOnlineOrderID.Name = "txtCPInfo47LOFOnlineOrderID"
        Me.txtCPInfo47LOFOnlineOrderID.Size = New System.Drawing.Size(93, 20)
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
    End Sub


End Class
