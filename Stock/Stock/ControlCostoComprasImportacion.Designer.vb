Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlCostoComprasImportacion
    Inherits MetroFramework.Forms.MetroForm

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Fecha1 = New Fecha.Fecha()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Fecha2 = New Fecha.Fecha()
        Me.cmdMostrar = New System.Windows.Forms.Button()
        Me.cmdLimpiar = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(16, 20)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(130, 20)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Desde Sucursal"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(150, 20)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(110, 20)
        Me.TextBox1.TabIndex = 1
        Me.TextBox1.MaxLength = 20
        Me.TextBox1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(270, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(280, 20)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = ""
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(16, 46)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(130, 20)
        Me.Label8.TabIndex = 3
        Me.Label8.Text = "Hasta Sucursal"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(150, 46)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(110, 20)
        Me.TextBox2.TabIndex = 4
        Me.TextBox2.MaxLength = 20
        Me.TextBox2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(270, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(280, 20)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = ""
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(16, 72)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(130, 20)
        Me.Label9.TabIndex = 6
        Me.Label9.Text = "Desde Proveedor"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(150, 72)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(110, 20)
        Me.TextBox3.TabIndex = 7
        Me.TextBox3.MaxLength = 20
        Me.TextBox3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(270, 72)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(280, 20)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = ""
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(16, 98)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(130, 20)
        Me.Label10.TabIndex = 9
        Me.Label10.Text = "Hasta Proveedor"
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(150, 98)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(110, 20)
        Me.TextBox4.TabIndex = 10
        Me.TextBox4.MaxLength = 20
        Me.TextBox4.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(270, 98)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(280, 20)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = ""
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(16, 124)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(130, 20)
        Me.Label11.TabIndex = 12
        Me.Label11.Text = "Desde Producto"
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(150, 124)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(110, 20)
        Me.TextBox5.TabIndex = 13
        Me.TextBox5.MaxLength = 20
        Me.TextBox5.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(270, 124)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(280, 20)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = ""
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(16, 150)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(130, 20)
        Me.Label12.TabIndex = 15
        Me.Label12.Text = "Hasta Producto"
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(150, 150)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(110, 20)
        Me.TextBox6.TabIndex = 16
        Me.TextBox6.MaxLength = 20
        Me.TextBox6.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(270, 150)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(280, 20)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = ""
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(16, 176)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(130, 20)
        Me.Label13.TabIndex = 18
        Me.Label13.Text = "Desde Fecha"
        '
        'Fecha1
        '
        Me.Fecha1.Location = New System.Drawing.Point(150, 176)
        Me.Fecha1.Name = "Fecha1"
        Me.Fecha1.Size = New System.Drawing.Size(110, 20)
        Me.Fecha1.TabIndex = 19
        Me.Fecha1.MaxLength = 10
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(16, 202)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(130, 20)
        Me.Label14.TabIndex = 20
        Me.Label14.Text = "Hasta Fecha"
        '
        'Fecha2
        '
        Me.Fecha2.Location = New System.Drawing.Point(150, 202)
        Me.Fecha2.Name = "Fecha2"
        Me.Fecha2.Size = New System.Drawing.Size(110, 20)
        Me.Fecha2.TabIndex = 21
        Me.Fecha2.MaxLength = 10
        '
        'cmdMostrar
        '
        Me.cmdMostrar.Location = New System.Drawing.Point(150, 238)
        Me.cmdMostrar.Name = "cmdMostrar"
        Me.cmdMostrar.Size = New System.Drawing.Size(100, 26)
        Me.cmdMostrar.TabIndex = 22
        Me.cmdMostrar.Text = "&Mostrar"
        '
        'cmdLimpiar
        '
        Me.cmdLimpiar.Location = New System.Drawing.Point(260, 238)
        Me.cmdLimpiar.Name = "cmdLimpiar"
        Me.cmdLimpiar.Size = New System.Drawing.Size(100, 26)
        Me.cmdLimpiar.TabIndex = 23
        Me.cmdLimpiar.Text = "&Limpiar"
        '
        'ControlCostoComprasImportacion
        '
        Me.ClientSize = New System.Drawing.Size(580, 284)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Fecha1)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Fecha2)
        Me.Controls.Add(Me.cmdMostrar)
        Me.Controls.Add(Me.cmdLimpiar)
        Me.KeyPreview = True
        Me.Name = "ControlCostoComprasImportacion"
        Me.Text = "Control de Costos de Importación"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Fecha2 As Fecha.Fecha
    Friend WithEvents cmdMostrar As System.Windows.Forms.Button
    Friend WithEvents cmdLimpiar As System.Windows.Forms.Button
End Class
End Namespace
