' Holds the controls and working state of a Windows Forms window: a menu, a toolbar of buttons and
' separators, a tree view, a tab control, and many text boxes, check boxes, radio buttons and
' combo boxes for account, proxy, port, line and dial plan values. The DesignerGenerated attribute
' marks the class as maintained by the Windows Forms designer. Next to the controls are several
' arrays of strings, datasets, views, tables and combo boxes, all declared with an upper bound of
' 3, so one index picks a slot in each. The constructor only calls InitializeComponent.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSipSettingslte
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend WithEvents lets code in the same assembly reach each control and lets methods attach
    ''' to its events through a Handles clause. Assigning a new instance to one of these fields
    ''' moves those handlers to the new control.
    ''' </summary>
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SipAccountToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The toolbar shows its buttons and separators in the order they sit in its Items collection,
    ''' not the order of these field declarations.
    ''' </summary>
    Friend WithEvents tstGeneral As System.Windows.Forms.ToolStrip
    Friend WithEvents tstbNew As System.Windows.Forms.ToolStripButton
    Friend WithEvents tstbEdit As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tstbSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tstbCancel As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tstbDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tstbExit As System.Windows.Forms.ToolStripButton
    Friend WithEvents NewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CancelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents twSipAccount As System.Windows.Forms.TreeView
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnSetSipDefault As System.Windows.Forms.Button
    Friend WithEvents txtSipAccount As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel29 As System.Windows.Forms.Panel
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents chkEnabledHangupByRings As System.Windows.Forms.CheckBox
    Friend WithEvents chkPbxEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents btnNewDialPlan As System.Windows.Forms.Button
    Friend WithEvents btnEditDialPlan As System.Windows.Forms.Button
    Friend WithEvents txtDialPlan As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The hangup ring count arrives as text, so it has to be parsed before it can be used as a
    ''' number.
    ''' </summary>
    Friend WithEvents txtTotalRingsToHangupOutb As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkHangupOnDisconnect As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' The line total is also a TextBox, so any value read from it is a string until it is
    ''' converted.
    ''' </summary>
    Friend WithEvents txtTotalLines As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage10 As System.Windows.Forms.TabPage
    Friend WithEvents txtEditLoginPwd As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents txtEditLoginId As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents chkUseGeneralDisplayName As System.Windows.Forms.CheckBox
    Friend WithEvents chkUseGeneralSipInfo As System.Windows.Forms.CheckBox
    Friend WithEvents txtAuthenticateID As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents txtEditDisplayName As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents chkAnswerModeOn As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox13 As System.Windows.Forms.GroupBox
    Friend WithEvents chkAnswerMachineOn As System.Windows.Forms.CheckBox
    Friend WithEvents cmbDomainBackup As System.Windows.Forms.ComboBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    ''' <summary>
    ''' Radio buttons that share a parent container uncheck each other automatically.
    ''' </summary>
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupBox15 As System.Windows.Forms.GroupBox
    Friend WithEvents chkUseGeneralSipProxy As System.Windows.Forms.CheckBox
    Friend WithEvents chkCheckRegisterToProxy As System.Windows.Forms.CheckBox
    Friend WithEvents txtEditOutBoundProxy As System.Windows.Forms.TextBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents txtEditSIPProxy As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    ''' <summary>
    ''' ShowDialog returns DialogResult.OK when the user picks a folder, and the chosen path is then
    ''' in SelectedPath.
    ''' </summary>
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents chkEnabledFailOver As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Port numbers fit in 0 to 65535, but these boxes accept any text.
    ''' </summary>
    Friend WithEvents txtRtpPort As System.Windows.Forms.TextBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents txtSipPort As System.Windows.Forms.TextBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents txtDomainName As System.Windows.Forms.TextBox
    Friend WithEvents Label37 As System.Windows.Forms.Label

    ''' <summary>
    ''' Field initializers run before the constructor body, so these two controls already exist
    ''' before InitializeComponent runs. They are not added to any Controls collection here, so they
    ''' stay hidden until some code adds them.
    ''' </summary>
    Public vCtrlTextBox1 As New TextBox
    Public vCtrlComboBox1 As New ComboBox
    ''' <summary>
    ''' Public flag that starts as False.
    ''' </summary>
    Public vboolDoNotCauseValidationEditSIPProxy As Boolean = False

    ''' <summary>
    ''' Class-level fields that start as Nothing, so code must assign them before it uses them.
    ''' </summary>
    Private vstrFormToRun As String
    Private objForm As Form
    Private FullTypeName As String
    Private FormInstanceType As Type
    ''' <summary>
    ''' A Dim at class level declares a Private field.
    ''' </summary>
    Dim selectQuery As String

    ''' <summary>
    ''' In VB, (3) is an upper bound, so each of these seven arrays has four slots, 0 to 3. Every
    ''' slot starts as Nothing rather than an empty string.
    ''' </summary>
    Dim strTabla(3) As String
    Dim strIndiceTabla(3) As String
    Dim strCamposTabla(3) As String
    Dim strCamposTablaSelect(3) As String
    Dim strTitulosColumnasTabla(3) As String
    Dim strSizeColumnasTabla(3) As String
    Dim strFormatoColumnasTabla(3) As String
    ''' <summary>
    ''' Boolean fields default to False anyway, so the explicit initializers only make the starting
    ''' state visible.
    ''' </summary>
    Dim vboolNewDialPlan As Boolean = False
    Dim vboolCancelingAction As Boolean = False
    Dim vboolTempvExecutingChangeInSIPAccount As Boolean = False
    ''' <summary>
    ''' Starts as an empty string rather than Nothing, so the field can be compared or concatenated
    ''' without a null check.
    ''' </summary>
    Dim vstrTempSelectedSipAccountServer As String = ""
    ''' <summary>
    ''' Four slots each, 0 to 3, and all of them are Nothing until a DataSet, DataView or DataTable
    ''' is stored there. Using index 4 throws IndexOutOfRangeException.
    ''' </summary>
    Public ds(3) As System.Data.DataSet
    Public dv(3) As System.Data.DataView
    Public dtb(3) As System.Data.DataTable
    ''' <summary>
    ''' These declarations create no combo boxes; each of the four slots stays Nothing until an
    ''' instance is assigned to it.
    ''' </summary>
    Public varComboIndicesReales(3) As ComboBox
    Public varComboIndicesFieldType(3) As ComboBox
    Public varComboIndicesFieldSize(3) As ComboBox
    ''' <summary>
    ''' A single DataSet kept apart from the indexed arrays; it is Nothing until assigned.
    ''' </summary>
    Public dsSpSrvr92101 As System.Data.DataSet
    ''' <summary>
    ''' Nothing until an instance is assigned.
    ''' </summary>
    Private clctrl As ClassDataControles

    ''' <summary>
    ''' Anything added to this constructor must come after InitializeComponent, because the
    ''' designer's control fields are not set up before that call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
