Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RubroCliente
    Inherits MetroFramework.Forms.MetroForm

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdModificar As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents cmdAnterior As System.Windows.Forms.Button
    Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
    Friend WithEvents cmdUltimo As System.Windows.Forms.Button
    Friend WithEvents WinPopup1 As WinPopup.WinPopup

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.cmdNuevo = New System.Windows.Forms.Button()
        Me.cmdModificar = New System.Windows.Forms.Button()
        Me.cmdGrabar = New System.Windows.Forms.Button()
        Me.cmdCancelar = New System.Windows.Forms.Button()
        Me.cmdEliminar = New System.Windows.Forms.Button()
        Me.cmdBuscar = New System.Windows.Forms.Button()
        Me.cmdPrimero = New System.Windows.Forms.Button()
        Me.cmdAnterior = New System.Windows.Forms.Button()
        Me.cmdSiguiente = New System.Windows.Forms.Button()
        Me.cmdUltimo = New System.Windows.Forms.Button()
        Me.WinPopup1 = New WinPopup.WinPopup()
        Me.SuspendLayout()
        Me.Label1.Location = New System.Drawing.Point(24, 72)
        Me.Label1.Size = New System.Drawing.Size(90, 20)
        Me.Label1.Text = "Número"
        Me.TextBox1.Location = New System.Drawing.Point(120, 72)
        Me.TextBox1.MaxLength = 20
        Me.TextBox1.Size = New System.Drawing.Size(100, 20)
        Me.TextBox1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox1.Name = "TextBox1"
        Me.Label2.Location = New System.Drawing.Point(24, 100)
        Me.Label2.Size = New System.Drawing.Size(90, 20)
        Me.Label2.Text = "Descripción"
        Me.TextBox2.Location = New System.Drawing.Point(120, 100)
        Me.TextBox2.MaxLength = 100
        Me.TextBox2.Size = New System.Drawing.Size(360, 20)
        Me.TextBox2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox4.Location = New System.Drawing.Point(240, 72)
        Me.TextBox4.Visible = False
        Me.TextBox4.Name = "TextBox4"
        Dim x As Integer = 24
        For Each b As System.Windows.Forms.Button In {cmdPrimero, cmdAnterior, cmdSiguiente, cmdUltimo, cmdNuevo, cmdModificar, cmdGrabar, cmdCancelar, cmdEliminar, cmdBuscar}
            b.Location = New System.Drawing.Point(x, 140)
            b.Size = New System.Drawing.Size(76, 26)
            x += 80
            Me.Controls.Add(b)
        Next
        Me.cmdPrimero.Name = "cmdPrimero" : Me.cmdPrimero.Text = "&Primero"
        Me.cmdAnterior.Name = "cmdAnterior" : Me.cmdAnterior.Text = "&Anterior"
        Me.cmdSiguiente.Name = "cmdSiguiente" : Me.cmdSiguiente.Text = "&Siguiente"
        Me.cmdUltimo.Name = "cmdUltimo" : Me.cmdUltimo.Text = "&Ultimo"
        Me.cmdNuevo.Name = "cmdNuevo" : Me.cmdNuevo.Text = "&Nuevo"
        Me.cmdModificar.Name = "cmdModificar" : Me.cmdModificar.Text = "&Modificar"
        Me.cmdGrabar.Name = "cmdGrabar" : Me.cmdGrabar.Text = "&Grabar"
        Me.cmdCancelar.Name = "cmdCancelar" : Me.cmdCancelar.Text = "&Cancelar"
        Me.cmdEliminar.Name = "cmdEliminar" : Me.cmdEliminar.Text = "&Eliminar"
        Me.cmdBuscar.Name = "cmdBuscar" : Me.cmdBuscar.Text = "&Buscar"
        Me.WinPopup1.Location = New System.Drawing.Point(560, 180)
        Me.WinPopup1.Name = "WinPopup1"
        Me.WinPopup1.Visible = False
        Me.ClientSize = New System.Drawing.Size(840, 220)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.WinPopup1)
        Me.Name = "RubroCliente"
        Me.Text = "Rubro de Cliente"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
End Namespace
