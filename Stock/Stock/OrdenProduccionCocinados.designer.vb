Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OrdenProduccionCocinados
    Inherits System.Windows.Forms.Form

    Friend WithEvents cmdUltimo As System.Windows.Forms.Button
    Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
    Friend WithEvents cmdAnterior As System.Windows.Forms.Button
    Friend WithEvents Borrar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Volcar1 As System.Windows.Forms.PictureBox
    Friend WithEvents Volcar2 As System.Windows.Forms.PictureBox
    Friend WithEvents Borrar2 As System.Windows.Forms.PictureBox
    Friend WithEvents cmdEditFotmula As System.Windows.Forms.Button
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda10 As TxtMoneda.TxtMoneda
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents cmdImprimir As System.Windows.Forms.Button
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents dgProductos As System.Windows.Forms.DataGrid

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxtMoneda1 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TxtMoneda4 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda3 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.dgMateriaPrima = New System.Windows.Forms.DataGrid()
        Me.TxtMoneda5 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda6 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda7 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Fecha1 = New Fecha.Fecha()
        Me.WinPopup1 = New WinPopup.WinPopup()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TextBox14 = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.cmdGrabar = New System.Windows.Forms.Button()
        Me.TxtMoneda9 = New TxtMoneda.TxtMoneda(Me.components)
        Me.cmdUltimo = New System.Windows.Forms.Button()
        Me.cmdSiguiente = New System.Windows.Forms.Button()
        Me.cmdAnterior = New System.Windows.Forms.Button()
        Me.Borrar1 = New System.Windows.Forms.PictureBox()
        Me.Volcar1 = New System.Windows.Forms.PictureBox()
        Me.Volcar2 = New System.Windows.Forms.PictureBox()
        Me.Borrar2 = New System.Windows.Forms.PictureBox()
        Me.cmdEditFotmula = New System.Windows.Forms.Button()
        Me.TextBox15 = New System.Windows.Forms.TextBox()
        Me.TxtMoneda10 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label23 = New System.Windows.Forms.Label()
        Me.cmdImprimir = New System.Windows.Forms.Button()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.TxtMoneda2 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmdNuevo = New System.Windows.Forms.Button()
        Me.dgProductos = New System.Windows.Forms.DataGrid()
        Me.SuspendLayout()
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(12, 12)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(120, 22)
        Me.TextBox2.TabIndex = 0
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(142, 12)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(120, 22)
        Me.TextBox5.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(272, 12)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(120, 22)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "Label7"
        '
        'TxtMoneda1
        '
        Me.TxtMoneda1.Location = New System.Drawing.Point(402, 12)
        Me.TxtMoneda1.Name = "TxtMoneda1"
        Me.TxtMoneda1.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda1.TabIndex = 3
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(532, 12)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(120, 22)
        Me.TextBox8.TabIndex = 4
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(662, 12)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(120, 22)
        Me.Label11.TabIndex = 5
        Me.Label11.Text = "Label11"
        '
        'TxtMoneda4
        '
        Me.TxtMoneda4.Location = New System.Drawing.Point(12, 40)
        Me.TxtMoneda4.Name = "TxtMoneda4"
        Me.TxtMoneda4.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda4.TabIndex = 6
        '
        'TxtMoneda3
        '
        Me.TxtMoneda3.Location = New System.Drawing.Point(142, 40)
        Me.TxtMoneda3.Name = "TxtMoneda3"
        Me.TxtMoneda3.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda3.TabIndex = 7
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(272, 40)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(120, 22)
        Me.TextBox10.TabIndex = 8
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(402, 40)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(120, 22)
        Me.TextBox9.TabIndex = 9
        '
        'TxtMoneda5
        '
        Me.TxtMoneda5.Location = New System.Drawing.Point(532, 40)
        Me.TxtMoneda5.Name = "TxtMoneda5"
        Me.TxtMoneda5.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda5.TabIndex = 10
        '
        'TxtMoneda6
        '
        Me.TxtMoneda6.Location = New System.Drawing.Point(662, 40)
        Me.TxtMoneda6.Name = "TxtMoneda6"
        Me.TxtMoneda6.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda6.TabIndex = 11
        '
        'TxtMoneda7
        '
        Me.TxtMoneda7.Location = New System.Drawing.Point(12, 68)
        Me.TxtMoneda7.Name = "TxtMoneda7"
        Me.TxtMoneda7.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda7.TabIndex = 12
        '
        'Fecha1
        '
        Me.Fecha1.Location = New System.Drawing.Point(142, 68)
        Me.Fecha1.Name = "Fecha1"
        Me.Fecha1.Size = New System.Drawing.Size(120, 22)
        Me.Fecha1.TabIndex = 13
        '
        'WinPopup1
        '
        Me.WinPopup1.Location = New System.Drawing.Point(272, 68)
        Me.WinPopup1.Name = "WinPopup1"
        Me.WinPopup1.Size = New System.Drawing.Size(120, 22)
        Me.WinPopup1.TabIndex = 14
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(402, 68)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(120, 22)
        Me.TextBox6.TabIndex = 15
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(532, 68)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(120, 22)
        Me.Label15.TabIndex = 16
        Me.Label15.Text = "Label15"
        '
        'TextBox14
        '
        Me.TextBox14.Location = New System.Drawing.Point(662, 68)
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(120, 22)
        Me.TextBox14.TabIndex = 17
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(12, 96)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(120, 22)
        Me.Label20.TabIndex = 18
        Me.Label20.Text = "Label20"
        '
        'cmdGrabar
        '
        Me.cmdGrabar.Location = New System.Drawing.Point(142, 96)
        Me.cmdGrabar.Name = "cmdGrabar"
        Me.cmdGrabar.Size = New System.Drawing.Size(120, 22)
        Me.cmdGrabar.TabIndex = 19
        Me.cmdGrabar.Text = "cmdGrabar"
        '
        'TxtMoneda9
        '
        Me.TxtMoneda9.Location = New System.Drawing.Point(272, 96)
        Me.TxtMoneda9.Name = "TxtMoneda9"
        Me.TxtMoneda9.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda9.TabIndex = 20
        '
        'cmdUltimo
        '
        Me.cmdUltimo.Location = New System.Drawing.Point(402, 96)
        Me.cmdUltimo.Name = "cmdUltimo"
        Me.cmdUltimo.Size = New System.Drawing.Size(120, 22)
        Me.cmdUltimo.TabIndex = 21
        Me.cmdUltimo.Text = "cmdUltimo"
        '
        'cmdSiguiente
        '
        Me.cmdSiguiente.Location = New System.Drawing.Point(532, 96)
        Me.cmdSiguiente.Name = "cmdSiguiente"
        Me.cmdSiguiente.Size = New System.Drawing.Size(120, 22)
        Me.cmdSiguiente.TabIndex = 22
        Me.cmdSiguiente.Text = "cmdSiguiente"
        '
        'cmdAnterior
        '
        Me.cmdAnterior.Location = New System.Drawing.Point(662, 96)
        Me.cmdAnterior.Name = "cmdAnterior"
        Me.cmdAnterior.Size = New System.Drawing.Size(120, 22)
        Me.cmdAnterior.TabIndex = 23
        Me.cmdAnterior.Text = "cmdAnterior"
        '
        'Borrar1
        '
        Me.Borrar1.Location = New System.Drawing.Point(12, 124)
        Me.Borrar1.Name = "Borrar1"
        Me.Borrar1.Size = New System.Drawing.Size(120, 22)
        Me.Borrar1.TabIndex = 24
        '
        'Volcar1
        '
        Me.Volcar1.Location = New System.Drawing.Point(142, 124)
        Me.Volcar1.Name = "Volcar1"
        Me.Volcar1.Size = New System.Drawing.Size(120, 22)
        Me.Volcar1.TabIndex = 25
        '
        'Volcar2
        '
        Me.Volcar2.Location = New System.Drawing.Point(142, 124)
        Me.Volcar2.Name = "Volcar2"
        Me.Volcar2.Size = New System.Drawing.Size(120, 22)
        Me.Volcar2.TabIndex = 26
        '
        'Borrar2
        '
        Me.Borrar2.Location = New System.Drawing.Point(12, 124)
        Me.Borrar2.Name = "Borrar2"
        Me.Borrar2.Size = New System.Drawing.Size(120, 22)
        Me.Borrar2.TabIndex = 27
        '
        'cmdEditFotmula
        '
        Me.cmdEditFotmula.Location = New System.Drawing.Point(532, 124)
        Me.cmdEditFotmula.Name = "cmdEditFotmula"
        Me.cmdEditFotmula.Size = New System.Drawing.Size(120, 22)
        Me.cmdEditFotmula.TabIndex = 28
        Me.cmdEditFotmula.Text = "cmdEditFotmula"
        '
        'TextBox15
        '
        Me.TextBox15.Location = New System.Drawing.Point(662, 124)
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New System.Drawing.Size(120, 22)
        Me.TextBox15.TabIndex = 29
        '
        'TxtMoneda10
        '
        Me.TxtMoneda10.Location = New System.Drawing.Point(12, 152)
        Me.TxtMoneda10.Name = "TxtMoneda10"
        Me.TxtMoneda10.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda10.TabIndex = 30
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(142, 152)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(120, 22)
        Me.Label23.TabIndex = 31
        Me.Label23.Text = "Label23"
        '
        'cmdImprimir
        '
        Me.cmdImprimir.Location = New System.Drawing.Point(272, 152)
        Me.cmdImprimir.Name = "cmdImprimir"
        Me.cmdImprimir.Size = New System.Drawing.Size(120, 22)
        Me.cmdImprimir.TabIndex = 32
        Me.cmdImprimir.Text = "cmdImprimir"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(402, 152)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(120, 22)
        Me.TextBox3.TabIndex = 33
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(532, 152)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(120, 22)
        Me.TextBox4.TabIndex = 34
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(662, 152)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(120, 22)
        Me.TextBox7.TabIndex = 35
        '
        'TxtMoneda2
        '
        Me.TxtMoneda2.Location = New System.Drawing.Point(12, 180)
        Me.TxtMoneda2.Name = "TxtMoneda2"
        Me.TxtMoneda2.Size = New System.Drawing.Size(120, 22)
        Me.TxtMoneda2.TabIndex = 36
        '
        'dgMateriaPrima
        '
        Me.dgMateriaPrima.Location = New System.Drawing.Point(12, 214)
        Me.dgMateriaPrima.Name = "dgMateriaPrima"
        Me.dgMateriaPrima.Size = New System.Drawing.Size(770, 160)
        Me.dgMateriaPrima.TabIndex = 37
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 124)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 22)
        Me.Label2.TabIndex = 38
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(142, 124)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(120, 22)
        Me.Label4.TabIndex = 39
        '
        'cmdNuevo
        '
        Me.cmdNuevo.Location = New System.Drawing.Point(272, 124)
        Me.cmdNuevo.Name = "cmdNuevo"
        Me.cmdNuevo.Size = New System.Drawing.Size(120, 22)
        Me.cmdNuevo.TabIndex = 40
        Me.cmdNuevo.Text = "cmdNuevo"
        '
        'dgProductos
        '
        Me.dgProductos.Location = New System.Drawing.Point(12, 152)
        Me.dgProductos.Name = "dgProductos"
        Me.dgProductos.Size = New System.Drawing.Size(770, 58)
        Me.dgProductos.TabIndex = 41
        '
        'ordenproduccioncocinados
        '
        Me.ClientSize = New System.Drawing.Size(792, 386)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cmdNuevo)
        Me.Controls.Add(Me.dgProductos)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.TxtMoneda1)
        Me.Controls.Add(Me.TextBox8)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.TxtMoneda4)
        Me.Controls.Add(Me.TxtMoneda3)
        Me.Controls.Add(Me.TextBox10)
        Me.Controls.Add(Me.TextBox9)
        Me.Controls.Add(Me.TxtMoneda5)
        Me.Controls.Add(Me.TxtMoneda6)
        Me.Controls.Add(Me.TxtMoneda7)
        Me.Controls.Add(Me.Fecha1)
        Me.Controls.Add(Me.WinPopup1)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.TextBox14)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.cmdGrabar)
        Me.Controls.Add(Me.TxtMoneda9)
        Me.Controls.Add(Me.cmdUltimo)
        Me.Controls.Add(Me.cmdSiguiente)
        Me.Controls.Add(Me.cmdAnterior)
        Me.Controls.Add(Me.Borrar1)
        Me.Controls.Add(Me.Volcar1)
        Me.Controls.Add(Me.Volcar2)
        Me.Controls.Add(Me.Borrar2)
        Me.Controls.Add(Me.cmdEditFotmula)
        Me.Controls.Add(Me.TextBox15)
        Me.Controls.Add(Me.TxtMoneda10)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.cmdImprimir)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.TextBox7)
        Me.Controls.Add(Me.TxtMoneda2)
        Me.Controls.Add(Me.dgMateriaPrima)
        Me.Name = "OrdenProduccionCocinados"
        Me.Text = "OrdenProduccionCocinados"
        Me.ResumeLayout(False)
    End Sub
End Class
End Namespace
