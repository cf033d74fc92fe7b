Partial Class frmCMS
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart10()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCMS))
        '
        'lblCallerInfo
        '
        Me.lblCallerInfo.Font = New System.Drawing.Font("Tahoma", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCallerInfo.Location = New System.Drawing.Point(121, 43)
        Me.lblCallerInfo.Name = "lblCallerInfo"
        Me.lblCallerInfo.Size = New System.Drawing.Size(17, 10)
        Me.lblCallerInfo.TabIndex = 215
        Me.lblCallerInfo.Text = "    "
        '
        'pictImgLine8
        '
        Me.pictImgLine8.BackColor = System.Drawing.SystemColors.Desktop
        Me.pictImgLine8.BackgroundImage = My.Resources.Resources.imgpanel3
        Me.pictImgLine8.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pictImgLine8.Image = My.Resources.Resources.ImgLine24
        Me.pictImgLine8.Location = New System.Drawing.Point(170, 73)
        Me.pictImgLine8.Name = "pictImgLine8"
        Me.pictImgLine8.Size = New System.Drawing.Size(13, 11)
        Me.pictImgLine8.TabIndex = 213
        Me.pictImgLine8.TabStop = False
        Me.pictImgLine8.Visible = False
        '
        'pictImgLine7
        '
        Me.pictImgLine7.BackColor = System.Drawing.SystemColors.Desktop
        Me.pictImgLine7.BackgroundImage = My.Resources.Resources.imgpanel3
        Me.pictImgLine7.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pictImgLine7.Image = My.Resources.Resources.ImgLine24
        Me.pictImgLine7.Location = New System.Drawing.Point(156, 73)
        Me.pictImgLine7.Name = "pictImgLine7"
        Me.pictImgLine7.Size = New System.Drawing.Size(13, 11)
        Me.pictImgLine7.TabIndex = 212
        Me.pictImgLine7.TabStop = False
        Me.pictImgLine7.Visible = False
        '
        'pictImgLine6
        '
        Me.pictImgLine6.BackColor = System.Drawing.SystemColors.Desktop
        Me.pictImgLine6.BackgroundImage = My.Resources.Resources.imgpanel3
        Me.pictImgLine6.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pictImgLine6.Image = My.Resources.Resources.ImgLine24
        Me.pictImgLine6.Location = New System.Drawing.Point(142, 73)
        Me.pictImgLine6.Name = "pictImgLine6"
        Me.pictImgLine6.Size = New System.Drawing.Size(13, 11)
        Me.pictImgLine6.TabIndex = 211
        Me.pictImgLine6.TabStop = False
        Me.pictImgLine6.Visible = False
        '
        'pictImgLine5
        '
        Me.pictImgLine5.BackColor = System.Drawing.SystemColors.Desktop
        Me.pictImgLine5.BackgroundImage = My.Resources.Resources.imgpanel3
        Me.pictImgLine5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pictImgLine5.Image = My.Resources.Resources.ImgLine24
        Me.pictImgLine5.Location = New System.Drawing.Point(128, 73)
        Me.pictImgLine5.Name = "pictImgLine5"
        Me.pictImgLine5.Size = New System.Drawing.Size(13, 11)
        Me.pictImgLine5.TabIndex = 210
        Me.pictImgLine5.TabStop = False
        Me.pictImgLine5.Visible = False
        '
        'pictImgLine4
        '
        Me.pictImgLine4.BackColor = System.Drawing.SystemColors.Desktop
        Me.pictImgLine4.BackgroundImage = My.Resources.Resources.imgpanel3
        Me.pictImgLine4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pictImgLine4.Image = My.Resources.Resources.ImgLine24
        Me.pictImgLine4.Location = New System.Drawing.Point(114, 73)
        Me.pictImgLine4.Name = "pictImgLine4"
        Me.pictImgLine4.Size = New System.Drawing.Size(13, 11)
        Me.pictImgLine4.TabIndex = 209
        Me.pictImgLine4.TabStop = False
        Me.pictImgLine4.Visible = False
        '
        'pictImgLine3
        '
        Me.pictImgLine3.BackColor = System.Drawing.SystemColors.Desktop
        Me.pictImgLine3.BackgroundImage = My.Resources.Resources.imgpanel3
        Me.pictImgLine3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pictImgLine3.Image = My.Resources.Resources.ImgLine24
        Me.pictImgLine3.Location = New System.Drawing.Point(100, 73)
        Me.pictImgLine3.Name = "pictImgLine3"
        Me.pictImgLine3.Size = New System.Drawing.Size(13, 11)
        Me.pictImgLine3.TabIndex = 208
        Me.pictImgLine3.TabStop = False
        Me.pictImgLine3.Visible = False
        '
        'pictImgLine2
        '
        Me.pictImgLine2.BackColor = System.Drawing.SystemColors.Desktop
        Me.pictImgLine2.BackgroundImage = My.Resources.Resources.imgpanel3
        Me.pictImgLine2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pictImgLine2.Image = My.Resources.Resources.ImgLine24
        Me.pictImgLine2.Location = New System.Drawing.Point(86, 73)
        Me.pictImgLine2.Name = "pictImgLine2"
        Me.pictImgLine2.Size = New System.Drawing.Size(13, 11)
        Me.pictImgLine2.TabIndex = 207
        Me.pictImgLine2.TabStop = False
        Me.pictImgLine2.Visible = False
        '
        'pictImgLine1
        '
        Me.pictImgLine1.BackColor = System.Drawing.SystemColors.Desktop
        Me.pictImgLine1.BackgroundImage = My.Resources.Resources.imgpanel3
        Me.pictImgLine1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pictImgLine1.Image = My.Resources.Resources.ImgLine24
        Me.pictImgLine1.Location = New System.Drawing.Point(72, 73)
        Me.pictImgLine1.Name = "pictImgLine1"
        Me.pictImgLine1.Size = New System.Drawing.Size(13, 11)
        Me.pictImgLine1.TabIndex = 206
        Me.pictImgLine1.TabStop = False
        Me.pictImgLine1.Visible = False
        '
        'lblimgspk
        '
        Me.lblimgspk.BackColor = System.Drawing.Color.Transparent
        Me.lblimgspk.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblimgspk.ForeColor = System.Drawing.Color.Red
        Me.lblimgspk.Location = New System.Drawing.Point(246, 48)
        Me.lblimgspk.Name = "lblimgspk"
        Me.lblimgspk.Size = New System.Drawing.Size(14, 17)
        Me.lblimgspk.TabIndex = 202
        '
        'lblTalkTime
        '
        Me.lblTalkTime.AutoSize = True
        Me.lblTalkTime.BackColor = System.Drawing.Color.Transparent
        Me.lblTalkTime.Font = New System.Drawing.Font("Tahoma", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTalkTime.Location = New System.Drawing.Point(79, 43)
        Me.lblTalkTime.Name = "lblTalkTime"
        Me.lblTalkTime.Size = New System.Drawing.Size(14, 10)
        Me.lblTalkTime.TabIndex = 201
        Me.lblTalkTime.Text = "   "
        '
        'PanelSpk
        '
        Me.PanelSpk.BackColor = System.Drawing.Color.Gray
        Me.PanelSpk.Controls.Add(Me.chkMuteSpk)
        Me.PanelSpk.Controls.Add(Me.tbSpeaker)
        Me.PanelSpk.Location = New System.Drawing.Point(240, 66)
        Me.PanelSpk.Name = "PanelSpk"
        Me.PanelSpk.Size = New System.Drawing.Size(23, 76)
        Me.PanelSpk.TabIndex = 200
        Me.PanelSpk.Visible = False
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
        Me.pictOffLine.BackColor = System.Drawing.SystemColors.Desktop
        Me.pictOffLine.BackgroundImage = My.Resources.Resources.imgpanel3
        Me.pictOffLine.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pictOffLine.Image = My.Resources.Resources.imgoffline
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
        Me.PictureBox3.BackgroundImage = My.Resources.Resources.cell_blue
        Me.PictureBox3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox3.Location = New System.Drawing.Point(352, 24)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(320, 4)
        Me.PictureBox3.TabIndex = 227
        Me.PictureBox3.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel2.BackgroundImage = My.Resources.Resources.captchabg
        Me.Panel2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel2.Controls.Add(Me.Label69)
        Me.Panel2.Controls.Add(Me.Label75)
        Me.Panel2.Controls.Add(Me.lblDisplayInfo)
        Me.Panel2.Controls.Add(Me.lblQueueWaiting)
        Me.Panel2.Controls.Add(Me.Label61)
        Me.Panel2.Controls.Add(Me.Label62)
        Me.Panel2.Location = New System.Drawing.Point(355, 27)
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
        'tstbtnFind
        '
        Me.tstbtnFind.BackgroundImage = My.Resources.Resources.Cardb1
        Me.tstbtnFind.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.tstbtnFind.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tstbtnFind.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tstbtnFind.Name = "tstbtnFind"
        Me.tstbtnFind.Size = New System.Drawing.Size(23, 19)
        Me.tstbtnFind.Text = "ToolStripButton1"
        Me.tstbtnFind.ToolTipText = "Find contact"
        '
        'tstbtnSave
        '
        Me.tstbtnSave.BackgroundImage = My.Resources.Resources.Account
        Me.tstbtnSave.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.tstbtnSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tstbtnSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tstbtnSave.Name = "tstbtnSave"
        Me.tstbtnSave.Size = New System.Drawing.Size(23, 19)
        Me.tstbtnSave.Text = "tstbtnSave"
        Me.tstbtnSave.ToolTipText = "Save changes"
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
        'tlpUrgentCallNote
        '
        Me.tlpUrgentCallNote.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.tlpUrgentCallNote.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.tlpUrgentCallNote.ColumnCount = 1
        Me.tlpUrgentCallNote.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpUrgentCallNote.Controls.Add(Me.Panel47, 0, 0)
        Me.tlpUrgentCallNote.Location = New System.Drawing.Point(210, 1249)
        Me.tlpUrgentCallNote.Name = "tlpUrgentCallNote"
        Me.tlpUrgentCallNote.RowCount = 1
        Me.tlpUrgentCallNote.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpUrgentCallNote.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 236.0!))
        Me.tlpUrgentCallNote.Size = New System.Drawing.Size(207, 239)
        Me.tlpUrgentCallNote.TabIndex = 443
        Me.tlpUrgentCallNote.Visible = False
        '
        'Panel47
        '
        Me.Panel47.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Panel47.Controls.Add(Me.Label174)
        Me.Panel47.Controls.Add(Me.txtCallUrgentNote)
        Me.Panel47.Controls.Add(Me.Label175)
        Me.Panel47.Controls.Add(Me.Label176)
        Me.Panel47.Controls.Add(Me.txtTransferNotePhone)
        Me.Panel47.Controls.Add(Me.Label177)
        Me.Panel47.Controls.Add(Me.Label178)
        Me.Panel47.Controls.Add(Me.Label179)
        Me.Panel47.Controls.Add(Me.Label181)
        Me.Panel47.Controls.Add(Me.btnCloseCallUrgentNote)
        Me.Panel47.Location = New System.Drawing.Point(6, 6)
        Me.Panel47.Name = "Panel47"
        Me.Panel47.Size = New System.Drawing.Size(195, 226)
        Me.Panel47.TabIndex = 0
        '
        'Label174
        '
        Me.Label174.AutoSize = True
        Me.Label174.Location = New System.Drawing.Point(7, 74)
        Me.Label174.Name = "Label174"
        Me.Label174.Size = New System.Drawing.Size(75, 13)
        Me.Label174.TabIndex = 233
        Me.Label174.Tag = "SNSNSNSXX.dtDcScrN45101@Tb5SMSCelPh4HdrScr"
        Me.Label174.Text = "Transfer Note:"
        '
        'txtCallUrgentNote
        '
        Me.txtCallUrgentNote.Location = New System.Drawing.Point(6, 90)
        Me.txtCallUrgentNote.Multiline = True
        Me.txtCallUrgentNote.Name = "txtCallUrgentNote"
        Me.txtCallUrgentNote.Size = New System.Drawing.Size(184, 94)
        Me.txtCallUrgentNote.TabIndex = 232
        '
        'Label175
        '
        Me.Label175.AutoSize = True
        Me.Label175.BackColor = System.Drawing.Color.Transparent
        Me.Label175.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label175.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label175.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label175.Location = New System.Drawing.Point(5, 5)
        Me.Label175.Name = "Label175"
        Me.Label175.Size = New System.Drawing.Size(114, 13)
        Me.Label175.TabIndex = 231
        Me.Label175.Tag = "SNSNSNSXX.dtDcScrN45101@Tb5PhnBookHdrScr"
        Me.Label175.Text = "Call Notification:"
        Me.Label175.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label176
        '
        Me.Label176.AutoSize = True
        Me.Label176.Location = New System.Drawing.Point(5, 31)
        Me.Label176.Name = "Label176"
        Me.Label176.Size = New System.Drawing.Size(88, 13)
        Me.Label176.TabIndex = 221
        Me.Label176.Tag = "SNSNSNSXX.dtDcScrN45101@Tb5SMSCelPh4HdrScr"
        Me.Label176.Text = "Customer Phone:"
        '
        'txtTransferNotePhone
        '
        Me.txtTransferNotePhone.Location = New System.Drawing.Point(6, 47)
        Me.txtTransferNotePhone.Name = "txtTransferNotePhone"
        Me.txtTransferNotePhone.Size = New System.Drawing.Size(183, 20)
        Me.txtTransferNotePhone.TabIndex = 223
        '
        'Label177
        '
        Me.Label177.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label177.Location = New System.Drawing.Point(139, 37)
        Me.Label177.Name = "Label177"
        Me.Label177.Size = New System.Drawing.Size(21, 16)
        Me.Label177.TabIndex = 219
        Me.Label177.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label178
        '
        Me.Label178.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label178.Location = New System.Drawing.Point(3, 90)
        Me.Label178.Name = "Label178"
        Me.Label178.Size = New System.Drawing.Size(21, 16)
        Me.Label178.TabIndex = 216
        Me.Label178.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label179
        '
        Me.Label179.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label179.Location = New System.Drawing.Point(139, 7)
        Me.Label179.Name = "Label179"
        Me.Label179.Size = New System.Drawing.Size(21, 16)
        Me.Label179.TabIndex = 213
        Me.Label179.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label181
        '
        Me.Label181.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label181.Location = New System.Drawing.Point(3, 45)
        Me.Label181.Name = "Label181"
        Me.Label181.Size = New System.Drawing.Size(21, 16)
        Me.Label181.TabIndex = 210
        Me.Label181.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnCloseCallUrgentNote
        '
        Me.btnCloseCallUrgentNote.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCloseCallUrgentNote.Location = New System.Drawing.Point(69, 193)
        Me.btnCloseCallUrgentNote.Name = "btnCloseCallUrgentNote"
        Me.btnCloseCallUrgentNote.Size = New System.Drawing.Size(50, 18)
        Me.btnCloseCallUrgentNote.TabIndex = 224
        Me.btnCloseCallUrgentNote.Text = "Close"
        Me.btnCloseCallUrgentNote.UseVisualStyleBackColor = True
        '
        'frmCMS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ClientSize = New System.Drawing.Size(1026, 736)
        Me.Controls.Add(Me.tlpChangeStatus)
        Me.Controls.Add(Me.tlpCloseBySteps)
        Me.Controls.Add(Me.tlpUrgentCallNote)
        Me.Controls.Add(Me.tlbFilterUser)
        Me.Controls.Add(Me.tlpSelectCompany)
        Me.Controls.Add(Me.tlpBreakOptionList)
        Me.Controls.Add(Me.tlpComplainList)
        Me.Controls.Add(Me.tlpPanelReadyTime)
        Me.Controls.Add(Me.tlpEndofDay)
        Me.Controls.Add(Me.tlpFN6LastOrderInfo)
        Me.Controls.Add(Me.tlpSplashLoading)
        Me.Controls.Add(Me.tlpSecondQueueEnabled)
        Me.Controls.Add(Me.tlpPanelLocationOutofSales)
        Me.Controls.Add(Me.tlpPanelBreakTime)
        Me.Controls.Add(Me.tlpgrpOrderViewer)
        Me.Controls.Add(Me.ToolStrip6)
        Me.Controls.Add(Me.tlpSettings)
        Me.Controls.Add(Me.PanelData)
        Me.Controls.Add(Me.Panel30)
        Me.Controls.Add(Me.stbStatus)
        Me.Controls.Add(Me.Panel8)
        Me.Controls.Add(Me.tlpSetNewLabel)
        Me.Controls.Add(Me.tbpMicSound)
        Me.Controls.Add(Me.tlpCallDispositions)
        Me.Controls.Add(Me.tlpBreakTime)
        Me.Controls.Add(Me.tpMoreFields)
        Me.Controls.Add(Me.tlpContactPhone)
        Me.Controls.Add(Me.tlpBirdday)
        Me.Controls.Add(Me.tlpBrowser)
        Me.Controls.Add(Me.cboOutputDevices)
        Me.Controls.Add(Me.cboInputDevices)
        Me.Controls.Add(Me.tlpWrapTime)
        Me.Controls.Add(Me.tlpQueueOffLine)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PanelScreen)
        Me.Controls.Add(Me.PanelCampaign)
        Me.Controls.Add(Me.vsuao)
        Me.Controls.Add(Me.cboLineSel)
        Me.Controls.Add(Me.ListIncomingCall)
        Me.Controls.Add(Me.PanelIncomingCall)
        Me.Controls.Add(Me.Panel12Lines)
        Me.Controls.Add(Me.ListIncomingCallIds)
        Me.Controls.Add(Me.CheckMuteMic)
        Me.Controls.Add(Me.SliderMicVol)
        Me.Controls.Add(Me.SliderSpkVol)
        Me.Controls.Add(Me.CheckSpkMute)
        Me.Controls.Add(Me.label21)
        Me.Controls.Add(Me.MicProgBar)
        Me.Controls.Add(Me.label20)
        Me.Controls.Add(Me.SpkProgBar)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.Panel2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.Name = "frmCMS"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "   EvviTix - Call Monitoring System"
        CType(Me.SliderSpkVol, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SliderMicVol, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel12Lines.ResumeLayout(False)
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.Panel13.ResumeLayout(False)
        Me.PanelIncomingCall.ResumeLayout(False)
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.dgrdGrdIncomingCall, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel16.ResumeLayout(False)
        Me.PanelCampaign.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.Panel10.PerformLayout()
        Me.Panel11.ResumeLayout(False)
        CType(Me.TrackBarRecording, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbBalanceRec, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBarPlayback, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbBalancePlayB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlpQueueOffLine.ResumeLayout(False)
        Me.Panel14.ResumeLayout(False)
        Me.TableLayoutPanel7.ResumeLayout(False)
        Me.TableLayoutPanel7.PerformLayout()
        Me.tlpBreakTime.ResumeLayout(False)
        Me.Panel17.ResumeLayout(False)
        Me.TableLayoutPanel8.ResumeLayout(False)
        Me.TableLayoutPanel8.PerformLayout()
        Me.tlpWrapTime.ResumeLayout(False)
        Me.Panel18.ResumeLayout(False)
        Me.TableLayoutPanel9.ResumeLayout(False)
        Me.TableLayoutPanel9.PerformLayout()
        Me.tlpBrowser.ResumeLayout(False)
        Me.panelMap.ResumeLayout(False)
        Me.tlpBirdday.ResumeLayout(False)
        Me.Panel19.ResumeLayout(False)
        Me.TableLayoutPanel6.ResumeLayout(False)
        Me.TableLayoutPanel6.PerformLayout()
        Me.tlpContactPhone.ResumeLayout(False)
        Me.Panel20.ResumeLayout(False)
        Me.Panel20.PerformLayout()
        Me.tpMoreFields.ResumeLayout(False)
        Me.Panel21.ResumeLayout(False)
        Me.Panel21.PerformLayout()
        Me.tlpCallDispositions.ResumeLayout(False)
        Me.Panel23.ResumeLayout(False)
        Me.Panel24.ResumeLayout(False)
        CType(Me.vsuao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox9.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel25.ResumeLayout(False)
        Me.tbpMicSound.ResumeLayout(False)
        Me.Panel27.ResumeLayout(False)
        CType(Me.tbMicphone, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel28.ResumeLayout(False)
        Me.tlpSetNewLabel.ResumeLayout(False)
        Me.Panel31.ResumeLayout(False)
        Me.Panel31.PerformLayout()
        Me.Panel32.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.GroupBox11.ResumeLayout(False)
        CType(Me.dgrdListQueueTime, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel12.ResumeLayout(False)
        Me.Panel30.ResumeLayout(False)
        Me.TableLayoutPanel10.ResumeLayout(False)
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox16.ResumeLayout(False)
        Me.GroupBox16.PerformLayout()
        Me.ToolStrip4.ResumeLayout(False)
        Me.ToolStrip4.PerformLayout()
        Me.Panel33.ResumeLayout(False)
        CType(Me.dgrdListCallStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelData.ResumeLayout(False)
        Me.TabControl2.ResumeLayout(False)
        Me.TabPage6.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.GroupBox15.ResumeLayout(False)
        Me.GroupBox15.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        CType(Me.pictContactImg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox13.ResumeLayout(False)
        Me.GroupBox13.PerformLayout()
        Me.Panel29.ResumeLayout(False)
        Me.Panel29.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.grpboxSearcFilter.ResumeLayout(False)
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        CType(Me.dgrdCallList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.Panel22.ResumeLayout(False)
        Me.TabPage7.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        CType(Me.dgrdQueueCalls, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.ToolStrip3.ResumeLayout(False)
        Me.ToolStrip3.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.GroupBox17.ResumeLayout(False)
        Me.ToolStrip5.ResumeLayout(False)
        Me.ToolStrip5.PerformLayout()
        Me.Panel26.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.ToolStrip7.ResumeLayout(False)
        Me.ToolStrip7.PerformLayout()
        Me.GroupBox20.ResumeLayout(False)
        CType(Me.dgrdSupervisions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel34.ResumeLayout(False)
        Me.GroupBox21.ResumeLayout(False)
        Me.GroupBox18.ResumeLayout(False)
        Me.GroupBox19.ResumeLayout(False)
        Me.TabPage8.ResumeLayout(False)
        Me.Panel41.ResumeLayout(False)
        Me.ToolStripOrders.ResumeLayout(False)
        Me.ToolStripOrders.PerformLayout()
        Me.gbPanelOdetails.ResumeLayout(False)
        CType(Me.dgrdMyOrders, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel35.ResumeLayout(False)
        Me.Panel35.PerformLayout()
        Me.GroupBox23.ResumeLayout(False)
        Me.GroupBox24.ResumeLayout(False)
        Me.TabPage9.ResumeLayout(False)
        Me.TabControl3.ResumeLayout(False)
        Me.TabPage10.ResumeLayout(False)
        Me.tlpGrpAddAll.ResumeLayout(False)
        Me.GrpAddAll.ResumeLayout(False)
        Me.GrpAddAll.PerformLayout()
        Me.tlpGrpAddItems.ResumeLayout(False)
        Me.GrpAddItems.ResumeLayout(False)
        Me.GrpAddItems.PerformLayout()
        Me.Panel40.ResumeLayout(False)
        CType(Me.dgrdBuscarArticulos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox25.ResumeLayout(False)
        Me.TabPage11.ResumeLayout(False)
        Me.Panel39.ResumeLayout(False)
        CType(Me.dgrdOutofsales, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlpgrpNotify.ResumeLayout(False)
        Me.grpNotify.ResumeLayout(False)
        Me.grpNotify.PerformLayout()
        Me.GroupBox26.ResumeLayout(False)
        Me.TabPage12.ResumeLayout(False)
        Me.ToolStrip8.ResumeLayout(False)
        Me.ToolStrip8.PerformLayout()
        Me.Panel38.ResumeLayout(False)
        CType(Me.dgrdComplains, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox27.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Frame5.ResumeLayout(False)
        Me.Frame6.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.tlpSettings.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel15.ResumeLayout(False)
        Me.ToolStrip6.ResumeLayout(False)
        Me.ToolStrip6.PerformLayout()
        Me.tlpFN6LastOrderInfo.ResumeLayout(False)
        Me.Panel45.ResumeLayout(False)
        Me.Panel45.PerformLayout()
        CType(Me.grdItemsMod2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel20.ResumeLayout(False)
        Me.tlpEndofDay.ResumeLayout(False)
        Me.Panel36.ResumeLayout(False)
        Me.TableLayoutPanel12.ResumeLayout(False)
        Me.grpOrderViewer.ResumeLayout(False)
        Me.grpOrderViewer.PerformLayout()
        Me.tlpgrpOrderViewer.ResumeLayout(False)
        Me.tlpPanelReadyTime.ResumeLayout(False)
        Me.GroupBox22.ResumeLayout(False)
        Me.GroupBox22.PerformLayout()
        Me.tlpPanelBreakTime.ResumeLayout(False)
        Me.GroupBox28.ResumeLayout(False)
        Me.GroupBox28.PerformLayout()
        Me.tlpPanelLocationOutofSales.ResumeLayout(False)
        Me.GroupBox29.ResumeLayout(False)
        Me.tlpComplainList.ResumeLayout(False)
        Me.Panel37.ResumeLayout(False)
        Me.Panel42.ResumeLayout(False)
        Me.Panel42.PerformLayout()
        Me.TableLayoutPanel13.ResumeLayout(False)
        Me.tlpSecondQueueEnabled.ResumeLayout(False)
        Me.GroupBox30.ResumeLayout(False)
        Me.tlpSelectCompany.ResumeLayout(False)
        Me.Panel66.ResumeLayout(False)
        Me.TableLayoutPanel38.ResumeLayout(False)
        Me.tlpCloseBySteps.ResumeLayout(False)
        Me.GroupBox31.ResumeLayout(False)
        Me.GroupBox31.PerformLayout()
        Me.tlpChangeStatus.ResumeLayout(False)
        Me.GroupBox32.ResumeLayout(False)
        Me.GroupBox32.PerformLayout()
        Me.tlpSplashLoading.ResumeLayout(False)
        Me.TableLayoutPanel11.ResumeLayout(False)
        Me.Panel43.ResumeLayout(False)
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlpBreakOptionList.ResumeLayout(False)
        Me.Panel44.ResumeLayout(False)
        Me.Panel46.ResumeLayout(False)
        Me.Panel46.PerformLayout()
        Me.TableLayoutPanel15.ResumeLayout(False)
        Me.tlbFilterUser.ResumeLayout(False)
        Me.GroupBox33.ResumeLayout(False)
        Me.GroupBox34.ResumeLayout(False)
        Me.GroupBox34.PerformLayout()
        Me.stbStatus.ResumeLayout(False)
        Me.stbStatus.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelScreen.ResumeLayout(False)
        Me.PanelScreen.PerformLayout()
        CType(Me.pictImgLine8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pictImgLine7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pictImgLine6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pictImgLine5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pictImgLine4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pictImgLine3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pictImgLine2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pictImgLine1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelSpk.ResumeLayout(False)
        CType(Me.tbSpeaker, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pictOffLine, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.tlpUrgentCallNote.ResumeLayout(False)
        Me.Panel47.ResumeLayout(False)
        Me.Panel47.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
