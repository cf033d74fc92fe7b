Partial Class frmCMS

    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCMS))
        Me.tstbtnBargeIn.Image = CType(resources.GetObject("tstbtnBargeIn.Image"), System.Drawing.Image)
        Me.tstbtnBargeIn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tstbtnBargeIn.Name = "tstbtnBargeIn"
        Me.tstbtnBargeIn.Size = New System.Drawing.Size(72, 43)
        Me.tstbtnBargeIn.Text = "Barge-In"
        Me.tstbtnBargeIn.ToolTipText = "Barge-In"
        '
        'tstbtnIntercept
        '
        Me.tstbtnIntercept.Image = CType(resources.GetObject("tstbtnIntercept.Image"), System.Drawing.Image)
        Me.tstbtnIntercept.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tstbtnIntercept.Name = "tstbtnIntercept"
        Me.tstbtnIntercept.Size = New System.Drawing.Size(74, 43)
        Me.tstbtnIntercept.Text = "Intercept"
        '
        'ToolStripLabel14
        '
        Me.ToolStripLabel14.Name = "ToolStripLabel14"
        Me.ToolStripLabel14.Size = New System.Drawing.Size(0, 43)
        '
        'tstbtnEndSession
        '
        Me.tstbtnEndSession.Image = Global.miroZa.My.Resources.Resources.User_logout1
        Me.tstbtnEndSession.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tstbtnEndSession.Name = "tstbtnEndSession"
        Me.tstbtnEndSession.Size = New System.Drawing.Size(56, 43)
        Me.tstbtnEndSession.Text = "Break"
        Me.tstbtnEndSession.ToolTipText = "Break"
        '
        'ToolStripLabel15
        '
        Me.ToolStripLabel15.Name = "ToolStripLabel15"
        Me.ToolStripLabel15.Size = New System.Drawing.Size(0, 43)
        '
        'tstbtnWhisper
        '
        Me.tstbtnWhisper.Image = CType(resources.GetObject("tstbtnWhisper.Image"), System.Drawing.Image)
        Me.tstbtnWhisper.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tstbtnWhisper.Name = "tstbtnWhisper"
        Me.tstbtnWhisper.Size = New System.Drawing.Size(78, 43)
        Me.tstbtnWhisper.Text = "Coaching"
        Me.tstbtnWhisper.ToolTipText = "Coaching"
        '
        'Panel33
        '
        Me.Panel33.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel33.BackgroundImage = Global.miroZa.My.Resources.Resources.cell_blue
        Me.Panel33.Controls.Add(Me.Label30)
        Me.Panel33.Location = New System.Drawing.Point(1, 9)
        Me.Panel33.Name = "Panel33"
        Me.Panel33.Size = New System.Drawing.Size(335, 29)
        Me.Panel33.TabIndex = 47
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label30.Location = New System.Drawing.Point(2, 3)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(326, 24)
        Me.Label30.TabIndex = 0
        Me.Label30.Text = "User Status"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'dgrdListCallStatus
        '
        Me.dgrdListCallStatus.AllowDrop = True
        Me.dgrdListCallStatus.AllowUserToAddRows = False
        Me.dgrdListCallStatus.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgrdListCallStatus.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgrdListCallStatus.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgrdListCallStatus.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Username, Me.Img, Me.Status, Me.TalkingTo, Me.Ext, Me.Queue, Me.fDate, Me.Userid, Me.Hostname, Me.Station, Me.TalkTime, Me.Phone, Me.CustName, Me.PhotoPath})
        Me.dgrdListCallStatus.Location = New System.Drawing.Point(1, 40)
        Me.dgrdListCallStatus.MultiSelect = False
        Me.dgrdListCallStatus.Name = "dgrdListCallStatus"
        Me.dgrdListCallStatus.RowHeadersVisible = False
        Me.dgrdListCallStatus.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.dgrdListCallStatus.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgrdListCallStatus.Size = New System.Drawing.Size(331, 506)
        Me.dgrdListCallStatus.TabIndex = 2
        '
        'Username
        '
        Me.Username.HeaderText = "User name"
        Me.Username.Name = "Username"
        Me.Username.Width = 110
        '
        'Img
        '
        Me.Img.HeaderText = ""
        Me.Img.Name = "Img"
        Me.Img.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Img.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Img.Width = 30
        '
        'Status
        '
        Me.Status.HeaderText = "Status"
        Me.Status.Name = "Status"
        Me.Status.Width = 95
        '
        'TalkingTo
        '
        Me.TalkingTo.HeaderText = "Talking To"
        Me.TalkingTo.Name = "TalkingTo"
        Me.TalkingTo.Width = 130
        '
        'Ext
        '
        Me.Ext.HeaderText = "Ext."
        Me.Ext.Name = "Ext"
        Me.Ext.Width = 70
        '
        'Queue
        '
        Me.Queue.HeaderText = "Queue"
        Me.Queue.Name = "Queue"
        Me.Queue.Width = 130
        '
        'fDate
        '
        Me.fDate.HeaderText = "Date"
        Me.fDate.Name = "fDate"
        Me.fDate.Visible = False
        '
        'Userid
        '
        Me.Userid.HeaderText = "Userid"
        Me.Userid.Name = "Userid"
        Me.Userid.Visible = False
        '
        'Hostname
        '
        Me.Hostname.HeaderText = "Hostname"
        Me.Hostname.Name = "Hostname"
        Me.Hostname.Visible = False
        '
        'Station
        '
        Me.Station.HeaderText = "Station"
        Me.Station.Name = "Station"
        Me.Station.Visible = False
        '
        'TalkTime
        '
        Me.TalkTime.HeaderText = "TalkTime"
        Me.TalkTime.Name = "TalkTime"
        Me.TalkTime.Visible = False
        '
        'Phone
        '
        Me.Phone.HeaderText = "Phone"
        Me.Phone.Name = "Phone"
        Me.Phone.Visible = False
        '
        'CustName
        '
        Me.CustName.HeaderText = "CustName"
        Me.CustName.Name = "CustName"
        Me.CustName.Visible = False
        '
        'PhotoPath
        '
        Me.PhotoPath.HeaderText = "PhotoPath"
        Me.PhotoPath.Name = "PhotoPath"
        Me.PhotoPath.Visible = False
        '
        'PanelData
        '
        Me.PanelData.Controls.Add(Me.TabControl2)
        Me.PanelData.Location = New System.Drawing.Point(361, 342)
        Me.PanelData.Name = "PanelData"
        Me.PanelData.Size = New System.Drawing.Size(662, 367)
        Me.PanelData.TabIndex = 222
        '
        'TabControl2
        '
        Me.TabControl2.Controls.Add(Me.TabPage6)
        Me.TabControl2.Controls.Add(Me.TabPage3)
        Me.TabControl2.Controls.Add(Me.TabPage7)
        Me.TabControl2.Controls.Add(Me.TabPage4)
        Me.TabControl2.Controls.Add(Me.TabPage5)
        Me.TabControl2.Controls.Add(Me.TabPage8)
        Me.TabControl2.Controls.Add(Me.TabPage9)
        Me.TabControl2.Location = New System.Drawing.Point(0, 0)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(662, 365)
        Me.TabControl2.TabIndex = 202
        '
        'TabPage6
        '
        Me.TabPage6.BackColor = System.Drawing.Color.White
        Me.TabPage6.Controls.Add(Me.GroupBox6)
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Size = New System.Drawing.Size(654, 339)
        Me.TabPage6.TabIndex = 0
        Me.TabPage6.Text = "Supervision"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox6.Controls.Add(Me.ToolStrip1)
        Me.GroupBox6.Controls.Add(Me.GroupBox15)
        Me.GroupBox6.Controls.Add(Me.GroupBox13)
        Me.GroupBox6.Controls.Add(Me.Label19)
        Me.GroupBox6.Controls.Add(Me.txtNote)
        Me.GroupBox6.Controls.Add(Me.Panel29)
        Me.GroupBox6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox6.Location = New System.Drawing.Point(3, 4)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox6.Size = New System.Drawing.Size(648, 347)
        Me.GroupBox6.TabIndex = 119
        Me.GroupBox6.TabStop = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.BackgroundImage = Global.miroZa.My.Resources.Resources.cell_blue
        Me.ToolStrip1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ToolStrip1.CanOverflow = False
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel4, Me.tstSave, Me.ToolStripLabel5, Me.ToolStripLabel6, Me.tstEraser, Me.ToolStripSeparator2, Me.tstQRemove})
        Me.ToolStrip1.Location = New System.Drawing.Point(2, 310)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(635, 25)
        Me.ToolStrip1.TabIndex = 204
        '
        'ToolStripLabel4
        '
        Me.ToolStripLabel4.Name = "ToolStripLabel4"
        Me.ToolStripLabel4.Size = New System.Drawing.Size(0, 22)
        '
        'tstSave
        '
        Me.tstSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tstSave.Image = CType(resources.GetObject("tstSave.Image"), System.Drawing.Image)
        Me.tstSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tstSave.Name = "tstSave"
        Me.tstSave.Size = New System.Drawing.Size(23, 22)
        Me.tstSave.Text = "Save"
        Me.tstSave.ToolTipText = "Save changes"
        '
        'ToolStripLabel5
        '
        Me.ToolStripLabel5.Name = "ToolStripLabel5"
        Me.ToolStripLabel5.Size = New System.Drawing.Size(0, 22)
        '
        'ToolStripLabel6
        '
        Me.ToolStripLabel6.Name = "ToolStripLabel6"
        Me.ToolStripLabel6.Size = New System.Drawing.Size(0, 22)
        '
        'tstEraser
        '
        Me.tstEraser.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tstEraser.Image = CType(resources.GetObject("tstEraser.Image"), System.Drawing.Image)
        Me.tstEraser.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tstEraser.Name = "tstEraser"
        Me.tstEraser.Size = New System.Drawing.Size(23, 22)
        Me.tstEraser.Text = "Clear"
        Me.tstEraser.ToolTipText = "Clear"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'tstQRemove
        '
        Me.tstQRemove.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tstQRemove.Image = Global.miroZa.My.Resources.Resources.Reject
        Me.tstQRemove.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tstQRemove.Name = "tstQRemove"
        Me.tstQRemove.Size = New System.Drawing.Size(23, 22)
        Me.tstQRemove.Text = "Remove"
        '
        'GroupBox15
        '
        Me.GroupBox15.Controls.Add(Me.btnCallNote)
        Me.GroupBox15.Controls.Add(Me.lblDialUser)
        Me.GroupBox15.Controls.Add(Me.cmbValuation)
        Me.GroupBox15.Controls.Add(Me.Label68)
        Me.GroupBox15.Controls.Add(Me.txtQueueSelected)
        Me.GroupBox15.Controls.Add(Me.txtHostnameSelected)
        Me.GroupBox15.Controls.Add(Me.txtUserIDSelected)
        Me.GroupBox15.Controls.Add(Me.txtStationSelected)
        Me.GroupBox15.Controls.Add(Me.Label63)
        Me.GroupBox15.Controls.Add(Me.TableLayoutPanel2)
        Me.GroupBox15.Controls.Add(Me.txtSuperisorName)
        Me.GroupBox15.Controls.Add(Me.Label18)
        Me.GroupBox15.Controls.Add(Me.txtExtensionSelected)
        Me.GroupBox15.Controls.Add(Me.Label16)
        Me.GroupBox15.Controls.Add(Me.txtUserSelected)
        Me.GroupBox15.Controls.Add(Me.Label17)
        Me.GroupBox15.Location = New System.Drawing.Point(3, 31)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(344, 161)
        Me.GroupBox15.TabIndex = 226
        Me.GroupBox15.TabStop = False
        Me.GroupBox15.Text = "User Informations:"
        '
        'btnCallNote
        '
        Me.btnCallNote.BackgroundImage = CType(resources.GetObject("btnCallNote.BackgroundImage"), System.Drawing.Image)
        Me.btnCallNote.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnCallNote.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnCallNote.FlatAppearance.BorderSize = 0
        Me.btnCallNote.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCallNote.Location = New System.Drawing.Point(50, 23)
        Me.btnCallNote.Name = "btnCallNote"
        Me.btnCallNote.Size = New System.Drawing.Size(14, 13)
        Me.btnCallNote.TabIndex = 761
        Me.btnCallNote.UseVisualStyleBackColor = True
        '
        'lblDialUser
        '
        Me.lblDialUser.Image = Global.miroZa.My.Resources.Resources.Phone_number1
        Me.lblDialUser.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblDialUser.Location = New System.Drawing.Point(6, 65)
        Me.lblDialUser.Name = "lblDialUser"
        Me.lblDialUser.Size = New System.Drawing.Size(21, 16)
        Me.lblDialUser.TabIndex = 232
        Me.lblDialUser.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbValuation
        '
        Me.cmbValuation.Location = New System.Drawing.Point(230, 134)
        Me.cmbValuation.Name = "cmbValuation"
        Me.cmbValuation.Size = New System.Drawing.Size(103, 21)
        Me.cmbValuation.TabIndex = 231
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Location = New System.Drawing.Point(228, 119)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(65, 13)
        Me.Label68.TabIndex = 230
        Me.Label68.Text = "Valuation:"
        '
        'txtQueueSelected
        '
        Me.txtQueueSelected.Location = New System.Drawing.Point(274, 6)
        Me.txtQueueSelected.Name = "txtQueueSelected"
        Me.txtQueueSelected.Size = New System.Drawing.Size(51, 21)
        Me.txtQueueSelected.TabIndex = 228
        Me.txtQueueSelected.Visible = False
        '
        'txtHostnameSelected
        '
        Me.txtHostnameSelected.Location = New System.Drawing.Point(101, 107)
        Me.txtHostnameSelected.Name = "txtHostnameSelected"
        Me.txtHostnameSelected.Size = New System.Drawing.Size(121, 21)
        Me.txtHostnameSelected.TabIndex = 227
        '
        'txtUserIDSelected
        '
        Me.txtUserIDSelected.Location = New System.Drawing.Point(94, 11)
        Me.txtUserIDSelected.Name = "txtUserIDSelected"
        Me.txtUserIDSelected.Size = New System.Drawing.Size(62, 21)
        Me.txtUserIDSelected.TabIndex = 226
        Me.txtUserIDSelected.Visible = False
        '
        'txtStationSelected
        '
        Me.txtStationSelected.Location = New System.Drawing.Point(101, 83)
        Me.txtStationSelected.Name = "txtStationSelected"
        Me.txtStationSelected.Size = New System.Drawing.Size(122, 21)
        Me.txtStationSelected.TabIndex = 224
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Location = New System.Drawing.Point(97, 67)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(52, 13)
        Me.Label63.TabIndex = 225
        Me.Label63.Text = "Station:"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.TableLayoutPanel2.ColumnCount = 1
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.pictContactImg, 0, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(235, 24)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(98, 88)
        Me.TableLayoutPanel2.TabIndex = 223
        '
        'pictContactImg
        '
        Me.pictContactImg.Image = Global.miroZa.My.Resources.Resources.Person
        Me.pictContactImg.Location = New System.Drawing.Point(6, 6)
        Me.pictContactImg.Name = "pictContactImg"
        Me.pictContactImg.Size = New System.Drawing.Size(86, 76)
        Me.pictContactImg.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pictContactImg.TabIndex = 0
        Me.pictContactImg.TabStop = False
        '
        'txtSuperisorName
        '
        Me.txtSuperisorName.Location = New System.Drawing.Point(7, 134)
        Me.txtSuperisorName.Name = "txtSuperisorName"
        Me.txtSuperisorName.Size = New System.Drawing.Size(217, 21)
        Me.txtSuperisorName.TabIndex = 222
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(6, 118)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(74, 13)
        Me.Label18.TabIndex = 221
        Me.Label18.Text = "Supervisor:"
        '
        'txtExtensionSelected
        '
        Me.txtExtensionSelected.Location = New System.Drawing.Point(8, 83)
        Me.txtExtensionSelected.Name = "txtExtensionSelected"
        Me.txtExtensionSelected.Size = New System.Drawing.Size(87, 21)
        Me.txtExtensionSelected.TabIndex = 217
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(23, 67)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(67, 13)
        Me.Label16.TabIndex = 218
        Me.Label16.Text = "Extension:"
        '
        'txtUserSelected
        '
        Me.txtUserSelected.Location = New System.Drawing.Point(6, 38)
        Me.txtUserSelected.Name = "txtUserSelected"
        Me.txtUserSelected.Size = New System.Drawing.Size(218, 21)
        Me.txtUserSelected.TabIndex = 214
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(5, 22)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(45, 13)
        Me.Label17.TabIndex = 213
        Me.Label17.Text = "Name:"
        '
        'GroupBox13
        '
        Me.GroupBox13.Controls.Add(Me.txtTalkTime)
        Me.GroupBox13.Controls.Add(Me.Label26)
        Me.GroupBox13.Controls.Add(Me.Label23)
        Me.GroupBox13.Controls.Add(Me.txtPhoneClient)
        Me.GroupBox13.Controls.Add(Me.txtClientName)
        Me.GroupBox13.Controls.Add(Me.Label4)
        Me.GroupBox13.Controls.Add(Me.lblClickDial)
        Me.GroupBox13.Location = New System.Drawing.Point(3, 198)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(344, 110)
        Me.GroupBox13.TabIndex = 225
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "Caller Informations:"
        '
        'txtTalkTime
        '
        Me.txtTalkTime.Location = New System.Drawing.Point(260, 40)
        Me.txtTalkTime.Name = "txtTalkTime"
        Me.txtTalkTime.Size = New System.Drawing.Size(73, 21)
        Me.txtTalkTime.TabIndex = 221
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(259, 25)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(68, 13)
        Me.Label26.TabIndex = 222
        Me.Label26.Text = "Talk Time:"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(23, 24)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(47, 13)
        Me.Label23.TabIndex = 213
        Me.Label23.Text = "Phone:"
        '
        'txtPhoneClient
        '
        Me.txtPhoneClient.Location = New System.Drawing.Point(8, 40)
        Me.txtPhoneClient.Name = "txtPhoneClient"
        Me.txtPhoneClient.Size = New System.Drawing.Size(242, 21)
        Me.txtPhoneClient.TabIndex = 212
        '
        'txtClientName
        '
        Me.txtClientName.Location = New System.Drawing.Point(7, 79)
        Me.txtClientName.Name = "txtClientName"
        Me.txtClientName.Size = New System.Drawing.Size(245, 21)
        Me.txtClientName.TabIndex = 214
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(4, 63)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(45, 13)
        Me.Label4.TabIndex = 211
        Me.Label4.Text = "Name:"
        '
        'lblClickDial
        '
        Me.lblClickDial.Image = Global.miroZa.My.Resources.Resources.Phone_number1
        Me.lblClickDial.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblClickDial.Location = New System.Drawing.Point(5, 22)
        Me.lblClickDial.Name = "lblClickDial"
        Me.lblClickDial.Size = New System.Drawing.Size(21, 16)
        Me.lblClickDial.TabIndex = 210
        Me.lblClickDial.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(351, 32)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(87, 13)
        Me.Label19.TabIndex = 223
        Me.Label19.Text = "Observations:"
        '
        'txtNote
        '
        Me.txtNote.Location = New System.Drawing.Point(353, 48)
        Me.txtNote.Multiline = True
        Me.txtNote.Name = "txtNote"
        Me.txtNote.Size = New System.Drawing.Size(284, 260)
        Me.txtNote.TabIndex = 210
        '
        'Panel29
        '
        Me.Panel29.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel29.BackgroundImage = Global.miroZa.My.Resources.Resources.cell_blue
        Me.Panel29.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel29.Controls.Add(Me.lstDispositionScript)
        Me.Panel29.Controls.Add(Me.Label28)
        Me.Panel29.Location = New System.Drawing.Point(1, 2)
        Me.Panel29.Name = "Panel29"
        Me.Panel29.Size = New System.Drawing.Size(647, 22)
        Me.Panel29.TabIndex = 47
        '
        'lstDispositionScript
        '
        Me.lstDispositionScript.AutoSize = True
        Me.lstDispositionScript.BackColor = System.Drawing.Color.Transparent
        Me.lstDispositionScript.Location = New System.Drawing.Point(237, 4)
        Me.lstDispositionScript.Name = "lstDispositionScript"
        Me.lstDispositionScript.Size = New System.Drawing.Size(0, 13)
        Me.lstDispositionScript.TabIndex = 226
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label28.Location = New System.Drawing.Point(2, 3)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(151, 14)
        Me.Label28.TabIndex = 0
        Me.Label28.Text = "Call Informations"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.grpboxSearcFilter)
        Me.TabPage3.Controls.Add(Me.GroupBox14)
        Me.TabPage3.Controls.Add(Me.GroupBox8)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(654, 339)
        Me.TabPage3.TabIndex = 4
        Me.TabPage3.Text = "Recorded Calls "
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'grpboxSearcFilter
        '
        Me.grpboxSearcFilter.Controls.Add(Me.btnSelCompanyCall)
        Me.grpboxSearcFilter.Controls.Add(Me.chkHistoryCalls)
        Me.grpboxSearcFilter.Controls.Add(Me.cmbDisposition)
        Me.grpboxSearcFilter.Controls.Add(Me.Label60)
        Me.grpboxSearcFilter.Controls.Add(Me.cmbCallTypeFilter)
        Me.grpboxSearcFilter.Controls.Add(Me.cmbUserIDFilter)
        Me.grpboxSearcFilter.Controls.Add(Me.Label25)
        Me.grpboxSearcFilter.Controls.Add(Me.dtpEndTime)
        Me.grpboxSearcFilter.Controls.Add(Me.Label42)
        Me.grpboxSearcFilter.Controls.Add(Me.dtpInitTime)
        Me.grpboxSearcFilter.Controls.Add(Me.Label24)
        Me.grpboxSearcFilter.Controls.Add(Me.dtpEndDate)
        Me.grpboxSearcFilter.Controls.Add(Me.cmbUserFilter)
        Me.grpboxSearcFilter.Controls.Add(Me.Label41)
        Me.grpboxSearcFilter.Controls.Add(Me.chkusedatetime)
        Me.grpboxSearcFilter.Controls.Add(Me.lblDateFilter)
        Me.grpboxSearcFilter.Controls.Add(Me.dtpInitDate)
        Me.grpboxSearcFilter.Controls.Add(Me.cmdFilterCalls)
        Me.grpboxSearcFilter.Controls.Add(Me.Label40)
        Me.grpboxSearcFilter.Location = New System.Drawing.Point(3, 3)
        Me.grpboxSearcFilter.Name = "grpboxSearcFilter"
        Me.grpboxSearcFilter.Size = New System.Drawing.Size(461, 106)
        Me.grpboxSearcFilter.TabIndex = 327
        Me.grpboxSearcFilter.TabStop = False
        '
        'btnSelCompanyCall
        '
        Me.btnSelCompanyCall.BackgroundImage = CType(resources.GetObject("btnSelCompanyCall.BackgroundImage"), System.Drawing.Image)
        Me.btnSelCompanyCall.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnSelCompanyCall.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnSelCompanyCall.FlatAppearance.BorderSize = 0
        Me.btnSelCompanyCall.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSelCompanyCall.Location = New System.Drawing.Point(37, 24)
        Me.btnSelCompanyCall.Name = "btnSelCompanyCall"
        Me.btnSelCompanyCall.Size = New System.Drawing.Size(14, 13)
        Me.btnSelCompanyCall.TabIndex = 399
        Me.btnSelCompanyCall.UseVisualStyleBackColor = True
        '
        'chkHistoryCalls
        '
        Me.chkHistoryCalls.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkHistoryCalls.Location = New System.Drawing.Point(121, 6)
        Me.chkHistoryCalls.Name = "chkHistoryCalls"
        Me.chkHistoryCalls.Size = New System.Drawing.Size(70, 16)
        Me.chkHistoryCalls.TabIndex = 396
        Me.chkHistoryCalls.Text = "History"
        '
        'cmbDisposition
        '
        Me.cmbDisposition.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDisposition.Location = New System.Drawing.Point(58, 78)
        Me.cmbDisposition.Name = "cmbDisposition"
        Me.cmbDisposition.Size = New System.Drawing.Size(134, 21)
        Me.cmbDisposition.TabIndex = 392
        '
        'Label60
        '
        Me.Label60.Location = New System.Drawing.Point(3, 77)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(62, 16)
        Me.Label60.TabIndex = 391
        Me.Label60.Text = "Status :"
        '
        'cmbCallTypeFilter
        '
        Me.cmbCallTypeFilter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCallTypeFilter.Location = New System.Drawing.Point(58, 51)
        Me.cmbCallTypeFilter.Name = "cmbCallTypeFilter"
        Me.cmbCallTypeFilter.Size = New System.Drawing.Size(134, 21)
        Me.cmbCallTypeFilter.TabIndex = 383
        '
        'cmbUserIDFilter
        '
        Me.cmbUserIDFilter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUserIDFilter.Location = New System.Drawing.Point(205, 85)
        Me.cmbUserIDFilter.Name = "cmbUserIDFilter"
        Me.cmbUserIDFilter.Size = New System.Drawing.Size(120, 21)
        Me.cmbUserIDFilter.TabIndex = 390
        Me.cmbUserIDFilter.Visible = False
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(310, 54)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(68, 16)
        Me.Label25.TabIndex = 389
        Me.Label25.Text = "Time To:"
        '
        'dtpEndTime
        '
        Me.dtpEndTime.Enabled = False
        Me.dtpEndTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpEndTime.Location = New System.Drawing.Point(313, 71)
        Me.dtpEndTime.Name = "dtpEndTime"
        Me.dtpEndTime.Size = New System.Drawing.Size(94, 20)
        Me.dtpEndTime.TabIndex = 388
        '
        'Label42
        '
        Me.Label42.Location = New System.Drawing.Point(310, 11)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(68, 16)
        Me.Label42.TabIndex = 387
        Me.Label42.Text = "Time From:"
        '
        'dtpInitTime
        '
        Me.dtpInitTime.Enabled = False
        Me.dtpInitTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpInitTime.Location = New System.Drawing.Point(313, 28)
        Me.dtpInitTime.Name = "dtpInitTime"
        Me.dtpInitTime.Size = New System.Drawing.Size(94, 20)
        Me.dtpInitTime.TabIndex = 386
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(202, 53)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(68, 16)
        Me.Label24.TabIndex = 385
        Me.Label24.Text = "Date To:"
        '
        'dtpEndDate
        '
        Me.dtpEndDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpEndDate.Location = New System.Drawing.Point(205, 70)
        Me.dtpEndDate.Name = "dtpEndDate"
        Me.dtpEndDate.Size = New System.Drawing.Size(94, 20)
        Me.dtpEndDate.TabIndex = 384
        '
        'cmbUserFilter
        '
        Me.cmbUserFilter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUserFilter.Location = New System.Drawing.Point(58, 22)
        Me.cmbUserFilter.Name = "cmbUserFilter"
        Me.cmbUserFilter.Size = New System.Drawing.Size(134, 21)
        Me.cmbUserFilter.TabIndex = 18
        '
        'Label41
        '
        Me.Label41.Location = New System.Drawing.Point(3, 51)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(62, 16)
        Me.Label41.TabIndex = 382
        Me.Label41.Text = "Call Type :"
        '
        'chkusedatetime
        '
        Me.chkusedatetime.Location = New System.Drawing.Point(385, 9)
        Me.chkusedatetime.Name = "chkusedatetime"
        Me.chkusedatetime.Size = New System.Drawing.Size(70, 16)
        Me.chkusedatetime.TabIndex = 378
        Me.chkusedatetime.Text = "Use time"
        '
        'lblDateFilter
        '
        Me.lblDateFilter.Location = New System.Drawing.Point(202, 10)
        Me.lblDateFilter.Name = "lblDateFilter"
        Me.lblDateFilter.Size = New System.Drawing.Size(68, 16)
        Me.lblDateFilter.TabIndex = 376
        Me.lblDateFilter.Text = "Date From:"
        '
        'dtpInitDate
        '
        Me.dtpInitDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpInitDate.Location = New System.Drawing.Point(205, 27)
        Me.dtpInitDate.Name = "dtpInitDate"
        Me.dtpInitDate.Size = New System.Drawing.Size(94, 20)
        Me.dtpInitDate.TabIndex = 375
        '
        'cmdFilterCalls
        '
        Me.cmdFilterCalls.Image = Global.miroZa.My.Resources.Resources.Accept
        Me.cmdFilterCalls.Location = New System.Drawing.Point(425, 29)
        Me.cmdFilterCalls.Name = "cmdFilterCalls"
        Me.cmdFilterCalls.Size = New System.Drawing.Size(30, 60)
        Me.cmdFilterCalls.TabIndex = 373
        Me.cmdFilterCalls.UseVisualStyleBackColor = True
        '
        'Label40
        '
        Me.Label40.Location = New System.Drawing.Point(3, 23)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(56, 16)
        Me.Label40.TabIndex = 17
        Me.Label40.Text = "User :"
        '
        'GroupBox14
        '
        Me.GroupBox14.Controls.Add(Me.chkAutoSearch)
        Me.GroupBox14.Controls.Add(Me.chkUseFilter)
        Me.GroupBox14.Controls.Add(Me.btnFind)
        Me.GroupBox14.Controls.Add(Me.Label48)
        Me.GroupBox14.Controls.Add(Me.cmbSearchParams)
        Me.GroupBox14.Controls.Add(Me.Label49)
        Me.GroupBox14.Controls.Add(Me.cmbSearchBy)
        Me.GroupBox14.Location = New System.Drawing.Point(470, 3)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(180, 106)
        Me.GroupBox14.TabIndex = 325
        Me.GroupBox14.TabStop = False
        '
        'chkAutoSearch
        '
        Me.chkAutoSearch.Location = New System.Drawing.Point(67, 5)
        Me.chkAutoSearch.Name = "chkAutoSearch"
        Me.chkAutoSearch.Size = New System.Drawing.Size(88, 16)
        Me.chkAutoSearch.TabIndex = 375
        Me.chkAutoSearch.Text = "Auto Search"
        Me.chkAutoSearch.Visible = False
        '
        'chkUseFilter
        '
        Me.chkUseFilter.Checked = True
        Me.chkUseFilter.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUseFilter.Location = New System.Drawing.Point(102, 9)
        Me.chkUseFilter.Name = "chkUseFilter"
        Me.chkUseFilter.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkUseFilter.Size = New System.Drawing.Size(70, 16)
        Me.chkUseFilter.TabIndex = 374
        Me.chkUseFilter.Text = "Use filter"
        Me.chkUseFilter.Visible = False
        '
        'btnFind
        '
        Me.btnFind.Image = Global.miroZa.My.Resources.Resources.Search
        Me.btnFind.Location = New System.Drawing.Point(140, 30)
        Me.btnFind.Name = "btnFind"
        Me.btnFind.Size = New System.Drawing.Size(32, 57)
        Me.btnFind.TabIndex = 372
        Me.btnFind.UseVisualStyleBackColor = True
        '
        'Label48
        '
        Me.Label48.Location = New System.Drawing.Point(6, 51)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(84, 16)
        Me.Label48.TabIndex = 22
        Me.Label48.Text = "Parameter"
        '
        'cmbSearchParams
        '
        Me.cmbSearchParams.Location = New System.Drawing.Point(8, 67)
        Me.cmbSearchParams.Name = "cmbSearchParams"
        Me.cmbSearchParams.Size = New System.Drawing.Size(126, 21)
        Me.cmbSearchParams.TabIndex = 21
        '
        'Label49
        '
        Me.Label49.Location = New System.Drawing.Point(4, 10)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(144, 16)
        Me.Label49.TabIndex = 17
        Me.Label49.Text = "Search by"
        '
        'cmbSearchBy
        '
        Me.cmbSearchBy.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSearchBy.Location = New System.Drawing.Point(7, 26)
        Me.cmbSearchBy.Name = "cmbSearchBy"
        Me.cmbSearchBy.Size = New System.Drawing.Size(127, 21)
        Me.cmbSearchBy.TabIndex = 18
        '
        'GroupBox8
        '
        Me.GroupBox8.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox8.Controls.Add(Me.lblTotalCall)
        Me.GroupBox8.Controls.Add(Me.ProgressBarWave)
        Me.GroupBox8.Controls.Add(Me.dgrdCallList)
        Me.GroupBox8.Controls.Add(Me.ToolStrip2)
        Me.GroupBox8.Controls.Add(Me.Panel22)
        Me.GroupBox8.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox8.Location = New System.Drawing.Point(3, 111)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox8.Size = New System.Drawing.Size(645, 226)
        Me.GroupBox8.TabIndex = 122
        Me.GroupBox8.TabStop = False
        '
        'lblTotalCall
        '
        Me.lblTotalCall.BackColor = System.Drawing.Color.Transparent
        Me.lblTotalCall.Location = New System.Drawing.Point(586, 203)
        Me.lblTotalCall.Name = "lblTotalCall"
        Me.lblTotalCall.Size = New System.Drawing.Size(55, 15)
        Me.lblTotalCall.TabIndex = 332
        Me.lblTotalCall.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ProgressBarWave
        '
        Me.ProgressBarWave.Location = New System.Drawing.Point(480, 196)
        Me.ProgressBarWave.Name = "ProgressBarWave"
        Me.ProgressBarWave.Size = New System.Drawing.Size(105, 11)
        Me.ProgressBarWave.TabIndex = 206
        Me.ProgressBarWave.Visible = False
        '
        'dgrdCallList
        '
        Me.dgrdCallList.AllowSorting = False
        Me.dgrdCallList.CaptionVisible = False
        Me.dgrdCallList.DataMember = ""
        Me.dgrdCallList.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgrdCallList.Location = New System.Drawing.Point(1, 27)
        Me.dgrdCallList.Name = "dgrdCallList"
        Me.dgrdCallList.ReadOnly = True
        Me.dgrdCallList.Size = New System.Drawing.Size(645, 170)
        Me.dgrdCallList.TabIndex = 325
        Me.dgrdCallList.TabStop = False
        '
        'ToolStrip2
        '
        Me.ToolStrip2.AutoSize = False
        Me.ToolStrip2.BackgroundImage = Global.miroZa.My.Resources.Resources.cell_blue
        Me.ToolStrip2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ToolStrip2.CanOverflow = False
        Me.ToolStrip2.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip2.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tstbtnPlayWave, Me.ToolStripLabel7, Me.tstbtnPauseWave, Me.tstbtnStopWave, Me.ToolStripLabel8, Me.txtButtonRewind, Me.txtButtonForward, Me.tstBtnExportSel, Me.ToolStripLabel9, Me.tstBtnExportAll, Me.tstbtnCallRecExportXls})
        Me.ToolStrip2.Location = New System.Drawing.Point(2, 198)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(646, 25)
        Me.ToolStrip2.TabIndex = 205
        '
        'tstbtnPlayWave
        '
        Me.tstbtnPlayWave.Image = CType(resources.GetObject("tstbtnPlayWave.Image"), System.Drawing.Image)
        Me.tstbtnPlayWave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tstbtnPlayWave.Name = "tstbtnPlayWave"
        Me.tstbtnPlayWave.Size = New System.Drawing.Size(49, 22)
        Me.tstbtnPlayWave.Text = "Play"
        '
        'ToolStripLabel7
        '
        Me.ToolStripLabel7.Name = "ToolStripLabel7"
        Me.ToolStripLabel7.Size = New System.Drawing.Size(0, 22)
        '
        'tstbtnPauseWave
        '
        Me.tstbtnPauseWave.Image = CType(resources.GetObject("tstbtnPauseWave.Image"), System.Drawing.Image)
        Me.tstbtnPauseWave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tstbtnPauseWave.Name = "tstbtnPauseWave"
        Me.tstbtnPauseWave.Size = New System.Drawing.Size(58, 22)
        Me.tstbtnPauseWave.Text = "Pause"
        '
        'tstbtnStopWave
        '
        Me.tstbtnStopWave.Image = CType(resources.GetObject("tstbtnStopWave.Image"), System.Drawing.Image)
        Me.tstbtnStopWave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tstbtnStopWave.Name = "tstbtnStopWave"
        Me.tstbtnStopWave.Size = New System.Drawing.Size(51, 22)
        Me.tstbtnStopWave.Text = "Stop"
        Me.tstbtnStopWave.ToolTipText = "Stop"
        '
        'ToolStripLabel8
        '
        Me.ToolStripLabel8.Name = "ToolStripLabel8"
        Me.ToolStripLabel8.Size = New System.Drawing.Size(0, 22)
        '
        'txtButtonRewind
        '
        Me.txtButtonRewind.Image = CType(resources.GetObject("txtButtonRewind.Image"), System.Drawing.Image)
        Me.txtButtonRewind.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.txtButtonRewind.Name = "txtButtonRewind"
        Me.txtButtonRewind.Size = New System.Drawing.Size(66, 22)
        Me.txtButtonRewind.Text = "Rewind"
        '
        'txtButtonForward
        '
        Me.txtButtonForward.Image = CType(resources.GetObject("txtButtonForward.Image"), System.Drawing.Image)
        Me.txtButtonForward.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.txtButtonForward.Name = "txtButtonForward"
        Me.txtButtonForward.Size = New System.Drawing.Size(39, 22)
        Me.txtButtonForward.Text = "FF"
        '
        'tstBtnExportSel
        '
        Me.tstBtnExportSel.Image = CType(resources.GetObject("tstBtnExportSel.Image"), System.Drawing.Image)
        Me.tstBtnExportSel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tstBtnExportSel.Name = "tstBtnExportSel"
        Me.tstBtnExportSel.Size = New System.Drawing.Size(107, 22)
        Me.tstBtnExportSel.Text = "Export Selected"
        Me.tstBtnExportSel.ToolTipText = "Export selected"
        '
        'ToolStripLabel9
        '
        Me.ToolStripLabel9.Name = "ToolStripLabel9"
        Me.ToolStripLabel9.Size = New System.Drawing.Size(0, 22)
        '
        'tstBtnExportAll
        '
        Me.tstBtnExportAll.Image = CType(resources.GetObject("tstBtnExportAll.Image"), System.Drawing.Image)
        Me.tstBtnExportAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tstBtnExportAll.Name = "tstBtnExportAll"
        Me.tstBtnExportAll.Size = New System.Drawing.Size(77, 22)
        Me.tstBtnExportAll.Text = "Export All"
        Me.tstBtnExportAll.ToolTipText = "Export all"
        '
        'tstbtnCallRecExportXls
        '
        Me.tstbtnCallRecExportXls.Image = CType(resources.GetObject("tstbtnCallRecExportXls.Image"), System.Drawing.Image)
        Me.tstbtnCallRecExportXls.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tstbtnCallRecExportXls.Name = "tstbtnCallRecExportXls"
        Me.tstbtnCallRecExportXls.Size = New System.Drawing.Size(103, 22)
        Me.tstbtnCallRecExportXls.Text = "Export to Excel"
        Me.tstbtnCallRecExportXls.ToolTipText = "Export excel"
        '
        'Panel22
        '
        Me.Panel22.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel22.BackgroundImage = Global.miroZa.My.Resources.Resources.cell_blue
        Me.Panel22.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel22.Controls.Add(Me.Label47)
        Me.Panel22.Location = New System.Drawing.Point(1, 2)
        Me.Panel22.Name = "Panel22"
        Me.Panel22.Size = New System.Drawing.Size(644, 25)
        Me.Panel22.TabIndex = 47
        '
        'Label47
        '
        Me.Label47.BackColor = System.Drawing.Color.Transparent
        Me.Label47.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label47.Location = New System.Drawing.Point(2, 3)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(636, 16)
        Me.Label47.TabIndex = 0
        Me.Label47.Text = "Call Recdorded"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TabPage7
        '
        Me.TabPage7.BackColor = System.Drawing.Color.White
        Me.TabPage7.Controls.Add(Me.lblTotalQueue)
        Me.TabPage7.Controls.Add(Me.GroupBox10)
        Me.TabPage7.Controls.Add(Me.GroupBox5)
        Me.TabPage7.Controls.Add(Me.GroupBox7)
        Me.TabPage7.Controls.Add(Me.ToolStrip3)
        Me.TabPage7.Location = New System.Drawing.Point(4, 22)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage7.Size = New System.Drawing.Size(654, 339)
        Me.TabPage7.TabIndex = 1
        Me.TabPage7.Text = "Queue Activities"
        Me.TabPage7.UseVisualStyleBackColor = True
        '
        'lblTotalQueue
        '
        Me.lblTotalQueue.BackColor = System.Drawing.Color.Transparent
        Me.lblTotalQueue.Location = New System.Drawing.Point(583, 315)
        Me.lblTotalQueue.Name = "lblTotalQueue"
        Me.lblTotalQueue.Size = New System.Drawing.Size(55, 15)
        Me.lblTotalQueue.TabIndex = 331
        Me.lblTotalQueue.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox10
        '
        Me.GroupBox10.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox10.Controls.Add(Me.dgrdQueueCalls)
        Me.GroupBox10.Controls.Add(Me.Panel1)
        Me.GroupBox10.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox10.Location = New System.Drawing.Point(1, 112)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox10.Size = New System.Drawing.Size(645, 225)
        Me.GroupBox10.TabIndex = 330
        Me.GroupBox10.TabStop = False
        '
        'dgrdQueueCalls
        '
        Me.dgrdQueueCalls.AllowSorting = False
        Me.dgrdQueueCalls.CaptionVisible = False
        Me.dgrdQueueCalls.DataMember = ""
        Me.dgrdQueueCalls.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgrdQueueCalls.Location = New System.Drawing.Point(1, 27)
        Me.dgrdQueueCalls.Name = "dgrdQueueCalls"
        Me.dgrdQueueCalls.ReadOnly = True
        Me.dgrdQueueCalls.Size = New System.Drawing.Size(645, 170)
        Me.dgrdQueueCalls.TabIndex = 325
        Me.dgrdQueueCalls.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel1.BackgroundImage = Global.miroZa.My.Resources.Resources.cell_blue
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel1.Controls.Add(Me.Label58)
        Me.Panel1.Location = New System.Drawing.Point(1, 2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(644, 25)
        Me.Panel1.TabIndex = 47
        '
        'Label58
        '
        Me.Label58.BackColor = System.Drawing.Color.Transparent
        Me.Label58.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label58.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label58.Location = New System.Drawing.Point(2, 3)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(636, 16)
        Me.Label58.TabIndex = 0
        Me.Label58.Text = "Queue Calls"
        Me.Label58.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.btnSelCompanyQueue)
        Me.GroupBox5.Controls.Add(Me.chkQueueHistory)
        Me.GroupBox5.Controls.Add(Me.cmbUserIDFilterQ)
        Me.GroupBox5.Controls.Add(Me.cmbDispositionQ)
        Me.GroupBox5.Controls.Add(Me.Label5)
        Me.GroupBox5.Controls.Add(Me.cmbQueueList)
        Me.GroupBox5.Controls.Add(Me.Label7)
        Me.GroupBox5.Controls.Add(Me.dtpEndTimeQ)
        Me.GroupBox5.Controls.Add(Me.Label22)
        Me.GroupBox5.Controls.Add(Me.dtpInitTimeQ)
        Me.GroupBox5.Controls.Add(Me.Label43)
        Me.GroupBox5.Controls.Add(Me.dtpEndDateQ)
        Me.GroupBox5.Controls.Add(Me.cmbUserFilterQ)
        Me.GroupBox5.Controls.Add(Me.Label45)
        Me.GroupBox5.Controls.Add(Me.chkusedatetimeQ)
        Me.GroupBox5.Controls.Add(Me.Label46)
        Me.GroupBox5.Controls.Add(Me.dtpInitDateQ)
        Me.GroupBox5.Controls.Add(Me.cmdFilterCallsQ)
        Me.GroupBox5.Controls.Add(Me.Label51)
        Me.GroupBox5.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(461, 106)
        Me.GroupBox5.TabIndex = 329
        Me.GroupBox5.TabStop = False
        '
        'btnSelCompanyQueue
        '
        Me.btnSelCompanyQueue.BackgroundImage = CType(resources.GetObject("btnSelCompanyQueue.BackgroundImage"), System.Drawing.Image)
        Me.btnSelCompanyQueue.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnSelCompanyQueue.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnSelCompanyQueue.FlatAppearance.BorderSize = 0
        Me.btnSelCompanyQueue.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSelCompanyQueue.Location = New System.Drawing.Point(46, 14)
        Me.btnSelCompanyQueue.Name = "btnSelCompanyQueue"
        Me.btnSelCompanyQueue.Size = New System.Drawing.Size(14, 13)
        Me.btnSelCompanyQueue.TabIndex = 400
        Me.btnSelCompanyQueue.UseVisualStyleBackColor = True
        '
    End Sub
End Class
