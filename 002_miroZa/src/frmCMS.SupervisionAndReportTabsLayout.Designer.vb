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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCMS))
        '
        'chkQueueHistory
        '
        Me.chkQueueHistory.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkQueueHistory.Location = New System.Drawing.Point(121, 6)
        Me.chkQueueHistory.Name = "chkQueueHistory"
        Me.chkQueueHistory.Size = New System.Drawing.Size(70, 16)
        Me.chkQueueHistory.TabIndex = 397
        Me.chkQueueHistory.Text = "History"
        '
        'cmbUserIDFilterQ
        '
        Me.cmbUserIDFilterQ.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUserIDFilterQ.Location = New System.Drawing.Point(205, 85)
        Me.cmbUserIDFilterQ.Name = "cmbUserIDFilterQ"
        Me.cmbUserIDFilterQ.Size = New System.Drawing.Size(120, 21)
        Me.cmbUserIDFilterQ.TabIndex = 390
        Me.cmbUserIDFilterQ.Visible = False
        '
        'cmbDispositionQ
        '
        Me.cmbDispositionQ.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDispositionQ.Location = New System.Drawing.Point(58, 78)
        Me.cmbDispositionQ.Name = "cmbDispositionQ"
        Me.cmbDispositionQ.Size = New System.Drawing.Size(134, 21)
        Me.cmbDispositionQ.TabIndex = 392
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(3, 77)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(62, 16)
        Me.Label5.TabIndex = 391
        Me.Label5.Text = "Status :"
        '
        'cmbQueueList
        '
        Me.cmbQueueList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbQueueList.Location = New System.Drawing.Point(58, 51)
        Me.cmbQueueList.Name = "cmbQueueList"
        Me.cmbQueueList.Size = New System.Drawing.Size(134, 21)
        Me.cmbQueueList.TabIndex = 383
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(3, 51)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(62, 16)
        Me.Label7.TabIndex = 382
        Me.Label7.Text = "Queue :"
        '
        'dtpEndTimeQ
        '
        Me.dtpEndTimeQ.Enabled = False
        Me.dtpEndTimeQ.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpEndTimeQ.Location = New System.Drawing.Point(313, 71)
        Me.dtpEndTimeQ.Name = "dtpEndTimeQ"
        Me.dtpEndTimeQ.Size = New System.Drawing.Size(94, 20)
        Me.dtpEndTimeQ.TabIndex = 388
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(310, 54)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(68, 16)
        Me.Label22.TabIndex = 389
        Me.Label22.Text = "Time To:"
        '
        'dtpInitTimeQ
        '
        Me.dtpInitTimeQ.Enabled = False
        Me.dtpInitTimeQ.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpInitTimeQ.Location = New System.Drawing.Point(313, 28)
        Me.dtpInitTimeQ.Name = "dtpInitTimeQ"
        Me.dtpInitTimeQ.Size = New System.Drawing.Size(94, 20)
        Me.dtpInitTimeQ.TabIndex = 386
        '
        'Label43
        '
        Me.Label43.Location = New System.Drawing.Point(310, 11)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(68, 16)
        Me.Label43.TabIndex = 387
        Me.Label43.Text = "Time From:"
        '
        'dtpEndDateQ
        '
        Me.dtpEndDateQ.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpEndDateQ.Location = New System.Drawing.Point(205, 70)
        Me.dtpEndDateQ.Name = "dtpEndDateQ"
        Me.dtpEndDateQ.Size = New System.Drawing.Size(94, 20)
        Me.dtpEndDateQ.TabIndex = 384
        '
        'cmbUserFilterQ
        '
        Me.cmbUserFilterQ.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUserFilterQ.Location = New System.Drawing.Point(58, 22)
        Me.cmbUserFilterQ.Name = "cmbUserFilterQ"
        Me.cmbUserFilterQ.Size = New System.Drawing.Size(134, 21)
        Me.cmbUserFilterQ.TabIndex = 18
        '
        'Label45
        '
        Me.Label45.Location = New System.Drawing.Point(202, 53)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(68, 16)
        Me.Label45.TabIndex = 385
        Me.Label45.Text = "Date To:"
        '
        'chkusedatetimeQ
        '
        Me.chkusedatetimeQ.Location = New System.Drawing.Point(385, 9)
        Me.chkusedatetimeQ.Name = "chkusedatetimeQ"
        Me.chkusedatetimeQ.Size = New System.Drawing.Size(70, 16)
        Me.chkusedatetimeQ.TabIndex = 378
        Me.chkusedatetimeQ.Text = "Use time"
        '
        'Label46
        '
        Me.Label46.Location = New System.Drawing.Point(202, 10)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(68, 16)
        Me.Label46.TabIndex = 376
        Me.Label46.Text = "Date From:"
        '
        'dtpInitDateQ
        '
        Me.dtpInitDateQ.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpInitDateQ.Location = New System.Drawing.Point(205, 27)
        Me.dtpInitDateQ.Name = "dtpInitDateQ"
        Me.dtpInitDateQ.Size = New System.Drawing.Size(94, 20)
        Me.dtpInitDateQ.TabIndex = 375
        '
        'cmdFilterCallsQ
        '
        Me.cmdFilterCallsQ.Image = Global.miroZa.My.Resources.Resources.Accept
        Me.cmdFilterCallsQ.Location = New System.Drawing.Point(425, 29)
        Me.cmdFilterCallsQ.Name = "cmdFilterCallsQ"
        Me.cmdFilterCallsQ.Size = New System.Drawing.Size(30, 60)
        Me.cmdFilterCallsQ.TabIndex = 373
        Me.cmdFilterCallsQ.UseVisualStyleBackColor = True
        '
        'Label51
        '
        Me.Label51.Location = New System.Drawing.Point(3, 23)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(56, 16)
        Me.Label51.TabIndex = 17
        Me.Label51.Text = "User :"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.chkAutoSearchQ)
        Me.GroupBox7.Controls.Add(Me.chkUseFilterQ)
        Me.GroupBox7.Controls.Add(Me.btnFindQ)
        Me.GroupBox7.Controls.Add(Me.Label56)
        Me.GroupBox7.Controls.Add(Me.cmbSearchParamsQ)
        Me.GroupBox7.Controls.Add(Me.Label57)
        Me.GroupBox7.Controls.Add(Me.cmbSearchByQ)
        Me.GroupBox7.Location = New System.Drawing.Point(470, 3)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(180, 106)
        Me.GroupBox7.TabIndex = 328
        Me.GroupBox7.TabStop = False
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
        Me.chkUseFilterQ.Location = New System.Drawing.Point(102, 9)
        Me.chkUseFilterQ.Name = "chkUseFilterQ"
        Me.chkUseFilterQ.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkUseFilterQ.Size = New System.Drawing.Size(70, 16)
        Me.chkUseFilterQ.TabIndex = 374
        Me.chkUseFilterQ.Text = "Use filter"
        Me.chkUseFilterQ.Visible = False
        '
        'btnFindQ
        '
        Me.btnFindQ.Image = Global.miroZa.My.Resources.Resources.Search
        Me.btnFindQ.Location = New System.Drawing.Point(140, 30)
        Me.btnFindQ.Name = "btnFindQ"
        Me.btnFindQ.Size = New System.Drawing.Size(32, 57)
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
        Me.cmbSearchParamsQ.Size = New System.Drawing.Size(126, 21)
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
        Me.cmbSearchByQ.Size = New System.Drawing.Size(127, 21)
        Me.cmbSearchByQ.TabIndex = 18
        '
        'ToolStrip3
        '
        Me.ToolStrip3.AutoSize = False
        Me.ToolStrip3.BackgroundImage = Global.miroZa.My.Resources.Resources.cell_blue
        Me.ToolStrip3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ToolStrip3.CanOverflow = False
        Me.ToolStrip3.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip3.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel10, Me.ToolStripLabel11, Me.ToolStripLabel12, Me.tstbtnCallQueueExportXls})
        Me.ToolStrip3.Location = New System.Drawing.Point(3, 310)
        Me.ToolStrip3.Name = "ToolStrip3"
        Me.ToolStrip3.Size = New System.Drawing.Size(575, 25)
        Me.ToolStrip3.TabIndex = 332
        '
        'ToolStripLabel10
        '
        Me.ToolStripLabel10.Name = "ToolStripLabel10"
        Me.ToolStripLabel10.Size = New System.Drawing.Size(0, 22)
        '
        'ToolStripLabel11
        '
        Me.ToolStripLabel11.Name = "ToolStripLabel11"
        Me.ToolStripLabel11.Size = New System.Drawing.Size(0, 22)
        '
        'ToolStripLabel12
        '
        Me.ToolStripLabel12.Name = "ToolStripLabel12"
        Me.ToolStripLabel12.Size = New System.Drawing.Size(0, 22)
        '
        'tstbtnCallQueueExportXls
        '
        Me.tstbtnCallQueueExportXls.Image = CType(resources.GetObject("tstbtnCallQueueExportXls.Image"), System.Drawing.Image)
        Me.tstbtnCallQueueExportXls.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tstbtnCallQueueExportXls.Name = "tstbtnCallQueueExportXls"
        Me.tstbtnCallQueueExportXls.Size = New System.Drawing.Size(103, 22)
        Me.tstbtnCallQueueExportXls.Text = "Export to Excel"
        Me.tstbtnCallQueueExportXls.ToolTipText = "Export excel"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.GroupBox17)
        Me.TabPage4.Controls.Add(Me.ToolStrip5)
        Me.TabPage4.Controls.Add(Me.Panel26)
        Me.TabPage4.Controls.Add(Me.ListView2)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(654, 339)
        Me.TabPage4.TabIndex = 2
        Me.TabPage4.Text = "Queue Statistics"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'GroupBox17
        '
        Me.GroupBox17.Controls.Add(Me.chkHistory)
        Me.GroupBox17.Controls.Add(Me.cmbQueueStatistics)
        Me.GroupBox17.Controls.Add(Me.Label70)
        Me.GroupBox17.Controls.Add(Me.dtpInitTimeQS)
        Me.GroupBox17.Controls.Add(Me.Label71)
        Me.GroupBox17.Controls.Add(Me.dtpEndDateQS)
        Me.GroupBox17.Controls.Add(Me.cmbQueueRangeBy)
        Me.GroupBox17.Controls.Add(Me.Label72)
        Me.GroupBox17.Controls.Add(Me.chkEnableQS)
        Me.GroupBox17.Controls.Add(Me.Label73)
        Me.GroupBox17.Controls.Add(Me.dtpInitDateQS)
        Me.GroupBox17.Controls.Add(Me.btnShowQStatistics)
        Me.GroupBox17.Controls.Add(Me.Label74)
        Me.GroupBox17.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox17.Name = "GroupBox17"
        Me.GroupBox17.Size = New System.Drawing.Size(645, 62)
        Me.GroupBox17.TabIndex = 330
        Me.GroupBox17.TabStop = False
        '
        'chkHistory
        '
        Me.chkHistory.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkHistory.Location = New System.Drawing.Point(528, 36)
        Me.chkHistory.Name = "chkHistory"
        Me.chkHistory.Size = New System.Drawing.Size(70, 16)
        Me.chkHistory.TabIndex = 396
        Me.chkHistory.Text = "History"
        '
        'cmbQueueStatistics
        '
        Me.cmbQueueStatistics.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbQueueStatistics.Location = New System.Drawing.Point(6, 30)
        Me.cmbQueueStatistics.Name = "cmbQueueStatistics"
        Me.cmbQueueStatistics.Size = New System.Drawing.Size(130, 21)
        Me.cmbQueueStatistics.TabIndex = 383
        '
        'Label70
        '
        Me.Label70.Location = New System.Drawing.Point(3, 13)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(62, 16)
        Me.Label70.TabIndex = 382
        Me.Label70.Text = "Queue :"
        '
        'dtpInitTimeQS
        '
        Me.dtpInitTimeQS.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpInitTimeQS.Location = New System.Drawing.Point(438, 30)
        Me.dtpInitTimeQS.Name = "dtpInitTimeQS"
        Me.dtpInitTimeQS.Size = New System.Drawing.Size(84, 20)
        Me.dtpInitTimeQS.TabIndex = 386
        '
        'Label71
        '
        Me.Label71.Location = New System.Drawing.Point(435, 13)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(68, 16)
        Me.Label71.TabIndex = 387
        Me.Label71.Text = "Time From:"
        '
        'dtpEndDateQS
        '
        Me.dtpEndDateQS.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpEndDateQS.Location = New System.Drawing.Point(338, 30)
        Me.dtpEndDateQS.Name = "dtpEndDateQS"
        Me.dtpEndDateQS.Size = New System.Drawing.Size(94, 20)
        Me.dtpEndDateQS.TabIndex = 384
        '
        'cmbQueueRangeBy
        '
        Me.cmbQueueRangeBy.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbQueueRangeBy.Items.AddRange(New Object() {"Hours", "Days", "Weekly", "Monthly", "Yearly"})
        Me.cmbQueueRangeBy.Location = New System.Drawing.Point(142, 30)
        Me.cmbQueueRangeBy.Name = "cmbQueueRangeBy"
        Me.cmbQueueRangeBy.Size = New System.Drawing.Size(90, 21)
        Me.cmbQueueRangeBy.TabIndex = 390
        '
        'Label72
        '
        Me.Label72.Location = New System.Drawing.Point(139, 13)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(68, 16)
        Me.Label72.TabIndex = 391
        Me.Label72.Text = "Range by :"
        '
        'chkEnableQS
        '
        Me.chkEnableQS.Location = New System.Drawing.Point(528, 14)
        Me.chkEnableQS.Name = "chkEnableQS"
        Me.chkEnableQS.Size = New System.Drawing.Size(70, 16)
        Me.chkEnableQS.TabIndex = 378
        Me.chkEnableQS.Text = "Enable"
        '
        'Label73
        '
        Me.Label73.Location = New System.Drawing.Point(335, 13)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(68, 16)
        Me.Label73.TabIndex = 385
        Me.Label73.Text = "Date To:"
        '
        'dtpInitDateQS
        '
        Me.dtpInitDateQS.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpInitDateQS.Location = New System.Drawing.Point(238, 30)
        Me.dtpInitDateQS.Name = "dtpInitDateQS"
        Me.dtpInitDateQS.Size = New System.Drawing.Size(94, 20)
        Me.dtpInitDateQS.TabIndex = 375
        '
        'btnShowQStatistics
        '
        Me.btnShowQStatistics.Image = Global.miroZa.My.Resources.Resources.Accept
        Me.btnShowQStatistics.Location = New System.Drawing.Point(604, 12)
        Me.btnShowQStatistics.Name = "btnShowQStatistics"
        Me.btnShowQStatistics.Size = New System.Drawing.Size(35, 44)
        Me.btnShowQStatistics.TabIndex = 373
        Me.btnShowQStatistics.UseVisualStyleBackColor = True
        '
        'Label74
        '
        Me.Label74.Location = New System.Drawing.Point(235, 13)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(68, 16)
        Me.Label74.TabIndex = 376
        Me.Label74.Text = "Date From:"
        '
        'ToolStrip5
        '
        Me.ToolStrip5.AutoSize = False
        Me.ToolStrip5.BackgroundImage = Global.miroZa.My.Resources.Resources.cell_blue
        Me.ToolStrip5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ToolStrip5.CanOverflow = False
        Me.ToolStrip5.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip5.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip5.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel16, Me.ToolStripLabel17, Me.ToolStripLabel18, Me.tstBtnExportQS})
        Me.ToolStrip5.Location = New System.Drawing.Point(3, 311)
        Me.ToolStrip5.Name = "ToolStrip5"
        Me.ToolStrip5.Size = New System.Drawing.Size(645, 25)
        Me.ToolStrip5.TabIndex = 333
        '
        'ToolStripLabel16
        '
        Me.ToolStripLabel16.Name = "ToolStripLabel16"
        Me.ToolStripLabel16.Size = New System.Drawing.Size(0, 22)
        '
        'ToolStripLabel17
        '
        Me.ToolStripLabel17.Name = "ToolStripLabel17"
        Me.ToolStripLabel17.Size = New System.Drawing.Size(0, 22)
        '
        'ToolStripLabel18
        '
        Me.ToolStripLabel18.Name = "ToolStripLabel18"
        Me.ToolStripLabel18.Size = New System.Drawing.Size(0, 22)
        '
        'tstBtnExportQS
        '
        Me.tstBtnExportQS.Image = CType(resources.GetObject("tstBtnExportQS.Image"), System.Drawing.Image)
        Me.tstBtnExportQS.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tstBtnExportQS.Name = "tstBtnExportQS"
        Me.tstBtnExportQS.Size = New System.Drawing.Size(103, 22)
        Me.tstBtnExportQS.Text = "Export to Excel"
        Me.tstBtnExportQS.ToolTipText = "Export excel"
        '
        'Panel26
        '
        Me.Panel26.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel26.BackgroundImage = Global.miroZa.My.Resources.Resources.cell_blue
        Me.Panel26.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel26.Controls.Add(Me.Label67)
        Me.Panel26.Location = New System.Drawing.Point(3, 68)
        Me.Panel26.Name = "Panel26"
        Me.Panel26.Size = New System.Drawing.Size(645, 25)
        Me.Panel26.TabIndex = 47
        '
        'Label67
        '
        Me.Label67.BackColor = System.Drawing.Color.Transparent
        Me.Label67.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label67.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label67.Location = New System.Drawing.Point(2, 3)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(636, 16)
        Me.Label67.TabIndex = 0
        Me.Label67.Text = "Queue Statistics"
        Me.Label67.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ListView2
        '
        Me.ListView2.FullRowSelect = True
        Me.ListView2.GridLines = True
        Me.ListView2.Location = New System.Drawing.Point(3, 93)
        Me.ListView2.Name = "ListView2"
        Me.ListView2.Size = New System.Drawing.Size(645, 216)
        Me.ListView2.TabIndex = 331
        Me.ListView2.UseCompatibleStateImageBehavior = False
        Me.ListView2.View = System.Windows.Forms.View.Details
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.ToolStrip7)
        Me.TabPage5.Controls.Add(Me.GroupBox20)
        Me.TabPage5.Controls.Add(Me.GroupBox21)
        Me.TabPage5.Controls.Add(Me.GroupBox18)
        Me.TabPage5.Controls.Add(Me.GroupBox19)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(654, 339)
        Me.TabPage5.TabIndex = 3
        Me.TabPage5.Text = "Quality Viewer"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'ToolStrip7
        '
        Me.ToolStrip7.AutoSize = False
        Me.ToolStrip7.BackgroundImage = Global.miroZa.My.Resources.Resources.cell_blue
        Me.ToolStrip7.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ToolStrip7.CanOverflow = False
        Me.ToolStrip7.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip7.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip7.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel22, Me.ToolStripLabel23, Me.ToolStripLabel24, Me.tstBtnExportQualityViewer})
        Me.ToolStrip7.Location = New System.Drawing.Point(3, 311)
        Me.ToolStrip7.Name = "ToolStrip7"
        Me.ToolStrip7.Size = New System.Drawing.Size(645, 25)
        Me.ToolStrip7.TabIndex = 334
        '
        'ToolStripLabel22
        '
        Me.ToolStripLabel22.Name = "ToolStripLabel22"
        Me.ToolStripLabel22.Size = New System.Drawing.Size(0, 22)
        '
        'ToolStripLabel23
        '
        Me.ToolStripLabel23.Name = "ToolStripLabel23"
        Me.ToolStripLabel23.Size = New System.Drawing.Size(0, 22)
        '
        'ToolStripLabel24
        '
        Me.ToolStripLabel24.Name = "ToolStripLabel24"
        Me.ToolStripLabel24.Size = New System.Drawing.Size(0, 22)
        '
        'tstBtnExportQualityViewer
        '
        Me.tstBtnExportQualityViewer.Image = CType(resources.GetObject("tstBtnExportQualityViewer.Image"), System.Drawing.Image)
        Me.tstBtnExportQualityViewer.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tstBtnExportQualityViewer.Name = "tstBtnExportQualityViewer"
        Me.tstBtnExportQualityViewer.Size = New System.Drawing.Size(103, 22)
        Me.tstBtnExportQualityViewer.Text = "Export to Excel"
        Me.tstBtnExportQualityViewer.ToolTipText = "Export excel"
        '
        'GroupBox20
        '
        Me.GroupBox20.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox20.Controls.Add(Me.dgrdSupervisions)
        Me.GroupBox20.Controls.Add(Me.Panel34)
        Me.GroupBox20.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox20.Location = New System.Drawing.Point(1, 112)
        Me.GroupBox20.Name = "GroupBox20"
        Me.GroupBox20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox20.Size = New System.Drawing.Size(645, 198)
        Me.GroupBox20.TabIndex = 330
        Me.GroupBox20.TabStop = False
        '
        'dgrdSupervisions
        '
        Me.dgrdSupervisions.AllowSorting = False
        Me.dgrdSupervisions.CaptionVisible = False
        Me.dgrdSupervisions.DataMember = ""
        Me.dgrdSupervisions.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgrdSupervisions.Location = New System.Drawing.Point(1, 27)
        Me.dgrdSupervisions.Name = "dgrdSupervisions"
        Me.dgrdSupervisions.ReadOnly = True
        Me.dgrdSupervisions.Size = New System.Drawing.Size(645, 170)
        Me.dgrdSupervisions.TabIndex = 325
        Me.dgrdSupervisions.TabStop = False
        '
        'Panel34
        '
        Me.Panel34.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel34.BackgroundImage = Global.miroZa.My.Resources.Resources.cell_blue
        Me.Panel34.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel34.Controls.Add(Me.Label84)
        Me.Panel34.Location = New System.Drawing.Point(1, 2)
        Me.Panel34.Name = "Panel34"
        Me.Panel34.Size = New System.Drawing.Size(644, 25)
        Me.Panel34.TabIndex = 47
        '
        'Label84
        '
        Me.Label84.BackColor = System.Drawing.Color.Transparent
        Me.Label84.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label84.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label84.Location = New System.Drawing.Point(2, 3)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(636, 16)
        Me.Label84.TabIndex = 0
        Me.Label84.Text = "Supervised Calls"
        Me.Label84.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox21
        '
        Me.GroupBox21.Controls.Add(Me.chkAutoSearchQV)
        Me.GroupBox21.Controls.Add(Me.chkUseFilterQV)
        Me.GroupBox21.Controls.Add(Me.btnFindQV)
        Me.GroupBox21.Controls.Add(Me.Label85)
        Me.GroupBox21.Controls.Add(Me.cmbSearchParamsQV)
        Me.GroupBox21.Controls.Add(Me.Label86)
        Me.GroupBox21.Controls.Add(Me.cmbSearchByQV)
        Me.GroupBox21.Location = New System.Drawing.Point(470, 3)
        Me.GroupBox21.Name = "GroupBox21"
        Me.GroupBox21.Size = New System.Drawing.Size(180, 106)
        Me.GroupBox21.TabIndex = 328
        Me.GroupBox21.TabStop = False
        '
        'chkAutoSearchQV
        '
        Me.chkAutoSearchQV.Location = New System.Drawing.Point(67, 5)
        Me.chkAutoSearchQV.Name = "chkAutoSearchQV"
        Me.chkAutoSearchQV.Size = New System.Drawing.Size(88, 16)
        Me.chkAutoSearchQV.TabIndex = 375
        Me.chkAutoSearchQV.Text = "Auto Search"
        Me.chkAutoSearchQV.Visible = False
        '
        'chkUseFilterQV
        '
        Me.chkUseFilterQV.Checked = True
        Me.chkUseFilterQV.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUseFilterQV.Location = New System.Drawing.Point(102, 9)
        Me.chkUseFilterQV.Name = "chkUseFilterQV"
        Me.chkUseFilterQV.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkUseFilterQV.Size = New System.Drawing.Size(70, 16)
        Me.chkUseFilterQV.TabIndex = 374
        Me.chkUseFilterQV.Text = "Use filter"
        Me.chkUseFilterQV.Visible = False
        '
        'btnFindQV
        '
        Me.btnFindQV.Image = Global.miroZa.My.Resources.Resources.Search
        Me.btnFindQV.Location = New System.Drawing.Point(140, 30)
        Me.btnFindQV.Name = "btnFindQV"
        Me.btnFindQV.Size = New System.Drawing.Size(32, 57)
        Me.btnFindQV.TabIndex = 372
        Me.btnFindQV.UseVisualStyleBackColor = True
        '
        'Label85
        '
        Me.Label85.Location = New System.Drawing.Point(6, 51)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(84, 16)
        Me.Label85.TabIndex = 22
        Me.Label85.Text = "Parameter"
        '
        'cmbSearchParamsQV
        '
        Me.cmbSearchParamsQV.Location = New System.Drawing.Point(8, 67)
        Me.cmbSearchParamsQV.Name = "cmbSearchParamsQV"
        Me.cmbSearchParamsQV.Size = New System.Drawing.Size(126, 21)
        Me.cmbSearchParamsQV.TabIndex = 21
        '
        'Label86
        '
        Me.Label86.Location = New System.Drawing.Point(4, 10)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(144, 16)
        Me.Label86.TabIndex = 17
        Me.Label86.Text = "Search by"
        '
        'cmbSearchByQV
        '
        Me.cmbSearchByQV.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSearchByQV.Location = New System.Drawing.Point(7, 26)
        Me.cmbSearchByQV.Name = "cmbSearchByQV"
        Me.cmbSearchByQV.Size = New System.Drawing.Size(127, 21)
        Me.cmbSearchByQV.TabIndex = 18
        '
        'GroupBox18
        '
        Me.GroupBox18.Controls.Add(Me.cmbSupervIDFilterQV)
        Me.GroupBox18.Controls.Add(Me.cmbUserIDFilterQV)
        Me.GroupBox18.Controls.Add(Me.cmbSupervFilterQV)
        Me.GroupBox18.Controls.Add(Me.Label59)
        Me.GroupBox18.Controls.Add(Me.cmbQueueQV)
        Me.GroupBox18.Controls.Add(Me.Label76)
        Me.GroupBox18.Controls.Add(Me.dtpEndTimeQv)
        Me.GroupBox18.Controls.Add(Me.Label77)
        Me.GroupBox18.Controls.Add(Me.dtpInitTimeQV)
        Me.GroupBox18.Controls.Add(Me.Label78)
        Me.GroupBox18.Controls.Add(Me.dtpEndDateQV)
        Me.GroupBox18.Controls.Add(Me.cmbUserFilterQV)
        Me.GroupBox18.Controls.Add(Me.Label79)
        Me.GroupBox18.Controls.Add(Me.chkusedatetimeQV)
        Me.GroupBox18.Controls.Add(Me.Label80)
        Me.GroupBox18.Controls.Add(Me.dtpInitDateQV)
        Me.GroupBox18.Controls.Add(Me.cmdFilterCallsQV)
        Me.GroupBox18.Controls.Add(Me.Label81)
        Me.GroupBox18.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox18.Name = "GroupBox18"
        Me.GroupBox18.Size = New System.Drawing.Size(461, 106)
        Me.GroupBox18.TabIndex = 329
        Me.GroupBox18.TabStop = False
        '
        'cmbSupervIDFilterQV
        '
        Me.cmbSupervIDFilterQV.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSupervIDFilterQV.Location = New System.Drawing.Point(205, 92)
        Me.cmbSupervIDFilterQV.Name = "cmbSupervIDFilterQV"
        Me.cmbSupervIDFilterQV.Size = New System.Drawing.Size(120, 21)
        Me.cmbSupervIDFilterQV.TabIndex = 393
        Me.cmbSupervIDFilterQV.Visible = False
        '
        'cmbUserIDFilterQV
        '
        Me.cmbUserIDFilterQV.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUserIDFilterQV.Location = New System.Drawing.Point(205, 85)
        Me.cmbUserIDFilterQV.Name = "cmbUserIDFilterQV"
        Me.cmbUserIDFilterQV.Size = New System.Drawing.Size(120, 21)
        Me.cmbUserIDFilterQV.TabIndex = 390
        Me.cmbUserIDFilterQV.Visible = False
        '
        'cmbSupervFilterQV
        '
        Me.cmbSupervFilterQV.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSupervFilterQV.Location = New System.Drawing.Point(58, 78)
        Me.cmbSupervFilterQV.Name = "cmbSupervFilterQV"
        Me.cmbSupervFilterQV.Size = New System.Drawing.Size(134, 21)
        Me.cmbSupervFilterQV.TabIndex = 392
        '
        'Label59
        '
        Me.Label59.Location = New System.Drawing.Point(3, 77)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(62, 16)
        Me.Label59.TabIndex = 391
        Me.Label59.Text = "Supervisor :"
        '
        'cmbQueueQV
        '
        Me.cmbQueueQV.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbQueueQV.Location = New System.Drawing.Point(58, 51)
        Me.cmbQueueQV.Name = "cmbQueueQV"
        Me.cmbQueueQV.Size = New System.Drawing.Size(134, 21)
        Me.cmbQueueQV.TabIndex = 383
        '
        'Label76
        '
        Me.Label76.Location = New System.Drawing.Point(3, 51)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(62, 16)
        Me.Label76.TabIndex = 382
        Me.Label76.Text = "Queue :"
        '
        'dtpEndTimeQv
        '
        Me.dtpEndTimeQv.Enabled = False
        Me.dtpEndTimeQv.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpEndTimeQv.Location = New System.Drawing.Point(313, 71)
        Me.dtpEndTimeQv.Name = "dtpEndTimeQv"
        Me.dtpEndTimeQv.Size = New System.Drawing.Size(94, 20)
        Me.dtpEndTimeQv.TabIndex = 388
        '
        'Label77
        '
        Me.Label77.Location = New System.Drawing.Point(310, 54)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(68, 16)
        Me.Label77.TabIndex = 389
        Me.Label77.Text = "Time To:"
        '
        'dtpInitTimeQV
        '
        Me.dtpInitTimeQV.Enabled = False
        Me.dtpInitTimeQV.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpInitTimeQV.Location = New System.Drawing.Point(313, 28)
        Me.dtpInitTimeQV.Name = "dtpInitTimeQV"
        Me.dtpInitTimeQV.Size = New System.Drawing.Size(94, 20)
        Me.dtpInitTimeQV.TabIndex = 386
        '
        'Label78
        '
        Me.Label78.Location = New System.Drawing.Point(310, 11)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(68, 16)
        Me.Label78.TabIndex = 387
        Me.Label78.Text = "Time From:"
        '
        'dtpEndDateQV
        '
        Me.dtpEndDateQV.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpEndDateQV.Location = New System.Drawing.Point(205, 70)
        Me.dtpEndDateQV.Name = "dtpEndDateQV"
        Me.dtpEndDateQV.Size = New System.Drawing.Size(94, 20)
        Me.dtpEndDateQV.TabIndex = 384
        '
        'cmbUserFilterQV
        '
        Me.cmbUserFilterQV.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUserFilterQV.Location = New System.Drawing.Point(58, 22)
        Me.cmbUserFilterQV.Name = "cmbUserFilterQV"
        Me.cmbUserFilterQV.Size = New System.Drawing.Size(134, 21)
        Me.cmbUserFilterQV.TabIndex = 18
        '
        'Label79
        '
        Me.Label79.Location = New System.Drawing.Point(202, 53)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(68, 16)
        Me.Label79.TabIndex = 385
        Me.Label79.Text = "Date To:"
        '
        'chkusedatetimeQV
        '
        Me.chkusedatetimeQV.Location = New System.Drawing.Point(385, 9)
        Me.chkusedatetimeQV.Name = "chkusedatetimeQV"
        Me.chkusedatetimeQV.Size = New System.Drawing.Size(70, 16)
        Me.chkusedatetimeQV.TabIndex = 378
        Me.chkusedatetimeQV.Text = "Use time"
        '
        'Label80
        '
        Me.Label80.Location = New System.Drawing.Point(202, 10)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(68, 16)
        Me.Label80.TabIndex = 376
        Me.Label80.Text = "Date From:"
        '
        'dtpInitDateQV
        '
        Me.dtpInitDateQV.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpInitDateQV.Location = New System.Drawing.Point(205, 27)
        Me.dtpInitDateQV.Name = "dtpInitDateQV"
        Me.dtpInitDateQV.Size = New System.Drawing.Size(94, 20)
        Me.dtpInitDateQV.TabIndex = 375
        '
        'cmdFilterCallsQV
        '
        Me.cmdFilterCallsQV.Image = Global.miroZa.My.Resources.Resources.Accept
        Me.cmdFilterCallsQV.Location = New System.Drawing.Point(425, 29)
        Me.cmdFilterCallsQV.Name = "cmdFilterCallsQV"
        Me.cmdFilterCallsQV.Size = New System.Drawing.Size(30, 60)
        Me.cmdFilterCallsQV.TabIndex = 373
        Me.cmdFilterCallsQV.UseVisualStyleBackColor = True
        '
        'Label81
        '
        Me.Label81.Location = New System.Drawing.Point(3, 23)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(56, 16)
        Me.Label81.TabIndex = 17
        Me.Label81.Text = "User :"
        '
        'GroupBox19
        '
        Me.GroupBox19.Controls.Add(Me.CheckBox2)
        Me.GroupBox19.Controls.Add(Me.CheckBox3)
        Me.GroupBox19.Controls.Add(Me.Button3)
        Me.GroupBox19.Controls.Add(Me.Label82)
        Me.GroupBox19.Controls.Add(Me.ComboBox5)
        Me.GroupBox19.Controls.Add(Me.Label83)
        Me.GroupBox19.Controls.Add(Me.ComboBox6)
        Me.GroupBox19.Location = New System.Drawing.Point(470, 3)
        Me.GroupBox19.Name = "GroupBox19"
        Me.GroupBox19.Size = New System.Drawing.Size(180, 106)
        Me.GroupBox19.TabIndex = 327
        Me.GroupBox19.TabStop = False
        Me.GroupBox19.Visible = False
        '
        'CheckBox2
        '
        Me.CheckBox2.Location = New System.Drawing.Point(67, 5)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(88, 16)
        Me.CheckBox2.TabIndex = 375
        Me.CheckBox2.Text = "Auto Search"
        Me.CheckBox2.Visible = False
        '
        'CheckBox3
        '
        Me.CheckBox3.Checked = True
        Me.CheckBox3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox3.Location = New System.Drawing.Point(102, 9)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CheckBox3.Size = New System.Drawing.Size(70, 16)
        Me.CheckBox3.TabIndex = 374
        Me.CheckBox3.Text = "Use filter"
        Me.CheckBox3.Visible = False
        '
        'Button3
        '
        Me.Button3.Image = Global.miroZa.My.Resources.Resources.Search
        Me.Button3.Location = New System.Drawing.Point(140, 30)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(32, 57)
        Me.Button3.TabIndex = 372
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Label82
        '
        Me.Label82.Location = New System.Drawing.Point(6, 51)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(84, 16)
        Me.Label82.TabIndex = 22
        Me.Label82.Text = "Parameter"
        '
        'ComboBox5
        '
        Me.ComboBox5.Location = New System.Drawing.Point(8, 67)
        Me.ComboBox5.Name = "ComboBox5"
        Me.ComboBox5.Size = New System.Drawing.Size(126, 21)
        Me.ComboBox5.TabIndex = 21
        '
        'Label83
        '
        Me.Label83.Location = New System.Drawing.Point(4, 10)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(144, 16)
        Me.Label83.TabIndex = 17
        Me.Label83.Text = "Search by"
        '
        'ComboBox6
        '
        Me.ComboBox6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox6.Location = New System.Drawing.Point(7, 26)
        Me.ComboBox6.Name = "ComboBox6"
        Me.ComboBox6.Size = New System.Drawing.Size(127, 21)
        Me.ComboBox6.TabIndex = 18
        '
        'TabPage8
        '
        Me.TabPage8.Controls.Add(Me.Panel41)
        Me.TabPage8.Controls.Add(Me.gbPanelOdetails)
        Me.TabPage8.Controls.Add(Me.GroupBox23)
        Me.TabPage8.Controls.Add(Me.GroupBox24)
        Me.TabPage8.Location = New System.Drawing.Point(4, 22)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage8.Size = New System.Drawing.Size(654, 339)
        Me.TabPage8.TabIndex = 6
        Me.TabPage8.Text = "My Orders"
        Me.TabPage8.UseVisualStyleBackColor = True
        '
        'Panel41
        '
        Me.Panel41.Controls.Add(Me.lblTotalOrder)
        Me.Panel41.Controls.Add(Me.ToolStripOrders)
        Me.Panel41.Location = New System.Drawing.Point(1, 311)
        Me.Panel41.Name = "Panel41"
        Me.Panel41.Size = New System.Drawing.Size(650, 26)
        Me.Panel41.TabIndex = 337
        '
        'lblTotalOrder
        '
        Me.lblTotalOrder.BackColor = System.Drawing.Color.Transparent
        Me.lblTotalOrder.Location = New System.Drawing.Point(585, 5)
        Me.lblTotalOrder.Name = "lblTotalOrder"
        Me.lblTotalOrder.Size = New System.Drawing.Size(55, 15)
        Me.lblTotalOrder.TabIndex = 332
        Me.lblTotalOrder.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ToolStripOrders
        '
        Me.ToolStripOrders.AutoSize = False
        Me.ToolStripOrders.BackgroundImage = Global.miroZa.My.Resources.Resources.cell_blue
        Me.ToolStripOrders.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ToolStripOrders.CanOverflow = False
        Me.ToolStripOrders.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStripOrders.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripOrders.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tstbtnExportOrder})
        Me.ToolStripOrders.Location = New System.Drawing.Point(2, 0)
        Me.ToolStripOrders.Name = "ToolStripOrders"
        Me.ToolStripOrders.Size = New System.Drawing.Size(575, 25)
        Me.ToolStripOrders.TabIndex = 205
        '
        'tstbtnExportOrder
        '
        Me.tstbtnExportOrder.Image = CType(resources.GetObject("tstbtnExportOrder.Image"), System.Drawing.Image)
        Me.tstbtnExportOrder.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tstbtnExportOrder.Name = "tstbtnExportOrder"
        Me.tstbtnExportOrder.Size = New System.Drawing.Size(103, 22)
        Me.tstbtnExportOrder.Text = "Export to Excel"
        Me.tstbtnExportOrder.ToolTipText = "Export excel"
        '
        'gbPanelOdetails
        '
        Me.gbPanelOdetails.BackColor = System.Drawing.SystemColors.Control
        Me.gbPanelOdetails.Controls.Add(Me.dgrdMyOrders)
        Me.gbPanelOdetails.Controls.Add(Me.Panel35)
        Me.gbPanelOdetails.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbPanelOdetails.ForeColor = System.Drawing.SystemColors.ControlText
        Me.gbPanelOdetails.Location = New System.Drawing.Point(1, 108)
        Me.gbPanelOdetails.Name = "gbPanelOdetails"
        Me.gbPanelOdetails.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.gbPanelOdetails.Size = New System.Drawing.Size(650, 202)
        Me.gbPanelOdetails.TabIndex = 336
        Me.gbPanelOdetails.TabStop = False
        '
        'dgrdMyOrders
        '
        Me.dgrdMyOrders.AllowUserToAddRows = False
        Me.dgrdMyOrders.AllowUserToDeleteRows = False
        Me.dgrdMyOrders.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgrdMyOrders.Location = New System.Drawing.Point(1, 29)
        Me.dgrdMyOrders.MultiSelect = False
        Me.dgrdMyOrders.Name = "dgrdMyOrders"
        Me.dgrdMyOrders.ReadOnly = True
        Me.dgrdMyOrders.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgrdMyOrders.Size = New System.Drawing.Size(648, 170)
        Me.dgrdMyOrders.TabIndex = 329
        '
        'Panel35
        '
        Me.Panel35.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel35.BackgroundImage = Global.miroZa.My.Resources.Resources.cell_blue
        Me.Panel35.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel35.Controls.Add(Me.lblIntegrationStatus)
        Me.Panel35.Controls.Add(Me.lblCancelOrder)
        Me.Panel35.Controls.Add(Me.lblExpandDetails)
        Me.Panel35.Controls.Add(Me.Label87)
        Me.Panel35.Location = New System.Drawing.Point(1, 2)
        Me.Panel35.Name = "Panel35"
        Me.Panel35.Size = New System.Drawing.Size(648, 25)
        Me.Panel35.TabIndex = 47
        '
        'lblIntegrationStatus
        '
        Me.lblIntegrationStatus.AutoSize = True
        Me.lblIntegrationStatus.BackColor = System.Drawing.Color.Transparent
        Me.lblIntegrationStatus.Location = New System.Drawing.Point(6, 6)
        Me.lblIntegrationStatus.Name = "lblIntegrationStatus"
        Me.lblIntegrationStatus.Size = New System.Drawing.Size(0, 13)
        Me.lblIntegrationStatus.TabIndex = 3
        '
        'lblCancelOrder
        '
        Me.lblCancelOrder.AutoSize = True
        Me.lblCancelOrder.BackColor = System.Drawing.Color.Transparent
        Me.lblCancelOrder.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblCancelOrder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCancelOrder.Location = New System.Drawing.Point(488, 6)
        Me.lblCancelOrder.Name = "lblCancelOrder"
        Me.lblCancelOrder.Size = New System.Drawing.Size(69, 13)
        Me.lblCancelOrder.TabIndex = 2
        Me.lblCancelOrder.Text = "Cancel order"
        '
        'lblExpandDetails
        '
        Me.lblExpandDetails.AutoSize = True
        Me.lblExpandDetails.BackColor = System.Drawing.Color.Transparent
        Me.lblExpandDetails.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblExpandDetails.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExpandDetails.Location = New System.Drawing.Point(568, 6)
        Me.lblExpandDetails.Name = "lblExpandDetails"
        Me.lblExpandDetails.Size = New System.Drawing.Size(71, 13)
        Me.lblExpandDetails.TabIndex = 1
        Me.lblExpandDetails.Text = "Order details"
        '
        'Label87
        '
        Me.Label87.BackColor = System.Drawing.Color.Transparent
        Me.Label87.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label87.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label87.Location = New System.Drawing.Point(180, 3)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(290, 16)
        Me.Label87.TabIndex = 0
        Me.Label87.Text = "My Orders"
        Me.Label87.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox23
        '
        Me.GroupBox23.Controls.Add(Me.btnEditOrder)
        Me.GroupBox23.Controls.Add(Me.chkAutoSearchQO)
        Me.GroupBox23.Controls.Add(Me.chkFilterQO)
        Me.GroupBox23.Controls.Add(Me.btnFindQO)
        Me.GroupBox23.Controls.Add(Me.Label88)
        Me.GroupBox23.Controls.Add(Me.cmbSearchParamsQO)
        Me.GroupBox23.Controls.Add(Me.Label89)
        Me.GroupBox23.Controls.Add(Me.cmbSearchByQO)
        Me.GroupBox23.Location = New System.Drawing.Point(420, 1)
        Me.GroupBox23.Name = "GroupBox23"
        Me.GroupBox23.Size = New System.Drawing.Size(230, 106)
        Me.GroupBox23.TabIndex = 334
        Me.GroupBox23.TabStop = False
        '
        'btnEditOrder
        '
        Me.btnEditOrder.Location = New System.Drawing.Point(180, 30)
        Me.btnEditOrder.Name = "btnEditOrder"
        Me.btnEditOrder.Size = New System.Drawing.Size(44, 57)
        Me.btnEditOrder.TabIndex = 376
        Me.btnEditOrder.Text = "Edit"
        Me.btnEditOrder.UseVisualStyleBackColor = True
        '
        'chkAutoSearchQO
        '
        Me.chkAutoSearchQO.Location = New System.Drawing.Point(67, 5)
        Me.chkAutoSearchQO.Name = "chkAutoSearchQO"
        Me.chkAutoSearchQO.Size = New System.Drawing.Size(88, 16)
        Me.chkAutoSearchQO.TabIndex = 375
        Me.chkAutoSearchQO.Text = "Auto Search"
        Me.chkAutoSearchQO.Visible = False
        '
        'chkFilterQO
        '
        Me.chkFilterQO.Checked = True
        Me.chkFilterQO.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFilterQO.Location = New System.Drawing.Point(102, 9)
        Me.chkFilterQO.Name = "chkFilterQO"
        Me.chkFilterQO.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkFilterQO.Size = New System.Drawing.Size(70, 16)
        Me.chkFilterQO.TabIndex = 374
        Me.chkFilterQO.Text = "Use filter"
        Me.chkFilterQO.Visible = False
        '
        'btnFindQO
        '
        Me.btnFindQO.Image = Global.miroZa.My.Resources.Resources.Search
        Me.btnFindQO.Location = New System.Drawing.Point(142, 30)
        Me.btnFindQO.Name = "btnFindQO"
        Me.btnFindQO.Size = New System.Drawing.Size(32, 57)
        Me.btnFindQO.TabIndex = 372
        Me.btnFindQO.UseVisualStyleBackColor = True
        '
        'Label88
        '
        Me.Label88.Location = New System.Drawing.Point(2, 52)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(84, 16)
        Me.Label88.TabIndex = 22
        Me.Label88.Text = "Parameter"
        '
        'cmbSearchParamsQO
        '
    End Sub
End Class
