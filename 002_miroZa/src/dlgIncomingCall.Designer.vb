<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class dlgIncomingCall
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
        Me.lblIncomingCall = New System.Windows.Forms.Label()
        Me.lblCallerPhone = New System.Windows.Forms.Label()
        Me.lblCallerName = New System.Windows.Forms.Label()
        Me.btnAnswer = New System.Windows.Forms.Button()
        Me.btnReject = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblIncomingCall
        '
        Me.lblIncomingCall.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIncomingCall.Location = New System.Drawing.Point(12, 9)
        Me.lblIncomingCall.Name = "lblIncomingCall"
        Me.lblIncomingCall.Size = New System.Drawing.Size(236, 20)
        Me.lblIncomingCall.TabIndex = 0
        Me.lblIncomingCall.Text = "Incoming call"
        '
        'lblCallerPhone
        '
        Me.lblCallerPhone.Location = New System.Drawing.Point(12, 34)
        Me.lblCallerPhone.Name = "lblCallerPhone"
        Me.lblCallerPhone.Size = New System.Drawing.Size(236, 18)
        Me.lblCallerPhone.TabIndex = 1
        '
        'lblCallerName
        '
        Me.lblCallerName.Location = New System.Drawing.Point(12, 54)
        Me.lblCallerName.Name = "lblCallerName"
        Me.lblCallerName.Size = New System.Drawing.Size(236, 18)
        Me.lblCallerName.TabIndex = 2
        '
        'btnAnswer
        '
        Me.btnAnswer.Location = New System.Drawing.Point(12, 82)
        Me.btnAnswer.Name = "btnAnswer"
        Me.btnAnswer.Size = New System.Drawing.Size(110, 28)
        Me.btnAnswer.TabIndex = 3
        Me.btnAnswer.Text = "Answer"
        Me.btnAnswer.UseVisualStyleBackColor = True
        '
        'btnReject
        '
        Me.btnReject.Location = New System.Drawing.Point(138, 82)
        Me.btnReject.Name = "btnReject"
        Me.btnReject.Size = New System.Drawing.Size(110, 28)
        Me.btnReject.TabIndex = 4
        Me.btnReject.Text = "Reject"
        Me.btnReject.UseVisualStyleBackColor = True
        '
        'dlgIncomingCall
        '
        Me.AcceptButton = Me.btnAnswer
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(260, 122)
        Me.Controls.Add(Me.lblIncomingCall)
        Me.Controls.Add(Me.lblCallerPhone)
        Me.Controls.Add(Me.lblCallerName)
        Me.Controls.Add(Me.btnAnswer)
        Me.Controls.Add(Me.btnReject)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgIncomingCall"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Incoming call"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblIncomingCall As System.Windows.Forms.Label
    Friend WithEvents lblCallerPhone As System.Windows.Forms.Label
    Friend WithEvents lblCallerName As System.Windows.Forms.Label
    Friend WithEvents btnAnswer As System.Windows.Forms.Button
    Friend WithEvents btnReject As System.Windows.Forms.Button
End Class
