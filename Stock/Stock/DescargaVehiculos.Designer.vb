Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DescargaVehiculos
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Fecha1 = New Fecha.Fecha()
        Me.dgDetalle = New System.Windows.Forms.DataGridView()
        Me.cmdPrimero = New System.Windows.Forms.Button()
        Me.cmdAnterior = New System.Windows.Forms.Button()
        Me.cmdSiguiente = New System.Windows.Forms.Button()
        Me.cmdUltimo = New System.Windows.Forms.Button()
        Me.cmdNuevo = New System.Windows.Forms.Button()
        Me.cmdBuscar = New System.Windows.Forms.Button()
        Me.cmdModificar = New System.Windows.Forms.Button()
        Me.cmdEliminar = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(16, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(130, 20)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Vehículo (Sucursal)"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(150, 20)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(80, 20)
        Me.TextBox1.TabIndex = 1
        Me.TextBox1.MaxLength = 10
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(240, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(300, 20)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = ""
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(16, 46)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(130, 20)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Fecha"
        '
        'Fecha1
        '
        Me.Fecha1.Location = New System.Drawing.Point(150, 46)
        Me.Fecha1.Name = "Fecha1"
        Me.Fecha1.Size = New System.Drawing.Size(80, 20)
        Me.Fecha1.TabIndex = 4
        Me.Fecha1.MaxLength = 10
        '
        'dgDetalle
        '
        Me.dgDetalle.Location = New System.Drawing.Point(16, 76)
        Me.dgDetalle.Name = "dgDetalle"
        Me.dgDetalle.Size = New System.Drawing.Size(560, 260)
        Me.dgDetalle.TabIndex = 5
        Me.dgDetalle.ReadOnly = True
        Me.dgDetalle.AllowUserToAddRows = False
        '
        'cmdPrimero
        '
        Me.cmdPrimero.Location = New System.Drawing.Point(16, 346)
        Me.cmdPrimero.Name = "cmdPrimero"
        Me.cmdPrimero.Size = New System.Drawing.Size(34, 26)
        Me.cmdPrimero.TabIndex = 6
        Me.cmdPrimero.Text = "|<"
        '
        'cmdAnterior
        '
        Me.cmdAnterior.Location = New System.Drawing.Point(54, 346)
        Me.cmdAnterior.Name = "cmdAnterior"
        Me.cmdAnterior.Size = New System.Drawing.Size(34, 26)
        Me.cmdAnterior.TabIndex = 7
        Me.cmdAnterior.Text = "<"
        '
        'cmdSiguiente
        '
        Me.cmdSiguiente.Location = New System.Drawing.Point(92, 346)
        Me.cmdSiguiente.Name = "cmdSiguiente"
        Me.cmdSiguiente.Size = New System.Drawing.Size(34, 26)
        Me.cmdSiguiente.TabIndex = 8
        Me.cmdSiguiente.Text = ">"
        '
        'cmdUltimo
        '
        Me.cmdUltimo.Location = New System.Drawing.Point(130, 346)
        Me.cmdUltimo.Name = "cmdUltimo"
        Me.cmdUltimo.Size = New System.Drawing.Size(34, 26)
        Me.cmdUltimo.TabIndex = 9
        Me.cmdUltimo.Text = ">|"
        '
        'cmdNuevo
        '
        Me.cmdNuevo.Location = New System.Drawing.Point(168, 346)
        Me.cmdNuevo.Name = "cmdNuevo"
        Me.cmdNuevo.Size = New System.Drawing.Size(80, 26)
        Me.cmdNuevo.TabIndex = 10
        Me.cmdNuevo.Text = "&Nuevo"
        '
        'cmdBuscar
        '
        Me.cmdBuscar.Location = New System.Drawing.Point(252, 346)
        Me.cmdBuscar.Name = "cmdBuscar"
        Me.cmdBuscar.Size = New System.Drawing.Size(80, 26)
        Me.cmdBuscar.TabIndex = 11
        Me.cmdBuscar.Text = "&Buscar"
        '
        'cmdModificar
        '
        Me.cmdModificar.Location = New System.Drawing.Point(336, 346)
        Me.cmdModificar.Name = "cmdModificar"
        Me.cmdModificar.Size = New System.Drawing.Size(80, 26)
        Me.cmdModificar.TabIndex = 12
        Me.cmdModificar.Text = "&Modificar"
        Me.cmdModificar.Visible = False
        '
        'cmdEliminar
        '
        Me.cmdEliminar.Location = New System.Drawing.Point(420, 346)
        Me.cmdEliminar.Name = "cmdEliminar"
        Me.cmdEliminar.Size = New System.Drawing.Size(80, 26)
        Me.cmdEliminar.TabIndex = 13
        Me.cmdEliminar.Text = "&Eliminar"
        Me.cmdEliminar.Visible = False
        '
        'DescargaVehiculos
        '
        Me.ClientSize = New System.Drawing.Size(600, 390)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Fecha1)
        Me.Controls.Add(Me.dgDetalle)
        Me.Controls.Add(Me.cmdPrimero)
        Me.Controls.Add(Me.cmdAnterior)
        Me.Controls.Add(Me.cmdSiguiente)
        Me.Controls.Add(Me.cmdUltimo)
        Me.Controls.Add(Me.cmdNuevo)
        Me.Controls.Add(Me.cmdBuscar)
        Me.Controls.Add(Me.cmdModificar)
        Me.Controls.Add(Me.cmdEliminar)
        Me.KeyPreview = True
        Me.Name = "DescargaVehiculos"
        Me.Text = "Descarga de Vehículos"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents dgDetalle As System.Windows.Forms.DataGridView
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents cmdAnterior As System.Windows.Forms.Button
    Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
    Friend WithEvents cmdUltimo As System.Windows.Forms.Button
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
    Friend WithEvents cmdModificar As System.Windows.Forms.Button
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
End Class
End Namespace
