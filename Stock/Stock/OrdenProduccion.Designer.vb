Namespace stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OrdenProduccion
    Inherits System.Windows.Forms.Form

    Friend WithEvents TxtMoneda8 As TxtMoneda.TxtMoneda
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents calculo As System.Windows.Forms.Button
    Friend WithEvents cmdConsulta As System.Windows.Forms.Button

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Volcar2 = New System.Windows.Forms.PictureBox()
        Me.Volcar1 = New System.Windows.Forms.PictureBox()
        Me.Borrar2 = New System.Windows.Forms.PictureBox()
        Me.Borrar1 = New System.Windows.Forms.PictureBox()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.TxtMoneda6 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.TxtMoneda7 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TextBox14 = New System.Windows.Forms.TextBox()
        Me.TxtMoneda8 = New TxtMoneda.TxtMoneda(Me.components)
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.calculo = New System.Windows.Forms.Button()
        Me.cmdConsulta = New System.Windows.Forms.Button()
        Me.cmdNuevo = New System.Windows.Forms.Button()
        Me.cmdGrabar = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.TxtMoneda1 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.TxtMoneda2 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda4 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda3 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.dgProductos = New System.Windows.Forms.DataGrid()
        Me.dgMateriaPrima = New System.Windows.Forms.DataGrid()
        Me.TxtMoneda5 = New TxtMoneda.TxtMoneda(Me.components)
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.SuspendLayout()
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(12, 12)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(120, 22)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Label4"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(142, 12)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(120, 22)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "Label7"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(272, 12)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(120, 22)
        Me.Label11.TabIndex = 2
        Me.Label11.Text = "Label11"
        '
        'Volcar2
        '
        Me.Volcar2.Location = New System.Drawing.Point(402, 12)
        Me.Volcar2.Name = "Volcar2"
        Me.Volcar2.Size = New System.Drawing.Size(120, 22)
        Me.Volcar2.TabIndex = 3
        '
        'Volcar1
        '
        Me.Volcar1.Location = New System.Drawing.Point(532, 12)
        Me.Volcar1.Name = "Volcar1"
        Me.Volcar1.Size = New System.Drawing.Size(120, 22)
        Me.Volcar1.TabIndex = 4
        '
        'Borrar2
        '
        Me.Borrar2.Location = New System.Drawing.Point(662, 12)
        Me.Borrar2.Name = "Borrar2"
        Me.Borrar2.Size = New System.Drawing.Size(120, 22)
        Me.Borrar2.TabIndex = 5
        '
        'Borrar1
        '
        Me.Borrar1.Location = New System.Drawing.Point(12, 40)
        Me.Borrar1.Name = "Borrar1"
        Me.Borrar1.Size = New System.Drawing.Size(120, 22)
        Me.Borrar1.TabIndex = 6
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(142, 40)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(120, 22)
        Me.TextBox11.TabIndex = 7
        '
        'TextBox12
        '
        Me.TextBox12.Location = New System.Drawing.Point(272, 40)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(120, 22)
        Me.TextBox12.TabIndex = 8
        '
        'TxtMoneda6
        '
        Me.TxtMoneda6.Location = New System.Drawing.Point(402, 40)
        Me.TxtMoneda6.Name = "TxtMoneda6"
        Me.TxtMoneda6.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda6.TabIndex = 9
        '
        'TextBox13
        '
        Me.TextBox13.Location = New System.Drawing.Point(532, 40)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(120, 22)
        Me.TextBox13.TabIndex = 10
        '
        'TxtMoneda7
        '
        Me.TxtMoneda7.Location = New System.Drawing.Point(662, 40)
        Me.TxtMoneda7.Name = "TxtMoneda7"
        Me.TxtMoneda7.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda7.TabIndex = 11
        '
        'TextBox14
        '
        Me.TextBox14.Location = New System.Drawing.Point(12, 68)
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(120, 22)
        Me.TextBox14.TabIndex = 12
        '
        'TxtMoneda8
        '
        Me.TxtMoneda8.Location = New System.Drawing.Point(142, 68)
        Me.TxtMoneda8.Name = "TxtMoneda8"
        Me.TxtMoneda8.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda8.TabIndex = 13
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Location = New System.Drawing.Point(272, 68)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(120, 22)
        Me.LinkLabel1.TabIndex = 14
        Me.LinkLabel1.Text = "LinkLabel1"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(402, 68)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(120, 22)
        Me.Button1.TabIndex = 15
        Me.Button1.Text = "Button1"
        '
        'calculo
        '
        Me.calculo.Location = New System.Drawing.Point(532, 68)
        Me.calculo.Name = "calculo"
        Me.calculo.Size = New System.Drawing.Size(120, 22)
        Me.calculo.TabIndex = 16
        Me.calculo.Text = "calculo"
        '
        'cmdConsulta
        '
        Me.cmdConsulta.Location = New System.Drawing.Point(662, 68)
        Me.cmdConsulta.Name = "cmdConsulta"
        Me.cmdConsulta.Size = New System.Drawing.Size(120, 22)
        Me.cmdConsulta.TabIndex = 17
        Me.cmdConsulta.Text = "cmdConsulta"
        '
        'cmdNuevo
        '
        Me.cmdNuevo.Location = New System.Drawing.Point(12, 96)
        Me.cmdNuevo.Name = "cmdNuevo"
        Me.cmdNuevo.Size = New System.Drawing.Size(120, 22)
        Me.cmdNuevo.TabIndex = 18
        Me.cmdNuevo.Text = "cmdNuevo"
        '
        'cmdGrabar
        '
        Me.cmdGrabar.Location = New System.Drawing.Point(142, 96)
        Me.cmdGrabar.Name = "cmdGrabar"
        Me.cmdGrabar.Size = New System.Drawing.Size(120, 22)
        Me.cmdGrabar.TabIndex = 19
        Me.cmdGrabar.Text = "cmdGrabar"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(272, 96)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(120, 22)
        Me.TextBox1.TabIndex = 20
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(402, 96)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(120, 22)
        Me.TextBox2.TabIndex = 21
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(532, 96)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(120, 22)
        Me.TextBox3.TabIndex = 22
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(662, 96)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 22)
        Me.Label2.TabIndex = 23
        Me.Label2.Text = "Label2"
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(12, 124)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(120, 22)
        Me.TextBox4.TabIndex = 24
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(142, 124)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(120, 22)
        Me.TextBox5.TabIndex = 25
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(272, 124)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(120, 22)
        Me.TextBox6.TabIndex = 26
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(402, 124)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(120, 22)
        Me.TextBox7.TabIndex = 27
        '
        'TxtMoneda1
        '
        Me.TxtMoneda1.Location = New System.Drawing.Point(532, 124)
        Me.TxtMoneda1.Name = "TxtMoneda1"
        Me.TxtMoneda1.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda1.TabIndex = 28
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(662, 124)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(120, 22)
        Me.TextBox8.TabIndex = 29
        '
        'TxtMoneda2
        '
        Me.TxtMoneda2.Location = New System.Drawing.Point(12, 152)
        Me.TxtMoneda2.Name = "TxtMoneda2"
        Me.TxtMoneda2.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda2.TabIndex = 30
        '
        'TxtMoneda4
        '
        Me.TxtMoneda4.Location = New System.Drawing.Point(142, 152)
        Me.TxtMoneda4.Name = "TxtMoneda4"
        Me.TxtMoneda4.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda4.TabIndex = 31
        '
        'TxtMoneda3
        '
        Me.TxtMoneda3.Location = New System.Drawing.Point(272, 152)
        Me.TxtMoneda3.Name = "TxtMoneda3"
        Me.TxtMoneda3.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda3.TabIndex = 32
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(402, 152)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(120, 22)
        Me.TextBox10.TabIndex = 33
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(532, 152)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(120, 22)
        Me.TextBox9.TabIndex = 34
        '
        'TxtMoneda5
        '
        Me.TxtMoneda5.Location = New System.Drawing.Point(662, 152)
        Me.TxtMoneda5.Name = "TxtMoneda5"
        Me.TxtMoneda5.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda5.TabIndex = 35
        '
        'dgProductos
        '
        Me.dgProductos.Location = New System.Drawing.Point(12, 186)
        Me.dgProductos.Name = "dgProductos"
        Me.dgProductos.Size = New System.Drawing.Size(770, 160)
        Me.dgProductos.TabIndex = 36
        '
        'dgMateriaPrima
        '
        Me.dgMateriaPrima.Location = New System.Drawing.Point(12, 352)
        Me.dgMateriaPrima.Name = "dgMateriaPrima"
        Me.dgMateriaPrima.Size = New System.Drawing.Size(770, 160)
        Me.dgMateriaPrima.TabIndex = 37
        '
        'ordenproduccion
        '
        Me.ClientSize = New System.Drawing.Size(792, 524)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Volcar2)
        Me.Controls.Add(Me.Volcar1)
        Me.Controls.Add(Me.Borrar2)
        Me.Controls.Add(Me.Borrar1)
        Me.Controls.Add(Me.TextBox11)
        Me.Controls.Add(Me.TextBox12)
        Me.Controls.Add(Me.TxtMoneda6)
        Me.Controls.Add(Me.TextBox13)
        Me.Controls.Add(Me.TxtMoneda7)
        Me.Controls.Add(Me.TextBox14)
        Me.Controls.Add(Me.TxtMoneda8)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.calculo)
        Me.Controls.Add(Me.cmdConsulta)
        Me.Controls.Add(Me.cmdNuevo)
        Me.Controls.Add(Me.cmdGrabar)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.TextBox7)
        Me.Controls.Add(Me.TxtMoneda1)
        Me.Controls.Add(Me.TextBox8)
        Me.Controls.Add(Me.TxtMoneda2)
        Me.Controls.Add(Me.TxtMoneda4)
        Me.Controls.Add(Me.TxtMoneda3)
        Me.Controls.Add(Me.TextBox10)
        Me.Controls.Add(Me.TextBox9)
        Me.Controls.Add(Me.TxtMoneda5)
        Me.Controls.Add(Me.dgProductos)
        Me.Controls.Add(Me.dgMateriaPrima)
        Me.Name = "OrdenProduccion"
        Me.Text = "OrdenProduccion"
        Me.ResumeLayout(False)
    End Sub
End Class
End Namespace
