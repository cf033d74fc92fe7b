' Declares the controls and the shared state that the window's code works with: toolstrip buttons,
' menu items, dialogs, a timer, layout panels, entry fields and an orders grid, followed by query
' strings, four-slot data arrays and mode flags. Controls are held in WithEvents fields, so
' handlers bound with Handles clauses follow whatever object each field holds. No field is given a
' value here. Each reference therefore starts as Nothing, each Boolean as False and each Integer
' as zero until the form's code assigns it.
Imports System.Runtime.InteropServices
Imports System.Net.Mail

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmContacts
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each WithEvents field connects the handlers declared with Handles to the control it
    ''' currently holds. Assigning a different control moves those handlers to it, and assigning
    ''' Nothing detaches them.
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
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A dialog shows nothing until ShowDialog is called. Its DialogResult tells whether the user
    ''' confirmed, and only after that should SelectedPath or FileName be read.
    ''' </summary>
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread and only while Enabled is True. Its
    ''' handler can touch controls directly, but it blocks the window for as long as it runs.
    ''' </summary>
    Friend WithEvents TimerQuery As System.Windows.Forms.Timer
    Friend WithEvents tstbImport As System.Windows.Forms.ToolStripButton
    Friend WithEvents tstbSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ImportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' TableLayoutPanel places its child controls in rows and columns. Hiding or removing one of
    ''' these containers hides or removes every control inside it along with it.
    ''' </summary>
    Friend WithEvents tlpAddNewValue As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel18 As System.Windows.Forms.Panel
    Friend WithEvents btnCloseNew As System.Windows.Forms.Button
    Friend WithEvents lblAddnew As System.Windows.Forms.Label
    Friend WithEvents btnSaveNew As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel9 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents txtAddValueField As System.Windows.Forms.TextBox
    Friend WithEvents tlpSetNewLabel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel31 As System.Windows.Forms.Panel
    Friend WithEvents btnSaveNewLabel As System.Windows.Forms.Button
    Friend WithEvents btnCancelNewLabel As System.Windows.Forms.Button
    Friend WithEvents txtCustomNewLabel As System.Windows.Forms.TextBox
    Friend WithEvents txtCustomLabel As System.Windows.Forms.TextBox
    Friend WithEvents Panel32 As System.Windows.Forms.Panel
    Friend WithEvents Label85 As System.Windows.Forms.Label
    Friend WithEvents Label86 As System.Windows.Forms.Label
    Friend WithEvents Label87 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanelPrincipal As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanelCustomerContact As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PanelCustomerDetails As System.Windows.Forms.Panel
    Friend WithEvents GroupBoxRelatedPersons As System.Windows.Forms.GroupBox
    Friend WithEvents txtRelatedPearson As System.Windows.Forms.TextBox
    Friend WithEvents GroupBoxCustomerDetails As System.Windows.Forms.GroupBox
    Friend WithEvents txtMasculinePs As System.Windows.Forms.TextBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanelCustomerInfoPhoto As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PanelPhoto As System.Windows.Forms.Panel
    Friend WithEvents txtAddress3 As System.Windows.Forms.TextBox
    Friend WithEvents txtAddress2 As System.Windows.Forms.TextBox
    Friend WithEvents tlpAddNewAddress As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label93 As System.Windows.Forms.Label
    Friend WithEvents GroupBox19 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdSaveAddress As System.Windows.Forms.Button
    Friend WithEvents lblSalesNcfTypePixel As System.Windows.Forms.Label
    Friend WithEvents cmbStoresId As System.Windows.Forms.ComboBox
    Friend WithEvents cmbIdAddress As System.Windows.Forms.ComboBox
    Friend WithEvents txtCustomerProfileInf58ZpCd As System.Windows.Forms.TextBox
    Friend WithEvents Label94 As System.Windows.Forms.Label
    Friend WithEvents txtCustomerProfileInf59State As System.Windows.Forms.TextBox
    Friend WithEvents Label96 As System.Windows.Forms.Label
    Friend WithEvents GroupBox22 As System.Windows.Forms.GroupBox
    Friend WithEvents txtAddressClient2 As System.Windows.Forms.TextBox
    Friend WithEvents txtAddressClientNew As System.Windows.Forms.TextBox
    Friend WithEvents cmbCityClient0 As System.Windows.Forms.ComboBox
    Friend WithEvents Label95 As System.Windows.Forms.Label
    Friend WithEvents Label100 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Label102 As System.Windows.Forms.Label
    Friend WithEvents txtLastBranch As System.Windows.Forms.TextBox
    Friend WithEvents Label101 As System.Windows.Forms.Label
    Friend WithEvents txtCustomerProfileInf64Addr3 As System.Windows.Forms.TextBox
    Friend WithEvents btnRefreshZones As System.Windows.Forms.Button
    Friend WithEvents ctCmbDeliveryZone As System.Windows.Forms.ComboBox
    Friend WithEvents Label97 As System.Windows.Forms.Label
    Friend WithEvents ctCmbDeliveryZoneID As System.Windows.Forms.ComboBox
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnAddNewAddress As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents TabPage12 As System.Windows.Forms.TabPage
    ''' <summary>
    ''' The grid shows only what its DataSource or its Rows collection is given; nothing is bound to
    ''' it in these declarations.
    ''' </summary>
    Friend WithEvents dgrdMyOrders As System.Windows.Forms.DataGridView
    Friend WithEvents Panel34 As System.Windows.Forms.Panel
    Friend WithEvents Label98 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnCopyOrder As System.Windows.Forms.Button
    Friend WithEvents txtLastAgentName As System.Windows.Forms.TextBox
    Friend WithEvents Label99 As System.Windows.Forms.Label

    'Dimensiona variables de control que el usuario va a manipular
    Public vCtrlTextBox1 As TextBox
    ''' <summary>
    ''' Being Public, vCtrlTextBox1 and vCtrlComboBox1 can be set by any code that holds this form.
    ''' A reader therefore cannot assume they point at controls on this window.
    ''' </summary>
    Public vCtrlComboBox1 As ComboBox
    ''' <summary>
    ''' Fields declared with Dim at class level are Private, so vstrFormToRun through selectQuery
    ''' are visible only inside this class.
    ''' </summary>
    Dim vstrFormToRun As String 'refleja el formulario que se va a llamar desde el menu principal
    Dim objForm As Form  'reflecta la instanciacion de cualquier formulario
    Dim FullTypeName As String 'reflecta el nombre del formulario que se va to instanciar
    Dim FormInstanceType As Type 'reflecta el tipo de instanciacion a crear (llamado de un objeto form)
    ''' <summary>
    ''' selectQuery starts as Nothing, and calling any String method on it before it is assigned
    ''' throws NullReferenceException.
    ''' </summary>
    Dim selectQuery As String

#Region "Instaciar vectores"
    ''' <summary>
    ''' These arrays hold four slots, 0 to 3. Every slot is Nothing until it is assigned.
    ''' </summary>
    Dim strTabla(3) As String
    ''' <summary>
    ''' strTabla and the arrays after it are sized independently. Nothing here keeps slot i of one
    ''' array consistent with slot i of another, so code that fills one slot must fill the matching
    ''' slots itself.
    ''' </summary>
    Dim strIndiceTabla(3) As String
    Dim strCamposTabla(3) As String
    Dim strCamposTablaSelect(3) As String
    Dim strTitulosColumnasTabla(3) As String
    Dim strSizeColumnasTabla(3) As String
    Dim strFormatoColumnasTabla(3) As String
    Dim strPositionColumnasTabla(3) As String
    ''' <summary>
    ''' vboolNewDialPlan and vboolCancelingAction start False and stay False until the form's code
    ''' sets them.
    ''' </summary>
    Dim vboolNewDialPlan As Boolean
    Dim vboolCancelingAction As Boolean
    ''' <summary>
    ''' vintAddnewValueTypeField starts at zero, so any check that runs before the first assignment
    ''' sees zero.
    ''' </summary>
    Dim vintAddnewValueTypeField As Integer
    ''' <summary>
    ''' vstrHostNameQuery is Nothing until assigned, like every String field here.
    ''' </summary>
    Dim vstrHostNameQuery As String

    ''' <summary>
    ''' These Public arrays hold four slots, 0 to 3. Every element is Nothing until a DataSet,
    ''' DataView or DataTable is stored in it, so callers must check the slot. Being Public, any
    ''' other code can also replace a whole array.
    ''' </summary>
    Public ds(3) As DataSet
    ''' <summary>
    ''' Storing a table in dtb(i) or a DataSet in ds(i) does not create a view in dv(i); each slot
    ''' of each array is filled on its own.
    ''' </summary>
    Public dv(3) As DataView
    Public dtb(3) As DataTable

    ''' <summary>
    ''' Declared without bounds, these three ComboBox arrays are Nothing rather than empty. Reading
    ''' Length or any element before a ReDim or an assignment throws NullReferenceException.
    ''' </summary>
    Public varComboIndicesReales() As ComboBox
    Public varComboIndicesFieldType() As ComboBox
    Public varComboIndicesFieldSize() As ComboBox

#End Region

    ''' <summary>
    ''' dsCtMstr10101 is Public and starts as Nothing, so code outside the form may both read it and
    ''' replace it.
    ''' </summary>
    Public dsCtMstr10101 As DataSet
    ''' <summary>
    ''' vboolAddingContact starts False.
    ''' </summary>
    Dim vboolAddingContact As Boolean
    ''' <summary>
    ''' clctrl holds a ClassDataControles instance only once one is assigned. Until then, any member
    ''' call made through it throws NullReferenceException.
    ''' </summary>
    Dim clctrl As ClassDataControles

End Class
