Partial Class frmLanneRo
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart7()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLanneRo))
        Me.btnPrdFC22.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrdFC22.FlatAppearance.BorderSize = 0
        Me.btnPrdFC22.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrdFC22.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrdFC22.Location = New System.Drawing.Point(340, 126)
        Me.btnPrdFC22.Name = "btnPrdFC22"
        Me.btnPrdFC22.Size = New System.Drawing.Size(112, 40)
        Me.btnPrdFC22.TabIndex = 405
        Me.btnPrdFC22.UseVisualStyleBackColor = False
        'btnPrdFC21
        Me.btnPrdFC21.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrdFC21.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrdFC21.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrdFC21.FlatAppearance.BorderSize = 0
        Me.btnPrdFC21.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrdFC21.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrdFC21.Location = New System.Drawing.Point(227, 126)
        Me.btnPrdFC21.Name = "btnPrdFC21"
        Me.btnPrdFC21.Size = New System.Drawing.Size(112, 40)
        Me.btnPrdFC21.TabIndex = 404
        Me.btnPrdFC21.UseVisualStyleBackColor = False
        'btnPrdFC20
        Me.btnPrdFC20.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrdFC20.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrdFC20.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrdFC20.FlatAppearance.BorderSize = 0
        Me.btnPrdFC20.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrdFC20.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrdFC20.Location = New System.Drawing.Point(114, 126)
        Me.btnPrdFC20.Name = "btnPrdFC20"
        Me.btnPrdFC20.Size = New System.Drawing.Size(112, 40)
        Me.btnPrdFC20.TabIndex = 403
        Me.btnPrdFC20.UseVisualStyleBackColor = False
        'btnPrdFC26
        Me.btnPrdFC26.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrdFC26.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrdFC26.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrdFC26.FlatAppearance.BorderSize = 0
        Me.btnPrdFC26.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrdFC26.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrdFC26.Location = New System.Drawing.Point(792, 3)
        Me.btnPrdFC26.Name = "btnPrdFC26"
        Me.btnPrdFC26.Size = New System.Drawing.Size(112, 40)
        Me.btnPrdFC26.TabIndex = 409
        Me.btnPrdFC26.UseVisualStyleBackColor = False
        'btnPrdFC27
        Me.btnPrdFC27.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrdFC27.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrdFC27.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrdFC27.FlatAppearance.BorderSize = 0
        Me.btnPrdFC27.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrdFC27.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrdFC27.Location = New System.Drawing.Point(679, 44)
        Me.btnPrdFC27.Name = "btnPrdFC27"
        Me.btnPrdFC27.Size = New System.Drawing.Size(112, 40)
        Me.btnPrdFC27.TabIndex = 410
        Me.btnPrdFC27.UseVisualStyleBackColor = False
        'btnPrdFC19
        Me.btnPrdFC19.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrdFC19.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrdFC19.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrdFC19.FlatAppearance.BorderSize = 0
        Me.btnPrdFC19.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrdFC19.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrdFC19.Location = New System.Drawing.Point(1, 126)
        Me.btnPrdFC19.Name = "btnPrdFC19"
        Me.btnPrdFC19.Size = New System.Drawing.Size(112, 40)
        Me.btnPrdFC19.TabIndex = 402
        Me.btnPrdFC19.UseVisualStyleBackColor = False
        'btnPrdFC18
        Me.btnPrdFC18.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrdFC18.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrdFC18.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrdFC18.FlatAppearance.BorderSize = 0
        Me.btnPrdFC18.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrdFC18.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrdFC18.Location = New System.Drawing.Point(566, 85)
        Me.btnPrdFC18.Name = "btnPrdFC18"
        Me.btnPrdFC18.Size = New System.Drawing.Size(112, 40)
        Me.btnPrdFC18.TabIndex = 401
        Me.btnPrdFC18.UseVisualStyleBackColor = False
        'btnPrdFC17
        Me.btnPrdFC17.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrdFC17.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrdFC17.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrdFC17.FlatAppearance.BorderSize = 0
        Me.btnPrdFC17.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrdFC17.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrdFC17.Location = New System.Drawing.Point(453, 85)
        Me.btnPrdFC17.Name = "btnPrdFC17"
        Me.btnPrdFC17.Size = New System.Drawing.Size(112, 40)
        Me.btnPrdFC17.TabIndex = 400
        Me.btnPrdFC17.UseVisualStyleBackColor = False
        'btnPrdFC16
        Me.btnPrdFC16.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrdFC16.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrdFC16.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrdFC16.FlatAppearance.BorderSize = 0
        Me.btnPrdFC16.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrdFC16.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrdFC16.Location = New System.Drawing.Point(340, 85)
        Me.btnPrdFC16.Name = "btnPrdFC16"
        Me.btnPrdFC16.Size = New System.Drawing.Size(112, 40)
        Me.btnPrdFC16.TabIndex = 399
        Me.btnPrdFC16.UseVisualStyleBackColor = False
        'btnPrdFC25
        Me.btnPrdFC25.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrdFC25.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrdFC25.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrdFC25.FlatAppearance.BorderSize = 0
        Me.btnPrdFC25.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrdFC25.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrdFC25.Location = New System.Drawing.Point(679, 3)
        Me.btnPrdFC25.Name = "btnPrdFC25"
        Me.btnPrdFC25.Size = New System.Drawing.Size(112, 40)
        Me.btnPrdFC25.TabIndex = 408
        Me.btnPrdFC25.UseVisualStyleBackColor = False
        'btnPrdFC15
        Me.btnPrdFC15.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrdFC15.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrdFC15.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrdFC15.FlatAppearance.BorderSize = 0
        Me.btnPrdFC15.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrdFC15.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrdFC15.Location = New System.Drawing.Point(227, 85)
        Me.btnPrdFC15.Name = "btnPrdFC15"
        Me.btnPrdFC15.Size = New System.Drawing.Size(112, 40)
        Me.btnPrdFC15.TabIndex = 398
        Me.btnPrdFC15.UseVisualStyleBackColor = False
        'btnPrdFC14
        Me.btnPrdFC14.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrdFC14.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrdFC14.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrdFC14.FlatAppearance.BorderSize = 0
        Me.btnPrdFC14.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrdFC14.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrdFC14.Location = New System.Drawing.Point(114, 85)
        Me.btnPrdFC14.Name = "btnPrdFC14"
        Me.btnPrdFC14.Size = New System.Drawing.Size(112, 40)
        Me.btnPrdFC14.TabIndex = 397
        Me.btnPrdFC14.UseVisualStyleBackColor = False
        'btnPrdFC13
        Me.btnPrdFC13.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrdFC13.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrdFC13.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrdFC13.FlatAppearance.BorderSize = 0
        Me.btnPrdFC13.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrdFC13.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrdFC13.Location = New System.Drawing.Point(1, 85)
        Me.btnPrdFC13.Name = "btnPrdFC13"
        Me.btnPrdFC13.Size = New System.Drawing.Size(112, 40)
        Me.btnPrdFC13.TabIndex = 396
        Me.btnPrdFC13.UseVisualStyleBackColor = False
        'btnPrdFC12
        Me.btnPrdFC12.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrdFC12.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrdFC12.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrdFC12.FlatAppearance.BorderSize = 0
        Me.btnPrdFC12.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrdFC12.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrdFC12.Location = New System.Drawing.Point(566, 44)
        Me.btnPrdFC12.Name = "btnPrdFC12"
        Me.btnPrdFC12.Size = New System.Drawing.Size(112, 40)
        Me.btnPrdFC12.TabIndex = 395
        Me.btnPrdFC12.UseVisualStyleBackColor = False
        'btnPrdFC11
        Me.btnPrdFC11.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrdFC11.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrdFC11.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrdFC11.FlatAppearance.BorderSize = 0
        Me.btnPrdFC11.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrdFC11.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrdFC11.Location = New System.Drawing.Point(453, 44)
        Me.btnPrdFC11.Name = "btnPrdFC11"
        Me.btnPrdFC11.Size = New System.Drawing.Size(112, 40)
        Me.btnPrdFC11.TabIndex = 394
        Me.btnPrdFC11.UseVisualStyleBackColor = False
        'btnPrdFC10
        Me.btnPrdFC10.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrdFC10.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrdFC10.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrdFC10.FlatAppearance.BorderSize = 0
        Me.btnPrdFC10.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrdFC10.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrdFC10.Location = New System.Drawing.Point(340, 44)
        Me.btnPrdFC10.Name = "btnPrdFC10"
        Me.btnPrdFC10.Size = New System.Drawing.Size(112, 40)
        Me.btnPrdFC10.TabIndex = 393
        Me.btnPrdFC10.UseVisualStyleBackColor = False
        'btnPrdFC09
        Me.btnPrdFC09.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrdFC09.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrdFC09.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrdFC09.FlatAppearance.BorderSize = 0
        Me.btnPrdFC09.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrdFC09.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrdFC09.Location = New System.Drawing.Point(227, 44)
        Me.btnPrdFC09.Name = "btnPrdFC09"
        Me.btnPrdFC09.Size = New System.Drawing.Size(112, 40)
        Me.btnPrdFC09.TabIndex = 392
        Me.btnPrdFC09.UseVisualStyleBackColor = False
        'btnPrdFC08
        Me.btnPrdFC08.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrdFC08.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrdFC08.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrdFC08.FlatAppearance.BorderSize = 0
        Me.btnPrdFC08.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrdFC08.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrdFC08.Location = New System.Drawing.Point(114, 44)
        Me.btnPrdFC08.Name = "btnPrdFC08"
        Me.btnPrdFC08.Size = New System.Drawing.Size(112, 40)
        Me.btnPrdFC08.TabIndex = 391
        Me.btnPrdFC08.UseVisualStyleBackColor = False
        'btnPrdFC07
        Me.btnPrdFC07.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrdFC07.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrdFC07.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrdFC07.FlatAppearance.BorderSize = 0
        Me.btnPrdFC07.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrdFC07.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrdFC07.Location = New System.Drawing.Point(1, 44)
        Me.btnPrdFC07.Name = "btnPrdFC07"
        Me.btnPrdFC07.Size = New System.Drawing.Size(112, 40)
        Me.btnPrdFC07.TabIndex = 390
        Me.btnPrdFC07.UseVisualStyleBackColor = False
        'btnPrdFC06
        Me.btnPrdFC06.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrdFC06.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrdFC06.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrdFC06.FlatAppearance.BorderSize = 0
        Me.btnPrdFC06.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrdFC06.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrdFC06.Location = New System.Drawing.Point(566, 3)
        Me.btnPrdFC06.Name = "btnPrdFC06"
        Me.btnPrdFC06.Size = New System.Drawing.Size(112, 40)
        Me.btnPrdFC06.TabIndex = 389
        Me.btnPrdFC06.UseVisualStyleBackColor = False
        'btnPrdFC05
        Me.btnPrdFC05.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrdFC05.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrdFC05.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrdFC05.FlatAppearance.BorderSize = 0
        Me.btnPrdFC05.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrdFC05.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrdFC05.Location = New System.Drawing.Point(453, 3)
        Me.btnPrdFC05.Name = "btnPrdFC05"
        Me.btnPrdFC05.Size = New System.Drawing.Size(112, 40)
        Me.btnPrdFC05.TabIndex = 388
        Me.btnPrdFC05.UseVisualStyleBackColor = False
        'btnPrdFC04
        Me.btnPrdFC04.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrdFC04.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrdFC04.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrdFC04.FlatAppearance.BorderSize = 0
        Me.btnPrdFC04.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrdFC04.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrdFC04.Location = New System.Drawing.Point(340, 3)
        Me.btnPrdFC04.Name = "btnPrdFC04"
        Me.btnPrdFC04.Size = New System.Drawing.Size(112, 40)
        Me.btnPrdFC04.TabIndex = 387
        Me.btnPrdFC04.UseVisualStyleBackColor = False
        'btnPrdFC03
        Me.btnPrdFC03.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrdFC03.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrdFC03.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrdFC03.FlatAppearance.BorderSize = 0
        Me.btnPrdFC03.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrdFC03.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrdFC03.Location = New System.Drawing.Point(227, 3)
        Me.btnPrdFC03.Name = "btnPrdFC03"
        Me.btnPrdFC03.Size = New System.Drawing.Size(112, 40)
        Me.btnPrdFC03.TabIndex = 386
        Me.btnPrdFC03.UseVisualStyleBackColor = False
        'btnPrdFC02
        Me.btnPrdFC02.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrdFC02.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrdFC02.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrdFC02.FlatAppearance.BorderSize = 0
        Me.btnPrdFC02.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrdFC02.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrdFC02.Location = New System.Drawing.Point(114, 3)
        Me.btnPrdFC02.Name = "btnPrdFC02"
        Me.btnPrdFC02.Size = New System.Drawing.Size(112, 40)
        Me.btnPrdFC02.TabIndex = 385
        Me.btnPrdFC02.UseVisualStyleBackColor = False
        'btnPrdFC01
        Me.btnPrdFC01.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnPrdFC01.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPrdFC01.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnPrdFC01.FlatAppearance.BorderSize = 0
        Me.btnPrdFC01.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrdFC01.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrdFC01.Location = New System.Drawing.Point(1, 3)
        Me.btnPrdFC01.Name = "btnPrdFC01"
        Me.btnPrdFC01.Size = New System.Drawing.Size(112, 40)
        Me.btnPrdFC01.TabIndex = 384
        Me.btnPrdFC01.UseVisualStyleBackColor = False
        'TabPage5
        Me.TabPage5.Controls.Add(Me.GroupBox20)
        Me.TabPage5.Controls.Add(Me.GroupBox21)
        Me.TabPage5.Controls.Add(Me.GroupBox18)
        Me.TabPage5.Controls.Add(Me.ToolStrip7)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(951, 317)
        Me.TabPage5.TabIndex = 5
        Me.TabPage5.Text = "Today Orders"
        Me.TabPage5.UseVisualStyleBackColor = True
        'GroupBox20
        Me.GroupBox20.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox20.Controls.Add(Me.dgrdMyOrders)
        Me.GroupBox20.Controls.Add(Me.Panel34)
        Me.GroupBox20.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox20.Location = New System.Drawing.Point(3, 117)
        Me.GroupBox20.Name = "GroupBox20"
        Me.GroupBox20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox20.Size = New System.Drawing.Size(964, 161)
        Me.GroupBox20.TabIndex = 334
        Me.GroupBox20.TabStop = False
        'dgrdMyOrders
        Me.dgrdMyOrders.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgrdMyOrders.Location = New System.Drawing.Point(1, 29)
        Me.dgrdMyOrders.Name = "dgrdMyOrders"
        Me.dgrdMyOrders.Size = New System.Drawing.Size(960, 130)
        Me.dgrdMyOrders.TabIndex = 329
        'Panel34
        Me.Panel34.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel34.BackgroundImage = CType(resources.GetObject("Panel34.BackgroundImage"), System.Drawing.Image)
        Me.Panel34.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel34.Controls.Add(Me.Label84)
        Me.Panel34.Location = New System.Drawing.Point(1, 2)
        Me.Panel34.Name = "Panel34"
        Me.Panel34.Size = New System.Drawing.Size(963, 25)
        Me.Panel34.TabIndex = 47
        'Label84
        Me.Label84.BackColor = System.Drawing.Color.Transparent
        Me.Label84.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label84.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label84.Location = New System.Drawing.Point(2, 3)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(955, 16)
        Me.Label84.TabIndex = 0
        Me.Label84.Text = "Orders"
        Me.Label84.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'GroupBox21
        Me.GroupBox21.Controls.Add(Me.btnEditOrder)
        Me.GroupBox21.Controls.Add(Me.chkAutoSearchQV)
        Me.GroupBox21.Controls.Add(Me.chkUseFilterQV)
        Me.GroupBox21.Controls.Add(Me.btnFindQV)
        Me.GroupBox21.Controls.Add(Me.Label85)
        Me.GroupBox21.Controls.Add(Me.cmbSearchParamsQV)
        Me.GroupBox21.Controls.Add(Me.Label86)
        Me.GroupBox21.Controls.Add(Me.cmbSearchByQV)
        Me.GroupBox21.Location = New System.Drawing.Point(649, 4)
        Me.GroupBox21.Name = "GroupBox21"
        Me.GroupBox21.Size = New System.Drawing.Size(312, 106)
        Me.GroupBox21.TabIndex = 333
        Me.GroupBox21.TabStop = False
        'btnEditOrder
        Me.btnEditOrder.Image = CType(resources.GetObject("btnEditOrder.Image"), System.Drawing.Image)
        Me.btnEditOrder.Location = New System.Drawing.Point(243, 19)
        Me.btnEditOrder.Name = "btnEditOrder"
        Me.btnEditOrder.Size = New System.Drawing.Size(58, 67)
        Me.btnEditOrder.TabIndex = 376
        Me.btnEditOrder.UseVisualStyleBackColor = True
        'chkAutoSearchQV
        Me.chkAutoSearchQV.Location = New System.Drawing.Point(46, 92)
        Me.chkAutoSearchQV.Name = "chkAutoSearchQV"
        Me.chkAutoSearchQV.Size = New System.Drawing.Size(88, 16)
        Me.chkAutoSearchQV.TabIndex = 375
        Me.chkAutoSearchQV.Text = "Auto Search"
        Me.chkAutoSearchQV.Visible = False
        'chkUseFilterQV
        Me.chkUseFilterQV.Checked = True
        Me.chkUseFilterQV.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUseFilterQV.Location = New System.Drawing.Point(5, 90)
        Me.chkUseFilterQV.Name = "chkUseFilterQV"
        Me.chkUseFilterQV.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkUseFilterQV.Size = New System.Drawing.Size(70, 16)
        Me.chkUseFilterQV.TabIndex = 374
        Me.chkUseFilterQV.Text = "Use filter"
        Me.chkUseFilterQV.Visible = False
        'btnFindQV
        Me.btnFindQV.Image = CType(resources.GetObject("btnFindQV.Image"), System.Drawing.Image)
        Me.btnFindQV.Location = New System.Drawing.Point(178, 19)
        Me.btnFindQV.Name = "btnFindQV"
        Me.btnFindQV.Size = New System.Drawing.Size(58, 67)
        Me.btnFindQV.TabIndex = 372
        Me.btnFindQV.UseVisualStyleBackColor = True
        'Label85
        Me.Label85.Location = New System.Drawing.Point(6, 51)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(84, 16)
        Me.Label85.TabIndex = 22
        Me.Label85.Text = "Parameter"
        'cmbSearchParamsQV
        Me.cmbSearchParamsQV.Location = New System.Drawing.Point(8, 67)
        Me.cmbSearchParamsQV.Name = "cmbSearchParamsQV"
        Me.cmbSearchParamsQV.Size = New System.Drawing.Size(160, 21)
        Me.cmbSearchParamsQV.TabIndex = 21
        'Label86
        Me.Label86.Location = New System.Drawing.Point(4, 10)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(144, 16)
        Me.Label86.TabIndex = 17
        Me.Label86.Text = "Search by"
        'cmbSearchByQV
        Me.cmbSearchByQV.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSearchByQV.Location = New System.Drawing.Point(7, 26)
        Me.cmbSearchByQV.Name = "cmbSearchByQV"
        Me.cmbSearchByQV.Size = New System.Drawing.Size(161, 21)
        Me.cmbSearchByQV.TabIndex = 18
        'GroupBox18
        Me.GroupBox18.Controls.Add(Me.chkUseFutureDate)
        Me.GroupBox18.Controls.Add(Me.btnSelCompanyOrd)
        Me.GroupBox18.Controls.Add(Me.chkHistoryOrders)
        Me.GroupBox18.Controls.Add(Me.cmbUserFilterQV)
        Me.GroupBox18.Controls.Add(Me.cmbcmbOrderBranchID)
        Me.GroupBox18.Controls.Add(Me.cmbUserIDFilterQV)
        Me.GroupBox18.Controls.Add(Me.cmbOrderBranch)
        Me.GroupBox18.Controls.Add(Me.Label76)
        Me.GroupBox18.Controls.Add(Me.dtpEndTimeOrd)
        Me.GroupBox18.Controls.Add(Me.dtpInitTimeOrd)
        Me.GroupBox18.Controls.Add(Me.Label78)
        Me.GroupBox18.Controls.Add(Me.dtpEndDateOrd)
        Me.GroupBox18.Controls.Add(Me.Label79)
        Me.GroupBox18.Controls.Add(Me.chkusedatetimeQV)
        Me.GroupBox18.Controls.Add(Me.Label80)
        Me.GroupBox18.Controls.Add(Me.dtpInitDateOrd)
        Me.GroupBox18.Controls.Add(Me.cmdFilterCallsQV)
        Me.GroupBox18.Controls.Add(Me.Label81)
        Me.GroupBox18.Location = New System.Drawing.Point(3, 6)
        Me.GroupBox18.Name = "GroupBox18"
        Me.GroupBox18.Size = New System.Drawing.Size(640, 106)
        Me.GroupBox18.TabIndex = 331
        Me.GroupBox18.TabStop = False
        'chkUseFutureDate
        Me.chkUseFutureDate.Location = New System.Drawing.Point(7, 81)
        Me.chkUseFutureDate.Name = "chkUseFutureDate"
        Me.chkUseFutureDate.Size = New System.Drawing.Size(104, 16)
        Me.chkUseFutureDate.TabIndex = 398
        Me.chkUseFutureDate.Text = "Use Future Date"
        'btnSelCompanyOrd
        Me.btnSelCompanyOrd.BackgroundImage = CType(resources.GetObject("btnSelCompanyOrd.BackgroundImage"), System.Drawing.Image)
        Me.btnSelCompanyOrd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnSelCompanyOrd.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnSelCompanyOrd.FlatAppearance.BorderSize = 0
        Me.btnSelCompanyOrd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSelCompanyOrd.Location = New System.Drawing.Point(45, 21)
        Me.btnSelCompanyOrd.Name = "btnSelCompanyOrd"
        Me.btnSelCompanyOrd.Size = New System.Drawing.Size(14, 13)
        Me.btnSelCompanyOrd.TabIndex = 397
        Me.btnSelCompanyOrd.UseVisualStyleBackColor = True
        'chkHistoryOrders
        Me.chkHistoryOrders.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkHistoryOrders.Location = New System.Drawing.Point(109, 81)
        Me.chkHistoryOrders.Name = "chkHistoryOrders"
        Me.chkHistoryOrders.Size = New System.Drawing.Size(70, 16)
        Me.chkHistoryOrders.TabIndex = 396
        Me.chkHistoryOrders.Text = "History"
        'cmbUserFilterQV
        Me.cmbUserFilterQV.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUserFilterQV.Location = New System.Drawing.Point(59, 52)
        Me.cmbUserFilterQV.Name = "cmbUserFilterQV"
        Me.cmbUserFilterQV.Size = New System.Drawing.Size(193, 21)
        Me.cmbUserFilterQV.TabIndex = 18
        'cmbcmbOrderBranchID
        Me.cmbcmbOrderBranchID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbcmbOrderBranchID.Location = New System.Drawing.Point(268, 88)
        Me.cmbcmbOrderBranchID.Name = "cmbcmbOrderBranchID"
        Me.cmbcmbOrderBranchID.Size = New System.Drawing.Size(81, 21)
        Me.cmbcmbOrderBranchID.TabIndex = 394
        Me.cmbcmbOrderBranchID.Visible = False
        'cmbUserIDFilterQV
        Me.cmbUserIDFilterQV.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUserIDFilterQV.Location = New System.Drawing.Point(183, 90)
        Me.cmbUserIDFilterQV.Name = "cmbUserIDFilterQV"
        Me.cmbUserIDFilterQV.Size = New System.Drawing.Size(81, 21)
        Me.cmbUserIDFilterQV.TabIndex = 393
        Me.cmbUserIDFilterQV.Visible = False
        'cmbOrderBranch
        Me.cmbOrderBranch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOrderBranch.Location = New System.Drawing.Point(59, 19)
        Me.cmbOrderBranch.Name = "cmbOrderBranch"
        Me.cmbOrderBranch.Size = New System.Drawing.Size(190, 21)
        Me.cmbOrderBranch.TabIndex = 383
        'Label76
        Me.Label76.Location = New System.Drawing.Point(415, 54)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(68, 16)
        Me.Label76.TabIndex = 389
        Me.Label76.Text = "Time To:"
        'dtpEndTimeOrd
        Me.dtpEndTimeOrd.Enabled = False
        Me.dtpEndTimeOrd.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpEndTimeOrd.Location = New System.Drawing.Point(418, 71)
        Me.dtpEndTimeOrd.Name = "dtpEndTimeOrd"
        Me.dtpEndTimeOrd.Size = New System.Drawing.Size(137, 20)
        Me.dtpEndTimeOrd.TabIndex = 388
        'dtpInitTimeOrd
        Me.dtpInitTimeOrd.Enabled = False
        Me.dtpInitTimeOrd.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpInitTimeOrd.Location = New System.Drawing.Point(418, 28)
        Me.dtpInitTimeOrd.Name = "dtpInitTimeOrd"
        Me.dtpInitTimeOrd.Size = New System.Drawing.Size(137, 20)
        Me.dtpInitTimeOrd.TabIndex = 386
        'Label78
        Me.Label78.Location = New System.Drawing.Point(270, 53)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(68, 16)
        Me.Label78.TabIndex = 385
        Me.Label78.Text = "Date To:"
        'dtpEndDateOrd
        Me.dtpEndDateOrd.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpEndDateOrd.Location = New System.Drawing.Point(273, 70)
        Me.dtpEndDateOrd.Name = "dtpEndDateOrd"
        Me.dtpEndDateOrd.Size = New System.Drawing.Size(133, 20)
        Me.dtpEndDateOrd.TabIndex = 384
        'Label79
        Me.Label79.Location = New System.Drawing.Point(2, 19)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(62, 16)
        Me.Label79.TabIndex = 382
        Me.Label79.Text = "Branch :"
        'chkusedatetimeQV
        Me.chkusedatetimeQV.Location = New System.Drawing.Point(419, 9)
        Me.chkusedatetimeQV.Name = "chkusedatetimeQV"
        Me.chkusedatetimeQV.Size = New System.Drawing.Size(78, 16)
        Me.chkusedatetimeQV.TabIndex = 378
        Me.chkusedatetimeQV.Text = "Time From:"
        'Label80
        Me.Label80.Location = New System.Drawing.Point(270, 10)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(68, 16)
        Me.Label80.TabIndex = 376
        Me.Label80.Text = "Date From:"
        'dtpInitDateOrd
        Me.dtpInitDateOrd.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpInitDateOrd.Location = New System.Drawing.Point(273, 27)
        Me.dtpInitDateOrd.Name = "dtpInitDateOrd"
        Me.dtpInitDateOrd.Size = New System.Drawing.Size(133, 20)
        Me.dtpInitDateOrd.TabIndex = 375
        'cmdFilterCallsQV
        Me.cmdFilterCallsQV.Image = CType(resources.GetObject("cmdFilterCallsQV.Image"), System.Drawing.Image)
        Me.cmdFilterCallsQV.Location = New System.Drawing.Point(573, 21)
        Me.cmdFilterCallsQV.Name = "cmdFilterCallsQV"
        Me.cmdFilterCallsQV.Size = New System.Drawing.Size(58, 67)
        Me.cmdFilterCallsQV.TabIndex = 373
        Me.cmdFilterCallsQV.UseVisualStyleBackColor = True
        'Label81
        Me.Label81.Location = New System.Drawing.Point(2, 54)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(56, 16)
        Me.Label81.TabIndex = 17
        Me.Label81.Text = "User :"
        'ToolStrip7
        Me.ToolStrip7.AutoSize = False
        Me.ToolStrip7.BackColor = System.Drawing.Color.Transparent
        Me.ToolStrip7.BackgroundImage = My.Resources.Resources.cell_blue
        Me.ToolStrip7.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ToolStrip7.CanOverflow = False
        Me.ToolStrip7.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip7.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip7.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel22, Me.ToolStripLabel23, Me.ToolStripLabel24, Me.tstlblTotalOrders})
        Me.ToolStrip7.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.ToolStrip7.Location = New System.Drawing.Point(3, 279)
        Me.ToolStrip7.Name = "ToolStrip7"
        Me.ToolStrip7.Size = New System.Drawing.Size(962, 24)
        Me.ToolStrip7.TabIndex = 332
        'ToolStripLabel22
        Me.ToolStripLabel22.Name = "ToolStripLabel22"
        Me.ToolStripLabel22.Size = New System.Drawing.Size(0, 21)
        'ToolStripLabel23
        Me.ToolStripLabel23.Name = "ToolStripLabel23"
        Me.ToolStripLabel23.Size = New System.Drawing.Size(0, 21)
        'ToolStripLabel24
        Me.ToolStripLabel24.Name = "ToolStripLabel24"
        Me.ToolStripLabel24.Size = New System.Drawing.Size(0, 21)
        'tstlblTotalOrders
        Me.tstlblTotalOrders.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tstlblTotalOrders.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.tstlblTotalOrders.Name = "tstlblTotalOrders"
        Me.tstlblTotalOrders.Size = New System.Drawing.Size(0, 21)
        Me.tstlblTotalOrders.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.tstlblTotalOrders.ToolTipText = "0"
        'TabPage3
        Me.TabPage3.Controls.Add(Me.grpboxSearcFilter)
        Me.TabPage3.Controls.Add(Me.GroupBox14)
        Me.TabPage3.Controls.Add(Me.GroupBox8)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(951, 317)
        Me.TabPage3.TabIndex = 4
        Me.TabPage3.Text = "Recorded Calls "
        Me.TabPage3.UseVisualStyleBackColor = True
        'grpboxSearcFilter
        Me.grpboxSearcFilter.Controls.Add(Me.btnSelCompanyCall)
        Me.grpboxSearcFilter.Controls.Add(Me.chkHistoryCalls)
        Me.grpboxSearcFilter.Controls.Add(Me.cmbDisposition)
        Me.grpboxSearcFilter.Controls.Add(Me.Label60)
        Me.grpboxSearcFilter.Controls.Add(Me.cmbCallTypeFilter)
        Me.grpboxSearcFilter.Controls.Add(Me.cmbUserIDFilter)
        Me.grpboxSearcFilter.Controls.Add(Me.Label25)
        Me.grpboxSearcFilter.Controls.Add(Me.dtpEndTime)
        Me.grpboxSearcFilter.Controls.Add(Me.Label42)
        Me.grpboxSearcFilter.Controls.Add(Me.dtpInitTime)
        Me.grpboxSearcFilter.Controls.Add(Me.Label24)
        Me.grpboxSearcFilter.Controls.Add(Me.dtpEndDate)
        Me.grpboxSearcFilter.Controls.Add(Me.cmbUserFilter)
        Me.grpboxSearcFilter.Controls.Add(Me.Label41)
        Me.grpboxSearcFilter.Controls.Add(Me.chkusedatetime)
        Me.grpboxSearcFilter.Controls.Add(Me.lblDateFilter)
        Me.grpboxSearcFilter.Controls.Add(Me.dtpInitDate)
        Me.grpboxSearcFilter.Controls.Add(Me.cmdFilterCalls)
        Me.grpboxSearcFilter.Controls.Add(Me.Label40)
        Me.grpboxSearcFilter.Location = New System.Drawing.Point(3, 3)
        Me.grpboxSearcFilter.Name = "grpboxSearcFilter"
        Me.grpboxSearcFilter.Size = New System.Drawing.Size(700, 106)
        Me.grpboxSearcFilter.TabIndex = 327
        Me.grpboxSearcFilter.TabStop = False
        'btnSelCompanyCall
        Me.btnSelCompanyCall.BackgroundImage = CType(resources.GetObject("btnSelCompanyCall.BackgroundImage"), System.Drawing.Image)
        Me.btnSelCompanyCall.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnSelCompanyCall.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnSelCompanyCall.FlatAppearance.BorderSize = 0
        Me.btnSelCompanyCall.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSelCompanyCall.Location = New System.Drawing.Point(36, 27)
        Me.btnSelCompanyCall.Name = "btnSelCompanyCall"
        Me.btnSelCompanyCall.Size = New System.Drawing.Size(14, 13)
        Me.btnSelCompanyCall.TabIndex = 398
        Me.btnSelCompanyCall.UseVisualStyleBackColor = True
        'chkHistoryCalls
        Me.chkHistoryCalls.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkHistoryCalls.Location = New System.Drawing.Point(110, 7)
        Me.chkHistoryCalls.Name = "chkHistoryCalls"
        Me.chkHistoryCalls.Size = New System.Drawing.Size(70, 16)
        Me.chkHistoryCalls.TabIndex = 397
        Me.chkHistoryCalls.Text = "History"
        'cmbDisposition
        Me.cmbDisposition.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDisposition.Location = New System.Drawing.Point(58, 79)
        Me.cmbDisposition.Name = "cmbDisposition"
        Me.cmbDisposition.Size = New System.Drawing.Size(221, 21)
        Me.cmbDisposition.TabIndex = 392
        'Label60
        Me.Label60.Location = New System.Drawing.Point(3, 78)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(62, 16)
        Me.Label60.TabIndex = 391
        Me.Label60.Text = "Status :"
        'cmbCallTypeFilter
        Me.cmbCallTypeFilter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCallTypeFilter.Location = New System.Drawing.Point(58, 53)
        Me.cmbCallTypeFilter.Name = "cmbCallTypeFilter"
        Me.cmbCallTypeFilter.Size = New System.Drawing.Size(221, 21)
        Me.cmbCallTypeFilter.TabIndex = 383
        'cmbUserIDFilter
        Me.cmbUserIDFilter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUserIDFilter.Location = New System.Drawing.Point(309, 86)
        Me.cmbUserIDFilter.Name = "cmbUserIDFilter"
        Me.cmbUserIDFilter.Size = New System.Drawing.Size(141, 21)
        Me.cmbUserIDFilter.TabIndex = 390
        Me.cmbUserIDFilter.Visible = False
        'Label25
        Me.Label25.Location = New System.Drawing.Point(467, 54)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(68, 16)
        Me.Label25.TabIndex = 389
        Me.Label25.Text = "Time To:"
        'dtpEndTime
        Me.dtpEndTime.Enabled = False
        Me.dtpEndTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpEndTime.Location = New System.Drawing.Point(470, 71)
        Me.dtpEndTime.Name = "dtpEndTime"
        Me.dtpEndTime.Size = New System.Drawing.Size(144, 20)
        Me.dtpEndTime.TabIndex = 388
        'Label42
        Me.Label42.Location = New System.Drawing.Point(467, 11)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(68, 16)
        Me.Label42.TabIndex = 387
        Me.Label42.Text = "Time From:"
        'dtpInitTime
        Me.dtpInitTime.Enabled = False
        Me.dtpInitTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpInitTime.Location = New System.Drawing.Point(470, 28)
        Me.dtpInitTime.Name = "dtpInitTime"
        Me.dtpInitTime.Size = New System.Drawing.Size(144, 20)
        Me.dtpInitTime.TabIndex = 386
        'Label24
        Me.Label24.Location = New System.Drawing.Point(306, 54)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(115, 16)
        Me.Label24.TabIndex = 385
        Me.Label24.Text = "Date To:"
        'dtpEndDate
        Me.dtpEndDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpEndDate.Location = New System.Drawing.Point(309, 71)
        Me.dtpEndDate.Name = "dtpEndDate"
        Me.dtpEndDate.Size = New System.Drawing.Size(141, 20)
        Me.dtpEndDate.TabIndex = 384
        'cmbUserFilter
        Me.cmbUserFilter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUserFilter.Location = New System.Drawing.Point(58, 24)
        Me.cmbUserFilter.Name = "cmbUserFilter"
        Me.cmbUserFilter.Size = New System.Drawing.Size(221, 21)
        Me.cmbUserFilter.TabIndex = 18
        'Label41
        Me.Label41.Location = New System.Drawing.Point(3, 53)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(62, 16)
        Me.Label41.TabIndex = 382
        Me.Label41.Text = "Call Type :"
        'chkusedatetime
        Me.chkusedatetime.Location = New System.Drawing.Point(542, 9)
        Me.chkusedatetime.Name = "chkusedatetime"
        Me.chkusedatetime.Size = New System.Drawing.Size(70, 16)
        Me.chkusedatetime.TabIndex = 378
        Me.chkusedatetime.Text = "Use time"
        'lblDateFilter
        Me.lblDateFilter.Location = New System.Drawing.Point(306, 11)
        Me.lblDateFilter.Name = "lblDateFilter"
        Me.lblDateFilter.Size = New System.Drawing.Size(68, 16)
        Me.lblDateFilter.TabIndex = 376
        Me.lblDateFilter.Text = "Date From:"
        'dtpInitDate
        Me.dtpInitDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpInitDate.Location = New System.Drawing.Point(309, 28)
        Me.dtpInitDate.Name = "dtpInitDate"
        Me.dtpInitDate.Size = New System.Drawing.Size(141, 20)
        Me.dtpInitDate.TabIndex = 375
        'cmdFilterCalls
        Me.cmdFilterCalls.Image = CType(resources.GetObject("cmdFilterCalls.Image"), System.Drawing.Image)
        Me.cmdFilterCalls.Location = New System.Drawing.Point(633, 27)
        Me.cmdFilterCalls.Name = "cmdFilterCalls"
        Me.cmdFilterCalls.Size = New System.Drawing.Size(58, 67)
        Me.cmdFilterCalls.TabIndex = 373
        Me.cmdFilterCalls.UseVisualStyleBackColor = True
        'Label40
        Me.Label40.Location = New System.Drawing.Point(3, 25)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(56, 16)
        Me.Label40.TabIndex = 17
        Me.Label40.Text = "User :"
        'GroupBox14
        Me.GroupBox14.Controls.Add(Me.chkAutoSearch)
        Me.GroupBox14.Controls.Add(Me.chkUseFilter)
        Me.GroupBox14.Controls.Add(Me.btnFind)
        Me.GroupBox14.Controls.Add(Me.Label48)
        Me.GroupBox14.Controls.Add(Me.cmbSearchParams)
        Me.GroupBox14.Controls.Add(Me.Label49)
        Me.GroupBox14.Controls.Add(Me.cmbSearchBy)
        Me.GroupBox14.Location = New System.Drawing.Point(709, 3)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(254, 106)
        Me.GroupBox14.TabIndex = 325
        Me.GroupBox14.TabStop = False
        'chkAutoSearch
        Me.chkAutoSearch.Location = New System.Drawing.Point(67, 5)
        Me.chkAutoSearch.Name = "chkAutoSearch"
        Me.chkAutoSearch.Size = New System.Drawing.Size(88, 16)
        Me.chkAutoSearch.TabIndex = 375
        Me.chkAutoSearch.Text = "Auto Search"
        Me.chkAutoSearch.Visible = False
        'chkUseFilter
        Me.chkUseFilter.Checked = True
        Me.chkUseFilter.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUseFilter.Location = New System.Drawing.Point(6, 85)
        Me.chkUseFilter.Name = "chkUseFilter"
        Me.chkUseFilter.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkUseFilter.Size = New System.Drawing.Size(70, 16)
        Me.chkUseFilter.TabIndex = 374
        Me.chkUseFilter.Text = "Use filter"
        Me.chkUseFilter.Visible = False
        'btnFind
        Me.btnFind.Image = CType(resources.GetObject("btnFind.Image"), System.Drawing.Image)
        Me.btnFind.Location = New System.Drawing.Point(182, 23)
        Me.btnFind.Name = "btnFind"
        Me.btnFind.Size = New System.Drawing.Size(58, 67)
        Me.btnFind.TabIndex = 372
        Me.btnFind.UseVisualStyleBackColor = True
        'Label48
        Me.Label48.Location = New System.Drawing.Point(6, 51)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(84, 16)
        Me.Label48.TabIndex = 22
        Me.Label48.Text = "Parameter"
        'cmbSearchParams
        Me.cmbSearchParams.Location = New System.Drawing.Point(8, 67)
        Me.cmbSearchParams.Name = "cmbSearchParams"
        Me.cmbSearchParams.Size = New System.Drawing.Size(157, 21)
        Me.cmbSearchParams.TabIndex = 21
        'Label49
        Me.Label49.Location = New System.Drawing.Point(4, 10)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(144, 16)
        Me.Label49.TabIndex = 17
        Me.Label49.Text = "Search by"
        'cmbSearchBy
        Me.cmbSearchBy.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSearchBy.Location = New System.Drawing.Point(7, 26)
        Me.cmbSearchBy.Name = "cmbSearchBy"
        Me.cmbSearchBy.Size = New System.Drawing.Size(158, 21)
        Me.cmbSearchBy.TabIndex = 18
        'GroupBox8
        Me.GroupBox8.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox8.Controls.Add(Me.dgrdCallList)
        Me.GroupBox8.Controls.Add(Me.ProgressBarWave)
        Me.GroupBox8.Controls.Add(Me.ToolStrip2)
        Me.GroupBox8.Controls.Add(Me.Panel22)
        Me.GroupBox8.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox8.Location = New System.Drawing.Point(3, 113)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox8.Size = New System.Drawing.Size(964, 204)
        Me.GroupBox8.TabIndex = 122
        Me.GroupBox8.TabStop = False
        'dgrdCallList
        Me.dgrdCallList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgrdCallList.Location = New System.Drawing.Point(-13, 29)
        Me.dgrdCallList.Name = "dgrdCallList"
        Me.dgrdCallList.Size = New System.Drawing.Size(974, 128)
        Me.dgrdCallList.TabIndex = 330
        'ProgressBarWave
        Me.ProgressBarWave.Location = New System.Drawing.Point(520, 206)
        Me.ProgressBarWave.Name = "ProgressBarWave"
        Me.ProgressBarWave.Size = New System.Drawing.Size(105, 11)
        Me.ProgressBarWave.TabIndex = 206
        Me.ProgressBarWave.Visible = False
        'ToolStrip2
        Me.ToolStrip2.AutoSize = False
        Me.ToolStrip2.BackgroundImage = CType(resources.GetObject("ToolStrip2.BackgroundImage"), System.Drawing.Image)
        Me.ToolStrip2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ToolStrip2.CanOverflow = False
        Me.ToolStrip2.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip2.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tstbtnPlayWave, Me.ToolStripLabel7, Me.tstbtnPauseWave, Me.tstbtnStopWave, Me.ToolStripLabel8, Me.tstBtnExportSel, Me.ToolStripLabel9, Me.tstBtnExportAll, Me.tstlblTotalCalls})
        Me.ToolStrip2.Location = New System.Drawing.Point(2, 160)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(958, 31)
        Me.ToolStrip2.TabIndex = 205
        'tstbtnPlayWave
        Me.tstbtnPlayWave.Image = CType(resources.GetObject("tstbtnPlayWave.Image"), System.Drawing.Image)
        Me.tstbtnPlayWave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tstbtnPlayWave.Name = "tstbtnPlayWave"
        Me.tstbtnPlayWave.Size = New System.Drawing.Size(49, 28)
        Me.tstbtnPlayWave.Text = "Play"
        'ToolStripLabel7
        Me.ToolStripLabel7.Name = "ToolStripLabel7"
        Me.ToolStripLabel7.Size = New System.Drawing.Size(0, 28)
        'tstbtnPauseWave
        Me.tstbtnPauseWave.Image = CType(resources.GetObject("tstbtnPauseWave.Image"), System.Drawing.Image)
        Me.tstbtnPauseWave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tstbtnPauseWave.Name = "tstbtnPauseWave"
        Me.tstbtnPauseWave.Size = New System.Drawing.Size(58, 28)
        Me.tstbtnPauseWave.Text = "Pause"
        'tstbtnStopWave
        Me.tstbtnStopWave.Image = CType(resources.GetObject("tstbtnStopWave.Image"), System.Drawing.Image)
        Me.tstbtnStopWave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tstbtnStopWave.Name = "tstbtnStopWave"
        Me.tstbtnStopWave.Size = New System.Drawing.Size(51, 28)
        Me.tstbtnStopWave.Text = "Stop"
        Me.tstbtnStopWave.ToolTipText = "Stop"
        'ToolStripLabel8
        Me.ToolStripLabel8.Name = "ToolStripLabel8"
        Me.ToolStripLabel8.Size = New System.Drawing.Size(0, 28)
        'tstBtnExportSel
        Me.tstBtnExportSel.Image = CType(resources.GetObject("tstBtnExportSel.Image"), System.Drawing.Image)
        Me.tstBtnExportSel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tstBtnExportSel.Name = "tstBtnExportSel"
        Me.tstBtnExportSel.Size = New System.Drawing.Size(108, 28)
        Me.tstBtnExportSel.Text = "Export Selected"
        Me.tstBtnExportSel.ToolTipText = "Export selected"
        'ToolStripLabel9
        Me.ToolStripLabel9.Name = "ToolStripLabel9"
        Me.ToolStripLabel9.Size = New System.Drawing.Size(0, 28)
        'tstBtnExportAll
        Me.tstBtnExportAll.Image = CType(resources.GetObject("tstBtnExportAll.Image"), System.Drawing.Image)
        Me.tstBtnExportAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tstBtnExportAll.Name = "tstBtnExportAll"
        Me.tstBtnExportAll.Size = New System.Drawing.Size(78, 28)
        Me.tstBtnExportAll.Text = "Export All"
        Me.tstBtnExportAll.ToolTipText = "Export all"
        'tstlblTotalCalls
        Me.tstlblTotalCalls.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tstlblTotalCalls.Name = "tstlblTotalCalls"
        Me.tstlblTotalCalls.Size = New System.Drawing.Size(0, 28)
        Me.tstlblTotalCalls.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'Panel22
        Me.Panel22.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel22.BackgroundImage = CType(resources.GetObject("Panel22.BackgroundImage"), System.Drawing.Image)
        Me.Panel22.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel22.Controls.Add(Me.Label47)
        Me.Panel22.Location = New System.Drawing.Point(1, 2)
        Me.Panel22.Name = "Panel22"
        Me.Panel22.Size = New System.Drawing.Size(960, 25)
        Me.Panel22.TabIndex = 47
        'Label47
        Me.Label47.BackColor = System.Drawing.Color.Transparent
        Me.Label47.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label47.Location = New System.Drawing.Point(2, 3)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(955, 16)
        Me.Label47.TabIndex = 0
        Me.Label47.Text = "Call Recdorded"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'TabPage7
        Me.TabPage7.BackColor = System.Drawing.Color.White
        Me.TabPage7.Controls.Add(Me.ToolStrip3)
        Me.TabPage7.Controls.Add(Me.GroupBox10)
        Me.TabPage7.Controls.Add(Me.GroupBox5)
        Me.TabPage7.Controls.Add(Me.GroupBox7)
        Me.TabPage7.Location = New System.Drawing.Point(4, 22)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage7.Size = New System.Drawing.Size(951, 317)
        Me.TabPage7.TabIndex = 1
        Me.TabPage7.Text = "Queue Activities"
        Me.TabPage7.UseVisualStyleBackColor = True
        'ToolStrip3
        Me.ToolStrip3.AutoSize = False
        Me.ToolStrip3.BackgroundImage = CType(resources.GetObject("ToolStrip3.BackgroundImage"), System.Drawing.Image)
        Me.ToolStrip3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ToolStrip3.CanOverflow = False
        Me.ToolStrip3.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip3.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel10, Me.ToolStripLabel11, Me.ToolStripLabel12})
        Me.ToolStrip3.Location = New System.Drawing.Point(0, 281)
        Me.ToolStrip3.Name = "ToolStrip3"
        Me.ToolStrip3.Size = New System.Drawing.Size(971, 22)
        Me.ToolStrip3.TabIndex = 326
        'ToolStripLabel10
        Me.ToolStripLabel10.Name = "ToolStripLabel10"
        Me.ToolStripLabel10.Size = New System.Drawing.Size(0, 19)
        'ToolStripLabel11
        Me.ToolStripLabel11.Name = "ToolStripLabel11"
        Me.ToolStripLabel11.Size = New System.Drawing.Size(0, 19)
        'ToolStripLabel12
        Me.ToolStripLabel12.Name = "ToolStripLabel12"
        Me.ToolStripLabel12.Size = New System.Drawing.Size(0, 19)
        'GroupBox10
        Me.GroupBox10.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox10.Controls.Add(Me.dgrdQueueCalls)
        Me.GroupBox10.Controls.Add(Me.Panel1)
        Me.GroupBox10.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox10.Location = New System.Drawing.Point(1, 112)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox10.Size = New System.Drawing.Size(963, 170)
        Me.GroupBox10.TabIndex = 330
        Me.GroupBox10.TabStop = False
        'dgrdQueueCalls
        Me.dgrdQueueCalls.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgrdQueueCalls.Location = New System.Drawing.Point(-9, 28)
        Me.dgrdQueueCalls.Name = "dgrdQueueCalls"
        Me.dgrdQueueCalls.Size = New System.Drawing.Size(975, 138)
        Me.dgrdQueueCalls.TabIndex = 330
        'Panel1
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel1.Controls.Add(Me.Label58)
        Me.Panel1.Location = New System.Drawing.Point(1, 2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(962, 25)
        Me.Panel1.TabIndex = 47
        'Label58
        Me.Label58.BackColor = System.Drawing.Color.Transparent
        Me.Label58.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label58.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label58.Location = New System.Drawing.Point(2, 3)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(957, 16)
        Me.Label58.TabIndex = 0
        Me.Label58.Text = "Queue Calls"
        Me.Label58.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'GroupBox5
        Me.GroupBox5.Controls.Add(Me.btnSelCompanyQueue)
        Me.GroupBox5.Controls.Add(Me.cmbUserIDFilterQ)
        Me.GroupBox5.Controls.Add(Me.cmbDispositionQ)
        Me.GroupBox5.Controls.Add(Me.Label5)
        Me.GroupBox5.Controls.Add(Me.cmbQueueList)
        Me.GroupBox5.Controls.Add(Me.Label7)
        Me.GroupBox5.Controls.Add(Me.dtpEndTimeQ)
        Me.GroupBox5.Controls.Add(Me.Label22)
        Me.GroupBox5.Controls.Add(Me.dtpInitTimeQ)
        Me.GroupBox5.Controls.Add(Me.Label43)
        Me.GroupBox5.Controls.Add(Me.dtpEndDateQ)
        Me.GroupBox5.Controls.Add(Me.cmbUserFilterQ)
        Me.GroupBox5.Controls.Add(Me.Label45)
        Me.GroupBox5.Controls.Add(Me.chkusedatetimeQ)
        Me.GroupBox5.Controls.Add(Me.Label46)
        Me.GroupBox5.Controls.Add(Me.dtpInitDateQ)
        Me.GroupBox5.Controls.Add(Me.cmdFilterCallsQ)
        Me.GroupBox5.Controls.Add(Me.Label51)
        Me.GroupBox5.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(615, 106)
        Me.GroupBox5.TabIndex = 329
        Me.GroupBox5.TabStop = False
        'btnSelCompanyQueue
        Me.btnSelCompanyQueue.BackgroundImage = CType(resources.GetObject("btnSelCompanyQueue.BackgroundImage"), System.Drawing.Image)
        Me.btnSelCompanyQueue.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnSelCompanyQueue.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnSelCompanyQueue.FlatAppearance.BorderSize = 0
        Me.btnSelCompanyQueue.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSelCompanyQueue.Location = New System.Drawing.Point(46, 21)
        Me.btnSelCompanyQueue.Name = "btnSelCompanyQueue"
        Me.btnSelCompanyQueue.Size = New System.Drawing.Size(14, 13)
        Me.btnSelCompanyQueue.TabIndex = 399
        Me.btnSelCompanyQueue.UseVisualStyleBackColor = True
        'cmbUserIDFilterQ
        Me.cmbUserIDFilterQ.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUserIDFilterQ.Location = New System.Drawing.Point(246, 88)
        Me.cmbUserIDFilterQ.Name = "cmbUserIDFilterQ"
        Me.cmbUserIDFilterQ.Size = New System.Drawing.Size(130, 21)
        Me.cmbUserIDFilterQ.TabIndex = 393
        Me.cmbUserIDFilterQ.Visible = False
        'cmbDispositionQ
        Me.cmbDispositionQ.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    End Sub
End Class
