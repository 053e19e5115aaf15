Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlCargaCompras2

    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblDescripSucursalDesde As System.Windows.Forms.Label
    Friend WithEvents lblDescripSucursalHasta As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents FlatRadioButton1 As vbWindowsUI.FlatRadioButton
    Friend WithEvents FlatRadioButton2 As vbWindowsUI.FlatRadioButton
    Friend WithEvents FlatRadioButton3 As vbWindowsUI.FlatRadioButton
    Friend WithEvents FlatCheckBox1 As vbWindowsUI.FlatCheckBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents cmdMostrar As System.Windows.Forms.Button
    Friend WithEvents cmdLimpiar As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtNumSucursalDesde = New System.Windows.Forms.TextBox()
        Me.lblDescripSucursalDesde = New System.Windows.Forms.Label()
        Me.txtNumSucursalHasta = New System.Windows.Forms.TextBox()
        Me.lblDescripSucursalHasta = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.TextBox14 = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Fecha1 = New Fecha.Fecha()
        Me.Fecha2 = New Fecha.Fecha()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TextBox19 = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TxtMoneda1 = New TxtMoneda.TxtMoneda()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.FlatRadioButton1 = New vbWindowsUI.FlatRadioButton()
        Me.FlatRadioButton2 = New vbWindowsUI.FlatRadioButton()
        Me.FlatRadioButton3 = New vbWindowsUI.FlatRadioButton()
        Me.FlatCheckBox1 = New vbWindowsUI.FlatCheckBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.ComboBox3 = New System.Windows.Forms.ComboBox()
        Me.ComboBox4 = New System.Windows.Forms.ComboBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.RadioButton5 = New System.Windows.Forms.RadioButton()
        Me.RadioButton6 = New System.Windows.Forms.RadioButton()
        Me.cmdMostrar = New System.Windows.Forms.Button()
        Me.cmdLimpiar = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(130, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Sucursal"
        '
        'txtNumSucursalDesde
        '
        Me.txtNumSucursalDesde.Location = New System.Drawing.Point(150, 12)
        Me.txtNumSucursalDesde.Name = "txtNumSucursalDesde"
        Me.txtNumSucursalDesde.Size = New System.Drawing.Size(80, 20)
        Me.txtNumSucursalDesde.TabIndex = 1
        '
        'lblDescripSucursalDesde
        '
        Me.lblDescripSucursalDesde.Location = New System.Drawing.Point(236, 12)
        Me.lblDescripSucursalDesde.Name = "lblDescripSucursalDesde"
        Me.lblDescripSucursalDesde.Size = New System.Drawing.Size(150, 20)
        Me.lblDescripSucursalDesde.TabIndex = 2
        Me.lblDescripSucursalDesde.Text = ""
        '
        'txtNumSucursalHasta
        '
        Me.txtNumSucursalHasta.Location = New System.Drawing.Point(392, 12)
        Me.txtNumSucursalHasta.Name = "txtNumSucursalHasta"
        Me.txtNumSucursalHasta.Size = New System.Drawing.Size(80, 20)
        Me.txtNumSucursalHasta.TabIndex = 3
        '
        'lblDescripSucursalHasta
        '
        Me.lblDescripSucursalHasta.Location = New System.Drawing.Point(478, 12)
        Me.lblDescripSucursalHasta.Name = "lblDescripSucursalHasta"
        Me.lblDescripSucursalHasta.Size = New System.Drawing.Size(150, 20)
        Me.lblDescripSucursalHasta.TabIndex = 4
        Me.lblDescripSucursalHasta.Text = ""
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 38)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(130, 20)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Proveedor"
        '
        'TextBox13
        '
        Me.TextBox13.Location = New System.Drawing.Point(150, 38)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(80, 20)
        Me.TextBox13.TabIndex = 6
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(236, 38)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(150, 20)
        Me.Label29.TabIndex = 7
        Me.Label29.Text = ""
        '
        'TextBox14
        '
        Me.TextBox14.Location = New System.Drawing.Point(392, 38)
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(80, 20)
        Me.TextBox14.TabIndex = 8
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(478, 38)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(150, 20)
        Me.Label28.TabIndex = 9
        Me.Label28.Text = ""
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(12, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(130, 20)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Tipo Comprobante"
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(150, 64)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(80, 20)
        Me.TextBox5.TabIndex = 11
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(236, 64)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(150, 20)
        Me.Label20.TabIndex = 12
        Me.Label20.Text = ""
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(392, 64)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(80, 20)
        Me.TextBox6.TabIndex = 13
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(478, 64)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(150, 20)
        Me.Label32.TabIndex = 14
        Me.Label32.Text = ""
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(12, 90)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(130, 20)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "Nro Compra"
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(150, 90)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(80, 20)
        Me.TextBox7.TabIndex = 16
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(236, 90)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(150, 20)
        Me.Label16.TabIndex = 17
        Me.Label16.Text = ""
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(392, 90)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(80, 20)
        Me.TextBox8.TabIndex = 18
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(478, 90)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(150, 20)
        Me.Label15.TabIndex = 19
        Me.Label15.Text = ""
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(12, 116)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(130, 20)
        Me.Label5.TabIndex = 20
        Me.Label5.Text = "Moneda"
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(150, 116)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(80, 20)
        Me.TextBox9.TabIndex = 21
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(236, 116)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(150, 20)
        Me.Label22.TabIndex = 22
        Me.Label22.Text = ""
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(392, 116)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(80, 20)
        Me.TextBox10.TabIndex = 23
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(478, 116)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(150, 20)
        Me.Label34.TabIndex = 24
        Me.Label34.Text = ""
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(12, 142)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(130, 20)
        Me.Label6.TabIndex = 25
        Me.Label6.Text = "Tipo de Gasto"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(150, 142)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(80, 20)
        Me.TextBox1.TabIndex = 26
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(392, 142)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(80, 20)
        Me.TextBox2.TabIndex = 27
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(12, 168)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(130, 20)
        Me.Label7.TabIndex = 28
        Me.Label7.Text = "Ciudad"
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(150, 168)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(80, 20)
        Me.TextBox11.TabIndex = 29
        '
        'TextBox12
        '
        Me.TextBox12.Location = New System.Drawing.Point(392, 168)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(80, 20)
        Me.TextBox12.TabIndex = 30
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(12, 194)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(130, 20)
        Me.Label8.TabIndex = 31
        Me.Label8.Text = "Fecha"
        '
        'Fecha1
        '
        Me.Fecha1.Location = New System.Drawing.Point(150, 194)
        Me.Fecha1.Name = "Fecha1"
        Me.Fecha1.Size = New System.Drawing.Size(80, 20)
        Me.Fecha1.TabIndex = 32
        '
        'Fecha2
        '
        Me.Fecha2.Location = New System.Drawing.Point(392, 194)
        Me.Fecha2.Name = "Fecha2"
        Me.Fecha2.Size = New System.Drawing.Size(80, 20)
        Me.Fecha2.TabIndex = 33
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(500, 188)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(250, 48)
        Me.GroupBox1.TabIndex = 34
        '
        'RadioButton3
        '
        Me.RadioButton3.Location = New System.Drawing.Point(8, 14)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(115, 20)
        Me.RadioButton3.TabIndex = 35
        Me.RadioButton3.Text = "Fecha Compra"
        Me.GroupBox1.Controls.Add(Me.RadioButton3)
        '
        'RadioButton4
        '
        Me.RadioButton4.Location = New System.Drawing.Point(125, 14)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(120, 20)
        Me.RadioButton4.TabIndex = 36
        Me.RadioButton4.Text = "Fecha Grabación"
        Me.GroupBox1.Controls.Add(Me.RadioButton4)
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(12, 242)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(130, 20)
        Me.Label9.TabIndex = 37
        Me.Label9.Text = "Moneda Informe"
        '
        'TextBox19
        '
        Me.TextBox19.Location = New System.Drawing.Point(150, 242)
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New System.Drawing.Size(80, 20)
        Me.TextBox19.TabIndex = 38
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(236, 242)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(150, 20)
        Me.Label12.TabIndex = 39
        Me.Label12.Text = ""
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(392, 242)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(80, 20)
        Me.Label10.TabIndex = 40
        Me.Label10.Text = "Cotización"
        '
        'TxtMoneda1
        '
        Me.TxtMoneda1.Location = New System.Drawing.Point(478, 242)
        Me.TxtMoneda1.Name = "TxtMoneda1"
        Me.TxtMoneda1.Size = New System.Drawing.Size(100, 20)
        Me.TxtMoneda1.TabIndex = 41
        '
        'GroupBox2
        '
        Me.GroupBox2.Location = New System.Drawing.Point(12, 272)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(300, 44)
        Me.GroupBox2.TabIndex = 42
        '
        'FlatRadioButton1
        '
        Me.FlatRadioButton1.Location = New System.Drawing.Point(8, 14)
        Me.FlatRadioButton1.Name = "FlatRadioButton1"
        Me.FlatRadioButton1.Size = New System.Drawing.Size(80, 20)
        Me.FlatRadioButton1.TabIndex = 43
        Me.FlatRadioButton1.Text = "Todos"
        Me.GroupBox2.Controls.Add(Me.FlatRadioButton1)
        '
        'FlatRadioButton2
        '
        Me.FlatRadioButton2.Location = New System.Drawing.Point(100, 14)
        Me.FlatRadioButton2.Name = "FlatRadioButton2"
        Me.FlatRadioButton2.Size = New System.Drawing.Size(90, 20)
        Me.FlatRadioButton2.TabIndex = 44
        Me.FlatRadioButton2.Text = "Contado"
        Me.GroupBox2.Controls.Add(Me.FlatRadioButton2)
        '
        'FlatRadioButton3
        '
        Me.FlatRadioButton3.Location = New System.Drawing.Point(200, 14)
        Me.FlatRadioButton3.Name = "FlatRadioButton3"
        Me.FlatRadioButton3.Size = New System.Drawing.Size(90, 20)
        Me.FlatRadioButton3.TabIndex = 45
        Me.FlatRadioButton3.Text = "Crédito"
        Me.GroupBox2.Controls.Add(Me.FlatRadioButton3)
        '
        'FlatCheckBox1
        '
        Me.FlatCheckBox1.Location = New System.Drawing.Point(330, 286)
        Me.FlatCheckBox1.Name = "FlatCheckBox1"
        Me.FlatCheckBox1.Size = New System.Drawing.Size(250, 20)
        Me.FlatCheckBox1.TabIndex = 46
        Me.FlatCheckBox1.Text = "Título en Todas las Páginas"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(12, 324)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(130, 20)
        Me.Label11.TabIndex = 47
        Me.Label11.Text = "Orden"
        '
        'ComboBox1
        '
        Me.ComboBox1.Location = New System.Drawing.Point(150, 324)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(120, 20)
        Me.ComboBox1.TabIndex = 48
        '
        'ComboBox2
        '
        Me.ComboBox2.Location = New System.Drawing.Point(280, 324)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(120, 20)
        Me.ComboBox2.TabIndex = 49
        '
        'ComboBox3
        '
        Me.ComboBox3.Location = New System.Drawing.Point(410, 324)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(120, 20)
        Me.ComboBox3.TabIndex = 50
        '
        'ComboBox4
        '
        Me.ComboBox4.Location = New System.Drawing.Point(540, 324)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(120, 20)
        Me.ComboBox4.TabIndex = 51
        '
        'GroupBox3
        '
        Me.GroupBox3.Location = New System.Drawing.Point(150, 352)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(220, 44)
        Me.GroupBox3.TabIndex = 52
        '
        'RadioButton1
        '
        Me.RadioButton1.Location = New System.Drawing.Point(8, 14)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(100, 20)
        Me.RadioButton1.TabIndex = 53
        Me.RadioButton1.Text = "Alfabético"
        Me.GroupBox3.Controls.Add(Me.RadioButton1)
        '
        'RadioButton2
        '
        Me.RadioButton2.Location = New System.Drawing.Point(110, 14)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(100, 20)
        Me.RadioButton2.TabIndex = 54
        Me.RadioButton2.Text = "Numérico"
        Me.GroupBox3.Controls.Add(Me.RadioButton2)
        '
        'GroupBox4
        '
        Me.GroupBox4.Location = New System.Drawing.Point(390, 352)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(220, 44)
        Me.GroupBox4.TabIndex = 55
        '
        'RadioButton5
        '
        Me.RadioButton5.Location = New System.Drawing.Point(8, 14)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(100, 20)
        Me.RadioButton5.TabIndex = 56
        Me.RadioButton5.Text = "Detallado"
        Me.GroupBox4.Controls.Add(Me.RadioButton5)
        '
        'RadioButton6
        '
        Me.RadioButton6.Location = New System.Drawing.Point(110, 14)
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.Size = New System.Drawing.Size(100, 20)
        Me.RadioButton6.TabIndex = 57
        Me.RadioButton6.Text = "Resumido"
        Me.GroupBox4.Controls.Add(Me.RadioButton6)
        '
        'cmdMostrar
        '
        Me.cmdMostrar.Location = New System.Drawing.Point(480, 408)
        Me.cmdMostrar.Name = "cmdMostrar"
        Me.cmdMostrar.Size = New System.Drawing.Size(80, 24)
        Me.cmdMostrar.TabIndex = 58
        Me.cmdMostrar.Text = "&Mostrar"
        '
        'cmdLimpiar
        '
        Me.cmdLimpiar.Location = New System.Drawing.Point(570, 408)
        Me.cmdLimpiar.Name = "cmdLimpiar"
        Me.cmdLimpiar.Size = New System.Drawing.Size(80, 24)
        Me.cmdLimpiar.TabIndex = 59
        Me.cmdLimpiar.Text = "&Limpiar"
        '
        'ControlCargaCompras2
        '
        Me.ClientSize = New System.Drawing.Size(780, 448)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtNumSucursalDesde)
        Me.Controls.Add(Me.lblDescripSucursalDesde)
        Me.Controls.Add(Me.txtNumSucursalHasta)
        Me.Controls.Add(Me.lblDescripSucursalHasta)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TextBox13)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.TextBox14)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TextBox7)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.TextBox8)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TextBox9)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.TextBox10)
        Me.Controls.Add(Me.Label34)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.TextBox11)
        Me.Controls.Add(Me.TextBox12)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Fecha1)
        Me.Controls.Add(Me.Fecha2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.TextBox19)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.TxtMoneda1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.FlatCheckBox1)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.ComboBox2)
        Me.Controls.Add(Me.ComboBox3)
        Me.Controls.Add(Me.ComboBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.cmdMostrar)
        Me.Controls.Add(Me.cmdLimpiar)
        Me.KeyPreview = True
        Me.Name = "ControlCargaCompras2"
        Me.Text = "Control de Carga de Compras"
        Me.ResumeLayout(False)
    End Sub
End Class
End Namespace
