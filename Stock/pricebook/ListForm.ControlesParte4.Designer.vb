Namespace pricebook
Partial Class listForm
    Inherits System.Windows.Forms.Form


    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()

        'NOTE: The following procedure is required by the Windows Form Designer
        'It can be modified using the Windows Form Designer.  
        'Do not modify it using the code editor.
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(listForm))
        '
        'b38
        '
        Me.b38.Name = "b38"
        Me.b38.Size = New System.Drawing.Size(112, 38)
        Me.b38.TabIndex = 46
        Me.b38.Tag = "38"
        Me.b38.Text = "Button"
        Me.b38.UseVisualStyleBackColor = False
        '
        'b37
        '
        Me.b37.BackColor = System.Drawing.Color.Transparent
        Me.b37.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.b37.FlatAppearance.BorderColor = System.Drawing.Color.DarkSeaGreen
        Me.b37.FlatAppearance.BorderSize = 2
        Me.b37.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b37.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(47, Byte), Integer))
        Me.b37.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b37.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b37.Location = New System.Drawing.Point(466, 165)
        Me.b37.Name = "b37"
        Me.b37.Size = New System.Drawing.Size(112, 38)
        Me.b37.TabIndex = 45
        Me.b37.Tag = "37"
        Me.b37.Text = "Button"
        Me.b37.UseVisualStyleBackColor = False
        '
        'b36
        '
        Me.b36.BackColor = System.Drawing.Color.Transparent
        Me.b36.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.b36.FlatAppearance.BorderColor = System.Drawing.Color.DarkSeaGreen
        Me.b36.FlatAppearance.BorderSize = 2
        Me.b36.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b36.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(47, Byte), Integer))
        Me.b36.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b36.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b36.Location = New System.Drawing.Point(351, 165)
        Me.b36.Name = "b36"
        Me.b36.Size = New System.Drawing.Size(112, 38)
        Me.b36.TabIndex = 44
        Me.b36.Tag = "36"
        Me.b36.Text = "Button"
        Me.b36.UseVisualStyleBackColor = False
        '
        'b35
        '
        Me.b35.BackColor = System.Drawing.Color.Transparent
        Me.b35.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.b35.FlatAppearance.BorderColor = System.Drawing.Color.DarkSeaGreen
        Me.b35.FlatAppearance.BorderSize = 2
        Me.b35.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b35.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(47, Byte), Integer))
        Me.b35.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b35.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b35.Location = New System.Drawing.Point(236, 165)
        Me.b35.Name = "b35"
        Me.b35.Size = New System.Drawing.Size(112, 38)
        Me.b35.TabIndex = 43
        Me.b35.Tag = "35"
        Me.b35.Text = "Button"
        Me.b35.UseVisualStyleBackColor = False
        '
        'b34
        '
        Me.b34.BackColor = System.Drawing.Color.Transparent
        Me.b34.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.b34.FlatAppearance.BorderColor = System.Drawing.Color.DarkSeaGreen
        Me.b34.FlatAppearance.BorderSize = 2
        Me.b34.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b34.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(47, Byte), Integer))
        Me.b34.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b34.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b34.Location = New System.Drawing.Point(121, 165)
        Me.b34.Name = "b34"
        Me.b34.Size = New System.Drawing.Size(112, 38)
        Me.b34.TabIndex = 42
        Me.b34.Tag = "34"
        Me.b34.Text = "Button"
        Me.b34.UseVisualStyleBackColor = False
        '
        'b32
        '
        Me.b32.BackColor = System.Drawing.Color.Transparent
        Me.b32.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.b32.FlatAppearance.BorderColor = System.Drawing.Color.DarkSeaGreen
        Me.b32.FlatAppearance.BorderSize = 2
        Me.b32.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b32.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(47, Byte), Integer))
        Me.b32.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b32.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b32.Location = New System.Drawing.Point(811, 125)
        Me.b32.Name = "b32"
        Me.b32.Size = New System.Drawing.Size(112, 38)
        Me.b32.TabIndex = 41
        Me.b32.Tag = "32"
        Me.b32.Text = "Button"
        Me.b32.UseVisualStyleBackColor = False
        '
        'b31
        '
        Me.b31.BackColor = System.Drawing.Color.Transparent
        Me.b31.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.b31.FlatAppearance.BorderColor = System.Drawing.Color.DarkSeaGreen
        Me.b31.FlatAppearance.BorderSize = 2
        Me.b31.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b31.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(47, Byte), Integer))
        Me.b31.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b31.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b31.Location = New System.Drawing.Point(696, 125)
        Me.b31.Name = "b31"
        Me.b31.Size = New System.Drawing.Size(112, 38)
        Me.b31.TabIndex = 40
        Me.b31.Tag = "31"
        Me.b31.Text = "Button"
        Me.b31.UseVisualStyleBackColor = False
        '
        'b30
        '
        Me.b30.BackColor = System.Drawing.Color.Transparent
        Me.b30.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.b30.FlatAppearance.BorderColor = System.Drawing.Color.DarkSeaGreen
        Me.b30.FlatAppearance.BorderSize = 2
        Me.b30.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b30.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(47, Byte), Integer))
        Me.b30.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b30.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b30.Location = New System.Drawing.Point(581, 125)
        Me.b30.Name = "b30"
        Me.b30.Size = New System.Drawing.Size(112, 38)
        Me.b30.TabIndex = 39
        Me.b30.Tag = "30"
        Me.b30.Text = "Button"
        Me.b30.UseVisualStyleBackColor = False
        '
        'b29
        '
        Me.b29.BackColor = System.Drawing.Color.Transparent
        Me.b29.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.b29.FlatAppearance.BorderColor = System.Drawing.Color.DarkSeaGreen
        Me.b29.FlatAppearance.BorderSize = 2
        Me.b29.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b29.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(47, Byte), Integer))
        Me.b29.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b29.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b29.Location = New System.Drawing.Point(466, 125)
        Me.b29.Name = "b29"
        Me.b29.Size = New System.Drawing.Size(112, 38)
        Me.b29.TabIndex = 38
        Me.b29.Tag = "29"
        Me.b29.Text = "Button"
        Me.b29.UseVisualStyleBackColor = False
        '
        'b28
        '
        Me.b28.BackColor = System.Drawing.Color.Transparent
        Me.b28.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.b28.FlatAppearance.BorderColor = System.Drawing.Color.DarkSeaGreen
        Me.b28.FlatAppearance.BorderSize = 2
        Me.b28.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b28.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(47, Byte), Integer))
        Me.b28.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b28.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b28.Location = New System.Drawing.Point(351, 125)
        Me.b28.Name = "b28"
        Me.b28.Size = New System.Drawing.Size(112, 38)
        Me.b28.TabIndex = 37
        Me.b28.Tag = "28"
        Me.b28.Text = "Button"
        Me.b28.UseVisualStyleBackColor = False
        '
        'b27
        '
        Me.b27.BackColor = System.Drawing.Color.Transparent
        Me.b27.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.b27.FlatAppearance.BorderColor = System.Drawing.Color.DarkSeaGreen
        Me.b27.FlatAppearance.BorderSize = 2
        Me.b27.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b27.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(47, Byte), Integer))
        Me.b27.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b27.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b27.Location = New System.Drawing.Point(236, 125)
        Me.b27.Name = "b27"
        Me.b27.Size = New System.Drawing.Size(112, 38)
        Me.b27.TabIndex = 36
        Me.b27.Tag = "27"
        Me.b27.Text = "Button"
        Me.b27.UseVisualStyleBackColor = False
        '
        'b26
        '
        Me.b26.BackColor = System.Drawing.Color.Transparent
        Me.b26.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.b26.FlatAppearance.BorderColor = System.Drawing.Color.DarkSeaGreen
        Me.b26.FlatAppearance.BorderSize = 2
        Me.b26.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b26.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(47, Byte), Integer))
        Me.b26.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b26.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b26.Location = New System.Drawing.Point(121, 125)
        Me.b26.Name = "b26"
        Me.b26.Size = New System.Drawing.Size(112, 38)
        Me.b26.TabIndex = 35
        Me.b26.Tag = "26"
        Me.b26.Text = "Button"
        Me.b26.UseVisualStyleBackColor = False
        '
        'b24
        '
        Me.b24.BackColor = System.Drawing.Color.Transparent
        Me.b24.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.b24.FlatAppearance.BorderColor = System.Drawing.Color.DarkSeaGreen
        Me.b24.FlatAppearance.BorderSize = 2
        Me.b24.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b24.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(47, Byte), Integer))
        Me.b24.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b24.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b24.Location = New System.Drawing.Point(811, 85)
        Me.b24.Name = "b24"
        Me.b24.Size = New System.Drawing.Size(112, 38)
        Me.b24.TabIndex = 34
        Me.b24.Tag = "24"
        Me.b24.Text = "Button"
        Me.b24.UseVisualStyleBackColor = False
        '
        'b23
        '
        Me.b23.BackColor = System.Drawing.Color.Transparent
        Me.b23.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.b23.FlatAppearance.BorderColor = System.Drawing.Color.DarkSeaGreen
        Me.b23.FlatAppearance.BorderSize = 2
        Me.b23.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b23.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(47, Byte), Integer))
        Me.b23.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b23.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b23.Location = New System.Drawing.Point(696, 85)
        Me.b23.Name = "b23"
        Me.b23.Size = New System.Drawing.Size(112, 38)
        Me.b23.TabIndex = 33
        Me.b23.Tag = "23"
        Me.b23.Text = "Button"
        Me.b23.UseVisualStyleBackColor = False
        '
        'b22
        '
        Me.b22.BackColor = System.Drawing.Color.Transparent
        Me.b22.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.b22.FlatAppearance.BorderColor = System.Drawing.Color.DarkSeaGreen
        Me.b22.FlatAppearance.BorderSize = 2
        Me.b22.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b22.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(47, Byte), Integer))
        Me.b22.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b22.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b22.Location = New System.Drawing.Point(581, 85)
        Me.b22.Name = "b22"
        Me.b22.Size = New System.Drawing.Size(112, 38)
        Me.b22.TabIndex = 32
        Me.b22.Tag = "22"
        Me.b22.Text = "Button"
        Me.b22.UseVisualStyleBackColor = False
        '
        'b21
        '
        Me.b21.BackColor = System.Drawing.Color.Transparent
        Me.b21.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.b21.FlatAppearance.BorderColor = System.Drawing.Color.DarkSeaGreen
        Me.b21.FlatAppearance.BorderSize = 2
        Me.b21.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b21.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(47, Byte), Integer))
        Me.b21.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b21.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b21.Location = New System.Drawing.Point(466, 85)
        Me.b21.Name = "b21"
        Me.b21.Size = New System.Drawing.Size(112, 38)
        Me.b21.TabIndex = 31
        Me.b21.Tag = "21"
        Me.b21.Text = "Button"
        Me.b21.UseVisualStyleBackColor = False
        '
        'b20
        '
        Me.b20.BackColor = System.Drawing.Color.Transparent
        Me.b20.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.b20.FlatAppearance.BorderColor = System.Drawing.Color.DarkSeaGreen
        Me.b20.FlatAppearance.BorderSize = 2
        Me.b20.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b20.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(47, Byte), Integer))
        Me.b20.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b20.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b20.Location = New System.Drawing.Point(351, 85)
        Me.b20.Name = "b20"
        Me.b20.Size = New System.Drawing.Size(112, 38)
        Me.b20.TabIndex = 30
        Me.b20.Tag = "20"
        Me.b20.Text = "Button"
        Me.b20.UseVisualStyleBackColor = False
        '
        'b19
        '
        Me.b19.BackColor = System.Drawing.Color.Transparent
        Me.b19.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.b19.FlatAppearance.BorderColor = System.Drawing.Color.DarkSeaGreen
        Me.b19.FlatAppearance.BorderSize = 2
        Me.b19.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b19.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(47, Byte), Integer))
        Me.b19.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b19.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b19.Location = New System.Drawing.Point(236, 85)
        Me.b19.Name = "b19"
        Me.b19.Size = New System.Drawing.Size(112, 38)
        Me.b19.TabIndex = 29
        Me.b19.Tag = "19"
        Me.b19.Text = "Button"
        Me.b19.UseVisualStyleBackColor = False
        '
        'b18
        '
        Me.b18.BackColor = System.Drawing.Color.Transparent
        Me.b18.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.b18.FlatAppearance.BorderColor = System.Drawing.Color.DarkSeaGreen
        Me.b18.FlatAppearance.BorderSize = 2
        Me.b18.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b18.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(47, Byte), Integer))
        Me.b18.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b18.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b18.Location = New System.Drawing.Point(121, 85)
        Me.b18.Name = "b18"
        Me.b18.Size = New System.Drawing.Size(112, 38)
        Me.b18.TabIndex = 28
        Me.b18.Tag = "18"
        Me.b18.Text = "Button"
        Me.b18.UseVisualStyleBackColor = False
        '
        'b16
        '
        Me.b16.BackColor = System.Drawing.Color.Transparent
        Me.b16.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.b16.FlatAppearance.BorderColor = System.Drawing.Color.DarkSeaGreen
        Me.b16.FlatAppearance.BorderSize = 2
        Me.b16.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b16.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(47, Byte), Integer))
        Me.b16.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b16.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b16.Location = New System.Drawing.Point(811, 45)
        Me.b16.Name = "b16"
        Me.b16.Size = New System.Drawing.Size(112, 38)
        Me.b16.TabIndex = 27
        Me.b16.Tag = "16"
        Me.b16.Text = "Button"
        Me.b16.UseVisualStyleBackColor = False
        '
        'b15
        '
        Me.b15.BackColor = System.Drawing.Color.Transparent
        Me.b15.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.b15.FlatAppearance.BorderColor = System.Drawing.Color.DarkSeaGreen
        Me.b15.FlatAppearance.BorderSize = 2
        Me.b15.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b15.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(47, Byte), Integer))
        Me.b15.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b15.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b15.Location = New System.Drawing.Point(696, 45)
        Me.b15.Name = "b15"
        Me.b15.Size = New System.Drawing.Size(112, 38)
        Me.b15.TabIndex = 26
        Me.b15.Tag = "15"
        Me.b15.Text = "Button"
        Me.b15.UseVisualStyleBackColor = False
        '
        'b14
        '
        Me.b14.BackColor = System.Drawing.Color.Transparent
        Me.b14.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.b14.FlatAppearance.BorderColor = System.Drawing.Color.DarkSeaGreen
        Me.b14.FlatAppearance.BorderSize = 2
        Me.b14.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b14.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(47, Byte), Integer))
        Me.b14.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b14.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b14.Location = New System.Drawing.Point(581, 45)
        Me.b14.Name = "b14"
        Me.b14.Size = New System.Drawing.Size(112, 38)
        Me.b14.TabIndex = 25
        Me.b14.Tag = "14"
        Me.b14.Text = "Button"
        Me.b14.UseVisualStyleBackColor = False
        '
        'b13
        '
        Me.b13.BackColor = System.Drawing.Color.Transparent
        Me.b13.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.b13.FlatAppearance.BorderColor = System.Drawing.Color.DarkSeaGreen
        Me.b13.FlatAppearance.BorderSize = 2
        Me.b13.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b13.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(47, Byte), Integer))
        Me.b13.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b13.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b13.Location = New System.Drawing.Point(466, 45)
        Me.b13.Name = "b13"
        Me.b13.Size = New System.Drawing.Size(112, 38)
        Me.b13.TabIndex = 24
        Me.b13.Tag = "13"
        Me.b13.Text = "Button"
        Me.b13.UseVisualStyleBackColor = False
        '
        'b12
        '
        Me.b12.BackColor = System.Drawing.Color.Transparent
        Me.b12.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.b12.FlatAppearance.BorderColor = System.Drawing.Color.DarkSeaGreen
        Me.b12.FlatAppearance.BorderSize = 2
        Me.b12.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b12.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(47, Byte), Integer))
        Me.b12.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b12.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b12.Location = New System.Drawing.Point(351, 45)
        Me.b12.Name = "b12"
        Me.b12.Size = New System.Drawing.Size(112, 38)
        Me.b12.TabIndex = 23
        Me.b12.Tag = "12"
        Me.b12.Text = "Button"
        Me.b12.UseVisualStyleBackColor = False
        '
        'b11
        '
        Me.b11.BackColor = System.Drawing.Color.Transparent
        Me.b11.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.b11.FlatAppearance.BorderColor = System.Drawing.Color.DarkSeaGreen
        Me.b11.FlatAppearance.BorderSize = 2
        Me.b11.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b11.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(47, Byte), Integer))
        Me.b11.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b11.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b11.Location = New System.Drawing.Point(236, 45)
        Me.b11.Name = "b11"
        Me.b11.Size = New System.Drawing.Size(112, 38)
        Me.b11.TabIndex = 22
        Me.b11.Tag = "11"
        Me.b11.Text = "Button"
        Me.b11.UseVisualStyleBackColor = False
        '
        'b10
        '
        Me.b10.BackColor = System.Drawing.Color.Transparent
        Me.b10.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.b10.FlatAppearance.BorderColor = System.Drawing.Color.DarkSeaGreen
        Me.b10.FlatAppearance.BorderSize = 2
        Me.b10.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b10.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(47, Byte), Integer))
        Me.b10.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b10.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b10.Location = New System.Drawing.Point(121, 45)
        Me.b10.Name = "b10"
        Me.b10.Size = New System.Drawing.Size(112, 38)
        Me.b10.TabIndex = 21
        Me.b10.Tag = "10"
        Me.b10.Text = "Button"
        Me.b10.UseVisualStyleBackColor = False
        '
        'b8
        '
        Me.b8.BackColor = System.Drawing.Color.Transparent
        Me.b8.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.b8.FlatAppearance.BorderColor = System.Drawing.Color.DarkSeaGreen
        Me.b8.FlatAppearance.BorderSize = 2
        Me.b8.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b8.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(47, Byte), Integer))
        Me.b8.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b8.Location = New System.Drawing.Point(811, 5)
        Me.b8.Name = "b8"
        Me.b8.Size = New System.Drawing.Size(112, 38)
        Me.b8.TabIndex = 20
        Me.b8.Tag = "8"
        Me.b8.Text = "Button"
        Me.b8.UseVisualStyleBackColor = False
        '
        'b7
        '
        Me.b7.BackColor = System.Drawing.Color.Transparent
        Me.b7.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.b7.FlatAppearance.BorderColor = System.Drawing.Color.DarkSeaGreen
        Me.b7.FlatAppearance.BorderSize = 2
        Me.b7.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b7.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(47, Byte), Integer))
        Me.b7.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b7.Location = New System.Drawing.Point(696, 5)
        Me.b7.Name = "b7"
        Me.b7.Size = New System.Drawing.Size(112, 38)
        Me.b7.TabIndex = 14
        Me.b7.Tag = "7"
        Me.b7.Text = "Button"
        Me.b7.UseVisualStyleBackColor = False
        '
        'b6
        '
        Me.b6.BackColor = System.Drawing.Color.Transparent
        Me.b6.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.b6.FlatAppearance.BorderColor = System.Drawing.Color.DarkSeaGreen
        Me.b6.FlatAppearance.BorderSize = 2
        Me.b6.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b6.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(47, Byte), Integer))
        Me.b6.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b6.Location = New System.Drawing.Point(581, 5)
        Me.b6.Name = "b6"
        Me.b6.Size = New System.Drawing.Size(112, 38)
        Me.b6.TabIndex = 13
        Me.b6.Tag = "6"
        Me.b6.Text = "Button"
        Me.b6.UseVisualStyleBackColor = False
        '
        'b5
        '
        Me.b5.BackColor = System.Drawing.Color.Transparent
        Me.b5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.b5.FlatAppearance.BorderColor = System.Drawing.Color.DarkSeaGreen
        Me.b5.FlatAppearance.BorderSize = 2
        Me.b5.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b5.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(47, Byte), Integer))
        Me.b5.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b5.Location = New System.Drawing.Point(466, 5)
        Me.b5.Name = "b5"
        Me.b5.Size = New System.Drawing.Size(112, 38)
        Me.b5.TabIndex = 12
        Me.b5.Tag = "5"
        Me.b5.Text = "Button"
        Me.b5.UseVisualStyleBackColor = False
        '
        'b4
        '
        Me.b4.BackColor = System.Drawing.Color.Transparent
        Me.b4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.b4.FlatAppearance.BorderColor = System.Drawing.Color.DarkSeaGreen
        Me.b4.FlatAppearance.BorderSize = 2
        Me.b4.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b4.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(47, Byte), Integer))
        Me.b4.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b4.Location = New System.Drawing.Point(351, 5)
        Me.b4.Name = "b4"
        Me.b4.Size = New System.Drawing.Size(112, 38)
        Me.b4.TabIndex = 11
        Me.b4.Tag = "4"
        Me.b4.Text = "Button"
        Me.b4.UseVisualStyleBackColor = False
        '
        'b3
        '
        Me.b3.BackColor = System.Drawing.Color.Transparent
        Me.b3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.b3.FlatAppearance.BorderColor = System.Drawing.Color.DarkSeaGreen
        Me.b3.FlatAppearance.BorderSize = 2
        Me.b3.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b3.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(47, Byte), Integer))
        Me.b3.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b3.Location = New System.Drawing.Point(236, 5)
        Me.b3.Name = "b3"
        Me.b3.Size = New System.Drawing.Size(112, 38)
        Me.b3.TabIndex = 10
        Me.b3.Tag = "3"
        Me.b3.Text = "Button"
        Me.b3.UseVisualStyleBackColor = False
        '
        'b2
        '
        Me.b2.BackColor = System.Drawing.Color.Transparent
        Me.b2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.b2.FlatAppearance.BorderColor = System.Drawing.Color.DarkSeaGreen
        Me.b2.FlatAppearance.BorderSize = 2
        Me.b2.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b2.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(47, Byte), Integer))
        Me.b2.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b2.Location = New System.Drawing.Point(121, 5)
        Me.b2.Name = "b2"
        Me.b2.Size = New System.Drawing.Size(112, 38)
        Me.b2.TabIndex = 9
        Me.b2.Tag = "2"
        Me.b2.Text = "Button"
        Me.b2.UseVisualStyleBackColor = False
        '
        'b33
        '
        Me.b33.AccessibleDescription = ""
        Me.b33.BackColor = System.Drawing.Color.Transparent
        Me.b33.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.b33.FlatAppearance.BorderColor = System.Drawing.Color.DarkSeaGreen
        Me.b33.FlatAppearance.BorderSize = 2
        Me.b33.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b33.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(47, Byte), Integer))
        Me.b33.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b33.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b33.Location = New System.Drawing.Point(6, 165)
        Me.b33.Name = "b33"
        Me.b33.Size = New System.Drawing.Size(112, 38)
        Me.b33.TabIndex = 8
        Me.b33.Tag = "33"
        Me.b33.Text = "Button"
        Me.b33.UseVisualStyleBackColor = False
        '
        'b25
        '
        Me.b25.BackColor = System.Drawing.Color.Transparent
        Me.b25.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.b25.FlatAppearance.BorderColor = System.Drawing.Color.DarkSeaGreen
        Me.b25.FlatAppearance.BorderSize = 2
        Me.b25.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b25.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(47, Byte), Integer))
        Me.b25.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b25.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b25.Location = New System.Drawing.Point(6, 125)
        Me.b25.Name = "b25"
        Me.b25.Size = New System.Drawing.Size(112, 38)
        Me.b25.TabIndex = 7
        Me.b25.Tag = "25"
        Me.b25.Text = "Button"
        Me.b25.UseVisualStyleBackColor = False
        '
        'b17
        '
        Me.b17.BackColor = System.Drawing.Color.Transparent
        Me.b17.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.b17.FlatAppearance.BorderColor = System.Drawing.Color.DarkSeaGreen
        Me.b17.FlatAppearance.BorderSize = 2
        Me.b17.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b17.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(47, Byte), Integer))
        Me.b17.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b17.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b17.Location = New System.Drawing.Point(6, 85)
        Me.b17.Name = "b17"
        Me.b17.Size = New System.Drawing.Size(112, 38)
        Me.b17.TabIndex = 6
        Me.b17.Tag = "17"
        Me.b17.Text = "Button"
        Me.b17.UseVisualStyleBackColor = False
        '
        'b9
        '
        Me.b9.BackColor = System.Drawing.Color.Transparent
        Me.b9.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.b9.FlatAppearance.BorderColor = System.Drawing.Color.DarkSeaGreen
        Me.b9.FlatAppearance.BorderSize = 2
        Me.b9.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b9.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(47, Byte), Integer))
        Me.b9.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b9.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b9.Location = New System.Drawing.Point(6, 45)
        Me.b9.Name = "b9"
        Me.b9.Size = New System.Drawing.Size(112, 38)
        Me.b9.TabIndex = 5
        Me.b9.Tag = "9"
        Me.b9.Text = "Button"
        Me.b9.UseVisualStyleBackColor = False
        '
        'b1
        '
        Me.b1.BackColor = System.Drawing.Color.Transparent
        Me.b1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.b1.FlatAppearance.BorderColor = System.Drawing.Color.DarkSeaGreen
        Me.b1.FlatAppearance.BorderSize = 2
        Me.b1.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b1.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(47, Byte), Integer))
        Me.b1.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.b1.Location = New System.Drawing.Point(6, 5)
        Me.b1.Name = "b1"
        Me.b1.Size = New System.Drawing.Size(112, 38)
        Me.b1.TabIndex = 4
        Me.b1.Tag = "1"
        Me.b1.Text = "Button"
        Me.b1.UseVisualStyleBackColor = False
        '
        'openSBarBut
        '
        Me.openSBarBut.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.openSBarBut.BackColor = System.Drawing.Color.Transparent
        Me.openSBarBut.FlatAppearance.BorderSize = 0
        Me.openSBarBut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.openSBarBut.Image = CType(resources.GetObject("openSBarBut.Image"), System.Drawing.Image)
        Me.openSBarBut.Location = New System.Drawing.Point(1330, 263)
        Me.openSBarBut.Name = "openSBarBut"
        Me.openSBarBut.Size = New System.Drawing.Size(34, 34)
        Me.openSBarBut.TabIndex = 213
        Me.openSBarBut.TabStop = False
        Me.openSBarBut.UseVisualStyleBackColor = False
        '
        'scrollPanel
        '
        Me.scrollPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.scrollPanel.Controls.Add(Me.openBut)
        Me.scrollPanel.Controls.Add(Me.LeftBut)
        Me.scrollPanel.Controls.Add(Me.PDnBut)
        Me.scrollPanel.Controls.Add(Me.DnBut)
        Me.scrollPanel.Controls.Add(Me.RighBut)
        Me.scrollPanel.Controls.Add(Me.PUpBut)
        Me.scrollPanel.Controls.Add(Me.upBut)
        Me.scrollPanel.Controls.Add(Me.PBotBut)
        Me.scrollPanel.Controls.Add(Me.PTopBut)
        Me.scrollPanel.Dock = System.Windows.Forms.DockStyle.Right
        Me.scrollPanel.Location = New System.Drawing.Point(1335, 42)
        Me.scrollPanel.Name = "scrollPanel"
        Me.scrollPanel.Size = New System.Drawing.Size(53, 268)
        Me.scrollPanel.TabIndex = 212
        Me.scrollPanel.Visible = False
        '
        'openBut
        '
        Me.openBut.Dock = System.Windows.Forms.DockStyle.Top
        Me.openBut.Image = CType(resources.GetObject("openBut.Image"), System.Drawing.Image)
        Me.openBut.Location = New System.Drawing.Point(0, 212)
        Me.openBut.Margin = New System.Windows.Forms.Padding(0)
        Me.openBut.Name = "openBut"
        Me.openBut.Size = New System.Drawing.Size(53, 53)
        Me.openBut.TabIndex = 8
        Me.openBut.TabStop = False
        Me.openBut.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.openBut.UseVisualStyleBackColor = True
        '
        'LeftBut
        '
        Me.LeftBut.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LeftBut.Image = CType(resources.GetObject("LeftBut.Image"), System.Drawing.Image)
        Me.LeftBut.Location = New System.Drawing.Point(0, 56)
        Me.LeftBut.Margin = New System.Windows.Forms.Padding(0)
        Me.LeftBut.Name = "LeftBut"
        Me.LeftBut.Size = New System.Drawing.Size(53, 53)
        Me.LeftBut.TabIndex = 7
        Me.LeftBut.TabStop = False
        Me.LeftBut.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.LeftBut.UseCompatibleTextRendering = True
        Me.LeftBut.UseVisualStyleBackColor = True
        '
        'PDnBut
        '
        Me.PDnBut.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PDnBut.Image = CType(resources.GetObject("PDnBut.Image"), System.Drawing.Image)
        Me.PDnBut.Location = New System.Drawing.Point(0, 109)
        Me.PDnBut.Margin = New System.Windows.Forms.Padding(0)
        Me.PDnBut.Name = "PDnBut"
        Me.PDnBut.Size = New System.Drawing.Size(53, 53)
        Me.PDnBut.TabIndex = 6
        Me.PDnBut.TabStop = False
        Me.PDnBut.UseVisualStyleBackColor = True
        '
        'DnBut
        '
        Me.DnBut.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.DnBut.Image = CType(resources.GetObject("DnBut.Image"), System.Drawing.Image)
        Me.DnBut.Location = New System.Drawing.Point(0, 162)
        Me.DnBut.Margin = New System.Windows.Forms.Padding(0)
        Me.DnBut.Name = "DnBut"
        Me.DnBut.Size = New System.Drawing.Size(53, 53)
        Me.DnBut.TabIndex = 5
        Me.DnBut.TabStop = False
        Me.DnBut.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.DnBut.UseVisualStyleBackColor = True
        '
        'RighBut
        '
        Me.RighBut.Dock = System.Windows.Forms.DockStyle.Top
        Me.RighBut.Image = CType(resources.GetObject("RighBut.Image"), System.Drawing.Image)
        Me.RighBut.Location = New System.Drawing.Point(0, 159)
        Me.RighBut.Margin = New System.Windows.Forms.Padding(0)
        Me.RighBut.Name = "RighBut"
        Me.RighBut.Size = New System.Drawing.Size(53, 53)
        Me.RighBut.TabIndex = 4
        Me.RighBut.TabStop = False
        Me.RighBut.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.RighBut.UseVisualStyleBackColor = True
        '
        'PUpBut
        '
        Me.PUpBut.Dock = System.Windows.Forms.DockStyle.Top
        Me.PUpBut.Image = CType(resources.GetObject("PUpBut.Image"), System.Drawing.Image)
        Me.PUpBut.Location = New System.Drawing.Point(0, 106)
        Me.PUpBut.Margin = New System.Windows.Forms.Padding(0)
        Me.PUpBut.Name = "PUpBut"
        Me.PUpBut.Size = New System.Drawing.Size(53, 53)
        Me.PUpBut.TabIndex = 3
        Me.PUpBut.TabStop = False
        Me.PUpBut.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.PUpBut.UseVisualStyleBackColor = True
        '
        'upBut
        '
        Me.upBut.Dock = System.Windows.Forms.DockStyle.Top
        Me.upBut.Image = CType(resources.GetObject("upBut.Image"), System.Drawing.Image)
        Me.upBut.Location = New System.Drawing.Point(0, 53)
        Me.upBut.Margin = New System.Windows.Forms.Padding(0)
        Me.upBut.Name = "upBut"
        Me.upBut.Size = New System.Drawing.Size(53, 53)
        Me.upBut.TabIndex = 2
        Me.upBut.TabStop = False
        Me.upBut.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.upBut.UseVisualStyleBackColor = True
        '
        'PBotBut
        '
        Me.PBotBut.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PBotBut.Image = CType(resources.GetObject("PBotBut.Image"), System.Drawing.Image)
        Me.PBotBut.Location = New System.Drawing.Point(0, 215)
        Me.PBotBut.Margin = New System.Windows.Forms.Padding(0)
        Me.PBotBut.Name = "PBotBut"
        Me.PBotBut.Size = New System.Drawing.Size(53, 53)
        Me.PBotBut.TabIndex = 1
        Me.PBotBut.TabStop = False
        Me.PBotBut.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.PBotBut.UseVisualStyleBackColor = True
        '
        'PTopBut
        '
        Me.PTopBut.Dock = System.Windows.Forms.DockStyle.Top
        Me.PTopBut.Image = CType(resources.GetObject("PTopBut.Image"), System.Drawing.Image)
        Me.PTopBut.Location = New System.Drawing.Point(0, 0)
        Me.PTopBut.Margin = New System.Windows.Forms.Padding(0)
        Me.PTopBut.Name = "PTopBut"
        Me.PTopBut.Size = New System.Drawing.Size(53, 53)
        Me.PTopBut.TabIndex = 0
        Me.PTopBut.TabStop = False
        Me.PTopBut.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.PTopBut.UseVisualStyleBackColor = True
        '
        'listForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1388, 699)
        Me.ControlBox = False
        Me.Controls.Add(Me.findPanel)
        Me.Controls.Add(Me.PrintPanel)
        Me.Controls.Add(Me.picturePanel)
        Me.Controls.Add(Me.openSBarBut)
        Me.Controls.Add(Me.Listall)
        Me.Controls.Add(Me.scrollPanel)
        Me.Controls.Add(Me.toppanel)
        Me.Controls.Add(Me.totalPanel)
        Me.Controls.Add(Me.HotKeyPanel)
        Me.Controls.Add(Me.listPanel)
        Me.Controls.Add(Me.botpanel)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(150, 150)
        Me.Name = "listForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Form1"
        Me.listPanel.ResumeLayout(False)
        Me.listPanel.PerformLayout()
        Me.picturePanel.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.findPanel.ResumeLayout(False)
        Me.findPanel.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.totalPanel.ResumeLayout(False)
        Me.totalPanel.PerformLayout()
        Me.toppanel.ResumeLayout(False)
        Me.topbutpanel.ResumeLayout(False)
        Me.botpanel.ResumeLayout(False)
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.monthPanel.ResumeLayout(False)
        Me.monthPanel.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.PrintPanel.ResumeLayout(False)
        Me.PrintPanel.PerformLayout()
        Me.HotKeyPanel.ResumeLayout(False)
        Me.scrollPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
