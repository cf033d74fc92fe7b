' Declares one part of the partial form class: the control fields for several areas of the form.
' These cover customer and last-order text, a welcome area, a company selection panel, a member
' group selection panel, SMS notification entry, card and approval fields, and a tax ID
' information panel. Every field is Friend WithEvents, so methods in any part of the class can
' bind handlers to these controls with Handles clauses. The Inherits Form line must agree with any
' other part of the class that names a base type.
Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Because the fields are WithEvents, assigning a new control to one of them moves the handlers
    ''' bound by Handles from the old control to the new one.
    ''' </summary>
    Friend WithEvents txtCustomerInfoNoteOff As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox13 As System.Windows.Forms.GroupBox
    Friend WithEvents txtLastOrderInfo As System.Windows.Forms.TextBox
    Friend WithEvents Panel65 As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel36 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents txtWelcomeMessages As System.Windows.Forms.TextBox
    Friend WithEvents lblTitleWelcome As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel32 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblWelcomeName As System.Windows.Forms.Label
    Friend WithEvents btnSelCompanyOrd As System.Windows.Forms.Button
    Friend WithEvents btnSelCompanyCall As System.Windows.Forms.Button
    Friend WithEvents btnSelCompanyQueue As System.Windows.Forms.Button
    Friend WithEvents tlpSelectCompany As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel66 As System.Windows.Forms.Panel
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents btnCloseCompanySel As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel38 As System.Windows.Forms.TableLayoutPanel

    ''' <summary>
    ''' These two combo boxes are separate controls, and nothing declared here keeps their items or
    ''' selected indexes in step. Any code that relies on matching positions between them must keep
    ''' that alignment itself.
    ''' </summary>
    Friend WithEvents cmbCompanySelected As System.Windows.Forms.ComboBox
    Friend WithEvents cmbCompanySelectedID As System.Windows.Forms.ComboBox
    Friend WithEvents tlpTipoGrupoComprobante As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel67 As System.Windows.Forms.Panel
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents btnCloseMemberGroup As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel39 As System.Windows.Forms.TableLayoutPanel
    ''' <summary>
    ''' The same holds for these two list boxes: they share no items or selection unless code keeps
    ''' them aligned.
    ''' </summary>
    Friend WithEvents lstMemberGroupSelectedID As System.Windows.Forms.ListBox
    Friend WithEvents lstMemberGroupSelected As System.Windows.Forms.ListBox
    Friend WithEvents FeaturesAndFunctionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' These totals are held in plain TextBox controls, so their Text values are strings and need
    ''' parsing before any arithmetic.
    ''' </summary>
    Friend WithEvents txtLastTotal As System.Windows.Forms.TextBox
    Friend WithEvents txtLastTax As System.Windows.Forms.TextBox
    Friend WithEvents txtLastSubTotal As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Friend access lets any code in the same assembly, not only this form, read or change
    ''' chkSendSMS and the SMS panel fields.
    ''' </summary>
    Friend WithEvents chkSendSMS As System.Windows.Forms.CheckBox
    Friend WithEvents tlpSMSNotification As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel68 As System.Windows.Forms.Panel
    Friend WithEvents picbsms1 As System.Windows.Forms.PictureBox
    Friend WithEvents picbsms2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label173 As System.Windows.Forms.Label
    Friend WithEvents btnSaveSMSCelph As System.Windows.Forms.Button
    Friend WithEvents Label171 As System.Windows.Forms.Label
    Friend WithEvents txtSMSCelPhone As System.Windows.Forms.TextBox
    Friend WithEvents Label172 As System.Windows.Forms.Label
    Friend WithEvents Label174 As System.Windows.Forms.Label
    Friend WithEvents Label176 As System.Windows.Forms.Label
    Friend WithEvents Label178 As System.Windows.Forms.Label
    Friend WithEvents btnCloseSMSCelph As System.Windows.Forms.Button
    Friend WithEvents txtSelAprovalNo As System.Windows.Forms.TextBox
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents txtSelCard As System.Windows.Forms.TextBox
    Friend WithEvents Label97 As System.Windows.Forms.Label
    ''' <summary>
    ''' Fields hold Nothing until a control is assigned, so touching the tax ID panel fields before
    ''' the form's controls are created raises NullReferenceException.
    ''' </summary>
    Friend WithEvents tlpPanelTaxIDInfo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel69TaxIDContent As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel42 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label102 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel43 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label153 As System.Windows.Forms.Label
    Friend WithEvents btnCloseTaxIDInf As System.Windows.Forms.Button
End Class
