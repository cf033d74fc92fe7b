<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmActivationKey
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblMacAddress = New System.Windows.Forms.Label()
        Me.txtMacAddress = New System.Windows.Forms.TextBox()
        Me.lblActivationRequest = New System.Windows.Forms.Label()
        Me.txtActivationRequest = New System.Windows.Forms.TextBox()
        Me.lblActivationKey = New System.Windows.Forms.Label()
        Me.txtActivationKey = New System.Windows.Forms.TextBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnActivate = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblMacAddress
        '
        Me.lblMacAddress.AutoSize = True
        Me.lblMacAddress.Location = New System.Drawing.Point(12, 18)
        Me.lblMacAddress.Name = "lblMacAddress"
        Me.lblMacAddress.Size = New System.Drawing.Size(120, 13)
        Me.lblMacAddress.TabIndex = 0
        Me.lblMacAddress.Text = "MAC address:"
        '
        'txtMacAddress
        '
        Me.txtMacAddress.Location = New System.Drawing.Point(140, 15)
        Me.txtMacAddress.Name = "txtMacAddress"
        Me.txtMacAddress.Size = New System.Drawing.Size(320, 20)
        Me.txtMacAddress.TabIndex = 1
        Me.txtMacAddress.ReadOnly = True
        '
        'lblActivationRequest
        '
        Me.lblActivationRequest.AutoSize = True
        Me.lblActivationRequest.Location = New System.Drawing.Point(12, 44)
        Me.lblActivationRequest.Name = "lblActivationRequest"
        Me.lblActivationRequest.Size = New System.Drawing.Size(120, 13)
        Me.lblActivationRequest.TabIndex = 2
        Me.lblActivationRequest.Text = "Activation request:"
        '
        'txtActivationRequest
        '
        Me.txtActivationRequest.Location = New System.Drawing.Point(140, 41)
        Me.txtActivationRequest.Name = "txtActivationRequest"
        Me.txtActivationRequest.Size = New System.Drawing.Size(320, 20)
        Me.txtActivationRequest.TabIndex = 3
        Me.txtActivationRequest.ReadOnly = True
        '
        'lblActivationKey
        '
        Me.lblActivationKey.AutoSize = True
        Me.lblActivationKey.Location = New System.Drawing.Point(12, 70)
        Me.lblActivationKey.Name = "lblActivationKey"
        Me.lblActivationKey.Size = New System.Drawing.Size(120, 13)
        Me.lblActivationKey.TabIndex = 4
        Me.lblActivationKey.Text = "Activation key:"
        '
        'txtActivationKey
        '
        Me.txtActivationKey.Location = New System.Drawing.Point(140, 67)
        Me.txtActivationKey.Name = "txtActivationKey"
        Me.txtActivationKey.Size = New System.Drawing.Size(320, 20)
        Me.txtActivationKey.TabIndex = 5
        Me.txtActivationKey.MaxLength = 150
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(370, 103)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 26)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnActivate
        '
        Me.btnActivate.Location = New System.Drawing.Point(280, 103)
        Me.btnActivate.Name = "btnActivate"
        Me.btnActivate.Size = New System.Drawing.Size(80, 26)
        Me.btnActivate.TabIndex = 7
        Me.btnActivate.Text = "Activate"
        Me.btnActivate.UseVisualStyleBackColor = True
        '
        'FrmActivationKey
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(480, 143)
        Me.Controls.Add(Me.lblMacAddress)
        Me.Controls.Add(Me.txtMacAddress)
        Me.Controls.Add(Me.lblActivationRequest)
        Me.Controls.Add(Me.txtActivationRequest)
        Me.Controls.Add(Me.lblActivationKey)
        Me.Controls.Add(Me.txtActivationKey)
        Me.Controls.Add(Me.btnActivate)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmActivationKey"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Activation Key"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblMacAddress As System.Windows.Forms.Label
    Friend WithEvents txtMacAddress As System.Windows.Forms.TextBox
    Friend WithEvents lblActivationRequest As System.Windows.Forms.Label
    Friend WithEvents txtActivationRequest As System.Windows.Forms.TextBox
    Friend WithEvents lblActivationKey As System.Windows.Forms.Label
    Friend WithEvents txtActivationKey As System.Windows.Forms.TextBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnActivate As System.Windows.Forms.Button
End Class
