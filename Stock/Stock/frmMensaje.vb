Namespace Stock
''' <summary>
''' The yes/no question of the screens: they put the question in lblMensaje (and a second line in
''' lblmensaje2, hidden until they show it) and read DialogResult, Yes for cmdSi and No for cmdNo.
''' For a plain notice they hide cmdNo, move cmdSi to the middle and call it "Ok".
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Public Class frmMensaje
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblMensaje = New System.Windows.Forms.Label()
        Me.lblmensaje2 = New System.Windows.Forms.Label()
        Me.cmdSi = New System.Windows.Forms.Button()
        Me.cmdNo = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblMensaje
        '
        Me.lblMensaje.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMensaje.Location = New System.Drawing.Point(12, 12)
        Me.lblMensaje.Name = "lblMensaje"
        Me.lblMensaje.Size = New System.Drawing.Size(339, 44)
        Me.lblMensaje.TabIndex = 0
        Me.lblMensaje.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblmensaje2
        '
        Me.lblmensaje2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmensaje2.Location = New System.Drawing.Point(12, 60)
        Me.lblmensaje2.Name = "lblmensaje2"
        Me.lblmensaje2.Size = New System.Drawing.Size(339, 32)
        Me.lblmensaje2.TabIndex = 1
        Me.lblmensaje2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblmensaje2.Visible = False
        '
        'cmdSi
        '
        Me.cmdSi.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.cmdSi.Location = New System.Drawing.Point(96, 104)
        Me.cmdSi.Name = "cmdSi"
        Me.cmdSi.Size = New System.Drawing.Size(75, 25)
        Me.cmdSi.TabIndex = 2
        Me.cmdSi.Text = "Si"
        '
        'cmdNo
        '
        Me.cmdNo.DialogResult = System.Windows.Forms.DialogResult.No
        Me.cmdNo.Location = New System.Drawing.Point(192, 104)
        Me.cmdNo.Name = "cmdNo"
        Me.cmdNo.Size = New System.Drawing.Size(75, 25)
        Me.cmdNo.TabIndex = 3
        Me.cmdNo.Text = "No"
        '
        'frmMensaje
        '
        Me.AcceptButton = Me.cmdSi
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdNo
        Me.ClientSize = New System.Drawing.Size(363, 141)
        Me.Controls.Add(Me.lblMensaje)
        Me.Controls.Add(Me.lblmensaje2)
        Me.Controls.Add(Me.cmdSi)
        Me.Controls.Add(Me.cmdNo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMensaje"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Mensaje"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblMensaje As System.Windows.Forms.Label
    Friend WithEvents lblmensaje2 As System.Windows.Forms.Label
    Friend WithEvents cmdSi As System.Windows.Forms.Button
    Friend WithEvents cmdNo As System.Windows.Forms.Button
End Class
End Namespace
