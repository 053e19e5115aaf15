Namespace Stock
Partial Class ImportarExcel
    Inherits System.Windows.Forms.Form

    Friend WithEvents LabelLoading As Label
    Friend WithEvents LabelProgress As Label
    Private Sub InitializeComponent()
        Me.LabelLoading = New System.Windows.Forms.Label()
        Me.LabelProgress = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'LabelLoading
        '
        Me.LabelLoading.AutoSize = True
        Me.LabelLoading.Font = New System.Drawing.Font("Microsoft YaHei", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelLoading.Location = New System.Drawing.Point(40, 20)
        Me.LabelLoading.Name = "LabelLoading"
        Me.LabelLoading.Size = New System.Drawing.Size(0, 22)
        Me.LabelLoading.TabIndex = 0
        '
        'LabelProgress
        '
        Me.LabelProgress.AutoSize = True
        Me.LabelProgress.Font = New System.Drawing.Font("Microsoft YaHei", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelProgress.Location = New System.Drawing.Point(40, 52)
        Me.LabelProgress.Name = "LabelProgress"
        Me.LabelProgress.Size = New System.Drawing.Size(0, 22)
        Me.LabelProgress.TabIndex = 1
        '
        'ImportarExcel
        '
        Me.ClientSize = New System.Drawing.Size(472, 95)
        Me.Controls.Add(Me.LabelProgress)
        Me.Controls.Add(Me.LabelLoading)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "ImportarExcel"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
