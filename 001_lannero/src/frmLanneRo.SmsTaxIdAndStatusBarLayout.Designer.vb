Partial Class frmLanneRo
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart13()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLanneRo))
        Me.GroupBox13.Location = New System.Drawing.Point(4, 84)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(267, 87)
        Me.GroupBox13.TabIndex = 232
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "Last Order Info"
        '
        'txtNoteLastOrderNo
        '
        Me.txtNoteLastOrderNo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtNoteLastOrderNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNoteLastOrderNo.ForeColor = System.Drawing.Color.DodgerBlue
        Me.txtNoteLastOrderNo.Location = New System.Drawing.Point(4, 68)
        Me.txtNoteLastOrderNo.Multiline = True
        Me.txtNoteLastOrderNo.Name = "txtNoteLastOrderNo"
        Me.txtNoteLastOrderNo.Size = New System.Drawing.Size(259, 14)
        Me.txtNoteLastOrderNo.TabIndex = 218
        '
        'txtLastOrderInfo
        '
        Me.txtLastOrderInfo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtLastOrderInfo.Location = New System.Drawing.Point(5, 17)
        Me.txtLastOrderInfo.Multiline = True
        Me.txtLastOrderInfo.Name = "txtLastOrderInfo"
        Me.txtLastOrderInfo.Size = New System.Drawing.Size(259, 45)
        Me.txtLastOrderInfo.TabIndex = 217
        '
        'txtCustomerInfoNoteOff
        '
        Me.txtCustomerInfoNoteOff.Location = New System.Drawing.Point(132, 2)
        Me.txtCustomerInfoNoteOff.Name = "txtCustomerInfoNoteOff"
        Me.txtCustomerInfoNoteOff.Size = New System.Drawing.Size(27, 20)
        Me.txtCustomerInfoNoteOff.TabIndex = 231
        Me.txtCustomerInfoNoteOff.Visible = False
        '
        'Label71
        '
        Me.Label71.BackColor = System.Drawing.Color.Transparent
        Me.Label71.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label71.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label71.Location = New System.Drawing.Point(3, 4)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(156, 15)
        Me.Label71.TabIndex = 205
        Me.Label71.Text = "Customer Note:"
        Me.Label71.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TableLayoutPanel34
        '
        Me.TableLayoutPanel34.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.Outset
        Me.TableLayoutPanel34.ColumnCount = 1
        Me.TableLayoutPanel34.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel34.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel34.Controls.Add(Me.txtCustomerInfoNote, 0, 0)
        Me.TableLayoutPanel34.Location = New System.Drawing.Point(4, 22)
        Me.TableLayoutPanel34.Name = "TableLayoutPanel34"
        Me.TableLayoutPanel34.RowCount = 1
        Me.TableLayoutPanel34.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.TableLayoutPanel34.Size = New System.Drawing.Size(269, 58)
        Me.TableLayoutPanel34.TabIndex = 194
        '
        'txtCustomerInfoNote
        '
        Me.txtCustomerInfoNote.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCustomerInfoNote.Location = New System.Drawing.Point(5, 5)
        Me.txtCustomerInfoNote.Multiline = True
        Me.txtCustomerInfoNote.Name = "txtCustomerInfoNote"
        Me.txtCustomerInfoNote.Size = New System.Drawing.Size(257, 46)
        Me.txtCustomerInfoNote.TabIndex = 216
        '
        'Panel61
        '
        Me.Panel61.Controls.Add(Me.btnCloseCustomerNote)
        Me.Panel61.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel61.Location = New System.Drawing.Point(3, 182)
        Me.Panel61.Name = "Panel61"
        Me.Panel61.Size = New System.Drawing.Size(276, 40)
        Me.Panel61.TabIndex = 0
        '
        'btnCloseCustomerNote
        '
        Me.btnCloseCustomerNote.BackColor = System.Drawing.Color.LightBlue
        Me.btnCloseCustomerNote.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnCloseCustomerNote.FlatAppearance.BorderSize = 0
        Me.btnCloseCustomerNote.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCloseCustomerNote.Location = New System.Drawing.Point(0, 0)
        Me.btnCloseCustomerNote.Name = "btnCloseCustomerNote"
        Me.btnCloseCustomerNote.Size = New System.Drawing.Size(276, 40)
        Me.btnCloseCustomerNote.TabIndex = 195
        Me.btnCloseCustomerNote.Text = "Close"
        Me.btnCloseCustomerNote.UseVisualStyleBackColor = False
        '
        'tlpSelectCompany
        '
        Me.tlpSelectCompany.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.tlpSelectCompany.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpSelectCompany.ColumnCount = 1
        Me.tlpSelectCompany.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpSelectCompany.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpSelectCompany.Controls.Add(Me.Panel66, 0, 0)
        Me.tlpSelectCompany.Controls.Add(Me.Panel109, 0, 1)
        Me.tlpSelectCompany.Location = New System.Drawing.Point(1690, 506)
        Me.tlpSelectCompany.Name = "tlpSelectCompany"
        Me.tlpSelectCompany.RowCount = 2
        Me.tlpSelectCompany.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.tlpSelectCompany.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 41.0!))
        Me.tlpSelectCompany.Size = New System.Drawing.Size(289, 120)
        Me.tlpSelectCompany.TabIndex = 434
        Me.tlpSelectCompany.Visible = False
        '
        'Panel66
        '
        Me.Panel66.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Panel66.Controls.Add(Me.cmbCompanySelectedID)
        Me.Panel66.Controls.Add(Me.Label72)
        Me.Panel66.Controls.Add(Me.TableLayoutPanel38)
        Me.Panel66.Location = New System.Drawing.Point(4, 4)
        Me.Panel66.Name = "Panel66"
        Me.Panel66.Size = New System.Drawing.Size(277, 65)
        Me.Panel66.TabIndex = 0
        '
        'cmbCompanySelectedID
        '
        Me.cmbCompanySelectedID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCompanySelectedID.Location = New System.Drawing.Point(120, -1)
        Me.cmbCompanySelectedID.Name = "cmbCompanySelectedID"
        Me.cmbCompanySelectedID.Size = New System.Drawing.Size(81, 21)
        Me.cmbCompanySelectedID.TabIndex = 394
        Me.cmbCompanySelectedID.Visible = False
        '
        'Label72
        '
        Me.Label72.BackColor = System.Drawing.Color.Transparent
        Me.Label72.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label72.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label72.Location = New System.Drawing.Point(3, 4)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(106, 15)
        Me.Label72.TabIndex = 205
        Me.Label72.Text = "Company :"
        Me.Label72.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TableLayoutPanel38
        '
        Me.TableLayoutPanel38.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.TableLayoutPanel38.ColumnCount = 1
        Me.TableLayoutPanel38.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel38.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel38.Controls.Add(Me.cmbCompanySelected, 0, 0)
        Me.TableLayoutPanel38.Location = New System.Drawing.Point(4, 22)
        Me.TableLayoutPanel38.Name = "TableLayoutPanel38"
        Me.TableLayoutPanel38.RowCount = 1
        Me.TableLayoutPanel38.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.TableLayoutPanel38.Size = New System.Drawing.Size(269, 33)
        Me.TableLayoutPanel38.TabIndex = 194
        '
        'cmbCompanySelected
        '
        Me.cmbCompanySelected.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCompanySelected.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmbCompanySelected.Location = New System.Drawing.Point(6, 6)
        Me.cmbCompanySelected.Name = "cmbCompanySelected"
        Me.cmbCompanySelected.Size = New System.Drawing.Size(255, 21)
        Me.cmbCompanySelected.TabIndex = 384
        '
        'Panel109
        '
        Me.Panel109.BackColor = System.Drawing.Color.LightBlue
        Me.Panel109.Controls.Add(Me.btnCloseCompanySel)
        Me.Panel109.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel109.Location = New System.Drawing.Point(4, 81)
        Me.Panel109.Name = "Panel109"
        Me.Panel109.Size = New System.Drawing.Size(281, 35)
        Me.Panel109.TabIndex = 1
        '
        'btnCloseCompanySel
        '
        Me.btnCloseCompanySel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnCloseCompanySel.FlatAppearance.BorderSize = 0
        Me.btnCloseCompanySel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCloseCompanySel.Location = New System.Drawing.Point(0, 0)
        Me.btnCloseCompanySel.Name = "btnCloseCompanySel"
        Me.btnCloseCompanySel.Size = New System.Drawing.Size(281, 35)
        Me.btnCloseCompanySel.TabIndex = 195
        Me.btnCloseCompanySel.Text = "Ok"
        Me.btnCloseCompanySel.UseVisualStyleBackColor = True
        '
        'tlpTipoGrupoComprobante
        '
        Me.tlpTipoGrupoComprobante.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.tlpTipoGrupoComprobante.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpTipoGrupoComprobante.ColumnCount = 1
        Me.tlpTipoGrupoComprobante.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpTipoGrupoComprobante.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpTipoGrupoComprobante.Controls.Add(Me.Panel67, 0, 0)
        Me.tlpTipoGrupoComprobante.Controls.Add(Me.Panel114, 0, 1)
        Me.tlpTipoGrupoComprobante.Location = New System.Drawing.Point(1840, 181)
        Me.tlpTipoGrupoComprobante.Name = "tlpTipoGrupoComprobante"
        Me.tlpTipoGrupoComprobante.RowCount = 2
        Me.tlpTipoGrupoComprobante.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.tlpTipoGrupoComprobante.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 47.0!))
        Me.tlpTipoGrupoComprobante.Size = New System.Drawing.Size(289, 186)
        Me.tlpTipoGrupoComprobante.TabIndex = 435
        Me.tlpTipoGrupoComprobante.Visible = False
        '
        'Panel67
        '
        Me.Panel67.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Panel67.Controls.Add(Me.lstMemberGroupSelectedID)
        Me.Panel67.Controls.Add(Me.Label73)
        Me.Panel67.Controls.Add(Me.TableLayoutPanel39)
        Me.Panel67.Location = New System.Drawing.Point(4, 4)
        Me.Panel67.Name = "Panel67"
        Me.Panel67.Size = New System.Drawing.Size(281, 130)
        Me.Panel67.TabIndex = 0
        '
        'lstMemberGroupSelectedID
        '
        Me.lstMemberGroupSelectedID.FormattingEnabled = True
        Me.lstMemberGroupSelectedID.Location = New System.Drawing.Point(227, 0)
        Me.lstMemberGroupSelectedID.Name = "lstMemberGroupSelectedID"
        Me.lstMemberGroupSelectedID.Size = New System.Drawing.Size(37, 17)
        Me.lstMemberGroupSelectedID.TabIndex = 206
        Me.lstMemberGroupSelectedID.Visible = False
        '
        'Label73
        '
        Me.Label73.BackColor = System.Drawing.Color.Transparent
        Me.Label73.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label73.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label73.Location = New System.Drawing.Point(3, 4)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(115, 15)
        Me.Label73.TabIndex = 205
        Me.Label73.Text = "Member Group :"
        Me.Label73.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TableLayoutPanel39
        '
        Me.TableLayoutPanel39.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.TableLayoutPanel39.ColumnCount = 1
        Me.TableLayoutPanel39.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel39.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel39.Controls.Add(Me.lstMemberGroupSelected, 0, 0)
        Me.TableLayoutPanel39.Location = New System.Drawing.Point(4, 22)
        Me.TableLayoutPanel39.Name = "TableLayoutPanel39"
        Me.TableLayoutPanel39.RowCount = 1
        Me.TableLayoutPanel39.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.TableLayoutPanel39.Size = New System.Drawing.Size(274, 102)
        Me.TableLayoutPanel39.TabIndex = 194
        '
        'lstMemberGroupSelected
        '
        Me.lstMemberGroupSelected.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstMemberGroupSelected.FormattingEnabled = True
        Me.lstMemberGroupSelected.IntegralHeight = False
        Me.lstMemberGroupSelected.Location = New System.Drawing.Point(6, 6)
        Me.lstMemberGroupSelected.Name = "lstMemberGroupSelected"
        Me.lstMemberGroupSelected.Size = New System.Drawing.Size(262, 90)
        Me.lstMemberGroupSelected.TabIndex = 0
        '
        'Panel114
        '
        Me.Panel114.BackColor = System.Drawing.Color.LightBlue
        Me.Panel114.Controls.Add(Me.btnCloseMemberGroup)
        Me.Panel114.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel114.Location = New System.Drawing.Point(4, 141)
        Me.Panel114.Name = "Panel114"
        Me.Panel114.Size = New System.Drawing.Size(281, 41)
        Me.Panel114.TabIndex = 1
        '
        'btnCloseMemberGroup
        '
        Me.btnCloseMemberGroup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnCloseMemberGroup.FlatAppearance.BorderSize = 0
        Me.btnCloseMemberGroup.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCloseMemberGroup.Location = New System.Drawing.Point(0, 0)
        Me.btnCloseMemberGroup.Name = "btnCloseMemberGroup"
        Me.btnCloseMemberGroup.Size = New System.Drawing.Size(281, 41)
        Me.btnCloseMemberGroup.TabIndex = 195
        Me.btnCloseMemberGroup.Text = "Ok"
        Me.btnCloseMemberGroup.UseVisualStyleBackColor = True
        '
        'tlpSMSNotification
        '
        Me.tlpSMSNotification.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.tlpSMSNotification.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpSMSNotification.ColumnCount = 1
        Me.tlpSMSNotification.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpSMSNotification.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpSMSNotification.Controls.Add(Me.Panel68, 0, 0)
        Me.tlpSMSNotification.Controls.Add(Me.Panel112, 0, 1)
        Me.tlpSMSNotification.Location = New System.Drawing.Point(1600, 373)
        Me.tlpSMSNotification.Name = "tlpSMSNotification"
        Me.tlpSMSNotification.RowCount = 2
        Me.tlpSMSNotification.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.tlpSMSNotification.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 48.0!))
        Me.tlpSMSNotification.Size = New System.Drawing.Size(250, 160)
        Me.tlpSMSNotification.TabIndex = 439
        Me.tlpSMSNotification.Visible = False
        '
        'Panel68
        '
        Me.Panel68.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Panel68.Controls.Add(Me.picbsms1)
        Me.Panel68.Controls.Add(Me.chkSendSMS)
        Me.Panel68.Controls.Add(Me.picbsms2)
        Me.Panel68.Controls.Add(Me.Label173)
        Me.Panel68.Controls.Add(Me.Label171)
        Me.Panel68.Controls.Add(Me.txtSMSCelPhone)
        Me.Panel68.Controls.Add(Me.Label172)
        Me.Panel68.Controls.Add(Me.Label174)
        Me.Panel68.Controls.Add(Me.Label176)
        Me.Panel68.Controls.Add(Me.Label178)
        Me.Panel68.Location = New System.Drawing.Point(4, 4)
        Me.Panel68.Name = "Panel68"
        Me.Panel68.Size = New System.Drawing.Size(241, 103)
        Me.Panel68.TabIndex = 0
        '
        'picbsms1
        '
        Me.picbsms1.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.picbsms1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.picbsms1.Image = My.Resources.Resources.Accept
        Me.picbsms1.Location = New System.Drawing.Point(78, 50)
        Me.picbsms1.Name = "picbsms1"
        Me.picbsms1.Size = New System.Drawing.Size(15, 16)
        Me.picbsms1.TabIndex = 233
        Me.picbsms1.TabStop = False
        Me.picbsms1.Visible = False
        '
        'picbsms2
        '
        Me.picbsms2.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.picbsms2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.picbsms2.Image = My.Resources.Resources.Reject
        Me.picbsms2.Location = New System.Drawing.Point(78, 50)
        Me.picbsms2.Name = "picbsms2"
        Me.picbsms2.Size = New System.Drawing.Size(15, 16)
        Me.picbsms2.TabIndex = 232
        Me.picbsms2.TabStop = False
        Me.picbsms2.Visible = False
        '
        'Label173
        '
        Me.Label173.AutoSize = True
        Me.Label173.BackColor = System.Drawing.Color.Transparent
        Me.Label173.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label173.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label173.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label173.Location = New System.Drawing.Point(5, 5)
        Me.Label173.Name = "Label173"
        Me.Label173.Size = New System.Drawing.Size(188, 13)
        Me.Label173.TabIndex = 231
        Me.Label173.Tag = "SNSNSNSXX.dtDcScrN45101@Tb5PhnBookHdrScr"
        Me.Label173.Text = "SMS/Whatsapp Notification:"
        Me.Label173.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label171
        '
        Me.Label171.AutoSize = True
        Me.Label171.Location = New System.Drawing.Point(5, 53)
        Me.Label171.Name = "Label171"
        Me.Label171.Size = New System.Drawing.Size(75, 13)
        Me.Label171.TabIndex = 221
        Me.Label171.Tag = "SNSNSNSXX.dtDcScrN45101@Tb5SMSCelPh4HdrScr"
        Me.Label171.Text = "Mobile Phone:"
        '
        'txtSMSCelPhone
        '
        Me.txtSMSCelPhone.Location = New System.Drawing.Point(6, 69)
        Me.txtSMSCelPhone.Name = "txtSMSCelPhone"
        Me.txtSMSCelPhone.Size = New System.Drawing.Size(229, 20)
        Me.txtSMSCelPhone.TabIndex = 223
        '
        'Label172
        '
        Me.Label172.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label172.Location = New System.Drawing.Point(139, 59)
        Me.Label172.Name = "Label172"
        Me.Label172.Size = New System.Drawing.Size(21, 16)
        Me.Label172.TabIndex = 219
        Me.Label172.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label174
        '
        Me.Label174.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label174.Location = New System.Drawing.Point(3, 85)
        Me.Label174.Name = "Label174"
        Me.Label174.Size = New System.Drawing.Size(21, 16)
        Me.Label174.TabIndex = 216
        Me.Label174.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label176
        '
        Me.Label176.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label176.Location = New System.Drawing.Point(139, 7)
        Me.Label176.Name = "Label176"
        Me.Label176.Size = New System.Drawing.Size(21, 16)
        Me.Label176.TabIndex = 213
        Me.Label176.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label178
        '
        Me.Label178.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label178.Location = New System.Drawing.Point(3, 45)
        Me.Label178.Name = "Label178"
        Me.Label178.Size = New System.Drawing.Size(21, 16)
        Me.Label178.TabIndex = 210
        Me.Label178.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel112
        '
        Me.Panel112.BackColor = System.Drawing.Color.LightBlue
        Me.Panel112.Controls.Add(Me.btnCloseSMSCelph)
        Me.Panel112.Controls.Add(Me.btnSaveSMSCelph)
        Me.Panel112.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel112.Location = New System.Drawing.Point(4, 114)
        Me.Panel112.Name = "Panel112"
        Me.Panel112.Size = New System.Drawing.Size(242, 42)
        Me.Panel112.TabIndex = 1
        '
        'btnCloseSMSCelph
        '
        Me.btnCloseSMSCelph.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnCloseSMSCelph.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCloseSMSCelph.Location = New System.Drawing.Point(128, 6)
        Me.btnCloseSMSCelph.Name = "btnCloseSMSCelph"
        Me.btnCloseSMSCelph.Size = New System.Drawing.Size(65, 31)
        Me.btnCloseSMSCelph.TabIndex = 224
        Me.btnCloseSMSCelph.Text = "Close"
        Me.btnCloseSMSCelph.UseVisualStyleBackColor = True
        '
        'btnSaveSMSCelph
        '
        Me.btnSaveSMSCelph.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnSaveSMSCelph.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSaveSMSCelph.Location = New System.Drawing.Point(57, 6)
        Me.btnSaveSMSCelph.Name = "btnSaveSMSCelph"
        Me.btnSaveSMSCelph.Size = New System.Drawing.Size(65, 31)
        Me.btnSaveSMSCelph.TabIndex = 225
        Me.btnSaveSMSCelph.Text = "Save"
        Me.btnSaveSMSCelph.UseVisualStyleBackColor = True
        '
        'tlpPanelTaxIDInfo
        '
        Me.tlpPanelTaxIDInfo.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.tlpPanelTaxIDInfo.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.tlpPanelTaxIDInfo.ColumnCount = 1
        Me.tlpPanelTaxIDInfo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpPanelTaxIDInfo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpPanelTaxIDInfo.Controls.Add(Me.Panel69TaxIDContent, 0, 0)
        Me.tlpPanelTaxIDInfo.Controls.Add(Me.Panel106, 0, 1)
        Me.tlpPanelTaxIDInfo.Location = New System.Drawing.Point(1558, 295)
        Me.tlpPanelTaxIDInfo.Name = "tlpPanelTaxIDInfo"
        Me.tlpPanelTaxIDInfo.RowCount = 2
        Me.tlpPanelTaxIDInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.tlpPanelTaxIDInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 44.0!))
        Me.tlpPanelTaxIDInfo.Size = New System.Drawing.Size(290, 193)
        Me.tlpPanelTaxIDInfo.TabIndex = 440
        Me.tlpPanelTaxIDInfo.Visible = False
        '
        'Panel69TaxIDContent
        '
        Me.Panel69TaxIDContent.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Panel69TaxIDContent.Controls.Add(Me.PanelTaxCompany)
        Me.Panel69TaxIDContent.Controls.Add(Me.lstFiscalDocTypeID)
        Me.Panel69TaxIDContent.Controls.Add(Me.PanelFiscalList)
        Me.Panel69TaxIDContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel69TaxIDContent.Location = New System.Drawing.Point(6, 6)
        Me.Panel69TaxIDContent.Name = "Panel69TaxIDContent"
        Me.Panel69TaxIDContent.Size = New System.Drawing.Size(278, 134)
        Me.Panel69TaxIDContent.TabIndex = 0
        '
        'PanelTaxCompany
        '
        Me.PanelTaxCompany.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.PanelTaxCompany.Controls.Add(Me.TableLayoutPanel43)
        Me.PanelTaxCompany.Controls.Add(Me.TableLayoutPanel42)
        Me.PanelTaxCompany.Controls.Add(Me.Label153)
        Me.PanelTaxCompany.Controls.Add(Me.Label102)
        Me.PanelTaxCompany.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelTaxCompany.Location = New System.Drawing.Point(0, 0)
        Me.PanelTaxCompany.Name = "PanelTaxCompany"
        Me.PanelTaxCompany.Size = New System.Drawing.Size(278, 134)
        Me.PanelTaxCompany.TabIndex = 215
        '
        'TableLayoutPanel43
        '
        Me.TableLayoutPanel43.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.TableLayoutPanel43.ColumnCount = 1
        Me.TableLayoutPanel43.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel43.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel43.Controls.Add(Me.txtCustomerProfileInf57CmpnyRnc, 0, 0)
        Me.TableLayoutPanel43.Location = New System.Drawing.Point(3, 24)
        Me.TableLayoutPanel43.Name = "TableLayoutPanel43"
        Me.TableLayoutPanel43.RowCount = 1
        Me.TableLayoutPanel43.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.TableLayoutPanel43.Size = New System.Drawing.Size(266, 34)
        Me.TableLayoutPanel43.TabIndex = 212
        '
        'TableLayoutPanel42
        '
        Me.TableLayoutPanel42.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.TableLayoutPanel42.ColumnCount = 1
        Me.TableLayoutPanel42.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel42.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel42.Controls.Add(Me.txtTaxIDCompanyName, 0, 0)
        Me.TableLayoutPanel42.Location = New System.Drawing.Point(3, 81)
        Me.TableLayoutPanel42.Name = "TableLayoutPanel42"
        Me.TableLayoutPanel42.RowCount = 1
        Me.TableLayoutPanel42.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.TableLayoutPanel42.Size = New System.Drawing.Size(266, 34)
        Me.TableLayoutPanel42.TabIndex = 214
        '
        'txtTaxIDCompanyName
        '
        Me.txtTaxIDCompanyName.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtTaxIDCompanyName.Location = New System.Drawing.Point(6, 6)
        Me.txtTaxIDCompanyName.Multiline = True
        Me.txtTaxIDCompanyName.Name = "txtTaxIDCompanyName"
        Me.txtTaxIDCompanyName.Size = New System.Drawing.Size(254, 20)
        Me.txtTaxIDCompanyName.TabIndex = 390
        '
        'Label153
        '
        Me.Label153.BackColor = System.Drawing.Color.Transparent
        Me.Label153.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label153.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label153.Location = New System.Drawing.Point(3, 7)
        Me.Label153.Name = "Label153"
        Me.Label153.Size = New System.Drawing.Size(93, 15)
        Me.Label153.TabIndex = 211
        Me.Label153.Text = "Tax ID:"
        Me.Label153.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label102
        '
        Me.Label102.BackColor = System.Drawing.Color.Transparent
        Me.Label102.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label102.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label102.Location = New System.Drawing.Point(3, 64)
        Me.Label102.Name = "Label102"
        Me.Label102.Size = New System.Drawing.Size(93, 15)
        Me.Label102.TabIndex = 213
        Me.Label102.Text = "Company Name:"
        Me.Label102.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lstFiscalDocTypeID
        '
        Me.lstFiscalDocTypeID.FormattingEnabled = True
        Me.lstFiscalDocTypeID.Location = New System.Drawing.Point(226, 69)
        Me.lstFiscalDocTypeID.Name = "lstFiscalDocTypeID"
        Me.lstFiscalDocTypeID.Size = New System.Drawing.Size(47, 30)
        Me.lstFiscalDocTypeID.TabIndex = 217
        Me.lstFiscalDocTypeID.Visible = False
        '
        'PanelFiscalList
        '
        Me.PanelFiscalList.Controls.Add(Me.SplitContainer1)
        Me.PanelFiscalList.Location = New System.Drawing.Point(3, 7)
        Me.PanelFiscalList.Name = "PanelFiscalList"
        Me.PanelFiscalList.Size = New System.Drawing.Size(219, 114)
        Me.PanelFiscalList.TabIndex = 216
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.lstFiscalDocTypes)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.chkFiscalTypeGOB)
        Me.SplitContainer1.Size = New System.Drawing.Size(219, 114)
        Me.SplitContainer1.SplitterDistance = 73
        Me.SplitContainer1.TabIndex = 0
        '
        'lstFiscalDocTypes
        '
        Me.lstFiscalDocTypes.FormattingEnabled = True
        Me.lstFiscalDocTypes.Location = New System.Drawing.Point(3, 2)
        Me.lstFiscalDocTypes.Name = "lstFiscalDocTypes"
        Me.lstFiscalDocTypes.Size = New System.Drawing.Size(214, 69)
        Me.lstFiscalDocTypes.TabIndex = 0
        '
        'chkFiscalTypeGOB
        '
        Me.chkFiscalTypeGOB.AutoSize = True
        Me.chkFiscalTypeGOB.Enabled = False
        Me.chkFiscalTypeGOB.Location = New System.Drawing.Point(7, 10)
        Me.chkFiscalTypeGOB.Name = "chkFiscalTypeGOB"
        Me.chkFiscalTypeGOB.Size = New System.Drawing.Size(121, 17)
        Me.chkFiscalTypeGOB.TabIndex = 0
        Me.chkFiscalTypeGOB.Text = "Gov. Type Tax Free"
        Me.chkFiscalTypeGOB.UseVisualStyleBackColor = True
        '
        'Panel106
        '
        Me.Panel106.BackColor = System.Drawing.Color.LightBlue
        Me.Panel106.Controls.Add(Me.btnCloseTaxIDInf)
        Me.Panel106.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel106.Location = New System.Drawing.Point(6, 149)
        Me.Panel106.Name = "Panel106"
        Me.Panel106.Size = New System.Drawing.Size(278, 38)
        Me.Panel106.TabIndex = 1
        '
        'btnCloseTaxIDInf
        '
        Me.btnCloseTaxIDInf.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnCloseTaxIDInf.FlatAppearance.BorderSize = 0
        Me.btnCloseTaxIDInf.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCloseTaxIDInf.Location = New System.Drawing.Point(0, 0)
        Me.btnCloseTaxIDInf.Name = "btnCloseTaxIDInf"
        Me.btnCloseTaxIDInf.Size = New System.Drawing.Size(278, 38)
        Me.btnCloseTaxIDInf.TabIndex = 195
        Me.btnCloseTaxIDInf.Text = "Close"
        Me.btnCloseTaxIDInf.UseVisualStyleBackColor = True
        '
        'tlpBrowser2
        '
        Me.tlpBrowser2.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.tlpBrowser2.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.tlpBrowser2.ColumnCount = 1
        Me.tlpBrowser2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpBrowser2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpBrowser2.Controls.Add(Me.Panel69, 0, 0)
        Me.tlpBrowser2.Location = New System.Drawing.Point(120, 1370)
        Me.tlpBrowser2.Name = "tlpBrowser2"
        Me.tlpBrowser2.RowCount = 1
        Me.tlpBrowser2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.tlpBrowser2.Size = New System.Drawing.Size(973, 412)
        Me.tlpBrowser2.TabIndex = 441
        Me.tlpBrowser2.Visible = False
        '
        'Panel69
        '
        Me.Panel69.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Panel69.Controls.Add(Me.cmdCloseBrowser2)
        Me.Panel69.Controls.Add(Me.WebBrowser1)
        Me.Panel69.Location = New System.Drawing.Point(6, 6)
        Me.Panel69.Name = "Panel69"
        Me.Panel69.Size = New System.Drawing.Size(961, 400)
        Me.Panel69.TabIndex = 0
        '
        'cmdCloseBrowser2
        '
        Me.cmdCloseBrowser2.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCloseBrowser2.Location = New System.Drawing.Point(910, 374)
        Me.cmdCloseBrowser2.Name = "cmdCloseBrowser2"
        Me.cmdCloseBrowser2.Size = New System.Drawing.Size(40, 18)
        Me.cmdCloseBrowser2.TabIndex = 195
        Me.cmdCloseBrowser2.Text = "Close"
        Me.cmdCloseBrowser2.UseVisualStyleBackColor = True
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Location = New System.Drawing.Point(3, 2)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.ScrollBarsEnabled = False
        Me.WebBrowser1.Size = New System.Drawing.Size(964, 393)
        Me.WebBrowser1.TabIndex = 207
        '
        'tlpProdutNoteNewPOS
        '
        Me.tlpProdutNoteNewPOS.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.tlpProdutNoteNewPOS.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.tlpProdutNoteNewPOS.ColumnCount = 1
        Me.tlpProdutNoteNewPOS.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpProdutNoteNewPOS.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpProdutNoteNewPOS.Controls.Add(Me.Panel70, 0, 0)
        Me.tlpProdutNoteNewPOS.Controls.Add(Me.Panel107, 0, 1)
        Me.tlpProdutNoteNewPOS.Location = New System.Drawing.Point(1458, 400)
        Me.tlpProdutNoteNewPOS.Name = "tlpProdutNoteNewPOS"
        Me.tlpProdutNoteNewPOS.RowCount = 2
        Me.tlpProdutNoteNewPOS.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.tlpProdutNoteNewPOS.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 46.0!))
        Me.tlpProdutNoteNewPOS.Size = New System.Drawing.Size(290, 229)
        Me.tlpProdutNoteNewPOS.TabIndex = 442
        Me.tlpProdutNoteNewPOS.Visible = False
        '
        'Panel70
        '
        Me.Panel70.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Panel70.Controls.Add(Me.Panel71)
        Me.Panel70.Controls.Add(Me.Label166)
        Me.Panel70.Location = New System.Drawing.Point(6, 6)
        Me.Panel70.Name = "Panel70"
        Me.Panel70.Size = New System.Drawing.Size(278, 168)
        Me.Panel70.TabIndex = 0
        '
        'Panel71
        '
        Me.Panel71.BackColor = System.Drawing.SystemColors.Window
        Me.Panel71.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel71.Controls.Add(Me.txtNPNote6)
        Me.Panel71.Controls.Add(Me.txtNPNote5)
        Me.Panel71.Controls.Add(Me.txtNPNote4)
        Me.Panel71.Controls.Add(Me.txtNPNote3)
        Me.Panel71.Controls.Add(Me.txtNPNote2)
        Me.Panel71.Controls.Add(Me.txtNPNote1)
        Me.Panel71.Location = New System.Drawing.Point(7, 25)
        Me.Panel71.Name = "Panel71"
        Me.Panel71.Size = New System.Drawing.Size(260, 138)
        Me.Panel71.TabIndex = 232
        '
        'txtNPNote6
        '
        Me.txtNPNote6.Location = New System.Drawing.Point(0, 106)
        Me.txtNPNote6.MaxLength = 50
        Me.txtNPNote6.Name = "txtNPNote6"
        Me.txtNPNote6.Size = New System.Drawing.Size(252, 20)
        Me.txtNPNote6.TabIndex = 236
        '
        'txtNPNote5
        '
        Me.txtNPNote5.Location = New System.Drawing.Point(0, 85)
        Me.txtNPNote5.MaxLength = 50
        Me.txtNPNote5.Name = "txtNPNote5"
        Me.txtNPNote5.Size = New System.Drawing.Size(252, 20)
        Me.txtNPNote5.TabIndex = 235
        '
        'txtNPNote4
        '
        Me.txtNPNote4.Location = New System.Drawing.Point(0, 64)
        Me.txtNPNote4.MaxLength = 50
        Me.txtNPNote4.Name = "txtNPNote4"
        Me.txtNPNote4.Size = New System.Drawing.Size(252, 20)
        Me.txtNPNote4.TabIndex = 234
        '
        'txtNPNote3
        '
        Me.txtNPNote3.Location = New System.Drawing.Point(0, 43)
        Me.txtNPNote3.MaxLength = 50
        Me.txtNPNote3.Name = "txtNPNote3"
        Me.txtNPNote3.Size = New System.Drawing.Size(252, 20)
        Me.txtNPNote3.TabIndex = 233
        '
        'txtNPNote2
        '
        Me.txtNPNote2.Location = New System.Drawing.Point(0, 22)
        Me.txtNPNote2.Name = "txtNPNote2"
        Me.txtNPNote2.Size = New System.Drawing.Size(252, 20)
        Me.txtNPNote2.TabIndex = 232
        '
        'txtNPNote1
        '
        Me.txtNPNote1.Location = New System.Drawing.Point(0, 1)
        Me.txtNPNote1.Name = "txtNPNote1"
        Me.txtNPNote1.Size = New System.Drawing.Size(252, 20)
        Me.txtNPNote1.TabIndex = 231
        '
        'Label166
        '
        Me.Label166.BackColor = System.Drawing.Color.Transparent
        Me.Label166.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label166.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label166.Location = New System.Drawing.Point(3, 4)
        Me.Label166.Name = "Label166"
        Me.Label166.Size = New System.Drawing.Size(156, 15)
        Me.Label166.TabIndex = 205
        Me.Label166.Text = "Custom Notes:"
        Me.Label166.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel107
        '
        Me.Panel107.BackColor = System.Drawing.Color.LightBlue
        Me.Panel107.Controls.Add(Me.btnCloseNPNotes)
        Me.Panel107.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel107.Location = New System.Drawing.Point(6, 183)
        Me.Panel107.Name = "Panel107"
        Me.Panel107.Size = New System.Drawing.Size(278, 40)
        Me.Panel107.TabIndex = 1
        '
        'btnCloseNPNotes
        '
        Me.btnCloseNPNotes.FlatAppearance.BorderSize = 0
        Me.btnCloseNPNotes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCloseNPNotes.Location = New System.Drawing.Point(116, 3)
        Me.btnCloseNPNotes.Name = "btnCloseNPNotes"
        Me.btnCloseNPNotes.Size = New System.Drawing.Size(50, 34)
        Me.btnCloseNPNotes.TabIndex = 195
        Me.btnCloseNPNotes.Text = "Close"
        Me.btnCloseNPNotes.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(1493, 232)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox1.Size = New System.Drawing.Size(359, 71)
        Me.TextBox1.TabIndex = 443
        Me.TextBox1.Visible = False
        '
        'Timer3
        '
        Me.Timer3.Interval = 5000
        '
        'tlpDebutTimer
        '
        Me.tlpDebutTimer.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.tlpDebutTimer.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.tlpDebutTimer.ColumnCount = 1
        Me.tlpDebutTimer.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpDebutTimer.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpDebutTimer.Controls.Add(Me.Panel72, 0, 0)
        Me.tlpDebutTimer.Location = New System.Drawing.Point(1335, 350)
        Me.tlpDebutTimer.Name = "tlpDebutTimer"
        Me.tlpDebutTimer.RowCount = 1
        Me.tlpDebutTimer.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.tlpDebutTimer.Size = New System.Drawing.Size(317, 276)
        Me.tlpDebutTimer.TabIndex = 444
        Me.tlpDebutTimer.Visible = False
        '
        'Panel72
        '
        Me.Panel72.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Panel72.Controls.Add(Me.ListBox2)
        Me.Panel72.Controls.Add(Me.ListBox1)
        Me.Panel72.Controls.Add(Me.btnCloseDebutTimer)
        Me.Panel72.Location = New System.Drawing.Point(6, 6)
        Me.Panel72.Name = "Panel72"
        Me.Panel72.Size = New System.Drawing.Size(305, 264)
        Me.Panel72.TabIndex = 0
        '
        'ListBox2
        '
        Me.ListBox2.FormattingEnabled = True
        Me.ListBox2.Location = New System.Drawing.Point(136, 4)
        Me.ListBox2.Name = "ListBox2"
        Me.ListBox2.Size = New System.Drawing.Size(132, 251)
        Me.ListBox2.TabIndex = 197
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(2, 4)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(132, 251)
        Me.ListBox1.TabIndex = 196
        '
        'btnCloseDebutTimer
        '
        Me.btnCloseDebutTimer.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCloseDebutTimer.Location = New System.Drawing.Point(262, 244)
        Me.btnCloseDebutTimer.Name = "btnCloseDebutTimer"
        Me.btnCloseDebutTimer.Size = New System.Drawing.Size(40, 18)
        Me.btnCloseDebutTimer.TabIndex = 195
        Me.btnCloseDebutTimer.Text = "Close"
        Me.btnCloseDebutTimer.UseVisualStyleBackColor = True
        '
        'GroupBox15
        '
        Me.GroupBox15.Controls.Add(Me.rdbOrderModeFuture)
        Me.GroupBox15.Controls.Add(Me.rdbOrderModeDraft)
        Me.GroupBox15.Controls.Add(Me.rdbOrderModeSales)
        Me.GroupBox15.Location = New System.Drawing.Point(6, 138)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(189, 40)
        Me.GroupBox15.TabIndex = 343
        Me.GroupBox15.TabStop = False
        Me.GroupBox15.Text = "Order Mode"
        '
        'rdbOrderModeFuture
        '
        Me.rdbOrderModeFuture.AutoSize = True
        Me.rdbOrderModeFuture.Location = New System.Drawing.Point(119, 17)
        Me.rdbOrderModeFuture.Name = "rdbOrderModeFuture"
        Me.rdbOrderModeFuture.Size = New System.Drawing.Size(55, 17)
        Me.rdbOrderModeFuture.TabIndex = 2
        Me.rdbOrderModeFuture.Text = "Future"
        Me.rdbOrderModeFuture.UseVisualStyleBackColor = True
        '
        'rdbOrderModeDraft
        '
        Me.rdbOrderModeDraft.AutoSize = True
        Me.rdbOrderModeDraft.Location = New System.Drawing.Point(64, 17)
        Me.rdbOrderModeDraft.Name = "rdbOrderModeDraft"
        Me.rdbOrderModeDraft.Size = New System.Drawing.Size(48, 17)
        Me.rdbOrderModeDraft.TabIndex = 1
        Me.rdbOrderModeDraft.Text = "Draft"
        Me.rdbOrderModeDraft.UseVisualStyleBackColor = True
        '
        'rdbOrderModeSales
        '
        Me.rdbOrderModeSales.AutoSize = True
        Me.rdbOrderModeSales.Checked = True
        Me.rdbOrderModeSales.Location = New System.Drawing.Point(9, 16)
        Me.rdbOrderModeSales.Name = "rdbOrderModeSales"
        Me.rdbOrderModeSales.Size = New System.Drawing.Size(51, 17)
        Me.rdbOrderModeSales.TabIndex = 0
        Me.rdbOrderModeSales.TabStop = True
        Me.rdbOrderModeSales.Text = "Sales"
        Me.rdbOrderModeSales.UseVisualStyleBackColor = True
        '
        'dtpFutureOrderDate
        '
        Me.dtpFutureOrderDate.CustomFormat = "MM/dd/yyyy HH:mm"
        Me.dtpFutureOrderDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpFutureOrderDate.Location = New System.Drawing.Point(6, 34)
        Me.dtpFutureOrderDate.Name = "dtpFutureOrderDate"
        Me.dtpFutureOrderDate.Size = New System.Drawing.Size(168, 20)
        Me.dtpFutureOrderDate.TabIndex = 340
        '
        'Label169
        '
        Me.Label169.AutoSize = True
        Me.Label169.Location = New System.Drawing.Point(6, 17)
        Me.Label169.Name = "Label169"
        Me.Label169.Size = New System.Drawing.Size(59, 13)
        Me.Label169.TabIndex = 221
        Me.Label169.Tag = "SNSNSNSXX.dtDcScrN45101@TbFutureOrderDateScr"
        Me.Label169.Text = "Date Time:"
        '
        'Label175
        '
        Me.Label175.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label175.Location = New System.Drawing.Point(73, 33)
        Me.Label175.Name = "Label175"
        Me.Label175.Size = New System.Drawing.Size(21, 16)
        Me.Label175.TabIndex = 219
        Me.Label175.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'stbStatus
        '
        Me.stbStatus.BackColor = System.Drawing.Color.Transparent
        Me.stbStatus.BackgroundImage = CType(resources.GetObject("stbStatus.BackgroundImage"), System.Drawing.Image)
        Me.stbStatus.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.stbStatus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblStatus, Me.lblStationInf, Me.lblUserInf, Me.lblProxyInf, Me.tstSipStatus, Me.tstlabelTimer})
        Me.stbStatus.Location = New System.Drawing.Point(0, 681)
        Me.stbStatus.Name = "stbStatus"
        Me.stbStatus.Size = New System.Drawing.Size(1348, 22)
        Me.stbStatus.TabIndex = 220
        Me.stbStatus.Text = "StatusStrip1"
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = False
        Me.lblStatus.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(400, 17)
        '
        'lblStationInf
        '
        Me.lblStationInf.AutoSize = False
        Me.lblStationInf.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.lblStationInf.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblStationInf.Name = "lblStationInf"
        Me.lblStationInf.Size = New System.Drawing.Size(280, 17)
        '
        'lblUserInf
        '
        Me.lblUserInf.AutoSize = False
        Me.lblUserInf.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.lblUserInf.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblUserInf.Name = "lblUserInf"
        Me.lblUserInf.Size = New System.Drawing.Size(200, 17)
        '
        'lblProxyInf
        '
        Me.lblProxyInf.AutoSize = False
        Me.lblProxyInf.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.lblProxyInf.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblProxyInf.Name = "lblProxyInf"
        Me.lblProxyInf.Size = New System.Drawing.Size(300, 17)
        '
        'tstSipStatus
        '
        Me.tstSipStatus.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.tstSipStatus.Name = "tstSipStatus"
        Me.tstSipStatus.Size = New System.Drawing.Size(4, 17)
        '
        'tstlabelTimer
        '
        Me.tstlabelTimer.AutoSize = False
        Me.tstlabelTimer.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.tstlabelTimer.Name = "tstlabelTimer"
        Me.tstlabelTimer.Size = New System.Drawing.Size(120, 17)
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(-5, 286)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(320, 4)
        Me.PictureBox1.TabIndex = 202
        Me.PictureBox1.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(-6, 27)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(320, 4)
        Me.PictureBox2.TabIndex = 200
        Me.PictureBox2.TabStop = False
        '
        'PanelScreen
        '
        Me.PanelScreen.BackgroundImage = CType(resources.GetObject("PanelScreen.BackgroundImage"), System.Drawing.Image)
        Me.PanelScreen.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PanelScreen.Controls.Add(Me.txtHInfo22LastLogNumberDialed)
        Me.PanelScreen.Controls.Add(Me.lblDuration)
        Me.PanelScreen.Controls.Add(Me.lblCallerInfo)
        Me.PanelScreen.Controls.Add(Me.pictImgLine8)
        Me.PanelScreen.Controls.Add(Me.pictImgLine7)
        Me.PanelScreen.Controls.Add(Me.pictImgLine6)
        Me.PanelScreen.Controls.Add(Me.pictImgLine5)
        Me.PanelScreen.Controls.Add(Me.pictImgLine4)
        Me.PanelScreen.Controls.Add(Me.pictImgLine3)
        Me.PanelScreen.Controls.Add(Me.pictImgLine2)
        Me.PanelScreen.Controls.Add(Me.pictImgLine1)
        Me.PanelScreen.Controls.Add(Me.lblimgspk)
        Me.PanelScreen.Controls.Add(Me.lblTalkTime)
        Me.PanelScreen.Controls.Add(Me.PanelSpk)
        Me.PanelScreen.Controls.Add(Me.lblimgmuteon)
        Me.PanelScreen.Controls.Add(Me.pictOffLine)
        Me.PanelScreen.Controls.Add(Me.lblExtension)
        Me.PanelScreen.Controls.Add(Me.lblDisplayLine)
        Me.PanelScreen.Controls.Add(Me.lblScrDisplay)
        Me.PanelScreen.Controls.Add(Me.cmbNumberToDial)
        Me.PanelScreen.Controls.Add(Me.cmdOnOffLine)
        Me.PanelScreen.Controls.Add(Me.cmdHangupCall)
        Me.PanelScreen.Controls.Add(Me.BtnDialPadNo)
        Me.PanelScreen.Controls.Add(Me.BtnDialPad0)
        Me.PanelScreen.Controls.Add(Me.BtnDialPadStar)
        Me.PanelScreen.Controls.Add(Me.BnThreeWay)
        Me.PanelScreen.Controls.Add(Me.cmdHold)
        Me.PanelScreen.Controls.Add(Me.BtnDialPad9)
        Me.PanelScreen.Controls.Add(Me.BtnDialPad8)
        Me.PanelScreen.Controls.Add(Me.BtnDialPad7)
        Me.PanelScreen.Controls.Add(Me.BnForwardTo)
        Me.PanelScreen.Controls.Add(Me.Cancel)
        Me.PanelScreen.Controls.Add(Me.BtnDialPad6)
        Me.PanelScreen.Controls.Add(Me.BtnDialPad5)
        Me.PanelScreen.Controls.Add(Me.BtnDialPad4)
        Me.PanelScreen.Controls.Add(Me.DialDirect)
        Me.PanelScreen.Controls.Add(Me.BtnDialPad2)
        Me.PanelScreen.Controls.Add(Me.BnTransferDial)
        Me.PanelScreen.Controls.Add(Me.BtnDialPad3)
        Me.PanelScreen.Controls.Add(Me.BtnDialPad1)
        Me.PanelScreen.Controls.Add(Me.lblMicSel)
        Me.PanelScreen.Location = New System.Drawing.Point(2, 31)
        Me.PanelScreen.Name = "PanelScreen"
        Me.PanelScreen.Size = New System.Drawing.Size(308, 256)
        Me.PanelScreen.TabIndex = 198
        '
        'txtHInfo22LastLogNumberDialed
        '
        Me.txtHInfo22LastLogNumberDialed.Location = New System.Drawing.Point(51, 53)
        Me.txtHInfo22LastLogNumberDialed.Name = "txtHInfo22LastLogNumberDialed"
        Me.txtHInfo22LastLogNumberDialed.Size = New System.Drawing.Size(195, 20)
        Me.txtHInfo22LastLogNumberDialed.TabIndex = 232
        Me.txtHInfo22LastLogNumberDialed.Visible = False
        '
        'lblDuration
        '
        Me.lblDuration.AutoSize = True
        Me.lblDuration.BackColor = System.Drawing.Color.Transparent
        Me.lblDuration.Font = New System.Drawing.Font("Tahoma", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDuration.Location = New System.Drawing.Point(216, 73)
        Me.lblDuration.Name = "lblDuration"
        Me.lblDuration.Size = New System.Drawing.Size(17, 10)
        Me.lblDuration.TabIndex = 216
        Me.lblDuration.Text = "    "
        '
        'lblCallerInfo
        '
        Me.lblCallerInfo.AutoSize = True
        Me.lblCallerInfo.BackColor = System.Drawing.Color.Transparent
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
        Me.pictImgLine8.BackgroundImage = CType(resources.GetObject("pictImgLine8.BackgroundImage"), System.Drawing.Image)
        Me.pictImgLine8.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pictImgLine8.Image = CType(resources.GetObject("pictImgLine8.Image"), System.Drawing.Image)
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
        Me.pictImgLine7.BackgroundImage = CType(resources.GetObject("pictImgLine7.BackgroundImage"), System.Drawing.Image)
        Me.pictImgLine7.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pictImgLine7.Image = CType(resources.GetObject("pictImgLine7.Image"), System.Drawing.Image)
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
        Me.pictImgLine6.BackgroundImage = CType(resources.GetObject("pictImgLine6.BackgroundImage"), System.Drawing.Image)
        Me.pictImgLine6.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pictImgLine6.Image = CType(resources.GetObject("pictImgLine6.Image"), System.Drawing.Image)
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
        Me.pictImgLine5.BackgroundImage = CType(resources.GetObject("pictImgLine5.BackgroundImage"), System.Drawing.Image)
        Me.pictImgLine5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pictImgLine5.Image = CType(resources.GetObject("pictImgLine5.Image"), System.Drawing.Image)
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
        Me.pictImgLine4.BackgroundImage = CType(resources.GetObject("pictImgLine4.BackgroundImage"), System.Drawing.Image)
        Me.pictImgLine4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pictImgLine4.Image = CType(resources.GetObject("pictImgLine4.Image"), System.Drawing.Image)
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
        Me.pictImgLine3.BackgroundImage = CType(resources.GetObject("pictImgLine3.BackgroundImage"), System.Drawing.Image)
        Me.pictImgLine3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pictImgLine3.Image = CType(resources.GetObject("pictImgLine3.Image"), System.Drawing.Image)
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
        Me.pictImgLine2.BackgroundImage = CType(resources.GetObject("pictImgLine2.BackgroundImage"), System.Drawing.Image)
        Me.pictImgLine2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pictImgLine2.Image = CType(resources.GetObject("pictImgLine2.Image"), System.Drawing.Image)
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
        Me.pictImgLine1.BackgroundImage = CType(resources.GetObject("pictImgLine1.BackgroundImage"), System.Drawing.Image)
        Me.pictImgLine1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pictImgLine1.Image = CType(resources.GetObject("pictImgLine1.Image"), System.Drawing.Image)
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
    End Sub

End Class
