Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RevertirEstadistico

    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents Fecha2 As Fecha.Fecha
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents cmdLimpiar1 As System.Windows.Forms.Button
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents cmdLimpiar2 As System.Windows.Forms.Button
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents cmdLimpiar3 As System.Windows.Forms.Button
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBox7 As System.Windows.Forms.CheckBox
    Friend WithEvents cmdLimpiar4 As System.Windows.Forms.Button
    Friend WithEvents cmdGenerar As System.Windows.Forms.Button
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.txtNumSucursalDesde = New System.Windows.Forms.TextBox()
        Me.txtNumSucursalHasta = New System.Windows.Forms.TextBox()
        Me.lblDescripSucursalHasta = New System.Windows.Forms.Label()
        Me.lblDescripSucursalDesde = New System.Windows.Forms.Label()
        Me.Fecha1 = New Fecha.Fecha()
        Me.Fecha2 = New Fecha.Fecha()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.TextBox19 = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TxtMoneda1 = New TxtMoneda.TxtMoneda(Me.components)
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.CheckBox4 = New System.Windows.Forms.CheckBox()
        Me.cmdLimpiar1 = New System.Windows.Forms.Button()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.CheckBox5 = New System.Windows.Forms.CheckBox()
        Me.cmdLimpiar2 = New System.Windows.Forms.Button()
        Me.ComboBox3 = New System.Windows.Forms.ComboBox()
        Me.CheckBox6 = New System.Windows.Forms.CheckBox()
        Me.cmdLimpiar3 = New System.Windows.Forms.Button()
        Me.ComboBox4 = New System.Windows.Forms.ComboBox()
        Me.CheckBox7 = New System.Windows.Forms.CheckBox()
        Me.cmdLimpiar4 = New System.Windows.Forms.Button()
        Me.cmdGenerar = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'txtNumSucursalDesde
        '
        Me.txtNumSucursalDesde.Location = New System.Drawing.Point(12, 12)
        Me.txtNumSucursalDesde.Name = "txtNumSucursalDesde"
        Me.txtNumSucursalDesde.Size = New System.Drawing.Size(120, 22)
        Me.txtNumSucursalDesde.TabIndex = 0
        '
        'txtNumSucursalHasta
        '
        Me.txtNumSucursalHasta.Location = New System.Drawing.Point(142, 12)
        Me.txtNumSucursalHasta.Name = "txtNumSucursalHasta"
        Me.txtNumSucursalHasta.Size = New System.Drawing.Size(120, 22)
        Me.txtNumSucursalHasta.TabIndex = 1
        '
        'lblDescripSucursalHasta
        '
        Me.lblDescripSucursalHasta.Location = New System.Drawing.Point(272, 12)
        Me.lblDescripSucursalHasta.Name = "lblDescripSucursalHasta"
        Me.lblDescripSucursalHasta.Size = New System.Drawing.Size(120, 22)
        Me.lblDescripSucursalHasta.TabIndex = 2
        Me.lblDescripSucursalHasta.Text = "lblDescripSucursalHasta"
        '
        'lblDescripSucursalDesde
        '
        Me.lblDescripSucursalDesde.Location = New System.Drawing.Point(402, 12)
        Me.lblDescripSucursalDesde.Name = "lblDescripSucursalDesde"
        Me.lblDescripSucursalDesde.Size = New System.Drawing.Size(120, 22)
        Me.lblDescripSucursalDesde.TabIndex = 3
        Me.lblDescripSucursalDesde.Text = "lblDescripSucursalDesde"
        '
        'Fecha1
        '
        Me.Fecha1.Location = New System.Drawing.Point(12, 44)
        Me.Fecha1.Name = "Fecha1"
        Me.Fecha1.Size = New System.Drawing.Size(100, 22)
        Me.Fecha1.TabIndex = 4
        '
        'Fecha2
        '
        Me.Fecha2.Location = New System.Drawing.Point(142, 44)
        Me.Fecha2.Name = "Fecha2"
        Me.Fecha2.Size = New System.Drawing.Size(100, 22)
        Me.Fecha2.TabIndex = 5
        '
        'CheckBox1
        '
        Me.CheckBox1.Location = New System.Drawing.Point(272, 44)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(120, 22)
        Me.CheckBox1.TabIndex = 6
        Me.CheckBox1.Text = "Laboratorio"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(12, 76)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(120, 22)
        Me.TextBox3.TabIndex = 7
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(142, 76)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(120, 22)
        Me.TextBox4.TabIndex = 8
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(12, 108)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(120, 22)
        Me.TextBox5.TabIndex = 9
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(142, 108)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(120, 22)
        Me.TextBox6.TabIndex = 10
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(12, 140)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(120, 22)
        Me.TextBox9.TabIndex = 11
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(142, 140)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(120, 22)
        Me.TextBox10.TabIndex = 12
        '
        'TextBox19
        '
        Me.TextBox19.Location = New System.Drawing.Point(12, 172)
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New System.Drawing.Size(60, 22)
        Me.TextBox19.TabIndex = 13
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(82, 172)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(180, 22)
        Me.Label12.TabIndex = 14
        Me.Label12.Text = ""
        '
        'TxtMoneda1
        '
        Me.TxtMoneda1.Location = New System.Drawing.Point(272, 172)
        Me.TxtMoneda1.Name = "TxtMoneda1"
        Me.TxtMoneda1.Size = New System.Drawing.Size(100, 22)
        Me.TxtMoneda1.TabIndex = 15
        '
        'ComboBox1
        '
        Me.ComboBox1.Location = New System.Drawing.Point(402, 44)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(150, 22)
        Me.ComboBox1.TabIndex = 16
        '
        'CheckBox4
        '
        Me.CheckBox4.Location = New System.Drawing.Point(562, 44)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Size = New System.Drawing.Size(100, 22)
        Me.CheckBox4.TabIndex = 17
        Me.CheckBox4.Text = "Ascendente"
        '
        'cmdLimpiar1
        '
        Me.cmdLimpiar1.Location = New System.Drawing.Point(672, 44)
        Me.cmdLimpiar1.Name = "cmdLimpiar1"
        Me.cmdLimpiar1.Size = New System.Drawing.Size(80, 22)
        Me.cmdLimpiar1.TabIndex = 18
        Me.cmdLimpiar1.Text = "Limpiar"
        '
        'ComboBox2
        '
        Me.ComboBox2.Location = New System.Drawing.Point(402, 76)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(150, 22)
        Me.ComboBox2.TabIndex = 19
        '
        'CheckBox5
        '
        Me.CheckBox5.Location = New System.Drawing.Point(562, 76)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.Size = New System.Drawing.Size(100, 22)
        Me.CheckBox5.TabIndex = 20
        Me.CheckBox5.Text = "Ascendente"
        '
        'cmdLimpiar2
        '
        Me.cmdLimpiar2.Location = New System.Drawing.Point(672, 76)
        Me.cmdLimpiar2.Name = "cmdLimpiar2"
        Me.cmdLimpiar2.Size = New System.Drawing.Size(80, 22)
        Me.cmdLimpiar2.TabIndex = 21
        Me.cmdLimpiar2.Text = "Limpiar"
        '
        'ComboBox3
        '
        Me.ComboBox3.Location = New System.Drawing.Point(402, 108)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(150, 22)
        Me.ComboBox3.TabIndex = 22
        '
        'CheckBox6
        '
        Me.CheckBox6.Location = New System.Drawing.Point(562, 108)
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.Size = New System.Drawing.Size(100, 22)
        Me.CheckBox6.TabIndex = 23
        Me.CheckBox6.Text = "Ascendente"
        '
        'cmdLimpiar3
        '
        Me.cmdLimpiar3.Location = New System.Drawing.Point(672, 108)
        Me.cmdLimpiar3.Name = "cmdLimpiar3"
        Me.cmdLimpiar3.Size = New System.Drawing.Size(80, 22)
        Me.cmdLimpiar3.TabIndex = 24
        Me.cmdLimpiar3.Text = "Limpiar"
        '
        'ComboBox4
        '
        Me.ComboBox4.Location = New System.Drawing.Point(402, 140)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(150, 22)
        Me.ComboBox4.TabIndex = 25
        '
        'CheckBox7
        '
        Me.CheckBox7.Location = New System.Drawing.Point(562, 140)
        Me.CheckBox7.Name = "CheckBox7"
        Me.CheckBox7.Size = New System.Drawing.Size(100, 22)
        Me.CheckBox7.TabIndex = 26
        Me.CheckBox7.Text = "Ascendente"
        '
        'cmdLimpiar4
        '
        Me.cmdLimpiar4.Location = New System.Drawing.Point(672, 140)
        Me.cmdLimpiar4.Name = "cmdLimpiar4"
        Me.cmdLimpiar4.Size = New System.Drawing.Size(80, 22)
        Me.cmdLimpiar4.TabIndex = 27
        Me.cmdLimpiar4.Text = "Limpiar"
        '
        'cmdGenerar
        '
        Me.cmdGenerar.Location = New System.Drawing.Point(672, 172)
        Me.cmdGenerar.Name = "cmdGenerar"
        Me.cmdGenerar.Size = New System.Drawing.Size(80, 22)
        Me.cmdGenerar.TabIndex = 28
        Me.cmdGenerar.Text = "Revertir"
        '
        'RevertirEstadistico
        '
        Me.ClientSize = New System.Drawing.Size(792, 206)
        Me.Controls.Add(Me.txtNumSucursalDesde)
        Me.Controls.Add(Me.txtNumSucursalHasta)
        Me.Controls.Add(Me.lblDescripSucursalHasta)
        Me.Controls.Add(Me.lblDescripSucursalDesde)
        Me.Controls.Add(Me.Fecha1)
        Me.Controls.Add(Me.Fecha2)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.TextBox9)
        Me.Controls.Add(Me.TextBox10)
        Me.Controls.Add(Me.TextBox19)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.TxtMoneda1)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.CheckBox4)
        Me.Controls.Add(Me.cmdLimpiar1)
        Me.Controls.Add(Me.ComboBox2)
        Me.Controls.Add(Me.CheckBox5)
        Me.Controls.Add(Me.cmdLimpiar2)
        Me.Controls.Add(Me.ComboBox3)
        Me.Controls.Add(Me.CheckBox6)
        Me.Controls.Add(Me.cmdLimpiar3)
        Me.Controls.Add(Me.ComboBox4)
        Me.Controls.Add(Me.CheckBox7)
        Me.Controls.Add(Me.cmdLimpiar4)
        Me.Controls.Add(Me.cmdGenerar)
        Me.Name = "RevertirEstadistico"
        Me.Text = "RevertirEstadistico"
        Me.ResumeLayout(False)
    End Sub
End Class
End Namespace
