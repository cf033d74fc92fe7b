Partial Class frmCMS
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart7()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCMS))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Label155.Text = "Customer Complains"
        Label155.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'dgrdComplains
        '
        Me.dgrdComplains.AllowUserToAddRows = False
        Me.dgrdComplains.AllowUserToDeleteRows = False
        Me.dgrdComplains.AllowUserToResizeRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgrdComplains.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgrdComplains.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgrdComplains.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgrdComplains.Location = New System.Drawing.Point(5, 123)
        Me.dgrdComplains.Name = "dgrdComplains"
        Me.dgrdComplains.ReadOnly = True
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgrdComplains.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgrdComplains.Size = New System.Drawing.Size(644, 163)
        Me.dgrdComplains.TabIndex = 346
        '
        'lblgeneralLocation
        '
        Me.lblgeneralLocation.Location = New System.Drawing.Point(419, 6)
        Me.lblgeneralLocation.Name = "lblgeneralLocation"
        Me.lblgeneralLocation.Size = New System.Drawing.Size(55, 16)
        Me.lblgeneralLocation.TabIndex = 345
        Me.lblgeneralLocation.Text = "Location:"
        '
        'cmbGeneralLocationId
        '
        Me.cmbGeneralLocationId.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGeneralLocationId.Location = New System.Drawing.Point(197, 3)
        Me.cmbGeneralLocationId.Name = "cmbGeneralLocationId"
        Me.cmbGeneralLocationId.Size = New System.Drawing.Size(213, 21)
        Me.cmbGeneralLocationId.TabIndex = 344
        Me.cmbGeneralLocationId.Visible = False
        '
        'cmbGeneralLocation
        '
        Me.cmbGeneralLocation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGeneralLocation.Location = New System.Drawing.Point(476, 3)
        Me.cmbGeneralLocation.Name = "cmbGeneralLocation"
        Me.cmbGeneralLocation.Size = New System.Drawing.Size(168, 21)
        Me.cmbGeneralLocation.TabIndex = 343
        '
        'GroupBox27
        '
        Me.GroupBox27.Controls.Add(Me.btnShowOrder)
        Me.GroupBox27.Controls.Add(Me.btnRefreshComplain)
        Me.GroupBox27.Controls.Add(Me.btnFindComplain)
        Me.GroupBox27.Controls.Add(Me.chkUsefilterComplain)
        Me.GroupBox27.Controls.Add(Me.CheckBox6)
        Me.GroupBox27.Controls.Add(Me.Label131)
        Me.GroupBox27.Controls.Add(Me.cmbComplainParams)
        Me.GroupBox27.Controls.Add(Me.Label132)
        Me.GroupBox27.Controls.Add(Me.cmbComplainCompare)
        Me.GroupBox27.Controls.Add(Me.Label133)
        Me.GroupBox27.Controls.Add(Me.cmbComplainFind)
        Me.GroupBox27.Location = New System.Drawing.Point(7, 26)
        Me.GroupBox27.Name = "GroupBox27"
        Me.GroupBox27.Size = New System.Drawing.Size(636, 68)
        Me.GroupBox27.TabIndex = 330
        Me.GroupBox27.TabStop = False
        '
        'btnShowOrder
        '
        Me.btnShowOrder.Location = New System.Drawing.Point(487, 36)
        Me.btnShowOrder.Name = "btnShowOrder"
        Me.btnShowOrder.Size = New System.Drawing.Size(69, 19)
        Me.btnShowOrder.TabIndex = 374
        Me.btnShowOrder.Text = "View"
        Me.btnShowOrder.UseVisualStyleBackColor = True
        '
        'btnRefreshComplain
        '
        Me.btnRefreshComplain.Location = New System.Drawing.Point(562, 36)
        Me.btnRefreshComplain.Name = "btnRefreshComplain"
        Me.btnRefreshComplain.Size = New System.Drawing.Size(69, 19)
        Me.btnRefreshComplain.TabIndex = 373
        Me.btnRefreshComplain.Text = "Refresh"
        Me.btnRefreshComplain.UseVisualStyleBackColor = True
        '
        'btnFindComplain
        '
        Me.btnFindComplain.Location = New System.Drawing.Point(412, 36)
        Me.btnFindComplain.Name = "btnFindComplain"
        Me.btnFindComplain.Size = New System.Drawing.Size(69, 19)
        Me.btnFindComplain.TabIndex = 372
        Me.btnFindComplain.Text = "Find"
        Me.btnFindComplain.UseVisualStyleBackColor = True
        '
        'chkUsefilterComplain
        '
        Me.chkUsefilterComplain.Checked = True
        Me.chkUsefilterComplain.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUsefilterComplain.Location = New System.Drawing.Point(414, 13)
        Me.chkUsefilterComplain.Name = "chkUsefilterComplain"
        Me.chkUsefilterComplain.Size = New System.Drawing.Size(70, 16)
        Me.chkUsefilterComplain.TabIndex = 371
        Me.chkUsefilterComplain.Text = "Use filter"
        '
        'CheckBox6
        '
        Me.CheckBox6.Location = New System.Drawing.Point(539, 13)
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.Size = New System.Drawing.Size(88, 16)
        Me.CheckBox6.TabIndex = 370
        Me.CheckBox6.Text = "Auto Search"
        Me.CheckBox6.Visible = False
        '
        'Label131
        '
        Me.Label131.Location = New System.Drawing.Point(257, 19)
        Me.Label131.Name = "Label131"
        Me.Label131.Size = New System.Drawing.Size(144, 16)
        Me.Label131.TabIndex = 22
        Me.Label131.Text = "Parameter"
        '
        'cmbComplainParams
        '
        Me.cmbComplainParams.Location = New System.Drawing.Point(257, 35)
        Me.cmbComplainParams.Name = "cmbComplainParams"
        Me.cmbComplainParams.Size = New System.Drawing.Size(145, 21)
        Me.cmbComplainParams.TabIndex = 21
        '
        'Label132
        '
        Me.Label132.Location = New System.Drawing.Point(161, 19)
        Me.Label132.Name = "Label132"
        Me.Label132.Size = New System.Drawing.Size(80, 16)
        Me.Label132.TabIndex = 19
        Me.Label132.Text = "Compare"
        '
        'cmbComplainCompare
        '
        Me.cmbComplainCompare.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbComplainCompare.Location = New System.Drawing.Point(161, 35)
        Me.cmbComplainCompare.Name = "cmbComplainCompare"
        Me.cmbComplainCompare.Size = New System.Drawing.Size(88, 21)
        Me.cmbComplainCompare.TabIndex = 20
        '
        'Label133
        '
        Me.Label133.Location = New System.Drawing.Point(6, 19)
        Me.Label133.Name = "Label133"
        Me.Label133.Size = New System.Drawing.Size(144, 16)
        Me.Label133.TabIndex = 17
        Me.Label133.Text = "Search by"
        '
        'cmbComplainFind
        '
        Me.cmbComplainFind.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbComplainFind.Location = New System.Drawing.Point(6, 35)
        Me.cmbComplainFind.Name = "cmbComplainFind"
        Me.cmbComplainFind.Size = New System.Drawing.Size(148, 21)
        Me.cmbComplainFind.TabIndex = 18
        '
        'Label134
        '
        Me.Label134.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label134.Location = New System.Drawing.Point(6, 10)
        Me.Label134.Name = "Label134"
        Me.Label134.Size = New System.Drawing.Size(144, 16)
        Me.Label134.TabIndex = 329
        Me.Label134.Text = "Search Criteria"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(3, 30)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(291, 302)
        Me.TabControl1.TabIndex = 200
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Panel3)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(283, 276)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Codec/Settings"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.SystemColors.Window
        Me.Panel3.Controls.Add(Me.Frame5)
        Me.Panel3.Controls.Add(Me.Frame6)
        Me.Panel3.Controls.Add(Me.Panel4)
        Me.Panel3.Location = New System.Drawing.Point(-1, 4)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(283, 269)
        Me.Panel3.TabIndex = 3
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.SystemColors.Window
        Me.Frame5.Controls.Add(Me.CheckForceInbandDTMF)
        Me.Frame5.Controls.Add(Me.CheckAGC)
        Me.Frame5.Controls.Add(Me.CheckDisturb)
        Me.Frame5.Controls.Add(Me.CheckMicBoost)
        Me.Frame5.Controls.Add(Me.CheckEchoCancel)
        Me.Frame5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(6, 109)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(269, 139)
        Me.Frame5.TabIndex = 110
        Me.Frame5.TabStop = False
        Me.Frame5.Text = " Other Settings "
        '
        'CheckForceInbandDTMF
        '
        Me.CheckForceInbandDTMF.BackColor = System.Drawing.SystemColors.Window
        Me.CheckForceInbandDTMF.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckForceInbandDTMF.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckForceInbandDTMF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckForceInbandDTMF.Location = New System.Drawing.Point(8, 117)
        Me.CheckForceInbandDTMF.Name = "CheckForceInbandDTMF"
        Me.CheckForceInbandDTMF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckForceInbandDTMF.Size = New System.Drawing.Size(146, 17)
        Me.CheckForceInbandDTMF.TabIndex = 80
        Me.CheckForceInbandDTMF.Text = "Force Inband DTMF"
        Me.CheckForceInbandDTMF.UseVisualStyleBackColor = False
        Me.CheckForceInbandDTMF.Visible = False
        '
        'CheckAGC
        '
        Me.CheckAGC.BackColor = System.Drawing.SystemColors.Window
        Me.CheckAGC.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckAGC.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckAGC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckAGC.Location = New System.Drawing.Point(8, 45)
        Me.CheckAGC.Name = "CheckAGC"
        Me.CheckAGC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckAGC.Size = New System.Drawing.Size(169, 17)
        Me.CheckAGC.TabIndex = 79
        Me.CheckAGC.Text = "AGC (Auto Gain Control)"
        Me.CheckAGC.UseVisualStyleBackColor = False
        '
        'CheckDisturb
        '
        Me.CheckDisturb.BackColor = System.Drawing.SystemColors.Window
        Me.CheckDisturb.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckDisturb.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckDisturb.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckDisturb.Location = New System.Drawing.Point(8, 93)
        Me.CheckDisturb.Name = "CheckDisturb"
        Me.CheckDisturb.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckDisturb.Size = New System.Drawing.Size(100, 17)
        Me.CheckDisturb.TabIndex = 53
        Me.CheckDisturb.Text = "Don't disturb"
        Me.CheckDisturb.UseVisualStyleBackColor = False
        Me.CheckDisturb.Visible = False
        '
        'CheckMicBoost
        '
        Me.CheckMicBoost.BackColor = System.Drawing.SystemColors.Window
        Me.CheckMicBoost.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckMicBoost.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckMicBoost.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckMicBoost.Location = New System.Drawing.Point(8, 69)
        Me.CheckMicBoost.Name = "CheckMicBoost"
        Me.CheckMicBoost.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckMicBoost.Size = New System.Drawing.Size(161, 17)
        Me.CheckMicBoost.TabIndex = 52
        Me.CheckMicBoost.Text = "Mic Boost"
        Me.CheckMicBoost.UseVisualStyleBackColor = False
        '
        'CheckEchoCancel
        '
        Me.CheckEchoCancel.BackColor = System.Drawing.SystemColors.Window
        Me.CheckEchoCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckEchoCancel.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckEchoCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckEchoCancel.Location = New System.Drawing.Point(8, 21)
        Me.CheckEchoCancel.Name = "CheckEchoCancel"
        Me.CheckEchoCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckEchoCancel.Size = New System.Drawing.Size(163, 17)
        Me.CheckEchoCancel.TabIndex = 51
        Me.CheckEchoCancel.Text = "Echo/Noise Cancellation"
        Me.CheckEchoCancel.UseVisualStyleBackColor = False
        '
        'Frame6
        '
        Me.Frame6.BackColor = System.Drawing.SystemColors.Window
        Me.Frame6.Controls.Add(Me.CheckG729)
        Me.Frame6.Controls.Add(Me.CheckG711U)
        Me.Frame6.Controls.Add(Me.CheckG711A)
        Me.Frame6.Controls.Add(Me.CheckiLBC)
        Me.Frame6.Controls.Add(Me.CheckGSM610)
        Me.Frame6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame6.Location = New System.Drawing.Point(3, 31)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame6.Size = New System.Drawing.Size(273, 69)
        Me.Frame6.TabIndex = 109
        Me.Frame6.TabStop = False
        Me.Frame6.Text = " Supported Voice Codecs "
        '
        'CheckG729
        '
        Me.CheckG729.BackColor = System.Drawing.SystemColors.Window
        Me.CheckG729.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckG729.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckG729.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckG729.Location = New System.Drawing.Point(199, 24)
        Me.CheckG729.Name = "CheckG729"
        Me.CheckG729.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckG729.Size = New System.Drawing.Size(57, 17)
        Me.CheckG729.TabIndex = 51
        Me.CheckG729.Text = "G729"
        Me.CheckG729.UseVisualStyleBackColor = False
        '
        'CheckG711U
        '
        Me.CheckG711U.BackColor = System.Drawing.SystemColors.Window
        Me.CheckG711U.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckG711U.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckG711U.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckG711U.Location = New System.Drawing.Point(95, 24)
        Me.CheckG711U.Name = "CheckG711U"
        Me.CheckG711U.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckG711U.Size = New System.Drawing.Size(98, 17)
        Me.CheckG711U.TabIndex = 50
        Me.CheckG711U.Text = "G711 U-LAW"
        Me.CheckG711U.UseVisualStyleBackColor = False
        '
        'CheckG711A
        '
        Me.CheckG711A.BackColor = System.Drawing.SystemColors.Window
        Me.CheckG711A.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckG711A.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckG711A.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckG711A.Location = New System.Drawing.Point(95, 47)
        Me.CheckG711A.Name = "CheckG711A"
        Me.CheckG711A.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckG711A.Size = New System.Drawing.Size(98, 17)
        Me.CheckG711A.TabIndex = 49
        Me.CheckG711A.Text = "G711 A-LAW"
        Me.CheckG711A.UseVisualStyleBackColor = False
        '
        'CheckiLBC
        '
        Me.CheckiLBC.BackColor = System.Drawing.SystemColors.Window
        Me.CheckiLBC.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckiLBC.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckiLBC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckiLBC.Location = New System.Drawing.Point(8, 47)
        Me.CheckiLBC.Name = "CheckiLBC"
        Me.CheckiLBC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckiLBC.Size = New System.Drawing.Size(57, 17)
        Me.CheckiLBC.TabIndex = 48
        Me.CheckiLBC.Text = "iLBC"
        Me.CheckiLBC.UseVisualStyleBackColor = False
        '
        'CheckGSM610
        '
        Me.CheckGSM610.BackColor = System.Drawing.SystemColors.Window
        Me.CheckGSM610.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckGSM610.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckGSM610.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckGSM610.Location = New System.Drawing.Point(8, 24)
        Me.CheckGSM610.Name = "CheckGSM610"
        Me.CheckGSM610.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckGSM610.Size = New System.Drawing.Size(81, 17)
        Me.CheckGSM610.TabIndex = 47
        Me.CheckGSM610.Text = "GSM 6.10"
        Me.CheckGSM610.UseVisualStyleBackColor = False
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.Silver
        Me.Panel4.BackgroundImage = My.Resources.Resources.cell_blue
        Me.Panel4.Controls.Add(Me.Label2)
        Me.Panel4.Location = New System.Drawing.Point(1, 1)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(281, 21)
        Me.Panel4.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label2.Location = New System.Drawing.Point(2, 1)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(275, 20)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Codec/Settings"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Panel5)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(283, 276)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Sound(s)"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.GroupBox1)
        Me.Panel5.Controls.Add(Me.GroupBox2)
        Me.Panel5.Controls.Add(Me.Panel6)
        Me.Panel5.Location = New System.Drawing.Point(-1, 3)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(286, 267)
        Me.Panel5.TabIndex = 2
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.Window
        Me.GroupBox1.Controls.Add(Me.ListAudioOut)
        Me.GroupBox1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox1.Location = New System.Drawing.Point(7, 141)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox1.Size = New System.Drawing.Size(272, 119)
        Me.GroupBox1.TabIndex = 158
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = " Audio OUT "
        '
        'ListAudioOut
        '
        Me.ListAudioOut.BackColor = System.Drawing.SystemColors.Window
        Me.ListAudioOut.Cursor = System.Windows.Forms.Cursors.Default
        Me.ListAudioOut.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListAudioOut.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ListAudioOut.Location = New System.Drawing.Point(6, 17)
        Me.ListAudioOut.Name = "ListAudioOut"
        Me.ListAudioOut.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ListAudioOut.Size = New System.Drawing.Size(260, 95)
        Me.ListAudioOut.TabIndex = 45
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.SystemColors.Window
        Me.GroupBox2.Controls.Add(Me.ListAudioIn)
        Me.GroupBox2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox2.Location = New System.Drawing.Point(7, 24)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox2.Size = New System.Drawing.Size(272, 111)
        Me.GroupBox2.TabIndex = 157
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = " Audio IN"
        '
        'ListAudioIn
        '
        Me.ListAudioIn.BackColor = System.Drawing.SystemColors.Window
        Me.ListAudioIn.Cursor = System.Windows.Forms.Cursors.Default
        Me.ListAudioIn.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListAudioIn.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ListAudioIn.Location = New System.Drawing.Point(6, 17)
        Me.ListAudioIn.Name = "ListAudioIn"
        Me.ListAudioIn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ListAudioIn.Size = New System.Drawing.Size(260, 82)
        Me.ListAudioIn.TabIndex = 45
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.Silver
        Me.Panel6.BackgroundImage = My.Resources.Resources.cell_blue
        Me.Panel6.Controls.Add(Me.Label3)
        Me.Panel6.Location = New System.Drawing.Point(1, 1)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(283, 22)
        Me.Panel6.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label3.Location = New System.Drawing.Point(2, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(275, 20)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Sound Device(s)"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tlpSettings
        '
        Me.tlpSettings.BackColor = System.Drawing.SystemColors.Control
        Me.tlpSettings.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.tlpSettings.ColumnCount = 1
        Me.tlpSettings.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpSettings.Controls.Add(Me.Panel7, 0, 0)
        Me.tlpSettings.Location = New System.Drawing.Point(1018, 622)
        Me.tlpSettings.Name = "tlpSettings"
        Me.tlpSettings.RowCount = 1
        Me.tlpSettings.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpSettings.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 375.0!))
        Me.tlpSettings.Size = New System.Drawing.Size(303, 378)
        Me.tlpSettings.TabIndex = 226
        Me.tlpSettings.Visible = False
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.SystemColors.Window
        Me.Panel7.Controls.Add(Me.TabControl1)
        Me.Panel7.Controls.Add(Me.cmbCloseSettings)
        Me.Panel7.Controls.Add(Me.Panel15)
        Me.Panel7.Location = New System.Drawing.Point(6, 6)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(291, 365)
        Me.Panel7.TabIndex = 0
        '
        'cmbCloseSettings
        '
        Me.cmbCloseSettings.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCloseSettings.Location = New System.Drawing.Point(238, 333)
        Me.cmbCloseSettings.Name = "cmbCloseSettings"
        Me.cmbCloseSettings.Size = New System.Drawing.Size(50, 28)
        Me.cmbCloseSettings.TabIndex = 231
        Me.cmbCloseSettings.Text = "Close"
        Me.cmbCloseSettings.UseVisualStyleBackColor = True
        '
        'Panel15
        '
        Me.Panel15.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel15.BackgroundImage = My.Resources.Resources.cell_blue
        Me.Panel15.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel15.Controls.Add(Me.Label31)
        Me.Panel15.Location = New System.Drawing.Point(0, 3)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(288, 22)
        Me.Panel15.TabIndex = 205
        '
        'Label31
        '
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label31.Location = New System.Drawing.Point(2, 2)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(283, 17)
        Me.Label31.TabIndex = 0
        Me.Label31.Text = "Settings"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TimerRefreshUsers
        '
        Me.TimerRefreshUsers.Interval = 1000
        '
        'Timer3
        '
        Me.Timer3.Interval = 1000
        '
        'TimerSupMonitoring
        '
        Me.TimerSupMonitoring.Interval = 1000
        '
        'ToolStrip6
        '
        Me.ToolStrip6.AutoSize = False
        Me.ToolStrip6.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ToolStrip6.CanOverflow = False
        Me.ToolStrip6.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip6.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip6.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tstbtnServerPROXY, Me.ToolStripSeparator1, Me.tstBtnExit})
        Me.ToolStrip6.Location = New System.Drawing.Point(856, 0)
        Me.ToolStrip6.Name = "ToolStrip6"
        Me.ToolStrip6.Size = New System.Drawing.Size(158, 21)
        Me.ToolStrip6.TabIndex = 229
        '
        'tstbtnServerPROXY
        '
        Me.tstbtnServerPROXY.Image = My.Resources.Resources.Server
        Me.tstbtnServerPROXY.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tstbtnServerPROXY.Name = "tstbtnServerPROXY"
        Me.tstbtnServerPROXY.Size = New System.Drawing.Size(91, 18)
        Me.tstbtnServerPROXY.Text = "Sip Account"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 21)
        '
        'tstBtnExit
        '
        Me.tstBtnExit.Image = CType(resources.GetObject("tstBtnExit.Image"), System.Drawing.Image)
        Me.tstBtnExit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tstBtnExit.Name = "tstBtnExit"
        Me.tstBtnExit.Size = New System.Drawing.Size(45, 18)
        Me.tstBtnExit.Text = "Exit"
        '
        'tlpFN6LastOrderInfo
        '
        Me.tlpFN6LastOrderInfo.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.tlpFN6LastOrderInfo.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.tlpFN6LastOrderInfo.ColumnCount = 1
        Me.tlpFN6LastOrderInfo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpFN6LastOrderInfo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpFN6LastOrderInfo.Controls.Add(Me.Panel45, 0, 0)
        Me.tlpFN6LastOrderInfo.Location = New System.Drawing.Point(1173, 13)
        Me.tlpFN6LastOrderInfo.Name = "tlpFN6LastOrderInfo"
        Me.tlpFN6LastOrderInfo.RowCount = 1
        Me.tlpFN6LastOrderInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.tlpFN6LastOrderInfo.Size = New System.Drawing.Size(449, 671)
        Me.tlpFN6LastOrderInfo.TabIndex = 421
        Me.tlpFN6LastOrderInfo.Visible = False
        '
        'Panel45
        '
        Me.Panel45.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Panel45.Controls.Add(Me.txtLastTotal)
        Me.Panel45.Controls.Add(Me.txtLastTax)
        Me.Panel45.Controls.Add(Me.txtLastSubTotal)
        Me.Panel45.Controls.Add(Me.txtDriverDuration)
        Me.Panel45.Controls.Add(Me.Label156)
        Me.Panel45.Controls.Add(Me.txtDriverName)
        Me.Panel45.Controls.Add(Me.Label158)
        Me.Panel45.Controls.Add(Me.txtFPOHCusName)
        Me.Panel45.Controls.Add(Me.cmbCPInf11CustomerComplian)
        Me.Panel45.Controls.Add(Me.btnMenu29SendToBranchOLF)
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
        Me.Panel45.Controls.Add(Me.txtCPInfo55LOFApprovalNo)
        Me.Panel45.Controls.Add(Me.Label148)
        Me.Panel45.Controls.Add(Me.txtCPInfo53LOFPaymentType)
        Me.Panel45.Controls.Add(Me.Label149)
        Me.Panel45.Controls.Add(Me.txtCPInfo48LOFCheckID)
        Me.Panel45.Controls.Add(Me.Label150)
        Me.Panel45.Controls.Add(Me.txtCPInfo47LOFOnlineOrderID)
        Me.Panel45.Controls.Add(Me.Label151)
        Me.Panel45.Controls.Add(Me.TableLayoutPanel20)
        Me.Panel45.Controls.Add(Me.txtCPInfo46LOFOrderID)
        Me.Panel45.Controls.Add(Me.Label154)
        Me.Panel45.Controls.Add(Me.btnMenu28CancelOLF)
        Me.Panel45.Controls.Add(Me.btnMenu27EditOLF)
        Me.Panel45.Location = New System.Drawing.Point(6, 6)
        Me.Panel45.Name = "Panel45"
        Me.Panel45.Size = New System.Drawing.Size(436, 657)
        Me.Panel45.TabIndex = 0
        '
        'txtLastTotal
        '
        Me.txtLastTotal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLastTotal.Location = New System.Drawing.Point(300, 553)
        Me.txtLastTotal.Name = "txtLastTotal"
        Me.txtLastTotal.Size = New System.Drawing.Size(63, 20)
        Me.txtLastTotal.TabIndex = 436
        Me.txtLastTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtLastTax
        '
        Me.txtLastTax.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLastTax.Location = New System.Drawing.Point(366, 553)
        Me.txtLastTax.Name = "txtLastTax"
        Me.txtLastTax.Size = New System.Drawing.Size(63, 20)
        Me.txtLastTax.TabIndex = 435
        Me.txtLastTax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtLastSubTotal
        '
        Me.txtLastSubTotal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLastSubTotal.Location = New System.Drawing.Point(233, 553)
        Me.txtLastSubTotal.Name = "txtLastSubTotal"
        Me.txtLastSubTotal.Size = New System.Drawing.Size(63, 20)
        Me.txtLastSubTotal.TabIndex = 434
        Me.txtLastSubTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDriverDuration
        '
        Me.txtDriverDuration.Location = New System.Drawing.Point(307, 196)
        Me.txtDriverDuration.Name = "txtDriverDuration"
        Me.txtDriverDuration.Size = New System.Drawing.Size(123, 20)
        Me.txtDriverDuration.TabIndex = 432
        '
        'Label156
        '
        Me.Label156.AutoSize = True
        Me.Label156.Location = New System.Drawing.Point(232, 199)
        Me.Label156.Name = "Label156"
        Me.Label156.Size = New System.Drawing.Size(61, 13)
        Me.Label156.TabIndex = 431
        Me.Label156.Text = "Driver Dur.:"
        '
        'txtDriverName
        '
        Me.txtDriverName.Location = New System.Drawing.Point(307, 223)
        Me.txtDriverName.Name = "txtDriverName"
        Me.txtDriverName.Size = New System.Drawing.Size(123, 20)
        Me.txtDriverName.TabIndex = 430
        '
        'Label158
        '
        Me.Label158.AutoSize = True
        Me.Label158.Location = New System.Drawing.Point(231, 226)
        Me.Label158.Name = "Label158"
        Me.Label158.Size = New System.Drawing.Size(69, 13)
        Me.Label158.TabIndex = 429
        Me.Label158.Text = "Driver Name:"
        '
        'txtFPOHCusName
        '
        Me.txtFPOHCusName.Location = New System.Drawing.Point(91, 222)
        Me.txtFPOHCusName.Name = "txtFPOHCusName"
        Me.txtFPOHCusName.Size = New System.Drawing.Size(136, 20)
        Me.txtFPOHCusName.TabIndex = 424
        Me.txtFPOHCusName.Visible = False
        '
        'cmbCPInf11CustomerComplian
        '
        Me.cmbCPInf11CustomerComplian.Location = New System.Drawing.Point(3, 578)
        Me.cmbCPInf11CustomerComplian.Name = "cmbCPInf11CustomerComplian"
        Me.cmbCPInf11CustomerComplian.Size = New System.Drawing.Size(425, 21)
        Me.cmbCPInf11CustomerComplian.TabIndex = 423
        '
        'btnMenu29SendToBranchOLF
        '
        Me.btnMenu29SendToBranchOLF.Location = New System.Drawing.Point(3, 608)
        Me.btnMenu29SendToBranchOLF.Name = "btnMenu29SendToBranchOLF"
        Me.btnMenu29SendToBranchOLF.Size = New System.Drawing.Size(144, 34)
        Me.btnMenu29SendToBranchOLF.TabIndex = 422
        Me.btnMenu29SendToBranchOLF.Text = "Send to branch"
        Me.btnMenu29SendToBranchOLF.UseVisualStyleBackColor = True
        '
        'lblLabel283CurrentTime
        '
        Me.lblLabel283CurrentTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLabel283CurrentTime.Location = New System.Drawing.Point(287, 3)
        Me.lblLabel283CurrentTime.Name = "lblLabel283CurrentTime"
        Me.lblLabel283CurrentTime.Size = New System.Drawing.Size(141, 13)
        Me.lblLabel283CurrentTime.TabIndex = 421
        Me.lblLabel283CurrentTime.Text = "Current Time:"
        '
        'Label130
        '
        Me.Label130.Location = New System.Drawing.Point(233, 101)
        Me.Label130.Name = "Label130"
        Me.Label130.Size = New System.Drawing.Size(196, 12)
        Me.Label130.TabIndex = 420
        '
        'Label137
        '
        Me.Label137.AutoSize = True
        Me.Label137.Location = New System.Drawing.Point(1, 562)
        Me.Label137.Name = "Label137"
        Me.Label137.Size = New System.Drawing.Size(53, 13)
        Me.Label137.TabIndex = 416
        Me.Label137.Text = "Complian:"
        '
        'grdItemsMod2
        '
        Me.grdItemsMod2.AllowUserToAddRows = False
        Me.grdItemsMod2.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdItemsMod2.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdItemsMod2.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.grdItemsMod2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdItemsMod2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn43, Me.DataGridViewTextBoxColumn44, Me.DataGridViewTextBoxColumn45, Me.DataGridViewTextBoxColumn46, Me.DataGridViewTextBoxColumn47, Me.DataGridViewTextBoxColumn48, Me.DataGridViewTextBoxColumn49, Me.DataGridViewTextBoxColumn50, Me.DataGridViewTextBoxColumn51, Me.DataGridViewTextBoxColumn52, Me.DataGridViewTextBoxColumn53, Me.DataGridViewTextBoxColumn54, Me.DataGridViewTextBoxColumn55, Me.DataGridViewTextBoxColumn56, Me.DataGridViewTextBoxColumn57, Me.DataGridViewTextBoxColumn58, Me.DataGridViewTextBoxColumn59, Me.DataGridViewTextBoxColumn60, Me.DataGridViewTextBoxColumn61, Me.DataGridViewTextBoxColumn62, Me.DataGridViewTextBoxColumn63, Me.DataGridViewTextBoxColumn64, Me.DataGridViewTextBoxColumn65, Me.DataGridViewTextBoxColumn66, Me.DataGridViewTextBoxColumn67, Me.DataGridViewTextBoxColumn68, Me.DataGridViewTextBoxColumn69, Me.DataGridViewTextBoxColumn70, Me.DataGridViewTextBoxColumn71, Me.DataGridViewTextBoxColumn72, Me.DataGridViewTextBoxColumn73, Me.DataGridViewTextBoxColumn74, Me.DataGridViewTextBoxColumn75, Me.DataGridViewTextBoxColumn76, Me.DataGridViewTextBoxColumn77, Me.DataGridViewImageColumn3})
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdItemsMod2.DefaultCellStyle = DataGridViewCellStyle5
        Me.grdItemsMod2.Location = New System.Drawing.Point(2, 350)
        Me.grdItemsMod2.MultiSelect = False
        Me.grdItemsMod2.Name = "grdItemsMod2"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdItemsMod2.RowHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.grdItemsMod2.RowHeadersVisible = False
        Me.grdItemsMod2.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.grdItemsMod2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdItemsMod2.Size = New System.Drawing.Size(427, 200)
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
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.Format = "N2"
        DataGridViewCellStyle7.NullValue = Nothing
        Me.DataGridViewTextBoxColumn46.DefaultCellStyle = DataGridViewCellStyle7
        Me.DataGridViewTextBoxColumn46.HeaderText = "Price"
        Me.DataGridViewTextBoxColumn46.Name = "DataGridViewTextBoxColumn46"
        Me.DataGridViewTextBoxColumn46.Width = 65
        '
        'DataGridViewTextBoxColumn47
        '
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.Format = "N2"
        DataGridViewCellStyle8.NullValue = Nothing
        Me.DataGridViewTextBoxColumn47.DefaultCellStyle = DataGridViewCellStyle8
        Me.DataGridViewTextBoxColumn47.HeaderText = "Total"
        Me.DataGridViewTextBoxColumn47.Name = "DataGridViewTextBoxColumn47"
        Me.DataGridViewTextBoxColumn47.Width = 65
        '
        'DataGridViewTextBoxColumn48
        '
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.Format = "N2"
        DataGridViewCellStyle9.NullValue = Nothing
        Me.DataGridViewTextBoxColumn48.DefaultCellStyle = DataGridViewCellStyle9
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
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle10.Format = "N2"
        DataGridViewCellStyle10.NullValue = Nothing
        Me.DataGridViewTextBoxColumn53.DefaultCellStyle = DataGridViewCellStyle10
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
        'DataGridViewImageColumn3
        '
        Me.DataGridViewImageColumn3.HeaderText = ""
        Me.DataGridViewImageColumn3.Name = "DataGridViewImageColumn3"
        Me.DataGridViewImageColumn3.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewImageColumn3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.DataGridViewImageColumn3.Width = 30
        '
        'Label140
        '
        Me.Label140.AutoSize = True
        Me.Label140.Location = New System.Drawing.Point(2, 335)
        Me.Label140.Name = "Label140"
        Me.Label140.Size = New System.Drawing.Size(71, 13)
        Me.Label140.TabIndex = 410
        Me.Label140.Text = "Order Details:"
        '
        'txtCPInfo56LOFOrderType
        '
        Me.txtCPInfo56LOFOrderType.Location = New System.Drawing.Point(91, 194)
        Me.txtCPInfo56LOFOrderType.Name = "txtCPInfo56LOFOrderType"
        Me.txtCPInfo56LOFOrderType.Size = New System.Drawing.Size(136, 20)
        Me.txtCPInfo56LOFOrderType.TabIndex = 409
        '
        'Label141
        '
        Me.Label141.AutoSize = True
        Me.Label141.Location = New System.Drawing.Point(3, 199)
        Me.Label141.Name = "Label141"
        Me.Label141.Size = New System.Drawing.Size(63, 13)
        Me.Label141.TabIndex = 408
        Me.Label141.Text = "Order Type:"
        '
        'txtCPInfo54LOFBranch
        '
        Me.txtCPInfo54LOFBranch.Location = New System.Drawing.Point(306, 170)
        Me.txtCPInfo54LOFBranch.Name = "txtCPInfo54LOFBranch"
    End Sub

End Class
