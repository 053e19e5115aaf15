Namespace Stock
''' <summary>
''' The sales screens' question for the credit's due date: the days from the sale to the first due
''' date (TextBox19), which the callers read after the dialog closes (Val, so an empty box gives 0).
''' Only digits are typed; Enter or Aceptar closes it.
''' </summary>
Public Class frmVencimiento
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents btAceptarVe As System.Windows.Forms.Button

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.TextBox19 = New System.Windows.Forms.TextBox
        Me.btAceptarVe = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.Label1.Location = New System.Drawing.Point(12, 16)
        Me.Label1.Size = New System.Drawing.Size(170, 20)
        Me.Label1.Text = "Vencimiento en días :"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TextBox19.Location = New System.Drawing.Point(188, 16)
        Me.TextBox19.MaxLength = 4
        Me.TextBox19.Size = New System.Drawing.Size(60, 20)
        Me.TextBox19.TabIndex = 0
        Me.btAceptarVe.Location = New System.Drawing.Point(100, 52)
        Me.btAceptarVe.Size = New System.Drawing.Size(84, 23)
        Me.btAceptarVe.TabIndex = 1
        Me.btAceptarVe.Text = "Aceptar"
        Me.AcceptButton = Me.btAceptarVe
        Me.ClientSize = New System.Drawing.Size(284, 88)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.TextBox19, Me.btAceptarVe})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmVencimiento"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Vencimiento"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        If Not Char.IsDigit(e.KeyChar) AndAlso e.KeyChar <> ChrW(Keys.Back) Then e.Handled = True
    End Sub

    Private Sub btAceptarVe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAceptarVe.Click
        Me.Close()
    End Sub
End Class
End Namespace
