Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart14()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLanneRo))
        Dim DataGridViewCellStyle61 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle62 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle63 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle64 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle65 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle66 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle67 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle68 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle69 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        '
        'chkMuteSpk
        '
        Me.chkMuteSpk.Location = New System.Drawing.Point(5, 59)
        Me.chkMuteSpk.Name = "chkMuteSpk"
        Me.chkMuteSpk.Size = New System.Drawing.Size(15, 13)
        Me.chkMuteSpk.TabIndex = 0
        Me.chkMuteSpk.UseVisualStyleBackColor = True
        '
        'tbSpeaker
        '
        Me.tbSpeaker.AutoSize = False
        Me.tbSpeaker.BackColor = System.Drawing.Color.Gray
        Me.tbSpeaker.Location = New System.Drawing.Point(2, 3)
        Me.tbSpeaker.Name = "tbSpeaker"
        Me.tbSpeaker.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.tbSpeaker.Size = New System.Drawing.Size(21, 59)
        Me.tbSpeaker.TabIndex = 198
        Me.tbSpeaker.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'lblimgmuteon
        '
        Me.lblimgmuteon.AutoSize = True
        Me.lblimgmuteon.BackColor = System.Drawing.Color.Transparent
        Me.lblimgmuteon.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblimgmuteon.ForeColor = System.Drawing.Color.Red
        Me.lblimgmuteon.Location = New System.Drawing.Point(246, 48)
        Me.lblimgmuteon.Name = "lblimgmuteon"
        Me.lblimgmuteon.Size = New System.Drawing.Size(14, 14)
        Me.lblimgmuteon.TabIndex = 92
        Me.lblimgmuteon.Text = "x"
        Me.lblimgmuteon.Visible = False
        '
        'pictOffLine
        '
        Me.pictOffLine.BackColor = System.Drawing.Color.Transparent
        Me.pictOffLine.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pictOffLine.ErrorImage = Nothing
        Me.pictOffLine.Image = CType(resources.GetObject("pictOffLine.Image"), System.Drawing.Image)
        Me.pictOffLine.Location = New System.Drawing.Point(244, 71)
        Me.pictOffLine.Name = "pictOffLine"
        Me.pictOffLine.Size = New System.Drawing.Size(11, 11)
        Me.pictOffLine.TabIndex = 91
        Me.pictOffLine.TabStop = False
        '
        'lblExtension
        '
        Me.lblExtension.AutoSize = True
        Me.lblExtension.BackColor = System.Drawing.Color.Transparent
        Me.lblExtension.Font = New System.Drawing.Font("Tahoma", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExtension.Location = New System.Drawing.Point(215, 43)
        Me.lblExtension.Name = "lblExtension"
        Me.lblExtension.Size = New System.Drawing.Size(0, 10)
        Me.lblExtension.TabIndex = 90
        '
        'lblDisplayLine
        '
        Me.lblDisplayLine.AutoSize = True
        Me.lblDisplayLine.BackColor = System.Drawing.Color.Transparent
        Me.lblDisplayLine.Font = New System.Drawing.Font("Tahoma", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDisplayLine.Location = New System.Drawing.Point(41, 73)
        Me.lblDisplayLine.Name = "lblDisplayLine"
        Me.lblDisplayLine.Size = New System.Drawing.Size(22, 10)
        Me.lblDisplayLine.TabIndex = 89
        Me.lblDisplayLine.Text = "Line:"
        '
        'lblScrDisplay
        '
        Me.lblScrDisplay.AutoSize = True
        Me.lblScrDisplay.BackColor = System.Drawing.Color.Transparent
        Me.lblScrDisplay.Font = New System.Drawing.Font("Tahoma", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblScrDisplay.Location = New System.Drawing.Point(42, 42)
        Me.lblScrDisplay.Name = "lblScrDisplay"
        Me.lblScrDisplay.Size = New System.Drawing.Size(35, 10)
        Me.lblScrDisplay.TabIndex = 88
        Me.lblScrDisplay.Text = "Number:"
        '
        'cmbNumberToDial
        '
        Me.cmbNumberToDial.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbNumberToDial.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.HistoryList
        Me.cmbNumberToDial.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmbNumberToDial.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbNumberToDial.FormattingEnabled = True
        Me.cmbNumberToDial.IntegralHeight = False
        Me.cmbNumberToDial.Location = New System.Drawing.Point(43, 53)
        Me.cmbNumberToDial.Name = "cmbNumberToDial"
        Me.cmbNumberToDial.Size = New System.Drawing.Size(195, 20)
        Me.cmbNumberToDial.TabIndex = 87
        '
        'cmdOnOffLine
        '
        Me.cmdOnOffLine.Location = New System.Drawing.Point(208, 198)
        Me.cmdOnOffLine.Name = "cmdOnOffLine"
        Me.cmdOnOffLine.Size = New System.Drawing.Size(58, 20)
        Me.cmdOnOffLine.TabIndex = 78
        Me.cmdOnOffLine.Text = "Go On"
        Me.cmdOnOffLine.UseVisualStyleBackColor = True
        '
        'cmdHangupCall
        '
        Me.cmdHangupCall.Location = New System.Drawing.Point(160, 198)
        Me.cmdHangupCall.Name = "cmdHangupCall"
        Me.cmdHangupCall.Size = New System.Drawing.Size(45, 20)
        Me.cmdHangupCall.TabIndex = 77
        Me.cmdHangupCall.Text = "End"
        Me.cmdHangupCall.UseVisualStyleBackColor = True
        '
        'BtnDialPadNo
        '
        Me.BtnDialPadNo.Location = New System.Drawing.Point(126, 198)
        Me.BtnDialPadNo.Name = "BtnDialPadNo"
        Me.BtnDialPadNo.Size = New System.Drawing.Size(25, 20)
        Me.BtnDialPadNo.TabIndex = 76
        Me.BtnDialPadNo.Text = "#"
        Me.BtnDialPadNo.UseVisualStyleBackColor = True
        '
        'BtnDialPad0
        '
        Me.BtnDialPad0.Location = New System.Drawing.Point(85, 198)
        Me.BtnDialPad0.Name = "BtnDialPad0"
        Me.BtnDialPad0.Size = New System.Drawing.Size(25, 20)
        Me.BtnDialPad0.TabIndex = 75
        Me.BtnDialPad0.Text = "0"
        Me.BtnDialPad0.UseVisualStyleBackColor = True
        '
        'BtnDialPadStar
        '
        Me.BtnDialPadStar.Location = New System.Drawing.Point(46, 198)
        Me.BtnDialPadStar.Name = "BtnDialPadStar"
        Me.BtnDialPadStar.Size = New System.Drawing.Size(25, 20)
        Me.BtnDialPadStar.TabIndex = 74
        Me.BtnDialPadStar.Text = "*"
        Me.BtnDialPadStar.UseVisualStyleBackColor = True
        '
        'BnThreeWay
        '
        Me.BnThreeWay.Location = New System.Drawing.Point(208, 163)
        Me.BnThreeWay.Name = "BnThreeWay"
        Me.BnThreeWay.Size = New System.Drawing.Size(58, 20)
        Me.BnThreeWay.TabIndex = 73
        Me.BnThreeWay.Text = "Confer."
        Me.BnThreeWay.UseVisualStyleBackColor = True
        '
        'cmdHold
        '
        Me.cmdHold.Location = New System.Drawing.Point(160, 163)
        Me.cmdHold.Name = "cmdHold"
        Me.cmdHold.Size = New System.Drawing.Size(45, 20)
        Me.cmdHold.TabIndex = 72
        Me.cmdHold.Text = "Hold"
        Me.cmdHold.UseVisualStyleBackColor = True
        '
        'BtnDialPad9
        '
        Me.BtnDialPad9.Location = New System.Drawing.Point(126, 163)
        Me.BtnDialPad9.Name = "BtnDialPad9"
        Me.BtnDialPad9.Size = New System.Drawing.Size(25, 20)
        Me.BtnDialPad9.TabIndex = 71
        Me.BtnDialPad9.Text = "9"
        Me.BtnDialPad9.UseVisualStyleBackColor = True
        '
        'BtnDialPad8
        '
        Me.BtnDialPad8.Location = New System.Drawing.Point(85, 163)
        Me.BtnDialPad8.Name = "BtnDialPad8"
        Me.BtnDialPad8.Size = New System.Drawing.Size(25, 20)
        Me.BtnDialPad8.TabIndex = 70
        Me.BtnDialPad8.Text = "8"
        Me.BtnDialPad8.UseVisualStyleBackColor = True
        '
        'BtnDialPad7
        '
        Me.BtnDialPad7.Location = New System.Drawing.Point(46, 163)
        Me.BtnDialPad7.Name = "BtnDialPad7"
        Me.BtnDialPad7.Size = New System.Drawing.Size(25, 20)
        Me.BtnDialPad7.TabIndex = 69
        Me.BtnDialPad7.Text = "7"
        Me.BtnDialPad7.UseVisualStyleBackColor = True
        '
        'BnForwardTo
        '
        Me.BnForwardTo.Location = New System.Drawing.Point(208, 131)
        Me.BnForwardTo.Name = "BnForwardTo"
        Me.BnForwardTo.Size = New System.Drawing.Size(58, 20)
        Me.BnForwardTo.TabIndex = 68
        Me.BnForwardTo.Text = "Pause"
        Me.BnForwardTo.UseVisualStyleBackColor = True
        '
        'Cancel
        '
        Me.Cancel.Location = New System.Drawing.Point(160, 131)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(45, 20)
        Me.Cancel.TabIndex = 67
        Me.Cancel.Text = "Clear"
        Me.Cancel.UseVisualStyleBackColor = True
        '
        'BtnDialPad6
        '
        Me.BtnDialPad6.Location = New System.Drawing.Point(126, 131)
        Me.BtnDialPad6.Name = "BtnDialPad6"
        Me.BtnDialPad6.Size = New System.Drawing.Size(25, 20)
        Me.BtnDialPad6.TabIndex = 66
        Me.BtnDialPad6.Text = "6"
        Me.BtnDialPad6.UseVisualStyleBackColor = True
        '
        'BtnDialPad5
        '
        Me.BtnDialPad5.Location = New System.Drawing.Point(85, 131)
        Me.BtnDialPad5.Name = "BtnDialPad5"
        Me.BtnDialPad5.Size = New System.Drawing.Size(25, 20)
        Me.BtnDialPad5.TabIndex = 65
        Me.BtnDialPad5.Text = "5"
        Me.BtnDialPad5.UseVisualStyleBackColor = True
        '
        'BtnDialPad4
        '
        Me.BtnDialPad4.Location = New System.Drawing.Point(46, 131)
        Me.BtnDialPad4.Name = "BtnDialPad4"
        Me.BtnDialPad4.Size = New System.Drawing.Size(25, 20)
        Me.BtnDialPad4.TabIndex = 64
        Me.BtnDialPad4.Text = "4"
        Me.BtnDialPad4.UseVisualStyleBackColor = True
        '
        'DialDirect
        '
        Me.DialDirect.Location = New System.Drawing.Point(160, 98)
        Me.DialDirect.Name = "DialDirect"
        Me.DialDirect.Size = New System.Drawing.Size(45, 20)
        Me.DialDirect.TabIndex = 61
        Me.DialDirect.Text = "Dial"
        Me.DialDirect.UseVisualStyleBackColor = True
        '
        'BtnDialPad2
        '
        Me.BtnDialPad2.Location = New System.Drawing.Point(85, 98)
        Me.BtnDialPad2.Name = "BtnDialPad2"
        Me.BtnDialPad2.Size = New System.Drawing.Size(25, 20)
        Me.BtnDialPad2.TabIndex = 63
        Me.BtnDialPad2.Text = "2"
        Me.BtnDialPad2.UseVisualStyleBackColor = True
        '
        'BnTransferDial
        '
        Me.BnTransferDial.Location = New System.Drawing.Point(208, 98)
        Me.BnTransferDial.Name = "BnTransferDial"
        Me.BnTransferDial.Size = New System.Drawing.Size(58, 20)
        Me.BnTransferDial.TabIndex = 60
        Me.BnTransferDial.Text = "Transfer to"
        Me.BnTransferDial.UseVisualStyleBackColor = True
        '
        'BtnDialPad3
        '
        Me.BtnDialPad3.Location = New System.Drawing.Point(126, 98)
        Me.BtnDialPad3.Name = "BtnDialPad3"
        Me.BtnDialPad3.Size = New System.Drawing.Size(25, 20)
        Me.BtnDialPad3.TabIndex = 62
        Me.BtnDialPad3.Text = "3"
        Me.BtnDialPad3.UseVisualStyleBackColor = True
        '
        'BtnDialPad1
        '
        Me.BtnDialPad1.Location = New System.Drawing.Point(46, 98)
        Me.BtnDialPad1.Name = "BtnDialPad1"
        Me.BtnDialPad1.Size = New System.Drawing.Size(25, 20)
        Me.BtnDialPad1.TabIndex = 59
        Me.BtnDialPad1.Text = "1"
        Me.BtnDialPad1.UseVisualStyleBackColor = True
        '
        'lblMicSel
        '
        Me.lblMicSel.BackColor = System.Drawing.Color.Transparent
        Me.lblMicSel.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMicSel.ForeColor = System.Drawing.Color.Red
        Me.lblMicSel.Location = New System.Drawing.Point(243, 65)
        Me.lblMicSel.Name = "lblMicSel"
        Me.lblMicSel.Size = New System.Drawing.Size(14, 17)
        Me.lblMicSel.TabIndex = 214
        '
        'PictureBox3
        '
        Me.PictureBox3.BackgroundImage = CType(resources.GetObject("PictureBox3.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox3.Location = New System.Drawing.Point(0, 1)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(320, 4)
        Me.PictureBox3.TabIndex = 227
        Me.PictureBox3.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel2.BackgroundImage = CType(resources.GetObject("Panel2.BackgroundImage"), System.Drawing.Image)
        Me.Panel2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel2.Controls.Add(Me.Label69)
        Me.Panel2.Controls.Add(Me.Label75)
        Me.Panel2.Controls.Add(Me.lblDisplayInfo)
        Me.Panel2.Controls.Add(Me.lblQueueWaiting)
        Me.Panel2.Controls.Add(Me.Label61)
        Me.Panel2.Controls.Add(Me.Label62)
        Me.Panel2.Location = New System.Drawing.Point(-1, 4)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(315, 23)
        Me.Panel2.TabIndex = 228
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.BackColor = System.Drawing.Color.Transparent
        Me.Label69.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label69.Location = New System.Drawing.Point(218, 10)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(0, 13)
        Me.Label69.TabIndex = 198
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label75.ForeColor = System.Drawing.Color.Transparent
        Me.Label75.Location = New System.Drawing.Point(218, 9)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(0, 13)
        Me.Label75.TabIndex = 197
        '
        'lblDisplayInfo
        '
        Me.lblDisplayInfo.AutoSize = True
        Me.lblDisplayInfo.BackColor = System.Drawing.Color.Transparent
        Me.lblDisplayInfo.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblDisplayInfo.Location = New System.Drawing.Point(8, 4)
        Me.lblDisplayInfo.Name = "lblDisplayInfo"
        Me.lblDisplayInfo.Size = New System.Drawing.Size(0, 13)
        Me.lblDisplayInfo.TabIndex = 196
        '
        'lblQueueWaiting
        '
        Me.lblQueueWaiting.AutoSize = True
        Me.lblQueueWaiting.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQueueWaiting.ForeColor = System.Drawing.Color.Transparent
        Me.lblQueueWaiting.Location = New System.Drawing.Point(173, 6)
        Me.lblQueueWaiting.Name = "lblQueueWaiting"
        Me.lblQueueWaiting.Size = New System.Drawing.Size(0, 12)
        Me.lblQueueWaiting.TabIndex = 2
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label61.ForeColor = System.Drawing.Color.Transparent
        Me.Label61.Location = New System.Drawing.Point(8, 3)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(0, 13)
        Me.Label61.TabIndex = 1
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label62.ForeColor = System.Drawing.Color.Transparent
        Me.Label62.Location = New System.Drawing.Point(8, 17)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(0, 13)
        Me.Label62.TabIndex = 0
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 19)
        Me.ToolStripButton1.Text = "tstSave"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(23, 19)
        Me.ToolStripButton2.Text = "tstFind"
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton3.Image = CType(resources.GetObject("ToolStripButton3.Image"), System.Drawing.Image)
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(23, 19)
        Me.ToolStripButton3.Text = "tstImage"
        '
        'tlpAppSSearch
        '
        Me.tlpAppSSearch.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.tlpAppSSearch.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpAppSSearch.ColumnCount = 1
        Me.tlpAppSSearch.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpAppSSearch.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpAppSSearch.Controls.Add(Me.Panel75, 0, 0)
        Me.tlpAppSSearch.Controls.Add(Me.Panel90, 0, 1)
        Me.tlpAppSSearch.Location = New System.Drawing.Point(1351, 168)
        Me.tlpAppSSearch.Name = "tlpAppSSearch"
        Me.tlpAppSSearch.RowCount = 2
        Me.tlpAppSSearch.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.tlpAppSSearch.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 52.0!))
        Me.tlpAppSSearch.Size = New System.Drawing.Size(305, 348)
        Me.tlpAppSSearch.TabIndex = 446
        Me.tlpAppSSearch.Visible = False
        '
        'Panel75
        '
        Me.Panel75.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Panel75.Controls.Add(Me.GroupBox23)
        Me.Panel75.Controls.Add(Me.GroupBox17)
        Me.Panel75.Controls.Add(Me.Label189)
        Me.Panel75.Controls.Add(Me.Panel76)
        Me.Panel75.Controls.Add(Me.Label192)
        Me.Panel75.Controls.Add(Me.Label193)
        Me.Panel75.Location = New System.Drawing.Point(4, 4)
        Me.Panel75.Name = "Panel75"
        Me.Panel75.Size = New System.Drawing.Size(297, 287)
        Me.Panel75.TabIndex = 0
        '
        'GroupBox23
        '
        Me.GroupBox23.Controls.Add(Me.btnSearchASMembers)
        Me.GroupBox23.Controls.Add(Me.txtSearchValueAS)
        Me.GroupBox23.Location = New System.Drawing.Point(3, 66)
        Me.GroupBox23.Name = "GroupBox23"
        Me.GroupBox23.Size = New System.Drawing.Size(286, 48)
        Me.GroupBox23.TabIndex = 416
        Me.GroupBox23.TabStop = False
        Me.GroupBox23.Text = "Value:"
        '
        'btnSearchASMembers
        '
        Me.btnSearchASMembers.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnSearchASMembers.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSearchASMembers.Image = CType(resources.GetObject("btnSearchASMembers.Image"), System.Drawing.Image)
        Me.btnSearchASMembers.Location = New System.Drawing.Point(262, 17)
        Me.btnSearchASMembers.Name = "btnSearchASMembers"
        Me.btnSearchASMembers.Size = New System.Drawing.Size(18, 20)
        Me.btnSearchASMembers.TabIndex = 459
        Me.btnSearchASMembers.UseVisualStyleBackColor = True
        '
        'txtSearchValueAS
        '
        Me.txtSearchValueAS.Location = New System.Drawing.Point(6, 17)
        Me.txtSearchValueAS.Name = "txtSearchValueAS"
        Me.txtSearchValueAS.Size = New System.Drawing.Size(256, 20)
        Me.txtSearchValueAS.TabIndex = 345
        '
        'GroupBox17
        '
        Me.GroupBox17.Controls.Add(Me.rdbSrcAsEmail)
        Me.GroupBox17.Controls.Add(Me.rdbSrcAsMemberID)
        Me.GroupBox17.Controls.Add(Me.rdbSrcAsPhone)
        Me.GroupBox17.Location = New System.Drawing.Point(4, 9)
        Me.GroupBox17.Name = "GroupBox17"
        Me.GroupBox17.Size = New System.Drawing.Size(285, 54)
        Me.GroupBox17.TabIndex = 343
        Me.GroupBox17.TabStop = False
        Me.GroupBox17.Text = "Search by:"
        '
        'rdbSrcAsEmail
        '
        Me.rdbSrcAsEmail.AutoSize = True
        Me.rdbSrcAsEmail.Location = New System.Drawing.Point(91, 21)
        Me.rdbSrcAsEmail.Name = "rdbSrcAsEmail"
        Me.rdbSrcAsEmail.Size = New System.Drawing.Size(50, 17)
        Me.rdbSrcAsEmail.TabIndex = 2
        Me.rdbSrcAsEmail.Text = "Email"
        Me.rdbSrcAsEmail.UseVisualStyleBackColor = True
        '
        'rdbSrcAsMemberID
        '
        Me.rdbSrcAsMemberID.AutoSize = True
        Me.rdbSrcAsMemberID.Location = New System.Drawing.Point(160, 21)
        Me.rdbSrcAsMemberID.Name = "rdbSrcAsMemberID"
        Me.rdbSrcAsMemberID.Size = New System.Drawing.Size(77, 17)
        Me.rdbSrcAsMemberID.TabIndex = 1
        Me.rdbSrcAsMemberID.Text = "Member ID"
        Me.rdbSrcAsMemberID.UseVisualStyleBackColor = True
        Me.rdbSrcAsMemberID.Visible = False
        '
        'rdbSrcAsPhone
        '
        Me.rdbSrcAsPhone.AutoSize = True
        Me.rdbSrcAsPhone.Checked = True
        Me.rdbSrcAsPhone.Location = New System.Drawing.Point(9, 21)
        Me.rdbSrcAsPhone.Name = "rdbSrcAsPhone"
        Me.rdbSrcAsPhone.Size = New System.Drawing.Size(56, 17)
        Me.rdbSrcAsPhone.TabIndex = 0
        Me.rdbSrcAsPhone.TabStop = True
        Me.rdbSrcAsPhone.Text = "Phone"
        Me.rdbSrcAsPhone.UseVisualStyleBackColor = True
        '
        'Label189
        '
        Me.Label189.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label189.Location = New System.Drawing.Point(137, 63)
        Me.Label189.Name = "Label189"
        Me.Label189.Size = New System.Drawing.Size(21, 16)
        Me.Label189.TabIndex = 213
        Me.Label189.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel76
        '
        Me.Panel76.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Panel76.Controls.Add(Me.dgrdListQueueTime)
        Me.Panel76.Location = New System.Drawing.Point(0, 119)
        Me.Panel76.Name = "Panel76"
        Me.Panel76.Size = New System.Drawing.Size(293, 161)
        Me.Panel76.TabIndex = 344
        '
        'dgrdListQueueTime
        '
        Me.dgrdListQueueTime.AllowUserToAddRows = False
        Me.dgrdListQueueTime.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgrdListQueueTime.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle61.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle61.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle61.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle61.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle61.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle61.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle61.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgrdListQueueTime.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle61
        Me.dgrdListQueueTime.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgrdListQueueTime.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn164, Me.DataGridViewTextBoxColumn165, Me.Time, Me.DataGridViewTextBoxColumn163, Me.cllid, Me.intcall, Me.Column3, Me.Column4})
        DataGridViewCellStyle62.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle62.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle62.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle62.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle62.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle62.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle62.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgrdListQueueTime.DefaultCellStyle = DataGridViewCellStyle62
        Me.dgrdListQueueTime.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgrdListQueueTime.Location = New System.Drawing.Point(0, 0)
        Me.dgrdListQueueTime.MultiSelect = False
        Me.dgrdListQueueTime.Name = "dgrdListQueueTime"
        DataGridViewCellStyle63.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle63.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle63.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle63.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle63.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle63.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle63.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgrdListQueueTime.RowHeadersDefaultCellStyle = DataGridViewCellStyle63
        Me.dgrdListQueueTime.RowHeadersVisible = False
        Me.dgrdListQueueTime.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.dgrdListQueueTime.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgrdListQueueTime.Size = New System.Drawing.Size(293, 161)
        Me.dgrdListQueueTime.TabIndex = 371
        '
        'DataGridViewTextBoxColumn164
        '
        Me.DataGridViewTextBoxColumn164.HeaderText = "Member ID"
        Me.DataGridViewTextBoxColumn164.Name = "DataGridViewTextBoxColumn164"
        Me.DataGridViewTextBoxColumn164.Width = 90
        '
        'DataGridViewTextBoxColumn165
        '
        Me.DataGridViewTextBoxColumn165.HeaderText = "First Name"
        Me.DataGridViewTextBoxColumn165.Name = "DataGridViewTextBoxColumn165"
        Me.DataGridViewTextBoxColumn165.Width = 120
        '
        'Time
        '
        Me.Time.HeaderText = "Last Name"
        Me.Time.Name = "Time"
        Me.Time.Width = 120
        '
        'DataGridViewTextBoxColumn163
        '
        Me.DataGridViewTextBoxColumn163.HeaderText = "Phone"
        Me.DataGridViewTextBoxColumn163.Name = "DataGridViewTextBoxColumn163"
        Me.DataGridViewTextBoxColumn163.Width = 90
        '
        'cllid
        '
        Me.cllid.HeaderText = "Email"
        Me.cllid.Name = "cllid"
        Me.cllid.Width = 130
        '
        'intcall
        '
        Me.intcall.HeaderText = "Loyalty Card No."
        Me.intcall.Name = "intcall"
        Me.intcall.Width = 90
        '
        'Column3
        '
        Me.Column3.HeaderText = "Gift Card No."
        Me.Column3.Name = "Column3"
        Me.Column3.Width = 90
        '
        'Column4
        '
        Me.Column4.HeaderText = "zalratix Member ID"
        Me.Column4.Name = "Column4"
        '
        'Label192
        '
        Me.Label192.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label192.Location = New System.Drawing.Point(1, 101)
        Me.Label192.Name = "Label192"
        Me.Label192.Size = New System.Drawing.Size(21, 16)
        Me.Label192.TabIndex = 210
        Me.Label192.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label193
        '
        Me.Label193.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label193.Location = New System.Drawing.Point(1, 146)
        Me.Label193.Name = "Label193"
        Me.Label193.Size = New System.Drawing.Size(21, 16)
        Me.Label193.TabIndex = 216
        Me.Label193.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel90
        '
        Me.Panel90.BackColor = System.Drawing.Color.LightBlue
        Me.Panel90.Controls.Add(Me.btnSelectAsSrc)
        Me.Panel90.Controls.Add(Me.btnCloseAsSrc)
        Me.Panel90.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel90.Location = New System.Drawing.Point(4, 298)
        Me.Panel90.Name = "Panel90"
        Me.Panel90.Size = New System.Drawing.Size(297, 46)
        Me.Panel90.TabIndex = 1
        '
        'btnSelectAsSrc
        '
        Me.btnSelectAsSrc.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnSelectAsSrc.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSelectAsSrc.Location = New System.Drawing.Point(76, 12)
        Me.btnSelectAsSrc.Name = "btnSelectAsSrc"
        Me.btnSelectAsSrc.Size = New System.Drawing.Size(69, 25)
        Me.btnSelectAsSrc.TabIndex = 417
        Me.btnSelectAsSrc.Text = "Select"
        Me.btnSelectAsSrc.UseVisualStyleBackColor = True
        '
        'btnCloseAsSrc
        '
        Me.btnCloseAsSrc.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnCloseAsSrc.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCloseAsSrc.Location = New System.Drawing.Point(149, 12)
        Me.btnCloseAsSrc.Name = "btnCloseAsSrc"
        Me.btnCloseAsSrc.Size = New System.Drawing.Size(69, 25)
        Me.btnCloseAsSrc.TabIndex = 224
        Me.btnCloseAsSrc.Text = "Close"
        Me.btnCloseAsSrc.UseVisualStyleBackColor = True
        '
        'tlpAppSAddressSearch
        '
        Me.tlpAppSAddressSearch.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.tlpAppSAddressSearch.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpAppSAddressSearch.ColumnCount = 1
        Me.tlpAppSAddressSearch.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpAppSAddressSearch.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpAppSAddressSearch.Controls.Add(Me.Panel89, 0, 1)
        Me.tlpAppSAddressSearch.Controls.Add(Me.Panel77, 0, 0)
        Me.tlpAppSAddressSearch.Location = New System.Drawing.Point(1900, 103)
        Me.tlpAppSAddressSearch.Name = "tlpAppSAddressSearch"
        Me.tlpAppSAddressSearch.RowCount = 2
        Me.tlpAppSAddressSearch.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.tlpAppSAddressSearch.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 48.0!))
        Me.tlpAppSAddressSearch.Size = New System.Drawing.Size(395, 250)
        Me.tlpAppSAddressSearch.TabIndex = 447
        Me.tlpAppSAddressSearch.Visible = False
        '
        'Panel89
        '
        Me.Panel89.BackColor = System.Drawing.Color.LightBlue
        Me.Panel89.Controls.Add(Me.btnSelectASAddress)
        Me.Panel89.Controls.Add(Me.btnCloseAsAddress)
        Me.Panel89.Location = New System.Drawing.Point(4, 204)
        Me.Panel89.Name = "Panel89"
        Me.Panel89.Size = New System.Drawing.Size(387, 42)
        Me.Panel89.TabIndex = 419
        '
        'btnSelectASAddress
        '
        Me.btnSelectASAddress.FlatAppearance.BorderSize = 0
        Me.btnSelectASAddress.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnSelectASAddress.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSelectASAddress.Location = New System.Drawing.Point(114, 8)
        Me.btnSelectASAddress.Name = "btnSelectASAddress"
        Me.btnSelectASAddress.Size = New System.Drawing.Size(69, 25)
        Me.btnSelectASAddress.TabIndex = 417
        Me.btnSelectASAddress.Text = "Select"
        Me.btnSelectASAddress.UseVisualStyleBackColor = True
        '
        'btnCloseAsAddress
        '
        Me.btnCloseAsAddress.FlatAppearance.BorderSize = 0
        Me.btnCloseAsAddress.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnCloseAsAddress.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCloseAsAddress.Location = New System.Drawing.Point(189, 8)
        Me.btnCloseAsAddress.Name = "btnCloseAsAddress"
        Me.btnCloseAsAddress.Size = New System.Drawing.Size(69, 25)
        Me.btnCloseAsAddress.TabIndex = 224
        Me.btnCloseAsAddress.Text = "Close"
        Me.btnCloseAsAddress.UseVisualStyleBackColor = True
        '
        'Panel77
        '
        Me.Panel77.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Panel77.Controls.Add(Me.Label194)
        Me.Panel77.Controls.Add(Me.Panel78)
        Me.Panel77.Controls.Add(Me.Label190)
        Me.Panel77.Controls.Add(Me.Label191)
        Me.Panel77.Location = New System.Drawing.Point(4, 4)
        Me.Panel77.Name = "Panel77"
        Me.Panel77.Size = New System.Drawing.Size(387, 193)
        Me.Panel77.TabIndex = 0
        '
        'Label194
        '
        Me.Label194.Location = New System.Drawing.Point(4, 10)
        Me.Label194.Name = "Label194"
        Me.Label194.Size = New System.Drawing.Size(94, 18)
        Me.Label194.TabIndex = 418
        Me.Label194.Text = "Member Address:"
        '
        'Panel78
        '
        Me.Panel78.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Panel78.Controls.Add(Me.dgrdListASMemberAddress)
        Me.Panel78.Location = New System.Drawing.Point(0, 28)
        Me.Panel78.Name = "Panel78"
        Me.Panel78.Size = New System.Drawing.Size(383, 161)
        Me.Panel78.TabIndex = 344
        '
        'dgrdListASMemberAddress
        '
        Me.dgrdListASMemberAddress.AllowUserToAddRows = False
        Me.dgrdListASMemberAddress.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgrdListASMemberAddress.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle64.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle64.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle64.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle64.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle64.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle64.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle64.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgrdListASMemberAddress.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle64
        Me.dgrdListASMemberAddress.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgrdListASMemberAddress.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn168, Me.DataGridViewTextBoxColumn169, Me.DataGridViewTextBoxColumn170, Me.DataGridViewTextBoxColumn171, Me.DataGridViewTextBoxColumn167, Me.DataGridViewTextBoxColumn166, Me.DataGridViewTextBoxColumn173})
        DataGridViewCellStyle65.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle65.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle65.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle65.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle65.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle65.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle65.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgrdListASMemberAddress.DefaultCellStyle = DataGridViewCellStyle65
        Me.dgrdListASMemberAddress.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgrdListASMemberAddress.Location = New System.Drawing.Point(0, 0)
        Me.dgrdListASMemberAddress.MultiSelect = False
        Me.dgrdListASMemberAddress.Name = "dgrdListASMemberAddress"
        DataGridViewCellStyle66.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle66.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle66.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle66.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle66.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle66.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle66.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgrdListASMemberAddress.RowHeadersDefaultCellStyle = DataGridViewCellStyle66
        Me.dgrdListASMemberAddress.RowHeadersVisible = False
        Me.dgrdListASMemberAddress.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.dgrdListASMemberAddress.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgrdListASMemberAddress.Size = New System.Drawing.Size(383, 161)
        Me.dgrdListASMemberAddress.TabIndex = 371
        '
        'DataGridViewTextBoxColumn168
        '
        Me.DataGridViewTextBoxColumn168.HeaderText = "Full Address"
        Me.DataGridViewTextBoxColumn168.Name = "DataGridViewTextBoxColumn168"
        Me.DataGridViewTextBoxColumn168.Width = 160
        '
        'DataGridViewTextBoxColumn169
        '
        Me.DataGridViewTextBoxColumn169.HeaderText = "City"
        Me.DataGridViewTextBoxColumn169.Name = "DataGridViewTextBoxColumn169"
        Me.DataGridViewTextBoxColumn169.Width = 120
        '
        'DataGridViewTextBoxColumn170
        '
        Me.DataGridViewTextBoxColumn170.HeaderText = "State"
        Me.DataGridViewTextBoxColumn170.Name = "DataGridViewTextBoxColumn170"
        Me.DataGridViewTextBoxColumn170.Width = 120
        '
        'DataGridViewTextBoxColumn171
        '
        Me.DataGridViewTextBoxColumn171.HeaderText = "ZipCode"
        Me.DataGridViewTextBoxColumn171.Name = "DataGridViewTextBoxColumn171"
        Me.DataGridViewTextBoxColumn171.Width = 90
        '
        'DataGridViewTextBoxColumn167
        '
        Me.DataGridViewTextBoxColumn167.HeaderText = "Address Name"
        Me.DataGridViewTextBoxColumn167.Name = "DataGridViewTextBoxColumn167"
        Me.DataGridViewTextBoxColumn167.Width = 110
        '
        'DataGridViewTextBoxColumn166
        '
        Me.DataGridViewTextBoxColumn166.HeaderText = "ZALRATIX Address ID"
        Me.DataGridViewTextBoxColumn166.Name = "DataGridViewTextBoxColumn166"
        Me.DataGridViewTextBoxColumn166.Width = 110
        '
        'DataGridViewTextBoxColumn173
        '
        Me.DataGridViewTextBoxColumn173.HeaderText = "Member ID"
        Me.DataGridViewTextBoxColumn173.Name = "DataGridViewTextBoxColumn173"
        '
        'Label190
        '
        Me.Label190.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label190.Location = New System.Drawing.Point(183, 161)
        Me.Label190.Name = "Label190"
        Me.Label190.Size = New System.Drawing.Size(21, 16)
        Me.Label190.TabIndex = 210
        Me.Label190.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label191
        '
        Me.Label191.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label191.Location = New System.Drawing.Point(1, 55)
        Me.Label191.Name = "Label191"
        Me.Label191.Size = New System.Drawing.Size(21, 16)
        Me.Label191.TabIndex = 216
        Me.Label191.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tlpMemberTokenList
        '
        Me.tlpMemberTokenList.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.tlpMemberTokenList.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpMemberTokenList.ColumnCount = 1
        Me.tlpMemberTokenList.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpMemberTokenList.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpMemberTokenList.Controls.Add(Me.Panel79, 0, 0)
        Me.tlpMemberTokenList.Controls.Add(Me.Panel105, 0, 1)
        Me.tlpMemberTokenList.Location = New System.Drawing.Point(1596, 415)
        Me.tlpMemberTokenList.Name = "tlpMemberTokenList"
        Me.tlpMemberTokenList.RowCount = 2
        Me.tlpMemberTokenList.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.tlpMemberTokenList.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 44.0!))
        Me.tlpMemberTokenList.Size = New System.Drawing.Size(505, 253)
        Me.tlpMemberTokenList.TabIndex = 448
        Me.tlpMemberTokenList.Visible = False
        '
        'Panel79
        '
        Me.Panel79.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Panel79.Controls.Add(Me.Label188)
        Me.Panel79.Controls.Add(Me.Panel80)
        Me.Panel79.Controls.Add(Me.Label195)
        Me.Panel79.Controls.Add(Me.Label196)
        Me.Panel79.Location = New System.Drawing.Point(4, 4)
        Me.Panel79.Name = "Panel79"
        Me.Panel79.Size = New System.Drawing.Size(493, 194)
        Me.Panel79.TabIndex = 0
        '
        'Label188
        '
        Me.Label188.Location = New System.Drawing.Point(4, 10)
        Me.Label188.Name = "Label188"
        Me.Label188.Size = New System.Drawing.Size(94, 18)
        Me.Label188.TabIndex = 418
        Me.Label188.Text = "Member Tokens:"
        '
        'Panel80
        '
        Me.Panel80.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Panel80.Controls.Add(Me.dgrdMemberTokenList)
        Me.Panel80.Location = New System.Drawing.Point(0, 28)
        Me.Panel80.Name = "Panel80"
        Me.Panel80.Size = New System.Drawing.Size(490, 161)
        Me.Panel80.TabIndex = 344
        '
        'dgrdMemberTokenList
        '
        Me.dgrdMemberTokenList.AllowUserToAddRows = False
        Me.dgrdMemberTokenList.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgrdMemberTokenList.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle67.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle67.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle67.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle67.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle67.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle67.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle67.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgrdMemberTokenList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle67
        Me.dgrdMemberTokenList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgrdMemberTokenList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn174, Me.DataGridViewTextBoxColumn179, Me.Column5, Me.Column7, Me.Column6, Me.DataGridViewTextBoxColumn172})
        DataGridViewCellStyle68.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle68.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle68.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle68.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle68.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle68.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle68.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgrdMemberTokenList.DefaultCellStyle = DataGridViewCellStyle68
        Me.dgrdMemberTokenList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgrdMemberTokenList.Location = New System.Drawing.Point(0, 0)
        Me.dgrdMemberTokenList.MultiSelect = False
        Me.dgrdMemberTokenList.Name = "dgrdMemberTokenList"
        DataGridViewCellStyle69.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle69.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle69.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle69.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle69.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle69.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle69.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgrdMemberTokenList.RowHeadersDefaultCellStyle = DataGridViewCellStyle69
        Me.dgrdMemberTokenList.RowHeadersVisible = False
        Me.dgrdMemberTokenList.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.dgrdMemberTokenList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgrdMemberTokenList.Size = New System.Drawing.Size(490, 161)
        Me.dgrdMemberTokenList.TabIndex = 371
        '
        'DataGridViewTextBoxColumn174
        '
        Me.DataGridViewTextBoxColumn174.HeaderText = "Token No"
        Me.DataGridViewTextBoxColumn174.Name = "DataGridViewTextBoxColumn174"
        '
        'DataGridViewTextBoxColumn179
        '
        Me.DataGridViewTextBoxColumn179.HeaderText = "Member ID"
        Me.DataGridViewTextBoxColumn179.Name = "DataGridViewTextBoxColumn179"
        Me.DataGridViewTextBoxColumn179.Width = 110
        '
        'Column5
        '
        Me.Column5.HeaderText = "Customer Name"
        Me.Column5.Name = "Column5"
        Me.Column5.Width = 130
        '
        'Column7
        '
        Me.Column7.HeaderText = "Payment Account"
        Me.Column7.Name = "Column7"
        Me.Column7.Width = 150
        '
        'Column6
        '
        Me.Column6.HeaderText = "Phone"
        Me.Column6.Name = "Column6"
        Me.Column6.Width = 90
        '
        'DataGridViewTextBoxColumn172
        '
        Me.DataGridViewTextBoxColumn172.HeaderText = "Last Order"
        Me.DataGridViewTextBoxColumn172.Name = "DataGridViewTextBoxColumn172"
        '
        'Label195
        '
        Me.Label195.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label195.Location = New System.Drawing.Point(183, 161)
        Me.Label195.Name = "Label195"
        Me.Label195.Size = New System.Drawing.Size(21, 16)
        Me.Label195.TabIndex = 210
        Me.Label195.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label196
        '
        Me.Label196.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label196.Location = New System.Drawing.Point(1, 55)
        Me.Label196.Name = "Label196"
        Me.Label196.Size = New System.Drawing.Size(21, 16)
        Me.Label196.TabIndex = 216
        Me.Label196.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel105
        '
        Me.Panel105.BackColor = System.Drawing.Color.LightBlue
        Me.Panel105.Controls.Add(Me.btnSelectMemberTokenLst)
        Me.Panel105.Controls.Add(Me.btnCloseMemberTokenLst)
        Me.Panel105.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel105.Location = New System.Drawing.Point(4, 211)
        Me.Panel105.Name = "Panel105"
        Me.Panel105.Size = New System.Drawing.Size(497, 38)
        Me.Panel105.TabIndex = 1
        '
        'btnSelectMemberTokenLst
        '
        Me.btnSelectMemberTokenLst.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnSelectMemberTokenLst.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSelectMemberTokenLst.Location = New System.Drawing.Point(247, 7)
        Me.btnSelectMemberTokenLst.Name = "btnSelectMemberTokenLst"
        Me.btnSelectMemberTokenLst.Size = New System.Drawing.Size(69, 25)
        Me.btnSelectMemberTokenLst.TabIndex = 417
        Me.btnSelectMemberTokenLst.Text = "Select"
        Me.btnSelectMemberTokenLst.UseVisualStyleBackColor = True
        '
        'btnCloseMemberTokenLst
        '
        Me.btnCloseMemberTokenLst.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnCloseMemberTokenLst.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCloseMemberTokenLst.Location = New System.Drawing.Point(175, 7)
        Me.btnCloseMemberTokenLst.Name = "btnCloseMemberTokenLst"
        Me.btnCloseMemberTokenLst.Size = New System.Drawing.Size(69, 25)
        Me.btnCloseMemberTokenLst.TabIndex = 224
        Me.btnCloseMemberTokenLst.Text = "Close"
        Me.btnCloseMemberTokenLst.UseVisualStyleBackColor = True
        '
        'tlpBluePayToken
        '
        Me.tlpBluePayToken.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.tlpBluePayToken.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpBluePayToken.ColumnCount = 1
        Me.tlpBluePayToken.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpBluePayToken.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpBluePayToken.Controls.Add(Me.Panel81, 0, 0)
        Me.tlpBluePayToken.Controls.Add(Me.Panel92, 0, 1)
        Me.tlpBluePayToken.Location = New System.Drawing.Point(1529, 170)
        Me.tlpBluePayToken.Name = "tlpBluePayToken"
        Me.tlpBluePayToken.RowCount = 2
        Me.tlpBluePayToken.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.tlpBluePayToken.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.tlpBluePayToken.Size = New System.Drawing.Size(149, 167)
        Me.tlpBluePayToken.TabIndex = 449
        Me.tlpBluePayToken.Visible = False
        '
        'Panel81
        '
        Me.Panel81.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Panel81.Controls.Add(Me.Label198)
        Me.Panel81.Controls.Add(Me.txtBpPaymentAcount)
        Me.Panel81.Controls.Add(Me.Label197)
        Me.Panel81.Controls.Add(Me.txtNewToken)
        Me.Panel81.Controls.Add(Me.Label199)
        Me.Panel81.Controls.Add(Me.Label201)
        Me.Panel81.Location = New System.Drawing.Point(4, 4)
        Me.Panel81.Name = "Panel81"
        Me.Panel81.Size = New System.Drawing.Size(141, 120)
        Me.Panel81.TabIndex = 0
        '
        'Label198
        '
        Me.Label198.AutoSize = True
        Me.Label198.BackColor = System.Drawing.Color.Transparent
        Me.Label198.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label198.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label198.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label198.Location = New System.Drawing.Point(5, 60)
        Me.Label198.Name = "Label198"
        Me.Label198.Size = New System.Drawing.Size(91, 13)
        Me.Label198.TabIndex = 233
        Me.Label198.Tag = "SNSNSNSXX.dtDcScrN45101@Tb5PhnBookHdrScr"
        Me.Label198.Text = "Last 4 Digits:"
        Me.Label198.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtBpPaymentAcount
        '
        Me.txtBpPaymentAcount.Location = New System.Drawing.Point(4, 79)
        Me.txtBpPaymentAcount.Name = "txtBpPaymentAcount"
        Me.txtBpPaymentAcount.Size = New System.Drawing.Size(132, 20)
        Me.txtBpPaymentAcount.TabIndex = 232
        '
        'Label197
        '
        Me.Label197.AutoSize = True
        Me.Label197.BackColor = System.Drawing.Color.Transparent
        Me.Label197.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label197.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label197.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label197.Location = New System.Drawing.Point(5, 12)
        Me.Label197.Name = "Label197"
        Me.Label197.Size = New System.Drawing.Size(107, 13)
        Me.Label197.TabIndex = 231
        Me.Label197.Tag = "SNSNSNSXX.dtDcScrN45101@Tb5PhnBookHdrScr"
        Me.Label197.Text = "Transaction ID:"
        Me.Label197.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtNewToken
        '
        Me.txtNewToken.Location = New System.Drawing.Point(4, 31)
        Me.txtNewToken.Name = "txtNewToken"
        Me.txtNewToken.Size = New System.Drawing.Size(135, 20)
        Me.txtNewToken.TabIndex = 223
        '
        'Label199
        '
        Me.Label199.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label199.Location = New System.Drawing.Point(139, 52)
        Me.Label199.Name = "Label199"
        Me.Label199.Size = New System.Drawing.Size(21, 16)
        Me.Label199.TabIndex = 219
        Me.Label199.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label201
        '
        Me.Label201.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label201.Location = New System.Drawing.Point(139, 7)
        Me.Label201.Name = "Label201"
        Me.Label201.Size = New System.Drawing.Size(21, 16)
        Me.Label201.TabIndex = 213
        Me.Label201.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel92
        '
        Me.Panel92.BackColor = System.Drawing.Color.LightBlue
        Me.Panel92.Controls.Add(Me.btnCloseBpToken)
        Me.Panel92.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel92.Location = New System.Drawing.Point(4, 131)
        Me.Panel92.Name = "Panel92"
        Me.Panel92.Size = New System.Drawing.Size(141, 32)
        Me.Panel92.TabIndex = 1
        '
        'btnCloseBpToken
        '
        Me.btnCloseBpToken.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnCloseBpToken.FlatAppearance.BorderSize = 0
        Me.btnCloseBpToken.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCloseBpToken.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCloseBpToken.Location = New System.Drawing.Point(0, 0)
        Me.btnCloseBpToken.Name = "btnCloseBpToken"
        Me.btnCloseBpToken.Size = New System.Drawing.Size(141, 32)
        Me.btnCloseBpToken.TabIndex = 224
        Me.btnCloseBpToken.Text = "Close"
        Me.btnCloseBpToken.UseVisualStyleBackColor = True
        '
        'tlpTimerDebug
        '
        Me.tlpTimerDebug.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.tlpTimerDebug.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpTimerDebug.ColumnCount = 1
        Me.tlpTimerDebug.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpTimerDebug.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpTimerDebug.Controls.Add(Me.Panel82, 0, 0)
        Me.tlpTimerDebug.Controls.Add(Me.Panel113, 0, 1)
        Me.tlpTimerDebug.Location = New System.Drawing.Point(1729, 291)
        Me.tlpTimerDebug.Name = "tlpTimerDebug"
        Me.tlpTimerDebug.RowCount = 2
        Me.tlpTimerDebug.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.tlpTimerDebug.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 51.0!))
        Me.tlpTimerDebug.Size = New System.Drawing.Size(199, 216)
        Me.tlpTimerDebug.TabIndex = 450
        Me.tlpTimerDebug.Visible = False
        '
        'Panel82
        '
        Me.Panel82.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Panel82.Controls.Add(Me.lstTimerDebug)
        Me.Panel82.Controls.Add(Me.Label212)
        Me.Panel82.Controls.Add(Me.Label213)
        Me.Panel82.Controls.Add(Me.Label214)
        Me.Panel82.Location = New System.Drawing.Point(4, 4)
        Me.Panel82.Name = "Panel82"
        Me.Panel82.Size = New System.Drawing.Size(187, 156)
        Me.Panel82.TabIndex = 0
        '
        'lstTimerDebug
        '
        Me.lstTimerDebug.FormattingEnabled = True
        Me.lstTimerDebug.Location = New System.Drawing.Point(6, 29)
        Me.lstTimerDebug.Name = "lstTimerDebug"
        Me.lstTimerDebug.Size = New System.Drawing.Size(178, 108)
        Me.lstTimerDebug.TabIndex = 232
        '
        'Label212
        '
        Me.Label212.AutoSize = True
        Me.Label212.BackColor = System.Drawing.Color.Transparent
        Me.Label212.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label212.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label212.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label212.Location = New System.Drawing.Point(5, 7)
        Me.Label212.Name = "Label212"
        Me.Label212.Size = New System.Drawing.Size(52, 13)
        Me.Label212.TabIndex = 231
        Me.Label212.Tag = "SNSNSNSXX.dtDcScrN45101@Tb5PhnBookHdrScr"
        Me.Label212.Text = "Debug:"
        Me.Label212.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label213
        '
        Me.Label213.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label213.Location = New System.Drawing.Point(139, 52)
        Me.Label213.Name = "Label213"
        Me.Label213.Size = New System.Drawing.Size(21, 16)
        Me.Label213.TabIndex = 219
        Me.Label213.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label214
        '
        Me.Label214.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label214.Location = New System.Drawing.Point(139, 7)
        Me.Label214.Name = "Label214"
        Me.Label214.Size = New System.Drawing.Size(21, 16)
        Me.Label214.TabIndex = 213
        Me.Label214.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel113
        '
        Me.Panel113.BackColor = System.Drawing.Color.LightBlue
        Me.Panel113.Controls.Add(Me.btnCloseTimerDebug)
        Me.Panel113.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel113.Location = New System.Drawing.Point(4, 167)
        Me.Panel113.Name = "Panel113"
        Me.Panel113.Size = New System.Drawing.Size(191, 45)
        Me.Panel113.TabIndex = 1
        '
        'btnCloseTimerDebug
        '
        Me.btnCloseTimerDebug.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnCloseTimerDebug.FlatAppearance.BorderSize = 0
        Me.btnCloseTimerDebug.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCloseTimerDebug.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCloseTimerDebug.Location = New System.Drawing.Point(0, 0)
        Me.btnCloseTimerDebug.Name = "btnCloseTimerDebug"
        Me.btnCloseTimerDebug.Size = New System.Drawing.Size(191, 45)
        Me.btnCloseTimerDebug.TabIndex = 224
        Me.btnCloseTimerDebug.Text = "Close"
        Me.btnCloseTimerDebug.UseVisualStyleBackColor = True
        '
        'TLayoutGeneralBase
        '
        Me.TLayoutGeneralBase.ColumnCount = 2
        Me.TLayoutGeneralBase.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 365.0!))
        Me.TLayoutGeneralBase.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TLayoutGeneralBase.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TLayoutGeneralBase.Controls.Add(Me.tlayoutPromoPhoneMenu, 1, 0)
        Me.TLayoutGeneralBase.Controls.Add(Me.TLayoutGridCart, 0, 0)
        Me.TLayoutGeneralBase.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TLayoutGeneralBase.Location = New System.Drawing.Point(0, 24)
        Me.TLayoutGeneralBase.Name = "TLayoutGeneralBase"
        Me.TLayoutGeneralBase.RowCount = 1
        Me.TLayoutGeneralBase.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 690.0!))
        Me.TLayoutGeneralBase.Size = New System.Drawing.Size(1348, 657)
        Me.TLayoutGeneralBase.TabIndex = 451
        '
        'tlayoutPromoPhoneMenu
        '
        Me.tlayoutPromoPhoneMenu.ColumnCount = 1
        Me.tlayoutPromoPhoneMenu.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlayoutPromoPhoneMenu.Controls.Add(Me.TLayoutPhoneClient, 0, 0)
        Me.tlayoutPromoPhoneMenu.Controls.Add(Me.TLayoutMenuTabs, 0, 1)
        Me.tlayoutPromoPhoneMenu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlayoutPromoPhoneMenu.Location = New System.Drawing.Point(368, 3)
        Me.tlayoutPromoPhoneMenu.Name = "tlayoutPromoPhoneMenu"
        Me.tlayoutPromoPhoneMenu.RowCount = 2
    End Sub

End Class
