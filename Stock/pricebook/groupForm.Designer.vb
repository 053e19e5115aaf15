Namespace pricebook
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class groupForm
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
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(groupForm))
        Me.groupPanel = New System.Windows.Forms.Panel()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.GroupTOCombo2 = New System.Windows.Forms.ComboBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.groupPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'groupPanel
        '
        Me.groupPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.groupPanel.Controls.Add(Me.Label38)
        Me.groupPanel.Controls.Add(Me.Button2)
        Me.groupPanel.Controls.Add(Me.Button1)
        Me.groupPanel.Controls.Add(Me.GroupTOCombo2)
        Me.groupPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.groupPanel.Location = New System.Drawing.Point(0, 0)
        Me.groupPanel.Name = "groupPanel"
        Me.groupPanel.Size = New System.Drawing.Size(341, 176)
        Me.groupPanel.TabIndex = 215
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.ForeColor = System.Drawing.Color.Green
        Me.Label38.Location = New System.Drawing.Point(28, 11)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(279, 16)
        Me.Label38.TabIndex = 93
        Me.Label38.Text = "SELECT NEW GROUP OR TYPE NAME"
        '
        'GroupTOCombo2
        '
        Me.GroupTOCombo2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.GroupTOCombo2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.GroupTOCombo2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupTOCombo2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.GroupTOCombo2.FormattingEnabled = True
        Me.GroupTOCombo2.Location = New System.Drawing.Point(96, 35)
        Me.GroupTOCombo2.MaxDropDownItems = 20
        Me.GroupTOCombo2.Name = "GroupTOCombo2"
        Me.GroupTOCombo2.Size = New System.Drawing.Size(149, 24)
        Me.GroupTOCombo2.Sorted = True
        Me.GroupTOCombo2.TabIndex = 90
        Me.GroupTOCombo2.Tag = "Enter a Group name to be able to search that group."
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.LightGray
        Me.Button2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button2.FlatAppearance.BorderColor = System.Drawing.Color.Green
        Me.Button2.FlatAppearance.BorderSize = 0
        Me.Button2.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Gray
        Me.Button2.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(12, 107)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(107, 55)
        Me.Button2.TabIndex = 92
        Me.Button2.Tag = "Click to Select highlighted parts."
        Me.Button2.Text = "&Select"
        Me.Button2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.LightGray
        Me.Button1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button1.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.Button1.FlatAppearance.BorderSize = 0
        Me.Button1.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Gray
        Me.Button1.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Image = My.Resources.Resources.EXITicon
        Me.Button1.Location = New System.Drawing.Point(221, 107)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(107, 55)
        Me.Button1.TabIndex = 91
        Me.Button1.Tag = "Click to exit the find window."
        Me.Button1.Text = "E&xit Cancel "
        Me.Button1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Button1.UseVisualStyleBackColor = False
        '
        'groupForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(341, 176)
        Me.ControlBox = False
        Me.Controls.Add(Me.groupPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "groupForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.TopMost = True
        Me.groupPanel.ResumeLayout(False)
        Me.groupPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents groupPanel As Panel
    Friend WithEvents Label38 As Label
    Friend WithEvents Button2 As Button
    Friend WithEvents Button1 As Button
    Friend WithEvents GroupTOCombo2 As ComboBox
End Class
End Namespace
