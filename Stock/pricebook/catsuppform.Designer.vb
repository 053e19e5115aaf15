Namespace pricebook
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class catsuppform
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents listcats As System.Windows.Forms.ListView
    Friend WithEvents numcol As System.Windows.Forms.ColumnHeader
    Friend WithEvents namecol As System.Windows.Forms.ColumnHeader
    Friend WithEvents exitbut As System.Windows.Forms.Button
    Friend WithEvents okbut As System.Windows.Forms.Button
    Friend WithEvents Labelfind As System.Windows.Forms.Label
    Friend WithEvents DnBut As System.Windows.Forms.Button
    Friend WithEvents PDnBut As System.Windows.Forms.Button
    Friend WithEvents PUpBut As System.Windows.Forms.Button
    Friend WithEvents upBut As System.Windows.Forms.Button
    Friend WithEvents allBut As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(catsuppform))
        Me.listcats = New System.Windows.Forms.ListView()
        Me.numcol = New System.Windows.Forms.ColumnHeader()
        Me.namecol = New System.Windows.Forms.ColumnHeader()
        Me.exitbut = New System.Windows.Forms.Button()
        Me.okbut = New System.Windows.Forms.Button()
        Me.Labelfind = New System.Windows.Forms.Label()
        Me.DnBut = New System.Windows.Forms.Button()
        Me.PDnBut = New System.Windows.Forms.Button()
        Me.PUpBut = New System.Windows.Forms.Button()
        Me.upBut = New System.Windows.Forms.Button()
        Me.allBut = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'listcats
        '
        Me.listcats.BackColor = System.Drawing.SystemColors.Control
        Me.listcats.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.numcol, Me.namecol})
        Me.listcats.Dock = System.Windows.Forms.DockStyle.Left
        Me.listcats.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.listcats.FullRowSelect = True
        Me.listcats.GridLines = True
        Me.listcats.Location = New System.Drawing.Point(0, 0)
        Me.listcats.Name = "listcats"
        Me.listcats.Size = New System.Drawing.Size(368, 466)
        Me.listcats.TabIndex = 0
        Me.listcats.UseCompatibleStateImageBehavior = False
        Me.listcats.View = System.Windows.Forms.View.Details
        Me.listcats.VirtualMode = True
        '
        'numcol
        '
        Me.numcol.Text = "*No."
        Me.numcol.Width = 43
        '
        'namecol
        '
        Me.namecol.Text = "Name"
        Me.namecol.Width = 301
        '
        'exitbut
        '
        Me.exitbut.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.exitbut.BackColor = System.Drawing.Color.Transparent
        Me.exitbut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.exitbut.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.exitbut.FlatAppearance.BorderSize = 0
        Me.exitbut.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Green
        Me.exitbut.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.exitbut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.exitbut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.exitbut.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.exitbut.Image = CType(resources.GetObject("exitbut.Image"), System.Drawing.Image)
        Me.exitbut.Location = New System.Drawing.Point(374, 328)
        Me.exitbut.Name = "exitbut"
        Me.exitbut.Size = New System.Drawing.Size(83, 55)
        Me.exitbut.TabIndex = 68
        Me.exitbut.Tag = "Click to exit without saving changes"
        Me.exitbut.Text = "E&xit"
        Me.exitbut.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.exitbut.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.exitbut.UseVisualStyleBackColor = False
        '
        'okbut
        '
        Me.okbut.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.okbut.BackColor = System.Drawing.Color.Transparent
        Me.okbut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.okbut.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.okbut.FlatAppearance.BorderSize = 0
        Me.okbut.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Green
        Me.okbut.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.okbut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.okbut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.okbut.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.okbut.Image = CType(resources.GetObject("okbut.Image"), System.Drawing.Image)
        Me.okbut.Location = New System.Drawing.Point(374, 393)
        Me.okbut.Name = "okbut"
        Me.okbut.Size = New System.Drawing.Size(83, 55)
        Me.okbut.TabIndex = 67
        Me.okbut.Tag = "Click to Select"
        Me.okbut.Text = "&Ok "
        Me.okbut.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.okbut.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.okbut.UseVisualStyleBackColor = False
        '
        'Labelfind
        '
        Me.Labelfind.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Labelfind.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Labelfind.Dock = System.Windows.Forms.DockStyle.Top
        Me.Labelfind.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Labelfind.Location = New System.Drawing.Point(368, 0)
        Me.Labelfind.Name = "Labelfind"
        Me.Labelfind.Size = New System.Drawing.Size(96, 24)
        Me.Labelfind.TabIndex = 69
        Me.Labelfind.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DnBut
        '
        Me.DnBut.Dock = System.Windows.Forms.DockStyle.Top
        Me.DnBut.Image = CType(resources.GetObject("DnBut.Image"), System.Drawing.Image)
        Me.DnBut.Location = New System.Drawing.Point(368, 183)
        Me.DnBut.Margin = New System.Windows.Forms.Padding(0)
        Me.DnBut.Name = "DnBut"
        Me.DnBut.Size = New System.Drawing.Size(96, 53)
        Me.DnBut.TabIndex = 76
        Me.DnBut.TabStop = False
        Me.DnBut.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.DnBut.UseVisualStyleBackColor = True
        '
        'PDnBut
        '
        Me.PDnBut.Dock = System.Windows.Forms.DockStyle.Top
        Me.PDnBut.Image = CType(resources.GetObject("PDnBut.Image"), System.Drawing.Image)
        Me.PDnBut.Location = New System.Drawing.Point(368, 130)
        Me.PDnBut.Margin = New System.Windows.Forms.Padding(0)
        Me.PDnBut.Name = "PDnBut"
        Me.PDnBut.Size = New System.Drawing.Size(96, 53)
        Me.PDnBut.TabIndex = 78
        Me.PDnBut.TabStop = False
        Me.PDnBut.UseVisualStyleBackColor = True
        '
        'PUpBut
        '
        Me.PUpBut.Dock = System.Windows.Forms.DockStyle.Top
        Me.PUpBut.Image = CType(resources.GetObject("PUpBut.Image"), System.Drawing.Image)
        Me.PUpBut.Location = New System.Drawing.Point(368, 77)
        Me.PUpBut.Margin = New System.Windows.Forms.Padding(0)
        Me.PUpBut.Name = "PUpBut"
        Me.PUpBut.Size = New System.Drawing.Size(96, 53)
        Me.PUpBut.TabIndex = 77
        Me.PUpBut.TabStop = False
        Me.PUpBut.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.PUpBut.UseVisualStyleBackColor = True
        '
        'upBut
        '
        Me.upBut.Dock = System.Windows.Forms.DockStyle.Top
        Me.upBut.Image = CType(resources.GetObject("upBut.Image"), System.Drawing.Image)
        Me.upBut.Location = New System.Drawing.Point(368, 24)
        Me.upBut.Margin = New System.Windows.Forms.Padding(0)
        Me.upBut.Name = "upBut"
        Me.upBut.Size = New System.Drawing.Size(96, 53)
        Me.upBut.TabIndex = 75
        Me.upBut.TabStop = False
        Me.upBut.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.upBut.UseVisualStyleBackColor = True
        '
        'allBut
        '
        Me.allBut.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.allBut.BackColor = System.Drawing.Color.Transparent
        Me.allBut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.allBut.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.allBut.FlatAppearance.BorderSize = 0
        Me.allBut.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Green
        Me.allBut.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.allBut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.allBut.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.allBut.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.allBut.Image = CType(resources.GetObject("allBut.Image"), System.Drawing.Image)
        Me.allBut.Location = New System.Drawing.Point(374, 263)
        Me.allBut.Name = "allBut"
        Me.allBut.Size = New System.Drawing.Size(83, 55)
        Me.allBut.TabIndex = 79
        Me.allBut.Tag = "Click to Select All"
        Me.allBut.Text = "&All Select"
        Me.allBut.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.allBut.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.allBut.UseVisualStyleBackColor = False
        Me.allBut.Visible = False
        '
        'catsuppform
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(238, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(464, 466)
        Me.ControlBox = False
        Me.Controls.Add(Me.allBut)
        Me.Controls.Add(Me.DnBut)
        Me.Controls.Add(Me.PDnBut)
        Me.Controls.Add(Me.PUpBut)
        Me.Controls.Add(Me.exitbut)
        Me.Controls.Add(Me.okbut)
        Me.Controls.Add(Me.upBut)
        Me.Controls.Add(Me.Labelfind)
        Me.Controls.Add(Me.listcats)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(480, 700)
        Me.MinimumSize = New System.Drawing.Size(480, 482)
        Me.Name = "catsuppform"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
