Imports VB = Microsoft.VisualBasic
Imports System.IO.StringWriter
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Security.Cryptography
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports System.Math
Imports System.IO.Ports
Imports System.Net.Mail
Imports System.Text.RegularExpressions
Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart12()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLanneRo))
        Dim DataGridViewCellStyle218 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle219 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle220 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle221 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle222 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle223 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle224 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle225 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        DataGridViewCellStyle218.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle218.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle218.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle218.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle218.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle218.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle218.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdItemsMod1.RowHeadersDefaultCellStyle = DataGridViewCellStyle218
        Me.grdItemsMod1.RowHeadersVisible = False
        Me.grdItemsMod1.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.grdItemsMod1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdItemsMod1.Size = New System.Drawing.Size(171, 57)
        Me.grdItemsMod1.TabIndex = 425
        Me.grdItemsMod1.Visible = False
        '
        'DataGridViewTextBoxColumn113
        '
        Me.DataGridViewTextBoxColumn113.HeaderText = "Qty"
        Me.DataGridViewTextBoxColumn113.Name = "DataGridViewTextBoxColumn113"
        Me.DataGridViewTextBoxColumn113.Width = 34
        '
        'DataGridViewTextBoxColumn114
        '
        Me.DataGridViewTextBoxColumn114.HeaderText = "Size"
        Me.DataGridViewTextBoxColumn114.Name = "DataGridViewTextBoxColumn114"
        Me.DataGridViewTextBoxColumn114.Visible = False
        Me.DataGridViewTextBoxColumn114.Width = 40
        '
        'DataGridViewTextBoxColumn115
        '
        Me.DataGridViewTextBoxColumn115.HeaderText = "Description"
        Me.DataGridViewTextBoxColumn115.Name = "DataGridViewTextBoxColumn115"
        Me.DataGridViewTextBoxColumn115.Width = 180
        '
        'DataGridViewTextBoxColumn116
        '
        DataGridViewCellStyle219.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle219.Format = "N2"
        DataGridViewCellStyle219.NullValue = Nothing
        Me.DataGridViewTextBoxColumn116.DefaultCellStyle = DataGridViewCellStyle219
        Me.DataGridViewTextBoxColumn116.HeaderText = "Price"
        Me.DataGridViewTextBoxColumn116.Name = "DataGridViewTextBoxColumn116"
        Me.DataGridViewTextBoxColumn116.Width = 65
        '
        'DataGridViewTextBoxColumn117
        '
        DataGridViewCellStyle220.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle220.Format = "N2"
        DataGridViewCellStyle220.NullValue = Nothing
        Me.DataGridViewTextBoxColumn117.DefaultCellStyle = DataGridViewCellStyle220
        Me.DataGridViewTextBoxColumn117.HeaderText = "Total"
        Me.DataGridViewTextBoxColumn117.Name = "DataGridViewTextBoxColumn117"
        Me.DataGridViewTextBoxColumn117.Width = 65
        '
        'DataGridViewTextBoxColumn118
        '
        DataGridViewCellStyle221.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle221.Format = "N2"
        DataGridViewCellStyle221.NullValue = Nothing
        Me.DataGridViewTextBoxColumn118.DefaultCellStyle = DataGridViewCellStyle221
        Me.DataGridViewTextBoxColumn118.HeaderText = "Tax"
        Me.DataGridViewTextBoxColumn118.Name = "DataGridViewTextBoxColumn118"
        Me.DataGridViewTextBoxColumn118.Width = 75
        '
        'DataGridViewTextBoxColumn119
        '
        Me.DataGridViewTextBoxColumn119.HeaderText = "Item ID"
        Me.DataGridViewTextBoxColumn119.Name = "DataGridViewTextBoxColumn119"
        Me.DataGridViewTextBoxColumn119.Width = 75
        '
        'DataGridViewTextBoxColumn120
        '
        Me.DataGridViewTextBoxColumn120.HeaderText = "Item Size ID"
        Me.DataGridViewTextBoxColumn120.Name = "DataGridViewTextBoxColumn120"
        Me.DataGridViewTextBoxColumn120.Visible = False
        Me.DataGridViewTextBoxColumn120.Width = 75
        '
        'DataGridViewTextBoxColumn121
        '
        Me.DataGridViewTextBoxColumn121.HeaderText = "Store ID"
        Me.DataGridViewTextBoxColumn121.Name = "DataGridViewTextBoxColumn121"
        Me.DataGridViewTextBoxColumn121.Visible = False
        '
        'DataGridViewTextBoxColumn122
        '
        Me.DataGridViewTextBoxColumn122.HeaderText = "Store Name"
        Me.DataGridViewTextBoxColumn122.Name = "DataGridViewTextBoxColumn122"
        Me.DataGridViewTextBoxColumn122.Visible = False
        '
        'DataGridViewTextBoxColumn123
        '
        DataGridViewCellStyle222.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle222.Format = "N2"
        DataGridViewCellStyle222.NullValue = Nothing
        Me.DataGridViewTextBoxColumn123.DefaultCellStyle = DataGridViewCellStyle222
        Me.DataGridViewTextBoxColumn123.HeaderText = "Item Cost"
        Me.DataGridViewTextBoxColumn123.Name = "DataGridViewTextBoxColumn123"
        Me.DataGridViewTextBoxColumn123.Visible = False
        Me.DataGridViewTextBoxColumn123.Width = 75
        '
        'DataGridViewTextBoxColumn124
        '
        Me.DataGridViewTextBoxColumn124.HeaderText = "Free Shipping Included"
        Me.DataGridViewTextBoxColumn124.Name = "DataGridViewTextBoxColumn124"
        Me.DataGridViewTextBoxColumn124.Visible = False
        Me.DataGridViewTextBoxColumn124.Width = 75
        '
        'DataGridViewTextBoxColumn125
        '
        Me.DataGridViewTextBoxColumn125.HeaderText = "Tax Payment"
        Me.DataGridViewTextBoxColumn125.Name = "DataGridViewTextBoxColumn125"
        Me.DataGridViewTextBoxColumn125.Visible = False
        Me.DataGridViewTextBoxColumn125.Width = 75
        '
        'DataGridViewTextBoxColumn126
        '
        Me.DataGridViewTextBoxColumn126.HeaderText = "Tax Included"
        Me.DataGridViewTextBoxColumn126.Name = "DataGridViewTextBoxColumn126"
        Me.DataGridViewTextBoxColumn126.Visible = False
        Me.DataGridViewTextBoxColumn126.Width = 75
        '
        'DataGridViewTextBoxColumn127
        '
        Me.DataGridViewTextBoxColumn127.HeaderText = "Price Mode"
        Me.DataGridViewTextBoxColumn127.Name = "DataGridViewTextBoxColumn127"
        '
        'DataGridViewTextBoxColumn128
        '
        Me.DataGridViewTextBoxColumn128.HeaderText = "Product Note"
        Me.DataGridViewTextBoxColumn128.Name = "DataGridViewTextBoxColumn128"
        '
        'DataGridViewTextBoxColumn129
        '
        Me.DataGridViewTextBoxColumn129.HeaderText = "Item Type"
        Me.DataGridViewTextBoxColumn129.Name = "DataGridViewTextBoxColumn129"
        '
        'DataGridViewTextBoxColumn130
        '
        Me.DataGridViewTextBoxColumn130.HeaderText = "Website Product Name"
        Me.DataGridViewTextBoxColumn130.Name = "DataGridViewTextBoxColumn130"
        '
        'DataGridViewTextBoxColumn131
        '
        Me.DataGridViewTextBoxColumn131.HeaderText = "Mod Type"
        Me.DataGridViewTextBoxColumn131.Name = "DataGridViewTextBoxColumn131"
        '
        'DataGridViewTextBoxColumn132
        '
        Me.DataGridViewTextBoxColumn132.HeaderText = "Modifier Group"
        Me.DataGridViewTextBoxColumn132.Name = "DataGridViewTextBoxColumn132"
        '
        'DataGridViewTextBoxColumn133
        '
        Me.DataGridViewTextBoxColumn133.HeaderText = "Item Number"
        Me.DataGridViewTextBoxColumn133.Name = "DataGridViewTextBoxColumn133"
        '
        'DataGridViewTextBoxColumn134
        '
        Me.DataGridViewTextBoxColumn134.HeaderText = "Modifier Qty"
        Me.DataGridViewTextBoxColumn134.Name = "DataGridViewTextBoxColumn134"
        '
        'DataGridViewTextBoxColumn135
        '
        Me.DataGridViewTextBoxColumn135.HeaderText = "Row Item No."
        Me.DataGridViewTextBoxColumn135.Name = "DataGridViewTextBoxColumn135"
        '
        'DataGridViewTextBoxColumn136
        '
        Me.DataGridViewTextBoxColumn136.HeaderText = "Group Code Id"
        Me.DataGridViewTextBoxColumn136.Name = "DataGridViewTextBoxColumn136"
        '
        'DataGridViewTextBoxColumn137
        '
        Me.DataGridViewTextBoxColumn137.HeaderText = "Group Header"
        Me.DataGridViewTextBoxColumn137.Name = "DataGridViewTextBoxColumn137"
        '
        'DataGridViewTextBoxColumn138
        '
        Me.DataGridViewTextBoxColumn138.HeaderText = "Key Option"
        Me.DataGridViewTextBoxColumn138.Name = "DataGridViewTextBoxColumn138"
        '
        'DataGridViewTextBoxColumn139
        '
        Me.DataGridViewTextBoxColumn139.HeaderText = "Child Modifier"
        Me.DataGridViewTextBoxColumn139.Name = "DataGridViewTextBoxColumn139"
        '
        'DataGridViewTextBoxColumn140
        '
        Me.DataGridViewTextBoxColumn140.HeaderText = "RelMod DocID"
        Me.DataGridViewTextBoxColumn140.Name = "DataGridViewTextBoxColumn140"
        '
        'DataGridViewTextBoxColumn141
        '
        Me.DataGridViewTextBoxColumn141.HeaderText = "RelMod ModID"
        Me.DataGridViewTextBoxColumn141.Name = "DataGridViewTextBoxColumn141"
        '
        'DataGridViewTextBoxColumn142
        '
        Me.DataGridViewTextBoxColumn142.HeaderText = "POS Item ID"
        Me.DataGridViewTextBoxColumn142.Name = "DataGridViewTextBoxColumn142"
        '
        'DataGridViewTextBoxColumn143
        '
        Me.DataGridViewTextBoxColumn143.HeaderText = "Parent ID"
        Me.DataGridViewTextBoxColumn143.Name = "DataGridViewTextBoxColumn143"
        '
        'DataGridViewTextBoxColumn144
        '
        Me.DataGridViewTextBoxColumn144.HeaderText = "Answer ID"
        Me.DataGridViewTextBoxColumn144.Name = "DataGridViewTextBoxColumn144"
        '
        'DataGridViewTextBoxColumn145
        '
        Me.DataGridViewTextBoxColumn145.HeaderText = "Answer Price"
        Me.DataGridViewTextBoxColumn145.Name = "DataGridViewTextBoxColumn145"
        '
        'DataGridViewTextBoxColumn146
        '
        Me.DataGridViewTextBoxColumn146.HeaderText = "Forced Answer"
        Me.DataGridViewTextBoxColumn146.Name = "DataGridViewTextBoxColumn146"
        '
        'DataGridViewTextBoxColumn147
        '
        Me.DataGridViewTextBoxColumn147.HeaderText = "Combo Item ID"
        Me.DataGridViewTextBoxColumn147.Name = "DataGridViewTextBoxColumn147"
        '
        'Column6ComboItmType
        '
        Me.Column6ComboItmType.HeaderText = "ComboItmType"
        Me.Column6ComboItmType.Name = "Column6ComboItmType"
        '
        'DataGridViewTextBoxColumn154
        '
        Me.DataGridViewTextBoxColumn154.HeaderText = "ComboMealGroupId"
        Me.DataGridViewTextBoxColumn154.Name = "DataGridViewTextBoxColumn154"
        '
        'DataGridViewTextBoxColumn155
        '
        Me.DataGridViewTextBoxColumn155.HeaderText = "ComboMealObject"
        Me.DataGridViewTextBoxColumn155.Name = "DataGridViewTextBoxColumn155"
        '
        'DataGridViewTextBoxColumn156
        '
        Me.DataGridViewTextBoxColumn156.HeaderText = "ComboMealInf1"
        Me.DataGridViewTextBoxColumn156.Name = "DataGridViewTextBoxColumn156"
        '
        'Column5ComboGroupItemDef
        '
        Me.Column5ComboGroupItemDef.HeaderText = "ComboGroupItemDef"
        Me.Column5ComboGroupItemDef.Name = "Column5ComboGroupItemDef"
        '
        'DataGridViewImageColumn5
        '
        Me.DataGridViewImageColumn5.HeaderText = ""
        Me.DataGridViewImageColumn5.Name = "DataGridViewImageColumn5"
        Me.DataGridViewImageColumn5.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewImageColumn5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.DataGridViewImageColumn5.Width = 30
        '
        'Column1
        '
        Me.Column1.HeaderText = "Rnd Discount ID"
        Me.Column1.Name = "Column1"
        '
        'Column2
        '
        Me.Column2.HeaderText = "UserDef1"
        Me.Column2.Name = "Column2"
        Me.Column2.Visible = False
        '
        'tlpFN15PhoneBook
        '
        Me.tlpFN15PhoneBook.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.tlpFN15PhoneBook.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpFN15PhoneBook.ColumnCount = 1
        Me.tlpFN15PhoneBook.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpFN15PhoneBook.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpFN15PhoneBook.Controls.Add(Me.Panel57, 0, 0)
        Me.tlpFN15PhoneBook.Controls.Add(Me.Panel99, 0, 1)
        Me.tlpFN15PhoneBook.Location = New System.Drawing.Point(1760, 203)
        Me.tlpFN15PhoneBook.Name = "tlpFN15PhoneBook"
        Me.tlpFN15PhoneBook.RowCount = 2
        Me.tlpFN15PhoneBook.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.tlpFN15PhoneBook.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 52.0!))
        Me.tlpFN15PhoneBook.Size = New System.Drawing.Size(310, 473)
        Me.tlpFN15PhoneBook.TabIndex = 426
        Me.tlpFN15PhoneBook.Visible = False
        '
        'Panel57
        '
        Me.Panel57.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Panel57.Controls.Add(Me.Panel58)
        Me.Panel57.Controls.Add(Me.TableLayoutPanel30)
        Me.Panel57.Location = New System.Drawing.Point(4, 4)
        Me.Panel57.Name = "Panel57"
        Me.Panel57.Size = New System.Drawing.Size(298, 412)
        Me.Panel57.TabIndex = 0
        '
        'Panel58
        '
        Me.Panel58.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel58.BackgroundImage = CType(resources.GetObject("Panel58.BackgroundImage"), System.Drawing.Image)
        Me.Panel58.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel58.Controls.Add(Me.btnAddnewPhone)
        Me.Panel58.Controls.Add(Me.lblClosePhoneBook)
        Me.Panel58.Controls.Add(Me.Label163)
        Me.Panel58.Controls.Add(Me.Label164)
        Me.Panel58.Controls.Add(Me.PictureBox8)
        Me.Panel58.Location = New System.Drawing.Point(1, 2)
        Me.Panel58.Name = "Panel58"
        Me.Panel58.Size = New System.Drawing.Size(295, 19)
        Me.Panel58.TabIndex = 401
        '
        'btnAddnewPhone
        '
        Me.btnAddnewPhone.BackColor = System.Drawing.Color.Transparent
        Me.btnAddnewPhone.BackgroundImage = My.Resources.Resources.Add1
        Me.btnAddnewPhone.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnAddnewPhone.FlatAppearance.BorderSize = 0
        Me.btnAddnewPhone.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAddnewPhone.Location = New System.Drawing.Point(92, 3)
        Me.btnAddnewPhone.Name = "btnAddnewPhone"
        Me.btnAddnewPhone.Size = New System.Drawing.Size(14, 13)
        Me.btnAddnewPhone.TabIndex = 404
        Me.btnAddnewPhone.UseVisualStyleBackColor = False
        '
        'lblClosePhoneBook
        '
        Me.lblClosePhoneBook.AutoSize = True
        Me.lblClosePhoneBook.BackColor = System.Drawing.Color.Transparent
        Me.lblClosePhoneBook.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClosePhoneBook.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblClosePhoneBook.Image = CType(resources.GetObject("lblClosePhoneBook.Image"), System.Drawing.Image)
        Me.lblClosePhoneBook.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblClosePhoneBook.Location = New System.Drawing.Point(275, 3)
        Me.lblClosePhoneBook.Name = "lblClosePhoneBook"
        Me.lblClosePhoneBook.Size = New System.Drawing.Size(15, 13)
        Me.lblClosePhoneBook.TabIndex = 195
        Me.lblClosePhoneBook.Text = "  "
        Me.lblClosePhoneBook.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label163
        '
        Me.Label163.AutoSize = True
        Me.Label163.BackColor = System.Drawing.Color.Transparent
        Me.Label163.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label163.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label163.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label163.Location = New System.Drawing.Point(106, 3)
        Me.Label163.Name = "Label163"
        Me.Label163.Size = New System.Drawing.Size(87, 13)
        Me.Label163.TabIndex = 230
        Me.Label163.Text = "Phone Book:"
        Me.Label163.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label164
        '
        Me.Label164.AutoSize = True
        Me.Label164.BackColor = System.Drawing.Color.Transparent
        Me.Label164.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label164.Location = New System.Drawing.Point(204, 7)
        Me.Label164.Name = "Label164"
        Me.Label164.Size = New System.Drawing.Size(0, 13)
        Me.Label164.TabIndex = 196
        '
        'PictureBox8
        '
        Me.PictureBox8.BackgroundImage = CType(resources.GetObject("PictureBox8.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox8.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox8.Location = New System.Drawing.Point(-3, 23)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(320, 4)
        Me.PictureBox8.TabIndex = 229
        Me.PictureBox8.TabStop = False
        '
        'TableLayoutPanel30
        '
        Me.TableLayoutPanel30.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.TableLayoutPanel30.BackgroundImage = My.Resources.Resources.captchabg
        Me.TableLayoutPanel30.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TableLayoutPanel30.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.Outset
        Me.TableLayoutPanel30.ColumnCount = 1
        Me.TableLayoutPanel30.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel30.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel30.Controls.Add(Me.dgvctListActivities1, 0, 0)
        Me.TableLayoutPanel30.Location = New System.Drawing.Point(2, 22)
        Me.TableLayoutPanel30.Name = "TableLayoutPanel30"
        Me.TableLayoutPanel30.RowCount = 1
        Me.TableLayoutPanel30.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.TableLayoutPanel30.Size = New System.Drawing.Size(293, 389)
        Me.TableLayoutPanel30.TabIndex = 194
        '
        'dgvctListActivities1
        '
        Me.dgvctListActivities1.AllowUserToAddRows = False
        Me.dgvctListActivities1.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvctListActivities1.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle223.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle223.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle223.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle223.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle223.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle223.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle223.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvctListActivities1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle223
        Me.dgvctListActivities1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvctListActivities1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn150, Me.DataGridViewTextBoxColumn151})
        DataGridViewCellStyle224.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle224.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle224.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle224.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle224.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle224.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle224.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvctListActivities1.DefaultCellStyle = DataGridViewCellStyle224
        Me.dgvctListActivities1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvctListActivities1.Location = New System.Drawing.Point(5, 5)
        Me.dgvctListActivities1.MultiSelect = False
        Me.dgvctListActivities1.Name = "dgvctListActivities1"
        DataGridViewCellStyle225.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle225.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle225.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle225.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle225.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle225.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle225.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvctListActivities1.RowHeadersDefaultCellStyle = DataGridViewCellStyle225
        Me.dgvctListActivities1.RowHeadersVisible = False
        Me.dgvctListActivities1.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.dgvctListActivities1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvctListActivities1.Size = New System.Drawing.Size(283, 379)
        Me.dgvctListActivities1.TabIndex = 426
        '
        'DataGridViewTextBoxColumn150
        '
        Me.DataGridViewTextBoxColumn150.HeaderText = "Phone"
        Me.DataGridViewTextBoxColumn150.Name = "DataGridViewTextBoxColumn150"
        Me.DataGridViewTextBoxColumn150.Width = 160
        '
        'DataGridViewTextBoxColumn151
        '
        Me.DataGridViewTextBoxColumn151.HeaderText = "Type"
        Me.DataGridViewTextBoxColumn151.Name = "DataGridViewTextBoxColumn151"
        Me.DataGridViewTextBoxColumn151.Width = 120
        '
        'Panel99
        '
        Me.Panel99.BackColor = System.Drawing.Color.LightBlue
        Me.Panel99.Controls.Add(Me.btnClosePhonebook)
        Me.Panel99.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel99.Location = New System.Drawing.Point(4, 423)
        Me.Panel99.Name = "Panel99"
        Me.Panel99.Size = New System.Drawing.Size(302, 46)
        Me.Panel99.TabIndex = 1
        '
        'btnClosePhonebook
        '
        Me.btnClosePhonebook.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnClosePhonebook.FlatAppearance.BorderSize = 0
        Me.btnClosePhonebook.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClosePhonebook.Location = New System.Drawing.Point(0, 0)
        Me.btnClosePhonebook.Name = "btnClosePhonebook"
        Me.btnClosePhonebook.Size = New System.Drawing.Size(302, 46)
        Me.btnClosePhonebook.TabIndex = 207
        Me.btnClosePhonebook.Text = "Close"
        Me.btnClosePhonebook.UseVisualStyleBackColor = True
        '
        'tlpFN19PanelPassword
        '
        Me.tlpFN19PanelPassword.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.tlpFN19PanelPassword.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpFN19PanelPassword.ColumnCount = 1
        Me.tlpFN19PanelPassword.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpFN19PanelPassword.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpFN19PanelPassword.Controls.Add(Me.Panel59, 0, 0)
        Me.tlpFN19PanelPassword.Controls.Add(Me.Panel102, 0, 1)
        Me.tlpFN19PanelPassword.Location = New System.Drawing.Point(1372, 227)
        Me.tlpFN19PanelPassword.Name = "tlpFN19PanelPassword"
        Me.tlpFN19PanelPassword.RowCount = 2
        Me.tlpFN19PanelPassword.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.tlpFN19PanelPassword.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 44.0!))
        Me.tlpFN19PanelPassword.Size = New System.Drawing.Size(290, 124)
        Me.tlpFN19PanelPassword.TabIndex = 427
        Me.tlpFN19PanelPassword.Visible = False
        '
        'Panel59
        '
        Me.Panel59.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Panel59.Controls.Add(Me.Label162)
        Me.Panel59.Controls.Add(Me.TableLayoutPanel29)
        Me.Panel59.Location = New System.Drawing.Point(4, 4)
        Me.Panel59.Name = "Panel59"
        Me.Panel59.Size = New System.Drawing.Size(282, 71)
        Me.Panel59.TabIndex = 0
        '
        'Label162
        '
        Me.Label162.BackColor = System.Drawing.Color.Transparent
        Me.Label162.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label162.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label162.Location = New System.Drawing.Point(3, 4)
        Me.Label162.Name = "Label162"
        Me.Label162.Size = New System.Drawing.Size(156, 15)
        Me.Label162.TabIndex = 205
        Me.Label162.Text = "Password:"
        Me.Label162.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TableLayoutPanel29
        '
        Me.TableLayoutPanel29.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.TableLayoutPanel29.ColumnCount = 1
        Me.TableLayoutPanel29.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel29.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel29.Controls.Add(Me.txtCPInfVoIPPassword, 0, 0)
        Me.TableLayoutPanel29.Location = New System.Drawing.Point(3, 22)
        Me.TableLayoutPanel29.Name = "TableLayoutPanel29"
        Me.TableLayoutPanel29.RowCount = 1
        Me.TableLayoutPanel29.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.TableLayoutPanel29.Size = New System.Drawing.Size(275, 37)
        Me.TableLayoutPanel29.TabIndex = 194
        '
        'txtCPInfVoIPPassword
        '
        Me.txtCPInfVoIPPassword.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCPInfVoIPPassword.Location = New System.Drawing.Point(6, 6)
        Me.txtCPInfVoIPPassword.Multiline = True
        Me.txtCPInfVoIPPassword.Name = "txtCPInfVoIPPassword"
        Me.txtCPInfVoIPPassword.Size = New System.Drawing.Size(263, 22)
        Me.txtCPInfVoIPPassword.TabIndex = 216
        '
        'Panel102
        '
        Me.Panel102.BackColor = System.Drawing.Color.LightBlue
        Me.Panel102.Controls.Add(Me.btnMenu62ClosePassword)
        Me.Panel102.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel102.Location = New System.Drawing.Point(4, 82)
        Me.Panel102.Name = "Panel102"
        Me.Panel102.Size = New System.Drawing.Size(282, 38)
        Me.Panel102.TabIndex = 1
        '
        'btnMenu62ClosePassword
        '
        Me.btnMenu62ClosePassword.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnMenu62ClosePassword.FlatAppearance.BorderSize = 0
        Me.btnMenu62ClosePassword.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMenu62ClosePassword.Location = New System.Drawing.Point(0, 0)
        Me.btnMenu62ClosePassword.Name = "btnMenu62ClosePassword"
        Me.btnMenu62ClosePassword.Size = New System.Drawing.Size(282, 38)
        Me.btnMenu62ClosePassword.TabIndex = 195
        Me.btnMenu62ClosePassword.Text = "Ok"
        Me.btnMenu62ClosePassword.UseVisualStyleBackColor = True
        '
        'tlpCtListPhones
        '
        Me.tlpCtListPhones.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.tlpCtListPhones.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpCtListPhones.ColumnCount = 1
        Me.tlpCtListPhones.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpCtListPhones.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpCtListPhones.Controls.Add(Me.Panel60, 0, 0)
        Me.tlpCtListPhones.Controls.Add(Me.Panel96, 0, 1)
        Me.tlpCtListPhones.Location = New System.Drawing.Point(1382, 315)
        Me.tlpCtListPhones.Name = "tlpCtListPhones"
        Me.tlpCtListPhones.RowCount = 2
        Me.tlpCtListPhones.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.tlpCtListPhones.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 42.0!))
        Me.tlpCtListPhones.Size = New System.Drawing.Size(196, 304)
        Me.tlpCtListPhones.TabIndex = 428
        Me.tlpCtListPhones.Visible = False
        '
        'Panel60
        '
        Me.Panel60.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Panel60.Controls.Add(Me.ctListPhones)
        Me.Panel60.Location = New System.Drawing.Point(4, 4)
        Me.Panel60.Name = "Panel60"
        Me.Panel60.Size = New System.Drawing.Size(184, 253)
        Me.Panel60.TabIndex = 0
        '
        'ctListPhones
        '
        Me.ctListPhones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctListPhones.FormattingEnabled = True
        Me.ctListPhones.IntegralHeight = False
        Me.ctListPhones.Location = New System.Drawing.Point(0, 0)
        Me.ctListPhones.Name = "ctListPhones"
        Me.ctListPhones.Size = New System.Drawing.Size(184, 253)
        Me.ctListPhones.TabIndex = 196
        '
        'Panel96
        '
        Me.Panel96.BackColor = System.Drawing.Color.LightBlue
        Me.Panel96.Controls.Add(Me.Button2)
        Me.Panel96.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel96.Location = New System.Drawing.Point(4, 264)
        Me.Panel96.Name = "Panel96"
        Me.Panel96.Size = New System.Drawing.Size(188, 36)
        Me.Panel96.TabIndex = 1
        '
        'Button2
        '
        Me.Button2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button2.FlatAppearance.BorderSize = 0
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.Location = New System.Drawing.Point(0, 0)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(188, 36)
        Me.Button2.TabIndex = 195
        Me.Button2.Text = "Close"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'TimTimer
        '
        Me.TimTimer.Enabled = True
        Me.TimTimer.Interval = 1000
        '
        'TimerMarquee
        '
        Me.TimerMarquee.Enabled = True
        '
        'TimerEcri
        '
        Me.TimerEcri.Interval = 1000
        '
        'tlpContanerScripting
        '
        Me.tlpContanerScripting.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.tlpContanerScripting.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpContanerScripting.ColumnCount = 1
        Me.tlpContanerScripting.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpContanerScripting.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpContanerScripting.Controls.Add(Me.Panel87, 0, 1)
        Me.tlpContanerScripting.Controls.Add(Me.TableLayoutPanel46, 0, 0)
        Me.tlpContanerScripting.Location = New System.Drawing.Point(1516, 214)
        Me.tlpContanerScripting.Name = "tlpContanerScripting"
        Me.tlpContanerScripting.RowCount = 2
        Me.tlpContanerScripting.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.tlpContanerScripting.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.tlpContanerScripting.Size = New System.Drawing.Size(323, 453)
        Me.tlpContanerScripting.TabIndex = 430
        Me.tlpContanerScripting.Visible = False
        '
        'Panel87
        '
        Me.Panel87.Controls.Add(Me.btnPlayScript1)
        Me.Panel87.Controls.Add(Me.btnPlayScript0)
        Me.Panel87.Controls.Add(Me.btnPlayScript2)
        Me.Panel87.Controls.Add(Me.btnPlayScript3)
        Me.Panel87.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel87.Location = New System.Drawing.Point(4, 405)
        Me.Panel87.Name = "Panel87"
        Me.Panel87.Size = New System.Drawing.Size(315, 44)
        Me.Panel87.TabIndex = 0
        '
        'btnPlayScript1
        '
        Me.btnPlayScript1.BackgroundImage = CType(resources.GetObject("btnPlayScript1.BackgroundImage"), System.Drawing.Image)
        Me.btnPlayScript1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPlayScript1.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPlayScript1.FlatAppearance.BorderSize = 0
        Me.btnPlayScript1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPlayScript1.Location = New System.Drawing.Point(211, 7)
        Me.btnPlayScript1.Name = "btnPlayScript1"
        Me.btnPlayScript1.Size = New System.Drawing.Size(30, 30)
        Me.btnPlayScript1.TabIndex = 404
        Me.btnPlayScript1.Tag = "forward"
        Me.btnPlayScript1.UseVisualStyleBackColor = True
        '
        'btnPlayScript0
        '
        Me.btnPlayScript0.BackgroundImage = CType(resources.GetObject("btnPlayScript0.BackgroundImage"), System.Drawing.Image)
        Me.btnPlayScript0.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPlayScript0.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPlayScript0.FlatAppearance.BorderSize = 0
        Me.btnPlayScript0.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPlayScript0.Location = New System.Drawing.Point(179, 7)
        Me.btnPlayScript0.Name = "btnPlayScript0"
        Me.btnPlayScript0.Size = New System.Drawing.Size(30, 30)
        Me.btnPlayScript0.TabIndex = 403
        Me.btnPlayScript0.Tag = "Back"
        Me.btnPlayScript0.UseVisualStyleBackColor = True
        '
        'btnPlayScript2
        '
        Me.btnPlayScript2.BackgroundImage = CType(resources.GetObject("btnPlayScript2.BackgroundImage"), System.Drawing.Image)
        Me.btnPlayScript2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPlayScript2.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPlayScript2.FlatAppearance.BorderSize = 0
        Me.btnPlayScript2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPlayScript2.Location = New System.Drawing.Point(243, 7)
        Me.btnPlayScript2.Name = "btnPlayScript2"
        Me.btnPlayScript2.Size = New System.Drawing.Size(30, 30)
        Me.btnPlayScript2.TabIndex = 405
        Me.btnPlayScript2.Tag = "Pause"
        Me.btnPlayScript2.UseVisualStyleBackColor = True
        '
        'btnPlayScript3
        '
        Me.btnPlayScript3.BackgroundImage = CType(resources.GetObject("btnPlayScript3.BackgroundImage"), System.Drawing.Image)
        Me.btnPlayScript3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPlayScript3.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPlayScript3.FlatAppearance.BorderSize = 0
        Me.btnPlayScript3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPlayScript3.Location = New System.Drawing.Point(275, 7)
        Me.btnPlayScript3.Name = "btnPlayScript3"
        Me.btnPlayScript3.Size = New System.Drawing.Size(30, 30)
        Me.btnPlayScript3.TabIndex = 406
        Me.btnPlayScript3.Tag = "Stop"
        Me.btnPlayScript3.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel46
        '
        Me.TableLayoutPanel46.ColumnCount = 1
        Me.TableLayoutPanel46.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel46.Controls.Add(Me.Panel65, 0, 0)
        Me.TableLayoutPanel46.Controls.Add(Me.frameContanerScripting, 0, 1)
        Me.TableLayoutPanel46.Controls.Add(Me.Panel88, 0, 3)
        Me.TableLayoutPanel46.Location = New System.Drawing.Point(4, 4)
        Me.TableLayoutPanel46.Name = "TableLayoutPanel46"
        Me.TableLayoutPanel46.RowCount = 4
        Me.TableLayoutPanel46.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 109.0!))
        Me.TableLayoutPanel46.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 95.71984!))
        Me.TableLayoutPanel46.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 4.280156!))
        Me.TableLayoutPanel46.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 134.0!))
        Me.TableLayoutPanel46.Size = New System.Drawing.Size(311, 392)
        Me.TableLayoutPanel46.TabIndex = 1
        '
        'Panel65
        '
        Me.Panel65.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Panel65.Controls.Add(Me.TableLayoutPanel32)
        Me.Panel65.Controls.Add(Me.TableLayoutPanel36)
        Me.Panel65.Controls.Add(Me.lblTitleWelcome)
        Me.Panel65.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel65.Location = New System.Drawing.Point(3, 3)
        Me.Panel65.Name = "Panel65"
        Me.Panel65.Size = New System.Drawing.Size(305, 103)
        Me.Panel65.TabIndex = 0
        '
        'TableLayoutPanel32
        '
        Me.TableLayoutPanel32.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.TableLayoutPanel32.ColumnCount = 1
        Me.TableLayoutPanel32.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel32.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel32.Controls.Add(Me.lblWelcomeName, 0, 0)
        Me.TableLayoutPanel32.Location = New System.Drawing.Point(6, 5)
        Me.TableLayoutPanel32.Name = "TableLayoutPanel32"
        Me.TableLayoutPanel32.RowCount = 1
        Me.TableLayoutPanel32.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.TableLayoutPanel32.Size = New System.Drawing.Size(296, 24)
        Me.TableLayoutPanel32.TabIndex = 385
        '
        'lblWelcomeName
        '
        Me.lblWelcomeName.AutoSize = True
        Me.lblWelcomeName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWelcomeName.Location = New System.Drawing.Point(6, 3)
        Me.lblWelcomeName.Name = "lblWelcomeName"
        Me.lblWelcomeName.Size = New System.Drawing.Size(30, 15)
        Me.lblWelcomeName.TabIndex = 186
        Me.lblWelcomeName.Text = "Joe:"
        '
        'TableLayoutPanel36
        '
        Me.TableLayoutPanel36.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.TableLayoutPanel36.ColumnCount = 1
        Me.TableLayoutPanel36.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel36.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel36.Controls.Add(Me.txtWelcomeMessages, 0, 0)
        Me.TableLayoutPanel36.Location = New System.Drawing.Point(4, 52)
        Me.TableLayoutPanel36.Name = "TableLayoutPanel36"
        Me.TableLayoutPanel36.RowCount = 1
        Me.TableLayoutPanel36.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.TableLayoutPanel36.Size = New System.Drawing.Size(298, 47)
        Me.TableLayoutPanel36.TabIndex = 384
        '
        'txtWelcomeMessages
        '
        Me.txtWelcomeMessages.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtWelcomeMessages.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWelcomeMessages.Location = New System.Drawing.Point(6, 6)
        Me.txtWelcomeMessages.Multiline = True
        Me.txtWelcomeMessages.Name = "txtWelcomeMessages"
        Me.txtWelcomeMessages.Size = New System.Drawing.Size(286, 35)
        Me.txtWelcomeMessages.TabIndex = 390
        Me.txtWelcomeMessages.Text = "SAMPLE RESTAURANT"
        '
        'lblTitleWelcome
        '
        Me.lblTitleWelcome.BackColor = System.Drawing.Color.Transparent
        Me.lblTitleWelcome.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitleWelcome.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitleWelcome.Location = New System.Drawing.Point(3, 26)
        Me.lblTitleWelcome.Name = "lblTitleWelcome"
        Me.lblTitleWelcome.Size = New System.Drawing.Size(292, 32)
        Me.lblTitleWelcome.TabIndex = 205
        Me.lblTitleWelcome.Text = "Thank you for calling to:"
        Me.lblTitleWelcome.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frameContanerScripting
        '
        Me.frameContanerScripting.BackColor = System.Drawing.SystemColors.Window
        Me.frameContanerScripting.Controls.Add(Me.TableLayoutPanel2)
        Me.frameContanerScripting.Controls.Add(Me.lblAnswers)
        Me.frameContanerScripting.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frameContanerScripting.Location = New System.Drawing.Point(3, 112)
        Me.frameContanerScripting.Name = "frameContanerScripting"
        Me.frameContanerScripting.Size = New System.Drawing.Size(305, 136)
        Me.frameContanerScripting.TabIndex = 430
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.TableLayoutPanel2.ColumnCount = 1
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.txtQuestion, 0, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(305, 136)
        Me.TableLayoutPanel2.TabIndex = 195
        '
        'txtQuestion
        '
        Me.txtQuestion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtQuestion.Location = New System.Drawing.Point(6, 6)
        Me.txtQuestion.Multiline = True
        Me.txtQuestion.Name = "txtQuestion"
        Me.txtQuestion.Size = New System.Drawing.Size(293, 124)
        Me.txtQuestion.TabIndex = 216
        '
        'lblAnswers
        '
        Me.lblAnswers.AutoSize = True
        Me.lblAnswers.Location = New System.Drawing.Point(4, 120)
        Me.lblAnswers.Name = "lblAnswers"
        Me.lblAnswers.Size = New System.Drawing.Size(0, 13)
        Me.lblAnswers.TabIndex = 407
        '
        'Panel88
        '
        Me.Panel88.Controls.Add(Me.TableLayoutPanel18)
        Me.Panel88.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel88.Location = New System.Drawing.Point(3, 260)
        Me.Panel88.Name = "Panel88"
        Me.Panel88.Size = New System.Drawing.Size(305, 129)
        Me.Panel88.TabIndex = 0
        '
        'TableLayoutPanel18
        '
        Me.TableLayoutPanel18.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.TableLayoutPanel18.ColumnCount = 1
        Me.TableLayoutPanel18.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel18.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel18.Controls.Add(Me.lstResponse, 0, 0)
        Me.TableLayoutPanel18.Location = New System.Drawing.Point(5, 5)
        Me.TableLayoutPanel18.Name = "TableLayoutPanel18"
        Me.TableLayoutPanel18.RowCount = 1
        Me.TableLayoutPanel18.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.TableLayoutPanel18.Size = New System.Drawing.Size(307, 126)
        Me.TableLayoutPanel18.TabIndex = 196
        '
        'lstResponse
        '
        Me.lstResponse.FormattingEnabled = True
        Me.lstResponse.IntegralHeight = False
        Me.lstResponse.Location = New System.Drawing.Point(6, 6)
        Me.lstResponse.Name = "lstResponse"
        Me.lstResponse.Size = New System.Drawing.Size(295, 114)
        Me.lstResponse.TabIndex = 0
        '
        'tlpFN17LocationOutofSales
        '
        Me.tlpFN17LocationOutofSales.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.tlpFN17LocationOutofSales.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpFN17LocationOutofSales.ColumnCount = 1
        Me.tlpFN17LocationOutofSales.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpFN17LocationOutofSales.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpFN17LocationOutofSales.Controls.Add(Me.Panel62, 0, 0)
        Me.tlpFN17LocationOutofSales.Controls.Add(Me.Panel100, 0, 1)
        Me.tlpFN17LocationOutofSales.Location = New System.Drawing.Point(1337, 259)
        Me.tlpFN17LocationOutofSales.Name = "tlpFN17LocationOutofSales"
        Me.tlpFN17LocationOutofSales.RowCount = 2
        Me.tlpFN17LocationOutofSales.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.tlpFN17LocationOutofSales.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 46.0!))
        Me.tlpFN17LocationOutofSales.Size = New System.Drawing.Size(332, 217)
        Me.tlpFN17LocationOutofSales.TabIndex = 431
        Me.tlpFN17LocationOutofSales.Visible = False
        '
        'Panel62
        '
        Me.Panel62.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Panel62.Controls.Add(Me.TableLayoutPanel33)
        Me.Panel62.Controls.Add(Me.Label12)
        Me.Panel62.Controls.Add(Me.Label18)
        Me.Panel62.Controls.Add(Me.Label19)
        Me.Panel62.Controls.Add(Me.TableLayoutPanel35)
        Me.Panel62.Location = New System.Drawing.Point(4, 4)
        Me.Panel62.Name = "Panel62"
        Me.Panel62.Size = New System.Drawing.Size(324, 162)
        Me.Panel62.TabIndex = 0
        '
        'TableLayoutPanel33
        '
        Me.TableLayoutPanel33.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.TableLayoutPanel33.ColumnCount = 1
        Me.TableLayoutPanel33.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel33.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel33.Controls.Add(Me.txtNoteLocationOut, 0, 0)
        Me.TableLayoutPanel33.Location = New System.Drawing.Point(4, 90)
        Me.TableLayoutPanel33.Name = "TableLayoutPanel33"
        Me.TableLayoutPanel33.RowCount = 1
        Me.TableLayoutPanel33.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.TableLayoutPanel33.Size = New System.Drawing.Size(317, 65)
        Me.TableLayoutPanel33.TabIndex = 384
        '
        'txtNoteLocationOut
        '
        Me.txtNoteLocationOut.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtNoteLocationOut.Location = New System.Drawing.Point(6, 6)
        Me.txtNoteLocationOut.Multiline = True
        Me.txtNoteLocationOut.Name = "txtNoteLocationOut"
        Me.txtNoteLocationOut.Size = New System.Drawing.Size(305, 51)
        Me.txtNoteLocationOut.TabIndex = 390
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(9, 77)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(33, 13)
        Me.Label12.TabIndex = 383
        Me.Label12.Text = "Note:"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(7, 23)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(75, 13)
        Me.Label18.TabIndex = 380
        Me.Label18.Text = "Branch Name:"
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(3, 4)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(156, 15)
        Me.Label19.TabIndex = 205
        Me.Label19.Text = "Store Out of Sales:"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TableLayoutPanel35
        '
        Me.TableLayoutPanel35.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.TableLayoutPanel35.ColumnCount = 1
        Me.TableLayoutPanel35.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel35.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel35.Controls.Add(Me.txtLocationOut, 0, 0)
        Me.TableLayoutPanel35.Location = New System.Drawing.Point(4, 39)
        Me.TableLayoutPanel35.Name = "TableLayoutPanel35"
        Me.TableLayoutPanel35.RowCount = 1
        Me.TableLayoutPanel35.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.TableLayoutPanel35.Size = New System.Drawing.Size(317, 34)
        Me.TableLayoutPanel35.TabIndex = 194
        '
        'txtLocationOut
        '
        Me.txtLocationOut.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtLocationOut.Location = New System.Drawing.Point(6, 6)
        Me.txtLocationOut.Multiline = True
        Me.txtLocationOut.Name = "txtLocationOut"
        Me.txtLocationOut.Size = New System.Drawing.Size(305, 20)
        Me.txtLocationOut.TabIndex = 390
        '
        'Panel100
        '
        Me.Panel100.BackColor = System.Drawing.Color.LightBlue
        Me.Panel100.Controls.Add(Me.btnLocationOutOfSales)
        Me.Panel100.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel100.Location = New System.Drawing.Point(4, 173)
        Me.Panel100.Name = "Panel100"
        Me.Panel100.Size = New System.Drawing.Size(324, 40)
        Me.Panel100.TabIndex = 1
        '
        'btnLocationOutOfSales
        '
        Me.btnLocationOutOfSales.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnLocationOutOfSales.FlatAppearance.BorderSize = 0
        Me.btnLocationOutOfSales.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLocationOutOfSales.Location = New System.Drawing.Point(0, 0)
        Me.btnLocationOutOfSales.Name = "btnLocationOutOfSales"
        Me.btnLocationOutOfSales.Size = New System.Drawing.Size(324, 40)
        Me.btnLocationOutOfSales.TabIndex = 195
        Me.btnLocationOutOfSales.Text = "Ok"
        Me.btnLocationOutOfSales.UseVisualStyleBackColor = True
        '
        'tlpFNCustomerInfo
        '
        Me.tlpFNCustomerInfo.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.tlpFNCustomerInfo.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpFNCustomerInfo.ColumnCount = 1
        Me.tlpFNCustomerInfo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpFNCustomerInfo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpFNCustomerInfo.Controls.Add(Me.Panel63, 0, 0)
        Me.tlpFNCustomerInfo.Controls.Add(Me.Panel103, 0, 1)
        Me.tlpFNCustomerInfo.Location = New System.Drawing.Point(1337, 259)
        Me.tlpFNCustomerInfo.Name = "tlpFNCustomerInfo"
        Me.tlpFNCustomerInfo.RowCount = 2
        Me.tlpFNCustomerInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.tlpFNCustomerInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.tlpFNCustomerInfo.Size = New System.Drawing.Size(332, 255)
        Me.tlpFNCustomerInfo.TabIndex = 432
        Me.tlpFNCustomerInfo.Visible = False
        '
        'Panel63
        '
        Me.Panel63.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Panel63.Controls.Add(Me.GroupBox12)
        Me.Panel63.Controls.Add(Me.GroupBox6)
        Me.Panel63.Controls.Add(Me.Label67)
        Me.Panel63.Location = New System.Drawing.Point(4, 4)
        Me.Panel63.Name = "Panel63"
        Me.Panel63.Size = New System.Drawing.Size(324, 201)
        Me.Panel63.TabIndex = 0
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.txtUsedPoints)
        Me.GroupBox12.Controls.Add(Me.Label70)
        Me.GroupBox12.Controls.Add(Me.txtCurrentPoints)
        Me.GroupBox12.Controls.Add(Me.Label68)
        Me.GroupBox12.Controls.Add(Me.Label63)
        Me.GroupBox12.Controls.Add(Me.txtTotalPoints)
        Me.GroupBox12.Location = New System.Drawing.Point(10, 121)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(304, 75)
        Me.GroupBox12.TabIndex = 385
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "Loyalty:"
        '
        'txtUsedPoints
        '
        Me.txtUsedPoints.Location = New System.Drawing.Point(204, 40)
        Me.txtUsedPoints.Name = "txtUsedPoints"
        Me.txtUsedPoints.Size = New System.Drawing.Size(89, 20)
        Me.txtUsedPoints.TabIndex = 387
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Location = New System.Drawing.Point(204, 23)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(62, 13)
        Me.Label70.TabIndex = 386
        Me.Label70.Text = "Used Point:"
        '
        'txtCurrentPoints
        '
        Me.txtCurrentPoints.Location = New System.Drawing.Point(108, 40)
        Me.txtCurrentPoints.Name = "txtCurrentPoints"
        Me.txtCurrentPoints.Size = New System.Drawing.Size(89, 20)
        Me.txtCurrentPoints.TabIndex = 385
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Location = New System.Drawing.Point(108, 23)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(71, 13)
        Me.Label68.TabIndex = 384
        Me.Label68.Text = "Current Point:"
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Location = New System.Drawing.Point(10, 23)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(66, 13)
        Me.Label63.TabIndex = 382
        Me.Label63.Text = "Total Points:"
        '
        'txtTotalPoints
        '
        Me.txtTotalPoints.Location = New System.Drawing.Point(13, 40)
        Me.txtTotalPoints.Name = "txtTotalPoints"
        Me.txtTotalPoints.Size = New System.Drawing.Size(88, 20)
        Me.txtTotalPoints.TabIndex = 383
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Label59)
        Me.GroupBox6.Controls.Add(Me.txtAmountDue)
        Me.GroupBox6.Controls.Add(Me.txtCreditLimit)
        Me.GroupBox6.Controls.Add(Me.Label26)
        Me.GroupBox6.Location = New System.Drawing.Point(8, 30)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(306, 80)
        Me.GroupBox6.TabIndex = 384
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Credit:"
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(9, 26)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(61, 13)
        Me.Label59.TabIndex = 380
        Me.Label59.Text = "Credit Limit:"
        '
        'txtAmountDue
        '
        Me.txtAmountDue.Location = New System.Drawing.Point(107, 43)
        Me.txtAmountDue.Name = "txtAmountDue"
        Me.txtAmountDue.Size = New System.Drawing.Size(89, 20)
        Me.txtAmountDue.TabIndex = 383
        '
        'txtCreditLimit
        '
        Me.txtCreditLimit.Location = New System.Drawing.Point(12, 43)
        Me.txtCreditLimit.Name = "txtCreditLimit"
        Me.txtCreditLimit.Size = New System.Drawing.Size(88, 20)
        Me.txtCreditLimit.TabIndex = 381
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(109, 24)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(67, 13)
        Me.Label26.TabIndex = 382
        Me.Label26.Text = "Amount due:"
        '
        'Label67
        '
        Me.Label67.BackColor = System.Drawing.Color.Transparent
        Me.Label67.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label67.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label67.Location = New System.Drawing.Point(3, 4)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(156, 15)
        Me.Label67.TabIndex = 205
        Me.Label67.Text = "Customer Informations:"
        Me.Label67.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel103
        '
        Me.Panel103.BackColor = System.Drawing.Color.LightBlue
        Me.Panel103.Controls.Add(Me.cmdCloseCustomerInfo)
        Me.Panel103.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel103.Location = New System.Drawing.Point(4, 212)
        Me.Panel103.Name = "Panel103"
        Me.Panel103.Size = New System.Drawing.Size(324, 39)
        Me.Panel103.TabIndex = 1
        '
        'cmdCloseCustomerInfo
        '
        Me.cmdCloseCustomerInfo.FlatAppearance.BorderSize = 0
        Me.cmdCloseCustomerInfo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCloseCustomerInfo.Location = New System.Drawing.Point(145, 2)
        Me.cmdCloseCustomerInfo.Name = "cmdCloseCustomerInfo"
        Me.cmdCloseCustomerInfo.Size = New System.Drawing.Size(50, 34)
        Me.cmdCloseCustomerInfo.TabIndex = 195
        Me.cmdCloseCustomerInfo.Text = "Ok"
        Me.cmdCloseCustomerInfo.UseVisualStyleBackColor = True
        '
        'tlpCustomerNoteInfo
        '
        Me.tlpCustomerNoteInfo.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.tlpCustomerNoteInfo.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpCustomerNoteInfo.ColumnCount = 1
        Me.tlpCustomerNoteInfo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpCustomerNoteInfo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpCustomerNoteInfo.Controls.Add(Me.TableLayoutPanel47, 0, 0)
        Me.tlpCustomerNoteInfo.Location = New System.Drawing.Point(1487, 57)
        Me.tlpCustomerNoteInfo.Name = "tlpCustomerNoteInfo"
        Me.tlpCustomerNoteInfo.RowCount = 1
        Me.tlpCustomerNoteInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.tlpCustomerNoteInfo.Size = New System.Drawing.Size(290, 233)
        Me.tlpCustomerNoteInfo.TabIndex = 433
        Me.tlpCustomerNoteInfo.Visible = False
        '
        'TableLayoutPanel47
        '
        Me.TableLayoutPanel47.ColumnCount = 1
        Me.TableLayoutPanel47.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel47.Controls.Add(Me.Panel64, 0, 0)
        Me.TableLayoutPanel47.Controls.Add(Me.Panel61, 0, 1)
        Me.TableLayoutPanel47.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel47.Location = New System.Drawing.Point(4, 4)
        Me.TableLayoutPanel47.Name = "TableLayoutPanel47"
        Me.TableLayoutPanel47.RowCount = 2
        Me.TableLayoutPanel47.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 79.60199!))
        Me.TableLayoutPanel47.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.39801!))
        Me.TableLayoutPanel47.Size = New System.Drawing.Size(282, 225)
        Me.TableLayoutPanel47.TabIndex = 0
        '
        'Panel64
        '
        Me.Panel64.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Panel64.Controls.Add(Me.GroupBox13)
        Me.Panel64.Controls.Add(Me.txtCustomerInfoNoteOff)
        Me.Panel64.Controls.Add(Me.Label71)
        Me.Panel64.Controls.Add(Me.TableLayoutPanel34)
        Me.Panel64.Location = New System.Drawing.Point(3, 3)
        Me.Panel64.Name = "Panel64"
        Me.Panel64.Size = New System.Drawing.Size(276, 173)
        Me.Panel64.TabIndex = 0
        '
        'GroupBox13
        '
        Me.GroupBox13.Controls.Add(Me.txtNoteLastOrderNo)
        Me.GroupBox13.Controls.Add(Me.txtLastOrderInfo)
    End Sub

End Class
