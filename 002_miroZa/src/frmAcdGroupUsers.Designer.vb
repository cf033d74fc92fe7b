<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAcdGroupUsers
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAcdGroupUsers))
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SipAccountToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CancelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tstGeneral = New System.Windows.Forms.ToolStrip()
        Me.tstbEdit = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tstbSave = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tstbCancel = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tstbExit = New System.Windows.Forms.ToolStripButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel29 = New System.Windows.Forms.Panel()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.TreeViewQueue = New System.Windows.Forms.TreeView()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.cmbConceptGoogleApiKey = New System.Windows.Forms.ComboBox()
        Me.txtQueueName = New System.Windows.Forms.TextBox()
        Me.txtQueueRemove = New System.Windows.Forms.TextBox()
        Me.cmbConceptID = New System.Windows.Forms.ComboBox()
        Me.txtQueueAdd = New System.Windows.Forms.TextBox()
        Me.cmbConceptDS = New System.Windows.Forms.ComboBox()
        Me.txtCodeID = New System.Windows.Forms.TextBox()
        Me.txtExtension = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.btnSetSipDefault = New System.Windows.Forms.Button()
        Me.txtGroupName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.grbMenuOpt = New System.Windows.Forms.GroupBox()
        Me.txtUserType = New System.Windows.Forms.TextBox()
        Me.txtUserName = New System.Windows.Forms.TextBox()
        Me.txtSlsmId = New System.Windows.Forms.TextBox()
        Me.txtUserID = New System.Windows.Forms.TextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.twUsers = New System.Windows.Forms.TreeView()
        Me.grdSelectedDisplayAgentGroups = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmdRemoveAllAgentGroups = New System.Windows.Forms.Button()
        Me.cmdRemoveAgentGroups = New System.Windows.Forms.Button()
        Me.cmdAddAllAgentGroups = New System.Windows.Forms.Button()
        Me.cmdAddAgentGroups = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TimerLogin = New System.Windows.Forms.Timer(Me.components)
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.twAssignedUsers = New System.Windows.Forms.TreeView()
        Me.MenuStrip1.SuspendLayout()
        Me.tstGeneral.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel29.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.grbMenuOpt.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.grdSelectedDisplayAgentGroups, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 557)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.StatusStrip1.Size = New System.Drawing.Size(724, 22)
        Me.StatusStrip1.TabIndex = 2
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.SipAccountToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(724, 24)
        Me.MenuStrip1.TabIndex = 3
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(92, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'SipAccountToolStripMenuItem
        '
        Me.SipAccountToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripMenuItem, Me.EditToolStripMenuItem, Me.SaveToolStripMenuItem, Me.CancelToolStripMenuItem, Me.DeleteToolStripMenuItem, Me.ExitToolStripMenuItem1})
        Me.SipAccountToolStripMenuItem.Name = "SipAccountToolStripMenuItem"
        Me.SipAccountToolStripMenuItem.Size = New System.Drawing.Size(54, 20)
        Me.SipAccountToolStripMenuItem.Text = "Queue"
        '
        'NewToolStripMenuItem
        '
        Me.NewToolStripMenuItem.Name = "NewToolStripMenuItem"
        Me.NewToolStripMenuItem.Size = New System.Drawing.Size(110, 22)
        Me.NewToolStripMenuItem.Text = "New"
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(110, 22)
        Me.EditToolStripMenuItem.Text = "Edit"
        '
        'SaveToolStripMenuItem
        '
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        Me.SaveToolStripMenuItem.Size = New System.Drawing.Size(110, 22)
        Me.SaveToolStripMenuItem.Text = "Save"
        '
        'CancelToolStripMenuItem
        '
        Me.CancelToolStripMenuItem.Name = "CancelToolStripMenuItem"
        Me.CancelToolStripMenuItem.Size = New System.Drawing.Size(110, 22)
        Me.CancelToolStripMenuItem.Text = "Cancel"
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        Me.DeleteToolStripMenuItem.Size = New System.Drawing.Size(110, 22)
        Me.DeleteToolStripMenuItem.Text = "Delete"
        '
        'ExitToolStripMenuItem1
        '
        Me.ExitToolStripMenuItem1.Name = "ExitToolStripMenuItem1"
        Me.ExitToolStripMenuItem1.Size = New System.Drawing.Size(110, 22)
        Me.ExitToolStripMenuItem1.Text = "Exit"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(107, 22)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'tstGeneral
        '
        Me.tstGeneral.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tstbEdit, Me.ToolStripSeparator2, Me.tstbSave, Me.ToolStripSeparator3, Me.tstbCancel, Me.ToolStripSeparator4, Me.tstbExit})
        Me.tstGeneral.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.tstGeneral.Location = New System.Drawing.Point(0, 24)
        Me.tstGeneral.Name = "tstGeneral"
        Me.tstGeneral.Size = New System.Drawing.Size(724, 25)
        Me.tstGeneral.TabIndex = 4
        '
        'tstbEdit
        '
        Me.tstbEdit.Image = CType(resources.GetObject("tstbEdit.Image"), System.Drawing.Image)
        Me.tstbEdit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tstbEdit.Name = "tstbEdit"
        Me.tstbEdit.Size = New System.Drawing.Size(47, 22)
        Me.tstbEdit.Text = "Edit"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'tstbSave
        '
        Me.tstbSave.Image = CType(resources.GetObject("tstbSave.Image"), System.Drawing.Image)
        Me.tstbSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tstbSave.Name = "tstbSave"
        Me.tstbSave.Size = New System.Drawing.Size(51, 22)
        Me.tstbSave.Text = "Save"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'tstbCancel
        '
        Me.tstbCancel.Image = CType(resources.GetObject("tstbCancel.Image"), System.Drawing.Image)
        Me.tstbCancel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tstbCancel.Name = "tstbCancel"
        Me.tstbCancel.Size = New System.Drawing.Size(63, 22)
        Me.tstbCancel.Text = "Cancel"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'tstbExit
        '
        Me.tstbExit.Image = CType(resources.GetObject("tstbExit.Image"), System.Drawing.Image)
        Me.tstbExit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tstbExit.Name = "tstbExit"
        Me.tstbExit.Size = New System.Drawing.Size(45, 22)
        Me.tstbExit.Text = "Exit"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.Panel29)
        Me.Panel1.Location = New System.Drawing.Point(2, 50)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(187, 517)
        Me.Panel1.TabIndex = 5
        '
        'Panel29
        '
        Me.Panel29.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel29.BackgroundImage = My.Resources.Resources.cell_blue
        Me.Panel29.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel29.Controls.Add(Me.Label28)
        Me.Panel29.Location = New System.Drawing.Point(-1, 1)
        Me.Panel29.Name = "Panel29"
        Me.Panel29.Size = New System.Drawing.Size(183, 25)
        Me.Panel29.TabIndex = 48
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label28.Location = New System.Drawing.Point(4, 2)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(176, 18)
        Me.Label28.TabIndex = 0
        Me.Label28.Text = "Group List"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TreeViewQueue
        '
        Me.TreeViewQueue.Location = New System.Drawing.Point(7, 80)
        Me.TreeViewQueue.Name = "TreeViewQueue"
        Me.TreeViewQueue.Size = New System.Drawing.Size(177, 482)
        Me.TreeViewQueue.TabIndex = 3
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cmbConceptGoogleApiKey)
        Me.GroupBox2.Controls.Add(Me.txtQueueName)
        Me.GroupBox2.Controls.Add(Me.txtQueueRemove)
        Me.GroupBox2.Controls.Add(Me.cmbConceptID)
        Me.GroupBox2.Controls.Add(Me.txtQueueAdd)
        Me.GroupBox2.Controls.Add(Me.cmbConceptDS)
        Me.GroupBox2.Controls.Add(Me.txtCodeID)
        Me.GroupBox2.Controls.Add(Me.txtExtension)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.btnSetSipDefault)
        Me.GroupBox2.Controls.Add(Me.txtGroupName)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 6)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(515, 66)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        '
        'cmbConceptGoogleApiKey
        '
        Me.cmbConceptGoogleApiKey.FormattingEnabled = True
        Me.cmbConceptGoogleApiKey.Location = New System.Drawing.Point(398, 35)
        Me.cmbConceptGoogleApiKey.Name = "cmbConceptGoogleApiKey"
        Me.cmbConceptGoogleApiKey.Size = New System.Drawing.Size(25, 21)
        Me.cmbConceptGoogleApiKey.TabIndex = 444
        Me.cmbConceptGoogleApiKey.Tag = "SNSNSNSXX.dtAcAGrp55106@"
        Me.cmbConceptGoogleApiKey.Visible = False
        '
        'txtQueueName
        '
        Me.txtQueueName.Location = New System.Drawing.Point(287, 7)
        Me.txtQueueName.Name = "txtQueueName"
        Me.txtQueueName.Size = New System.Drawing.Size(35, 20)
        Me.txtQueueName.TabIndex = 8
        Me.txtQueueName.Tag = "SNSNSNSXX.dtAcAGrp55106@lqueuDs"
        Me.txtQueueName.Visible = False
        '
        'txtQueueRemove
        '
        Me.txtQueueRemove.Location = New System.Drawing.Point(361, 8)
        Me.txtQueueRemove.Name = "txtQueueRemove"
        Me.txtQueueRemove.Size = New System.Drawing.Size(20, 20)
        Me.txtQueueRemove.TabIndex = 10
        Me.txtQueueRemove.Tag = "SNSNSNSXX.dtAcAGrp55106@lqueuOff"
        Me.txtQueueRemove.Visible = False
        '
        'cmbConceptID
        '
        Me.cmbConceptID.FormattingEnabled = True
        Me.cmbConceptID.Location = New System.Drawing.Point(328, 30)
        Me.cmbConceptID.Name = "cmbConceptID"
        Me.cmbConceptID.Size = New System.Drawing.Size(25, 21)
        Me.cmbConceptID.TabIndex = 443
        Me.cmbConceptID.Tag = "INSNSNSXX.dtAcAGrp55106@CpnyID"
        Me.cmbConceptID.Visible = False
        '
        'txtQueueAdd
        '
        Me.txtQueueAdd.Location = New System.Drawing.Point(328, 8)
        Me.txtQueueAdd.Name = "txtQueueAdd"
        Me.txtQueueAdd.Size = New System.Drawing.Size(27, 20)
        Me.txtQueueAdd.TabIndex = 9
        Me.txtQueueAdd.Tag = "SNSNSNSXX.dtAcAGrp55106@lqueuOn"
        Me.txtQueueAdd.Visible = False
        '
        'cmbConceptDS
        '
        Me.cmbConceptDS.FormattingEnabled = True
        Me.cmbConceptDS.Location = New System.Drawing.Point(287, 30)
        Me.cmbConceptDS.Name = "cmbConceptDS"
        Me.cmbConceptDS.Size = New System.Drawing.Size(31, 21)
        Me.cmbConceptDS.TabIndex = 441
        Me.cmbConceptDS.Tag = "SNSNSNSXX.dtAcAGrp55106@"
        Me.cmbConceptDS.Visible = False
        '
        'txtCodeID
        '
        Me.txtCodeID.Location = New System.Drawing.Point(359, 35)
        Me.txtCodeID.Name = "txtCodeID"
        Me.txtCodeID.Size = New System.Drawing.Size(33, 20)
        Me.txtCodeID.TabIndex = 439
        Me.txtCodeID.Tag = "INSNSNSXX.dtAcAGrp55106@CodeID"
        Me.txtCodeID.Visible = False
        '
        'txtExtension
        '
        Me.txtExtension.Location = New System.Drawing.Point(387, 9)
        Me.txtExtension.Name = "txtExtension"
        Me.txtExtension.Size = New System.Drawing.Size(34, 20)
        Me.txtExtension.TabIndex = 4
        Me.txtExtension.Tag = "SNSNSNSXX.dtAcAGrp55106@ExtNo"
        Me.txtExtension.Visible = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(5, 10)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(96, 13)
        Me.Label13.TabIndex = 28
        Me.Label13.Text = "Group Informations"
        '
        'btnSetSipDefault
        '
        Me.btnSetSipDefault.Image = My.Resources.Resources.Search
        Me.btnSetSipDefault.Location = New System.Drawing.Point(212, 6)
        Me.btnSetSipDefault.Name = "btnSetSipDefault"
        Me.btnSetSipDefault.Size = New System.Drawing.Size(20, 22)
        Me.btnSetSipDefault.TabIndex = 2
        Me.btnSetSipDefault.Tag = "SNSNSNSXX.dtAgScty25100@"
        Me.btnSetSipDefault.UseVisualStyleBackColor = True
        Me.btnSetSipDefault.Visible = False
        '
        'txtGroupName
        '
        Me.txtGroupName.Location = New System.Drawing.Point(87, 38)
        Me.txtGroupName.Name = "txtGroupName"
        Me.txtGroupName.Size = New System.Drawing.Size(189, 20)
        Me.txtGroupName.TabIndex = 2
        Me.txtGroupName.Tag = "SNSPSNSXX.dtAcAGrp55106@GrpNm"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(4, 38)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Group Name:"
        '
        'grbMenuOpt
        '
        Me.grbMenuOpt.Controls.Add(Me.Panel4)
        Me.grbMenuOpt.Controls.Add(Me.txtUserType)
        Me.grbMenuOpt.Controls.Add(Me.txtUserName)
        Me.grbMenuOpt.Controls.Add(Me.txtSlsmId)
        Me.grbMenuOpt.Controls.Add(Me.txtUserID)
        Me.grbMenuOpt.Controls.Add(Me.Panel2)
        Me.grbMenuOpt.Controls.Add(Me.Label3)
        Me.grbMenuOpt.Controls.Add(Me.Label2)
        Me.grbMenuOpt.Controls.Add(Me.cmdRemoveAllAgentGroups)
        Me.grbMenuOpt.Controls.Add(Me.cmdRemoveAgentGroups)
        Me.grbMenuOpt.Controls.Add(Me.cmdAddAllAgentGroups)
        Me.grbMenuOpt.Controls.Add(Me.cmdAddAgentGroups)
        Me.grbMenuOpt.Location = New System.Drawing.Point(8, 78)
        Me.grbMenuOpt.Name = "grbMenuOpt"
        Me.grbMenuOpt.Size = New System.Drawing.Size(510, 402)
        Me.grbMenuOpt.TabIndex = 13
        Me.grbMenuOpt.TabStop = False
        Me.grbMenuOpt.Text = "Queue Users"
        '
        'txtUserType
        '
        Me.txtUserType.Location = New System.Drawing.Point(216, 127)
        Me.txtUserType.Name = "txtUserType"
        Me.txtUserType.Size = New System.Drawing.Size(33, 20)
        Me.txtUserType.TabIndex = 234
        Me.txtUserType.Tag = "SNSNSNSXX.dtAcAGrp55106@"
        Me.txtUserType.Visible = False
        '
        'txtUserName
        '
        Me.txtUserName.Location = New System.Drawing.Point(216, 101)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(33, 20)
        Me.txtUserName.TabIndex = 233
        Me.txtUserName.Tag = "SNSNSNSXX.dtAcAGrp55106@"
        Me.txtUserName.Visible = False
        '
        'txtSlsmId
        '
        Me.txtSlsmId.Location = New System.Drawing.Point(212, 75)
        Me.txtSlsmId.Name = "txtSlsmId"
        Me.txtSlsmId.Size = New System.Drawing.Size(33, 20)
        Me.txtSlsmId.TabIndex = 232
        Me.txtSlsmId.Tag = "SNSNSNSXX.dtAcAGrp55106@"
        Me.txtSlsmId.Visible = False
        '
        'txtUserID
        '
        Me.txtUserID.Location = New System.Drawing.Point(211, 49)
        Me.txtUserID.Name = "txtUserID"
        Me.txtUserID.Size = New System.Drawing.Size(38, 20)
        Me.txtUserID.TabIndex = 231
        Me.txtUserID.Tag = "SNSNSNSXX.dtAcAGrp55106@"
        Me.txtUserID.Visible = False
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Controls.Add(Me.twUsers)
        Me.Panel2.Location = New System.Drawing.Point(5, 41)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(205, 355)
        Me.Panel2.TabIndex = 230
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel3.BackgroundImage = My.Resources.Resources.cell_blue
        Me.Panel3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel3.Controls.Add(Me.Label5)
        Me.Panel3.Location = New System.Drawing.Point(-1, 1)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(199, 25)
        Me.Panel3.TabIndex = 48
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(4, 2)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(92, 18)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Users"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'twUsers
        '
        Me.twUsers.Location = New System.Drawing.Point(1, 28)
        Me.twUsers.Name = "twUsers"
        Me.twUsers.Size = New System.Drawing.Size(197, 320)
        Me.twUsers.TabIndex = 3
        '
        'grdSelectedDisplayAgentGroups
        '
        Me.grdSelectedDisplayAgentGroups.AllowUserToAddRows = False
        Me.grdSelectedDisplayAgentGroups.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells
        Me.grdSelectedDisplayAgentGroups.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdSelectedDisplayAgentGroups.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.grdSelectedDisplayAgentGroups.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdSelectedDisplayAgentGroups.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn5})
        Me.grdSelectedDisplayAgentGroups.Location = New System.Drawing.Point(814, 152)
        Me.grdSelectedDisplayAgentGroups.MultiSelect = False
        Me.grdSelectedDisplayAgentGroups.Name = "grdSelectedDisplayAgentGroups"
        Me.grdSelectedDisplayAgentGroups.RowHeadersVisible = False
        Me.grdSelectedDisplayAgentGroups.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdSelectedDisplayAgentGroups.Size = New System.Drawing.Size(73, 350)
        Me.grdSelectedDisplayAgentGroups.TabIndex = 229
        Me.grdSelectedDisplayAgentGroups.TabStop = False
        Me.grdSelectedDisplayAgentGroups.Visible = False
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.HeaderText = "Full name"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.Width = 140
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.HeaderText = "User type"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.Width = 78
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.HeaderText = "User ID"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(248, 25)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 13)
        Me.Label3.TabIndex = 228
        Me.Label3.Text = "Selected users"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(2, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(78, 13)
        Me.Label2.TabIndex = 227
        Me.Label2.Text = "Available users"
        '
        'cmdRemoveAllAgentGroups
        '
        Me.cmdRemoveAllAgentGroups.Location = New System.Drawing.Point(216, 249)
        Me.cmdRemoveAllAgentGroups.Name = "cmdRemoveAllAgentGroups"
        Me.cmdRemoveAllAgentGroups.Size = New System.Drawing.Size(29, 22)
        Me.cmdRemoveAllAgentGroups.TabIndex = 12
        Me.cmdRemoveAllAgentGroups.Tag = "SNSNSNSXX.dtAgScty25100@"
        Me.cmdRemoveAllAgentGroups.Text = "<<"
        Me.cmdRemoveAllAgentGroups.UseVisualStyleBackColor = True
        '
        'cmdRemoveAgentGroups
        '
        Me.cmdRemoveAgentGroups.Location = New System.Drawing.Point(216, 224)
        Me.cmdRemoveAgentGroups.Name = "cmdRemoveAgentGroups"
        Me.cmdRemoveAgentGroups.Size = New System.Drawing.Size(29, 22)
        Me.cmdRemoveAgentGroups.TabIndex = 11
        Me.cmdRemoveAgentGroups.Tag = "SNSNSNSXX.dtAgScty25100@"
        Me.cmdRemoveAgentGroups.Text = "<"
        Me.cmdRemoveAgentGroups.UseVisualStyleBackColor = True
        '
        'cmdAddAllAgentGroups
        '
        Me.cmdAddAllAgentGroups.Location = New System.Drawing.Point(216, 196)
        Me.cmdAddAllAgentGroups.Name = "cmdAddAllAgentGroups"
        Me.cmdAddAllAgentGroups.Size = New System.Drawing.Size(29, 22)
        Me.cmdAddAllAgentGroups.TabIndex = 10
        Me.cmdAddAllAgentGroups.Tag = "SNSNSNSXX.dtAgScty25100@"
        Me.cmdAddAllAgentGroups.Text = ">>"
        Me.cmdAddAllAgentGroups.UseVisualStyleBackColor = True
        '
        'cmdAddAgentGroups
        '
        Me.cmdAddAgentGroups.Location = New System.Drawing.Point(216, 171)
        Me.cmdAddAgentGroups.Name = "cmdAddAgentGroups"
        Me.cmdAddAgentGroups.Size = New System.Drawing.Size(29, 22)
        Me.cmdAddAgentGroups.TabIndex = 9
        Me.cmdAddAgentGroups.Tag = "SNSNSNSXX.dtAgScty25100@"
        Me.cmdAddAgentGroups.Text = ">"
        Me.cmdAddAgentGroups.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(193, 52)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(532, 515)
        Me.TabControl1.TabIndex = 14
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox2)
        Me.TabPage2.Controls.Add(Me.grbMenuOpt)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(524, 489)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Group Users"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel4.Controls.Add(Me.Panel5)
        Me.Panel4.Controls.Add(Me.twAssignedUsers)
        Me.Panel4.Location = New System.Drawing.Point(252, 41)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(250, 355)
        Me.Panel4.TabIndex = 235
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel5.BackgroundImage = My.Resources.Resources.cell_blue
        Me.Panel5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel5.Controls.Add(Me.Label4)
        Me.Panel5.Location = New System.Drawing.Point(-1, 1)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(244, 25)
        Me.Panel5.TabIndex = 48
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(4, 2)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(92, 18)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Users"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'twAssignedUsers
        '
        Me.twAssignedUsers.Location = New System.Drawing.Point(1, 28)
        Me.twAssignedUsers.Name = "twAssignedUsers"
        Me.twAssignedUsers.Size = New System.Drawing.Size(242, 320)
        Me.twAssignedUsers.TabIndex = 3
        '
        'frmAcdGroupUsers
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ClientSize = New System.Drawing.Size(724, 579)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.TreeViewQueue)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.tstGeneral)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.grdSelectedDisplayAgentGroups)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmAcdGroupUsers"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "EvviTix - ACD User Manager"
        Me.TopMost = True
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.tstGeneral.ResumeLayout(False)
        Me.tstGeneral.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel29.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.grbMenuOpt.ResumeLayout(False)
        Me.grbMenuOpt.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        CType(Me.grdSelectedDisplayAgentGroups, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
