Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class VISUALIZADOR
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.picturebox1 = New System.Windows.Forms.PictureBox()
        Me.txtcodlogo = New System.Windows.Forms.TextBox()
        Me.btncodlogo = New System.Windows.Forms.Button()
        CType(Me.picturebox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picturebox1
        '
        Me.picturebox1.Location = New System.Drawing.Point(16, 17)
        Me.picturebox1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.picturebox1.Name = "picturebox1"
        Me.picturebox1.Size = New System.Drawing.Size(328, 276)
        Me.picturebox1.TabIndex = 0
        Me.picturebox1.TabStop = False
        '
        'txtcodlogo
        '
        Me.txtcodlogo.Location = New System.Drawing.Point(352, 17)
        Me.txtcodlogo.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtcodlogo.Name = "txtcodlogo"
        Me.txtcodlogo.Size = New System.Drawing.Size(177, 25)
        Me.txtcodlogo.TabIndex = 1
        '
        'btncodlogo
        '
        Me.btncodlogo.Location = New System.Drawing.Point(351, 49)
        Me.btncodlogo.Name = "btncodlogo"
        Me.btncodlogo.Size = New System.Drawing.Size(178, 23)
        Me.btncodlogo.TabIndex = 2
        Me.btncodlogo.Text = "VER LOGO"
        Me.btncodlogo.UseVisualStyleBackColor = True
        '
        'VISUALIZADOR
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(542, 308)
        Me.Controls.Add(Me.btncodlogo)
        Me.Controls.Add(Me.txtcodlogo)
        Me.Controls.Add(Me.picturebox1)
        Me.Font = New System.Drawing.Font("Consolas", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Name = "VISUALIZADOR"
        Me.Text = "VISUALIZADOR"
        CType(Me.picturebox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents picturebox1 As PictureBox
    Friend WithEvents txtcodlogo As TextBox
    Friend WithEvents btncodlogo As Button
End Class
End Namespace
