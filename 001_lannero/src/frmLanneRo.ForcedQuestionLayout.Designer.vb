Partial Class frmLanneRo
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart6()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLanneRo))
        Me.btnPrd48.Location = New System.Drawing.Point(572, 87)
        Me.btnPrd48.Name = "btnPrd48"
        Me.btnPrd48.Size = New System.Drawing.Size(112, 40)
        Me.btnPrd48.TabIndex = 401
        Me.btnPrd48.UseVisualStyleBackColor = False
        '
        'btnPrd47
        '
        Me.btnPrd47.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd47.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd47.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrd47.FlatAppearance.BorderSize = 0
        Me.btnPrd47.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd47.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd47.Location = New System.Drawing.Point(458, 87)
        Me.btnPrd47.Name = "btnPrd47"
        Me.btnPrd47.Size = New System.Drawing.Size(112, 40)
        Me.btnPrd47.TabIndex = 400
        Me.btnPrd47.UseVisualStyleBackColor = False
        '
        'btnPrd46
        '
        Me.btnPrd46.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd46.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd46.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrd46.FlatAppearance.BorderSize = 0
        Me.btnPrd46.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd46.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd46.Location = New System.Drawing.Point(344, 87)
        Me.btnPrd46.Name = "btnPrd46"
        Me.btnPrd46.Size = New System.Drawing.Size(112, 40)
        Me.btnPrd46.TabIndex = 399
        Me.btnPrd46.UseVisualStyleBackColor = False
        '
        'btnPrd45
        '
        Me.btnPrd45.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd45.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd45.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrd45.FlatAppearance.BorderSize = 0
        Me.btnPrd45.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd45.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd45.Location = New System.Drawing.Point(230, 87)
        Me.btnPrd45.Name = "btnPrd45"
        Me.btnPrd45.Size = New System.Drawing.Size(112, 40)
        Me.btnPrd45.TabIndex = 398
        Me.btnPrd45.UseVisualStyleBackColor = False
        '
        'btnPrd44
        '
        Me.btnPrd44.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd44.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd44.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrd44.FlatAppearance.BorderSize = 0
        Me.btnPrd44.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd44.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd44.Location = New System.Drawing.Point(116, 87)
        Me.btnPrd44.Name = "btnPrd44"
        Me.btnPrd44.Size = New System.Drawing.Size(112, 40)
        Me.btnPrd44.TabIndex = 397
        Me.btnPrd44.UseVisualStyleBackColor = False
        '
        'btnPrd43
        '
        Me.btnPrd43.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd43.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd43.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrd43.FlatAppearance.BorderSize = 0
        Me.btnPrd43.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd43.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd43.Location = New System.Drawing.Point(2, 87)
        Me.btnPrd43.Name = "btnPrd43"
        Me.btnPrd43.Size = New System.Drawing.Size(112, 40)
        Me.btnPrd43.TabIndex = 396
        Me.btnPrd43.UseVisualStyleBackColor = False
        '
        'btnPrd42
        '
        Me.btnPrd42.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd42.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd42.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrd42.FlatAppearance.BorderSize = 0
        Me.btnPrd42.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd42.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd42.Location = New System.Drawing.Point(572, 45)
        Me.btnPrd42.Name = "btnPrd42"
        Me.btnPrd42.Size = New System.Drawing.Size(112, 40)
        Me.btnPrd42.TabIndex = 395
        Me.btnPrd42.UseVisualStyleBackColor = False
        '
        'btnPrd41
        '
        Me.btnPrd41.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd41.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd41.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrd41.FlatAppearance.BorderSize = 0
        Me.btnPrd41.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd41.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd41.Location = New System.Drawing.Point(458, 45)
        Me.btnPrd41.Name = "btnPrd41"
        Me.btnPrd41.Size = New System.Drawing.Size(112, 40)
        Me.btnPrd41.TabIndex = 394
        Me.btnPrd41.UseVisualStyleBackColor = False
        '
        'btnPrd40
        '
        Me.btnPrd40.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd40.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd40.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrd40.FlatAppearance.BorderSize = 0
        Me.btnPrd40.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd40.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd40.Location = New System.Drawing.Point(344, 45)
        Me.btnPrd40.Name = "btnPrd40"
        Me.btnPrd40.Size = New System.Drawing.Size(112, 40)
        Me.btnPrd40.TabIndex = 393
        Me.btnPrd40.UseVisualStyleBackColor = False
        '
        'btnPrd39
        '
        Me.btnPrd39.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd39.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd39.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrd39.FlatAppearance.BorderSize = 0
        Me.btnPrd39.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd39.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd39.Location = New System.Drawing.Point(230, 45)
        Me.btnPrd39.Name = "btnPrd39"
        Me.btnPrd39.Size = New System.Drawing.Size(112, 40)
        Me.btnPrd39.TabIndex = 392
        Me.btnPrd39.UseVisualStyleBackColor = False
        '
        'btnPrd38
        '
        Me.btnPrd38.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd38.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd38.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrd38.FlatAppearance.BorderSize = 0
        Me.btnPrd38.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd38.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd38.Location = New System.Drawing.Point(116, 45)
        Me.btnPrd38.Name = "btnPrd38"
        Me.btnPrd38.Size = New System.Drawing.Size(112, 40)
        Me.btnPrd38.TabIndex = 391
        Me.btnPrd38.UseVisualStyleBackColor = False
        '
        'btnPrd37
        '
        Me.btnPrd37.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd37.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd37.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrd37.FlatAppearance.BorderSize = 0
        Me.btnPrd37.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd37.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd37.Location = New System.Drawing.Point(2, 45)
        Me.btnPrd37.Name = "btnPrd37"
        Me.btnPrd37.Size = New System.Drawing.Size(112, 40)
        Me.btnPrd37.TabIndex = 390
        Me.btnPrd37.UseVisualStyleBackColor = False
        '
        'btnPrd36
        '
        Me.btnPrd36.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd36.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd36.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrd36.FlatAppearance.BorderSize = 0
        Me.btnPrd36.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd36.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd36.Location = New System.Drawing.Point(572, 3)
        Me.btnPrd36.Name = "btnPrd36"
        Me.btnPrd36.Size = New System.Drawing.Size(112, 40)
        Me.btnPrd36.TabIndex = 389
        Me.btnPrd36.UseVisualStyleBackColor = False
        '
        'btnPrd35
        '
        Me.btnPrd35.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd35.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd35.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrd35.FlatAppearance.BorderSize = 0
        Me.btnPrd35.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd35.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd35.Location = New System.Drawing.Point(458, 3)
        Me.btnPrd35.Name = "btnPrd35"
        Me.btnPrd35.Size = New System.Drawing.Size(112, 40)
        Me.btnPrd35.TabIndex = 388
        Me.btnPrd35.UseVisualStyleBackColor = False
        '
        'btnPrd34
        '
        Me.btnPrd34.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd34.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd34.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrd34.FlatAppearance.BorderSize = 0
        Me.btnPrd34.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd34.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd34.Location = New System.Drawing.Point(344, 3)
        Me.btnPrd34.Name = "btnPrd34"
        Me.btnPrd34.Size = New System.Drawing.Size(112, 40)
        Me.btnPrd34.TabIndex = 387
        Me.btnPrd34.UseVisualStyleBackColor = False
        '
        'btnPrd33
        '
        Me.btnPrd33.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd33.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd33.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrd33.FlatAppearance.BorderSize = 0
        Me.btnPrd33.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd33.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd33.Location = New System.Drawing.Point(230, 3)
        Me.btnPrd33.Name = "btnPrd33"
        Me.btnPrd33.Size = New System.Drawing.Size(112, 40)
        Me.btnPrd33.TabIndex = 386
        Me.btnPrd33.UseVisualStyleBackColor = False
        '
        'btnPrd32
        '
        Me.btnPrd32.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd32.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd32.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrd32.FlatAppearance.BorderSize = 0
        Me.btnPrd32.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd32.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd32.Location = New System.Drawing.Point(116, 3)
        Me.btnPrd32.Name = "btnPrd32"
        Me.btnPrd32.Size = New System.Drawing.Size(112, 40)
        Me.btnPrd32.TabIndex = 385
        Me.btnPrd32.UseVisualStyleBackColor = False
        '
        'btnPrd31
        '
        Me.btnPrd31.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrd31.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrd31.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrd31.FlatAppearance.BorderSize = 0
        Me.btnPrd31.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrd31.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrd31.Location = New System.Drawing.Point(2, 3)
        Me.btnPrd31.Name = "btnPrd31"
        Me.btnPrd31.Size = New System.Drawing.Size(112, 40)
        Me.btnPrd31.TabIndex = 384
        Me.btnPrd31.UseVisualStyleBackColor = False
        '
        'grpCtFrame24FC
        '
        Me.grpCtFrame24FC.BackColor = System.Drawing.SystemColors.Control
        Me.grpCtFrame24FC.Controls.Add(Me.lblHInfo19ForceQuestion)
        Me.grpCtFrame24FC.Controls.Add(Me.Panel53)
        Me.grpCtFrame24FC.Controls.Add(Me.Panel37)
        Me.grpCtFrame24FC.Controls.Add(Me.Panel47)
        Me.grpCtFrame24FC.Controls.Add(Me.Panel48)
        Me.grpCtFrame24FC.Controls.Add(Me.PictureBox7)
        Me.grpCtFrame24FC.Controls.Add(Me.Panel49)
        Me.grpCtFrame24FC.Controls.Add(Me.btnMenu22ForwardFC)
        Me.grpCtFrame24FC.Controls.Add(Me.btnMenu21BackFC)
        Me.grpCtFrame24FC.Controls.Add(Me.Panel52)
        Me.grpCtFrame24FC.Controls.Add(Me.Panel50)
        Me.grpCtFrame24FC.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpCtFrame24FC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grpCtFrame24FC.Location = New System.Drawing.Point(5, 9)
        Me.grpCtFrame24FC.Name = "grpCtFrame24FC"
        Me.grpCtFrame24FC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.grpCtFrame24FC.Size = New System.Drawing.Size(920, 262)
        Me.grpCtFrame24FC.TabIndex = 120
        Me.grpCtFrame24FC.TabStop = False
        Me.grpCtFrame24FC.Visible = False
        '
        'lblHInfo19ForceQuestion
        '
        Me.lblHInfo19ForceQuestion.BackColor = System.Drawing.Color.Transparent
        Me.lblHInfo19ForceQuestion.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHInfo19ForceQuestion.ForeColor = System.Drawing.SystemColors.Highlight
        Me.lblHInfo19ForceQuestion.Location = New System.Drawing.Point(14, 373)
        Me.lblHInfo19ForceQuestion.Name = "lblHInfo19ForceQuestion"
        Me.lblHInfo19ForceQuestion.Size = New System.Drawing.Size(505, 15)
        Me.lblHInfo19ForceQuestion.TabIndex = 414
        Me.lblHInfo19ForceQuestion.Text = "Que Borde Med?:"
        Me.lblHInfo19ForceQuestion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel53
        '
        Me.Panel53.BackColor = System.Drawing.SystemColors.Window
        Me.Panel53.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel53.Controls.Add(Me.lblHInfo18ForceQuestion)
        Me.Panel53.Location = New System.Drawing.Point(12, 28)
        Me.Panel53.Name = "Panel53"
        Me.Panel53.Size = New System.Drawing.Size(892, 32)
        Me.Panel53.TabIndex = 413
        '
        'lblHInfo18ForceQuestion
        '
        Me.lblHInfo18ForceQuestion.BackColor = System.Drawing.Color.Transparent
        Me.lblHInfo18ForceQuestion.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHInfo18ForceQuestion.ForeColor = System.Drawing.SystemColors.Highlight
        Me.lblHInfo18ForceQuestion.Location = New System.Drawing.Point(3, 7)
        Me.lblHInfo18ForceQuestion.Name = "lblHInfo18ForceQuestion"
        Me.lblHInfo18ForceQuestion.Size = New System.Drawing.Size(505, 15)
        Me.lblHInfo18ForceQuestion.TabIndex = 206
        Me.lblHInfo18ForceQuestion.Text = "Que Borde Med?:"
        Me.lblHInfo18ForceQuestion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel37
        '
        Me.Panel37.BackgroundImage = CType(resources.GetObject("Panel37.BackgroundImage"), System.Drawing.Image)
        Me.Panel37.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel37.Controls.Add(Me.btnMenu32CancelFC)
        Me.Panel37.Controls.Add(Me.txtqtyDivideFQ)
        Me.Panel37.Controls.Add(Me.btnMenu36DivideFC)
        Me.Panel37.Controls.Add(Me.lblLabe268FCQuestionHdr)
        Me.Panel37.Location = New System.Drawing.Point(0, 5)
        Me.Panel37.Name = "Panel37"
        Me.Panel37.Size = New System.Drawing.Size(914, 33)
        Me.Panel37.TabIndex = 412
        '
        'btnMenu32CancelFC
        '
        Me.btnMenu32CancelFC.Location = New System.Drawing.Point(874, 2)
        Me.btnMenu32CancelFC.Name = "btnMenu32CancelFC"
        Me.btnMenu32CancelFC.Size = New System.Drawing.Size(31, 20)
        Me.btnMenu32CancelFC.TabIndex = 214
        Me.btnMenu32CancelFC.Text = "x"
        Me.btnMenu32CancelFC.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnMenu32CancelFC.UseVisualStyleBackColor = True
        '
        'txtqtyDivideFQ
        '
        Me.txtqtyDivideFQ.Enabled = False
        Me.txtqtyDivideFQ.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtqtyDivideFQ.Location = New System.Drawing.Point(835, 3)
        Me.txtqtyDivideFQ.Name = "txtqtyDivideFQ"
        Me.txtqtyDivideFQ.Size = New System.Drawing.Size(39, 18)
        Me.txtqtyDivideFQ.TabIndex = 213
        '
        'btnMenu36DivideFC
        '
        Me.btnMenu36DivideFC.Location = New System.Drawing.Point(784, 2)
        Me.btnMenu36DivideFC.Name = "btnMenu36DivideFC"
        Me.btnMenu36DivideFC.Size = New System.Drawing.Size(51, 20)
        Me.btnMenu36DivideFC.TabIndex = 207
        Me.btnMenu36DivideFC.Text = "Divide"
        Me.btnMenu36DivideFC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMenu36DivideFC.UseVisualStyleBackColor = True
        '
        'lblLabe268FCQuestionHdr
        '
        Me.lblLabe268FCQuestionHdr.BackColor = System.Drawing.Color.Transparent
        Me.lblLabe268FCQuestionHdr.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLabe268FCQuestionHdr.ForeColor = System.Drawing.SystemColors.Window
        Me.lblLabe268FCQuestionHdr.Location = New System.Drawing.Point(11, 2)
        Me.lblLabe268FCQuestionHdr.Name = "lblLabe268FCQuestionHdr"
        Me.lblLabe268FCQuestionHdr.Size = New System.Drawing.Size(401, 15)
        Me.lblLabe268FCQuestionHdr.TabIndex = 206
        Me.lblLabe268FCQuestionHdr.Text = "Question ?:"
        Me.lblLabe268FCQuestionHdr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel47
        '
        Me.Panel47.Controls.Add(Me.ToolStrip9)
        Me.Panel47.Controls.Add(Me.ToolStrip10)
        Me.Panel47.Location = New System.Drawing.Point(48, 3)
        Me.Panel47.Name = "Panel47"
        Me.Panel47.Size = New System.Drawing.Size(833, 21)
        Me.Panel47.TabIndex = 410
        '
        'ToolStrip9
        '
        Me.ToolStrip9.AutoSize = False
        Me.ToolStrip9.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ToolStrip9.CanOverflow = False
        Me.ToolStrip9.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip9.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip9.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton23, Me.ToolStripSeparator12, Me.ToolStripButton24})
        Me.ToolStrip9.Location = New System.Drawing.Point(315, 1)
        Me.ToolStrip9.Name = "ToolStrip9"
        Me.ToolStrip9.Size = New System.Drawing.Size(313, 19)
        Me.ToolStrip9.TabIndex = 229
        '
        'ToolStripButton23
        '
        Me.ToolStripButton23.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton23.Name = "ToolStripButton23"
        Me.ToolStripButton23.Size = New System.Drawing.Size(51, 16)
        Me.ToolStripButton23.Text = "Menu 1"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(6, 19)
        '
        'ToolStripButton24
        '
        Me.ToolStripButton24.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton24.Name = "ToolStripButton24"
        Me.ToolStripButton24.Size = New System.Drawing.Size(51, 16)
        Me.ToolStripButton24.Text = "Menu 2"
        '
        'ToolStrip10
        '
        Me.ToolStrip10.AutoSize = False
        Me.ToolStrip10.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ToolStrip10.CanOverflow = False
        Me.ToolStrip10.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip10.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip10.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton25, Me.ToolStripSeparator15, Me.ToolStripButton26})
        Me.ToolStrip10.Location = New System.Drawing.Point(28, 1)
        Me.ToolStrip10.Name = "ToolStrip10"
        Me.ToolStrip10.Size = New System.Drawing.Size(313, 19)
        Me.ToolStrip10.TabIndex = 228
        '
        'ToolStripButton25
        '
        Me.ToolStripButton25.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton25.Name = "ToolStripButton25"
        Me.ToolStripButton25.Size = New System.Drawing.Size(51, 16)
        Me.ToolStripButton25.Text = "Menu 1"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(6, 19)
        '
        'ToolStripButton26
        '
        Me.ToolStripButton26.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton26.Name = "ToolStripButton26"
        Me.ToolStripButton26.Size = New System.Drawing.Size(51, 16)
        Me.ToolStripButton26.Text = "Menu 2"
        '
        'Panel48
        '
        Me.Panel48.Controls.Add(Me.ToolStrip11)
        Me.Panel48.Location = New System.Drawing.Point(74, 3)
        Me.Panel48.Name = "Panel48"
        Me.Panel48.Size = New System.Drawing.Size(833, 21)
        Me.Panel48.TabIndex = 409
        '
        'ToolStrip11
        '
        Me.ToolStrip11.AutoSize = False
        Me.ToolStrip11.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ToolStrip11.CanOverflow = False
        Me.ToolStrip11.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip11.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip11.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton27, Me.ToolStripSeparator16, Me.ToolStripButton28})
        Me.ToolStrip11.Location = New System.Drawing.Point(4, 1)
        Me.ToolStrip11.Name = "ToolStrip11"
        Me.ToolStrip11.Size = New System.Drawing.Size(631, 19)
        Me.ToolStrip11.TabIndex = 228
        '
        'ToolStripButton27
        '
        Me.ToolStripButton27.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton27.Name = "ToolStripButton27"
        Me.ToolStripButton27.Size = New System.Drawing.Size(51, 16)
        Me.ToolStripButton27.Text = "Menu 1"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(6, 19)
        '
        'ToolStripButton28
        '
        Me.ToolStripButton28.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton28.Name = "ToolStripButton28"
        Me.ToolStripButton28.Size = New System.Drawing.Size(51, 16)
        Me.ToolStripButton28.Text = "Menu 2"
        '
        'PictureBox7
        '
        Me.PictureBox7.BackgroundImage = CType(resources.GetObject("PictureBox7.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox7.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox7.Location = New System.Drawing.Point(912, -6)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(8, 349)
        Me.PictureBox7.TabIndex = 408
        Me.PictureBox7.TabStop = False
        '
        'Panel49
        '
        Me.Panel49.Controls.Add(Me.Button7)
        Me.Panel49.Controls.Add(Me.Button28)
        Me.Panel49.Controls.Add(Me.Button29)
        Me.Panel49.Controls.Add(Me.Button30)
        Me.Panel49.Controls.Add(Me.Button31)
        Me.Panel49.Controls.Add(Me.Button32)
        Me.Panel49.Controls.Add(Me.Button33)
        Me.Panel49.Controls.Add(Me.Button34)
        Me.Panel49.Controls.Add(Me.Button35)
        Me.Panel49.Controls.Add(Me.Button36)
        Me.Panel49.Controls.Add(Me.Button37)
        Me.Panel49.Controls.Add(Me.Button38)
        Me.Panel49.Controls.Add(Me.Button39)
        Me.Panel49.Controls.Add(Me.Button40)
        Me.Panel49.Controls.Add(Me.Button41)
        Me.Panel49.Controls.Add(Me.Button42)
        Me.Panel49.Controls.Add(Me.Button43)
        Me.Panel49.Controls.Add(Me.Button44)
        Me.Panel49.Controls.Add(Me.Button45)
        Me.Panel49.Controls.Add(Me.Button46)
        Me.Panel49.Controls.Add(Me.Button47)
        Me.Panel49.Controls.Add(Me.Button48)
        Me.Panel49.Controls.Add(Me.Button49)
        Me.Panel49.Controls.Add(Me.Button50)
        Me.Panel49.Controls.Add(Me.Button51)
        Me.Panel49.Controls.Add(Me.Button52)
        Me.Panel49.Controls.Add(Me.Button53)
        Me.Panel49.Controls.Add(Me.Button54)
        Me.Panel49.Controls.Add(Me.Button55)
        Me.Panel49.Controls.Add(Me.Button56)
        Me.Panel49.Location = New System.Drawing.Point(3, 340)
        Me.Panel49.Name = "Panel49"
        Me.Panel49.Size = New System.Drawing.Size(635, 205)
        Me.Panel49.TabIndex = 407
        Me.Panel49.Visible = False
        '
        'Button7
        '
        Me.Button7.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button7.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button7.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Button7.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button7.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button7.Location = New System.Drawing.Point(530, 166)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(103, 36)
        Me.Button7.TabIndex = 413
        Me.Button7.UseVisualStyleBackColor = False
        '
        'Button28
        '
        Me.Button28.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button28.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button28.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Button28.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button28.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button28.Location = New System.Drawing.Point(424, 166)
        Me.Button28.Name = "Button28"
        Me.Button28.Size = New System.Drawing.Size(103, 36)
        Me.Button28.TabIndex = 412
        Me.Button28.UseVisualStyleBackColor = False
        '
        'Button29
        '
        Me.Button29.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button29.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button29.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Button29.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button29.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button29.Location = New System.Drawing.Point(318, 166)
        Me.Button29.Name = "Button29"
        Me.Button29.Size = New System.Drawing.Size(103, 36)
        Me.Button29.TabIndex = 411
        Me.Button29.UseVisualStyleBackColor = False
        '
        'Button30
        '
        Me.Button30.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button30.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button30.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Button30.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button30.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button30.Location = New System.Drawing.Point(212, 166)
        Me.Button30.Name = "Button30"
        Me.Button30.Size = New System.Drawing.Size(103, 36)
        Me.Button30.TabIndex = 410
        Me.Button30.UseVisualStyleBackColor = False
        '
        'Button31
        '
        Me.Button31.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button31.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button31.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Button31.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button31.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button31.Location = New System.Drawing.Point(106, 166)
        Me.Button31.Name = "Button31"
        Me.Button31.Size = New System.Drawing.Size(103, 36)
        Me.Button31.TabIndex = 409
        Me.Button31.UseVisualStyleBackColor = False
        '
        'Button32
        '
        Me.Button32.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button32.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button32.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Button32.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button32.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button32.Location = New System.Drawing.Point(0, 166)
        Me.Button32.Name = "Button32"
        Me.Button32.Size = New System.Drawing.Size(103, 36)
        Me.Button32.TabIndex = 408
        Me.Button32.UseVisualStyleBackColor = False
        '
        'Button33
        '
        Me.Button33.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button33.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button33.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Button33.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button33.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button33.Location = New System.Drawing.Point(530, 125)
        Me.Button33.Name = "Button33"
        Me.Button33.Size = New System.Drawing.Size(103, 36)
        Me.Button33.TabIndex = 407
        Me.Button33.UseVisualStyleBackColor = False
        '
        'Button34
        '
        Me.Button34.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button34.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button34.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Button34.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button34.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button34.Location = New System.Drawing.Point(424, 125)
        Me.Button34.Name = "Button34"
        Me.Button34.Size = New System.Drawing.Size(103, 36)
        Me.Button34.TabIndex = 406
        Me.Button34.UseVisualStyleBackColor = False
        '
        'Button35
        '
        Me.Button35.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button35.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button35.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Button35.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button35.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button35.Location = New System.Drawing.Point(318, 125)
        Me.Button35.Name = "Button35"
        Me.Button35.Size = New System.Drawing.Size(103, 36)
        Me.Button35.TabIndex = 405
        Me.Button35.UseVisualStyleBackColor = False
        '
        'Button36
        '
        Me.Button36.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button36.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button36.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Button36.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button36.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button36.Location = New System.Drawing.Point(212, 125)
        Me.Button36.Name = "Button36"
        Me.Button36.Size = New System.Drawing.Size(103, 36)
        Me.Button36.TabIndex = 404
        Me.Button36.UseVisualStyleBackColor = False
        '
        'Button37
        '
        Me.Button37.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button37.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button37.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Button37.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button37.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button37.Location = New System.Drawing.Point(106, 125)
        Me.Button37.Name = "Button37"
        Me.Button37.Size = New System.Drawing.Size(103, 36)
        Me.Button37.TabIndex = 403
        Me.Button37.UseVisualStyleBackColor = False
        '
        'Button38
        '
        Me.Button38.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button38.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button38.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Button38.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button38.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button38.Location = New System.Drawing.Point(0, 125)
        Me.Button38.Name = "Button38"
        Me.Button38.Size = New System.Drawing.Size(103, 36)
        Me.Button38.TabIndex = 402
        Me.Button38.UseVisualStyleBackColor = False
        '
        'Button39
        '
        Me.Button39.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button39.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button39.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Button39.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button39.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button39.Location = New System.Drawing.Point(530, 84)
        Me.Button39.Name = "Button39"
        Me.Button39.Size = New System.Drawing.Size(103, 36)
        Me.Button39.TabIndex = 401
        Me.Button39.UseVisualStyleBackColor = False
        '
        'Button40
        '
        Me.Button40.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button40.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button40.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Button40.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button40.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button40.Location = New System.Drawing.Point(424, 84)
        Me.Button40.Name = "Button40"
        Me.Button40.Size = New System.Drawing.Size(103, 36)
        Me.Button40.TabIndex = 400
        Me.Button40.UseVisualStyleBackColor = False
        '
        'Button41
        '
        Me.Button41.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button41.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button41.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Button41.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button41.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button41.Location = New System.Drawing.Point(318, 84)
        Me.Button41.Name = "Button41"
        Me.Button41.Size = New System.Drawing.Size(103, 36)
        Me.Button41.TabIndex = 399
        Me.Button41.UseVisualStyleBackColor = False
        '
        'Button42
        '
        Me.Button42.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button42.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button42.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Button42.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button42.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button42.Location = New System.Drawing.Point(212, 84)
        Me.Button42.Name = "Button42"
        Me.Button42.Size = New System.Drawing.Size(103, 36)
        Me.Button42.TabIndex = 398
        Me.Button42.UseVisualStyleBackColor = False
        '
        'Button43
        '
        Me.Button43.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button43.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button43.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Button43.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button43.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button43.Location = New System.Drawing.Point(106, 84)
        Me.Button43.Name = "Button43"
        Me.Button43.Size = New System.Drawing.Size(103, 36)
        Me.Button43.TabIndex = 397
        Me.Button43.UseVisualStyleBackColor = False
        '
        'Button44
        '
        Me.Button44.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button44.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button44.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Button44.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button44.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button44.Location = New System.Drawing.Point(0, 84)
        Me.Button44.Name = "Button44"
        Me.Button44.Size = New System.Drawing.Size(103, 36)
        Me.Button44.TabIndex = 396
        Me.Button44.UseVisualStyleBackColor = False
        '
        'Button45
        '
        Me.Button45.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button45.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button45.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Button45.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button45.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button45.Location = New System.Drawing.Point(530, 43)
        Me.Button45.Name = "Button45"
        Me.Button45.Size = New System.Drawing.Size(103, 36)
        Me.Button45.TabIndex = 395
        Me.Button45.UseVisualStyleBackColor = False
        '
        'Button46
        '
        Me.Button46.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button46.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button46.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Button46.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button46.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button46.Location = New System.Drawing.Point(424, 43)
        Me.Button46.Name = "Button46"
        Me.Button46.Size = New System.Drawing.Size(103, 36)
        Me.Button46.TabIndex = 394
        Me.Button46.UseVisualStyleBackColor = False
        '
        'Button47
        '
        Me.Button47.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button47.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button47.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Button47.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button47.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button47.Location = New System.Drawing.Point(318, 43)
        Me.Button47.Name = "Button47"
        Me.Button47.Size = New System.Drawing.Size(103, 36)
        Me.Button47.TabIndex = 393
        Me.Button47.UseVisualStyleBackColor = False
        '
        'Button48
        '
        Me.Button48.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button48.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button48.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Button48.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button48.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button48.Location = New System.Drawing.Point(212, 43)
        Me.Button48.Name = "Button48"
        Me.Button48.Size = New System.Drawing.Size(103, 36)
        Me.Button48.TabIndex = 392
        Me.Button48.UseVisualStyleBackColor = False
        '
        'Button49
        '
        Me.Button49.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button49.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button49.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Button49.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button49.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button49.Location = New System.Drawing.Point(106, 43)
        Me.Button49.Name = "Button49"
        Me.Button49.Size = New System.Drawing.Size(103, 36)
        Me.Button49.TabIndex = 391
        Me.Button49.UseVisualStyleBackColor = False
        '
        'Button50
        '
        Me.Button50.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button50.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button50.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Button50.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button50.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button50.Location = New System.Drawing.Point(0, 43)
        Me.Button50.Name = "Button50"
        Me.Button50.Size = New System.Drawing.Size(103, 36)
        Me.Button50.TabIndex = 390
        Me.Button50.UseVisualStyleBackColor = False
        '
        'Button51
        '
        Me.Button51.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button51.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button51.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Button51.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button51.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button51.Location = New System.Drawing.Point(530, 2)
        Me.Button51.Name = "Button51"
        Me.Button51.Size = New System.Drawing.Size(103, 36)
        Me.Button51.TabIndex = 389
        Me.Button51.UseVisualStyleBackColor = False
        '
        'Button52
        '
        Me.Button52.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button52.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button52.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Button52.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button52.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button52.Location = New System.Drawing.Point(424, 2)
        Me.Button52.Name = "Button52"
        Me.Button52.Size = New System.Drawing.Size(103, 36)
        Me.Button52.TabIndex = 388
        Me.Button52.UseVisualStyleBackColor = False
        '
        'Button53
        '
        Me.Button53.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button53.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button53.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Button53.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button53.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button53.Location = New System.Drawing.Point(318, 2)
        Me.Button53.Name = "Button53"
        Me.Button53.Size = New System.Drawing.Size(103, 36)
        Me.Button53.TabIndex = 387
        Me.Button53.UseVisualStyleBackColor = False
        '
        'Button54
        '
        Me.Button54.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button54.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button54.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Button54.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button54.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button54.Location = New System.Drawing.Point(212, 2)
        Me.Button54.Name = "Button54"
        Me.Button54.Size = New System.Drawing.Size(103, 36)
        Me.Button54.TabIndex = 386
        Me.Button54.UseVisualStyleBackColor = False
        '
        'Button55
        '
        Me.Button55.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button55.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button55.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Button55.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button55.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button55.Location = New System.Drawing.Point(106, 2)
        Me.Button55.Name = "Button55"
        Me.Button55.Size = New System.Drawing.Size(103, 36)
        Me.Button55.TabIndex = 385
        Me.Button55.UseVisualStyleBackColor = False
        '
        'Button56
        '
        Me.Button56.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button56.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button56.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Button56.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button56.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button56.Location = New System.Drawing.Point(0, 2)
        Me.Button56.Name = "Button56"
        Me.Button56.Size = New System.Drawing.Size(103, 36)
        Me.Button56.TabIndex = 384
        Me.Button56.UseVisualStyleBackColor = False
        '
        'btnMenu22ForwardFC
        '
        Me.btnMenu22ForwardFC.BackgroundImage = CType(resources.GetObject("btnMenu22ForwardFC.BackgroundImage"), System.Drawing.Image)
        Me.btnMenu22ForwardFC.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnMenu22ForwardFC.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnMenu22ForwardFC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMenu22ForwardFC.Location = New System.Drawing.Point(888, 62)
        Me.btnMenu22ForwardFC.Name = "btnMenu22ForwardFC"
        Me.btnMenu22ForwardFC.Size = New System.Drawing.Size(24, 19)
        Me.btnMenu22ForwardFC.TabIndex = 400
        Me.btnMenu22ForwardFC.UseVisualStyleBackColor = True
        '
        'btnMenu21BackFC
        '
        Me.btnMenu21BackFC.BackgroundImage = CType(resources.GetObject("btnMenu21BackFC.BackgroundImage"), System.Drawing.Image)
        Me.btnMenu21BackFC.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnMenu21BackFC.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnMenu21BackFC.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMenu21BackFC.Location = New System.Drawing.Point(2, 62)
        Me.btnMenu21BackFC.Name = "btnMenu21BackFC"
        Me.btnMenu21BackFC.Size = New System.Drawing.Size(24, 18)
        Me.btnMenu21BackFC.TabIndex = 399
        Me.btnMenu21BackFC.UseVisualStyleBackColor = True
        '
        'Panel52
        '
        Me.Panel52.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel52.BackgroundImage = CType(resources.GetObject("Panel52.BackgroundImage"), System.Drawing.Image)
        Me.Panel52.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel52.Controls.Add(Me.lblHInfo17OptDisplay)
        Me.Panel52.Location = New System.Drawing.Point(27, 64)
        Me.Panel52.Name = "Panel52"
        Me.Panel52.Size = New System.Drawing.Size(874, 16)
        Me.Panel52.TabIndex = 47
        '
        'lblHInfo17OptDisplay
        '
        Me.lblHInfo17OptDisplay.BackColor = System.Drawing.Color.Transparent
        Me.lblHInfo17OptDisplay.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHInfo17OptDisplay.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHInfo17OptDisplay.Location = New System.Drawing.Point(3, 0)
        Me.lblHInfo17OptDisplay.Name = "lblHInfo17OptDisplay"
        Me.lblHInfo17OptDisplay.Size = New System.Drawing.Size(868, 16)
        Me.lblHInfo17OptDisplay.TabIndex = 1
        Me.lblHInfo17OptDisplay.Text = ">>"
        Me.lblHInfo17OptDisplay.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel50
        '
        Me.Panel50.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Panel50.Controls.Add(Me.btnPrdFC31)
        Me.Panel50.Controls.Add(Me.btnPrdFC32)
        Me.Panel50.Controls.Add(Me.btnPrdFC30)
        Me.Panel50.Controls.Add(Me.btnPrdFC24)
        Me.Panel50.Controls.Add(Me.btnPrdFC29)
        Me.Panel50.Controls.Add(Me.btnPrdFC23)
        Me.Panel50.Controls.Add(Me.btnPrdFC28)
        Me.Panel50.Controls.Add(Me.btnPrdFC22)
        Me.Panel50.Controls.Add(Me.btnPrdFC21)
        Me.Panel50.Controls.Add(Me.btnPrdFC20)
        Me.Panel50.Controls.Add(Me.btnPrdFC26)
        Me.Panel50.Controls.Add(Me.btnPrdFC27)
        Me.Panel50.Controls.Add(Me.btnPrdFC19)
        Me.Panel50.Controls.Add(Me.btnPrdFC18)
        Me.Panel50.Controls.Add(Me.btnPrdFC17)
        Me.Panel50.Controls.Add(Me.btnPrdFC16)
        Me.Panel50.Controls.Add(Me.btnPrdFC25)
        Me.Panel50.Controls.Add(Me.btnPrdFC15)
        Me.Panel50.Controls.Add(Me.btnPrdFC14)
        Me.Panel50.Controls.Add(Me.btnPrdFC13)
        Me.Panel50.Controls.Add(Me.btnPrdFC12)
        Me.Panel50.Controls.Add(Me.btnPrdFC11)
        Me.Panel50.Controls.Add(Me.btnPrdFC10)
        Me.Panel50.Controls.Add(Me.btnPrdFC09)
        Me.Panel50.Controls.Add(Me.btnPrdFC08)
        Me.Panel50.Controls.Add(Me.btnPrdFC07)
        Me.Panel50.Controls.Add(Me.btnPrdFC06)
        Me.Panel50.Controls.Add(Me.btnPrdFC05)
        Me.Panel50.Controls.Add(Me.btnPrdFC04)
        Me.Panel50.Controls.Add(Me.btnPrdFC03)
        Me.Panel50.Controls.Add(Me.btnPrdFC02)
        Me.Panel50.Controls.Add(Me.btnPrdFC01)
        Me.Panel50.Location = New System.Drawing.Point(2, 85)
        Me.Panel50.Name = "Panel50"
        Me.Panel50.Size = New System.Drawing.Size(910, 170)
        Me.Panel50.TabIndex = 406
        '
        'btnPrdFC31
        '
        Me.btnPrdFC31.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrdFC31.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrdFC31.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrdFC31.FlatAppearance.BorderSize = 0
        Me.btnPrdFC31.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrdFC31.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrdFC31.Location = New System.Drawing.Point(792, 85)
        Me.btnPrdFC31.Name = "btnPrdFC31"
        Me.btnPrdFC31.Size = New System.Drawing.Size(112, 40)
        Me.btnPrdFC31.TabIndex = 415
        Me.btnPrdFC31.UseVisualStyleBackColor = False
        '
        'btnPrdFC32
        '
        Me.btnPrdFC32.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrdFC32.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrdFC32.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrdFC32.FlatAppearance.BorderSize = 0
        Me.btnPrdFC32.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrdFC32.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrdFC32.Location = New System.Drawing.Point(792, 126)
        Me.btnPrdFC32.Name = "btnPrdFC32"
        Me.btnPrdFC32.Size = New System.Drawing.Size(112, 40)
        Me.btnPrdFC32.TabIndex = 414
        Me.btnPrdFC32.UseVisualStyleBackColor = False
        '
        'btnPrdFC30
        '
        Me.btnPrdFC30.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrdFC30.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrdFC30.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrdFC30.FlatAppearance.BorderSize = 0
        Me.btnPrdFC30.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrdFC30.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrdFC30.Location = New System.Drawing.Point(679, 126)
        Me.btnPrdFC30.Name = "btnPrdFC30"
        Me.btnPrdFC30.Size = New System.Drawing.Size(112, 40)
        Me.btnPrdFC30.TabIndex = 413
        Me.btnPrdFC30.UseVisualStyleBackColor = False
        '
        'btnPrdFC24
        '
        Me.btnPrdFC24.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrdFC24.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrdFC24.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrdFC24.FlatAppearance.BorderSize = 0
        Me.btnPrdFC24.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrdFC24.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrdFC24.Location = New System.Drawing.Point(566, 126)
        Me.btnPrdFC24.Name = "btnPrdFC24"
        Me.btnPrdFC24.Size = New System.Drawing.Size(112, 40)
        Me.btnPrdFC24.TabIndex = 407
        Me.btnPrdFC24.UseVisualStyleBackColor = False
        '
        'btnPrdFC29
        '
        Me.btnPrdFC29.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrdFC29.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrdFC29.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrdFC29.FlatAppearance.BorderSize = 0
        Me.btnPrdFC29.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrdFC29.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrdFC29.Location = New System.Drawing.Point(679, 85)
        Me.btnPrdFC29.Name = "btnPrdFC29"
        Me.btnPrdFC29.Size = New System.Drawing.Size(112, 40)
        Me.btnPrdFC29.TabIndex = 412
        Me.btnPrdFC29.UseVisualStyleBackColor = False
        '
        'btnPrdFC23
        '
        Me.btnPrdFC23.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrdFC23.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrdFC23.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrdFC23.FlatAppearance.BorderSize = 0
        Me.btnPrdFC23.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrdFC23.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrdFC23.Location = New System.Drawing.Point(453, 126)
        Me.btnPrdFC23.Name = "btnPrdFC23"
        Me.btnPrdFC23.Size = New System.Drawing.Size(112, 40)
        Me.btnPrdFC23.TabIndex = 406
        Me.btnPrdFC23.UseVisualStyleBackColor = False
        '
        'btnPrdFC28
        '
        Me.btnPrdFC28.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrdFC28.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrdFC28.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrdFC28.FlatAppearance.BorderSize = 0
        Me.btnPrdFC28.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrdFC28.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrdFC28.Location = New System.Drawing.Point(792, 44)
        Me.btnPrdFC28.Name = "btnPrdFC28"
        Me.btnPrdFC28.Size = New System.Drawing.Size(112, 40)
        Me.btnPrdFC28.TabIndex = 411
        Me.btnPrdFC28.UseVisualStyleBackColor = False
        '
        'btnPrdFC22
        '
        Me.btnPrdFC22.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrdFC22.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
    End Sub
End Class
