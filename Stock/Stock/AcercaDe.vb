Namespace Stock
''' <summary>
''' Ayuda > Acerca De...: the program's name, version and copyright, and the company and user of
''' the session. Aceptar closes it.
''' </summary>
Public Class AcercaDe
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblProducto As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents lblCopyright As System.Windows.Forms.Label
    Friend WithEvents lblEmpresa As System.Windows.Forms.Label
    Friend WithEvents btnAceptar As System.Windows.Forms.Button

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.lblProducto = New System.Windows.Forms.Label
        Me.lblVersion = New System.Windows.Forms.Label
        Me.lblCopyright = New System.Windows.Forms.Label
        Me.lblEmpresa = New System.Windows.Forms.Label
        Me.btnAceptar = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Dim y As Integer = 16
        For Each etiqueta As System.Windows.Forms.Label In {lblProducto, lblVersion, lblCopyright, lblEmpresa}
            etiqueta.Location = New System.Drawing.Point(16, y)
            etiqueta.Size = New System.Drawing.Size(328, 20)
            y += 26
        Next
        Me.lblProducto.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnAceptar.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnAceptar.Location = New System.Drawing.Point(260, 124)
        Me.btnAceptar.Size = New System.Drawing.Size(84, 23)
        Me.btnAceptar.Text = "&Aceptar"
        Me.AcceptButton = Me.btnAceptar
        Me.CancelButton = Me.btnAceptar
        Me.ClientSize = New System.Drawing.Size(360, 160)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblProducto, Me.lblVersion, Me.lblCopyright, Me.lblEmpresa, Me.btnAceptar})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AcercaDe"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Acerca De"
        Me.ResumeLayout(False)
    End Sub

    Private Sub AcercaDe_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblProducto.Text = My.Application.Info.Title
        lblVersion.Text = "Versión " & My.Application.Info.Version.ToString
        lblCopyright.Text = My.Application.Info.Copyright
        lblEmpresa.Text = (EmpDescripcion & "").Trim & " - " & (UsuDescripcion & "").Trim
    End Sub
End Class
End Namespace
