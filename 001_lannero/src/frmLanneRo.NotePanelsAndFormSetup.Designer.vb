Imports System.ComponentModel
Imports System
Imports System.Collections.Generic
Imports System.Runtime.InteropServices
Imports System.Data.OleDb
Imports System.Data.DataTable
Imports System.Media
Imports System.Web
Imports System.Text.RegularExpressions
Imports NAudio
Imports NAudio.Wave
Imports System.Web.UI
Imports Microsoft.DirectX.AudioVideoPlayback
Imports MySql.Data.MySqlClient
Imports CustomerCustomizedControl
Imports System.Reflection.MethodBase
Imports System.Security.Cryptography
Imports System.Text.UTF8Encoding
Imports Afip
Imports System.Runtime.Serialization.Json
Imports System.Web.Script.Serialization
Imports System.Security.Cryptography.X509Certificates
Imports System.Threading.Thread
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports MySql.Data.Types
Imports System.Data.SqlClient
Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart16()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLanneRo))
        Dim DataGridViewCellStyle131 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle132 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle133 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle134 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle135 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.TableLayoutPanel50.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel50.Location = New System.Drawing.Point(4, 4)
        Me.TableLayoutPanel50.Name = "TableLayoutPanel50"
        Me.TableLayoutPanel50.RowCount = 2
        Me.TableLayoutPanel50.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 84.12017!))
        Me.TableLayoutPanel50.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 15.87983!))
        Me.TableLayoutPanel50.Size = New System.Drawing.Size(488, 206)
        Me.TableLayoutPanel50.TabIndex = 0
        Me.Panel118.BackColor = System.Drawing.Color.LightBlue
        Me.Panel118.Controls.Add(Me.btnCloseCustomNote2)
        Me.Panel118.Location = New System.Drawing.Point(3, 176)
        Me.Panel118.Name = "Panel118"
        Me.Panel118.Size = New System.Drawing.Size(482, 27)
        Me.Panel118.TabIndex = 0
        Me.btnCloseCustomNote2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnCloseCustomNote2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnCloseCustomNote2.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnCloseCustomNote2.FlatAppearance.BorderSize = 0
        Me.btnCloseCustomNote2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCloseCustomNote2.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCloseCustomNote2.Location = New System.Drawing.Point(0, 0)
        Me.btnCloseCustomNote2.Name = "btnCloseCustomNote2"
        Me.btnCloseCustomNote2.Size = New System.Drawing.Size(482, 27)
        Me.btnCloseCustomNote2.TabIndex = 383
        Me.btnCloseCustomNote2.Text = "Ok"
        Me.btnCloseCustomNote2.UseVisualStyleBackColor = True
        Me.TableLayoutPanel51.ColumnCount = 1
        Me.TableLayoutPanel51.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel51.Controls.Add(Me.Panel119, 0, 1)
        Me.TableLayoutPanel51.Controls.Add(Me.Panel120, 0, 0)
        Me.TableLayoutPanel51.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel51.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel51.Name = "TableLayoutPanel51"
        Me.TableLayoutPanel51.RowCount = 2
        Me.TableLayoutPanel51.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 83.59789!))
        Me.TableLayoutPanel51.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.40212!))
        Me.TableLayoutPanel51.Size = New System.Drawing.Size(482, 167)
        Me.TableLayoutPanel51.TabIndex = 1
        Me.Panel119.Controls.Add(Me.txtLabel288SelectedNoteDs2)
        Me.Panel119.Location = New System.Drawing.Point(3, 142)
        Me.Panel119.Name = "Panel119"
        Me.Panel119.Size = New System.Drawing.Size(476, 22)
        Me.Panel119.TabIndex = 0
        Me.txtLabel288SelectedNoteDs2.Location = New System.Drawing.Point(0, 0)
        Me.txtLabel288SelectedNoteDs2.Multiline = True
        Me.txtLabel288SelectedNoteDs2.Name = "txtLabel288SelectedNoteDs2"
        Me.txtLabel288SelectedNoteDs2.Size = New System.Drawing.Size(476, 22)
        Me.txtLabel288SelectedNoteDs2.TabIndex = 390
        Me.Panel120.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Panel120.Controls.Add(Me.Label92)
        Me.Panel120.Controls.Add(Me.btnCustomComments5)
        Me.Panel120.Controls.Add(Me.btnCustomComments1)
        Me.Panel120.Controls.Add(Me.btnCustomComments4)
        Me.Panel120.Controls.Add(Me.btnCustomComments2)
        Me.Panel120.Controls.Add(Me.btnCustomComments8)
        Me.Panel120.Controls.Add(Me.btnCustomComments3)
        Me.Panel120.Controls.Add(Me.btnCustomComments7)
        Me.Panel120.Controls.Add(Me.btnCustomComments6)
        Me.Panel120.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel120.Location = New System.Drawing.Point(3, 3)
        Me.Panel120.Name = "Panel120"
        Me.Panel120.Size = New System.Drawing.Size(476, 133)
        Me.Panel120.TabIndex = 1
        Me.Label92.BackColor = System.Drawing.Color.Transparent
        Me.Label92.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label92.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label92.Location = New System.Drawing.Point(11, 7)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(137, 16)
        Me.Label92.TabIndex = 205
        Me.Label92.Text = "Fixed Comments:"
        Me.Label92.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCustomComments5.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnCustomComments5.FlatAppearance.BorderSize = 0
        Me.btnCustomComments5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCustomComments5.Location = New System.Drawing.Point(11, 74)
        Me.btnCustomComments5.Name = "btnCustomComments5"
        Me.btnCustomComments5.Size = New System.Drawing.Size(112, 44)
        Me.btnCustomComments5.TabIndex = 390
        Me.btnCustomComments5.UseVisualStyleBackColor = False
        Me.btnCustomComments1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnCustomComments1.FlatAppearance.BorderSize = 0
        Me.btnCustomComments1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCustomComments1.Location = New System.Drawing.Point(10, 27)
        Me.btnCustomComments1.Name = "btnCustomComments1"
        Me.btnCustomComments1.Size = New System.Drawing.Size(112, 44)
        Me.btnCustomComments1.TabIndex = 195
        Me.btnCustomComments1.Text = "Note 1"
        Me.btnCustomComments1.UseVisualStyleBackColor = False
        Me.btnCustomComments4.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnCustomComments4.FlatAppearance.BorderSize = 0
        Me.btnCustomComments4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCustomComments4.Location = New System.Drawing.Point(355, 28)
        Me.btnCustomComments4.Name = "btnCustomComments4"
        Me.btnCustomComments4.Size = New System.Drawing.Size(112, 44)
        Me.btnCustomComments4.TabIndex = 389
        Me.btnCustomComments4.UseVisualStyleBackColor = False
        Me.btnCustomComments2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnCustomComments2.FlatAppearance.BorderSize = 0
        Me.btnCustomComments2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCustomComments2.Location = New System.Drawing.Point(125, 27)
        Me.btnCustomComments2.Name = "btnCustomComments2"
        Me.btnCustomComments2.Size = New System.Drawing.Size(112, 44)
        Me.btnCustomComments2.TabIndex = 384
        Me.btnCustomComments2.Text = "Note 2"
        Me.btnCustomComments2.UseVisualStyleBackColor = False
        Me.btnCustomComments8.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnCustomComments8.FlatAppearance.BorderSize = 0
        Me.btnCustomComments8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCustomComments8.Location = New System.Drawing.Point(356, 74)
        Me.btnCustomComments8.Name = "btnCustomComments8"
        Me.btnCustomComments8.Size = New System.Drawing.Size(112, 44)
        Me.btnCustomComments8.TabIndex = 388
        Me.btnCustomComments8.UseVisualStyleBackColor = False
        Me.btnCustomComments3.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnCustomComments3.FlatAppearance.BorderSize = 0
        Me.btnCustomComments3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCustomComments3.Location = New System.Drawing.Point(240, 27)
        Me.btnCustomComments3.Name = "btnCustomComments3"
        Me.btnCustomComments3.Size = New System.Drawing.Size(112, 44)
        Me.btnCustomComments3.TabIndex = 385
        Me.btnCustomComments3.UseVisualStyleBackColor = False
        Me.btnCustomComments7.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnCustomComments7.FlatAppearance.BorderSize = 0
        Me.btnCustomComments7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCustomComments7.Location = New System.Drawing.Point(241, 74)
        Me.btnCustomComments7.Name = "btnCustomComments7"
        Me.btnCustomComments7.Size = New System.Drawing.Size(112, 44)
        Me.btnCustomComments7.TabIndex = 387
        Me.btnCustomComments7.UseVisualStyleBackColor = False
        Me.btnCustomComments6.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnCustomComments6.FlatAppearance.BorderSize = 0
        Me.btnCustomComments6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCustomComments6.Location = New System.Drawing.Point(126, 74)
        Me.btnCustomComments6.Name = "btnCustomComments6"
        Me.btnCustomComments6.Size = New System.Drawing.Size(112, 44)
        Me.btnCustomComments6.TabIndex = 386
        Me.btnCustomComments6.UseVisualStyleBackColor = False
        Me.tlpPixelCustomNote.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.tlpPixelCustomNote.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpPixelCustomNote.ColumnCount = 1
        Me.tlpPixelCustomNote.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpPixelCustomNote.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpPixelCustomNote.Controls.Add(Me.TableLayoutPanel52, 0, 0)
        Me.tlpPixelCustomNote.Location = New System.Drawing.Point(164, 340)
        Me.tlpPixelCustomNote.Name = "tlpPixelCustomNote"
        Me.tlpPixelCustomNote.RowCount = 1
        Me.tlpPixelCustomNote.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.tlpPixelCustomNote.Size = New System.Drawing.Size(496, 214)
        Me.tlpPixelCustomNote.TabIndex = 456
        Me.tlpPixelCustomNote.Visible = False
        Me.TableLayoutPanel52.ColumnCount = 1
        Me.TableLayoutPanel52.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel52.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel52.Controls.Add(Me.Panel121, 0, 1)
        Me.TableLayoutPanel52.Controls.Add(Me.TableLayoutPanel53, 0, 0)
        Me.TableLayoutPanel52.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel52.Location = New System.Drawing.Point(4, 4)
        Me.TableLayoutPanel52.Name = "TableLayoutPanel52"
        Me.TableLayoutPanel52.RowCount = 2
        Me.TableLayoutPanel52.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 84.12017!))
        Me.TableLayoutPanel52.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 15.87983!))
        Me.TableLayoutPanel52.Size = New System.Drawing.Size(488, 206)
        Me.TableLayoutPanel52.TabIndex = 0
        Me.Panel121.BackColor = System.Drawing.Color.LightBlue
        Me.Panel121.Controls.Add(Me.btnPixelCustomClose)
        Me.Panel121.Controls.Add(Me.btnClosePixelCustomNote)
        Me.Panel121.Location = New System.Drawing.Point(3, 176)
        Me.Panel121.Name = "Panel121"
        Me.Panel121.Size = New System.Drawing.Size(482, 27)
        Me.Panel121.TabIndex = 0
        Me.btnPixelCustomClose.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPixelCustomClose.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnPixelCustomClose.FlatAppearance.BorderSize = 0
        Me.btnPixelCustomClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPixelCustomClose.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPixelCustomClose.Location = New System.Drawing.Point(258, 0)
        Me.btnPixelCustomClose.Name = "btnPixelCustomClose"
        Me.btnPixelCustomClose.Size = New System.Drawing.Size(222, 27)
        Me.btnPixelCustomClose.TabIndex = 384
        Me.btnPixelCustomClose.Text = "Close"
        Me.btnPixelCustomClose.UseVisualStyleBackColor = True
        Me.btnClosePixelCustomNote.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnClosePixelCustomNote.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnClosePixelCustomNote.FlatAppearance.BorderSize = 0
        Me.btnClosePixelCustomNote.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClosePixelCustomNote.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClosePixelCustomNote.Location = New System.Drawing.Point(-1, 0)
        Me.btnClosePixelCustomNote.Name = "btnClosePixelCustomNote"
        Me.btnClosePixelCustomNote.Size = New System.Drawing.Size(253, 27)
        Me.btnClosePixelCustomNote.TabIndex = 383
        Me.btnClosePixelCustomNote.Text = "Add Note"
        Me.btnClosePixelCustomNote.UseVisualStyleBackColor = True
        Me.TableLayoutPanel53.ColumnCount = 1
        Me.TableLayoutPanel53.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel53.Controls.Add(Me.Panel122, 0, 1)
        Me.TableLayoutPanel53.Controls.Add(Me.Panel123, 0, 0)
        Me.TableLayoutPanel53.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel53.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel53.Name = "TableLayoutPanel53"
        Me.TableLayoutPanel53.RowCount = 2
        Me.TableLayoutPanel53.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 83.59789!))
        Me.TableLayoutPanel53.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.40212!))
        Me.TableLayoutPanel53.Size = New System.Drawing.Size(482, 167)
        Me.TableLayoutPanel53.TabIndex = 1
        Me.Panel122.Controls.Add(Me.txtPixelCustomNote)
        Me.Panel122.Location = New System.Drawing.Point(3, 142)
        Me.Panel122.Name = "Panel122"
        Me.Panel122.Size = New System.Drawing.Size(476, 22)
        Me.Panel122.TabIndex = 0
        Me.txtPixelCustomNote.Location = New System.Drawing.Point(0, 0)
        Me.txtPixelCustomNote.Multiline = True
        Me.txtPixelCustomNote.Name = "txtPixelCustomNote"
        Me.txtPixelCustomNote.Size = New System.Drawing.Size(476, 22)
        Me.txtPixelCustomNote.TabIndex = 390
        Me.Panel123.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Panel123.Controls.Add(Me.lblCustomMultiItems)
        Me.Panel123.Controls.Add(Me.btnKitchenCustomNote5)
        Me.Panel123.Controls.Add(Me.btnKitchenComment)
        Me.Panel123.Controls.Add(Me.btnHotComment)
        Me.Panel123.Controls.Add(Me.btnBarComment)
        Me.Panel123.Controls.Add(Me.btnKitchenCustomNote8)
        Me.Panel123.Controls.Add(Me.btnPizzaComment)
        Me.Panel123.Controls.Add(Me.btnKitchenCustomNote7)
        Me.Panel123.Controls.Add(Me.btnKitchenCustomNote6)
        Me.Panel123.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel123.Location = New System.Drawing.Point(3, 3)
        Me.Panel123.Name = "Panel123"
        Me.Panel123.Size = New System.Drawing.Size(476, 133)
        Me.Panel123.TabIndex = 1
        Me.lblCustomMultiItems.BackColor = System.Drawing.Color.Transparent
        Me.lblCustomMultiItems.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCustomMultiItems.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCustomMultiItems.Location = New System.Drawing.Point(11, 5)
        Me.lblCustomMultiItems.Name = "lblCustomMultiItems"
        Me.lblCustomMultiItems.Size = New System.Drawing.Size(109, 15)
        Me.lblCustomMultiItems.TabIndex = 205
        Me.lblCustomMultiItems.Text = "Custom Note:"
        Me.lblCustomMultiItems.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnKitchenCustomNote5.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnKitchenCustomNote5.FlatAppearance.BorderSize = 0
        Me.btnKitchenCustomNote5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnKitchenCustomNote5.Location = New System.Drawing.Point(11, 74)
        Me.btnKitchenCustomNote5.Name = "btnKitchenCustomNote5"
        Me.btnKitchenCustomNote5.Size = New System.Drawing.Size(112, 44)
        Me.btnKitchenCustomNote5.TabIndex = 390
        Me.btnKitchenCustomNote5.UseVisualStyleBackColor = False
        Me.btnKitchenComment.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnKitchenComment.FlatAppearance.BorderSize = 0
        Me.btnKitchenComment.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnKitchenComment.Location = New System.Drawing.Point(10, 27)
        Me.btnKitchenComment.Name = "btnKitchenComment"
        Me.btnKitchenComment.Size = New System.Drawing.Size(112, 44)
        Me.btnKitchenComment.TabIndex = 195
        Me.btnKitchenComment.Text = "Kitchen"
        Me.btnKitchenComment.UseVisualStyleBackColor = False
        Me.btnHotComment.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnHotComment.FlatAppearance.BorderSize = 0
        Me.btnHotComment.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHotComment.Location = New System.Drawing.Point(355, 28)
        Me.btnHotComment.Name = "btnHotComment"
        Me.btnHotComment.Size = New System.Drawing.Size(112, 44)
        Me.btnHotComment.TabIndex = 389
        Me.btnHotComment.Text = "Hot"
        Me.btnHotComment.UseVisualStyleBackColor = False
        Me.btnBarComment.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnBarComment.FlatAppearance.BorderSize = 0
        Me.btnBarComment.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBarComment.Location = New System.Drawing.Point(125, 27)
        Me.btnBarComment.Name = "btnBarComment"
        Me.btnBarComment.Size = New System.Drawing.Size(112, 44)
        Me.btnBarComment.TabIndex = 384
        Me.btnBarComment.Text = "Bar"
        Me.btnBarComment.UseVisualStyleBackColor = False
        Me.btnKitchenCustomNote8.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnKitchenCustomNote8.FlatAppearance.BorderSize = 0
        Me.btnKitchenCustomNote8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnKitchenCustomNote8.Location = New System.Drawing.Point(356, 74)
        Me.btnKitchenCustomNote8.Name = "btnKitchenCustomNote8"
        Me.btnKitchenCustomNote8.Size = New System.Drawing.Size(112, 44)
        Me.btnKitchenCustomNote8.TabIndex = 388
        Me.btnKitchenCustomNote8.UseVisualStyleBackColor = False
        Me.btnPizzaComment.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnPizzaComment.FlatAppearance.BorderSize = 0
        Me.btnPizzaComment.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPizzaComment.Location = New System.Drawing.Point(240, 27)
        Me.btnPizzaComment.Name = "btnPizzaComment"
        Me.btnPizzaComment.Size = New System.Drawing.Size(112, 44)
        Me.btnPizzaComment.TabIndex = 385
        Me.btnPizzaComment.Text = "Pizza"
        Me.btnPizzaComment.UseVisualStyleBackColor = False
        Me.btnKitchenCustomNote7.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnKitchenCustomNote7.FlatAppearance.BorderSize = 0
        Me.btnKitchenCustomNote7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnKitchenCustomNote7.Location = New System.Drawing.Point(241, 74)
        Me.btnKitchenCustomNote7.Name = "btnKitchenCustomNote7"
        Me.btnKitchenCustomNote7.Size = New System.Drawing.Size(112, 44)
        Me.btnKitchenCustomNote7.TabIndex = 387
        Me.btnKitchenCustomNote7.UseVisualStyleBackColor = False
        Me.btnKitchenCustomNote6.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnKitchenCustomNote6.FlatAppearance.BorderSize = 0
        Me.btnKitchenCustomNote6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnKitchenCustomNote6.Location = New System.Drawing.Point(126, 74)
        Me.btnKitchenCustomNote6.Name = "btnKitchenCustomNote6"
        Me.btnKitchenCustomNote6.Size = New System.Drawing.Size(112, 44)
        Me.btnKitchenCustomNote6.TabIndex = 386
        Me.btnKitchenCustomNote6.UseVisualStyleBackColor = False
        Me.tlpFixedProductPrice.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.tlpFixedProductPrice.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.tlpFixedProductPrice.ColumnCount = 1
        Me.tlpFixedProductPrice.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpFixedProductPrice.Controls.Add(Me.TableLayoutPanel54, 0, 0)
        Me.tlpFixedProductPrice.Location = New System.Drawing.Point(116, 275)
        Me.tlpFixedProductPrice.Name = "tlpFixedProductPrice"
        Me.tlpFixedProductPrice.RowCount = 1
        Me.tlpFixedProductPrice.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpFixedProductPrice.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 152.0!))
        Me.tlpFixedProductPrice.Size = New System.Drawing.Size(317, 153)
        Me.tlpFixedProductPrice.TabIndex = 457
        Me.tlpFixedProductPrice.Visible = False
        Me.TableLayoutPanel54.ColumnCount = 1
        Me.TableLayoutPanel54.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel54.Controls.Add(Me.Panel124, 0, 0)
        Me.TableLayoutPanel54.Controls.Add(Me.Panel125, 0, 2)
        Me.TableLayoutPanel54.Controls.Add(Me.Panel126, 0, 1)
        Me.TableLayoutPanel54.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel54.Location = New System.Drawing.Point(4, 4)
        Me.TableLayoutPanel54.Name = "TableLayoutPanel54"
        Me.TableLayoutPanel54.RowCount = 3
        Me.TableLayoutPanel54.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel54.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 47.0!))
        Me.TableLayoutPanel54.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 54.0!))
        Me.TableLayoutPanel54.Size = New System.Drawing.Size(309, 145)
        Me.TableLayoutPanel54.TabIndex = 0
        Me.Panel124.BackColor = System.Drawing.Color.LightBlue
        Me.Panel124.Controls.Add(Me.lblCustomAmountProductDesc)
        Me.Panel124.Controls.Add(Me.CheckBox1)
        Me.Panel124.Controls.Add(Me.lblFixedCustomAmount)
        Me.Panel124.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel124.Location = New System.Drawing.Point(3, 3)
        Me.Panel124.Name = "Panel124"
        Me.Panel124.Size = New System.Drawing.Size(303, 38)
        Me.Panel124.TabIndex = 0
        Me.lblCustomAmountProductDesc.AutoSize = True
        Me.lblCustomAmountProductDesc.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblCustomAmountProductDesc.Location = New System.Drawing.Point(146, 16)
        Me.lblCustomAmountProductDesc.Name = "lblCustomAmountProductDesc"
        Me.lblCustomAmountProductDesc.Size = New System.Drawing.Size(0, 13)
        Me.lblCustomAmountProductDesc.TabIndex = 738
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(237, 16)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(98, 17)
        Me.CheckBox1.TabIndex = 391
        Me.CheckBox1.Text = "Is Custom Note"
        Me.CheckBox1.UseVisualStyleBackColor = True
        Me.CheckBox1.Visible = False
        Me.lblFixedCustomAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFixedCustomAmount.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblFixedCustomAmount.Location = New System.Drawing.Point(5, 11)
        Me.lblFixedCustomAmount.Name = "lblFixedCustomAmount"
        Me.lblFixedCustomAmount.Size = New System.Drawing.Size(152, 20)
        Me.lblFixedCustomAmount.TabIndex = 737
        Me.lblFixedCustomAmount.Tag = "SNSNSNSXX.dtDcScrN45101@NtfySMS"
        Me.lblFixedCustomAmount.Text = "Custom Amount:"
        Me.Panel125.BackColor = System.Drawing.Color.LightBlue
        Me.Panel125.Controls.Add(Me.btnProductNoteCustomAmount)
        Me.Panel125.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel125.Location = New System.Drawing.Point(3, 94)
        Me.Panel125.Name = "Panel125"
        Me.Panel125.Size = New System.Drawing.Size(303, 48)
        Me.Panel125.TabIndex = 1
        Me.btnProductNoteCustomAmount.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnProductNoteCustomAmount.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnProductNoteCustomAmount.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnProductNoteCustomAmount.FlatAppearance.BorderSize = 0
        Me.btnProductNoteCustomAmount.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnProductNoteCustomAmount.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnProductNoteCustomAmount.Location = New System.Drawing.Point(0, 0)
        Me.btnProductNoteCustomAmount.Name = "btnProductNoteCustomAmount"
        Me.btnProductNoteCustomAmount.Size = New System.Drawing.Size(303, 48)
        Me.btnProductNoteCustomAmount.TabIndex = 382
        Me.btnProductNoteCustomAmount.Text = "Ok"
        Me.btnProductNoteCustomAmount.UseVisualStyleBackColor = True
        Me.Panel126.BackColor = System.Drawing.SystemColors.Window
        Me.Panel126.Controls.Add(Me.txtCustomAmountDescript)
        Me.Panel126.Controls.Add(Me.txtCustomAmountValue)
        Me.Panel126.Controls.Add(Me.txtCustomAmountItemCode)
        Me.Panel126.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel126.Location = New System.Drawing.Point(3, 47)
        Me.Panel126.Name = "Panel126"
        Me.Panel126.Size = New System.Drawing.Size(303, 41)
        Me.Panel126.TabIndex = 2
        Me.txtCustomAmountDescript.Location = New System.Drawing.Point(106, 30)
        Me.txtCustomAmountDescript.MaxLength = 60
        Me.txtCustomAmountDescript.Multiline = True
        Me.txtCustomAmountDescript.Name = "txtCustomAmountDescript"
        Me.txtCustomAmountDescript.Size = New System.Drawing.Size(90, 21)
        Me.txtCustomAmountDescript.TabIndex = 385
        Me.txtCustomAmountDescript.Visible = False
        Me.txtCustomAmountValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCustomAmountValue.Location = New System.Drawing.Point(1, 4)
        Me.txtCustomAmountValue.Name = "txtCustomAmountValue"
        Me.txtCustomAmountValue.Size = New System.Drawing.Size(299, 26)
        Me.txtCustomAmountValue.TabIndex = 234
        Me.txtCustomAmountValue.Text = "0.00"
        Me.txtCustomAmountItemCode.Location = New System.Drawing.Point(6, 37)
        Me.txtCustomAmountItemCode.MaxLength = 60
        Me.txtCustomAmountItemCode.Multiline = True
        Me.txtCustomAmountItemCode.Name = "txtCustomAmountItemCode"
        Me.txtCustomAmountItemCode.Size = New System.Drawing.Size(90, 21)
        Me.txtCustomAmountItemCode.TabIndex = 384
        Me.txtCustomAmountItemCode.Visible = False
        Me.tlpBreakOptionList.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.tlpBreakOptionList.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.tlpBreakOptionList.ColumnCount = 1
        Me.tlpBreakOptionList.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpBreakOptionList.Controls.Add(Me.Panel127, 0, 0)
        Me.tlpBreakOptionList.Controls.Add(Me.Panel129, 0, 1)
        Me.tlpBreakOptionList.Location = New System.Drawing.Point(1570, 323)
        Me.tlpBreakOptionList.Name = "tlpBreakOptionList"
        Me.tlpBreakOptionList.RowCount = 2
        Me.tlpBreakOptionList.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpBreakOptionList.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 43.0!))
        Me.tlpBreakOptionList.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 210.0!))
        Me.tlpBreakOptionList.Size = New System.Drawing.Size(208, 256)
        Me.tlpBreakOptionList.TabIndex = 458
        Me.tlpBreakOptionList.Visible = False
        Me.Panel127.Controls.Add(Me.lstBreakOptions)
        Me.Panel127.Controls.Add(Me.Panel128)
        Me.Panel127.Location = New System.Drawing.Point(6, 6)
        Me.Panel127.Name = "Panel127"
        Me.Panel127.Size = New System.Drawing.Size(196, 198)
        Me.Panel127.TabIndex = 0
        Me.lstBreakOptions.FormattingEnabled = True
        Me.lstBreakOptions.IntegralHeight = False
        Me.lstBreakOptions.Location = New System.Drawing.Point(0, 25)
        Me.lstBreakOptions.Name = "lstBreakOptions"
        Me.lstBreakOptions.Size = New System.Drawing.Size(193, 172)
        Me.lstBreakOptions.TabIndex = 206
        Me.Panel128.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Panel128.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel128.Controls.Add(Me.Label139)
        Me.Panel128.Location = New System.Drawing.Point(0, 3)
        Me.Panel128.Name = "Panel128"
        Me.Panel128.Size = New System.Drawing.Size(196, 22)
        Me.Panel128.TabIndex = 205
        Me.Label139.BackColor = System.Drawing.Color.Transparent
        Me.Label139.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label139.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label139.Location = New System.Drawing.Point(0, 2)
        Me.Label139.Name = "Label139"
        Me.Label139.Size = New System.Drawing.Size(128, 14)
        Me.Label139.TabIndex = 0
        Me.Label139.Text = "Break List:"
        Me.Label139.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Panel129.BackColor = System.Drawing.Color.LightBlue
        Me.Panel129.Controls.Add(Me.btnCloseBkOpt)
        Me.Panel129.Controls.Add(Me.btnStartBreak)
        Me.Panel129.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel129.Location = New System.Drawing.Point(6, 213)
        Me.Panel129.Name = "Panel129"
        Me.Panel129.Size = New System.Drawing.Size(196, 37)
        Me.Panel129.TabIndex = 1
        Me.btnCloseBkOpt.FlatAppearance.BorderSize = 0
        Me.btnCloseBkOpt.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCloseBkOpt.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCloseBkOpt.Location = New System.Drawing.Point(101, 0)
        Me.btnCloseBkOpt.Name = "btnCloseBkOpt"
        Me.btnCloseBkOpt.Size = New System.Drawing.Size(93, 37)
        Me.btnCloseBkOpt.TabIndex = 226
        Me.btnCloseBkOpt.Text = "Close"
        Me.btnCloseBkOpt.UseVisualStyleBackColor = True
        Me.btnStartBreak.FlatAppearance.BorderSize = 0
        Me.btnStartBreak.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnStartBreak.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStartBreak.Location = New System.Drawing.Point(0, 0)
        Me.btnStartBreak.Name = "btnStartBreak"
        Me.btnStartBreak.Size = New System.Drawing.Size(93, 37)
        Me.btnStartBreak.TabIndex = 225
        Me.btnStartBreak.Text = "Go Break"
        Me.btnStartBreak.UseVisualStyleBackColor = True
        Me.tlpServiceCharge.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.tlpServiceCharge.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.tlpServiceCharge.ColumnCount = 1
        Me.tlpServiceCharge.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpServiceCharge.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpServiceCharge.Controls.Add(Me.Panel130, 0, 0)
        Me.tlpServiceCharge.Controls.Add(Me.Panel131, 0, 1)
        Me.tlpServiceCharge.Location = New System.Drawing.Point(476, 605)
        Me.tlpServiceCharge.Name = "tlpServiceCharge"
        Me.tlpServiceCharge.RowCount = 2
        Me.tlpServiceCharge.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.tlpServiceCharge.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.tlpServiceCharge.Size = New System.Drawing.Size(339, 354)
        Me.tlpServiceCharge.TabIndex = 459
        Me.tlpServiceCharge.Visible = False
        Me.Panel130.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Panel130.Controls.Add(Me.lstServicesChargeAmount)
        Me.Panel130.Controls.Add(Me.lstServicesChargeTp)
        Me.Panel130.Controls.Add(Me.lstServicesChargeNo)
        Me.Panel130.Controls.Add(Me.Label104)
        Me.Panel130.Controls.Add(Me.TableLayoutPanel55)
        Me.Panel130.Location = New System.Drawing.Point(6, 6)
        Me.Panel130.Name = "Panel130"
        Me.Panel130.Size = New System.Drawing.Size(327, 284)
        Me.Panel130.TabIndex = 0
        Me.lstServicesChargeAmount.FormattingEnabled = True
        Me.lstServicesChargeAmount.Location = New System.Drawing.Point(262, 265)
        Me.lstServicesChargeAmount.Name = "lstServicesChargeAmount"
        Me.lstServicesChargeAmount.Size = New System.Drawing.Size(54, 30)
        Me.lstServicesChargeAmount.TabIndex = 209
        Me.lstServicesChargeAmount.Visible = False
        Me.lstServicesChargeTp.FormattingEnabled = True
        Me.lstServicesChargeTp.Location = New System.Drawing.Point(259, 247)
        Me.lstServicesChargeTp.Name = "lstServicesChargeTp"
        Me.lstServicesChargeTp.Size = New System.Drawing.Size(54, 30)
        Me.lstServicesChargeTp.TabIndex = 208
        Me.lstServicesChargeTp.Visible = False
        Me.lstServicesChargeNo.FormattingEnabled = True
        Me.lstServicesChargeNo.Location = New System.Drawing.Point(259, 225)
        Me.lstServicesChargeNo.Name = "lstServicesChargeNo"
        Me.lstServicesChargeNo.Size = New System.Drawing.Size(54, 30)
        Me.lstServicesChargeNo.TabIndex = 207
        Me.lstServicesChargeNo.Visible = False
        Me.Label104.BackColor = System.Drawing.Color.Transparent
        Me.Label104.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label104.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label104.Location = New System.Drawing.Point(3, 4)
        Me.Label104.Name = "Label104"
        Me.Label104.Size = New System.Drawing.Size(156, 15)
        Me.Label104.TabIndex = 205
        Me.Label104.Text = "Service Charge:"
        Me.Label104.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TableLayoutPanel55.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.OutsetDouble
        Me.TableLayoutPanel55.ColumnCount = 1
        Me.TableLayoutPanel55.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel55.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel55.Controls.Add(Me.lstServicesChargeDs, 0, 0)
        Me.TableLayoutPanel55.Location = New System.Drawing.Point(4, 22)
        Me.TableLayoutPanel55.Name = "TableLayoutPanel55"
        Me.TableLayoutPanel55.RowCount = 1
        Me.TableLayoutPanel55.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.10169!))
        Me.TableLayoutPanel55.Size = New System.Drawing.Size(321, 236)
        Me.TableLayoutPanel55.TabIndex = 194
        Me.lstServicesChargeDs.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstServicesChargeDs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstServicesChargeDs.FormattingEnabled = True
        Me.lstServicesChargeDs.Location = New System.Drawing.Point(6, 6)
        Me.lstServicesChargeDs.Name = "lstServicesChargeDs"
        Me.lstServicesChargeDs.Size = New System.Drawing.Size(309, 224)
        Me.lstServicesChargeDs.TabIndex = 0
        Me.Panel131.BackColor = System.Drawing.Color.LightBlue
        Me.Panel131.Controls.Add(Me.btnFixedAmntSrvChrg)
        Me.Panel131.Controls.Add(Me.btnSelectSrvChrg)
        Me.Panel131.Controls.Add(Me.btnCloseSrvChrg)
        Me.Panel131.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel131.Location = New System.Drawing.Point(6, 304)
        Me.Panel131.Name = "Panel131"
        Me.Panel131.Size = New System.Drawing.Size(327, 44)
        Me.Panel131.TabIndex = 1
        Me.btnFixedAmntSrvChrg.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnFixedAmntSrvChrg.Location = New System.Drawing.Point(4, 6)
        Me.btnFixedAmntSrvChrg.Name = "btnFixedAmntSrvChrg"
        Me.btnFixedAmntSrvChrg.Size = New System.Drawing.Size(70, 34)
        Me.btnFixedAmntSrvChrg.TabIndex = 215
        Me.btnFixedAmntSrvChrg.Text = "Fixed"
        Me.btnFixedAmntSrvChrg.UseVisualStyleBackColor = True
        Me.btnFixedAmntSrvChrg.Visible = False
        Me.btnSelectSrvChrg.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnSelectSrvChrg.Location = New System.Drawing.Point(180, 6)
        Me.btnSelectSrvChrg.Name = "btnSelectSrvChrg"
        Me.btnSelectSrvChrg.Size = New System.Drawing.Size(70, 34)
        Me.btnSelectSrvChrg.TabIndex = 210
        Me.btnSelectSrvChrg.Text = "Apply"
        Me.btnSelectSrvChrg.UseVisualStyleBackColor = True
        Me.btnCloseSrvChrg.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnCloseSrvChrg.Location = New System.Drawing.Point(253, 6)
        Me.btnCloseSrvChrg.Name = "btnCloseSrvChrg"
        Me.btnCloseSrvChrg.Size = New System.Drawing.Size(70, 34)
        Me.btnCloseSrvChrg.TabIndex = 206
        Me.btnCloseSrvChrg.Text = "Close"
        Me.btnCloseSrvChrg.UseVisualStyleBackColor = True
        Me.Username.HeaderText = "Qty"
        Me.Username.Name = "Username"
        Me.Username.Width = 34
        Me.Size.HeaderText = "Size"
        Me.Size.Name = "Size"
        Me.Size.Visible = False
        Me.Size.Width = 40
        DataGridViewCellStyle131.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Status.DefaultCellStyle = DataGridViewCellStyle131
        Me.Status.HeaderText = "Description"
        Me.Status.Name = "Status"
        Me.Status.Width = 180
        DataGridViewCellStyle132.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle132.Format = "N2"
        DataGridViewCellStyle132.NullValue = Nothing
        Me.TalkingTo.DefaultCellStyle = DataGridViewCellStyle132
        Me.TalkingTo.HeaderText = "Price"
        Me.TalkingTo.Name = "TalkingTo"
        Me.TalkingTo.Width = 65
        DataGridViewCellStyle133.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle133.Format = "N2"
        DataGridViewCellStyle133.NullValue = Nothing
        Me.Ext.DefaultCellStyle = DataGridViewCellStyle133
        Me.Ext.HeaderText = "Total"
        Me.Ext.Name = "Ext"
        Me.Ext.Width = 65
        DataGridViewCellStyle134.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle134.Format = "N2"
        DataGridViewCellStyle134.NullValue = Nothing
        Me.Tax.DefaultCellStyle = DataGridViewCellStyle134
        Me.Tax.HeaderText = "Tax"
        Me.Tax.Name = "Tax"
        Me.Tax.Width = 75
        Me.ItemID.HeaderText = "Item ID"
        Me.ItemID.Name = "ItemID"
        Me.ItemID.Width = 75
        Me.ItemSizeID.HeaderText = "Item Size ID"
        Me.ItemSizeID.Name = "ItemSizeID"
        Me.ItemSizeID.Visible = False
        Me.ItemSizeID.Width = 75
        Me.StoreID.HeaderText = "Store ID"
        Me.StoreID.Name = "StoreID"
        Me.StoreID.Visible = False
        Me.StoreName.HeaderText = "Store Name"
        Me.StoreName.Name = "StoreName"
        Me.StoreName.Visible = False
        DataGridViewCellStyle135.Format = "N2"
        DataGridViewCellStyle135.NullValue = Nothing
        Me.ItemCost.DefaultCellStyle = DataGridViewCellStyle135
        Me.ItemCost.HeaderText = "Item Cost"
        Me.ItemCost.Name = "ItemCost"
        Me.ItemCost.Visible = False
        Me.ItemCost.Width = 75
        Me.FreeShippingIncluded.HeaderText = "Applied"
        Me.FreeShippingIncluded.Name = "FreeShippingIncluded"
        Me.FreeShippingIncluded.Width = 75
        Me.TaxPayment.HeaderText = "Custom"
        Me.TaxPayment.Name = "TaxPayment"
        Me.TaxPayment.Width = 75
        Me.TaxIncluded.HeaderText = "Coupon"
        Me.TaxIncluded.Name = "TaxIncluded"
        Me.TaxIncluded.Width = 75
        Me.PriceMode.HeaderText = "Price Mode"
        Me.PriceMode.Name = "PriceMode"
        Me.ProductNote.HeaderText = "Product Note"
        Me.ProductNote.Name = "ProductNote"
        Me.ItemType.HeaderText = "Item Type"
        Me.ItemType.Name = "ItemType"
        Me.DescriptionWebSite.HeaderText = "Website Product Name"
        Me.DescriptionWebSite.Name = "DescriptionWebSite"
        Me.ModType.HeaderText = "Mod Type"
        Me.ModType.Name = "ModType"
        Me.ModGrp.HeaderText = "Modifier Group"
        Me.ModGrp.Name = "ModGrp"
        Me.ItemNumber.HeaderText = "Item Number"
        Me.ItemNumber.Name = "ItemNumber"
        Me.ModQty.HeaderText = "Modifier Qty"
        Me.ModQty.Name = "ModQty"
        Me.RowItemNo.HeaderText = "Row Item No."
        Me.RowItemNo.Name = "RowItemNo"
        Me.GrpCodeId.HeaderText = "Group Code Id"
        Me.GrpCodeId.Name = "GrpCodeId"
        Me.GroupOfGroup.HeaderText = "Group Header"
        Me.GroupOfGroup.Name = "GroupOfGroup"
        Me.KeyOpt.HeaderText = "Key Option"
        Me.KeyOpt.Name = "KeyOpt"
        Me.DetailModOfMod.HeaderText = "Child Modifier"
        Me.DetailModOfMod.Name = "DetailModOfMod"
        Me.RelModDocId.HeaderText = "RelMod DocID"
        Me.RelModDocId.Name = "RelModDocId"
        Me.RelModModID.HeaderText = "RelMod ModID"
        Me.RelModModID.Name = "RelModModID"
        Me.ItemIDPx.HeaderText = "POS Item ID"
        Me.ItemIDPx.Name = "ItemIDPx"
        Me.ParentID.HeaderText = "Parent ID"
        Me.ParentID.Name = "ParentID"
        Me.AnswerID.HeaderText = "Answer ID"
        Me.AnswerID.Name = "AnswerID"
        Me.AnswerPrice.HeaderText = "Answer Price"
        Me.AnswerPrice.Name = "AnswerPrice"
        Me.ForcedAnswer.HeaderText = "Forced Answer"
        Me.ForcedAnswer.Name = "ForcedAnswer"
        Me.ComboItemID.HeaderText = "Combo Item ID"
        Me.ComboItemID.Name = "ComboItemID"
        Me.Column1ComboItmType.HeaderText = "ComboItmType"
        Me.Column1ComboItmType.Name = "Column1ComboItmType"
        Me.ComboMealGroupId.HeaderText = "ComboMealGroupId"
        Me.ComboMealGroupId.Name = "ComboMealGroupId"
        Me.ComboMealObject.HeaderText = "ComboMealObject"
        Me.ComboMealObject.Name = "ComboMealObject"
        Me.ComboMealInf1.HeaderText = "ComboMealInf1"
        Me.ComboMealInf1.Name = "ComboMealInf1"
        Me.Column1ComboGroupItemDef.HeaderText = "ComboGroupItemDef"
        Me.Column1ComboGroupItemDef.Name = "Column1ComboGroupItemDef"
        Me.Img.HeaderText = ""
        Me.Img.Name = "Img"
        Me.Img.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Img.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Img.Width = 30
        Me.RndDiscountID.HeaderText = "Rnd Discount ID"
        Me.RndDiscountID.Name = "RndDiscountID"
        Me.UserDef1.HeaderText = "UserDef1"
        Me.UserDef1.Name = "UserDef1"
        Me.UserDef1.Visible = False
        '
        'frmLanneRo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ClientSize = New System.Drawing.Size(1348, 703)
        Me.Controls.Add(Me.tlpFN11DiscountList)
        Me.Controls.Add(Me.tlpPanelNotes)
        Me.Controls.Add(Me.tlpPixelCustomNote)
        Me.Controls.Add(Me.tlpFN9ProductNotes2)
        Me.Controls.Add(Me.tlpServiceCharge)
        Me.Controls.Add(Me.tlpFN10PaymentMethod)
        Me.Controls.Add(Me.tlpFixedProductPrice)
        Me.Controls.Add(Me.tlpBreakOptionList)
        Me.Controls.Add(Me.tlpFramePayment)
        Me.Controls.Add(Me.tlpFN9ProductNotes)
        Me.Controls.Add(Me.tlpMicrosPOSPaymentOptions)
        Me.Controls.Add(Me.tlpQueueOffLine)
        Me.Controls.Add(Me.tlpCallDispositions)
        Me.Controls.Add(Me.tlpPanelTaxIDInfo)
        Me.Controls.Add(Me.tlpFN6LastOrderInfo)
        Me.Controls.Add(Me.tlpCustomerNoteInfo)
        Me.Controls.Add(Me.tlpContactPhone)
        Me.Controls.Add(Me.tlpWrapTime)
        Me.Controls.Add(Me.tlpTipoGrupoComprobante)
        Me.Controls.Add(Me.tlpTimerDebug)
        Me.Controls.Add(Me.tlpSMSNotification)
        Me.Controls.Add(Me.tlpSettings)
        Me.Controls.Add(Me.tlpSetNewLabel)
        Me.Controls.Add(Me.tlpSelectCompany)
        Me.Controls.Add(Me.tlpProdutNoteNewPOS)
        Me.Controls.Add(Me.tlpPanelPhoto)
        Me.Controls.Add(Me.tlpMemberTokenList)
        Me.Controls.Add(Me.tlpFNCustomerInfo)
        Me.Controls.Add(Me.tlpFN19PanelPassword)
        Me.Controls.Add(Me.tlpFN17OutofSales)
        Me.Controls.Add(Me.tlpFN17LocationOutofSales)
        Me.Controls.Add(Me.tlpFN15PhoneBook)
        Me.Controls.Add(Me.tlpFN14LastOrderRef)
        Me.Controls.Add(Me.tlpFN12ChangeProductPrice)
        Me.Controls.Add(Me.tlpDebutTimer)
        Me.Controls.Add(Me.tlpCtListPhones)
        Me.Controls.Add(Me.tlpContanerScripting)
        Me.Controls.Add(Me.tlpBrowser2)
        Me.Controls.Add(Me.tlpBreakTime)
        Me.Controls.Add(Me.tlpBluePayToken)
        Me.Controls.Add(Me.tlpBirdday)
        Me.Controls.Add(Me.tlpAppSSearch)
        Me.Controls.Add(Me.tlpAppSAddressSearch)
        Me.Controls.Add(Me.tlpFN4POSResponse)
        Me.Controls.Add(Me.tlpUtility)
        Me.Controls.Add(Me.TLayoutGeneralBase)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.txtEmailClient)
        Me.Controls.Add(Me.txtNote)
        Me.Controls.Add(Me.grdItemsMod1)
        Me.Controls.Add(Me.tlpFN6ModifiersGrid3)
        Me.Controls.Add(Me.tlpFN6ModifiersGrid)
        Me.Controls.Add(Me.cmbCreditCardType)
        Me.Controls.Add(Me.cmbCodCreditCardType)
        Me.Controls.Add(Me.ToolStrip6)
        Me.Controls.Add(Me.stbStatus)
        Me.Controls.Add(Me.tbpMicSound)
        Me.Controls.Add(Me.tpMoreFields)
        Me.Controls.Add(Me.cboOutputDevices)
        Me.Controls.Add(Me.cboInputDevices)
        Me.Controls.Add(Me.TableLayoutPanel1)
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
        Me.Controls.Add(Me.SpkProgBar)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.Name = "frmLanneRo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "   LanneRo - Restaurant Call Center Solution"
        CType(Me.SliderSpkVol, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SliderMicVol, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel12Lines.ResumeLayout(false)
        Me.TableLayoutPanel4.ResumeLayout(false)
        Me.GroupBox3.ResumeLayout(false)
        Me.Panel13.ResumeLayout(false)
        Me.PanelIncomingCall.ResumeLayout(false)
        Me.TableLayoutPanel5.ResumeLayout(false)
        Me.GroupBox4.ResumeLayout(false)
        CType(Me.dgrdGrdIncomingCall,System.ComponentModel.ISupportInitialize).EndInit
        Me.Panel16.ResumeLayout(false)
        Me.PanelCampaign.ResumeLayout(false)
        Me.Panel9.ResumeLayout(false)
        Me.Panel9.PerformLayout
        CType(Me.PictureBox4,System.ComponentModel.ISupportInitialize).EndInit
        Me.TableLayoutPanel1.ResumeLayout(false)
        Me.Panel10.ResumeLayout(false)
        Me.Panel10.PerformLayout
        Me.Panel11.ResumeLayout(false)
        CType(Me.TrackBarRecording,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.tbBalanceRec,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.TrackBarPlayback,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.tbBalancePlayB,System.ComponentModel.ISupportInitialize).EndInit
        Me.tlpQueueOffLine.ResumeLayout(false)
        Me.Panel14.ResumeLayout(false)
        Me.TableLayoutPanel7.ResumeLayout(false)
        Me.TableLayoutPanel7.PerformLayout
        Me.Panel108.ResumeLayout(false)
        Me.tlpBreakTime.ResumeLayout(false)
        Me.Panel17.ResumeLayout(false)
        Me.TableLayoutPanel8.ResumeLayout(false)
        Me.TableLayoutPanel8.PerformLayout
        Me.Panel93.ResumeLayout(false)
        Me.tlpWrapTime.ResumeLayout(false)
        Me.Panel18.ResumeLayout(false)
        Me.TableLayoutPanel9.ResumeLayout(false)
        Me.TableLayoutPanel9.PerformLayout
        Me.Panel115.ResumeLayout(false)
        Me.tlpBirdday.ResumeLayout(false)
        Me.Panel19.ResumeLayout(false)
        Me.TableLayoutPanel6.ResumeLayout(false)
        Me.TableLayoutPanel6.PerformLayout
        Me.Panel91.ResumeLayout(false)
        Me.tlpContactPhone.ResumeLayout(false)
        Me.Panel20.ResumeLayout(false)
        Me.Panel20.PerformLayout
        Me.Panel95.ResumeLayout(false)
        Me.TableLayoutPanel48.ResumeLayout(false)
        Me.tpMoreFields.ResumeLayout(false)
        Me.Panel21.ResumeLayout(false)
        Me.Panel21.PerformLayout
        Me.tlpCallDispositions.ResumeLayout(false)
        Me.Panel23.ResumeLayout(false)
        Me.Panel24.ResumeLayout(false)
        Me.Panel94.ResumeLayout(false)
        CType(Me.vsuao,System.ComponentModel.ISupportInitialize).EndInit
        Me.GroupBox9.ResumeLayout(false)
        CType(Me.DataGridView1,System.ComponentModel.ISupportInitialize).EndInit
        Me.Panel25.ResumeLayout(false)
        Me.tbpMicSound.ResumeLayout(false)
        Me.Panel27.ResumeLayout(false)
        CType(Me.tbMicphone,System.ComponentModel.ISupportInitialize).EndInit
        Me.Panel28.ResumeLayout(false)
        Me.tlpSetNewLabel.ResumeLayout(false)
        Me.Panel31.ResumeLayout(false)
        Me.Panel31.PerformLayout
        Me.Panel32.ResumeLayout(false)
        Me.Panel110.ResumeLayout(false)
        Me.MenuStrip1.ResumeLayout(false)
        Me.MenuStrip1.PerformLayout
        Me.Panel8Promotions.ResumeLayout(false)
        Me.TableLayoutPanel3.ResumeLayout(false)
        Me.GroupBoxBasePromo.ResumeLayout(false)
        Me.Panel56.ResumeLayout(false)
        Me.Panel26.ResumeLayout(false)
        CType(Me.imgPictOffers,System.ComponentModel.ISupportInitialize).EndInit
        Me.Panel12.ResumeLayout(false)
        Me.PanelOdetails.ResumeLayout(false)
        Me.ctToolBarImport.ResumeLayout(false)
        Me.ctToolBarImport.PerformLayout
        Me.Panel36.ResumeLayout(false)
        Me.Panel36.PerformLayout
        CType(Me.PictureBox5,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.grdShoppingCar,System.ComponentModel.ISupportInitialize).EndInit
        Me.GroupBox16.ResumeLayout(false)
        Me.GroupBox16.PerformLayout
        Me.PanelData.ResumeLayout(false)
        Me.TabControl2.ResumeLayout(false)
        Me.TabPage6.ResumeLayout(false)
        Me.ToolStrip5.ResumeLayout(false)
        Me.ToolStrip5.PerformLayout
        Me.GroupBoxMenuProduct.ResumeLayout(false)
        Me.PanelTabGral4_5.ResumeLayout(false)
        Me.ctToolBarGral3MenuCategory.ResumeLayout(false)
        Me.ctToolBarGral3MenuCategory.PerformLayout
        Me.Panel35.ResumeLayout(false)
        CType(Me.PictureBox6,System.ComponentModel.ISupportInitialize).EndInit
        Me.PanelButon1.ResumeLayout(false)
        Me.PanelFooter.ResumeLayout(false)
        Me.GroupBox27.ResumeLayout(false)
        Me.GroupBox27.PerformLayout
        CType(Me.txtQtyPizza,System.ComponentModel.ISupportInitialize).EndInit
        Me.Panel29.ResumeLayout(false)
        Me.PanelMenu.ResumeLayout(false)
        Me.PanelMenu.PerformLayout
        Me.PanelButon2.ResumeLayout(false)
        Me.grpCtFrame24FC.ResumeLayout(false)
        Me.Panel53.ResumeLayout(false)
        Me.Panel37.ResumeLayout(false)
        Me.Panel37.PerformLayout
        Me.Panel47.ResumeLayout(false)
        Me.ToolStrip9.ResumeLayout(false)
        Me.ToolStrip9.PerformLayout
        Me.ToolStrip10.ResumeLayout(false)
        Me.ToolStrip10.PerformLayout
        Me.Panel48.ResumeLayout(false)
        Me.ToolStrip11.ResumeLayout(false)
        Me.ToolStrip11.PerformLayout
        CType(Me.PictureBox7,System.ComponentModel.ISupportInitialize).EndInit
        Me.Panel49.ResumeLayout(false)
        Me.Panel52.ResumeLayout(false)
        Me.Panel50.ResumeLayout(false)
        Me.TabPage5.ResumeLayout(false)
        Me.GroupBox20.ResumeLayout(false)
        CType(Me.dgrdMyOrders,System.ComponentModel.ISupportInitialize).EndInit
        Me.Panel34.ResumeLayout(false)
        Me.GroupBox21.ResumeLayout(false)
        Me.GroupBox18.ResumeLayout(false)
        Me.ToolStrip7.ResumeLayout(false)
        Me.ToolStrip7.PerformLayout
        Me.TabPage3.ResumeLayout(false)
        Me.grpboxSearcFilter.ResumeLayout(false)
        Me.GroupBox14.ResumeLayout(false)
        Me.GroupBox8.ResumeLayout(false)
        CType(Me.dgrdCallList,System.ComponentModel.ISupportInitialize).EndInit
        Me.ToolStrip2.ResumeLayout(false)
        Me.ToolStrip2.PerformLayout
        Me.Panel22.ResumeLayout(false)

End Sub
End Class
