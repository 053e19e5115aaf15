Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RangodeComprobantes
    Inherits MetroFramework.Forms.MetroForm

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Fecha1 = New Fecha.Fecha()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Fecha2 = New Fecha.Fecha()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.cmdAgregar = New System.Windows.Forms.Button()
        Me.cmdQuitar = New System.Windows.Forms.Button()
        Me.dgDetalle = New System.Windows.Forms.DataGridView()
        Me.cmdPrimero = New System.Windows.Forms.Button()
        Me.cmdAnterior = New System.Windows.Forms.Button()
        Me.cmdSiguiente = New System.Windows.Forms.Button()
        Me.cmdUltimo = New System.Windows.Forms.Button()
        Me.cmdNuevo = New System.Windows.Forms.Button()
        Me.cmdModificar = New System.Windows.Forms.Button()
        Me.cmdGrabar = New System.Windows.Forms.Button()
        Me.cmdCancelar = New System.Windows.Forms.Button()
        Me.cmdEliminar = New System.Windows.Forms.Button()
        Me.cmdbuscar = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(16, 16)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(110, 20)
        Me.Label20.TabIndex = 0
        Me.Label20.Text = "Pc (IP)"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(130, 16)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(150, 20)
        Me.TextBox1.TabIndex = 1
        Me.TextBox1.MaxLength = 50
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(16, 42)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(110, 20)
        Me.Label21.TabIndex = 2
        Me.Label21.Text = "Nombre"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(130, 42)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(250, 20)
        Me.TextBox2.TabIndex = 3
        Me.TextBox2.MaxLength = 50
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(16, 68)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(110, 20)
        Me.Label22.TabIndex = 4
        Me.Label22.Text = "Descripción"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(130, 68)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(400, 20)
        Me.TextBox3.TabIndex = 5
        Me.TextBox3.MaxLength = 200
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(16, 94)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(110, 20)
        Me.Label23.TabIndex = 6
        Me.Label23.Text = "Sucursal"
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(130, 94)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(80, 20)
        Me.TextBox4.TabIndex = 7
        Me.TextBox4.MaxLength = 10
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(220, 94)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(310, 20)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = ""
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(16, 130)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(110, 20)
        Me.Label24.TabIndex = 9
        Me.Label24.Text = "Comprobante"
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(130, 130)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(80, 20)
        Me.TextBox5.TabIndex = 10
        Me.TextBox5.MaxLength = 10
        Me.TextBox5.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(220, 130)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(200, 20)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = ""
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(430, 130)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(50, 20)
        Me.Label25.TabIndex = 12
        Me.Label25.Text = "Serie"
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(490, 130)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(60, 20)
        Me.TextBox11.TabIndex = 13
        Me.TextBox11.MaxLength = 10
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(16, 156)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(110, 20)
        Me.Label26.TabIndex = 14
        Me.Label26.Text = "Desde Nro."
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(130, 156)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(110, 20)
        Me.TextBox6.TabIndex = 15
        Me.TextBox6.MaxLength = 18
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(250, 156)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(70, 20)
        Me.Label27.TabIndex = 16
        Me.Label27.Text = "Hasta Nro."
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(330, 156)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(110, 20)
        Me.TextBox7.TabIndex = 17
        Me.TextBox7.MaxLength = 18
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(450, 156)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(40, 20)
        Me.Label28.TabIndex = 18
        Me.Label28.Text = "Último"
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(490, 156)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(60, 20)
        Me.TextBox8.TabIndex = 19
        Me.TextBox8.MaxLength = 18
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(16, 182)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(110, 20)
        Me.Label29.TabIndex = 20
        Me.Label29.Text = "Timbrado"
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(130, 182)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(110, 20)
        Me.TextBox10.TabIndex = 21
        Me.TextBox10.MaxLength = 20
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(250, 182)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(80, 20)
        Me.Label30.TabIndex = 22
        Me.Label30.Text = "Inicio Validez"
        '
        'Fecha1
        '
        Me.Fecha1.Location = New System.Drawing.Point(330, 182)
        Me.Fecha1.Name = "Fecha1"
        Me.Fecha1.Size = New System.Drawing.Size(80, 20)
        Me.Fecha1.TabIndex = 23
        Me.Fecha1.MaxLength = 10
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(420, 182)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(60, 20)
        Me.Label31.TabIndex = 24
        Me.Label31.Text = "Validez"
        '
        'Fecha2
        '
        Me.Fecha2.Location = New System.Drawing.Point(490, 182)
        Me.Fecha2.Name = "Fecha2"
        Me.Fecha2.Size = New System.Drawing.Size(80, 20)
        Me.Fecha2.TabIndex = 25
        Me.Fecha2.MaxLength = 10
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(16, 208)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(110, 20)
        Me.Label32.TabIndex = 26
        Me.Label32.Text = "Impresora"
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(130, 208)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(250, 20)
        Me.TextBox9.TabIndex = 27
        Me.TextBox9.MaxLength = 50
        '
        'cmdAgregar
        '
        Me.cmdAgregar.Location = New System.Drawing.Point(390, 206)
        Me.cmdAgregar.Name = "cmdAgregar"
        Me.cmdAgregar.Size = New System.Drawing.Size(85, 24)
        Me.cmdAgregar.TabIndex = 28
        Me.cmdAgregar.Text = "&Agregar"
        '
        'cmdQuitar
        '
        Me.cmdQuitar.Location = New System.Drawing.Point(480, 206)
        Me.cmdQuitar.Name = "cmdQuitar"
        Me.cmdQuitar.Size = New System.Drawing.Size(85, 24)
        Me.cmdQuitar.TabIndex = 29
        Me.cmdQuitar.Text = "&Quitar"
        '
        'dgDetalle
        '
        Me.dgDetalle.Location = New System.Drawing.Point(16, 238)
        Me.dgDetalle.Name = "dgDetalle"
        Me.dgDetalle.Size = New System.Drawing.Size(560, 160)
        Me.dgDetalle.TabIndex = 30
        Me.dgDetalle.ReadOnly = True
        Me.dgDetalle.AllowUserToAddRows = False
        Me.dgDetalle.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'cmdPrimero
        '
        Me.cmdPrimero.Location = New System.Drawing.Point(16, 408)
        Me.cmdPrimero.Name = "cmdPrimero"
        Me.cmdPrimero.Size = New System.Drawing.Size(34, 26)
        Me.cmdPrimero.TabIndex = 31
        Me.cmdPrimero.Text = "|<"
        '
        'cmdAnterior
        '
        Me.cmdAnterior.Location = New System.Drawing.Point(54, 408)
        Me.cmdAnterior.Name = "cmdAnterior"
        Me.cmdAnterior.Size = New System.Drawing.Size(34, 26)
        Me.cmdAnterior.TabIndex = 32
        Me.cmdAnterior.Text = "<"
        '
        'cmdSiguiente
        '
        Me.cmdSiguiente.Location = New System.Drawing.Point(92, 408)
        Me.cmdSiguiente.Name = "cmdSiguiente"
        Me.cmdSiguiente.Size = New System.Drawing.Size(34, 26)
        Me.cmdSiguiente.TabIndex = 33
        Me.cmdSiguiente.Text = ">"
        '
        'cmdUltimo
        '
        Me.cmdUltimo.Location = New System.Drawing.Point(130, 408)
        Me.cmdUltimo.Name = "cmdUltimo"
        Me.cmdUltimo.Size = New System.Drawing.Size(34, 26)
        Me.cmdUltimo.TabIndex = 34
        Me.cmdUltimo.Text = ">|"
        '
        'cmdNuevo
        '
        Me.cmdNuevo.Location = New System.Drawing.Point(168, 408)
        Me.cmdNuevo.Name = "cmdNuevo"
        Me.cmdNuevo.Size = New System.Drawing.Size(70, 26)
        Me.cmdNuevo.TabIndex = 35
        Me.cmdNuevo.Text = "&Nuevo"
        '
        'cmdModificar
        '
        Me.cmdModificar.Location = New System.Drawing.Point(242, 408)
        Me.cmdModificar.Name = "cmdModificar"
        Me.cmdModificar.Size = New System.Drawing.Size(70, 26)
        Me.cmdModificar.TabIndex = 36
        Me.cmdModificar.Text = "&Modificar"
        '
        'cmdGrabar
        '
        Me.cmdGrabar.Location = New System.Drawing.Point(316, 408)
        Me.cmdGrabar.Name = "cmdGrabar"
        Me.cmdGrabar.Size = New System.Drawing.Size(70, 26)
        Me.cmdGrabar.TabIndex = 37
        Me.cmdGrabar.Text = "&Grabar"
        '
        'cmdCancelar
        '
        Me.cmdCancelar.Location = New System.Drawing.Point(390, 408)
        Me.cmdCancelar.Name = "cmdCancelar"
        Me.cmdCancelar.Size = New System.Drawing.Size(70, 26)
        Me.cmdCancelar.TabIndex = 38
        Me.cmdCancelar.Text = "&Cancelar"
        '
        'cmdEliminar
        '
        Me.cmdEliminar.Location = New System.Drawing.Point(464, 408)
        Me.cmdEliminar.Name = "cmdEliminar"
        Me.cmdEliminar.Size = New System.Drawing.Size(70, 26)
        Me.cmdEliminar.TabIndex = 39
        Me.cmdEliminar.Text = "&Eliminar"
        '
        'cmdbuscar
        '
        Me.cmdbuscar.Location = New System.Drawing.Point(538, 408)
        Me.cmdbuscar.Name = "cmdbuscar"
        Me.cmdbuscar.Size = New System.Drawing.Size(70, 26)
        Me.cmdbuscar.TabIndex = 40
        Me.cmdbuscar.Text = "&Buscar"
        '
        'RangodeComprobantes
        '
        Me.ClientSize = New System.Drawing.Size(600, 448)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.TextBox11)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.TextBox7)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.TextBox8)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.TextBox10)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.Fecha1)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.Fecha2)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.TextBox9)
        Me.Controls.Add(Me.cmdAgregar)
        Me.Controls.Add(Me.cmdQuitar)
        Me.Controls.Add(Me.dgDetalle)
        Me.Controls.Add(Me.cmdPrimero)
        Me.Controls.Add(Me.cmdAnterior)
        Me.Controls.Add(Me.cmdSiguiente)
        Me.Controls.Add(Me.cmdUltimo)
        Me.Controls.Add(Me.cmdNuevo)
        Me.Controls.Add(Me.cmdModificar)
        Me.Controls.Add(Me.cmdGrabar)
        Me.Controls.Add(Me.cmdCancelar)
        Me.Controls.Add(Me.cmdEliminar)
        Me.Controls.Add(Me.cmdbuscar)
        Me.KeyPreview = True
        Me.Name = "RangodeComprobantes"
        Me.Text = "Rango de Comprobantes"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Fecha2 As Fecha.Fecha
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents cmdAgregar As System.Windows.Forms.Button
    Friend WithEvents cmdQuitar As System.Windows.Forms.Button
    Friend WithEvents dgDetalle As System.Windows.Forms.DataGridView
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents cmdAnterior As System.Windows.Forms.Button
    Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
    Friend WithEvents cmdUltimo As System.Windows.Forms.Button
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdModificar As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdbuscar As System.Windows.Forms.Button
End Class
End Namespace
