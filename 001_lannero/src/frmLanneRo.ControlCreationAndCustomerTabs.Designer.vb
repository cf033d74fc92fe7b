Partial Class frmLanneRo
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Me.TableLayoutPanel29 = New System.Windows.Forms.TableLayoutPanel
        Me.Panel102 = New System.Windows.Forms.Panel
        Me.tlpCtListPhones = New System.Windows.Forms.TableLayoutPanel
        Me.Panel60 = New System.Windows.Forms.Panel
        Me.Panel96 = New System.Windows.Forms.Panel
        Me.tlpContanerScripting = New System.Windows.Forms.TableLayoutPanel
        Me.Panel87 = New System.Windows.Forms.Panel
        Me.TableLayoutPanel46 = New System.Windows.Forms.TableLayoutPanel
        Me.Panel65 = New System.Windows.Forms.Panel
        Me.TableLayoutPanel32 = New System.Windows.Forms.TableLayoutPanel
        Me.TableLayoutPanel36 = New System.Windows.Forms.TableLayoutPanel
        Me.frameContanerScripting = New System.Windows.Forms.Panel
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.Panel88 = New System.Windows.Forms.Panel
        Me.TableLayoutPanel18 = New System.Windows.Forms.TableLayoutPanel
        Me.tlpFN17LocationOutofSales = New System.Windows.Forms.TableLayoutPanel
        Me.Panel62 = New System.Windows.Forms.Panel
        Me.TableLayoutPanel33 = New System.Windows.Forms.TableLayoutPanel
        Me.TableLayoutPanel35 = New System.Windows.Forms.TableLayoutPanel
        Me.Panel100 = New System.Windows.Forms.Panel
        Me.tlpFNCustomerInfo = New System.Windows.Forms.TableLayoutPanel
        Me.Panel63 = New System.Windows.Forms.Panel
        Me.GroupBox12 = New System.Windows.Forms.GroupBox
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.Panel103 = New System.Windows.Forms.Panel
        Me.tlpCustomerNoteInfo = New System.Windows.Forms.TableLayoutPanel
        Me.TableLayoutPanel47 = New System.Windows.Forms.TableLayoutPanel
        Me.Panel64 = New System.Windows.Forms.Panel
        Me.GroupBox13 = New System.Windows.Forms.GroupBox
        Me.TableLayoutPanel34 = New System.Windows.Forms.TableLayoutPanel
        Me.Panel61 = New System.Windows.Forms.Panel
        Me.tlpSelectCompany = New System.Windows.Forms.TableLayoutPanel
        Me.Panel66 = New System.Windows.Forms.Panel
        Me.TableLayoutPanel38 = New System.Windows.Forms.TableLayoutPanel
        Me.Panel109 = New System.Windows.Forms.Panel
        Me.tlpTipoGrupoComprobante = New System.Windows.Forms.TableLayoutPanel
        Me.Panel67 = New System.Windows.Forms.Panel
        Me.TableLayoutPanel39 = New System.Windows.Forms.TableLayoutPanel
        Me.Panel114 = New System.Windows.Forms.Panel
        Me.tlpSMSNotification = New System.Windows.Forms.TableLayoutPanel
        Me.Panel68 = New System.Windows.Forms.Panel
        Me.Panel112 = New System.Windows.Forms.Panel
        Me.tlpPanelTaxIDInfo = New System.Windows.Forms.TableLayoutPanel
        Me.Panel69TaxIDContent = New System.Windows.Forms.Panel
        Me.PanelTaxCompany = New System.Windows.Forms.Panel
        Me.TableLayoutPanel43 = New System.Windows.Forms.TableLayoutPanel
        Me.TableLayoutPanel42 = New System.Windows.Forms.TableLayoutPanel
        Me.PanelFiscalList = New System.Windows.Forms.Panel
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.Panel106 = New System.Windows.Forms.Panel
        Me.tlpBrowser2 = New System.Windows.Forms.TableLayoutPanel
        Me.Panel69 = New System.Windows.Forms.Panel
        Me.tlpProdutNoteNewPOS = New System.Windows.Forms.TableLayoutPanel
        Me.Panel70 = New System.Windows.Forms.Panel
        Me.Panel71 = New System.Windows.Forms.Panel
        Me.Panel107 = New System.Windows.Forms.Panel
        Me.tlpDebutTimer = New System.Windows.Forms.TableLayoutPanel
        Me.Panel72 = New System.Windows.Forms.Panel
        Me.GroupBox15 = New System.Windows.Forms.GroupBox
        Me.stbStatus = New System.Windows.Forms.StatusStrip
        Me.PanelScreen = New System.Windows.Forms.Panel
        Me.PanelSpk = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.tlpAppSSearch = New System.Windows.Forms.TableLayoutPanel
        Me.Panel75 = New System.Windows.Forms.Panel
        Me.GroupBox23 = New System.Windows.Forms.GroupBox
        Me.GroupBox17 = New System.Windows.Forms.GroupBox
        Me.Panel76 = New System.Windows.Forms.Panel
        Me.Panel90 = New System.Windows.Forms.Panel
        Me.tlpAppSAddressSearch = New System.Windows.Forms.TableLayoutPanel
        Me.Panel89 = New System.Windows.Forms.Panel
        Me.Panel77 = New System.Windows.Forms.Panel
        Me.Panel78 = New System.Windows.Forms.Panel
        Me.tlpMemberTokenList = New System.Windows.Forms.TableLayoutPanel
        Me.Panel79 = New System.Windows.Forms.Panel
        Me.Panel80 = New System.Windows.Forms.Panel
        Me.Panel105 = New System.Windows.Forms.Panel
        Me.tlpBluePayToken = New System.Windows.Forms.TableLayoutPanel
        Me.Panel81 = New System.Windows.Forms.Panel
        Me.Panel92 = New System.Windows.Forms.Panel
        Me.tlpTimerDebug = New System.Windows.Forms.TableLayoutPanel
        Me.Panel82 = New System.Windows.Forms.Panel
        Me.Panel113 = New System.Windows.Forms.Panel
        Me.TLayoutGeneralBase = New System.Windows.Forms.TableLayoutPanel
        Me.tlayoutPromoPhoneMenu = New System.Windows.Forms.TableLayoutPanel
        Me.TLayoutPhoneClient = New System.Windows.Forms.TableLayoutPanel
        Me.PanelScreenBase = New System.Windows.Forms.Panel
        Me.PanelClientInfo = New System.Windows.Forms.Panel
        Me.TabControl3 = New System.Windows.Forms.TabControl
        Me.TabPage16 = New System.Windows.Forms.TabPage
        Me.GroupBox11 = New System.Windows.Forms.GroupBox
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.GroupBox24 = New System.Windows.Forms.GroupBox
        Me.GroupBox19 = New System.Windows.Forms.GroupBox
        Me.tabAddressInfo = New System.Windows.Forms.TabControl
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.GroupBox22 = New System.Windows.Forms.GroupBox
        Me.TabPage8 = New System.Windows.Forms.TabPage
        Me.GroupBox26 = New System.Windows.Forms.GroupBox
        Me.GroupBox25 = New System.Windows.Forms.GroupBox
        Me.TabPage17 = New System.Windows.Forms.TabPage
        Me.TabPage18 = New System.Windows.Forms.TabPage
        Me.Panel33 = New System.Windows.Forms.Panel
        Me.TLayoutMenuTabs = New System.Windows.Forms.TableLayoutPanel
        Me.TLayoutMenuTabOnly = New System.Windows.Forms.TableLayoutPanel
        Me.TLayoutGridCart = New System.Windows.Forms.TableLayoutPanel
        Me.TableLayoutPanel10 = New System.Windows.Forms.TableLayoutPanel
        Me.TableLayoutPanel12 = New System.Windows.Forms.TableLayoutPanel
        Me.tlpPanelNotes = New System.Windows.Forms.TableLayoutPanel
        Me.TableLayoutPanel37 = New System.Windows.Forms.TableLayoutPanel
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.Panel30 = New System.Windows.Forms.Panel
        Me.Panel38 = New System.Windows.Forms.Panel
        Me.tlpMicrosPOSPaymentOptions = New System.Windows.Forms.TableLayoutPanel
        Me.TableLayoutPanel24 = New System.Windows.Forms.TableLayoutPanel
        Me.Panel46 = New System.Windows.Forms.Panel
        Me.TableLayoutPanel44 = New System.Windows.Forms.TableLayoutPanel
        Me.Panel85 = New System.Windows.Forms.Panel
        Me.tlpFN9ProductNotes2 = New System.Windows.Forms.TableLayoutPanel
        Me.TableLayoutPanel50 = New System.Windows.Forms.TableLayoutPanel
        Me.Panel118 = New System.Windows.Forms.Panel
        Me.TableLayoutPanel51 = New System.Windows.Forms.TableLayoutPanel
        Me.Panel119 = New System.Windows.Forms.Panel
        Me.Panel120 = New System.Windows.Forms.Panel
        Me.tlpPixelCustomNote = New System.Windows.Forms.TableLayoutPanel
        Me.TableLayoutPanel52 = New System.Windows.Forms.TableLayoutPanel
        Me.Panel121 = New System.Windows.Forms.Panel
        Me.TableLayoutPanel53 = New System.Windows.Forms.TableLayoutPanel
        Me.Panel122 = New System.Windows.Forms.Panel
        Me.Panel123 = New System.Windows.Forms.Panel
        Me.tlpFixedProductPrice = New System.Windows.Forms.TableLayoutPanel
        Me.TableLayoutPanel54 = New System.Windows.Forms.TableLayoutPanel
        Me.Panel124 = New System.Windows.Forms.Panel
        Me.Panel125 = New System.Windows.Forms.Panel
        Me.Panel126 = New System.Windows.Forms.Panel
        Me.tlpBreakOptionList = New System.Windows.Forms.TableLayoutPanel
        Me.Panel127 = New System.Windows.Forms.Panel
        Me.Panel128 = New System.Windows.Forms.Panel
        Me.Panel129 = New System.Windows.Forms.Panel
        Me.tlpServiceCharge = New System.Windows.Forms.TableLayoutPanel
        Me.Panel130 = New System.Windows.Forms.Panel
        Me.TableLayoutPanel55 = New System.Windows.Forms.TableLayoutPanel
        Me.Panel131 = New System.Windows.Forms.Panel
        Me.DataGridViewTextBoxColumn73 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn74 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn75 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn76 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn77 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column4ComboItmType = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn149 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn152 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn153 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column5ComboItmType = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewImageColumn3 = New System.Windows.Forms.DataGridViewImageColumn
        Me.DataGridViewTextBoxColumn157 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn158 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Label140 = New System.Windows.Forms.Label
        Me.txtCPInfo56LOFOrderType = New System.Windows.Forms.TextBox
        Me.Label141 = New System.Windows.Forms.Label
        Me.txtCPInfo54LOFBranch = New System.Windows.Forms.TextBox
        Me.Label142 = New System.Windows.Forms.Label
        Me.txtCPInfo52LOFAgentName = New System.Windows.Forms.TextBox
        Me.Label143 = New System.Windows.Forms.Label
        Me.txtCPInfo51LOFStatus = New System.Windows.Forms.TextBox
        Me.Label144 = New System.Windows.Forms.Label
        Me.txtCPInfo50LOFReadyTime = New System.Windows.Forms.TextBox
        Me.Label145 = New System.Windows.Forms.Label
        Me.txtCPInfo49LOFOrderTime = New System.Windows.Forms.TextBox
        Me.Label146 = New System.Windows.Forms.Label
        Me.txtCPInfo45LOFOrderAddress = New System.Windows.Forms.TextBox
        Me.Label147 = New System.Windows.Forms.Label
        Me.Label148 = New System.Windows.Forms.Label
        Me.Label149 = New System.Windows.Forms.Label
        Me.Label150 = New System.Windows.Forms.Label
        Me.txtCPInfo47LOFOnlineOrderID = New System.Windows.Forms.TextBox
        Me.Label151 = New System.Windows.Forms.Label
        Me.TableLayoutPanel20 = New System.Windows.Forms.TableLayoutPanel
        Me.lblHInfo21LastOrderInf = New System.Windows.Forms.Label
        Me.Label154 = New System.Windows.Forms.Label
        Me.Panel84 = New System.Windows.Forms.Panel
        Me.btnMenu29SendToBranchOLF = New System.Windows.Forms.Button
        Me.btnMenu27EditOLF = New System.Windows.Forms.Button
        Me.btnMenu28CancelOLF = New System.Windows.Forms.Button
        Me.tlpFN9ProductNotes = New System.Windows.Forms.TableLayoutPanel
        Me.TableLayoutPanel40 = New System.Windows.Forms.TableLayoutPanel
        Me.Panel73 = New System.Windows.Forms.Panel
        Me.btnCloseChangeFor = New System.Windows.Forms.Button
        Me.TableLayoutPanel41 = New System.Windows.Forms.TableLayoutPanel
        Me.Panel74 = New System.Windows.Forms.Panel
        Me.txtLabel288SelectedNoteDs = New System.Windows.Forms.TextBox
        Me.Panel83 = New System.Windows.Forms.Panel
        Me.Label152 = New System.Windows.Forms.Label
        Me.btnMenu45Cambio0PNotes = New System.Windows.Forms.Button
        Me.btnMenu40KitchenPNotes = New System.Windows.Forms.Button
        Me.btnMenu42PizzaPNotes4 = New System.Windows.Forms.Button
        Me.btnMenu41BarPNotes = New System.Windows.Forms.Button
        Me.btnMenu47Cambio3PNotes = New System.Windows.Forms.Button
        Me.btnMenu42PizzaPNotes = New System.Windows.Forms.Button
        Me.btnMenu46Cambio2PNotes = New System.Windows.Forms.Button
        Me.btnMenu45Cambio1PNotes = New System.Windows.Forms.Button
        Me.chkIsCustomNote = New System.Windows.Forms.CheckBox
        Me.txtCPInfo60PNCustomNote = New System.Windows.Forms.TextBox
        Me.tlpFN17OutofSales = New System.Windows.Forms.TableLayoutPanel
        Me.Panel51 = New System.Windows.Forms.Panel
        Me.TableLayoutPanel27 = New System.Windows.Forms.TableLayoutPanel
        Me.txtCPInfo85NoteOutofSales = New System.Windows.Forms.TextBox
        Me.Label138 = New System.Windows.Forms.Label
        Me.lblOutofSalesObjectTitle = New System.Windows.Forms.Label
        Me.Label131 = New System.Windows.Forms.Label
        Me.TableLayoutPanel25 = New System.Windows.Forms.TableLayoutPanel
        Me.txtLabel2125ProductNameOut = New System.Windows.Forms.TextBox
        Me.lblOutofSalesTitle = New System.Windows.Forms.Label
        Me.TableLayoutPanel26 = New System.Windows.Forms.TableLayoutPanel
        Me.txtLabel2124StoreName = New System.Windows.Forms.TextBox
        Me.Panel101 = New System.Windows.Forms.Panel
        Me.btnMenu59OutOfSales = New System.Windows.Forms.Button
        Me.tlpFramePayment = New System.Windows.Forms.TableLayoutPanel
        Me.Panel54 = New System.Windows.Forms.Panel
        Me.txtCreditCardPhone = New System.Windows.Forms.TextBox
        Me.Label101 = New System.Windows.Forms.Label
        Me.txtPropinaVoluntaria = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.tlpPanelECRiWaitResponse = New System.Windows.Forms.TableLayoutPanel
        Me.lblWaitECRiResponse = New System.Windows.Forms.Label
        Me.cmbPymCreditCardType = New System.Windows.Forms.ComboBox
        Me.txtPaymentAmount = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.txtApprovalNo = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.TableLayoutPanel31 = New System.Windows.Forms.TableLayoutPanel
        Me.lstPaymentProgress = New System.Windows.Forms.ListBox
        Me.txtPymCreditCardNumber = New System.Windows.Forms.TextBox
        Me.txtCvvCode = New System.Windows.Forms.TextBox
        Me.Label160 = New System.Windows.Forms.Label
        Me.txtExpirationDate = New System.Windows.Forms.TextBox
        Me.txtCreditCardNumberDisplay = New System.Windows.Forms.TextBox
        Me.Label159 = New System.Windows.Forms.Label
        Me.txtCreditCardName = New System.Windows.Forms.TextBox
        Me.cmbPymCodCreditCardType = New System.Windows.Forms.ComboBox
        Me.Label155 = New System.Windows.Forms.Label
        Me.Label156 = New System.Windows.Forms.Label
        Me.Label157 = New System.Windows.Forms.Label
        Me.Label158 = New System.Windows.Forms.Label
        Me.Panel104 = New System.Windows.Forms.Panel
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnMenu9OKCrdCardPymnt = New System.Windows.Forms.Button
        Me.btnProccessPayment = New System.Windows.Forms.Button
        Me.tlpFN6ModifiersGrid3 = New System.Windows.Forms.TableLayoutPanel
        Me.Panel55 = New System.Windows.Forms.Panel
        Me.Label161 = New System.Windows.Forms.Label
        Me.btnMenuGridMod3 = New System.Windows.Forms.Button
        Me.TableLayoutPanel28 = New System.Windows.Forms.TableLayoutPanel
        Me.grdItemsMod3 = New System.Windows.Forms.DataGridView
        Me.DataGridViewTextBoxColumn78 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn79 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn80 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn81 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn82 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn83 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn84 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn85 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn86 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn87 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn88 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn89 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn90 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn91 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn92 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn93 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn94 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn95 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn96 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn97 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn98 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn99 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn100 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn101 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn102 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn103 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn104 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn105 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn106 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn107 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn108 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn109 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn110 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn111 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn112 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column3ComboItmType = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn148 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column3ComboGroupItemDef = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewImageColumn4 = New System.Windows.Forms.DataGridViewImageColumn
        Me.DataGridViewTextBoxColumn159 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn160 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.grdItemsMod1 = New System.Windows.Forms.DataGridView
        Me.DataGridViewTextBoxColumn113 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn114 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn115 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn116 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn117 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn118 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn119 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn120 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn121 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn122 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn123 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn124 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn125 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn126 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn127 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn128 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn129 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn130 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn131 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn132 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn133 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn134 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn135 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn136 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn137 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn138 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn139 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn140 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn141 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn142 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn143 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn144 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn145 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn146 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn147 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column6ComboItmType = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn154 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn155 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn156 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column5ComboGroupItemDef = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewImageColumn5 = New System.Windows.Forms.DataGridViewImageColumn
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.tlpFN15PhoneBook = New System.Windows.Forms.TableLayoutPanel
        Me.Panel57 = New System.Windows.Forms.Panel
        Me.Panel58 = New System.Windows.Forms.Panel
        Me.btnAddnewPhone = New System.Windows.Forms.Button
        Me.lblClosePhoneBook = New System.Windows.Forms.Label
        Me.Label163 = New System.Windows.Forms.Label
        Me.Label164 = New System.Windows.Forms.Label
        Me.PictureBox8 = New System.Windows.Forms.PictureBox
        Me.TableLayoutPanel30 = New System.Windows.Forms.TableLayoutPanel
        Me.dgvctListActivities1 = New System.Windows.Forms.DataGridView
        Me.DataGridViewTextBoxColumn150 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn151 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Panel99 = New System.Windows.Forms.Panel
        Me.btnClosePhonebook = New System.Windows.Forms.Button
        Me.tlpFN19PanelPassword = New System.Windows.Forms.TableLayoutPanel
        Me.Panel59 = New System.Windows.Forms.Panel
        Me.Label162 = New System.Windows.Forms.Label
        Me.txtCPInfVoIPPassword = New System.Windows.Forms.TextBox
        Me.btnMenu62ClosePassword = New System.Windows.Forms.Button
        Me.ctListPhones = New System.Windows.Forms.ListBox
        Me.Button2 = New System.Windows.Forms.Button
        Me.btnPlayScript1 = New System.Windows.Forms.Button
        Me.btnPlayScript0 = New System.Windows.Forms.Button
        Me.btnPlayScript2 = New System.Windows.Forms.Button
        Me.btnPlayScript3 = New System.Windows.Forms.Button
        Me.lblWelcomeName = New System.Windows.Forms.Label
        Me.txtWelcomeMessages = New System.Windows.Forms.TextBox
        Me.lblTitleWelcome = New System.Windows.Forms.Label
        Me.txtQuestion = New System.Windows.Forms.TextBox
        Me.lblAnswers = New System.Windows.Forms.Label
        Me.lstResponse = New System.Windows.Forms.ListBox
        Me.txtNoteLocationOut = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.txtLocationOut = New System.Windows.Forms.TextBox
        Me.btnLocationOutOfSales = New System.Windows.Forms.Button
        Me.txtUsedPoints = New System.Windows.Forms.TextBox
        Me.Label70 = New System.Windows.Forms.Label
        Me.txtCurrentPoints = New System.Windows.Forms.TextBox
        Me.Label68 = New System.Windows.Forms.Label
        Me.Label63 = New System.Windows.Forms.Label
        Me.txtTotalPoints = New System.Windows.Forms.TextBox
        Me.Label59 = New System.Windows.Forms.Label
        Me.txtAmountDue = New System.Windows.Forms.TextBox
        Me.txtCreditLimit = New System.Windows.Forms.TextBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label67 = New System.Windows.Forms.Label
        Me.cmdCloseCustomerInfo = New System.Windows.Forms.Button
        Me.txtNoteLastOrderNo = New System.Windows.Forms.TextBox
        Me.txtLastOrderInfo = New System.Windows.Forms.TextBox
        Me.txtCustomerInfoNoteOff = New System.Windows.Forms.TextBox
        Me.Label71 = New System.Windows.Forms.Label
        Me.txtCustomerInfoNote = New System.Windows.Forms.TextBox
        Me.btnCloseCustomerNote = New System.Windows.Forms.Button
        Me.cmbCompanySelectedID = New System.Windows.Forms.ComboBox
        Me.Label72 = New System.Windows.Forms.Label
        Me.cmbCompanySelected = New System.Windows.Forms.ComboBox
        Me.btnCloseCompanySel = New System.Windows.Forms.Button
        Me.lstMemberGroupSelectedID = New System.Windows.Forms.ListBox
        Me.Label73 = New System.Windows.Forms.Label
        Me.lstMemberGroupSelected = New System.Windows.Forms.ListBox
        Me.btnCloseMemberGroup = New System.Windows.Forms.Button
        Me.picbsms1 = New System.Windows.Forms.PictureBox
        Me.picbsms2 = New System.Windows.Forms.PictureBox
        Me.Label173 = New System.Windows.Forms.Label
        Me.Label171 = New System.Windows.Forms.Label
        Me.txtSMSCelPhone = New System.Windows.Forms.TextBox
        Me.Label172 = New System.Windows.Forms.Label
        Me.Label174 = New System.Windows.Forms.Label
        Me.Label176 = New System.Windows.Forms.Label
        Me.Label178 = New System.Windows.Forms.Label
        Me.btnCloseSMSCelph = New System.Windows.Forms.Button
        Me.btnSaveSMSCelph = New System.Windows.Forms.Button
        Me.txtTaxIDCompanyName = New System.Windows.Forms.TextBox
        Me.Label153 = New System.Windows.Forms.Label
        Me.Label102 = New System.Windows.Forms.Label
        Me.lstFiscalDocTypeID = New System.Windows.Forms.ListBox
        Me.lstFiscalDocTypes = New System.Windows.Forms.ListBox
        Me.chkFiscalTypeGOB = New System.Windows.Forms.CheckBox
        Me.btnCloseTaxIDInf = New System.Windows.Forms.Button
        Me.cmdCloseBrowser2 = New System.Windows.Forms.Button
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser
        Me.txtNPNote6 = New System.Windows.Forms.TextBox
        Me.txtNPNote5 = New System.Windows.Forms.TextBox
        Me.txtNPNote4 = New System.Windows.Forms.TextBox
        Me.txtNPNote3 = New System.Windows.Forms.TextBox
        Me.txtNPNote2 = New System.Windows.Forms.TextBox
        Me.txtNPNote1 = New System.Windows.Forms.TextBox
        Me.Label166 = New System.Windows.Forms.Label
        Me.btnCloseNPNotes = New System.Windows.Forms.Button
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.ListBox2 = New System.Windows.Forms.ListBox
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.btnCloseDebutTimer = New System.Windows.Forms.Button
        Me.rdbOrderModeFuture = New System.Windows.Forms.RadioButton
        Me.rdbOrderModeDraft = New System.Windows.Forms.RadioButton
        Me.rdbOrderModeSales = New System.Windows.Forms.RadioButton
        Me.dtpFutureOrderDate = New System.Windows.Forms.DateTimePicker
        Me.Label169 = New System.Windows.Forms.Label
        Me.Label175 = New System.Windows.Forms.Label
        Me.lblStatus = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblStationInf = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblUserInf = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblProxyInf = New System.Windows.Forms.ToolStripStatusLabel
        Me.tstSipStatus = New System.Windows.Forms.ToolStripStatusLabel
        Me.tstlabelTimer = New System.Windows.Forms.ToolStripStatusLabel
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.txtHInfo22LastLogNumberDialed = New System.Windows.Forms.TextBox
        Me.lblDuration = New System.Windows.Forms.Label
        Me.lblCallerInfo = New System.Windows.Forms.Label
        Me.pictImgLine8 = New System.Windows.Forms.PictureBox
        Me.pictImgLine7 = New System.Windows.Forms.PictureBox
        Me.pictImgLine6 = New System.Windows.Forms.PictureBox
        Me.pictImgLine5 = New System.Windows.Forms.PictureBox
        Me.pictImgLine4 = New System.Windows.Forms.PictureBox
        Me.pictImgLine3 = New System.Windows.Forms.PictureBox
        Me.pictImgLine2 = New System.Windows.Forms.PictureBox
        Me.pictImgLine1 = New System.Windows.Forms.PictureBox
        Me.lblimgspk = New System.Windows.Forms.Label
        Me.lblTalkTime = New System.Windows.Forms.Label
        Me.chkMuteSpk = New System.Windows.Forms.CheckBox
        Me.tbSpeaker = New System.Windows.Forms.TrackBar
        Me.lblimgmuteon = New System.Windows.Forms.Label
        Me.pictOffLine = New System.Windows.Forms.PictureBox
        Me.lblExtension = New System.Windows.Forms.Label
        Me.lblDisplayLine = New System.Windows.Forms.Label
        Me.lblScrDisplay = New System.Windows.Forms.Label
        Me.cmbNumberToDial = New System.Windows.Forms.ComboBox
        Me.cmdOnOffLine = New System.Windows.Forms.Button
        Me.cmdHangupCall = New System.Windows.Forms.Button
        Me.BtnDialPadNo = New System.Windows.Forms.Button
        Me.BtnDialPad0 = New System.Windows.Forms.Button
        Me.BtnDialPadStar = New System.Windows.Forms.Button
        Me.BnThreeWay = New System.Windows.Forms.Button
        Me.cmdHold = New System.Windows.Forms.Button
        Me.BtnDialPad9 = New System.Windows.Forms.Button
        Me.BtnDialPad8 = New System.Windows.Forms.Button
        Me.BtnDialPad7 = New System.Windows.Forms.Button
        Me.BnForwardTo = New System.Windows.Forms.Button
        Me.Cancel = New System.Windows.Forms.Button
        Me.BtnDialPad6 = New System.Windows.Forms.Button
        Me.BtnDialPad5 = New System.Windows.Forms.Button
        Me.BtnDialPad4 = New System.Windows.Forms.Button
        Me.DialDirect = New System.Windows.Forms.Button
        Me.BtnDialPad2 = New System.Windows.Forms.Button
        Me.BnTransferDial = New System.Windows.Forms.Button
        Me.BtnDialPad3 = New System.Windows.Forms.Button
        Me.BtnDialPad1 = New System.Windows.Forms.Button
        Me.lblMicSel = New System.Windows.Forms.Label
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.Label69 = New System.Windows.Forms.Label
        Me.Label75 = New System.Windows.Forms.Label
        Me.lblDisplayInfo = New System.Windows.Forms.Label
        Me.lblQueueWaiting = New System.Windows.Forms.Label
        Me.Label61 = New System.Windows.Forms.Label
        Me.Label62 = New System.Windows.Forms.Label
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton
        Me.btnSearchASMembers = New System.Windows.Forms.Button
        Me.txtSearchValueAS = New System.Windows.Forms.TextBox
        Me.rdbSrcAsEmail = New System.Windows.Forms.RadioButton
        Me.rdbSrcAsMemberID = New System.Windows.Forms.RadioButton
        Me.rdbSrcAsPhone = New System.Windows.Forms.RadioButton
        Me.Label189 = New System.Windows.Forms.Label
        Me.dgrdListQueueTime = New System.Windows.Forms.DataGridView
        Me.DataGridViewTextBoxColumn164 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn165 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Time = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn163 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.cllid = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.intcall = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Label192 = New System.Windows.Forms.Label
        Me.Label193 = New System.Windows.Forms.Label
        Me.btnSelectAsSrc = New System.Windows.Forms.Button
        Me.btnCloseAsSrc = New System.Windows.Forms.Button
        Me.btnSelectASAddress = New System.Windows.Forms.Button
        Me.btnCloseAsAddress = New System.Windows.Forms.Button
        Me.Label194 = New System.Windows.Forms.Label
        Me.dgrdListASMemberAddress = New System.Windows.Forms.DataGridView
        Me.DataGridViewTextBoxColumn168 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn169 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn170 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn171 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn167 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn166 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn173 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Label190 = New System.Windows.Forms.Label
        Me.Label191 = New System.Windows.Forms.Label
        Me.Label188 = New System.Windows.Forms.Label
        Me.dgrdMemberTokenList = New System.Windows.Forms.DataGridView
        Me.DataGridViewTextBoxColumn174 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn179 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn172 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Label195 = New System.Windows.Forms.Label
        Me.Label196 = New System.Windows.Forms.Label
        Me.btnSelectMemberTokenLst = New System.Windows.Forms.Button
        Me.btnCloseMemberTokenLst = New System.Windows.Forms.Button
        Me.Label198 = New System.Windows.Forms.Label
        Me.txtBpPaymentAcount = New System.Windows.Forms.TextBox
        Me.Label197 = New System.Windows.Forms.Label
        Me.txtNewToken = New System.Windows.Forms.TextBox
        Me.Label199 = New System.Windows.Forms.Label
        Me.Label201 = New System.Windows.Forms.Label
        Me.btnCloseBpToken = New System.Windows.Forms.Button
        Me.lstTimerDebug = New System.Windows.Forms.ListBox
        Me.Label212 = New System.Windows.Forms.Label
        Me.Label213 = New System.Windows.Forms.Label
        Me.Label214 = New System.Windows.Forms.Label
        Me.btnCloseTimerDebug = New System.Windows.Forms.Button
        Me.btnCloseCustomNote2 = New System.Windows.Forms.Button
        Me.txtLabel288SelectedNoteDs2 = New System.Windows.Forms.TextBox
        Me.Label92 = New System.Windows.Forms.Label
        Me.btnCustomComments5 = New System.Windows.Forms.Button
        Me.btnCustomComments1 = New System.Windows.Forms.Button
        Me.btnCustomComments4 = New System.Windows.Forms.Button
        Me.btnCustomComments2 = New System.Windows.Forms.Button
        Me.btnCustomComments8 = New System.Windows.Forms.Button
        Me.btnCustomComments3 = New System.Windows.Forms.Button
        Me.btnCustomComments7 = New System.Windows.Forms.Button
        Me.btnCustomComments6 = New System.Windows.Forms.Button
        Me.btnPixelCustomClose = New System.Windows.Forms.Button
        Me.btnClosePixelCustomNote = New System.Windows.Forms.Button
        Me.txtPixelCustomNote = New System.Windows.Forms.TextBox
        Me.lblCustomMultiItems = New System.Windows.Forms.Label
        Me.btnKitchenCustomNote5 = New System.Windows.Forms.Button
        Me.btnKitchenComment = New System.Windows.Forms.Button
        Me.btnHotComment = New System.Windows.Forms.Button
        Me.btnBarComment = New System.Windows.Forms.Button
        Me.btnKitchenCustomNote8 = New System.Windows.Forms.Button
        Me.btnPizzaComment = New System.Windows.Forms.Button
        Me.btnKitchenCustomNote7 = New System.Windows.Forms.Button
        Me.btnKitchenCustomNote6 = New System.Windows.Forms.Button
        Me.lblCustomAmountProductDesc = New System.Windows.Forms.Label
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.lblFixedCustomAmount = New System.Windows.Forms.Label
        Me.btnProductNoteCustomAmount = New System.Windows.Forms.Button
        Me.txtCustomAmountDescript = New System.Windows.Forms.TextBox
        Me.txtCustomAmountValue = New System.Windows.Forms.TextBox
        Me.txtCustomAmountItemCode = New System.Windows.Forms.TextBox
        Me.lstBreakOptions = New System.Windows.Forms.ListBox
        Me.Label139 = New System.Windows.Forms.Label
        Me.btnCloseBkOpt = New System.Windows.Forms.Button
        Me.btnStartBreak = New System.Windows.Forms.Button
        Me.lstServicesChargeAmount = New System.Windows.Forms.ListBox
        Me.lstServicesChargeTp = New System.Windows.Forms.ListBox
        Me.lstServicesChargeNo = New System.Windows.Forms.ListBox
        Me.Label104 = New System.Windows.Forms.Label
        Me.lstServicesChargeDs = New System.Windows.Forms.ListBox
        Me.btnFixedAmntSrvChrg = New System.Windows.Forms.Button
        Me.btnSelectSrvChrg = New System.Windows.Forms.Button
        Me.btnCloseSrvChrg = New System.Windows.Forms.Button
        Me.Username = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Size = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Status = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TalkingTo = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Ext = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Tax = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ItemID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ItemSizeID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.StoreID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.StoreName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ItemCost = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.FreeShippingIncluded = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TaxPayment = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TaxIncluded = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.PriceMode = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ProductNote = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ItemType = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DescriptionWebSite = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ModType = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ModGrp = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ItemNumber = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ModQty = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.RowItemNo = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.GrpCodeId = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.GroupOfGroup = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.KeyOpt = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DetailModOfMod = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.RelModDocId = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.RelModModID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ItemIDPx = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ParentID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.AnswerID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.AnswerPrice = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ForcedAnswer = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ComboItemID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column1ComboItmType = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ComboMealGroupId = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ComboMealObject = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ComboMealInf1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column1ComboGroupItemDef = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Img = New System.Windows.Forms.DataGridViewImageColumn
        Me.RndDiscountID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.UserDef1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.tstbtnShowReference = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.tstbtnSendReference = New System.Windows.Forms.ToolStripButton
        Me.Label177 = New System.Windows.Forms.Label
        Me.Label179 = New System.Windows.Forms.Label
        Me.Label168 = New System.Windows.Forms.Label
        Me.Label91 = New System.Windows.Forms.Label
        Me.txtPhoneClient = New System.Windows.Forms.ComboBox
        Me.btnFindCustomer = New System.Windows.Forms.Button
        Me.btnClickDial = New System.Windows.Forms.Button
        Me.btnMenu24PhoneBook = New System.Windows.Forms.Button
        Me.btnFindCustNames = New System.Windows.Forms.Button
        Me.Label90 = New System.Windows.Forms.Label
        Me.txtClientName = New System.Windows.Forms.TextBox
        Me.btnClientProfile = New System.Windows.Forms.Button
        Me.btnCustomerInfo = New System.Windows.Forms.Button
        Me.Label83 = New System.Windows.Forms.Label
        Me.cmbIdAddress = New System.Windows.Forms.ComboBox
        Me.cmdSaveAddress = New System.Windows.Forms.Button
        Me.Label88 = New System.Windows.Forms.Label
        Me.cmbOrderType = New System.Windows.Forms.ComboBox
        Me.Label87 = New System.Windows.Forms.Label
        Me.ctCmbDeliveryZone = New System.Windows.Forms.ComboBox
        Me.ctCmbDeliveryZoneID = New System.Windows.Forms.ComboBox
        Me.cmbStores = New System.Windows.Forms.ComboBox
        Me.btnDialLocation = New System.Windows.Forms.Button
        Me.btnRefreshZones = New System.Windows.Forms.Button
        Me.cmbStoresId = New System.Windows.Forms.ComboBox
        Me.cmbStoreMerchantNo = New System.Windows.Forms.ComboBox
        Me.cmbStoreMerchantID = New System.Windows.Forms.ComboBox
        Me.cmbctCustomerProfileInf7StoreLicCde = New System.Windows.Forms.ComboBox
        Me.cmbStoreReadyTime = New System.Windows.Forms.ComboBox
        Me.cmbDeliveryZoneReadyTime = New System.Windows.Forms.ComboBox
        Me.PictureBox9 = New System.Windows.Forms.PictureBox
        Me.cmbComboProfileinf1OrderTpDlvryTp = New System.Windows.Forms.ComboBox
        Me.cmbComboProfileinf0OrdertpPymAthzd = New System.Windows.Forms.ComboBox
        Me.cmbctCustomerProfileInf5StoreLocNo = New System.Windows.Forms.ComboBox
        Me.cmbctCustomerProfileInf8StorePwdCe = New System.Windows.Forms.ComboBox
        Me.cmbctCustomerProfileInf4StorePH = New System.Windows.Forms.ComboBox
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label94 = New System.Windows.Forms.Label
        Me.cmbAddressClient = New System.Windows.Forms.ComboBox
        Me.btnUpDownAddr0 = New System.Windows.Forms.Button
        Me.btnUpDownAddr1 = New System.Windows.Forms.Button
        Me.txtAddressClient2 = New System.Windows.Forms.TextBox
        Me.txtCustomerProfileInf64Addr3 = New System.Windows.Forms.TextBox
        Me.Label95 = New System.Windows.Forms.Label
        Me.txtAddressNo = New System.Windows.Forms.TextBox
        Me.btnAddrIDBook = New System.Windows.Forms.Button
        Me.btnShowMapAddress = New System.Windows.Forms.Button
        Me.Label96 = New System.Windows.Forms.Label
        Me.cmbCityClient0 = New System.Windows.Forms.ComboBox
        Me.txtCustomerProfileInf59State = New System.Windows.Forms.TextBox
        Me.txtCustomerProfileInf58ZpCd = New System.Windows.Forms.TextBox
        Me.Label98 = New System.Windows.Forms.Label
        Me.cmbCustomerType = New System.Windows.Forms.ComboBox
        Me.chkUseTaxID = New System.Windows.Forms.CheckBox
        Me.Label170 = New System.Windows.Forms.Label
        Me.txtClientExtension = New System.Windows.Forms.TextBox
        Me.txtDepartmentClient = New System.Windows.Forms.TextBox
        Me.lblCustomerUpdated = New System.Windows.Forms.Label
        Me.dtpCustomerUpdated = New System.Windows.Forms.DateTimePicker
        Me.dtpDateCustomer1 = New System.Windows.Forms.DateTimePicker
        Me.btnMenu34PixelSalesType = New System.Windows.Forms.Button
        Me.lblSalesNcfTypePixel = New System.Windows.Forms.Label
        Me.cmdEnabledSMS = New System.Windows.Forms.Button
        Me.cmdLoadTaxBox = New System.Windows.Forms.Button
        Me.btnChangeFor = New System.Windows.Forms.Button
        Me.lblNoteLabel = New System.Windows.Forms.Label
        Me.tlpUtility = New System.Windows.Forms.TableLayoutPanel
        Me.Label20 = New System.Windows.Forms.Label
        Me.btnCloseMicrosPayment = New System.Windows.Forms.Button
        Me.TimTimer = New System.Windows.Forms.Timer(Me.components)
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.TimerEcri = New System.Windows.Forms.Timer(Me.components)
        Me.TimerMarquee = New System.Windows.Forms.Timer(Me.components)
        Me.TimerMunchClt = New System.Windows.Forms.Timer(Me.components)
        Me.TimerGoogleComplete = New System.Windows.Forms.Timer(Me.components)
        Me.vTextBoxASMemberID = New System.Windows.Forms.TextBox
        Me.vTextBoxMemberLastTokenNo = New System.Windows.Forms.TextBox
        Me.Panel12Lines.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.Panel13.SuspendLayout()
        Me.PanelIncomingCall.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.Panel16.SuspendLayout()
        Me.PanelCampaign.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.tlpQueueOffLine.SuspendLayout()
        Me.Panel14.SuspendLayout()
        Me.TableLayoutPanel7.SuspendLayout()
        Me.Panel108.SuspendLayout()
        Me.tlpBreakTime.SuspendLayout()
        Me.Panel17.SuspendLayout()
        Me.TableLayoutPanel8.SuspendLayout()
        Me.Panel93.SuspendLayout()
        Me.tlpWrapTime.SuspendLayout()
        Me.Panel18.SuspendLayout()
        Me.TableLayoutPanel9.SuspendLayout()
        Me.Panel115.SuspendLayout()
        Me.tlpBirdday.SuspendLayout()
        Me.Panel19.SuspendLayout()
        Me.TableLayoutPanel6.SuspendLayout()
        Me.Panel91.SuspendLayout()
        Me.tlpContactPhone.SuspendLayout()
        Me.Panel20.SuspendLayout()
        Me.Panel95.SuspendLayout()
        Me.TableLayoutPanel48.SuspendLayout()
        Me.tpMoreFields.SuspendLayout()
        Me.Panel21.SuspendLayout()
        Me.tlpCallDispositions.SuspendLayout()
        Me.Panel23.SuspendLayout()
        Me.Panel24.SuspendLayout()
        Me.Panel94.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.Panel25.SuspendLayout()
        Me.tbpMicSound.SuspendLayout()
        Me.Panel27.SuspendLayout()
        Me.Panel28.SuspendLayout()
        Me.tlpSetNewLabel.SuspendLayout()
        Me.Panel31.SuspendLayout()
        Me.Panel32.SuspendLayout()
        Me.Panel110.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.Panel8Promotions.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.GroupBoxBasePromo.SuspendLayout()
        Me.Panel56.SuspendLayout()
        Me.Panel26.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.PanelOdetails.SuspendLayout()
        Me.ctToolBarImport.SuspendLayout()
        Me.Panel36.SuspendLayout()
        Me.GroupBox16.SuspendLayout()
        Me.PanelData.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.ToolStrip5.SuspendLayout()
        Me.GroupBoxMenuProduct.SuspendLayout()
        Me.PanelTabGral4_5.SuspendLayout()
        Me.ctToolBarGral3MenuCategory.SuspendLayout()
        Me.Panel35.SuspendLayout()
        Me.PanelButon1.SuspendLayout()
        Me.PanelFooter.SuspendLayout()
        Me.GroupBox27.SuspendLayout()
        Me.Panel29.SuspendLayout()
        Me.PanelMenu.SuspendLayout()
        Me.PanelButon2.SuspendLayout()
        Me.grpCtFrame24FC.SuspendLayout()
        Me.Panel53.SuspendLayout()
        Me.Panel37.SuspendLayout()
        Me.Panel47.SuspendLayout()
        Me.ToolStrip9.SuspendLayout()
        Me.ToolStrip10.SuspendLayout()
        Me.Panel48.SuspendLayout()
        Me.ToolStrip11.SuspendLayout()
        Me.Panel49.SuspendLayout()
        Me.Panel52.SuspendLayout()
        Me.Panel50.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.GroupBox20.SuspendLayout()
        Me.Panel34.SuspendLayout()
        Me.GroupBox21.SuspendLayout()
        Me.GroupBox18.SuspendLayout()
        Me.ToolStrip7.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.grpboxSearcFilter.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.Panel22.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        Me.ToolStrip3.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.TabPage15.SuspendLayout()
        Me.ToolStrip.SuspendLayout()
        Me.ToolStripContainer.BottomToolStripPanel.SuspendLayout()
        Me.ToolStripContainer.ContentPanel.SuspendLayout()
        Me.ToolStripContainer.SuspendLayout()
        Me.StatusStrip.SuspendLayout()
        Me.tstoptPeymentType.SuspendLayout()
        Me.tlpPanelPhoto.SuspendLayout()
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
        Me.Panel111.SuspendLayout()
        Me.ToolStrip6.SuspendLayout()
        Me.tlpFN10PaymentMethod.SuspendLayout()
        Me.Panel39.SuspendLayout()
        Me.TableLayoutPanel13.SuspendLayout()
        Me.Panel117.SuspendLayout()
        Me.tlpFN11DiscountList.SuspendLayout()
        Me.Panel40.SuspendLayout()
        Me.TableLayoutPanel15.SuspendLayout()
        Me.TableLayoutPanel14.SuspendLayout()
        Me.Panel116.SuspendLayout()
        Me.tlpFN12ChangeProductPrice.SuspendLayout()
        Me.Panel41.SuspendLayout()
        Me.TableLayoutPanel17.SuspendLayout()
        Me.TableLayoutPanel16.SuspendLayout()
        Me.Panel97.SuspendLayout()
        Me.tlpFN14LastOrderRef.SuspendLayout()
        Me.Panel42.SuspendLayout()
        Me.TableLayoutPanel11.SuspendLayout()
        Me.Panel98.SuspendLayout()
        Me.tlpFN6ModifiersGrid.SuspendLayout()
        Me.Panel43.SuspendLayout()
        Me.TableLayoutPanel19.SuspendLayout()
        Me.tlpFN4POSResponse.SuspendLayout()
        Me.TableLayoutPanel45.SuspendLayout()
        Me.Panel44.SuspendLayout()
        Me.TableLayoutPanel22.SuspendLayout()
        Me.TableLayoutPanel21.SuspendLayout()
        Me.Panel86.SuspendLayout()
        Me.tlpFN6LastOrderInfo.SuspendLayout()
        Me.TableLayoutPanel23.SuspendLayout()
        Me.Panel45.SuspendLayout()
        Me.TableLayoutPanel20.SuspendLayout()
        Me.Panel84.SuspendLayout()
        Me.tlpFN9ProductNotes.SuspendLayout()
        Me.TableLayoutPanel40.SuspendLayout()
        Me.Panel73.SuspendLayout()
        Me.TableLayoutPanel41.SuspendLayout()
        Me.Panel74.SuspendLayout()
        Me.Panel83.SuspendLayout()
        Me.tlpFN17OutofSales.SuspendLayout()
        Me.Panel51.SuspendLayout()
        Me.TableLayoutPanel27.SuspendLayout()
        Me.TableLayoutPanel25.SuspendLayout()
        Me.TableLayoutPanel26.SuspendLayout()
        Me.Panel101.SuspendLayout()
        Me.tlpFramePayment.SuspendLayout()
        Me.Panel54.SuspendLayout()
        Me.tlpPanelECRiWaitResponse.SuspendLayout()
        Me.TableLayoutPanel31.SuspendLayout()
        Me.Panel104.SuspendLayout()
        Me.tlpFN6ModifiersGrid3.SuspendLayout()
        Me.Panel55.SuspendLayout()
        Me.TableLayoutPanel28.SuspendLayout()
        Me.tlpFN15PhoneBook.SuspendLayout()
        Me.Panel57.SuspendLayout()
        Me.Panel58.SuspendLayout()
        Me.TableLayoutPanel30.SuspendLayout()
        Me.Panel99.SuspendLayout()
        Me.tlpFN19PanelPassword.SuspendLayout()
        Me.Panel59.SuspendLayout()
        CType(Me.SliderSpkVol, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SliderMicVol, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdGrdIncomingCall, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBarRecording, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbBalanceRec, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBarPlayback, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbBalancePlayB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.vsuao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbMicphone, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgPictOffers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdShoppingCar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtQtyPizza, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdMyOrders, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdCallList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgrdQueueCalls, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pictContactImg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdItemsMod4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdItemsMod0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdItemsMod2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdItemsMod3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdItemsMod1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvctListActivities1, System.ComponentModel.ISupportInitialize).BeginInit()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart15()
        Me.tlayoutPromoPhoneMenu.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 322.0!))
        Me.tlayoutPromoPhoneMenu.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlayoutPromoPhoneMenu.Size = New System.Drawing.Size(977, 684)
        Me.tlayoutPromoPhoneMenu.TabIndex = 0
        '
        'TLayoutPhoneClient
        '
        Me.TLayoutPhoneClient.ColumnCount = 2
        Me.TLayoutPhoneClient.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 322.0!))
        Me.TLayoutPhoneClient.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TLayoutPhoneClient.Controls.Add(Me.PanelScreenBase, 0, 0)
        Me.TLayoutPhoneClient.Controls.Add(Me.TabControl3, 1, 0)
        Me.TLayoutPhoneClient.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TLayoutPhoneClient.Location = New System.Drawing.Point(3, 3)
        Me.TLayoutPhoneClient.Name = "TLayoutPhoneClient"
        Me.TLayoutPhoneClient.RowCount = 1
        Me.TLayoutPhoneClient.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TLayoutPhoneClient.Size = New System.Drawing.Size(971, 316)
        Me.TLayoutPhoneClient.TabIndex = 0
        '
        'PanelScreenBase
        '
        Me.PanelScreenBase.Controls.Add(Me.PictureBox3)
        Me.PanelScreenBase.Controls.Add(Me.Panel2)
        Me.PanelScreenBase.Controls.Add(Me.PictureBox2)
        Me.PanelScreenBase.Controls.Add(Me.PanelScreen)
        Me.PanelScreenBase.Controls.Add(Me.PictureBox1)
        Me.PanelScreenBase.Controls.Add(Me.PanelCampaign)
        Me.PanelScreenBase.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelScreenBase.Location = New System.Drawing.Point(3, 3)
        Me.PanelScreenBase.Name = "PanelScreenBase"
        Me.PanelScreenBase.Size = New System.Drawing.Size(316, 310)
        Me.PanelScreenBase.TabIndex = 0
        Me.PanelScreen.Controls.Add(Me.lblMicSel)
        '
        'TabControl3
        '
        Me.TabControl3.Controls.Add(Me.TabPage16)
        Me.TabControl3.Controls.Add(Me.TabPage17)
        Me.TabControl3.Controls.Add(Me.TabPage18)
        Me.TabControl3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl3.Location = New System.Drawing.Point(325, 3)
        Me.TabControl3.Name = "TabControl3"
        Me.TabControl3.SelectedIndex = 0
        Me.TabControl3.Size = New System.Drawing.Size(643, 310)
        Me.TabControl3.TabIndex = 1
        '
        'TabPage16
        '
        Me.TabPage16.Controls.Add(Me.PanelClientInfo)
        Me.TabPage16.Location = New System.Drawing.Point(4, 22)
        Me.TabPage16.Name = "TabPage16"
        Me.TabPage16.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage16.Size = New System.Drawing.Size(635, 284)
        Me.TabPage16.TabIndex = 0
        Me.TabPage16.Text = "Customer"
        Me.TabPage16.UseVisualStyleBackColor = True
        '
        'PanelClientInfo
        '
        Me.PanelClientInfo.Controls.Add(Me.GroupBox24)
        Me.PanelClientInfo.Controls.Add(Me.Label91)
        Me.PanelClientInfo.Controls.Add(Me.txtPhoneClient)
        Me.PanelClientInfo.Controls.Add(Me.btnFindCustomer)
        Me.PanelClientInfo.Controls.Add(Me.btnClickDial)
        Me.PanelClientInfo.Controls.Add(Me.btnMenu24PhoneBook)
        Me.PanelClientInfo.Controls.Add(Me.btnFindCustNames)
        Me.PanelClientInfo.Controls.Add(Me.Label90)
        Me.PanelClientInfo.Controls.Add(Me.txtClientName)
        Me.PanelClientInfo.Controls.Add(Me.btnClientProfile)
        Me.PanelClientInfo.Controls.Add(Me.btnCustomerInfo)
        Me.PanelClientInfo.Controls.Add(Me.Label83)
        Me.PanelClientInfo.Controls.Add(Me.cmbIdAddress)
        Me.PanelClientInfo.Controls.Add(Me.cmdSaveAddress)
        Me.PanelClientInfo.Controls.Add(Me.Label88)
        Me.PanelClientInfo.Controls.Add(Me.cmbOrderType)
        Me.PanelClientInfo.Controls.Add(Me.Label87)
        Me.PanelClientInfo.Controls.Add(Me.ctCmbDeliveryZone)
        Me.PanelClientInfo.Controls.Add(Me.ctCmbDeliveryZoneID)
        Me.PanelClientInfo.Controls.Add(Me.GroupBox19)
        Me.PanelClientInfo.Controls.Add(Me.PictureBox9)
        Me.PanelClientInfo.Controls.Add(Me.Panel33)
        Me.PanelClientInfo.Controls.Add(Me.tabAddressInfo)
        Me.PanelClientInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelClientInfo.Location = New System.Drawing.Point(3, 3)
        Me.PanelClientInfo.Name = "PanelClientInfo"
        Me.PanelClientInfo.Size = New System.Drawing.Size(629, 278)
        Me.PanelClientInfo.TabIndex = 0
        '
        'GroupBox24
        '
        Me.GroupBox24.Controls.Add(Me.ToolStrip1)
        Me.GroupBox24.Controls.Add(Me.tstoptPeymentType)
        Me.GroupBox24.Controls.Add(Me.Label177)
        Me.GroupBox24.Controls.Add(Me.Label179)
        Me.GroupBox24.Controls.Add(Me.Label168)
        Me.GroupBox24.Location = New System.Drawing.Point(3, 0)
        Me.GroupBox24.Name = "GroupBox24"
        Me.GroupBox24.Size = New System.Drawing.Size(623, 70)
        Me.GroupBox24.TabIndex = 0
        Me.GroupBox24.TabStop = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tstbtnShowReference, Me.ToolStripSeparator8, Me.tstbtnSendReference})
        Me.ToolStrip1.Location = New System.Drawing.Point(3, 8)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(466, 25)
        Me.ToolStrip1.TabIndex = 0
        '
        'tstbtnShowReference
        '
        Me.tstbtnShowReference.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tstbtnShowReference.Name = "tstbtnShowReference"
        Me.tstbtnShowReference.Size = New System.Drawing.Size(93, 22)
        Me.tstbtnShowReference.Text = "Show Reference"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 25)
        '
        'tstbtnSendReference
        '
        Me.tstbtnSendReference.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tstbtnSendReference.Name = "tstbtnSendReference"
        Me.tstbtnSendReference.Size = New System.Drawing.Size(91, 22)
        Me.tstbtnSendReference.Text = "Send Reference"
        '
        'Label177
        '
        Me.Label177.AutoSize = True
        Me.Label177.Location = New System.Drawing.Point(480, 14)
        Me.Label177.Name = "Label177"
        Me.Label177.Size = New System.Drawing.Size(0, 13)
        Me.Label177.TabIndex = 2
        '
        'Label179
        '
        Me.Label179.AutoSize = True
        Me.Label179.Location = New System.Drawing.Point(480, 32)
        Me.Label179.Name = "Label179"
        Me.Label179.Size = New System.Drawing.Size(0, 13)
        Me.Label179.TabIndex = 3
        '
        'Label168
        '
        Me.Label168.AutoSize = True
        Me.Label168.Location = New System.Drawing.Point(480, 50)
        Me.Label168.Name = "Label168"
        Me.Label168.Size = New System.Drawing.Size(0, 13)
        Me.Label168.TabIndex = 4
        '
        'Label91
        '
        Me.Label91.AutoSize = True
        Me.Label91.Location = New System.Drawing.Point(3, 73)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(41, 13)
        Me.Label91.TabIndex = 1
        Me.Label91.Text = "Phone:"
        '
        'txtPhoneClient
        '
        Me.txtPhoneClient.FormattingEnabled = True
        Me.txtPhoneClient.Location = New System.Drawing.Point(3, 88)
        Me.txtPhoneClient.Name = "txtPhoneClient"
        Me.txtPhoneClient.Size = New System.Drawing.Size(176, 21)
        Me.txtPhoneClient.TabIndex = 2
        '
        'btnFindCustomer
        '
        Me.btnFindCustomer.Location = New System.Drawing.Point(182, 87)
        Me.btnFindCustomer.Name = "btnFindCustomer"
        Me.btnFindCustomer.Size = New System.Drawing.Size(44, 23)
        Me.btnFindCustomer.TabIndex = 3
        Me.btnFindCustomer.Text = "Find"
        Me.btnFindCustomer.UseVisualStyleBackColor = True
        '
        'btnClickDial
        '
        Me.btnClickDial.Location = New System.Drawing.Point(228, 87)
        Me.btnClickDial.Name = "btnClickDial"
        Me.btnClickDial.Size = New System.Drawing.Size(44, 23)
        Me.btnClickDial.TabIndex = 4
        Me.btnClickDial.Text = "Dial"
        Me.btnClickDial.UseVisualStyleBackColor = True
        '
        'btnMenu24PhoneBook
        '
        Me.btnMenu24PhoneBook.Location = New System.Drawing.Point(274, 87)
        Me.btnMenu24PhoneBook.Name = "btnMenu24PhoneBook"
        Me.btnMenu24PhoneBook.Size = New System.Drawing.Size(44, 23)
        Me.btnMenu24PhoneBook.TabIndex = 5
        Me.btnMenu24PhoneBook.Text = "Book"
        Me.btnMenu24PhoneBook.UseVisualStyleBackColor = True
        '
        'btnFindCustNames
        '
        Me.btnFindCustNames.Location = New System.Drawing.Point(320, 87)
        Me.btnFindCustNames.Name = "btnFindCustNames"
        Me.btnFindCustNames.Size = New System.Drawing.Size(44, 23)
        Me.btnFindCustNames.TabIndex = 6
        Me.btnFindCustNames.Text = "Names"
        Me.btnFindCustNames.UseVisualStyleBackColor = True
        '
        'Label90
        '
        Me.Label90.AutoSize = True
        Me.Label90.Location = New System.Drawing.Point(3, 112)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(38, 13)
        Me.Label90.TabIndex = 7
        Me.Label90.Text = "Name:"
        '
        'txtClientName
        '
        Me.txtClientName.Location = New System.Drawing.Point(3, 127)
        Me.txtClientName.Name = "txtClientName"
        Me.txtClientName.Size = New System.Drawing.Size(269, 20)
        Me.txtClientName.TabIndex = 8
        '
        'btnClientProfile
        '
        Me.btnClientProfile.Location = New System.Drawing.Point(274, 126)
        Me.btnClientProfile.Name = "btnClientProfile"
        Me.btnClientProfile.Size = New System.Drawing.Size(44, 22)
        Me.btnClientProfile.TabIndex = 9
        Me.btnClientProfile.Text = "Profile"
        Me.btnClientProfile.UseVisualStyleBackColor = True
        '
        'btnCustomerInfo
        '
        Me.btnCustomerInfo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnCustomerInfo.Location = New System.Drawing.Point(320, 126)
        Me.btnCustomerInfo.Name = "btnCustomerInfo"
        Me.btnCustomerInfo.Size = New System.Drawing.Size(44, 22)
        Me.btnCustomerInfo.TabIndex = 10
        Me.btnCustomerInfo.Text = "Info"
        Me.btnCustomerInfo.UseVisualStyleBackColor = True
        '
        'Label83
        '
        Me.Label83.AutoSize = True
        Me.Label83.Location = New System.Drawing.Point(3, 151)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(62, 13)
        Me.Label83.TabIndex = 11
        Me.Label83.Text = "Address ID:"
        '
        'cmbIdAddress
        '
        Me.cmbIdAddress.FormattingEnabled = True
        Me.cmbIdAddress.Location = New System.Drawing.Point(3, 166)
        Me.cmbIdAddress.Name = "cmbIdAddress"
        Me.cmbIdAddress.Size = New System.Drawing.Size(100, 21)
        Me.cmbIdAddress.TabIndex = 12
        '
        'cmdSaveAddress
        '
        Me.cmdSaveAddress.Location = New System.Drawing.Point(106, 165)
        Me.cmdSaveAddress.Name = "cmdSaveAddress"
        Me.cmdSaveAddress.Size = New System.Drawing.Size(90, 23)
        Me.cmdSaveAddress.TabIndex = 13
        Me.cmdSaveAddress.Text = "Save Address"
        Me.cmdSaveAddress.UseVisualStyleBackColor = True
        '
        'Label88
        '
        Me.Label88.AutoSize = True
        Me.Label88.Location = New System.Drawing.Point(200, 151)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(63, 13)
        Me.Label88.TabIndex = 14
        Me.Label88.Text = "Order Type:"
        '
        'cmbOrderType
        '
        Me.cmbOrderType.FormattingEnabled = True
        Me.cmbOrderType.Location = New System.Drawing.Point(200, 166)
        Me.cmbOrderType.Name = "cmbOrderType"
        Me.cmbOrderType.Size = New System.Drawing.Size(164, 21)
        Me.cmbOrderType.TabIndex = 15
        '
        'Label87
        '
        Me.Label87.AutoSize = True
        Me.Label87.Location = New System.Drawing.Point(3, 190)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(77, 13)
        Me.Label87.TabIndex = 16
        Me.Label87.Text = "Delivery Zone:"
        '
        'ctCmbDeliveryZone
        '
        Me.ctCmbDeliveryZone.FormattingEnabled = True
        Me.ctCmbDeliveryZone.Location = New System.Drawing.Point(3, 205)
        Me.ctCmbDeliveryZone.Name = "ctCmbDeliveryZone"
        Me.ctCmbDeliveryZone.Size = New System.Drawing.Size(193, 21)
        Me.ctCmbDeliveryZone.TabIndex = 17
        '
        'ctCmbDeliveryZoneID
        '
        Me.ctCmbDeliveryZoneID.FormattingEnabled = True
        Me.ctCmbDeliveryZoneID.Location = New System.Drawing.Point(3, 205)
        Me.ctCmbDeliveryZoneID.Name = "ctCmbDeliveryZoneID"
        Me.ctCmbDeliveryZoneID.Size = New System.Drawing.Size(193, 21)
        Me.ctCmbDeliveryZoneID.TabIndex = 18
        Me.ctCmbDeliveryZoneID.Visible = False
        '
        'GroupBox19
        '
        Me.GroupBox19.Controls.Add(Me.cmbStores)
        Me.GroupBox19.Controls.Add(Me.btnDialLocation)
        Me.GroupBox19.Controls.Add(Me.btnRefreshZones)
        Me.GroupBox19.Controls.Add(Me.cmbStoresId)
        Me.GroupBox19.Controls.Add(Me.cmbStoreMerchantNo)
        Me.GroupBox19.Controls.Add(Me.cmbStoreMerchantID)
        Me.GroupBox19.Controls.Add(Me.cmbctCustomerProfileInf7StoreLicCde)
        Me.GroupBox19.Controls.Add(Me.cmbStoreReadyTime)
        Me.GroupBox19.Controls.Add(Me.cmbDeliveryZoneReadyTime)
        Me.GroupBox19.Location = New System.Drawing.Point(200, 190)
        Me.GroupBox19.Name = "GroupBox19"
        Me.GroupBox19.Size = New System.Drawing.Size(164, 75)
        Me.GroupBox19.TabIndex = 19
        Me.GroupBox19.TabStop = False
        Me.GroupBox19.Text = "Store"
        '
        'cmbStores
        '
        Me.cmbStores.FormattingEnabled = True
        Me.cmbStores.Location = New System.Drawing.Point(6, 17)
        Me.cmbStores.Name = "cmbStores"
        Me.cmbStores.Size = New System.Drawing.Size(152, 21)
        Me.cmbStores.TabIndex = 0
        '
        'btnDialLocation
        '
        Me.btnDialLocation.Location = New System.Drawing.Point(6, 43)
        Me.btnDialLocation.Name = "btnDialLocation"
        Me.btnDialLocation.Size = New System.Drawing.Size(74, 23)
        Me.btnDialLocation.TabIndex = 1
        Me.btnDialLocation.Text = "Dial"
        Me.btnDialLocation.UseVisualStyleBackColor = True
        '
        'btnRefreshZones
        '
        Me.btnRefreshZones.Location = New System.Drawing.Point(82, 43)
        Me.btnRefreshZones.Name = "btnRefreshZones"
        Me.btnRefreshZones.Size = New System.Drawing.Size(76, 23)
        Me.btnRefreshZones.TabIndex = 2
        Me.btnRefreshZones.Text = "Zones"
        Me.btnRefreshZones.UseVisualStyleBackColor = True
        '
        'cmbStoresId
        '
        Me.cmbStoresId.FormattingEnabled = True
        Me.cmbStoresId.Location = New System.Drawing.Point(6, 17)
        Me.cmbStoresId.Name = "cmbStoresId"
        Me.cmbStoresId.Size = New System.Drawing.Size(152, 21)
        Me.cmbStoresId.TabIndex = 3
        Me.cmbStoresId.Visible = False
        '
        'cmbStoreMerchantNo
        '
        Me.cmbStoreMerchantNo.FormattingEnabled = True
        Me.cmbStoreMerchantNo.Location = New System.Drawing.Point(6, 17)
        Me.cmbStoreMerchantNo.Name = "cmbStoreMerchantNo"
        Me.cmbStoreMerchantNo.Size = New System.Drawing.Size(152, 21)
        Me.cmbStoreMerchantNo.TabIndex = 4
        Me.cmbStoreMerchantNo.Visible = False
        '
        'cmbStoreMerchantID
        '
        Me.cmbStoreMerchantID.FormattingEnabled = True
        Me.cmbStoreMerchantID.Location = New System.Drawing.Point(6, 17)
        Me.cmbStoreMerchantID.Name = "cmbStoreMerchantID"
        Me.cmbStoreMerchantID.Size = New System.Drawing.Size(152, 21)
        Me.cmbStoreMerchantID.TabIndex = 5
        Me.cmbStoreMerchantID.Visible = False
        '
        'cmbctCustomerProfileInf7StoreLicCde
        '
        Me.cmbctCustomerProfileInf7StoreLicCde.FormattingEnabled = True
        Me.cmbctCustomerProfileInf7StoreLicCde.Location = New System.Drawing.Point(6, 17)
        Me.cmbctCustomerProfileInf7StoreLicCde.Name = "cmbctCustomerProfileInf7StoreLicCde"
        Me.cmbctCustomerProfileInf7StoreLicCde.Size = New System.Drawing.Size(152, 21)
        Me.cmbctCustomerProfileInf7StoreLicCde.TabIndex = 6
        Me.cmbctCustomerProfileInf7StoreLicCde.Visible = False
        '
        'cmbStoreReadyTime
        '
        Me.cmbStoreReadyTime.FormattingEnabled = True
        Me.cmbStoreReadyTime.Location = New System.Drawing.Point(6, 17)
        Me.cmbStoreReadyTime.Name = "cmbStoreReadyTime"
        Me.cmbStoreReadyTime.Size = New System.Drawing.Size(152, 21)
        Me.cmbStoreReadyTime.TabIndex = 7
        Me.cmbStoreReadyTime.Visible = False
        '
        'cmbDeliveryZoneReadyTime
        '
        Me.cmbDeliveryZoneReadyTime.FormattingEnabled = True
        Me.cmbDeliveryZoneReadyTime.Location = New System.Drawing.Point(6, 17)
        Me.cmbDeliveryZoneReadyTime.Name = "cmbDeliveryZoneReadyTime"
        Me.cmbDeliveryZoneReadyTime.Size = New System.Drawing.Size(152, 21)
        Me.cmbDeliveryZoneReadyTime.TabIndex = 8
        Me.cmbDeliveryZoneReadyTime.Visible = False
        '
        'PictureBox9
        '
        Me.PictureBox9.Location = New System.Drawing.Point(3, 229)
        Me.PictureBox9.Name = "PictureBox9"
        Me.PictureBox9.Size = New System.Drawing.Size(193, 4)
        Me.PictureBox9.TabIndex = 20
        Me.PictureBox9.TabStop = False
        '
        'Panel33
        '
        Me.Panel33.Controls.Add(Me.cmbComboProfileinf1OrderTpDlvryTp)
        Me.Panel33.Controls.Add(Me.cmbComboProfileinf0OrdertpPymAthzd)
        Me.Panel33.Controls.Add(Me.cmbctCustomerProfileInf5StoreLocNo)
        Me.Panel33.Controls.Add(Me.cmbctCustomerProfileInf8StorePwdCe)
        Me.Panel33.Controls.Add(Me.cmbctCustomerProfileInf4StorePH)
        Me.Panel33.Controls.Add(Me.Label30)
        Me.Panel33.Location = New System.Drawing.Point(3, 234)
        Me.Panel33.Name = "Panel33"
        Me.Panel33.Size = New System.Drawing.Size(193, 44)
        Me.Panel33.TabIndex = 21
        Me.Panel33.Visible = False
        '
        'cmbComboProfileinf1OrderTpDlvryTp
        '
        Me.cmbComboProfileinf1OrderTpDlvryTp.FormattingEnabled = True
        Me.cmbComboProfileinf1OrderTpDlvryTp.Location = New System.Drawing.Point(0, 0)
        Me.cmbComboProfileinf1OrderTpDlvryTp.Name = "cmbComboProfileinf1OrderTpDlvryTp"
        Me.cmbComboProfileinf1OrderTpDlvryTp.Size = New System.Drawing.Size(60, 21)
        Me.cmbComboProfileinf1OrderTpDlvryTp.TabIndex = 0
        '
        'cmbComboProfileinf0OrdertpPymAthzd
        '
        Me.cmbComboProfileinf0OrdertpPymAthzd.FormattingEnabled = True
        Me.cmbComboProfileinf0OrdertpPymAthzd.Location = New System.Drawing.Point(64, 0)
        Me.cmbComboProfileinf0OrdertpPymAthzd.Name = "cmbComboProfileinf0OrdertpPymAthzd"
        Me.cmbComboProfileinf0OrdertpPymAthzd.Size = New System.Drawing.Size(60, 21)
        Me.cmbComboProfileinf0OrdertpPymAthzd.TabIndex = 1
        '
        'cmbctCustomerProfileInf5StoreLocNo
        '
        Me.cmbctCustomerProfileInf5StoreLocNo.FormattingEnabled = True
        Me.cmbctCustomerProfileInf5StoreLocNo.Location = New System.Drawing.Point(128, 0)
        Me.cmbctCustomerProfileInf5StoreLocNo.Name = "cmbctCustomerProfileInf5StoreLocNo"
        Me.cmbctCustomerProfileInf5StoreLocNo.Size = New System.Drawing.Size(60, 21)
        Me.cmbctCustomerProfileInf5StoreLocNo.TabIndex = 2
        '
        'cmbctCustomerProfileInf8StorePwdCe
        '
        Me.cmbctCustomerProfileInf8StorePwdCe.FormattingEnabled = True
        Me.cmbctCustomerProfileInf8StorePwdCe.Location = New System.Drawing.Point(0, 23)
        Me.cmbctCustomerProfileInf8StorePwdCe.Name = "cmbctCustomerProfileInf8StorePwdCe"
        Me.cmbctCustomerProfileInf8StorePwdCe.Size = New System.Drawing.Size(60, 21)
        Me.cmbctCustomerProfileInf8StorePwdCe.TabIndex = 3
        '
        'cmbctCustomerProfileInf4StorePH
        '
        Me.cmbctCustomerProfileInf4StorePH.FormattingEnabled = True
        Me.cmbctCustomerProfileInf4StorePH.Location = New System.Drawing.Point(64, 23)
        Me.cmbctCustomerProfileInf4StorePH.Name = "cmbctCustomerProfileInf4StorePH"
        Me.cmbctCustomerProfileInf4StorePH.Size = New System.Drawing.Size(60, 21)
        Me.cmbctCustomerProfileInf4StorePH.TabIndex = 4
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(128, 27)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(0, 13)
        Me.Label30.TabIndex = 5
        '
        'tabAddressInfo
        '
        Me.tabAddressInfo.Controls.Add(Me.TabPage4)
        Me.tabAddressInfo.Controls.Add(Me.TabPage8)
        Me.tabAddressInfo.Location = New System.Drawing.Point(368, 73)
        Me.tabAddressInfo.Name = "tabAddressInfo"
        Me.tabAddressInfo.SelectedIndex = 0
        Me.tabAddressInfo.Size = New System.Drawing.Size(258, 202)
        Me.tabAddressInfo.TabIndex = 22
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.GroupBox22)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(250, 176)
        Me.TabPage4.TabIndex = 0
        Me.TabPage4.Text = "Address"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'GroupBox22
        '
        Me.GroupBox22.Controls.Add(Me.Label94)
        Me.GroupBox22.Controls.Add(Me.cmbAddressClient)
        Me.GroupBox22.Controls.Add(Me.btnUpDownAddr0)
        Me.GroupBox22.Controls.Add(Me.btnUpDownAddr1)
        Me.GroupBox22.Controls.Add(Me.txtAddressClient2)
        Me.GroupBox22.Controls.Add(Me.txtCustomerProfileInf64Addr3)
        Me.GroupBox22.Controls.Add(Me.Label95)
        Me.GroupBox22.Controls.Add(Me.txtAddressNo)
        Me.GroupBox22.Controls.Add(Me.btnAddrIDBook)
        Me.GroupBox22.Controls.Add(Me.btnShowMapAddress)
        Me.GroupBox22.Controls.Add(Me.Label96)
        Me.GroupBox22.Controls.Add(Me.cmbCityClient0)
        Me.GroupBox22.Controls.Add(Me.txtCustomerProfileInf59State)
        Me.GroupBox22.Controls.Add(Me.txtCustomerProfileInf58ZpCd)
        Me.GroupBox22.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox22.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox22.Name = "GroupBox22"
        Me.GroupBox22.Size = New System.Drawing.Size(244, 170)
        Me.GroupBox22.TabIndex = 0
        Me.GroupBox22.TabStop = False
        '
        'Label94
        '
        Me.Label94.AutoSize = True
        Me.Label94.Location = New System.Drawing.Point(6, 13)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(48, 13)
        Me.Label94.TabIndex = 0
        Me.Label94.Text = "Address:"
        '
        'cmbAddressClient
        '
        Me.cmbAddressClient.FormattingEnabled = True
        Me.cmbAddressClient.Location = New System.Drawing.Point(6, 27)
        Me.cmbAddressClient.Name = "cmbAddressClient"
        Me.cmbAddressClient.Size = New System.Drawing.Size(186, 21)
        Me.cmbAddressClient.TabIndex = 1
        '
        'btnUpDownAddr0
        '
        Me.btnUpDownAddr0.Location = New System.Drawing.Point(194, 26)
        Me.btnUpDownAddr0.Name = "btnUpDownAddr0"
        Me.btnUpDownAddr0.Size = New System.Drawing.Size(22, 23)
        Me.btnUpDownAddr0.TabIndex = 2
        Me.btnUpDownAddr0.Text = "^"
        Me.btnUpDownAddr0.UseVisualStyleBackColor = True
        '
        'btnUpDownAddr1
        '
        Me.btnUpDownAddr1.Location = New System.Drawing.Point(217, 26)
        Me.btnUpDownAddr1.Name = "btnUpDownAddr1"
        Me.btnUpDownAddr1.Size = New System.Drawing.Size(22, 23)
        Me.btnUpDownAddr1.TabIndex = 3
        Me.btnUpDownAddr1.Text = "v"
        Me.btnUpDownAddr1.UseVisualStyleBackColor = True
        '
        'txtAddressClient2
        '
        Me.txtAddressClient2.Location = New System.Drawing.Point(6, 50)
        Me.txtAddressClient2.Name = "txtAddressClient2"
        Me.txtAddressClient2.Size = New System.Drawing.Size(233, 20)
        Me.txtAddressClient2.TabIndex = 4
        '
        'txtCustomerProfileInf64Addr3
        '
        Me.txtCustomerProfileInf64Addr3.Location = New System.Drawing.Point(6, 72)
        Me.txtCustomerProfileInf64Addr3.Name = "txtCustomerProfileInf64Addr3"
        Me.txtCustomerProfileInf64Addr3.Size = New System.Drawing.Size(233, 20)
        Me.txtCustomerProfileInf64Addr3.TabIndex = 5
        '
        'Label95
        '
        Me.Label95.AutoSize = True
        Me.Label95.Location = New System.Drawing.Point(6, 97)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(27, 13)
        Me.Label95.TabIndex = 6
        Me.Label95.Text = "No.:"
        '
        'txtAddressNo
        '
        Me.txtAddressNo.Location = New System.Drawing.Point(36, 94)
        Me.txtAddressNo.Name = "txtAddressNo"
        Me.txtAddressNo.Size = New System.Drawing.Size(60, 20)
        Me.txtAddressNo.TabIndex = 7
        '
        'btnAddrIDBook
        '
        Me.btnAddrIDBook.Location = New System.Drawing.Point(99, 93)
        Me.btnAddrIDBook.Name = "btnAddrIDBook"
        Me.btnAddrIDBook.Size = New System.Drawing.Size(68, 23)
        Me.btnAddrIDBook.TabIndex = 8
        Me.btnAddrIDBook.Text = "Book"
        Me.btnAddrIDBook.UseVisualStyleBackColor = True
        '
        'btnShowMapAddress
        '
        Me.btnShowMapAddress.Location = New System.Drawing.Point(170, 93)
        Me.btnShowMapAddress.Name = "btnShowMapAddress"
        Me.btnShowMapAddress.Size = New System.Drawing.Size(69, 23)
        Me.btnShowMapAddress.TabIndex = 9
        Me.btnShowMapAddress.Text = "Map"
        Me.btnShowMapAddress.UseVisualStyleBackColor = True
        '
        'Label96
        '
        Me.Label96.AutoSize = True
        Me.Label96.Location = New System.Drawing.Point(6, 120)
        Me.Label96.Name = "Label96"
        Me.Label96.Size = New System.Drawing.Size(95, 13)
        Me.Label96.TabIndex = 10
        Me.Label96.Text = "City / State / Zip:"
        '
        'cmbCityClient0
        '
        Me.cmbCityClient0.FormattingEnabled = True
        Me.cmbCityClient0.Location = New System.Drawing.Point(6, 135)
        Me.cmbCityClient0.Name = "cmbCityClient0"
        Me.cmbCityClient0.Size = New System.Drawing.Size(110, 21)
        Me.cmbCityClient0.TabIndex = 11
        '
        'txtCustomerProfileInf59State
        '
        Me.txtCustomerProfileInf59State.Location = New System.Drawing.Point(119, 135)
        Me.txtCustomerProfileInf59State.Name = "txtCustomerProfileInf59State"
        Me.txtCustomerProfileInf59State.Size = New System.Drawing.Size(50, 20)
        Me.txtCustomerProfileInf59State.TabIndex = 12
        '
        'txtCustomerProfileInf58ZpCd
        '
        Me.txtCustomerProfileInf58ZpCd.Location = New System.Drawing.Point(172, 135)
        Me.txtCustomerProfileInf58ZpCd.Name = "txtCustomerProfileInf58ZpCd"
        Me.txtCustomerProfileInf58ZpCd.Size = New System.Drawing.Size(67, 20)
        Me.txtCustomerProfileInf58ZpCd.TabIndex = 13
        '
        'TabPage8
        '
        Me.TabPage8.Controls.Add(Me.Label98)
        Me.TabPage8.Controls.Add(Me.cmbCustomerType)
        Me.TabPage8.Controls.Add(Me.chkUseTaxID)
        Me.TabPage8.Controls.Add(Me.Label170)
        Me.TabPage8.Controls.Add(Me.txtClientExtension)
        Me.TabPage8.Controls.Add(Me.txtDepartmentClient)
        Me.TabPage8.Controls.Add(Me.lblCustomerUpdated)
        Me.TabPage8.Controls.Add(Me.dtpCustomerUpdated)
        Me.TabPage8.Controls.Add(Me.dtpDateCustomer1)
        Me.TabPage8.Controls.Add(Me.btnMenu34PixelSalesType)
        Me.TabPage8.Controls.Add(Me.lblSalesNcfTypePixel)
        Me.TabPage8.Controls.Add(Me.cmdEnabledSMS)
        Me.TabPage8.Controls.Add(Me.cmdLoadTaxBox)
        Me.TabPage8.Location = New System.Drawing.Point(4, 22)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage8.Size = New System.Drawing.Size(250, 176)
        Me.TabPage8.TabIndex = 1
        Me.TabPage8.Text = "Customer Info"
        Me.TabPage8.UseVisualStyleBackColor = True
        '
        'Label98
        '
        Me.Label98.AutoSize = True
        Me.Label98.Location = New System.Drawing.Point(3, 6)
        Me.Label98.Name = "Label98"
        Me.Label98.Size = New System.Drawing.Size(34, 13)
        Me.Label98.TabIndex = 0
        Me.Label98.Text = "Type:"
        '
        'cmbCustomerType
        '
        Me.cmbCustomerType.FormattingEnabled = True
        Me.cmbCustomerType.Location = New System.Drawing.Point(60, 3)
        Me.cmbCustomerType.Name = "cmbCustomerType"
        Me.cmbCustomerType.Size = New System.Drawing.Size(110, 21)
        Me.cmbCustomerType.TabIndex = 1
        '
        'chkUseTaxID
        '
        Me.chkUseTaxID.AutoSize = True
        Me.chkUseTaxID.Location = New System.Drawing.Point(176, 5)
        Me.chkUseTaxID.Name = "chkUseTaxID"
        Me.chkUseTaxID.Size = New System.Drawing.Size(58, 17)
        Me.chkUseTaxID.TabIndex = 2
        Me.chkUseTaxID.Text = "Tax ID"
        Me.chkUseTaxID.UseVisualStyleBackColor = True
        '
        'Label170
        '
        Me.Label170.AutoSize = True
        Me.Label170.Location = New System.Drawing.Point(3, 31)
        Me.Label170.Name = "Label170"
        Me.Label170.Size = New System.Drawing.Size(28, 13)
        Me.Label170.TabIndex = 3
        Me.Label170.Text = "Ext.:"
        '
        'txtClientExtension
        '
        Me.txtClientExtension.Location = New System.Drawing.Point(60, 28)
        Me.txtClientExtension.Name = "txtClientExtension"
        Me.txtClientExtension.Size = New System.Drawing.Size(60, 20)
        Me.txtClientExtension.TabIndex = 4
        '
        'txtDepartmentClient
        '
        Me.txtDepartmentClient.Location = New System.Drawing.Point(124, 28)
        Me.txtDepartmentClient.Name = "txtDepartmentClient"
        Me.txtDepartmentClient.Size = New System.Drawing.Size(120, 20)
        Me.txtDepartmentClient.TabIndex = 5
        '
        'lblCustomerUpdated
        '
        Me.lblCustomerUpdated.AutoSize = True
        Me.lblCustomerUpdated.Location = New System.Drawing.Point(3, 55)
        Me.lblCustomerUpdated.Name = "lblCustomerUpdated"
        Me.lblCustomerUpdated.Size = New System.Drawing.Size(51, 13)
        Me.lblCustomerUpdated.TabIndex = 6
        Me.lblCustomerUpdated.Text = "Updated:"
        '
        'dtpCustomerUpdated
        '
        Me.dtpCustomerUpdated.Location = New System.Drawing.Point(60, 52)
        Me.dtpCustomerUpdated.Name = "dtpCustomerUpdated"
        Me.dtpCustomerUpdated.Size = New System.Drawing.Size(184, 20)
        Me.dtpCustomerUpdated.TabIndex = 7
        '
        'dtpDateCustomer1
        '
        Me.dtpDateCustomer1.Location = New System.Drawing.Point(60, 75)
        Me.dtpDateCustomer1.Name = "dtpDateCustomer1"
        Me.dtpDateCustomer1.Size = New System.Drawing.Size(184, 20)
        Me.dtpDateCustomer1.TabIndex = 8
        '
        'btnMenu34PixelSalesType
        '
        Me.btnMenu34PixelSalesType.Location = New System.Drawing.Point(3, 100)
        Me.btnMenu34PixelSalesType.Name = "btnMenu34PixelSalesType"
        Me.btnMenu34PixelSalesType.Size = New System.Drawing.Size(110, 23)
        Me.btnMenu34PixelSalesType.TabIndex = 9
        Me.btnMenu34PixelSalesType.Text = "Sales Type"
        Me.btnMenu34PixelSalesType.UseVisualStyleBackColor = True
        '
        'lblSalesNcfTypePixel
        '
        Me.lblSalesNcfTypePixel.AutoSize = True
        Me.lblSalesNcfTypePixel.Location = New System.Drawing.Point(118, 105)
        Me.lblSalesNcfTypePixel.Name = "lblSalesNcfTypePixel"
        Me.lblSalesNcfTypePixel.Size = New System.Drawing.Size(0, 13)
        Me.lblSalesNcfTypePixel.TabIndex = 10
        '
        'cmdEnabledSMS
        '
        Me.cmdEnabledSMS.Location = New System.Drawing.Point(3, 127)
        Me.cmdEnabledSMS.Name = "cmdEnabledSMS"
        Me.cmdEnabledSMS.Size = New System.Drawing.Size(110, 23)
        Me.cmdEnabledSMS.TabIndex = 11
        Me.cmdEnabledSMS.Text = "SMS"
        Me.cmdEnabledSMS.UseVisualStyleBackColor = True
        '
        'cmdLoadTaxBox
        '
        Me.cmdLoadTaxBox.Location = New System.Drawing.Point(118, 127)
        Me.cmdLoadTaxBox.Name = "cmdLoadTaxBox"
        Me.cmdLoadTaxBox.Size = New System.Drawing.Size(110, 23)
        Me.cmdLoadTaxBox.TabIndex = 12
        Me.cmdLoadTaxBox.Text = "Tax ID"
        Me.cmdLoadTaxBox.UseVisualStyleBackColor = True
        '
        'TabPage17
        '
        Me.TabPage17.Controls.Add(Me.GroupBox26)
        Me.TabPage17.Controls.Add(Me.GroupBox25)
        Me.TabPage17.Controls.Add(Me.GroupBox11)
        Me.TabPage17.Location = New System.Drawing.Point(4, 22)
        Me.TabPage17.Name = "TabPage17"
        Me.TabPage17.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage17.Size = New System.Drawing.Size(635, 284)
        Me.TabPage17.TabIndex = 1
        Me.TabPage17.Text = "Order"
        Me.TabPage17.UseVisualStyleBackColor = True
        '
        'GroupBox26
        '
        Me.GroupBox26.Controls.Add(Me.Label169)
        Me.GroupBox26.Controls.Add(Me.dtpFutureOrderDate)
        Me.GroupBox26.Controls.Add(Me.Label175)
        Me.GroupBox26.Controls.Add(Me.GroupBox15)
        Me.GroupBox26.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox26.Name = "GroupBox26"
        Me.GroupBox26.Size = New System.Drawing.Size(200, 184)
        Me.GroupBox26.TabIndex = 0
        Me.GroupBox26.TabStop = False
        Me.GroupBox26.Text = "Future Order"
        '
        'GroupBox25
        '
        Me.GroupBox25.Controls.Add(Me.btnFindASMemberList)
        Me.GroupBox25.Controls.Add(Me.Label181)
        Me.GroupBox25.Controls.Add(Me.lblWebMemberID)
        Me.GroupBox25.Controls.Add(Me.Label167)
        Me.GroupBox25.Controls.Add(Me.txtSelectedEmail)
        Me.GroupBox25.Controls.Add(Me.Button3)
        Me.GroupBox25.Controls.Add(Me.txtAddressGeoDur)
        Me.GroupBox25.Controls.Add(Me.txtAddressGeoDistance)
        Me.GroupBox25.Controls.Add(Me.txtAddressGeoString)
        Me.GroupBox25.Controls.Add(Me.btnFindGeoLoc)
        Me.GroupBox25.Controls.Add(Me.txtAddressGeoCode)
        Me.GroupBox25.Controls.Add(Me.Label165)
        Me.GroupBox25.Location = New System.Drawing.Point(206, 3)
        Me.GroupBox25.Name = "GroupBox25"
        Me.GroupBox25.Size = New System.Drawing.Size(224, 174)
        Me.GroupBox25.TabIndex = 1
        Me.GroupBox25.TabStop = False
        Me.GroupBox25.Text = "Member"
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.Label74)
        Me.GroupBox11.Controls.Add(Me.txtSelAprovalNo)
        Me.GroupBox11.Controls.Add(Me.Label97)
        Me.GroupBox11.Controls.Add(Me.txtSelCard)
        Me.GroupBox11.Location = New System.Drawing.Point(433, 3)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(124, 106)
        Me.GroupBox11.TabIndex = 2
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "Payment"
        '
        'TabPage18
        '
        Me.TabPage18.Controls.Add(Me.Panel8Promotions)
        Me.TabPage18.Controls.Add(Me.WebBrowserMap)
        Me.TabPage18.Location = New System.Drawing.Point(4, 22)
        Me.TabPage18.Name = "TabPage18"
        Me.TabPage18.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage18.Size = New System.Drawing.Size(635, 284)
        Me.TabPage18.TabIndex = 2
        Me.TabPage18.Text = "Promotions"
        Me.TabPage18.UseVisualStyleBackColor = True
        '
        'TLayoutMenuTabs
        '
        Me.TLayoutMenuTabs.ColumnCount = 1
        Me.TLayoutMenuTabs.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TLayoutMenuTabs.Controls.Add(Me.PanelData, 0, 0)
        Me.TLayoutMenuTabs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TLayoutMenuTabs.Location = New System.Drawing.Point(3, 325)
        Me.TLayoutMenuTabs.Name = "TLayoutMenuTabs"
        Me.TLayoutMenuTabs.RowCount = 1
        Me.TLayoutMenuTabs.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TLayoutMenuTabs.Size = New System.Drawing.Size(971, 356)
        Me.TLayoutMenuTabs.TabIndex = 1
        '
        'TLayoutMenuTabOnly
        '
        Me.TLayoutMenuTabOnly.ColumnCount = 1
        Me.TLayoutMenuTabOnly.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TLayoutMenuTabOnly.Location = New System.Drawing.Point(0, 0)
        Me.TLayoutMenuTabOnly.Name = "TLayoutMenuTabOnly"
        Me.TLayoutMenuTabOnly.RowCount = 1
        Me.TLayoutMenuTabOnly.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TLayoutMenuTabOnly.Size = New System.Drawing.Size(200, 100)
        Me.TLayoutMenuTabOnly.TabIndex = 0
        '
        'TLayoutGridCart
        '
        Me.TLayoutGridCart.ColumnCount = 1
        Me.TLayoutGridCart.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TLayoutGridCart.Controls.Add(Me.PanelOdetails, 0, 0)
        Me.TLayoutGridCart.Controls.Add(Me.GroupBox16, 0, 1)
        Me.TLayoutGridCart.Controls.Add(Me.TableLayoutPanel12, 0, 2)
        Me.TLayoutGridCart.Controls.Add(Me.TableLayoutPanel10, 0, 3)
        Me.TLayoutGridCart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TLayoutGridCart.Location = New System.Drawing.Point(3, 3)
        Me.TLayoutGridCart.Name = "TLayoutGridCart"
        Me.TLayoutGridCart.RowCount = 5
        Me.TLayoutGridCart.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 512.0!))
        Me.TLayoutGridCart.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.TLayoutGridCart.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.TLayoutGridCart.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 39.0!))
        Me.TLayoutGridCart.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TLayoutGridCart.Size = New System.Drawing.Size(359, 684)
        Me.TLayoutGridCart.TabIndex = 0
        '
        'TableLayoutPanel12
        '
        Me.TableLayoutPanel12.ColumnCount = 2
        Me.TableLayoutPanel12.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel12.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel12.Controls.Add(Me.btnDiscountList, 0, 0)
        Me.TableLayoutPanel12.Controls.Add(Me.btnChangeFor, 1, 0)
        Me.TableLayoutPanel12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel12.Location = New System.Drawing.Point(3, 585)
        Me.TableLayoutPanel12.Name = "TableLayoutPanel12"
        Me.TableLayoutPanel12.RowCount = 1
        Me.TableLayoutPanel12.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel12.Size = New System.Drawing.Size(353, 29)
        Me.TableLayoutPanel12.TabIndex = 2
        '
        'btnChangeFor
        '
        Me.btnChangeFor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnChangeFor.Location = New System.Drawing.Point(179, 3)
        Me.btnChangeFor.Name = "btnChangeFor"
        Me.btnChangeFor.Size = New System.Drawing.Size(171, 23)
        Me.btnChangeFor.TabIndex = 1
        Me.btnChangeFor.Text = "Change"
        Me.btnChangeFor.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel10
        '
        Me.TableLayoutPanel10.ColumnCount = 1
        Me.TableLayoutPanel10.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel10.Controls.Add(Me.btnMenu1Payment, 0, 0)
        Me.TableLayoutPanel10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel10.Location = New System.Drawing.Point(3, 620)
        Me.TableLayoutPanel10.Name = "TableLayoutPanel10"
        Me.TableLayoutPanel10.RowCount = 1
        Me.TableLayoutPanel10.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel10.Size = New System.Drawing.Size(353, 33)
        Me.TableLayoutPanel10.TabIndex = 3
        '
        'tlpPanelNotes
        '
        Me.tlpPanelNotes.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.tlpPanelNotes.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpPanelNotes.ColumnCount = 1
        Me.tlpPanelNotes.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpPanelNotes.Controls.Add(Me.TableLayoutPanel37, 0, 0)
        Me.tlpPanelNotes.Location = New System.Drawing.Point(400, 250)
        Me.tlpPanelNotes.Name = "tlpPanelNotes"
        Me.tlpPanelNotes.RowCount = 1
        Me.tlpPanelNotes.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpPanelNotes.Size = New System.Drawing.Size(317, 143)
        Me.tlpPanelNotes.TabIndex = 422
        Me.tlpPanelNotes.Visible = False
        '
        'TableLayoutPanel37
        '
        Me.TableLayoutPanel37.ColumnCount = 1
        Me.TableLayoutPanel37.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel37.Controls.Add(Me.Panel8, 0, 0)
        Me.TableLayoutPanel37.Controls.Add(Me.Panel30, 0, 1)
        Me.TableLayoutPanel37.Controls.Add(Me.Panel38, 0, 2)
        Me.TableLayoutPanel37.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel37.Location = New System.Drawing.Point(4, 4)
        Me.TableLayoutPanel37.Name = "TableLayoutPanel37"
        Me.TableLayoutPanel37.RowCount = 3
        Me.TableLayoutPanel37.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.TableLayoutPanel37.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 68.0!))
        Me.TableLayoutPanel37.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel37.Size = New System.Drawing.Size(309, 135)
        Me.TableLayoutPanel37.TabIndex = 0
        '
        'Panel8
        '
        Me.Panel8.BackColor = System.Drawing.Color.LightBlue
        Me.Panel8.Controls.Add(Me.lblNoteLabel)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel8.Location = New System.Drawing.Point(3, 3)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(303, 20)
        Me.Panel8.TabIndex = 0
        '
        'lblNoteLabel
        '
        Me.lblNoteLabel.AutoSize = True
        Me.lblNoteLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNoteLabel.Location = New System.Drawing.Point(3, 2)
        Me.lblNoteLabel.Name = "lblNoteLabel"
        Me.lblNoteLabel.Size = New System.Drawing.Size(40, 15)
        Me.lblNoteLabel.TabIndex = 0
        Me.lblNoteLabel.Text = "Note:"
        '
        'Panel30
        '
        Me.Panel30.Controls.Add(Me.txtOrderNote0Products)
        Me.Panel30.Controls.Add(Me.txtOrderNote1Delivery)
        Me.Panel30.Controls.Add(Me.txtOrderNote2Order)
        Me.Panel30.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel30.Location = New System.Drawing.Point(3, 29)
        Me.Panel30.Name = "Panel30"
        Me.Panel30.Size = New System.Drawing.Size(303, 62)
        Me.Panel30.TabIndex = 1
        '
        'Panel38
        '
        Me.Panel38.Controls.Add(Me.btnMenu6ProductNote)
        Me.Panel38.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel38.Location = New System.Drawing.Point(3, 97)
        Me.Panel38.Name = "Panel38"
        Me.Panel38.Size = New System.Drawing.Size(303, 27)
        Me.Panel38.TabIndex = 2
        '
        'tlpUtility
        '
        Me.tlpUtility.ColumnCount = 1
        Me.tlpUtility.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpUtility.Location = New System.Drawing.Point(1445, 400)
        Me.tlpUtility.Name = "tlpUtility"
        Me.tlpUtility.RowCount = 1
        Me.tlpUtility.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpUtility.Size = New System.Drawing.Size(200, 100)
        Me.tlpUtility.TabIndex = 424
        Me.tlpUtility.Visible = False
        '
        'tlpMicrosPOSPaymentOptions
        '
        Me.tlpMicrosPOSPaymentOptions.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.tlpMicrosPOSPaymentOptions.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpMicrosPOSPaymentOptions.ColumnCount = 1
        Me.tlpMicrosPOSPaymentOptions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMicrosPOSPaymentOptions.Controls.Add(Me.TableLayoutPanel24, 0, 0)
        Me.tlpMicrosPOSPaymentOptions.Location = New System.Drawing.Point(864, 40)
        Me.tlpMicrosPOSPaymentOptions.Name = "tlpMicrosPOSPaymentOptions"
        Me.tlpMicrosPOSPaymentOptions.RowCount = 1
        Me.tlpMicrosPOSPaymentOptions.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMicrosPOSPaymentOptions.Size = New System.Drawing.Size(339, 160)
        Me.tlpMicrosPOSPaymentOptions.TabIndex = 425
        Me.tlpMicrosPOSPaymentOptions.Visible = False
        '
        'TableLayoutPanel24
        '
        Me.TableLayoutPanel24.ColumnCount = 1
        Me.TableLayoutPanel24.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel24.Controls.Add(Me.Panel46, 0, 0)
        Me.TableLayoutPanel24.Controls.Add(Me.TableLayoutPanel44, 0, 1)
        Me.TableLayoutPanel24.Controls.Add(Me.Panel85, 0, 2)
        Me.TableLayoutPanel24.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel24.Location = New System.Drawing.Point(4, 4)
        Me.TableLayoutPanel24.Name = "TableLayoutPanel24"
        Me.TableLayoutPanel24.RowCount = 3
        Me.TableLayoutPanel24.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.TableLayoutPanel24.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel24.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 33.0!))
        Me.TableLayoutPanel24.Size = New System.Drawing.Size(331, 152)
        Me.TableLayoutPanel24.TabIndex = 0
        '
        'Panel46
        '
        Me.Panel46.BackColor = System.Drawing.Color.LightBlue
        Me.Panel46.Controls.Add(Me.Label20)
        Me.Panel46.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel46.Location = New System.Drawing.Point(3, 3)
        Me.Panel46.Name = "Panel46"
        Me.Panel46.Size = New System.Drawing.Size(325, 20)
        Me.Panel46.TabIndex = 0
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(3, 2)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(120, 15)
        Me.Label20.TabIndex = 0
        Me.Label20.Text = "Payment Options"
        '
        'TableLayoutPanel44
        '
        Me.TableLayoutPanel44.ColumnCount = 1
        Me.TableLayoutPanel44.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel44.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel44.Location = New System.Drawing.Point(3, 29)
        Me.TableLayoutPanel44.Name = "TableLayoutPanel44"
        Me.TableLayoutPanel44.RowCount = 1
        Me.TableLayoutPanel44.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel44.Size = New System.Drawing.Size(325, 87)
        Me.TableLayoutPanel44.TabIndex = 1
        '
        'Panel85
        '
        Me.Panel85.BackColor = System.Drawing.Color.LightBlue
        Me.Panel85.Controls.Add(Me.btnCloseMicrosPayment)
        Me.Panel85.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel85.Location = New System.Drawing.Point(3, 122)
        Me.Panel85.Name = "Panel85"
        Me.Panel85.Size = New System.Drawing.Size(325, 27)
        Me.Panel85.TabIndex = 2
        '
        'btnCloseMicrosPayment
        '
        Me.btnCloseMicrosPayment.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnCloseMicrosPayment.FlatAppearance.BorderSize = 0
        Me.btnCloseMicrosPayment.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCloseMicrosPayment.Location = New System.Drawing.Point(0, 0)
        Me.btnCloseMicrosPayment.Name = "btnCloseMicrosPayment"
        Me.btnCloseMicrosPayment.Size = New System.Drawing.Size(325, 27)
        Me.btnCloseMicrosPayment.TabIndex = 0
        Me.btnCloseMicrosPayment.Text = "Close"
        Me.btnCloseMicrosPayment.UseVisualStyleBackColor = True
        '
        'Panel83
        '
        Me.Panel83.Controls.Add(Me.chkIsCustomNote)
        Me.Panel83.Controls.Add(Me.txtCPInfo60PNCustomNote)
        '
        'tlpFN9ProductNotes2
        '
        Me.tlpFN9ProductNotes2.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.tlpFN9ProductNotes2.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpFN9ProductNotes2.ColumnCount = 1
        Me.tlpFN9ProductNotes2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpFN9ProductNotes2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpFN9ProductNotes2.Controls.Add(Me.TableLayoutPanel50, 0, 0)
        Me.tlpFN9ProductNotes2.Location = New System.Drawing.Point(1445, 169)
        Me.tlpFN9ProductNotes2.Name = "tlpFN9ProductNotes2"
        Me.tlpFN9ProductNotes2.RowCount = 1
        Me.tlpFN9ProductNotes2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.tlpFN9ProductNotes2.Size = New System.Drawing.Size(496, 214)
        Me.tlpFN9ProductNotes2.TabIndex = 426
        Me.tlpFN9ProductNotes2.Visible = False
        '
        'TableLayoutPanel50
        '
        Me.TableLayoutPanel50.ColumnCount = 1
        Me.TableLayoutPanel50.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel50.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel50.Controls.Add(Me.Panel118, 0, 1)
        Me.TableLayoutPanel50.Controls.Add(Me.TableLayoutPanel51, 0, 0)
    End Sub

End Class
