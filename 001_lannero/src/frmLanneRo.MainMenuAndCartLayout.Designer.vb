Partial Class frmLanneRo
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLanneRo))
        Me.TableLayoutPanel48.Controls.Add(Me.btnSavePhones, 0, 0)
        Me.TableLayoutPanel48.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel48.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel48.Name = "TableLayoutPanel48"
        Me.TableLayoutPanel48.RowCount = 1
        Me.TableLayoutPanel48.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel48.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.TableLayoutPanel48.Size = New System.Drawing.Size(281, 38)
        Me.TableLayoutPanel48.TabIndex = 0
        '
        'btnCloseContactPhone
        '
        Me.btnCloseContactPhone.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnCloseContactPhone.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnCloseContactPhone.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCloseContactPhone.Location = New System.Drawing.Point(143, 3)
        Me.btnCloseContactPhone.Name = "btnCloseContactPhone"
        Me.btnCloseContactPhone.Size = New System.Drawing.Size(135, 32)
        Me.btnCloseContactPhone.TabIndex = 224
        Me.btnCloseContactPhone.Text = "Close"
        Me.btnCloseContactPhone.UseVisualStyleBackColor = True
        '
        'btnSavePhones
        '
        Me.btnSavePhones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnSavePhones.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnSavePhones.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSavePhones.Location = New System.Drawing.Point(3, 3)
        Me.btnSavePhones.Name = "btnSavePhones"
        Me.btnSavePhones.Size = New System.Drawing.Size(134, 32)
        Me.btnSavePhones.TabIndex = 225
        Me.btnSavePhones.Text = "Save"
        Me.btnSavePhones.UseVisualStyleBackColor = True
        '
        'tpMoreFields
        '
        Me.tpMoreFields.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.tpMoreFields.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.tpMoreFields.ColumnCount = 1
        Me.tpMoreFields.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tpMoreFields.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tpMoreFields.Controls.Add(Me.Panel21, 0, 0)
        Me.tpMoreFields.Location = New System.Drawing.Point(1409, 125)
        Me.tpMoreFields.Name = "tpMoreFields"
        Me.tpMoreFields.RowCount = 1
        Me.tpMoreFields.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.tpMoreFields.Size = New System.Drawing.Size(289, 240)
        Me.tpMoreFields.TabIndex = 213
        Me.tpMoreFields.Visible = False
        '
        'Panel21
        '
        Me.Panel21.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Panel21.Controls.Add(Me.lblCustomLabel6)
        Me.Panel21.Controls.Add(Me.txtUserdefined6)
        Me.Panel21.Controls.Add(Me.lblCustomLabel5)
        Me.Panel21.Controls.Add(Me.txtUserdefined5)
        Me.Panel21.Controls.Add(Me.lblCustomLabel4)
        Me.Panel21.Controls.Add(Me.txtUserdefined4)
        Me.Panel21.Controls.Add(Me.lblCustomLabel3)
        Me.Panel21.Controls.Add(Me.txtUserdefined3)
        Me.Panel21.Controls.Add(Me.lblCustomLabel2)
        Me.Panel21.Controls.Add(Me.txtUserdefined2)
        Me.Panel21.Controls.Add(Me.lblCustomLabel1)
        Me.Panel21.Controls.Add(Me.txtUserdefined1)
        Me.Panel21.Controls.Add(Me.btnMoreFields)
        Me.Panel21.Location = New System.Drawing.Point(6, 6)
        Me.Panel21.Name = "Panel21"
        Me.Panel21.Size = New System.Drawing.Size(277, 228)
        Me.Panel21.TabIndex = 0
        '
        'lblCustomLabel6
        '
        Me.lblCustomLabel6.AutoSize = True
        Me.lblCustomLabel6.Location = New System.Drawing.Point(6, 146)
        Me.lblCustomLabel6.Name = "lblCustomLabel6"
        Me.lblCustomLabel6.Size = New System.Drawing.Size(79, 13)
        Me.lblCustomLabel6.TabIndex = 227
        Me.lblCustomLabel6.Tag = "SNSNSNSXX.dtDcMstr45101@UsrdfndFld6"
        Me.lblCustomLabel6.Text = "User defined 6:"
        '
        'txtUserdefined6
        '
        Me.txtUserdefined6.Location = New System.Drawing.Point(9, 164)
        Me.txtUserdefined6.Name = "txtUserdefined6"
        Me.txtUserdefined6.Size = New System.Drawing.Size(258, 20)
        Me.txtUserdefined6.TabIndex = 228
        Me.txtUserdefined6.Tag = ""
        '
        'lblCustomLabel5
        '
        Me.lblCustomLabel5.AutoSize = True
        Me.lblCustomLabel5.Location = New System.Drawing.Point(6, 101)
        Me.lblCustomLabel5.Name = "lblCustomLabel5"
        Me.lblCustomLabel5.Size = New System.Drawing.Size(79, 13)
        Me.lblCustomLabel5.TabIndex = 225
        Me.lblCustomLabel5.Tag = "SNSNSNSXX.dtDcMstr45101@UsrdfndFld5"
        Me.lblCustomLabel5.Text = "User defined 5:"
        '
        'txtUserdefined5
        '
        Me.txtUserdefined5.Location = New System.Drawing.Point(9, 119)
        Me.txtUserdefined5.Name = "txtUserdefined5"
        Me.txtUserdefined5.Size = New System.Drawing.Size(258, 20)
        Me.txtUserdefined5.TabIndex = 226
        Me.txtUserdefined5.Tag = ""
        '
        'lblCustomLabel4
        '
        Me.lblCustomLabel4.AutoSize = True
        Me.lblCustomLabel4.Location = New System.Drawing.Point(139, 54)
        Me.lblCustomLabel4.Name = "lblCustomLabel4"
        Me.lblCustomLabel4.Size = New System.Drawing.Size(79, 13)
        Me.lblCustomLabel4.TabIndex = 221
        Me.lblCustomLabel4.Tag = "SNSNSNSXX.dtDcMstr45101@UsrdfndFld4"
        Me.lblCustomLabel4.Text = "User defined 4:"
        '
        'txtUserdefined4
        '
        Me.txtUserdefined4.Location = New System.Drawing.Point(142, 70)
        Me.txtUserdefined4.Name = "txtUserdefined4"
        Me.txtUserdefined4.Size = New System.Drawing.Size(125, 20)
        Me.txtUserdefined4.TabIndex = 223
        Me.txtUserdefined4.Tag = ""
        '
        'lblCustomLabel3
        '
        Me.lblCustomLabel3.AutoSize = True
        Me.lblCustomLabel3.Location = New System.Drawing.Point(3, 52)
        Me.lblCustomLabel3.Name = "lblCustomLabel3"
        Me.lblCustomLabel3.Size = New System.Drawing.Size(79, 13)
        Me.lblCustomLabel3.TabIndex = 218
        Me.lblCustomLabel3.Tag = "SNSNSNSXX.dtDcMstr45101@UsrdfndFld3"
        Me.lblCustomLabel3.Text = "User defined 3:"
        '
        'txtUserdefined3
        '
        Me.txtUserdefined3.Location = New System.Drawing.Point(6, 70)
        Me.txtUserdefined3.Name = "txtUserdefined3"
        Me.txtUserdefined3.Size = New System.Drawing.Size(125, 20)
        Me.txtUserdefined3.TabIndex = 222
        Me.txtUserdefined3.Tag = ""
        '
        'lblCustomLabel2
        '
        Me.lblCustomLabel2.AutoSize = True
        Me.lblCustomLabel2.Location = New System.Drawing.Point(139, 7)
        Me.lblCustomLabel2.Name = "lblCustomLabel2"
        Me.lblCustomLabel2.Size = New System.Drawing.Size(79, 13)
        Me.lblCustomLabel2.TabIndex = 215
        Me.lblCustomLabel2.Tag = "SNSNSNSXX.dtDcMstr45101@UsrdfndFld2"
        Me.lblCustomLabel2.Text = "User defined 2:"
        '
        'txtUserdefined2
        '
        Me.txtUserdefined2.Location = New System.Drawing.Point(142, 25)
        Me.txtUserdefined2.Name = "txtUserdefined2"
        Me.txtUserdefined2.Size = New System.Drawing.Size(125, 20)
        Me.txtUserdefined2.TabIndex = 221
        Me.txtUserdefined2.Tag = ""
        '
        'lblCustomLabel1
        '
        Me.lblCustomLabel1.AutoSize = True
        Me.lblCustomLabel1.Location = New System.Drawing.Point(3, 7)
        Me.lblCustomLabel1.Name = "lblCustomLabel1"
        Me.lblCustomLabel1.Size = New System.Drawing.Size(79, 13)
        Me.lblCustomLabel1.TabIndex = 212
        Me.lblCustomLabel1.Tag = "SNSNSNSXX.dtDcMstr45101@UsrdfndFld1"
        Me.lblCustomLabel1.Text = "User defined 1:"
        '
        'txtUserdefined1
        '
        Me.txtUserdefined1.Location = New System.Drawing.Point(6, 25)
        Me.txtUserdefined1.Name = "txtUserdefined1"
        Me.txtUserdefined1.Size = New System.Drawing.Size(125, 20)
        Me.txtUserdefined1.TabIndex = 220
        '
        'btnMoreFields
        '
        Me.btnMoreFields.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMoreFields.Location = New System.Drawing.Point(227, 205)
        Me.btnMoreFields.Name = "btnMoreFields"
        Me.btnMoreFields.Size = New System.Drawing.Size(50, 18)
        Me.btnMoreFields.TabIndex = 224
        Me.btnMoreFields.Text = "Close"
        Me.btnMoreFields.UseVisualStyleBackColor = True
        '
        'tlpCallDispositions
        '
        Me.tlpCallDispositions.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.tlpCallDispositions.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.tlpCallDispositions.ColumnCount = 1
        Me.tlpCallDispositions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpCallDispositions.Controls.Add(Me.Panel23, 0, 0)
        Me.tlpCallDispositions.Controls.Add(Me.Panel94, 0, 1)
        Me.tlpCallDispositions.Location = New System.Drawing.Point(1625, 135)
        Me.tlpCallDispositions.Name = "tlpCallDispositions"
        Me.tlpCallDispositions.RowCount = 2
        Me.tlpCallDispositions.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpCallDispositions.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 43.0!))
        Me.tlpCallDispositions.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 210.0!))
        Me.tlpCallDispositions.Size = New System.Drawing.Size(208, 256)
        Me.tlpCallDispositions.TabIndex = 214
        Me.tlpCallDispositions.Visible = False
        '
        'Panel23
        '
        Me.Panel23.Controls.Add(Me.lstCallDisposition)
        Me.Panel23.Controls.Add(Me.Panel24)
        Me.Panel23.Location = New System.Drawing.Point(6, 6)
        Me.Panel23.Name = "Panel23"
        Me.Panel23.Size = New System.Drawing.Size(196, 198)
        Me.Panel23.TabIndex = 0
        '
        'lstCallDisposition
        '
        Me.lstCallDisposition.FormattingEnabled = True
        Me.lstCallDisposition.IntegralHeight = False
        Me.lstCallDisposition.Location = New System.Drawing.Point(0, 25)
        Me.lstCallDisposition.Name = "lstCallDisposition"
        Me.lstCallDisposition.Size = New System.Drawing.Size(193, 172)
        Me.lstCallDisposition.TabIndex = 206
        '
        'Panel24
        '
        Me.Panel24.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Panel24.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel24.Controls.Add(Me.Label50)
        Me.Panel24.Location = New System.Drawing.Point(0, 3)
        Me.Panel24.Name = "Panel24"
        Me.Panel24.Size = New System.Drawing.Size(196, 22)
        Me.Panel24.TabIndex = 205
        '
        'Label50
        '
        Me.Label50.BackColor = System.Drawing.Color.Transparent
        Me.Label50.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label50.Location = New System.Drawing.Point(0, 2)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(128, 14)
        Me.Label50.TabIndex = 0
        Me.Label50.Text = "Call Disposition :"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel94
        '
        Me.Panel94.BackColor = System.Drawing.Color.LightBlue
        Me.Panel94.Controls.Add(Me.btnCloseDisposition)
        Me.Panel94.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel94.Location = New System.Drawing.Point(6, 213)
        Me.Panel94.Name = "Panel94"
        Me.Panel94.Size = New System.Drawing.Size(196, 37)
        Me.Panel94.TabIndex = 1
        '
        'btnCloseDisposition
        '
        Me.btnCloseDisposition.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnCloseDisposition.FlatAppearance.BorderSize = 0
        Me.btnCloseDisposition.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCloseDisposition.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCloseDisposition.Location = New System.Drawing.Point(0, 0)
        Me.btnCloseDisposition.Name = "btnCloseDisposition"
        Me.btnCloseDisposition.Size = New System.Drawing.Size(196, 37)
        Me.btnCloseDisposition.TabIndex = 225
        Me.btnCloseDisposition.Text = "Ok"
        Me.btnCloseDisposition.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'Timer2
        '
        Me.Timer2.Interval = 1000
        '
        'TimerQuery
        '
        Me.TimerQuery.Interval = 500
        '
        'vsuao
        '
        Me.vsuao.Enabled = True
        Me.vsuao.Location = New System.Drawing.Point(1555, 205)
        Me.vsuao.Name = "vsuao"
        Me.vsuao.OcxState = CType(resources.GetObject("vsuao.OcxState"), System.Windows.Forms.AxHost.State)
        Me.vsuao.Size = New System.Drawing.Size(20, 20)
        Me.vsuao.TabIndex = 187
        '
        'TimerKeepAliveAgent
        '
        Me.TimerKeepAliveAgent.Interval = 800
        '
        'tstbtnAddimg
        '
        Me.tstbtnAddimg.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.tstbtnAddimg.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tstbtnAddimg.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tstbtnAddimg.Name = "tstbtnAddimg"
        Me.tstbtnAddimg.Size = New System.Drawing.Size(23, 19)
        Me.tstbtnAddimg.Text = "ToolStripButton1"
        Me.tstbtnAddimg.ToolTipText = "Add picture"
        '
        'GroupBox9
        '
        Me.GroupBox9.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox9.Controls.Add(Me.DataGridView1)
        Me.GroupBox9.Controls.Add(Me.Panel25)
        Me.GroupBox9.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox9.Location = New System.Drawing.Point(1, 3)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox9.Size = New System.Drawing.Size(283, 267)
        Me.GroupBox9.TabIndex = 121
        Me.GroupBox9.TabStop = False
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.BackgroundColor = System.Drawing.SystemColors.Window
        Me.DataGridView1.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn6, Me.DataGridViewTextBoxColumn7, Me.DataGridViewTextBoxColumn8, Me.DataGridViewTextBoxColumn9, Me.DataGridViewTextBoxColumn10})
        Me.DataGridView1.Location = New System.Drawing.Point(3, 28)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(280, 233)
        Me.DataGridView1.TabIndex = 48
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.HeaderText = "Phone"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.Width = 80
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.HeaderText = "Name"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.Width = 120
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.HeaderText = "Type"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.Width = 50
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.HeaderText = "Date"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        '
        'DataGridViewTextBoxColumn10
        '
        Me.DataGridViewTextBoxColumn10.HeaderText = "Path"
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        Me.DataGridViewTextBoxColumn10.Visible = False
        '
        'Panel25
        '
        Me.Panel25.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel25.Controls.Add(Me.Button1)
        Me.Panel25.Controls.Add(Me.Label1)
        Me.Panel25.Location = New System.Drawing.Point(1, 2)
        Me.Panel25.Name = "Panel25"
        Me.Panel25.Size = New System.Drawing.Size(281, 25)
        Me.Panel25.TabIndex = 47
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(256, 2)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(22, 23)
        Me.Button1.TabIndex = 374
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(2, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(244, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Call History"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tbpMicSound
        '
        Me.tbpMicSound.BackColor = System.Drawing.SystemColors.Control
        Me.tbpMicSound.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.tbpMicSound.ColumnCount = 1
        Me.tbpMicSound.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tbpMicSound.Controls.Add(Me.Panel27, 0, 0)
        Me.tbpMicSound.Location = New System.Drawing.Point(1626, 583)
        Me.tbpMicSound.Name = "tbpMicSound"
        Me.tbpMicSound.RowCount = 1
        Me.tbpMicSound.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tbpMicSound.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 166.0!))
        Me.tbpMicSound.Size = New System.Drawing.Size(89, 169)
        Me.tbpMicSound.TabIndex = 215
        Me.tbpMicSound.Visible = False
        '
        'Panel27
        '
        Me.Panel27.Controls.Add(Me.tbMicphone)
        Me.Panel27.Controls.Add(Me.Panel28)
        Me.Panel27.Controls.Add(Me.Label52)
        Me.Panel27.Location = New System.Drawing.Point(6, 6)
        Me.Panel27.Name = "Panel27"
        Me.Panel27.Size = New System.Drawing.Size(77, 157)
        Me.Panel27.TabIndex = 0
        '
        'tbMicphone
        '
        Me.tbMicphone.AutoSize = False
        Me.tbMicphone.BackColor = System.Drawing.SystemColors.Control
        Me.tbMicphone.Location = New System.Drawing.Point(22, 48)
        Me.tbMicphone.Name = "tbMicphone"
        Me.tbMicphone.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.tbMicphone.Size = New System.Drawing.Size(42, 98)
        Me.tbMicphone.TabIndex = 206
        Me.tbMicphone.TickStyle = System.Windows.Forms.TickStyle.Both
        '
        'Panel28
        '
        Me.Panel28.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel28.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel28.Controls.Add(Me.cmdCloseMic)
        Me.Panel28.Controls.Add(Me.Label44)
        Me.Panel28.Location = New System.Drawing.Point(0, 3)
        Me.Panel28.Name = "Panel28"
        Me.Panel28.Size = New System.Drawing.Size(77, 22)
        Me.Panel28.TabIndex = 205
        '
        'cmdCloseMic
        '
        Me.cmdCloseMic.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCloseMic.Location = New System.Drawing.Point(59, 2)
        Me.cmdCloseMic.Name = "cmdCloseMic"
        Me.cmdCloseMic.Size = New System.Drawing.Size(17, 18)
        Me.cmdCloseMic.TabIndex = 226
        Me.cmdCloseMic.Text = "X"
        Me.cmdCloseMic.UseVisualStyleBackColor = True
        '
        'Label44
        '
        Me.Label44.BackColor = System.Drawing.Color.Transparent
        Me.Label44.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label44.Location = New System.Drawing.Point(2, 2)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(57, 14)
        Me.Label44.TabIndex = 0
        Me.Label44.Text = "Volume"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label52
        '
        Me.Label52.BackColor = System.Drawing.Color.Transparent
        Me.Label52.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label52.Location = New System.Drawing.Point(9, 31)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(52, 15)
        Me.Label52.TabIndex = 204
        Me.Label52.Text = "Mic"
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tlpSetNewLabel
        '
        Me.tlpSetNewLabel.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.tlpSetNewLabel.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpSetNewLabel.ColumnCount = 1
        Me.tlpSetNewLabel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpSetNewLabel.Controls.Add(Me.Panel31, 0, 0)
        Me.tlpSetNewLabel.Controls.Add(Me.Panel110, 0, 1)
        Me.tlpSetNewLabel.Location = New System.Drawing.Point(309, 1382)
        Me.tlpSetNewLabel.Name = "tlpSetNewLabel"
        Me.tlpSetNewLabel.RowCount = 2
        Me.tlpSetNewLabel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpSetNewLabel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 42.0!))
        Me.tlpSetNewLabel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 210.0!))
        Me.tlpSetNewLabel.Size = New System.Drawing.Size(179, 213)
        Me.tlpSetNewLabel.TabIndex = 217
        Me.tlpSetNewLabel.Visible = False
        '
        'Panel31
        '
        Me.Panel31.Controls.Add(Me.txtCustomNewLabel)
        Me.Panel31.Controls.Add(Me.txtCustomLabel)
        Me.Panel31.Controls.Add(Me.Panel32)
        Me.Panel31.Controls.Add(Me.Label54)
        Me.Panel31.Controls.Add(Me.Label55)
        Me.Panel31.Location = New System.Drawing.Point(4, 4)
        Me.Panel31.Name = "Panel31"
        Me.Panel31.Size = New System.Drawing.Size(171, 162)
        Me.Panel31.TabIndex = 0
        '
        'txtCustomNewLabel
        '
        Me.txtCustomNewLabel.Location = New System.Drawing.Point(4, 123)
        Me.txtCustomNewLabel.Name = "txtCustomNewLabel"
        Me.txtCustomNewLabel.Size = New System.Drawing.Size(160, 20)
        Me.txtCustomNewLabel.TabIndex = 230
        '
        'txtCustomLabel
        '
        Me.txtCustomLabel.Enabled = False
        Me.txtCustomLabel.Location = New System.Drawing.Point(4, 68)
        Me.txtCustomLabel.Name = "txtCustomLabel"
        Me.txtCustomLabel.Size = New System.Drawing.Size(160, 20)
        Me.txtCustomLabel.TabIndex = 229
        '
        'Panel32
        '
        Me.Panel32.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Panel32.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel32.Controls.Add(Me.Label53)
        Me.Panel32.Location = New System.Drawing.Point(0, 3)
        Me.Panel32.Name = "Panel32"
        Me.Panel32.Size = New System.Drawing.Size(164, 22)
        Me.Panel32.TabIndex = 205
        '
        'Label53
        '
        Me.Label53.BackColor = System.Drawing.Color.Transparent
        Me.Label53.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label53.Location = New System.Drawing.Point(2, 2)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(162, 17)
        Me.Label53.TabIndex = 0
        Me.Label53.Text = "Custom Label"
        Me.Label53.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label54
        '
        Me.Label54.BackColor = System.Drawing.Color.Transparent
        Me.Label54.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label54.Location = New System.Drawing.Point(4, 103)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(136, 15)
        Me.Label54.TabIndex = 204
        Me.Label54.Text = "New Label:"
        Me.Label54.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label55
        '
        Me.Label55.BackColor = System.Drawing.Color.Transparent
        Me.Label55.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label55.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label55.Location = New System.Drawing.Point(4, 47)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(133, 15)
        Me.Label55.TabIndex = 200
        Me.Label55.Text = "Current Label:"
        Me.Label55.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel110
        '
        Me.Panel110.BackColor = System.Drawing.Color.LightBlue
        Me.Panel110.Controls.Add(Me.btnSaveNewLabel)
        Me.Panel110.Controls.Add(Me.btnCancelNewLabel)
        Me.Panel110.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel110.Location = New System.Drawing.Point(4, 173)
        Me.Panel110.Name = "Panel110"
        Me.Panel110.Size = New System.Drawing.Size(171, 36)
        Me.Panel110.TabIndex = 1
        '
        'btnSaveNewLabel
        '
        Me.btnSaveNewLabel.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnSaveNewLabel.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSaveNewLabel.Location = New System.Drawing.Point(34, 4)
        Me.btnSaveNewLabel.Name = "btnSaveNewLabel"
        Me.btnSaveNewLabel.Size = New System.Drawing.Size(50, 28)
        Me.btnSaveNewLabel.TabIndex = 232
        Me.btnSaveNewLabel.Text = "Save"
        Me.btnSaveNewLabel.UseVisualStyleBackColor = True
        '
        'btnCancelNewLabel
        '
        Me.btnCancelNewLabel.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnCancelNewLabel.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancelNewLabel.Location = New System.Drawing.Point(87, 4)
        Me.btnCancelNewLabel.Name = "btnCancelNewLabel"
        Me.btnCancelNewLabel.Size = New System.Drawing.Size(50, 28)
        Me.btnCancelNewLabel.TabIndex = 231
        Me.btnCancelNewLabel.Text = "Cancel"
        Me.btnCancelNewLabel.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.CMSToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1348, 24)
        Me.MenuStrip1.TabIndex = 218
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tstbtnMnuExit})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'tstbtnMnuExit
        '
        Me.tstbtnMnuExit.Name = "tstbtnMnuExit"
        Me.tstbtnMnuExit.Size = New System.Drawing.Size(93, 22)
        Me.tstbtnMnuExit.Text = "&Exit"
        '
        'CMSToolStripMenuItem
        '
        Me.CMSToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tstmnuRegister, Me.tstmnuSipAccount, Me.tstmnuSendPassword, Me.tstmnuShowLastNumber, Me.GoBreakToolStripMenuItem, Me.FeaturesAndFunctionsToolStripMenuItem, Me.SelectToolStripMenuItem})
        Me.CMSToolStripMenuItem.Name = "CMSToolStripMenuItem"
        Me.CMSToolStripMenuItem.Size = New System.Drawing.Size(85, 20)
        Me.CMSToolStripMenuItem.Text = "&LanneRo"
        '
        'tstmnuRegister
        '
        Me.tstmnuRegister.Name = "tstmnuRegister"
        Me.tstmnuRegister.Size = New System.Drawing.Size(242, 22)
        Me.tstmnuRegister.Text = "Register"
        '
        'tstmnuSipAccount
        '
        Me.tstmnuSipAccount.Name = "tstmnuSipAccount"
        Me.tstmnuSipAccount.Size = New System.Drawing.Size(242, 22)
        Me.tstmnuSipAccount.Text = "SIP Acount"
        '
        'tstmnuSendPassword
        '
        Me.tstmnuSendPassword.Name = "tstmnuSendPassword"
        Me.tstmnuSendPassword.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.tstmnuSendPassword.Size = New System.Drawing.Size(242, 22)
        Me.tstmnuSendPassword.Text = "Send Password"
        '
        'tstmnuShowLastNumber
        '
        Me.tstmnuShowLastNumber.Name = "tstmnuShowLastNumber"
        Me.tstmnuShowLastNumber.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.tstmnuShowLastNumber.Size = New System.Drawing.Size(242, 22)
        Me.tstmnuShowLastNumber.Text = "Show Last Number"
        '
        'GoBreakToolStripMenuItem
        '
        Me.GoBreakToolStripMenuItem.Name = "GoBreakToolStripMenuItem"
        Me.GoBreakToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F8
        Me.GoBreakToolStripMenuItem.Size = New System.Drawing.Size(242, 22)
        Me.GoBreakToolStripMenuItem.Text = "Go Break"
        '
        'FeaturesAndFunctionsToolStripMenuItem
        '
        Me.FeaturesAndFunctionsToolStripMenuItem.Name = "FeaturesAndFunctionsToolStripMenuItem"
        Me.FeaturesAndFunctionsToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F5), System.Windows.Forms.Keys)
        Me.FeaturesAndFunctionsToolStripMenuItem.Size = New System.Drawing.Size(242, 22)
        Me.FeaturesAndFunctionsToolStripMenuItem.Text = "Features and Functions"
        Me.FeaturesAndFunctionsToolStripMenuItem.Visible = False
        '
        'SelectToolStripMenuItem
        '
        Me.SelectToolStripMenuItem.Name = "SelectToolStripMenuItem"
        Me.SelectToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F11
        Me.SelectToolStripMenuItem.Size = New System.Drawing.Size(242, 22)
        Me.SelectToolStripMenuItem.Text = "Select Company"
        Me.SelectToolStripMenuItem.Visible = False
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tstmnuHelpAbout})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "&Help"
        '
        'tstmnuHelpAbout
        '
        Me.tstmnuHelpAbout.Name = "tstmnuHelpAbout"
        Me.tstmnuHelpAbout.Size = New System.Drawing.Size(107, 22)
        Me.tstmnuHelpAbout.Text = "&About"
        '
        'Panel8Promotions
        '
        Me.Panel8Promotions.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel8Promotions.Controls.Add(Me.TableLayoutPanel3)
        Me.Panel8Promotions.Location = New System.Drawing.Point(3, 2)
        Me.Panel8Promotions.Name = "Panel8Promotions"
        Me.Panel8Promotions.Size = New System.Drawing.Size(619, 258)
        Me.Panel8Promotions.TabIndex = 219
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.TableLayoutPanel3.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetPartial
        Me.TableLayoutPanel3.ColumnCount = 1
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.GroupBoxBasePromo, 0, 0)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(3, 1)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(609, 254)
        Me.TableLayoutPanel3.TabIndex = 172
        '
        'GroupBoxBasePromo
        '
        Me.GroupBoxBasePromo.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBoxBasePromo.Controls.Add(Me.Panel56)
        Me.GroupBoxBasePromo.Controls.Add(Me.Panel26)
        Me.GroupBoxBasePromo.Controls.Add(Me.Panel12)
        Me.GroupBoxBasePromo.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBoxBasePromo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBoxBasePromo.Location = New System.Drawing.Point(6, 6)
        Me.GroupBoxBasePromo.Name = "GroupBoxBasePromo"
        Me.GroupBoxBasePromo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBoxBasePromo.Size = New System.Drawing.Size(597, 242)
        Me.GroupBoxBasePromo.TabIndex = 118
        Me.GroupBoxBasePromo.TabStop = False
        '
        'Panel56
        '
        Me.Panel56.BackgroundImage = CType(resources.GetObject("Panel56.BackgroundImage"), System.Drawing.Image)
        Me.Panel56.Controls.Add(Me.btnAddProdImage)
        Me.Panel56.Controls.Add(Me.btnForwardImage)
        Me.Panel56.Controls.Add(Me.btnBackImage)
        Me.Panel56.Controls.Add(Me.lblMarquee1)
        Me.Panel56.Location = New System.Drawing.Point(1, 213)
        Me.Panel56.Name = "Panel56"
        Me.Panel56.Size = New System.Drawing.Size(596, 29)
        Me.Panel56.TabIndex = 49
        '
        'btnAddProdImage
        '
        Me.btnAddProdImage.BackColor = System.Drawing.Color.Transparent
        Me.btnAddProdImage.BackgroundImage = CType(resources.GetObject("btnAddProdImage.BackgroundImage"), System.Drawing.Image)
        Me.btnAddProdImage.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnAddProdImage.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnAddProdImage.FlatAppearance.BorderSize = 0
        Me.btnAddProdImage.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAddProdImage.Location = New System.Drawing.Point(535, 6)
        Me.btnAddProdImage.Name = "btnAddProdImage"
        Me.btnAddProdImage.Size = New System.Drawing.Size(19, 18)
        Me.btnAddProdImage.TabIndex = 407
        Me.btnAddProdImage.Tag = "AddProdImage"
        Me.btnAddProdImage.UseVisualStyleBackColor = False
        '
        'btnForwardImage
        '
        Me.btnForwardImage.BackColor = System.Drawing.Color.Transparent
        Me.btnForwardImage.BackgroundImage = CType(resources.GetObject("btnForwardImage.BackgroundImage"), System.Drawing.Image)
        Me.btnForwardImage.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnForwardImage.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnForwardImage.FlatAppearance.BorderSize = 0
        Me.btnForwardImage.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnForwardImage.Location = New System.Drawing.Point(556, 6)
        Me.btnForwardImage.Name = "btnForwardImage"
        Me.btnForwardImage.Size = New System.Drawing.Size(20, 20)
        Me.btnForwardImage.TabIndex = 406
        Me.btnForwardImage.Tag = "ForwardImage"
        Me.btnForwardImage.UseVisualStyleBackColor = False
        '
        'btnBackImage
        '
        Me.btnBackImage.BackColor = System.Drawing.Color.Transparent
        Me.btnBackImage.BackgroundImage = CType(resources.GetObject("btnBackImage.BackgroundImage"), System.Drawing.Image)
        Me.btnBackImage.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnBackImage.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnBackImage.FlatAppearance.BorderSize = 0
        Me.btnBackImage.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBackImage.Location = New System.Drawing.Point(511, 6)
        Me.btnBackImage.Name = "btnBackImage"
        Me.btnBackImage.Size = New System.Drawing.Size(20, 20)
        Me.btnBackImage.TabIndex = 405
        Me.btnBackImage.Tag = "BackImage"
        Me.btnBackImage.UseVisualStyleBackColor = False
        '
        'lblMarquee1
        '
        Me.lblMarquee1.BackColor = System.Drawing.Color.Transparent
        Me.lblMarquee1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMarquee1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMarquee1.Location = New System.Drawing.Point(3, 2)
        Me.lblMarquee1.Name = "lblMarquee1"
        Me.lblMarquee1.Size = New System.Drawing.Size(307, 24)
        Me.lblMarquee1.TabIndex = 1
        Me.lblMarquee1.Text = "El tiempo de entrega es de 30 minutos"
        Me.lblMarquee1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel26
        '
        Me.Panel26.BackColor = System.Drawing.SystemColors.Window
        Me.Panel26.Controls.Add(Me.imgPictOffers)
        Me.Panel26.Location = New System.Drawing.Point(3, 40)
        Me.Panel26.Name = "Panel26"
        Me.Panel26.Size = New System.Drawing.Size(594, 169)
        Me.Panel26.TabIndex = 48
        '
        'imgPictOffers
        '
        Me.imgPictOffers.Location = New System.Drawing.Point(2, 0)
        Me.imgPictOffers.Name = "imgPictOffers"
        Me.imgPictOffers.Size = New System.Drawing.Size(592, 167)
        Me.imgPictOffers.TabIndex = 0
        Me.imgPictOffers.TabStop = False
        '
        'Panel12
        '
        Me.Panel12.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel12.BackgroundImage = CType(resources.GetObject("Panel12.BackgroundImage"), System.Drawing.Image)
        Me.Panel12.Controls.Add(Me.lblShowContainer)
        Me.Panel12.Location = New System.Drawing.Point(1, 8)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(596, 29)
        Me.Panel12.TabIndex = 47
        '
        'lblShowContainer
        '
        Me.lblShowContainer.BackColor = System.Drawing.Color.Transparent
        Me.lblShowContainer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblShowContainer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblShowContainer.Location = New System.Drawing.Point(15, 3)
        Me.lblShowContainer.Name = "lblShowContainer"
        Me.lblShowContainer.Size = New System.Drawing.Size(575, 24)
        Me.lblShowContainer.TabIndex = 0
        Me.lblShowContainer.Text = "Promotions"
        Me.lblShowContainer.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PanelOdetails
        '
        Me.PanelOdetails.Controls.Add(Me.ctToolBarImport)
        Me.PanelOdetails.Controls.Add(Me.Panel36)
        Me.PanelOdetails.Controls.Add(Me.grdShoppingCar)
        Me.PanelOdetails.Location = New System.Drawing.Point(3, 3)
        Me.PanelOdetails.Name = "PanelOdetails"
        Me.PanelOdetails.Size = New System.Drawing.Size(353, 506)
        Me.PanelOdetails.TabIndex = 400
        '
        'ctToolBarImport
        '
        Me.ctToolBarImport.AutoSize = False
        Me.ctToolBarImport.BackColor = System.Drawing.Color.LightBlue
        Me.ctToolBarImport.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ctToolBarImport.CanOverflow = False
        Me.ctToolBarImport.Dock = System.Windows.Forms.DockStyle.None
        Me.ctToolBarImport.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tstbtnNew, Me.ToolStripSeparator11, Me.tstbtnCancel, Me.ToolStripSeparator17, Me.tstbtnSend, Me.ToolStripSeparator18, Me.tstbtnCut})
        Me.ctToolBarImport.Location = New System.Drawing.Point(3, 40)
        Me.ctToolBarImport.Name = "ctToolBarImport"
        Me.ctToolBarImport.Size = New System.Drawing.Size(427, 33)
        Me.ctToolBarImport.TabIndex = 412
        '
        'tstbtnNew
        '
        Me.tstbtnNew.Image = CType(resources.GetObject("tstbtnNew.Image"), System.Drawing.Image)
        Me.tstbtnNew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tstbtnNew.Name = "tstbtnNew"
        Me.tstbtnNew.Size = New System.Drawing.Size(51, 30)
        Me.tstbtnNew.Text = "New"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(6, 33)
        '
        'tstbtnCancel
        '
        Me.tstbtnCancel.Image = CType(resources.GetObject("tstbtnCancel.Image"), System.Drawing.Image)
        Me.tstbtnCancel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tstbtnCancel.Name = "tstbtnCancel"
        Me.tstbtnCancel.Size = New System.Drawing.Size(63, 30)
        Me.tstbtnCancel.Text = "Cancel"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(6, 33)
        '
        'tstbtnSend
        '
        Me.tstbtnSend.Image = CType(resources.GetObject("tstbtnSend.Image"), System.Drawing.Image)
        Me.tstbtnSend.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tstbtnSend.Name = "tstbtnSend"
        Me.tstbtnSend.Size = New System.Drawing.Size(53, 30)
        Me.tstbtnSend.Text = "Send"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(6, 33)
        '
        'tstbtnCut
        '
        Me.tstbtnCut.Image = CType(resources.GetObject("tstbtnCut.Image"), System.Drawing.Image)
        Me.tstbtnCut.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tstbtnCut.Name = "tstbtnCut"
        Me.tstbtnCut.Size = New System.Drawing.Size(46, 30)
        Me.tstbtnCut.Text = "Cut"
        '
        'Panel36
        '
        Me.Panel36.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel36.BackgroundImage = CType(resources.GetObject("Panel36.BackgroundImage"), System.Drawing.Image)
        Me.Panel36.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel36.Controls.Add(Me.lblExpandDetails)
        Me.Panel36.Controls.Add(Me.Label93)
        Me.Panel36.Controls.Add(Me.Label89)
        Me.Panel36.Controls.Add(Me.PictureBox5)
        Me.Panel36.Location = New System.Drawing.Point(3, 2)
        Me.Panel36.Name = "Panel36"
        Me.Panel36.Size = New System.Drawing.Size(427, 35)
        Me.Panel36.TabIndex = 400
        '
        'lblExpandDetails
        '
        Me.lblExpandDetails.AutoSize = True
        Me.lblExpandDetails.BackColor = System.Drawing.Color.Transparent
        Me.lblExpandDetails.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExpandDetails.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblExpandDetails.Image = CType(resources.GetObject("lblExpandDetails.Image"), System.Drawing.Image)
        Me.lblExpandDetails.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblExpandDetails.Location = New System.Drawing.Point(2, 10)
        Me.lblExpandDetails.Name = "lblExpandDetails"
        Me.lblExpandDetails.Size = New System.Drawing.Size(15, 13)
        Me.lblExpandDetails.TabIndex = 195
        Me.lblExpandDetails.Text = "  "
        Me.lblExpandDetails.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label93
        '
        Me.Label93.AutoSize = True
        Me.Label93.BackColor = System.Drawing.Color.Transparent
        Me.Label93.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label93.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label93.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label93.Location = New System.Drawing.Point(16, 10)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(51, 13)
        Me.Label93.TabIndex = 230
        Me.Label93.Text = "Details:"
        Me.Label93.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label89
        '
        Me.Label89.AutoSize = True
        Me.Label89.BackColor = System.Drawing.Color.Transparent
        Me.Label89.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label89.Location = New System.Drawing.Point(204, 7)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(0, 13)
        Me.Label89.TabIndex = 196
        '
        'PictureBox5
        '
        Me.PictureBox5.BackgroundImage = CType(resources.GetObject("PictureBox5.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox5.Location = New System.Drawing.Point(-3, 31)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(380, 4)
        Me.PictureBox5.TabIndex = 229
        Me.PictureBox5.TabStop = False
        '
        'grdShoppingCar
        '
        Me.grdShoppingCar.AllowUserToAddRows = False
        Me.grdShoppingCar.AllowUserToResizeColumns = False
        Me.grdShoppingCar.AllowUserToResizeRows = False
        Me.grdShoppingCar.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdShoppingCar.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.grdShoppingCar.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdShoppingCar.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Username, Me.Size, Me.Status, Me.TalkingTo, Me.Ext, Me.Tax, Me.ItemID, Me.ItemSizeID, Me.StoreID, Me.StoreName, Me.ItemCost, Me.FreeShippingIncluded, Me.TaxPayment, Me.TaxIncluded, Me.PriceMode, Me.ProductNote, Me.ItemType, Me.DescriptionWebSite, Me.ModType, Me.ModGrp, Me.ItemNumber, Me.ModQty, Me.RowItemNo, Me.GrpCodeId, Me.GroupOfGroup, Me.KeyOpt, Me.DetailModOfMod, Me.RelModDocId, Me.RelModModID, Me.ItemIDPx, Me.ParentID, Me.AnswerID, Me.AnswerPrice, Me.ForcedAnswer, Me.ComboItemID, Me.Column1ComboItmType, Me.ComboMealGroupId, Me.ComboMealObject, Me.ComboMealInf1, Me.Column1ComboGroupItemDef, Me.Img, Me.RndDiscountID, Me.UserDef1})
        Me.grdShoppingCar.Location = New System.Drawing.Point(3, 73)
        Me.grdShoppingCar.MultiSelect = False
        Me.grdShoppingCar.Name = "grdShoppingCar"
        Me.grdShoppingCar.RowHeadersVisible = False
        Me.grdShoppingCar.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdShoppingCar.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdShoppingCar.Size = New System.Drawing.Size(350, 431)
        Me.grdShoppingCar.TabIndex = 2
        '
        'GroupBox16
        '
        Me.GroupBox16.BackColor = System.Drawing.SystemColors.Window
        Me.GroupBox16.Controls.Add(Me.btnChanceProduct)
        Me.GroupBox16.Controls.Add(Me.txtOrderGranTotal)
        Me.GroupBox16.Controls.Add(Me.Label82)
        Me.GroupBox16.Controls.Add(Me.Label66)
        Me.GroupBox16.Controls.Add(Me.txtOrderGranSubTotal)
        Me.GroupBox16.Controls.Add(Me.Label64)
        Me.GroupBox16.Controls.Add(Me.txtOrderGranTotalTax)
        Me.GroupBox16.Controls.Add(Me.Label65)
        Me.GroupBox16.Controls.Add(Me.txtOtherCharges1)
        Me.GroupBox16.Controls.Add(Me.txtOtherCharges0)
        Me.GroupBox16.Controls.Add(Me.txtOtherCharges2)
        Me.GroupBox16.Location = New System.Drawing.Point(3, 515)
        Me.GroupBox16.Name = "GroupBox16"
        Me.GroupBox16.Size = New System.Drawing.Size(353, 64)
        Me.GroupBox16.TabIndex = 226
        Me.GroupBox16.TabStop = False
        '
        'btnChanceProduct
        '
        Me.btnChanceProduct.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnChanceProduct.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnChanceProduct.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnChanceProduct.Location = New System.Drawing.Point(319, 14)
        Me.btnChanceProduct.Name = "btnChanceProduct"
        Me.btnChanceProduct.Size = New System.Drawing.Size(18, 18)
        Me.btnChanceProduct.TabIndex = 384
        Me.btnChanceProduct.Text = "+"
        Me.btnChanceProduct.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnChanceProduct.UseVisualStyleBackColor = True
        Me.btnChanceProduct.Visible = False
        '
        'txtOrderGranTotal
        '
        Me.txtOrderGranTotal.Location = New System.Drawing.Point(256, 35)
        Me.txtOrderGranTotal.Name = "txtOrderGranTotal"
        Me.txtOrderGranTotal.Size = New System.Drawing.Size(82, 20)
        Me.txtOrderGranTotal.TabIndex = 219
        Me.txtOrderGranTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label82
        '
        Me.Label82.AutoSize = True
        Me.Label82.Location = New System.Drawing.Point(253, 20)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(57, 13)
        Me.Label82.TabIndex = 218
        Me.Label82.Text = "Total Due:"
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Location = New System.Drawing.Point(3, 19)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(53, 13)
        Me.Label66.TabIndex = 217
        Me.Label66.Text = "SubTotal:"
        '
        'txtOrderGranSubTotal
        '
        Me.txtOrderGranSubTotal.Location = New System.Drawing.Point(6, 35)
        Me.txtOrderGranSubTotal.Name = "txtOrderGranSubTotal"
        Me.txtOrderGranSubTotal.Size = New System.Drawing.Size(82, 20)
        Me.txtOrderGranSubTotal.TabIndex = 216
        Me.txtOrderGranSubTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Location = New System.Drawing.Point(88, 19)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(28, 13)
        Me.Label64.TabIndex = 213
        Me.Label64.Text = "Tax:"
        '
        'txtOrderGranTotalTax
        '
        Me.txtOrderGranTotalTax.Location = New System.Drawing.Point(91, 35)
        Me.txtOrderGranTotalTax.Name = "txtOrderGranTotalTax"
        Me.txtOrderGranTotalTax.Size = New System.Drawing.Size(79, 20)
        Me.txtOrderGranTotalTax.TabIndex = 212
        Me.txtOrderGranTotalTax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Location = New System.Drawing.Point(170, 19)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(52, 13)
        Me.Label65.TabIndex = 211
        Me.Label65.Text = "Discount:"
        '
        'txtOtherCharges1
        '
        Me.txtOtherCharges1.Location = New System.Drawing.Point(173, 35)
        Me.txtOtherCharges1.Name = "txtOtherCharges1"
        Me.txtOtherCharges1.Size = New System.Drawing.Size(78, 20)
        Me.txtOtherCharges1.TabIndex = 385
        Me.txtOtherCharges1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtOtherCharges0
        '
        Me.txtOtherCharges0.Location = New System.Drawing.Point(173, 35)
        Me.txtOtherCharges0.Name = "txtOtherCharges0"
        Me.txtOtherCharges0.Size = New System.Drawing.Size(78, 20)
        Me.txtOtherCharges0.TabIndex = 214
        '
        'txtOtherCharges2
        '
        Me.txtOtherCharges2.Location = New System.Drawing.Point(174, 34)
        Me.txtOtherCharges2.Name = "txtOtherCharges2"
        Me.txtOtherCharges2.Size = New System.Drawing.Size(78, 20)
        Me.txtOtherCharges2.TabIndex = 386
        '
        'btnDiscountList
        '
        Me.btnDiscountList.BackColor = System.Drawing.Color.LightBlue
        Me.btnDiscountList.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnDiscountList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnDiscountList.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnDiscountList.FlatAppearance.BorderSize = 0
        Me.btnDiscountList.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDiscountList.Location = New System.Drawing.Point(3, 3)
        Me.btnDiscountList.Name = "btnDiscountList"
        Me.btnDiscountList.Size = New System.Drawing.Size(167, 23)
        Me.btnDiscountList.TabIndex = 383
        Me.btnDiscountList.Text = "Coupon/Discount"
        Me.btnDiscountList.UseVisualStyleBackColor = False
        '
        'chkSendSMS
        '
        Me.chkSendSMS.AutoSize = True
        Me.chkSendSMS.Location = New System.Drawing.Point(8, 28)
        Me.chkSendSMS.Name = "chkSendSMS"
        Me.chkSendSMS.Size = New System.Drawing.Size(105, 17)
        Me.chkSendSMS.TabIndex = 735
        Me.chkSendSMS.Tag = "SNSNSNSXX.dtDcSrcN45101@"
        Me.chkSendSMS.Text = "Enabled/Disable"
        Me.chkSendSMS.UseVisualStyleBackColor = True
        '
        'txtCustomerProfileInf57CmpnyRnc
        '
        Me.txtCustomerProfileInf57CmpnyRnc.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCustomerProfileInf57CmpnyRnc.Location = New System.Drawing.Point(6, 6)
        Me.txtCustomerProfileInf57CmpnyRnc.Multiline = True
        Me.txtCustomerProfileInf57CmpnyRnc.Name = "txtCustomerProfileInf57CmpnyRnc"
        Me.txtCustomerProfileInf57CmpnyRnc.Size = New System.Drawing.Size(254, 20)
        Me.txtCustomerProfileInf57CmpnyRnc.TabIndex = 338
        '
        'PanelData
        '
        Me.PanelData.Controls.Add(Me.TabControl2)
        Me.PanelData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelData.Location = New System.Drawing.Point(3, 3)
        Me.PanelData.Name = "PanelData"
        Me.PanelData.Size = New System.Drawing.Size(959, 343)
        Me.PanelData.TabIndex = 222
        '
        'TabControl2
        '
        Me.TabControl2.Controls.Add(Me.TabPage6)
        Me.TabControl2.Controls.Add(Me.TabPage5)
        Me.TabControl2.Controls.Add(Me.TabPage3)
        Me.TabControl2.Controls.Add(Me.TabPage7)
        Me.TabControl2.Controls.Add(Me.TabPage15)
        Me.TabControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl2.Location = New System.Drawing.Point(0, 0)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(959, 343)
        Me.TabControl2.TabIndex = 202
        '
        'TabPage6
        '
        Me.TabPage6.BackColor = System.Drawing.Color.White
        Me.TabPage6.Controls.Add(Me.ToolStrip5)
        Me.TabPage6.Controls.Add(Me.GroupBoxMenuProduct)
        Me.TabPage6.Controls.Add(Me.grpCtFrame24FC)
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Size = New System.Drawing.Size(951, 317)
        Me.TabPage6.TabIndex = 0
        Me.TabPage6.Text = "Taking Orders"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'ToolStrip5
        '
        Me.ToolStrip5.AutoSize = False
        Me.ToolStrip5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ToolStrip5.CanOverflow = False
        Me.ToolStrip5.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip5.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip5.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbtnDeliveryNote, Me.ToolStripSeparator9, Me.tsbtnOrderNote, Me.ToolStripSeparator10, Me.tsbtnProductNote, Me.ToolStripSeparator19, Me.tsbtnCustomNote})
        Me.ToolStrip5.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.ToolStrip5.Location = New System.Drawing.Point(927, -2)
        Me.ToolStrip5.Name = "ToolStrip5"
        Me.ToolStrip5.Size = New System.Drawing.Size(40, 321)
        Me.ToolStrip5.TabIndex = 734
        Me.ToolStrip5.TextDirection = System.Windows.Forms.ToolStripTextDirection.Vertical90
        '
        'tsbtnDeliveryNote
        '
        Me.tsbtnDeliveryNote.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbtnDeliveryNote.Image = CType(resources.GetObject("tsbtnDeliveryNote.Image"), System.Drawing.Image)
        Me.tsbtnDeliveryNote.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnDeliveryNote.Name = "tsbtnDeliveryNote"
        Me.tsbtnDeliveryNote.Size = New System.Drawing.Size(38, 82)
        Me.tsbtnDeliveryNote.Text = "Delivery Note"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(38, 6)
        Me.ToolStripSeparator9.TextDirection = System.Windows.Forms.ToolStripTextDirection.Vertical90
        '
        'tsbtnOrderNote
        '
        Me.tsbtnOrderNote.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbtnOrderNote.Image = CType(resources.GetObject("tsbtnOrderNote.Image"), System.Drawing.Image)
        Me.tsbtnOrderNote.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnOrderNote.Name = "tsbtnOrderNote"
        Me.tsbtnOrderNote.Size = New System.Drawing.Size(38, 70)
        Me.tsbtnOrderNote.Text = "Order Note"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(38, 6)
        Me.ToolStripSeparator10.TextDirection = System.Windows.Forms.ToolStripTextDirection.Vertical90
        '
        'tsbtnProductNote
        '
        Me.tsbtnProductNote.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbtnProductNote.Image = CType(resources.GetObject("tsbtnProductNote.Image"), System.Drawing.Image)
        Me.tsbtnProductNote.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnProductNote.Name = "tsbtnProductNote"
        Me.tsbtnProductNote.Size = New System.Drawing.Size(38, 82)
        Me.tsbtnProductNote.Text = "Product Note"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(38, 6)
        Me.ToolStripSeparator19.TextDirection = System.Windows.Forms.ToolStripTextDirection.Vertical90
        Me.ToolStripSeparator19.Visible = False
        '
        'tsbtnCustomNote
        '
        Me.tsbtnCustomNote.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbtnCustomNote.Image = CType(resources.GetObject("tsbtnCustomNote.Image"), System.Drawing.Image)
        Me.tsbtnCustomNote.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnCustomNote.Name = "tsbtnCustomNote"
        Me.tsbtnCustomNote.Size = New System.Drawing.Size(38, 53)
        Me.tsbtnCustomNote.Text = "Custom"
        Me.tsbtnCustomNote.Visible = False
        '
        'GroupBoxMenuProduct
        '
        Me.GroupBoxMenuProduct.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBoxMenuProduct.Controls.Add(Me.PanelTabGral4_5)
        Me.GroupBoxMenuProduct.Controls.Add(Me.Panel35)
        Me.GroupBoxMenuProduct.Controls.Add(Me.PictureBox6)
        Me.GroupBoxMenuProduct.Controls.Add(Me.PanelButon1)
        Me.GroupBoxMenuProduct.Controls.Add(Me.PanelFooter)
        Me.GroupBoxMenuProduct.Controls.Add(Me.btnMenu18GoBackModifier)
    End Sub
End Class
