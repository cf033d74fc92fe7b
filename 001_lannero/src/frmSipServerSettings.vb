' Declares the state of a Windows Forms settings window for SIP server and account data:
' designer-created controls, four-slot work arrays, data objects and flags. The designer attribute
' marks this part of the partial class as designer-managed. Controls declared WithEvents can have
' their events bound with Handles clauses, and assigning a new control to such a field moves those
' bindings to the new control. Public fields can be read and written by any code holding the form
' instance, so their values can change between calls made on this form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSipServerSettings
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Every control field from here through Label41 is Friend WithEvents, so any code in the same
    ''' assembly can reach it. Each field is Nothing until an instance is assigned, and Handles
    ''' clauses then follow whichever control the field currently holds.
    ''' </summary>
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SipAccountToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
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
    Friend WithEvents Panel29 As System.Windows.Forms.Panel
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TabControl3 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage8 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox14 As System.Windows.Forms.GroupBox
    Friend WithEvents btnFind As System.Windows.Forms.Button
    Friend WithEvents chkUseFilter As System.Windows.Forms.CheckBox
    Friend WithEvents chkAutoSearch As System.Windows.Forms.CheckBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents cmbSearchParams As System.Windows.Forms.ComboBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents cmbSearchBy As System.Windows.Forms.ComboBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    ''' <summary>
    ''' System.Windows.Forms.DataGrid is the older grid control, not DataGridView, so its members
    ''' and binding behaviour differ and code written for DataGridView does not carry over as is.
    ''' </summary>
    Friend WithEvents dgrdSipUsers As System.Windows.Forms.DataGrid
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents btnNewSipUser As System.Windows.Forms.Button
    Friend WithEvents TabPageDomain As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents btnSelectPathRec As System.Windows.Forms.Button
    Friend WithEvents chkCheckAGC As System.Windows.Forms.CheckBox
    Friend WithEvents chkCheckEchoCancel As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents chkCheckG711U As System.Windows.Forms.CheckBox
    Friend WithEvents chkCheckG711A As System.Windows.Forms.CheckBox
    Friend WithEvents chkCheckiLBC As System.Windows.Forms.CheckBox
    Friend WithEvents chkCheckGSM610 As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents chkShowIncCallsPopupIfBusy As System.Windows.Forms.CheckBox
    Friend WithEvents optDisalowMultipleCallsActions3 As System.Windows.Forms.RadioButton
    Friend WithEvents txtForwardOnBusyAgentsTo As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents optDisalowMultipleCallsActions2 As System.Windows.Forms.RadioButton
    Friend WithEvents optDisalowMultipleCallsActions As System.Windows.Forms.RadioButton
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents chkDisalowMultipleCallsInbound As System.Windows.Forms.CheckBox
    Friend WithEvents chkEnabledFailOver As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, and only while Enabled is True; Interval
    ''' is given in milliseconds.
    ''' </summary>
    Friend WithEvents TimerRefresh As System.Windows.Forms.Timer
    Friend WithEvents txtSipPort As System.Windows.Forms.TextBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents txtRtpPort As System.Windows.Forms.TextBox
    Friend WithEvents Label41 As System.Windows.Forms.Label

    ''' <summary>
    ''' These Public fields lack WithEvents, so no Handles clause can bind to them. Both stay
    ''' Nothing until something assigns them.
    ''' </summary>
    Public vCtrlTextBox1 As TextBox
    Public vCtrlComboBox1 As ComboBox
    ''' <summary>
    ''' Boolean fields default to False, so this flag and the other Boolean flags below start
    ''' cleared for each new form instance.
    ''' </summary>
    Public vboolDoNotCauseValidationEditSIPProxy As Boolean
    Private vstrFormToRun As String
    ''' <summary>
    ''' objForm is typed as the base Form, so members of a derived form class need a cast before
    ''' they can be used through it.
    ''' </summary>
    Private objForm As Form
    Private FullTypeName As String
    ''' <summary>
    ''' FormInstanceType starts as Nothing, so any member access through it before assignment throws
    ''' a NullReferenceException.
    ''' </summary>
    Private FormInstanceType As System.Type
    ''' <summary>
    ''' selectQuery starts as Nothing rather than as an empty string, so a test that only compares
    ''' against empty text does not cover the unassigned case.
    ''' </summary>
    Private selectQuery As String
    ''' <summary>
    ''' These arrays hold four slots, 0 to 3. Each slot is Nothing until it is assigned.
    ''' </summary>
    Private strTabla(3) As String
    ''' <summary>
    ''' In Visual Basic the number in the declaration is the upper index, not the length. Each of
    ''' these arrays, like strTabla, therefore has four elements, and index 4 is out of range.
    ''' </summary>
    Private strIndiceTabla(3) As String
    Private strCamposTabla(3) As String
    Private strCamposTablaSelect(3) As String
    Private strTitulosColumnasTabla(3) As String
    Private strSizeColumnasTabla(3) As String
    Private strFormatoColumnasTabla(3) As String
    Private vboolNewDialPlan As Boolean
    Private vboolCancelingAction As Boolean
    ''' <summary>
    ''' vstrTempSelectedSipAccountServer starts as Nothing, as every String field here does until it
    ''' is assigned.
    ''' </summary>
    Private vstrTempSelectedSipAccountServer As String
    Private vboolTempvExecutingChangeInSIPAccount As Boolean
    ''' <summary>
    ''' These arrays are Public and also hold four slots, 0 to 3. Any other form can replace or
    ''' resize them, so a length read earlier may no longer hold after other code runs.
    ''' </summary>
    Public ds(3) As DataSet
    Public dv(3) As DataView
    Public dtb(3) As DataTable
    ''' <summary>
    ''' Each element of these combo box arrays is Nothing until a ComboBox is assigned, and a
    ''' ComboBox stored here is not shown unless it is added to a Controls collection.
    ''' </summary>
    Public varComboIndicesReales(3) As ComboBox
    ''' <summary>
    ''' These two arrays share the four-slot shape of varComboIndicesReales, so an index valid for
    ''' one is valid for the others unless some caller resizes one of them.
    ''' </summary>
    Public varComboIndicesFieldType(3) As ComboBox
    Public varComboIndicesFieldSize(3) As ComboBox
    ''' <summary>
    ''' dsSpSrvr92101 is a single DataSet, separate from the slotted ds entries, and it is Nothing
    ''' until assigned.
    ''' </summary>
    Public dsSpSrvr92101 As DataSet
    ''' <summary>
    ''' Dim at class level declares a Private field, so clctrl is visible only inside this class and
    ''' starts as Nothing.
    ''' </summary>
    Dim clctrl As ClassDataControles

    ''' <summary>
    ''' vboolRefreshAfterSipUserEdit starts False for each new instance, like the other Boolean
    ''' flags.
    ''' </summary>
    Private vboolRefreshAfterSipUserEdit As Boolean

    'PUBLIC CONTROLS
    Public vCtrlTextboxtxtSipAccountDefault As New TextBox

End Class
