Partial Class frmCMS
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCMS))
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(21, 54)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(72, 13)
        Me.Label36.TabIndex = 218
        Me.Label36.Text = "Office Phone:"
        '
        'txtOfficePhone
        '
        Me.txtOfficePhone.Location = New System.Drawing.Point(6, 70)
        Me.txtOfficePhone.Name = "txtOfficePhone"
        Me.txtOfficePhone.Size = New System.Drawing.Size(125, 20)
        Me.txtOfficePhone.TabIndex = 222
        '
        'Label37
        '
        Me.Label37.Image = My.Resources.Resources.Phone_number1
        Me.Label37.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label37.Location = New System.Drawing.Point(3, 52)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(21, 16)
        Me.Label37.TabIndex = 216
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(157, 9)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(67, 13)
        Me.Label34.TabIndex = 215
        Me.Label34.Text = "WorkPhone:"
        '
        'txtWorkPhone
        '
        Me.txtWorkPhone.Location = New System.Drawing.Point(142, 25)
        Me.txtWorkPhone.Name = "txtWorkPhone"
        Me.txtWorkPhone.Size = New System.Drawing.Size(125, 20)
        Me.txtWorkPhone.TabIndex = 221
        '
        'Label35
        '
        Me.Label35.Image = My.Resources.Resources.Phone_number1
        Me.Label35.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label35.Location = New System.Drawing.Point(139, 7)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(21, 16)
        Me.Label35.TabIndex = 213
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(21, 9)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(96, 13)
        Me.Label32.TabIndex = 212
        Me.Label32.Text = "Residential Phone:"
        '
        'txtResidentialPhone
        '
        Me.txtResidentialPhone.Location = New System.Drawing.Point(6, 25)
        Me.txtResidentialPhone.Name = "txtResidentialPhone"
        Me.txtResidentialPhone.Size = New System.Drawing.Size(125, 20)
        Me.txtResidentialPhone.TabIndex = 220
        '
        'Label33
        '
        Me.Label33.Image = My.Resources.Resources.Phone_number1
        Me.Label33.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label33.Location = New System.Drawing.Point(3, 7)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(21, 16)
        Me.Label33.TabIndex = 210
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnCloseContactPhone
        '
        Me.btnCloseContactPhone.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCloseContactPhone.Location = New System.Drawing.Point(215, 100)
        Me.btnCloseContactPhone.Name = "btnCloseContactPhone"
        Me.btnCloseContactPhone.Size = New System.Drawing.Size(50, 18)
        Me.btnCloseContactPhone.TabIndex = 224
        Me.btnCloseContactPhone.Text = "Close"
        Me.btnCloseContactPhone.UseVisualStyleBackColor = True
        '
        'tpMoreFields
        '
        Me.tpMoreFields.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.tpMoreFields.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.tpMoreFields.ColumnCount = 1
        Me.tpMoreFields.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tpMoreFields.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tpMoreFields.Controls.Add(Me.Panel21, 0, 0)
        Me.tpMoreFields.Location = New System.Drawing.Point(1009, 125)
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
        Me.tlpCallDispositions.BackColor = System.Drawing.SystemColors.Control
        Me.tlpCallDispositions.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.tlpCallDispositions.ColumnCount = 1
        Me.tlpCallDispositions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpCallDispositions.Controls.Add(Me.Panel23, 0, 0)
        Me.tlpCallDispositions.Location = New System.Drawing.Point(1026, 645)
        Me.tlpCallDispositions.Name = "tlpCallDispositions"
        Me.tlpCallDispositions.RowCount = 1
        Me.tlpCallDispositions.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpCallDispositions.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 210.0!))
        Me.tlpCallDispositions.Size = New System.Drawing.Size(190, 213)
        Me.tlpCallDispositions.TabIndex = 214
        Me.tlpCallDispositions.Visible = False
        '
        'Panel23
        '
        Me.Panel23.Controls.Add(Me.lstCallDisposition)
        Me.Panel23.Controls.Add(Me.Panel24)
        Me.Panel23.Location = New System.Drawing.Point(6, 6)
        Me.Panel23.Name = "Panel23"
        Me.Panel23.Size = New System.Drawing.Size(178, 201)
        Me.Panel23.TabIndex = 0
        '
        'lstCallDisposition
        '
        Me.lstCallDisposition.FormattingEnabled = True
        Me.lstCallDisposition.IntegralHeight = False
        Me.lstCallDisposition.Location = New System.Drawing.Point(0, 25)
        Me.lstCallDisposition.Name = "lstCallDisposition"
        Me.lstCallDisposition.Size = New System.Drawing.Size(177, 172)
        Me.lstCallDisposition.TabIndex = 206
        '
        'Panel24
        '
        Me.Panel24.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel24.BackgroundImage = My.Resources.Resources.cell_blue
        Me.Panel24.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel24.Controls.Add(Me.btnCloseDisposition)
        Me.Panel24.Controls.Add(Me.Label50)
        Me.Panel24.Location = New System.Drawing.Point(0, 3)
        Me.Panel24.Name = "Panel24"
        Me.Panel24.Size = New System.Drawing.Size(177, 22)
        Me.Panel24.TabIndex = 205
        '
        'btnCloseDisposition
        '
        Me.btnCloseDisposition.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCloseDisposition.Location = New System.Drawing.Point(150, 1)
        Me.btnCloseDisposition.Name = "btnCloseDisposition"
        Me.btnCloseDisposition.Size = New System.Drawing.Size(24, 18)
        Me.btnCloseDisposition.TabIndex = 225
        Me.btnCloseDisposition.Text = "X"
        Me.btnCloseDisposition.UseVisualStyleBackColor = True
        '
        'Label50
        '
        Me.Label50.BackColor = System.Drawing.Color.Transparent
        Me.Label50.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label50.Location = New System.Drawing.Point(2, 2)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(128, 14)
        Me.Label50.TabIndex = 0
        Me.Label50.Text = "Call Disposition :"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.vsuao.Location = New System.Drawing.Point(1055, 205)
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
        Me.Panel25.BackgroundImage = My.Resources.Resources.cell_blue
        Me.Panel25.Controls.Add(Me.Button1)
        Me.Panel25.Controls.Add(Me.Label1)
        Me.Panel25.Location = New System.Drawing.Point(1, 2)
        Me.Panel25.Name = "Panel25"
        Me.Panel25.Size = New System.Drawing.Size(281, 25)
        Me.Panel25.TabIndex = 47
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.Refresh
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
        Me.tbpMicSound.Location = New System.Drawing.Point(1026, 583)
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
        Me.Panel28.BackgroundImage = My.Resources.Resources.cell_blue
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
        Me.tlpSetNewLabel.BackColor = System.Drawing.SystemColors.Control
        Me.tlpSetNewLabel.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.tlpSetNewLabel.ColumnCount = 1
        Me.tlpSetNewLabel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpSetNewLabel.Controls.Add(Me.Panel31, 0, 0)
        Me.tlpSetNewLabel.Location = New System.Drawing.Point(1009, 382)
        Me.tlpSetNewLabel.Name = "tlpSetNewLabel"
        Me.tlpSetNewLabel.RowCount = 1
        Me.tlpSetNewLabel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpSetNewLabel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 210.0!))
        Me.tlpSetNewLabel.Size = New System.Drawing.Size(155, 213)
        Me.tlpSetNewLabel.TabIndex = 217
        Me.tlpSetNewLabel.Visible = False
        '
        'Panel31
        '
        Me.Panel31.Controls.Add(Me.btnSaveNewLabel)
        Me.Panel31.Controls.Add(Me.btnCancelNewLabel)
        Me.Panel31.Controls.Add(Me.txtCustomNewLabel)
        Me.Panel31.Controls.Add(Me.txtCustomLabel)
        Me.Panel31.Controls.Add(Me.Panel32)
        Me.Panel31.Controls.Add(Me.Label54)
        Me.Panel31.Controls.Add(Me.Label55)
        Me.Panel31.Location = New System.Drawing.Point(6, 6)
        Me.Panel31.Name = "Panel31"
        Me.Panel31.Size = New System.Drawing.Size(143, 201)
        Me.Panel31.TabIndex = 0
        '
        'btnSaveNewLabel
        '
        Me.btnSaveNewLabel.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSaveNewLabel.Location = New System.Drawing.Point(23, 158)
        Me.btnSaveNewLabel.Name = "btnSaveNewLabel"
        Me.btnSaveNewLabel.Size = New System.Drawing.Size(50, 28)
        Me.btnSaveNewLabel.TabIndex = 232
        Me.btnSaveNewLabel.Text = "Save"
        Me.btnSaveNewLabel.UseVisualStyleBackColor = True
        '
        'btnCancelNewLabel
        '
        Me.btnCancelNewLabel.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancelNewLabel.Location = New System.Drawing.Point(75, 158)
        Me.btnCancelNewLabel.Name = "btnCancelNewLabel"
        Me.btnCancelNewLabel.Size = New System.Drawing.Size(50, 28)
        Me.btnCancelNewLabel.TabIndex = 231
        Me.btnCancelNewLabel.Text = "Cancel"
        Me.btnCancelNewLabel.UseVisualStyleBackColor = True
        '
        'txtCustomNewLabel
        '
        Me.txtCustomNewLabel.Location = New System.Drawing.Point(4, 123)
        Me.txtCustomNewLabel.Name = "txtCustomNewLabel"
        Me.txtCustomNewLabel.Size = New System.Drawing.Size(134, 20)
        Me.txtCustomNewLabel.TabIndex = 230
        '
        'txtCustomLabel
        '
        Me.txtCustomLabel.Enabled = False
        Me.txtCustomLabel.Location = New System.Drawing.Point(4, 68)
        Me.txtCustomLabel.Name = "txtCustomLabel"
        Me.txtCustomLabel.Size = New System.Drawing.Size(134, 20)
        Me.txtCustomLabel.TabIndex = 229
        '
        'Panel32
        '
        Me.Panel32.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel32.BackgroundImage = My.Resources.Resources.cell_blue
        Me.Panel32.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel32.Controls.Add(Me.Label53)
        Me.Panel32.Location = New System.Drawing.Point(0, 3)
        Me.Panel32.Name = "Panel32"
        Me.Panel32.Size = New System.Drawing.Size(140, 22)
        Me.Panel32.TabIndex = 205
        '
        'Label53
        '
        Me.Label53.BackColor = System.Drawing.Color.Transparent
        Me.Label53.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label53.Location = New System.Drawing.Point(2, 2)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(135, 17)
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
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.CMSToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1026, 24)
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
        Me.tstbtnMnuExit.Size = New System.Drawing.Size(92, 22)
        Me.tstbtnMnuExit.Text = "&Exit"
        '
        'CMSToolStripMenuItem
        '
        Me.CMSToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tstmnuRegister, Me.tstmnuSipAccount, Me.EndOfDayToolStripMenuItem, Me.BranchReadyTimeToolStripMenuItem, Me.UserBreakTimeToolStripMenuItem, Me.BranchOutOfSalesToolStripMenuItem, Me.ComplainManagementToolStripMenuItem, Me.ToolStripMenuItem1, Me.QueueForwardToolStripMenuItem, Me.ContactManagementToolStripMenuItem, Me.ChangeOrderStatusToolStripMenuItem, Me.FeaturesAndFunctionsToolStripMenuItem, Me.ImportFromAzureToolStripMenuItem, Me.ACDUserManagerToolStripMenuItem, Me.DispositionManagerToolStripMenuItem})
        Me.CMSToolStripMenuItem.Name = "CMSToolStripMenuItem"
        Me.CMSToolStripMenuItem.Size = New System.Drawing.Size(120, 20)
        Me.CMSToolStripMenuItem.Text = "&Monitoring System"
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
        'EndOfDayToolStripMenuItem
        '
        Me.EndOfDayToolStripMenuItem.Name = "EndOfDayToolStripMenuItem"
        Me.EndOfDayToolStripMenuItem.ShortcutKeyDisplayString = ""
        Me.EndOfDayToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F5), System.Windows.Forms.Keys)
        Me.EndOfDayToolStripMenuItem.Size = New System.Drawing.Size(242, 22)
        Me.EndOfDayToolStripMenuItem.Text = "End of Day"
        '
        'BranchReadyTimeToolStripMenuItem
        '
        Me.BranchReadyTimeToolStripMenuItem.Name = "BranchReadyTimeToolStripMenuItem"
        Me.BranchReadyTimeToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F6), System.Windows.Forms.Keys)
        Me.BranchReadyTimeToolStripMenuItem.Size = New System.Drawing.Size(242, 22)
        Me.BranchReadyTimeToolStripMenuItem.Text = "Branch Ready Time"
        '
        'UserBreakTimeToolStripMenuItem
        '
        Me.UserBreakTimeToolStripMenuItem.Name = "UserBreakTimeToolStripMenuItem"
        Me.UserBreakTimeToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F7), System.Windows.Forms.Keys)
        Me.UserBreakTimeToolStripMenuItem.Size = New System.Drawing.Size(242, 22)
        Me.UserBreakTimeToolStripMenuItem.Text = "User Break Time"
        '
        'BranchOutOfSalesToolStripMenuItem
        '
        Me.BranchOutOfSalesToolStripMenuItem.Name = "BranchOutOfSalesToolStripMenuItem"
        Me.BranchOutOfSalesToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F8), System.Windows.Forms.Keys)
        Me.BranchOutOfSalesToolStripMenuItem.Size = New System.Drawing.Size(242, 22)
        Me.BranchOutOfSalesToolStripMenuItem.Text = "Branch Out of Sales"
        '
        'ComplainManagementToolStripMenuItem
        '
        Me.ComplainManagementToolStripMenuItem.Name = "ComplainManagementToolStripMenuItem"
        Me.ComplainManagementToolStripMenuItem.Size = New System.Drawing.Size(242, 22)
        Me.ComplainManagementToolStripMenuItem.Text = "Complain Management"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(242, 22)
        Me.ToolStripMenuItem1.Text = "Break Options Management"
        '
        'QueueForwardToolStripMenuItem
        '
        Me.QueueForwardToolStripMenuItem.Name = "QueueForwardToolStripMenuItem"
        Me.QueueForwardToolStripMenuItem.Size = New System.Drawing.Size(242, 22)
        Me.QueueForwardToolStripMenuItem.Text = "Queue Forward"
        '
        'ContactManagementToolStripMenuItem
        '
        Me.ContactManagementToolStripMenuItem.Name = "ContactManagementToolStripMenuItem"
        Me.ContactManagementToolStripMenuItem.Size = New System.Drawing.Size(242, 22)
        Me.ContactManagementToolStripMenuItem.Text = "Contact Management"
        '
        'ChangeOrderStatusToolStripMenuItem
        '
        Me.ChangeOrderStatusToolStripMenuItem.Name = "ChangeOrderStatusToolStripMenuItem"
        Me.ChangeOrderStatusToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F3), System.Windows.Forms.Keys)
        Me.ChangeOrderStatusToolStripMenuItem.Size = New System.Drawing.Size(242, 22)
        Me.ChangeOrderStatusToolStripMenuItem.Text = "Change Order Status"
        Me.ChangeOrderStatusToolStripMenuItem.Visible = False
        '
        'FeaturesAndFunctionsToolStripMenuItem
        '
        Me.FeaturesAndFunctionsToolStripMenuItem.Name = "FeaturesAndFunctionsToolStripMenuItem"
        Me.FeaturesAndFunctionsToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F9), System.Windows.Forms.Keys)
        Me.FeaturesAndFunctionsToolStripMenuItem.Size = New System.Drawing.Size(242, 22)
        Me.FeaturesAndFunctionsToolStripMenuItem.Text = "Features and Functions"
        '
        'ImportFromAzureToolStripMenuItem
        '
        Me.ImportFromAzureToolStripMenuItem.Name = "ImportFromAzureToolStripMenuItem"
        Me.ImportFromAzureToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F10), System.Windows.Forms.Keys)
        Me.ImportFromAzureToolStripMenuItem.Size = New System.Drawing.Size(242, 22)
        Me.ImportFromAzureToolStripMenuItem.Text = "Import From Azure"
        Me.ImportFromAzureToolStripMenuItem.Visible = False
        '
        'ACDUserManagerToolStripMenuItem
        '
        Me.ACDUserManagerToolStripMenuItem.Name = "ACDUserManagerToolStripMenuItem"
        Me.ACDUserManagerToolStripMenuItem.Size = New System.Drawing.Size(242, 22)
        Me.ACDUserManagerToolStripMenuItem.Text = "ACD User Manager"
        '
        'DispositionManagerToolStripMenuItem
        '
        Me.DispositionManagerToolStripMenuItem.Name = "DispositionManagerToolStripMenuItem"
        Me.DispositionManagerToolStripMenuItem.Size = New System.Drawing.Size(242, 22)
        Me.DispositionManagerToolStripMenuItem.Text = "Disposition Manager"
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
        'Panel8
        '
        Me.Panel8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel8.Controls.Add(Me.TableLayoutPanel3)
        Me.Panel8.Location = New System.Drawing.Point(667, 24)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(358, 317)
        Me.Panel8.TabIndex = 219
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.TableLayoutPanel3.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetPartial
        Me.TableLayoutPanel3.ColumnCount = 1
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.GroupBox11, 0, 0)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(2, 2)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(349, 308)
        Me.TableLayoutPanel3.TabIndex = 172
        '
        'GroupBox11
        '
        Me.GroupBox11.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox11.Controls.Add(Me.dgrdListQueueTime)
        Me.GroupBox11.Controls.Add(Me.Panel12)
        Me.GroupBox11.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox11.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox11.Size = New System.Drawing.Size(337, 289)
        Me.GroupBox11.TabIndex = 118
        Me.GroupBox11.TabStop = False
        '
        'dgrdListQueueTime
        '
        Me.dgrdListQueueTime.AllowDrop = True
        Me.dgrdListQueueTime.AllowUserToAddRows = False
        Me.dgrdListQueueTime.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgrdListQueueTime.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgrdListQueueTime.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgrdListQueueTime.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn5, Me.duration})
        Me.dgrdListQueueTime.Location = New System.Drawing.Point(1, 40)
        Me.dgrdListQueueTime.MultiSelect = False
        Me.dgrdListQueueTime.Name = "dgrdListQueueTime"
        Me.dgrdListQueueTime.RowHeadersVisible = False
        Me.dgrdListQueueTime.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.dgrdListQueueTime.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgrdListQueueTime.Size = New System.Drawing.Size(334, 249)
        Me.dgrdListQueueTime.TabIndex = 49
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.HeaderText = "Phone"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.Width = 120
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.HeaderText = "Name"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.Width = 130
        '
        'duration
        '
        Me.duration.HeaderText = "Time"
        Me.duration.Name = "duration"
        Me.duration.Width = 90
        '
        'Panel12
        '
        Me.Panel12.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel12.BackgroundImage = My.Resources.Resources.cell_blue
        Me.Panel12.Controls.Add(Me.Label15)
        Me.Panel12.Location = New System.Drawing.Point(1, 9)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(336, 29)
        Me.Panel12.TabIndex = 47
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(2, 3)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(325, 24)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "Queue Status"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel30
        '
        Me.Panel30.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel30.Controls.Add(Me.TableLayoutPanel10)
        Me.Panel30.Location = New System.Drawing.Point(0, 24)
        Me.Panel30.Name = "Panel30"
        Me.Panel30.Size = New System.Drawing.Size(359, 682)
        Me.Panel30.TabIndex = 221
        '
        'TableLayoutPanel10
        '
        Me.TableLayoutPanel10.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetPartial
        Me.TableLayoutPanel10.ColumnCount = 1
        Me.TableLayoutPanel10.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel10.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel10.Controls.Add(Me.GroupBox12, 0, 0)
        Me.TableLayoutPanel10.Location = New System.Drawing.Point(2, 2)
        Me.TableLayoutPanel10.Name = "TableLayoutPanel10"
        Me.TableLayoutPanel10.RowCount = 1
        Me.TableLayoutPanel10.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel10.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel10.Size = New System.Drawing.Size(347, 673)
        Me.TableLayoutPanel10.TabIndex = 172
        '
        'GroupBox12
        '
        Me.GroupBox12.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox12.Controls.Add(Me.GroupBox16)
        Me.GroupBox12.Controls.Add(Me.ToolStrip4)
        Me.GroupBox12.Controls.Add(Me.Panel33)
        Me.GroupBox12.Controls.Add(Me.dgrdListCallStatus)
        Me.GroupBox12.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox12.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox12.Size = New System.Drawing.Size(335, 661)
        Me.GroupBox12.TabIndex = 118
        Me.GroupBox12.TabStop = False
        '
        'GroupBox16
        '
        Me.GroupBox16.BackColor = System.Drawing.SystemColors.Window
        Me.GroupBox16.Controls.Add(Me.btnAppllyFilterUsers)
        Me.GroupBox16.Controls.Add(Me.txtTotalUsersBreak)
        Me.GroupBox16.Controls.Add(Me.Label64)
        Me.GroupBox16.Controls.Add(Me.txtTotalUserOffline)
        Me.GroupBox16.Controls.Add(Me.Label65)
        Me.GroupBox16.Controls.Add(Me.Label66)
        Me.GroupBox16.Controls.Add(Me.txtTotalUserQueued)
        Me.GroupBox16.Controls.Add(Me.Label168)
        Me.GroupBox16.Controls.Add(Me.txtTotalUserIdle)
        Me.GroupBox16.Controls.Add(Me.txtTotalUserBusy)
        Me.GroupBox16.Controls.Add(Me.Label169)
        Me.GroupBox16.Controls.Add(Me.lblTotalUsers)
        Me.GroupBox16.Location = New System.Drawing.Point(1, 546)
        Me.GroupBox16.Name = "GroupBox16"
        Me.GroupBox16.Size = New System.Drawing.Size(331, 65)
        Me.GroupBox16.TabIndex = 226
        Me.GroupBox16.TabStop = False
        '
        'btnAppllyFilterUsers
        '
        Me.btnAppllyFilterUsers.BackgroundImage = CType(resources.GetObject("btnAppllyFilterUsers.BackgroundImage"), System.Drawing.Image)
        Me.btnAppllyFilterUsers.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnAppllyFilterUsers.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnAppllyFilterUsers.FlatAppearance.BorderSize = 0
        Me.btnAppllyFilterUsers.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAppllyFilterUsers.Location = New System.Drawing.Point(45, 20)
        Me.btnAppllyFilterUsers.Name = "btnAppllyFilterUsers"
        Me.btnAppllyFilterUsers.Size = New System.Drawing.Size(14, 13)
        Me.btnAppllyFilterUsers.TabIndex = 401
        Me.btnAppllyFilterUsers.UseVisualStyleBackColor = True
        '
        'txtTotalUsersBreak
        '
        Me.txtTotalUsersBreak.Location = New System.Drawing.Point(254, 35)
        Me.txtTotalUsersBreak.Name = "txtTotalUsersBreak"
        Me.txtTotalUsersBreak.Size = New System.Drawing.Size(55, 21)
        Me.txtTotalUsersBreak.TabIndex = 232
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Location = New System.Drawing.Point(251, 19)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(46, 13)
        Me.Label64.TabIndex = 231
        Me.Label64.Text = "Break:"
        '
        'txtTotalUserOffline
        '
        Me.txtTotalUserOffline.Location = New System.Drawing.Point(192, 36)
        Me.txtTotalUserOffline.Name = "txtTotalUserOffline"
        Me.txtTotalUserOffline.Size = New System.Drawing.Size(55, 21)
        Me.txtTotalUserOffline.TabIndex = 230
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Location = New System.Drawing.Point(189, 20)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(53, 13)
        Me.Label65.TabIndex = 229
        Me.Label65.Text = "Off line:"
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Location = New System.Drawing.Point(3, 19)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(44, 13)
        Me.Label66.TabIndex = 228
        Me.Label66.Text = "Total :"
        '
        'txtTotalUserQueued
        '
        Me.txtTotalUserQueued.Location = New System.Drawing.Point(6, 35)
        Me.txtTotalUserQueued.Name = "txtTotalUserQueued"
        Me.txtTotalUserQueued.Size = New System.Drawing.Size(55, 21)
        Me.txtTotalUserQueued.TabIndex = 227
        '
        'Label168
        '
        Me.Label168.AutoSize = True
        Me.Label168.Location = New System.Drawing.Point(65, 19)
        Me.Label168.Name = "Label168"
        Me.Label168.Size = New System.Drawing.Size(34, 13)
        Me.Label168.TabIndex = 225
        Me.Label168.Text = "Idle:"
        '
        'txtTotalUserIdle
        '
        Me.txtTotalUserIdle.Location = New System.Drawing.Point(68, 35)
        Me.txtTotalUserIdle.Name = "txtTotalUserIdle"
        Me.txtTotalUserIdle.Size = New System.Drawing.Size(55, 21)
        Me.txtTotalUserIdle.TabIndex = 224
        '
        'txtTotalUserBusy
        '
        Me.txtTotalUserBusy.Location = New System.Drawing.Point(130, 35)
        Me.txtTotalUserBusy.Name = "txtTotalUserBusy"
        Me.txtTotalUserBusy.Size = New System.Drawing.Size(55, 21)
        Me.txtTotalUserBusy.TabIndex = 226
        '
        'Label169
        '
        Me.Label169.AutoSize = True
        Me.Label169.Location = New System.Drawing.Point(129, 19)
        Me.Label169.Name = "Label169"
        Me.Label169.Size = New System.Drawing.Size(40, 13)
        Me.Label169.TabIndex = 223
        Me.Label169.Text = "Busy:"
        '
        'lblTotalUsers
        '
        Me.lblTotalUsers.Location = New System.Drawing.Point(274, 8)
        Me.lblTotalUsers.Name = "lblTotalUsers"
        Me.lblTotalUsers.Size = New System.Drawing.Size(51, 12)
        Me.lblTotalUsers.TabIndex = 218
        Me.lblTotalUsers.Visible = False
        '
        'ToolStrip4
        '
        Me.ToolStrip4.AutoSize = False
        Me.ToolStrip4.BackgroundImage = My.Resources.Resources.cell_blue
        Me.ToolStrip4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ToolStrip4.CanOverflow = False
        Me.ToolStrip4.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip4.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip4.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tstbtnStartSession, Me.ToolStripLabel13, Me.tstbtnBargeIn, Me.tstbtnIntercept, Me.ToolStripLabel14, Me.tstbtnEndSession, Me.ToolStripLabel15, Me.tstbtnWhisper})
        Me.ToolStrip4.Location = New System.Drawing.Point(1, 611)
        Me.ToolStrip4.Name = "ToolStrip4"
        Me.ToolStrip4.Size = New System.Drawing.Size(339, 46)
        Me.ToolStrip4.TabIndex = 206
        '
        'tstbtnStartSession
        '
        Me.tstbtnStartSession.Image = CType(resources.GetObject("tstbtnStartSession.Image"), System.Drawing.Image)
        Me.tstbtnStartSession.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tstbtnStartSession.Name = "tstbtnStartSession"
        Me.tstbtnStartSession.Size = New System.Drawing.Size(58, 43)
        Me.tstbtnStartSession.Text = "Listen"
        Me.tstbtnStartSession.ToolTipText = "Start Listening"
        '
        'ToolStripLabel13
        '
        Me.ToolStripLabel13.Name = "ToolStripLabel13"
        Me.ToolStripLabel13.Size = New System.Drawing.Size(0, 43)
        '
    End Sub

End Class
