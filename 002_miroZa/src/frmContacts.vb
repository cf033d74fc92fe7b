<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmContacts
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These two Public fields can be read and replaced from any class that holds a reference to
    ''' this form. Both are Nothing until some code assigns them, so callers must check before using
    ''' them.
    ''' </summary>
    Public vCtrlTextBox1 As TextBox
    Public vCtrlComboBox1 As ComboBox

    ''' <summary>
    ''' String fields start as Nothing, not as an empty string. VB's = operator treats Nothing and
    ''' "" as equal, but calling .Length or .Trim on a Nothing string throws NullReferenceException.
    ''' </summary>
    Private vstrFormToRun As String
    Private objForm As Form
    Private FullTypeName As String
    ''' <summary>
    ''' FormInstanceType is Nothing until assigned, so any code that creates an instance from it
    ''' must run only after it is set.
    ''' </summary>
    Private FormInstanceType As Type

    ''' <summary>
    ''' selectQuery starts as Nothing and must be built before it is passed to any data command.
    ''' </summary>
    Private selectQuery As String
    'Array para la cantidad de tablas que contendrá el formulario
    Private strTabla() As String
    'Arrays para los campos índices, y nombres de campos reales a ser procesados en la DB, así como los campos tipo descripción que se mostrarán en los controles correspondientes.
    '   Ejemplo para el uso de estos arrays en un formulario:
    ' |TABLA1CAUSASINE|TABLA2TIPOSINE|TABLA3SEXOS|TABLA4ESTADOSCIVILES|TABLA5DEPARTAMENTOS
    '0=c.Or_Cause = cm.Code_Abbr AND ee.Dln = c.DLN AND ee.Empl_Nbr = c.Empl_Nbr
    Private strIndiceTabla() As String
    ''' <summary>
    ''' All the table and column arrays in this group are declared without bounds, so each one is
    ''' Nothing until a ReDim or array assignment. Reading Length, using UBound or indexing before
    ''' then throws. After a plain ReDim every String element is Nothing, and ReDim without Preserve
    ''' discards any values already stored.
    ''' </summary>
    Private strCamposTabla() As String
    Private strCamposTablaSelect() As String
    Private strTitulosColumnasTabla() As String
    Private strSizeColumnasTabla() As String
    Private strFormatoColumnasTabla() As String

    ''' <summary>
    ''' Boolean fields start as False and vintAddnewValueTypeField starts at 0 when the form is
    ''' constructed, so the form opens with every one of these flags cleared.
    ''' </summary>
    Private vboolNewDialPlan As Boolean
    Private vboolCancelingAction As Boolean
    Private vintAddnewValueTypeField As Integer
    Private vstrHostNameQuery As String

    ''' <summary>
    ''' ds, dv and dtb are unbounded arrays and stay Nothing until they are sized. Sizing them with
    ''' ReDim creates only the slots, and each element stays Nothing until a DataSet, DataView or
    ''' DataTable is assigned to it. Because these arrays are Public, other classes can replace or
    ''' resize them while this form is using them.
    ''' </summary>
    Public ds() As DataSet
    Public dv() As DataView
    Public dtb() As DataTable
    ''' <summary>
    ''' These ComboBox arrays follow the same rule: after ReDim every slot is Nothing until a
    ''' ComboBox reference is stored in it. Storing a reference here does not add a control to the
    ''' form or attach any event handlers.
    ''' </summary>
    Public varComboIndicesReales() As ComboBox
    Public varComboIndicesFieldType() As ComboBox
    Public varComboIndicesFieldSize() As ComboBox

    ''' <summary>
    ''' dsCtMstr10101 is Nothing until a DataSet is assigned to it, and being Public it can be read
    ''' or replaced from outside the form.
    ''' </summary>
    Public dsCtMstr10101 As DataSet

    ''' <summary>
    ''' vboolAddingContact starts False when the form is constructed.
    ''' </summary>
    Private vboolAddingContact As Boolean

    ' Clases
    Private clctrl As ClassDataControles

End Class
