<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSipUserDetails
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
        Me.lblHostName = New System.Windows.Forms.Label()
        Me.txtHostName = New System.Windows.Forms.TextBox()
        Me.lblLoginUser = New System.Windows.Forms.Label()
        Me.txtLoginUser = New System.Windows.Forms.TextBox()
        Me.lblLoginPwd = New System.Windows.Forms.Label()
        Me.txtLoginPwd = New System.Windows.Forms.TextBox()
        Me.lblAuthId = New System.Windows.Forms.Label()
        Me.txtAuthId = New System.Windows.Forms.TextBox()
        Me.lblDomain = New System.Windows.Forms.Label()
        Me.txtDomain = New System.Windows.Forms.TextBox()
        Me.lblSipProxy = New System.Windows.Forms.Label()
        Me.txtSipProxy = New System.Windows.Forms.TextBox()
        Me.lblOutBoundProxy = New System.Windows.Forms.Label()
        Me.txtOutBoundProxy = New System.Windows.Forms.TextBox()
        Me.lblServerAccount = New System.Windows.Forms.Label()
        Me.txtServerAccount = New System.Windows.Forms.TextBox()
        Me.lblDisplayName = New System.Windows.Forms.Label()
        Me.txtDisplayName = New System.Windows.Forms.TextBox()
        Me.lblSipPort = New System.Windows.Forms.Label()
        Me.txtSipPort = New System.Windows.Forms.TextBox()
        Me.lblRtpPort = New System.Windows.Forms.Label()
        Me.txtRtpPort = New System.Windows.Forms.TextBox()
        Me.chkForwardOn = New System.Windows.Forms.CheckBox()
        Me.lblForwardTo = New System.Windows.Forms.Label()
        Me.txtForwardTo = New System.Windows.Forms.TextBox()
        Me.lblForwardBusyTo = New System.Windows.Forms.Label()
        Me.txtForwardBusyTo = New System.Windows.Forms.TextBox()
        Me.lblAgentId = New System.Windows.Forms.Label()
        Me.txtAgentId = New System.Windows.Forms.TextBox()
        Me.lblAgentName = New System.Windows.Forms.Label()
        Me.txtAgentName = New System.Windows.Forms.TextBox()
        Me.lblStation = New System.Windows.Forms.Label()
        Me.txtStation = New System.Windows.Forms.TextBox()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblHostName
        '
        Me.lblHostName.AutoSize = True
        Me.lblHostName.Location = New System.Drawing.Point(12, 18)
        Me.lblHostName.Name = "lblHostName"
        Me.lblHostName.Size = New System.Drawing.Size(120, 13)
        Me.lblHostName.TabIndex = 0
        Me.lblHostName.Text = "Host name:"
        '
        'txtHostName
        '
        Me.txtHostName.Location = New System.Drawing.Point(140, 15)
        Me.txtHostName.Name = "txtHostName"
        Me.txtHostName.Size = New System.Drawing.Size(260, 20)
        Me.txtHostName.TabIndex = 1
        Me.txtHostName.Tag = "SNSPSNSXX.dtLgnVopHstNm@hstnm"
        Me.txtHostName.MaxLength = 80
        '
        'lblLoginUser
        '
        Me.lblLoginUser.AutoSize = True
        Me.lblLoginUser.Location = New System.Drawing.Point(12, 44)
        Me.lblLoginUser.Name = "lblLoginUser"
        Me.lblLoginUser.Size = New System.Drawing.Size(120, 13)
        Me.lblLoginUser.TabIndex = 2
        Me.lblLoginUser.Text = "User Id:"
        '
        'txtLoginUser
        '
        Me.txtLoginUser.Location = New System.Drawing.Point(140, 41)
        Me.txtLoginUser.Name = "txtLoginUser"
        Me.txtLoginUser.Size = New System.Drawing.Size(260, 20)
        Me.txtLoginUser.TabIndex = 3
        Me.txtLoginUser.Tag = "SNSNSNSXX.dtLgnVopHstNm@lgusr"
        Me.txtLoginUser.MaxLength = 60
        '
        'lblLoginPwd
        '
        Me.lblLoginPwd.AutoSize = True
        Me.lblLoginPwd.Location = New System.Drawing.Point(12, 70)
        Me.lblLoginPwd.Name = "lblLoginPwd"
        Me.lblLoginPwd.Size = New System.Drawing.Size(120, 13)
        Me.lblLoginPwd.TabIndex = 4
        Me.lblLoginPwd.Text = "Password:"
        '
        'txtLoginPwd
        '
        Me.txtLoginPwd.Location = New System.Drawing.Point(140, 67)
        Me.txtLoginPwd.Name = "txtLoginPwd"
        Me.txtLoginPwd.Size = New System.Drawing.Size(260, 20)
        Me.txtLoginPwd.TabIndex = 5
        Me.txtLoginPwd.Tag = "SNSNSNSXX.dtLgnVopHstNm@pwd"
        Me.txtLoginPwd.MaxLength = 60
        Me.txtLoginPwd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        '
        'lblAuthId
        '
        Me.lblAuthId.AutoSize = True
        Me.lblAuthId.Location = New System.Drawing.Point(12, 96)
        Me.lblAuthId.Name = "lblAuthId"
        Me.lblAuthId.Size = New System.Drawing.Size(120, 13)
        Me.lblAuthId.TabIndex = 6
        Me.lblAuthId.Text = "Auth Id:"
        '
        'txtAuthId
        '
        Me.txtAuthId.Location = New System.Drawing.Point(140, 93)
        Me.txtAuthId.Name = "txtAuthId"
        Me.txtAuthId.Size = New System.Drawing.Size(260, 20)
        Me.txtAuthId.TabIndex = 7
        Me.txtAuthId.Tag = "SNSNSNSXX.dtLgnVopHstNm@lgauth"
        Me.txtAuthId.MaxLength = 60
        '
        'lblDomain
        '
        Me.lblDomain.AutoSize = True
        Me.lblDomain.Location = New System.Drawing.Point(12, 122)
        Me.lblDomain.Name = "lblDomain"
        Me.lblDomain.Size = New System.Drawing.Size(120, 13)
        Me.lblDomain.TabIndex = 8
        Me.lblDomain.Text = "Domain:"
        '
        'txtDomain
        '
        Me.txtDomain.Location = New System.Drawing.Point(140, 119)
        Me.txtDomain.Name = "txtDomain"
        Me.txtDomain.Size = New System.Drawing.Size(260, 20)
        Me.txtDomain.TabIndex = 9
        Me.txtDomain.Tag = "SNSNSNSXX.dtLgnVopHstNm@vopdom"
        Me.txtDomain.MaxLength = 120
        '
        'lblSipProxy
        '
        Me.lblSipProxy.AutoSize = True
        Me.lblSipProxy.Location = New System.Drawing.Point(12, 148)
        Me.lblSipProxy.Name = "lblSipProxy"
        Me.lblSipProxy.Size = New System.Drawing.Size(120, 13)
        Me.lblSipProxy.TabIndex = 10
        Me.lblSipProxy.Text = "Proxy:"
        '
        'txtSipProxy
        '
        Me.txtSipProxy.Location = New System.Drawing.Point(140, 145)
        Me.txtSipProxy.Name = "txtSipProxy"
        Me.txtSipProxy.Size = New System.Drawing.Size(260, 20)
        Me.txtSipProxy.TabIndex = 11
        Me.txtSipProxy.Tag = "SNSNSNSXX.dtLgnVopHstNm@vopsppxy"
        Me.txtSipProxy.MaxLength = 120
        '
        'lblOutBoundProxy
        '
        Me.lblOutBoundProxy.AutoSize = True
        Me.lblOutBoundProxy.Location = New System.Drawing.Point(12, 174)
        Me.lblOutBoundProxy.Name = "lblOutBoundProxy"
        Me.lblOutBoundProxy.Size = New System.Drawing.Size(120, 13)
        Me.lblOutBoundProxy.TabIndex = 12
        Me.lblOutBoundProxy.Text = "Outbound Proxy:"
        '
        'txtOutBoundProxy
        '
        Me.txtOutBoundProxy.Location = New System.Drawing.Point(140, 171)
        Me.txtOutBoundProxy.Name = "txtOutBoundProxy"
        Me.txtOutBoundProxy.Size = New System.Drawing.Size(260, 20)
        Me.txtOutBoundProxy.TabIndex = 13
        Me.txtOutBoundProxy.Tag = "SNSNSNSXX.dtLgnVopHstNm@vopspopxy"
        Me.txtOutBoundProxy.MaxLength = 120
        '
        'lblServerAccount
        '
        Me.lblServerAccount.AutoSize = True
        Me.lblServerAccount.Location = New System.Drawing.Point(12, 200)
        Me.lblServerAccount.Name = "lblServerAccount"
        Me.lblServerAccount.Size = New System.Drawing.Size(120, 13)
        Me.lblServerAccount.TabIndex = 14
        Me.lblServerAccount.Text = "Server Account:"
        '
        'txtServerAccount
        '
        Me.txtServerAccount.Location = New System.Drawing.Point(140, 197)
        Me.txtServerAccount.Name = "txtServerAccount"
        Me.txtServerAccount.Size = New System.Drawing.Size(260, 20)
        Me.txtServerAccount.TabIndex = 15
        Me.txtServerAccount.Tag = "SNSNSNSXX.dtLgnVopHstNm@extnm"
        Me.txtServerAccount.MaxLength = 60
        '
        'lblDisplayName
        '
        Me.lblDisplayName.AutoSize = True
        Me.lblDisplayName.Location = New System.Drawing.Point(12, 226)
        Me.lblDisplayName.Name = "lblDisplayName"
        Me.lblDisplayName.Size = New System.Drawing.Size(120, 13)
        Me.lblDisplayName.TabIndex = 16
        Me.lblDisplayName.Text = "Display:"
        '
        'txtDisplayName
        '
        Me.txtDisplayName.Location = New System.Drawing.Point(140, 223)
        Me.txtDisplayName.Name = "txtDisplayName"
        Me.txtDisplayName.Size = New System.Drawing.Size(260, 20)
        Me.txtDisplayName.TabIndex = 17
        Me.txtDisplayName.Tag = "SNSNSNSXX.dtLgnVopHstNm@dplynm"
        Me.txtDisplayName.MaxLength = 80
        '
        'lblSipPort
        '
        Me.lblSipPort.AutoSize = True
        Me.lblSipPort.Location = New System.Drawing.Point(12, 252)
        Me.lblSipPort.Name = "lblSipPort"
        Me.lblSipPort.Size = New System.Drawing.Size(120, 13)
        Me.lblSipPort.TabIndex = 18
        Me.lblSipPort.Text = "SIP Port:"
        '
        'txtSipPort
        '
        Me.txtSipPort.Location = New System.Drawing.Point(140, 249)
        Me.txtSipPort.Name = "txtSipPort"
        Me.txtSipPort.Size = New System.Drawing.Size(260, 20)
        Me.txtSipPort.TabIndex = 19
        Me.txtSipPort.Tag = "INSNSNSXX.dtLgnVopHstNm@tm"
        Me.txtSipPort.MaxLength = 5
        '
        'lblRtpPort
        '
        Me.lblRtpPort.AutoSize = True
        Me.lblRtpPort.Location = New System.Drawing.Point(12, 278)
        Me.lblRtpPort.Name = "lblRtpPort"
        Me.lblRtpPort.Size = New System.Drawing.Size(120, 13)
        Me.lblRtpPort.TabIndex = 20
        Me.lblRtpPort.Text = "RTP Port:"
        '
        'txtRtpPort
        '
        Me.txtRtpPort.Location = New System.Drawing.Point(140, 275)
        Me.txtRtpPort.Name = "txtRtpPort"
        Me.txtRtpPort.Size = New System.Drawing.Size(260, 20)
        Me.txtRtpPort.TabIndex = 21
        Me.txtRtpPort.Tag = "INSNSNSXX.dtLgnVopHstNm@lndef"
        Me.txtRtpPort.MaxLength = 5
        '
        'chkForwardOn
        '
        Me.chkForwardOn.Location = New System.Drawing.Point(12, 301)
        Me.chkForwardOn.Name = "chkForwardOn"
        Me.chkForwardOn.Size = New System.Drawing.Size(380, 20)
        Me.chkForwardOn.TabIndex = 23
        Me.chkForwardOn.Tag = "BNSNSNSXX.dtLgnVopHstNm@fwdon"
        Me.chkForwardOn.Text = "Enabled Forward"
        Me.chkForwardOn.UseVisualStyleBackColor = True
        '
        'lblForwardTo
        '
        Me.lblForwardTo.AutoSize = True
        Me.lblForwardTo.Location = New System.Drawing.Point(12, 330)
        Me.lblForwardTo.Name = "lblForwardTo"
        Me.lblForwardTo.Size = New System.Drawing.Size(120, 13)
        Me.lblForwardTo.TabIndex = 24
        Me.lblForwardTo.Text = "Forward To:"
        '
        'txtForwardTo
        '
        Me.txtForwardTo.Location = New System.Drawing.Point(140, 327)
        Me.txtForwardTo.Name = "txtForwardTo"
        Me.txtForwardTo.Size = New System.Drawing.Size(260, 20)
        Me.txtForwardTo.TabIndex = 25
        Me.txtForwardTo.Tag = "SNSNSNSXX.dtLgnVopHstNm@fwdto"
        Me.txtForwardTo.MaxLength = 30
        '
        'lblForwardBusyTo
        '
        Me.lblForwardBusyTo.AutoSize = True
        Me.lblForwardBusyTo.Location = New System.Drawing.Point(12, 356)
        Me.lblForwardBusyTo.Name = "lblForwardBusyTo"
        Me.lblForwardBusyTo.Size = New System.Drawing.Size(120, 13)
        Me.lblForwardBusyTo.TabIndex = 26
        Me.lblForwardBusyTo.Text = "Busy Forward To:"
        '
        'txtForwardBusyTo
        '
        Me.txtForwardBusyTo.Location = New System.Drawing.Point(140, 353)
        Me.txtForwardBusyTo.Name = "txtForwardBusyTo"
        Me.txtForwardBusyTo.Size = New System.Drawing.Size(260, 20)
        Me.txtForwardBusyTo.TabIndex = 27
        Me.txtForwardBusyTo.Tag = "SNSNSNSXX.dtLgnVopHstNm@fwdbsy"
        Me.txtForwardBusyTo.MaxLength = 30
        '
        'lblAgentId
        '
        Me.lblAgentId.AutoSize = True
        Me.lblAgentId.Location = New System.Drawing.Point(12, 382)
        Me.lblAgentId.Name = "lblAgentId"
        Me.lblAgentId.Size = New System.Drawing.Size(120, 13)
        Me.lblAgentId.TabIndex = 28
        Me.lblAgentId.Text = "Agent Id:"
        '
        'txtAgentId
        '
        Me.txtAgentId.Location = New System.Drawing.Point(140, 379)
        Me.txtAgentId.Name = "txtAgentId"
        Me.txtAgentId.Size = New System.Drawing.Size(260, 20)
        Me.txtAgentId.TabIndex = 29
        Me.txtAgentId.Tag = "SNSNSNSXX.dtLgnVopHstNm@slsmid"
        Me.txtAgentId.MaxLength = 20
        '
        'lblAgentName
        '
        Me.lblAgentName.AutoSize = True
        Me.lblAgentName.Location = New System.Drawing.Point(12, 408)
        Me.lblAgentName.Name = "lblAgentName"
        Me.lblAgentName.Size = New System.Drawing.Size(120, 13)
        Me.lblAgentName.TabIndex = 30
        Me.lblAgentName.Text = "Agent Name:"
        '
        'txtAgentName
        '
        Me.txtAgentName.Location = New System.Drawing.Point(140, 405)
        Me.txtAgentName.Name = "txtAgentName"
        Me.txtAgentName.Size = New System.Drawing.Size(260, 20)
        Me.txtAgentName.TabIndex = 31
        Me.txtAgentName.Tag = "SNSNSNSXX.dtLgnVopHstNm@slsmn"
        Me.txtAgentName.MaxLength = 80
        '
        'lblStation
        '
        Me.lblStation.AutoSize = True
        Me.lblStation.Location = New System.Drawing.Point(12, 434)
        Me.lblStation.Name = "lblStation"
        Me.lblStation.Size = New System.Drawing.Size(120, 13)
        Me.lblStation.TabIndex = 32
        Me.lblStation.Text = "Station:"
        '
        'txtStation
        '
        Me.txtStation.Location = New System.Drawing.Point(140, 431)
        Me.txtStation.Name = "txtStation"
        Me.txtStation.Size = New System.Drawing.Size(260, 20)
        Me.txtStation.TabIndex = 33
        Me.txtStation.Tag = "SNSNSNSXX.dtLgnVopHstNm@cab"
        Me.txtStation.MaxLength = 30
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(310, 467)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(80, 26)
        Me.btnClose.TabIndex = 36
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(220, 467)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(80, 26)
        Me.btnSave.TabIndex = 35
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'frmSipUserDetails
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(420, 507)
        Me.Controls.Add(Me.lblHostName)
        Me.Controls.Add(Me.txtHostName)
        Me.Controls.Add(Me.lblLoginUser)
        Me.Controls.Add(Me.txtLoginUser)
        Me.Controls.Add(Me.lblLoginPwd)
        Me.Controls.Add(Me.txtLoginPwd)
        Me.Controls.Add(Me.lblAuthId)
        Me.Controls.Add(Me.txtAuthId)
        Me.Controls.Add(Me.lblDomain)
        Me.Controls.Add(Me.txtDomain)
        Me.Controls.Add(Me.lblSipProxy)
        Me.Controls.Add(Me.txtSipProxy)
        Me.Controls.Add(Me.lblOutBoundProxy)
        Me.Controls.Add(Me.txtOutBoundProxy)
        Me.Controls.Add(Me.lblServerAccount)
        Me.Controls.Add(Me.txtServerAccount)
        Me.Controls.Add(Me.lblDisplayName)
        Me.Controls.Add(Me.txtDisplayName)
        Me.Controls.Add(Me.lblSipPort)
        Me.Controls.Add(Me.txtSipPort)
        Me.Controls.Add(Me.lblRtpPort)
        Me.Controls.Add(Me.txtRtpPort)
        Me.Controls.Add(Me.chkForwardOn)
        Me.Controls.Add(Me.lblForwardTo)
        Me.Controls.Add(Me.txtForwardTo)
        Me.Controls.Add(Me.lblForwardBusyTo)
        Me.Controls.Add(Me.txtForwardBusyTo)
        Me.Controls.Add(Me.lblAgentId)
        Me.Controls.Add(Me.txtAgentId)
        Me.Controls.Add(Me.lblAgentName)
        Me.Controls.Add(Me.txtAgentName)
        Me.Controls.Add(Me.lblStation)
        Me.Controls.Add(Me.txtStation)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSipUserDetails"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SIP User Details"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblHostName As System.Windows.Forms.Label
    Friend WithEvents txtHostName As System.Windows.Forms.TextBox
    Friend WithEvents lblLoginUser As System.Windows.Forms.Label
    Friend WithEvents txtLoginUser As System.Windows.Forms.TextBox
    Friend WithEvents lblLoginPwd As System.Windows.Forms.Label
    Friend WithEvents txtLoginPwd As System.Windows.Forms.TextBox
    Friend WithEvents lblAuthId As System.Windows.Forms.Label
    Friend WithEvents txtAuthId As System.Windows.Forms.TextBox
    Friend WithEvents lblDomain As System.Windows.Forms.Label
    Friend WithEvents txtDomain As System.Windows.Forms.TextBox
    Friend WithEvents lblSipProxy As System.Windows.Forms.Label
    Friend WithEvents txtSipProxy As System.Windows.Forms.TextBox
    Friend WithEvents lblOutBoundProxy As System.Windows.Forms.Label
    Friend WithEvents txtOutBoundProxy As System.Windows.Forms.TextBox
    Friend WithEvents lblServerAccount As System.Windows.Forms.Label
    Friend WithEvents txtServerAccount As System.Windows.Forms.TextBox
    Friend WithEvents lblDisplayName As System.Windows.Forms.Label
    Friend WithEvents txtDisplayName As System.Windows.Forms.TextBox
    Friend WithEvents lblSipPort As System.Windows.Forms.Label
    Friend WithEvents txtSipPort As System.Windows.Forms.TextBox
    Friend WithEvents lblRtpPort As System.Windows.Forms.Label
    Friend WithEvents txtRtpPort As System.Windows.Forms.TextBox
    Friend WithEvents chkForwardOn As System.Windows.Forms.CheckBox
    Friend WithEvents lblForwardTo As System.Windows.Forms.Label
    Friend WithEvents txtForwardTo As System.Windows.Forms.TextBox
    Friend WithEvents lblForwardBusyTo As System.Windows.Forms.Label
    Friend WithEvents txtForwardBusyTo As System.Windows.Forms.TextBox
    Friend WithEvents lblAgentId As System.Windows.Forms.Label
    Friend WithEvents txtAgentId As System.Windows.Forms.TextBox
    Friend WithEvents lblAgentName As System.Windows.Forms.Label
    Friend WithEvents txtAgentName As System.Windows.Forms.TextBox
    Friend WithEvents lblStation As System.Windows.Forms.Label
    Friend WithEvents txtStation As System.Windows.Forms.TextBox
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
End Class
