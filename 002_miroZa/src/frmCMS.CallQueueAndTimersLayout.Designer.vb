Partial Class frmCMS
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        CType(Me.dgrdListQueueTime, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel12.SuspendLayout()
        Me.Panel30.SuspendLayout()
        Me.TableLayoutPanel10.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.GroupBox16.SuspendLayout()
        Me.ToolStrip4.SuspendLayout()
        Me.Panel33.SuspendLayout()
        CType(Me.dgrdListCallStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelData.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.GroupBox15.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.pictContactImg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox13.SuspendLayout()
        Me.Panel29.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.grpboxSearcFilter.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        CType(Me.dgrdCallList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip2.SuspendLayout()
        Me.Panel22.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        CType(Me.dgrdQueueCalls, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.ToolStrip3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.GroupBox17.SuspendLayout()
        Me.ToolStrip5.SuspendLayout()
        Me.Panel26.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.ToolStrip7.SuspendLayout()
        Me.GroupBox20.SuspendLayout()
        CType(Me.dgrdSupervisions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel34.SuspendLayout()
        Me.GroupBox21.SuspendLayout()
        Me.GroupBox18.SuspendLayout()
        Me.GroupBox19.SuspendLayout()
        Me.TabPage8.SuspendLayout()
        Me.Panel41.SuspendLayout()
        Me.ToolStripOrders.SuspendLayout()
        Me.gbPanelOdetails.SuspendLayout()
        CType(Me.dgrdMyOrders, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel35.SuspendLayout()
        Me.GroupBox23.SuspendLayout()
        Me.GroupBox24.SuspendLayout()
        Me.TabPage9.SuspendLayout()
        Me.TabControl3.SuspendLayout()
        Me.TabPage10.SuspendLayout()
        Me.tlpGrpAddAll.SuspendLayout()
        Me.GrpAddAll.SuspendLayout()
        Me.tlpGrpAddItems.SuspendLayout()
        Me.GrpAddItems.SuspendLayout()
        Me.Panel40.SuspendLayout()
        CType(Me.dgrdBuscarArticulos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox25.SuspendLayout()
        Me.TabPage11.SuspendLayout()
        Me.Panel39.SuspendLayout()
        CType(Me.dgrdOutofsales, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tlpgrpNotify.SuspendLayout()
        Me.grpNotify.SuspendLayout()
        Me.GroupBox26.SuspendLayout()
        Me.TabPage12.SuspendLayout()
        Me.ToolStrip8.SuspendLayout()
        Me.Panel38.SuspendLayout()
        CType(Me.dgrdComplains, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox27.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Frame5.SuspendLayout()
        Me.Frame6.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.tlpSettings.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel15.SuspendLayout()
        Me.ToolStrip6.SuspendLayout()
        Me.tlpFN6LastOrderInfo.SuspendLayout()
        Me.Panel45.SuspendLayout()
        CType(Me.grdItemsMod2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel20.SuspendLayout()
        Me.tlpEndofDay.SuspendLayout()
        Me.Panel36.SuspendLayout()
        Me.TableLayoutPanel12.SuspendLayout()
        Me.grpOrderViewer.SuspendLayout()
        Me.tlpgrpOrderViewer.SuspendLayout()
        Me.tlpPanelReadyTime.SuspendLayout()
        Me.GroupBox22.SuspendLayout()
        Me.tlpPanelBreakTime.SuspendLayout()
        Me.GroupBox28.SuspendLayout()
        Me.tlpPanelLocationOutofSales.SuspendLayout()
        Me.GroupBox29.SuspendLayout()
        Me.tlpComplainList.SuspendLayout()
        Me.Panel37.SuspendLayout()
        Me.Panel42.SuspendLayout()
        Me.TableLayoutPanel13.SuspendLayout()
        Me.tlpSecondQueueEnabled.SuspendLayout()
        Me.GroupBox30.SuspendLayout()
        Me.tlpSelectCompany.SuspendLayout()
        Me.Panel66.SuspendLayout()
        Me.TableLayoutPanel38.SuspendLayout()
        Me.tlpCloseBySteps.SuspendLayout()
        Me.GroupBox31.SuspendLayout()
        Me.tlpChangeStatus.SuspendLayout()
        Me.GroupBox32.SuspendLayout()
        Me.tlpSplashLoading.SuspendLayout()
        Me.TableLayoutPanel11.SuspendLayout()
        Me.Panel43.SuspendLayout()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tlpBreakOptionList.SuspendLayout()
        Me.Panel44.SuspendLayout()
        Me.Panel46.SuspendLayout()
        Me.TableLayoutPanel15.SuspendLayout()
        Me.tlbFilterUser.SuspendLayout()
        Me.GroupBox33.SuspendLayout()
        Me.GroupBox34.SuspendLayout()
        Me.stbStatus.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelScreen.SuspendLayout()
        CType(Me.pictImgLine8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pictImgLine7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pictImgLine6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pictImgLine5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pictImgLine4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pictImgLine3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pictImgLine2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pictImgLine1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelSpk.SuspendLayout()
        CType(Me.tbSpeaker, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pictOffLine, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.tlpUrgentCallNote.SuspendLayout()
        Me.Panel47.SuspendLayout()
        Me.SuspendLayout()
        '
        'TimerTick
        '
        Me.TimerTick.Interval = 1000
        '
        'label21
        '
        Me.label21.AutoSize = True
        Me.label21.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label21.Location = New System.Drawing.Point(656, 798)
        Me.label21.Name = "label21"
        Me.label21.Size = New System.Drawing.Size(77, 13)
        Me.label21.TabIndex = 154
        Me.label21.Text = "Microphone:"
        '
        'MicProgBar
        '
        Me.MicProgBar.Location = New System.Drawing.Point(659, 839)
        Me.MicProgBar.Name = "MicProgBar"
        Me.MicProgBar.Size = New System.Drawing.Size(213, 19)
        Me.MicProgBar.TabIndex = 153
        '
        'label20
        '
        Me.label20.AutoSize = True
        Me.label20.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label20.Location = New System.Drawing.Point(659, 718)
        Me.label20.Name = "label20"
        Me.label20.Size = New System.Drawing.Size(60, 13)
        Me.label20.TabIndex = 152
        Me.label20.Text = "Speaker:"
        '
        'SpkProgBar
        '
        Me.SpkProgBar.Location = New System.Drawing.Point(659, 761)
        Me.SpkProgBar.Name = "SpkProgBar"
        Me.SpkProgBar.Size = New System.Drawing.Size(213, 19)
        Me.SpkProgBar.TabIndex = 151
        '
        'ProgressTimer
        '
        Me.ProgressTimer.Interval = 20
        '
        'CheckSpkMute
        '
        Me.CheckSpkMute.BackColor = System.Drawing.SystemColors.Control
        Me.CheckSpkMute.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckSpkMute.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckSpkMute.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckSpkMute.Location = New System.Drawing.Point(819, 714)
        Me.CheckSpkMute.Name = "CheckSpkMute"
        Me.CheckSpkMute.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckSpkMute.Size = New System.Drawing.Size(53, 17)
        Me.CheckSpkMute.TabIndex = 160
        Me.CheckSpkMute.Text = "Mute"
        Me.CheckSpkMute.UseVisualStyleBackColor = False
        '
        'SliderSpkVol
        '
        Me.SliderSpkVol.AutoSize = False
        Me.SliderSpkVol.Location = New System.Drawing.Point(659, 738)
        Me.SliderSpkVol.Name = "SliderSpkVol"
        Me.SliderSpkVol.Size = New System.Drawing.Size(215, 18)
        Me.SliderSpkVol.TabIndex = 161
        Me.SliderSpkVol.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'SliderMicVol
        '
        Me.SliderMicVol.AutoSize = False
        Me.SliderMicVol.Location = New System.Drawing.Point(659, 817)
        Me.SliderMicVol.Name = "SliderMicVol"
        Me.SliderMicVol.Size = New System.Drawing.Size(215, 21)
        Me.SliderMicVol.TabIndex = 162
        Me.SliderMicVol.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'CheckMuteMic
        '
        Me.CheckMuteMic.BackColor = System.Drawing.SystemColors.Control
        Me.CheckMuteMic.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckMuteMic.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckMuteMic.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckMuteMic.Location = New System.Drawing.Point(819, 794)
        Me.CheckMuteMic.Name = "CheckMuteMic"
        Me.CheckMuteMic.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckMuteMic.Size = New System.Drawing.Size(53, 17)
        Me.CheckMuteMic.TabIndex = 163
        Me.CheckMuteMic.Text = "Mute"
        Me.CheckMuteMic.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'ListIncomingCallIds
        '
        Me.ListIncomingCallIds.BackColor = System.Drawing.SystemColors.Window
        Me.ListIncomingCallIds.Cursor = System.Windows.Forms.Cursors.Default
        Me.ListIncomingCallIds.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListIncomingCallIds.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ListIncomingCallIds.Location = New System.Drawing.Point(1009, 278)
        Me.ListIncomingCallIds.Name = "ListIncomingCallIds"
        Me.ListIncomingCallIds.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ListIncomingCallIds.Size = New System.Drawing.Size(66, 17)
        Me.ListIncomingCallIds.TabIndex = 172
        Me.ListIncomingCallIds.Visible = False
        '
        'Panel12Lines
        '
        Me.Panel12Lines.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel12Lines.Controls.Add(Me.TableLayoutPanel4)
        Me.Panel12Lines.Location = New System.Drawing.Point(1019, 47)
        Me.Panel12Lines.Name = "Panel12Lines"
        Me.Panel12Lines.Size = New System.Drawing.Size(273, 318)
        Me.Panel12Lines.TabIndex = 178
        Me.Panel12Lines.Visible = False
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetPartial
        Me.TableLayoutPanel4.ColumnCount = 1
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.GroupBox3, 0, 0)
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(5, 5)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 1
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(260, 306)
        Me.TableLayoutPanel4.TabIndex = 172
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox3.Controls.Add(Me.ListViewLineStatus)
        Me.GroupBox3.Controls.Add(Me.Panel13)
        Me.GroupBox3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox3.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox3.Size = New System.Drawing.Size(248, 294)
        Me.GroupBox3.TabIndex = 117
        Me.GroupBox3.TabStop = False
        '
        'ListViewLineStatus
        '
        Me.ListViewLineStatus.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListViewLineStatus.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.ListViewLineStatus.Location = New System.Drawing.Point(2, 41)
        Me.ListViewLineStatus.Name = "ListViewLineStatus"
        Me.ListViewLineStatus.Size = New System.Drawing.Size(245, 253)
        Me.ListViewLineStatus.TabIndex = 119
        Me.ListViewLineStatus.UseCompatibleStateImageBehavior = False
        Me.ListViewLineStatus.View = System.Windows.Forms.View.Details
        '
        'Panel13
        '
        Me.Panel13.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel13.Controls.Add(Me.Label8)
        Me.Panel13.Location = New System.Drawing.Point(2, 9)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(245, 29)
        Me.Panel13.TabIndex = 118
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(2, 3)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(212, 19)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "ACD Line(s) Status "
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PanelIncomingCall
        '
        Me.PanelIncomingCall.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanelIncomingCall.Controls.Add(Me.TableLayoutPanel5)
        Me.PanelIncomingCall.Location = New System.Drawing.Point(1019, 685)
        Me.PanelIncomingCall.Name = "PanelIncomingCall"
        Me.PanelIncomingCall.Size = New System.Drawing.Size(273, 331)
        Me.PanelIncomingCall.TabIndex = 179
        Me.PanelIncomingCall.Visible = False
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetPartial
        Me.TableLayoutPanel5.ColumnCount = 1
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel5.Controls.Add(Me.GroupBox4, 0, 0)
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(2, 2)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 1
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(265, 323)
        Me.TableLayoutPanel5.TabIndex = 172
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox4.Controls.Add(Me.dgrdGrdIncomingCall)
        Me.GroupBox4.Controls.Add(Me.Panel16)
        Me.GroupBox4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox4.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox4.Size = New System.Drawing.Size(253, 311)
        Me.GroupBox4.TabIndex = 118
        Me.GroupBox4.TabStop = False
        '
        'dgrdGrdIncomingCall
        '
        Me.dgrdGrdIncomingCall.AllowUserToAddRows = False
        Me.dgrdGrdIncomingCall.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgrdGrdIncomingCall.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgrdGrdIncomingCall.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgrdGrdIncomingCall.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CallerID, Me.Callername, Me.callid})
        Me.dgrdGrdIncomingCall.Location = New System.Drawing.Point(3, 43)
        Me.dgrdGrdIncomingCall.MultiSelect = False
        Me.dgrdGrdIncomingCall.Name = "dgrdGrdIncomingCall"
        Me.dgrdGrdIncomingCall.RowHeadersVisible = False
        Me.dgrdGrdIncomingCall.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.dgrdGrdIncomingCall.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgrdGrdIncomingCall.Size = New System.Drawing.Size(244, 262)
        Me.dgrdGrdIncomingCall.TabIndex = 48
        '
        'CallerID
        '
        Me.CallerID.HeaderText = "Caller ID"
        Me.CallerID.Name = "CallerID"
        Me.CallerID.Width = 90
        '
        'Callername
        '
        Me.Callername.HeaderText = "Caller Name"
        Me.Callername.Name = "Callername"
        Me.Callername.Width = 164
        '
        'callid
        '
        Me.callid.HeaderText = "Call Id"
        Me.callid.Name = "callid"
        Me.callid.Visible = False
        '
        'Panel16
        '
        Me.Panel16.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel16.Controls.Add(Me.Label10)
        Me.Panel16.Location = New System.Drawing.Point(1, 9)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(250, 29)
        Me.Panel16.TabIndex = 47
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(2, 3)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(244, 19)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Incoming Call(s) Queue"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ListIncomingCall
        '
        Me.ListIncomingCall.BackColor = System.Drawing.SystemColors.Window
        Me.ListIncomingCall.Cursor = System.Windows.Forms.Cursors.Default
        Me.ListIncomingCall.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListIncomingCall.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ListIncomingCall.Location = New System.Drawing.Point(999, 242)
        Me.ListIncomingCall.Name = "ListIncomingCall"
        Me.ListIncomingCall.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ListIncomingCall.Size = New System.Drawing.Size(90, 30)
        Me.ListIncomingCall.TabIndex = 181
        Me.ListIncomingCall.Visible = False
        '
        'TimerTickTransfer
        '
        Me.TimerTickTransfer.Interval = 1000
        '
        'TimerRemember
        '
        Me.TimerRemember.Interval = 1000
        '
        'TimerRefresh
        '
        Me.TimerRefresh.Interval = 1000
        '
        'cboLineSel
        '
        Me.cboLineSel.BackColor = System.Drawing.SystemColors.Window
        Me.cboLineSel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboLineSel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLineSel.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboLineSel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboLineSel.Location = New System.Drawing.Point(1009, 302)
        Me.cboLineSel.Name = "cboLineSel"
        Me.cboLineSel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboLineSel.Size = New System.Drawing.Size(108, 21)
        Me.cboLineSel.TabIndex = 186
        Me.cboLineSel.Visible = False
        '
        'PanelCampaign
        '
        Me.PanelCampaign.BackColor = System.Drawing.SystemColors.Control
        Me.PanelCampaign.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PanelCampaign.Controls.Add(Me.Panel9)
        Me.PanelCampaign.Location = New System.Drawing.Point(358, 313)
        Me.PanelCampaign.Name = "PanelCampaign"
        Me.PanelCampaign.Size = New System.Drawing.Size(312, 28)
        Me.PanelCampaign.TabIndex = 192
        '
        'Panel9
        '
        Me.Panel9.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel9.BackgroundImage = My.Resources.Resources.captchabg
        Me.Panel9.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel9.Controls.Add(Me.lblCallListInfo)
        Me.Panel9.Controls.Add(Me.lblCampaign)
        Me.Panel9.Controls.Add(Me.PictureBox4)
        Me.Panel9.Location = New System.Drawing.Point(0, 1)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(312, 27)
        Me.Panel9.TabIndex = 199
        '
        'lblCallListInfo
        '
        Me.lblCallListInfo.AutoSize = True
        Me.lblCallListInfo.BackColor = System.Drawing.Color.Transparent
        Me.lblCallListInfo.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblCallListInfo.Location = New System.Drawing.Point(204, 7)
        Me.lblCallListInfo.Name = "lblCallListInfo"
        Me.lblCallListInfo.Size = New System.Drawing.Size(0, 13)
        Me.lblCallListInfo.TabIndex = 196
        '
        'lblCampaign
        '
        Me.lblCampaign.AutoSize = True
        Me.lblCampaign.BackColor = System.Drawing.Color.Transparent
        Me.lblCampaign.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblCampaign.Location = New System.Drawing.Point(4, 5)
        Me.lblCampaign.Name = "lblCampaign"
        Me.lblCampaign.Size = New System.Drawing.Size(57, 13)
        Me.lblCampaign.TabIndex = 195
        Me.lblCampaign.Text = "Campaign:"
        '
        'PictureBox4
        '
        Me.PictureBox4.BackgroundImage = My.Resources.Resources.cell_blue
        Me.PictureBox4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox4.Location = New System.Drawing.Point(-3, 23)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(320, 4)
        Me.PictureBox4.TabIndex = 229
        Me.PictureBox4.TabStop = False
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.SystemColors.Control
        Me.TableLayoutPanel1.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Panel10, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(1029, 609)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 210.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(155, 213)
        Me.TableLayoutPanel1.TabIndex = 204
        Me.TableLayoutPanel1.Visible = False
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.Panel11)
        Me.Panel10.Controls.Add(Me.Label9)
        Me.Panel10.Controls.Add(Me.chkMuteRecording)
        Me.Panel10.Controls.Add(Me.TrackBarRecording)
        Me.Panel10.Controls.Add(Me.tbBalanceRec)
        Me.Panel10.Controls.Add(Me.Label6)
        Me.Panel10.Controls.Add(Me.chkMutePlayBack)
        Me.Panel10.Controls.Add(Me.TrackBarPlayback)
        Me.Panel10.Controls.Add(Me.tbBalancePlayB)
        Me.Panel10.Location = New System.Drawing.Point(6, 6)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(143, 201)
        Me.Panel10.TabIndex = 0
        '
        'Panel11
        '
        Me.Panel11.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel11.BackgroundImage = My.Resources.Resources.cell_blue
        Me.Panel11.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel11.Controls.Add(Me.Label11)
        Me.Panel11.Location = New System.Drawing.Point(0, 3)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(140, 22)
        Me.Panel11.TabIndex = 205
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(2, 2)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(135, 14)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Sound Volumen"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(77, 31)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(60, 15)
        Me.Label9.TabIndex = 204
        Me.Label9.Text = "Mic"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkMuteRecording
        '
        Me.chkMuteRecording.AutoSize = True
        Me.chkMuteRecording.Location = New System.Drawing.Point(80, 176)
        Me.chkMuteRecording.Name = "chkMuteRecording"
        Me.chkMuteRecording.Size = New System.Drawing.Size(56, 17)
        Me.chkMuteRecording.TabIndex = 203
        Me.chkMuteRecording.Text = "Select"
        Me.chkMuteRecording.UseVisualStyleBackColor = True
        '
        'TrackBarRecording
        '
        Me.TrackBarRecording.AutoSize = False
        Me.TrackBarRecording.Location = New System.Drawing.Point(84, 76)
        Me.TrackBarRecording.Name = "TrackBarRecording"
        Me.TrackBarRecording.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.TrackBarRecording.Size = New System.Drawing.Size(42, 98)
        Me.TrackBarRecording.TabIndex = 202
        Me.TrackBarRecording.TickStyle = System.Windows.Forms.TickStyle.Both
        '
        'tbBalanceRec
        '
        Me.tbBalanceRec.AutoSize = False
        Me.tbBalanceRec.Location = New System.Drawing.Point(82, 50)
        Me.tbBalanceRec.Name = "tbBalanceRec"
        Me.tbBalanceRec.Size = New System.Drawing.Size(51, 29)
        Me.tbBalanceRec.TabIndex = 201
        Me.tbBalanceRec.Value = 5
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(4, 31)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(60, 15)
        Me.Label6.TabIndex = 200
        Me.Label6.Text = "Spk"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkMutePlayBack
        '
        Me.chkMutePlayBack.AutoSize = True
        Me.chkMutePlayBack.Location = New System.Drawing.Point(8, 176)
        Me.chkMutePlayBack.Name = "chkMutePlayBack"
        Me.chkMutePlayBack.Size = New System.Drawing.Size(50, 17)
        Me.chkMutePlayBack.TabIndex = 199
        Me.chkMutePlayBack.Text = "Mute"
        Me.chkMutePlayBack.UseVisualStyleBackColor = True
        '
        'TrackBarPlayback
        '
        Me.TrackBarPlayback.AutoSize = False
        Me.TrackBarPlayback.Location = New System.Drawing.Point(11, 76)
        Me.TrackBarPlayback.Name = "TrackBarPlayback"
        Me.TrackBarPlayback.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.TrackBarPlayback.Size = New System.Drawing.Size(42, 98)
        Me.TrackBarPlayback.TabIndex = 198
        Me.TrackBarPlayback.TickStyle = System.Windows.Forms.TickStyle.Both
        '
        'tbBalancePlayB
        '
        Me.tbBalancePlayB.AutoSize = False
        Me.tbBalancePlayB.Location = New System.Drawing.Point(7, 50)
        Me.tbBalancePlayB.Name = "tbBalancePlayB"
        Me.tbBalancePlayB.Size = New System.Drawing.Size(51, 29)
        Me.tbBalancePlayB.TabIndex = 197
        Me.tbBalancePlayB.Value = 5
        '
        'tlpQueueOffLine
        '
        Me.tlpQueueOffLine.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.tlpQueueOffLine.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.tlpQueueOffLine.ColumnCount = 1
        Me.tlpQueueOffLine.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpQueueOffLine.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpQueueOffLine.Controls.Add(Me.Panel14, 0, 0)
        Me.tlpQueueOffLine.Location = New System.Drawing.Point(718, 707)
        Me.tlpQueueOffLine.Name = "tlpQueueOffLine"
        Me.tlpQueueOffLine.RowCount = 1
        Me.tlpQueueOffLine.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.tlpQueueOffLine.Size = New System.Drawing.Size(289, 85)
        Me.tlpQueueOffLine.TabIndex = 205
        Me.tlpQueueOffLine.Visible = False
        '
        'Panel14
        '
        Me.Panel14.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Panel14.Controls.Add(Me.Label12)
        Me.Panel14.Controls.Add(Me.btnRestartQOff)
        Me.Panel14.Controls.Add(Me.TableLayoutPanel7)
        Me.Panel14.Location = New System.Drawing.Point(6, 6)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(277, 67)
        Me.Panel14.TabIndex = 0
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(3, 4)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(72, 15)
        Me.Label12.TabIndex = 205
        Me.Label12.Text = "Off line :"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnRestartQOff
        '
        Me.btnRestartQOff.Location = New System.Drawing.Point(224, 14)
        Me.btnRestartQOff.Name = "btnRestartQOff"
        Me.btnRestartQOff.Size = New System.Drawing.Size(50, 34)
        Me.btnRestartQOff.TabIndex = 195
        Me.btnRestartQOff.Text = "Restart"
        Me.btnRestartQOff.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel7
        '
        Me.TableLayoutPanel7.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.TableLayoutPanel7.ColumnCount = 1
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel7.Controls.Add(Me.lblQueueOffTimer, 0, 0)
        Me.TableLayoutPanel7.Location = New System.Drawing.Point(4, 22)
        Me.TableLayoutPanel7.Name = "TableLayoutPanel7"
        Me.TableLayoutPanel7.RowCount = 1
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.TableLayoutPanel7.Size = New System.Drawing.Size(214, 24)
        Me.TableLayoutPanel7.TabIndex = 194
        '
        'lblQueueOffTimer
        '
        Me.lblQueueOffTimer.AutoSize = True
        Me.lblQueueOffTimer.Location = New System.Drawing.Point(6, 3)
        Me.lblQueueOffTimer.Name = "lblQueueOffTimer"
        Me.lblQueueOffTimer.Size = New System.Drawing.Size(127, 13)
        Me.lblQueueOffTimer.TabIndex = 186
        Me.lblQueueOffTimer.Text = "Queue time coming soon:"
        '
        'TimerNotify
        '
        Me.TimerNotify.Interval = 1000
        '
        'tlpBreakTime
        '
        Me.tlpBreakTime.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.tlpBreakTime.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.tlpBreakTime.ColumnCount = 1
        Me.tlpBreakTime.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpBreakTime.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpBreakTime.Controls.Add(Me.Panel17, 0, 0)
        Me.tlpBreakTime.Location = New System.Drawing.Point(691, 727)
        Me.tlpBreakTime.Name = "tlpBreakTime"
        Me.tlpBreakTime.RowCount = 1
        Me.tlpBreakTime.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.tlpBreakTime.Size = New System.Drawing.Size(289, 79)
        Me.tlpBreakTime.TabIndex = 206
        Me.tlpBreakTime.Visible = False
        '
        'Panel17
        '
        Me.Panel17.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Panel17.Controls.Add(Me.Label13)
        Me.Panel17.Controls.Add(Me.btnRestarBreakTime)
        Me.Panel17.Controls.Add(Me.TableLayoutPanel8)
        Me.Panel17.Location = New System.Drawing.Point(6, 6)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(277, 67)
        Me.Panel17.TabIndex = 0
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(3, 4)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(106, 15)
        Me.Label13.TabIndex = 205
        Me.Label13.Text = "Break Time :"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnRestarBreakTime
        '
        Me.btnRestarBreakTime.Location = New System.Drawing.Point(224, 14)
        Me.btnRestarBreakTime.Name = "btnRestarBreakTime"
        Me.btnRestarBreakTime.Size = New System.Drawing.Size(50, 34)
        Me.btnRestarBreakTime.TabIndex = 195
        Me.btnRestarBreakTime.Text = "Restart"
        Me.btnRestarBreakTime.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel8
        '
        Me.TableLayoutPanel8.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.TableLayoutPanel8.ColumnCount = 1
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel8.Controls.Add(Me.lblBreakTimeTimer, 0, 0)
        Me.TableLayoutPanel8.Location = New System.Drawing.Point(4, 22)
        Me.TableLayoutPanel8.Name = "TableLayoutPanel8"
        Me.TableLayoutPanel8.RowCount = 1
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.TableLayoutPanel8.Size = New System.Drawing.Size(214, 24)
        Me.TableLayoutPanel8.TabIndex = 194
        '
        'lblBreakTimeTimer
        '
        Me.lblBreakTimeTimer.AutoSize = True
        Me.lblBreakTimeTimer.Location = New System.Drawing.Point(6, 3)
        Me.lblBreakTimeTimer.Name = "lblBreakTimeTimer"
        Me.lblBreakTimeTimer.Size = New System.Drawing.Size(60, 13)
        Me.lblBreakTimeTimer.TabIndex = 186
        Me.lblBreakTimeTimer.Text = "Break time:"
        '
        'TimerIncomingCall
        '
        Me.TimerIncomingCall.Interval = 1000
        '
        'TimerWrapup
        '
        Me.TimerWrapup.Interval = 1000
        '
        'tlpWrapTime
        '
        Me.tlpWrapTime.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.tlpWrapTime.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.tlpWrapTime.ColumnCount = 1
        Me.tlpWrapTime.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpWrapTime.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpWrapTime.Controls.Add(Me.Panel18, 0, 0)
        Me.tlpWrapTime.Location = New System.Drawing.Point(1010, 601)
        Me.tlpWrapTime.Name = "tlpWrapTime"
        Me.tlpWrapTime.RowCount = 1
        Me.tlpWrapTime.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.tlpWrapTime.Size = New System.Drawing.Size(289, 79)
        Me.tlpWrapTime.TabIndex = 207
        Me.tlpWrapTime.Visible = False
        '
        'Panel18
        '
        Me.Panel18.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Panel18.Controls.Add(Me.Label14)
        Me.Panel18.Controls.Add(Me.btnRestartWrap)
        Me.Panel18.Controls.Add(Me.TableLayoutPanel9)
        Me.Panel18.Location = New System.Drawing.Point(6, 6)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(277, 67)
        Me.Panel18.TabIndex = 0
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(3, 4)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(106, 15)
        Me.Label14.TabIndex = 205
        Me.Label14.Text = "Wrap Time :"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnRestartWrap
        '
        Me.btnRestartWrap.Location = New System.Drawing.Point(224, 14)
        Me.btnRestartWrap.Name = "btnRestartWrap"
        Me.btnRestartWrap.Size = New System.Drawing.Size(50, 34)
        Me.btnRestartWrap.TabIndex = 195
        Me.btnRestartWrap.Text = "Restart"
        Me.btnRestartWrap.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel9
        '
        Me.TableLayoutPanel9.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.TableLayoutPanel9.ColumnCount = 1
        Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel9.Controls.Add(Me.lblWrapTime, 0, 0)
        Me.TableLayoutPanel9.Location = New System.Drawing.Point(4, 22)
        Me.TableLayoutPanel9.Name = "TableLayoutPanel9"
        Me.TableLayoutPanel9.RowCount = 1
        Me.TableLayoutPanel9.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.TableLayoutPanel9.Size = New System.Drawing.Size(214, 24)
        Me.TableLayoutPanel9.TabIndex = 194
        '
        'lblWrapTime
        '
        Me.lblWrapTime.AutoSize = True
        Me.lblWrapTime.Location = New System.Drawing.Point(6, 3)
        Me.lblWrapTime.Name = "lblWrapTime"
        Me.lblWrapTime.Size = New System.Drawing.Size(58, 13)
        Me.lblWrapTime.TabIndex = 186
        Me.lblWrapTime.Text = "Wrap time:"
        '
        'cboOutputDevices
        '
        Me.cboOutputDevices.FormattingEnabled = True
        Me.cboOutputDevices.Location = New System.Drawing.Point(608, 725)
        Me.cboOutputDevices.Name = "cboOutputDevices"
        Me.cboOutputDevices.Size = New System.Drawing.Size(23, 21)
        Me.cboOutputDevices.TabIndex = 209
        Me.cboOutputDevices.Visible = False
        '
        'cboInputDevices
        '
        Me.cboInputDevices.FormattingEnabled = True
        Me.cboInputDevices.Location = New System.Drawing.Point(587, 725)
        Me.cboInputDevices.Name = "cboInputDevices"
        Me.cboInputDevices.Size = New System.Drawing.Size(24, 21)
        Me.cboInputDevices.TabIndex = 208
        Me.cboInputDevices.Visible = False
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(0, 19)
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(0, 19)
        '
        'ToolStripLabel3
        '
        Me.ToolStripLabel3.Name = "ToolStripLabel3"
        Me.ToolStripLabel3.Size = New System.Drawing.Size(0, 19)
        '
        'tlpBrowser
        '
        Me.tlpBrowser.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.tlpBrowser.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.tlpBrowser.ColumnCount = 1
        Me.tlpBrowser.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpBrowser.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpBrowser.Controls.Add(Me.panelMap, 0, 0)
        Me.tlpBrowser.Location = New System.Drawing.Point(1026, 669)
        Me.tlpBrowser.Name = "tlpBrowser"
        Me.tlpBrowser.RowCount = 1
        Me.tlpBrowser.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.tlpBrowser.Size = New System.Drawing.Size(289, 207)
        Me.tlpBrowser.TabIndex = 210
        Me.tlpBrowser.Visible = False
        '
        'panelMap
        '
        Me.panelMap.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.panelMap.Controls.Add(Me.btnCloseMap)
        Me.panelMap.Controls.Add(Me.WebBrowserMap)
        Me.panelMap.Location = New System.Drawing.Point(6, 6)
        Me.panelMap.Name = "panelMap"
        Me.panelMap.Size = New System.Drawing.Size(277, 195)
        Me.panelMap.TabIndex = 0
        '
        'btnCloseMap
        '
        Me.btnCloseMap.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCloseMap.Location = New System.Drawing.Point(222, 171)
        Me.btnCloseMap.Name = "btnCloseMap"
        Me.btnCloseMap.Size = New System.Drawing.Size(50, 18)
        Me.btnCloseMap.TabIndex = 195
        Me.btnCloseMap.Text = "Close"
        Me.btnCloseMap.UseVisualStyleBackColor = True
        '
        'WebBrowserMap
        '
        Me.WebBrowserMap.Location = New System.Drawing.Point(6, 6)
        Me.WebBrowserMap.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowserMap.Name = "WebBrowserMap"
        Me.WebBrowserMap.ScrollBarsEnabled = False
        Me.WebBrowserMap.Size = New System.Drawing.Size(270, 185)
        Me.WebBrowserMap.TabIndex = 207
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'tlpBirdday
        '
        Me.tlpBirdday.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.tlpBirdday.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.tlpBirdday.ColumnCount = 1
        Me.tlpBirdday.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpBirdday.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpBirdday.Controls.Add(Me.Panel19, 0, 0)
        Me.tlpBirdday.Location = New System.Drawing.Point(626, 707)
        Me.tlpBirdday.Name = "tlpBirdday"
        Me.tlpBirdday.RowCount = 1
        Me.tlpBirdday.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.tlpBirdday.Size = New System.Drawing.Size(289, 79)
        Me.tlpBirdday.TabIndex = 211
        Me.tlpBirdday.Visible = False
        '
        'Panel19
        '
        Me.Panel19.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Panel19.Controls.Add(Me.Label27)
        Me.Panel19.Controls.Add(Me.btnCloseBird)
        Me.Panel19.Controls.Add(Me.TableLayoutPanel6)
        Me.Panel19.Location = New System.Drawing.Point(6, 6)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(277, 67)
        Me.Panel19.TabIndex = 0
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label27.Location = New System.Drawing.Point(3, 4)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(156, 15)
        Me.Label27.TabIndex = 205
        Me.Label27.Text = "Happy Bird Day:"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnCloseBird
        '
        Me.btnCloseBird.Location = New System.Drawing.Point(224, 14)
        Me.btnCloseBird.Name = "btnCloseBird"
        Me.btnCloseBird.Size = New System.Drawing.Size(50, 34)
        Me.btnCloseBird.TabIndex = 195
        Me.btnCloseBird.Text = "Close"
        Me.btnCloseBird.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel6
        '
        Me.TableLayoutPanel6.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.TableLayoutPanel6.ColumnCount = 1
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel6.Controls.Add(Me.Label29, 0, 0)
        Me.TableLayoutPanel6.Location = New System.Drawing.Point(4, 22)
        Me.TableLayoutPanel6.Name = "TableLayoutPanel6"
        Me.TableLayoutPanel6.RowCount = 1
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.TableLayoutPanel6.Size = New System.Drawing.Size(214, 24)
        Me.TableLayoutPanel6.TabIndex = 194
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(6, 3)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(161, 13)
        Me.Label29.TabIndex = 186
        Me.Label29.Text = "Congratulations for your bird day:"
        '
        'tlpContactPhone
        '
        Me.tlpContactPhone.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.tlpContactPhone.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.tlpContactPhone.ColumnCount = 1
        Me.tlpContactPhone.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpContactPhone.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpContactPhone.Controls.Add(Me.Panel20, 0, 0)
        Me.tlpContactPhone.Location = New System.Drawing.Point(1016, 374)
        Me.tlpContactPhone.Name = "tlpContactPhone"
        Me.tlpContactPhone.RowCount = 1
        Me.tlpContactPhone.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.tlpContactPhone.Size = New System.Drawing.Size(289, 139)
        Me.tlpContactPhone.TabIndex = 212
        Me.tlpContactPhone.Visible = False
        '
        'Panel20
        '
        Me.Panel20.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Panel20.Controls.Add(Me.Label38)
        Me.Panel20.Controls.Add(Me.txtMobilePhone)
        Me.Panel20.Controls.Add(Me.Label39)
        Me.Panel20.Controls.Add(Me.Label36)
        Me.Panel20.Controls.Add(Me.txtOfficePhone)
        Me.Panel20.Controls.Add(Me.Label37)
        Me.Panel20.Controls.Add(Me.Label34)
        Me.Panel20.Controls.Add(Me.txtWorkPhone)
        Me.Panel20.Controls.Add(Me.Label35)
        Me.Panel20.Controls.Add(Me.Label32)
        Me.Panel20.Controls.Add(Me.txtResidentialPhone)
        Me.Panel20.Controls.Add(Me.Label33)
        Me.Panel20.Controls.Add(Me.btnCloseContactPhone)
        Me.Panel20.Location = New System.Drawing.Point(6, 6)
        Me.Panel20.Name = "Panel20"
        Me.Panel20.Size = New System.Drawing.Size(277, 127)
        Me.Panel20.TabIndex = 0
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(157, 54)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(75, 13)
        Me.Label38.TabIndex = 221
        Me.Label38.Text = "Mobile Phone:"
        '
        'txtMobilePhone
        '
        Me.txtMobilePhone.Location = New System.Drawing.Point(142, 70)
        Me.txtMobilePhone.Name = "txtMobilePhone"
        Me.txtMobilePhone.Size = New System.Drawing.Size(125, 20)
        Me.txtMobilePhone.TabIndex = 223
        '
        'Label39
        '
        Me.Label39.Image = My.Resources.Resources.Phone_number1
        Me.Label39.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label39.Location = New System.Drawing.Point(139, 52)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(21, 16)
        Me.Label39.TabIndex = 219
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label36
        '
        Me.Label36.AutoSize = True
    End Sub

End Class
