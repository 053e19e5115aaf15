Namespace pricebook
''' <summary>
''' Asks for a PIN before a guarded job. The caller puts the job's name in Label2 and the number of
''' the PIN in password (6 the price book's, 16 the stock change one, as the fields of pinSetup0
''' are numbered); the dialog leaves password as it was when the PIN typed is that one, and sets it
''' to 0 when it is not or the dialog is left.
''' </summary>
Public Class PasswordForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents pinBox As System.Windows.Forms.TextBox
    Friend WithEvents okBut As System.Windows.Forms.Button
    Friend WithEvents cancelBut As System.Windows.Forms.Button
    Private accepted As Boolean

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pinBox = New System.Windows.Forms.TextBox()
        Me.okBut = New System.Windows.Forms.Button()
        Me.cancelBut = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.Label2.Location = New System.Drawing.Point(12, 12)
        Me.Label2.Size = New System.Drawing.Size(236, 20)
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.pinBox.Location = New System.Drawing.Point(80, 40)
        Me.pinBox.Size = New System.Drawing.Size(100, 20)
        Me.pinBox.PasswordChar = "*"c
        Me.pinBox.MaxLength = 4
        Me.okBut.Location = New System.Drawing.Point(44, 72)
        Me.okBut.Size = New System.Drawing.Size(80, 26)
        Me.okBut.Text = "OK"
        Me.cancelBut.Location = New System.Drawing.Point(136, 72)
        Me.cancelBut.Size = New System.Drawing.Size(80, 26)
        Me.cancelBut.Text = "Cancel"
        Me.cancelBut.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.AcceptButton = Me.okBut
        Me.CancelButton = Me.cancelBut
        Me.ClientSize = New System.Drawing.Size(260, 110)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label2, Me.pinBox, Me.okBut, Me.cancelBut})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pin"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Private Sub PasswordForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        accepted = False
        pinBox.Text = ""
        pinBox.Focus()
    End Sub

    Private Sub okBut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles okBut.Click
        Dim pin As String = ""
        If password = 6 Then pin = pinSetup0.pinPrice0
        If password = 16 Then pin = pinSetup0.pinChangeSk0
        If Trim(pinBox.Text) = Trim(pin) Then
            accepted = True
            Me.Close()
        Else
            Beep()
            MsgBox("Wrong Pin", MsgBoxStyle.Exclamation, Label2.Text)
            pinBox.Text = ""
            pinBox.Focus()
        End If
    End Sub

    Private Sub PasswordForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not accepted Then password = 0
    End Sub
End Class
End Namespace
