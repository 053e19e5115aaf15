Namespace Stock
Partial Class ResumenMovimientos
    Inherits System.Windows.Forms.Form

#Region "Código generado por el Diseñador Windows Forms "
    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

	'Requerido por el Diseñador de Windows Forms
	Private components As System.ComponentModel.IContainer

	'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
	'Puede modificarse utilizando el Diseñador de Windows Forms. 
	'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.cmdLimpiar = New System.Windows.Forms.Button
		Me.Label30 = New System.Windows.Forms.Label
		Me.TextBox1 = New System.Windows.Forms.TextBox
		Me.TextBox2 = New System.Windows.Forms.TextBox
		Me.Label18 = New System.Windows.Forms.Label
		Me.Tool = New System.Windows.Forms.ToolTip(Me.components)
		Me.TopLeftColor = New LaMarvin.Windows.Forms.ColorPicker
		Me.Label1 = New System.Windows.Forms.Label
		Me.BottomRightColor = New LaMarvin.Windows.Forms.ColorPicker
		Me.Label8 = New System.Windows.Forms.Label
		Me.cmdMostrar = New System.Windows.Forms.Button
		Me.Fecha2 = New Fecha.Fecha
		Me.Fecha1 = New Fecha.Fecha
		Me.Label6 = New System.Windows.Forms.Label
		Me.Label11 = New System.Windows.Forms.Label
		Me.TxtMoneda1 = New TxtMoneda.TxtMoneda(Me.components)
		Me.TextBox19 = New System.Windows.Forms.TextBox
		Me.Label38 = New System.Windows.Forms.Label
		Me.Label39 = New System.Windows.Forms.Label
		Me.Label12 = New System.Windows.Forms.Label
		Me.SuspendLayout()
		'
		'cmdLimpiar
		'
		Me.cmdLimpiar.Anchor = (CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles))
		Me.cmdLimpiar.BackColor = System.Drawing.Color.Transparent
		Me.cmdLimpiar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdLimpiar.ForeColor = System.Drawing.Color.SteelBlue
		Me.cmdLimpiar.Location = New System.Drawing.Point(585, 48)
		Me.cmdLimpiar.Name = "cmdLimpiar"
		Me.cmdLimpiar.Size = New System.Drawing.Size(96, 23)
		Me.cmdLimpiar.TabIndex = 1
		Me.cmdLimpiar.Text = "&Limpiar"
		'
		'Label30
		'
		Me.Label30.BackColor = System.Drawing.Color.Transparent
		Me.Label30.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.Label30.Location = New System.Drawing.Point(256, 120)
		Me.Label30.Name = "Label30"
		Me.Label30.Size = New System.Drawing.Size(496, 20)
		Me.Label30.TabIndex = 22
		Me.Label30.Text = "Label30"
		Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.Label30.Visible = False
		'
		'TextBox1
		'
		Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TextBox1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.TextBox1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TextBox1.Location = New System.Drawing.Point(168, 96)
		Me.TextBox1.MaxLength = 10
		Me.TextBox1.Name = "TextBox1"
		Me.TextBox1.Size = New System.Drawing.Size(70, 20)
		Me.TextBox1.TabIndex = 7
		Me.TextBox1.Text = "TEXTBOX1"
		Me.TextBox1.Visible = False
		'
		'TextBox2
		'
		Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TextBox2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.TextBox2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TextBox2.Location = New System.Drawing.Point(168, 120)
		Me.TextBox2.MaxLength = 10
		Me.TextBox2.Name = "TextBox2"
		Me.TextBox2.Size = New System.Drawing.Size(70, 20)
		Me.TextBox2.TabIndex = 8
		Me.TextBox2.Text = "TEXTBOX2"
		Me.TextBox2.Visible = False
		'
		'Label18
		'
		Me.Label18.BackColor = System.Drawing.Color.Transparent
		Me.Label18.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.Label18.Location = New System.Drawing.Point(256, 96)
		Me.Label18.Name = "Label18"
		Me.Label18.Size = New System.Drawing.Size(496, 20)
		Me.Label18.TabIndex = 27
		Me.Label18.Text = "Label18"
		Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.Label18.Visible = False
		'
		'TopLeftColor
		'
		Me.TopLeftColor.Color = System.Drawing.SystemColors.Control
		Me.TopLeftColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
		Me.TopLeftColor.ForeColor = System.Drawing.Color.Cyan
		Me.TopLeftColor.Location = New System.Drawing.Point(0, 0)
		Me.TopLeftColor.Name = "TopLeftColor"
		Me.TopLeftColor.Size = New System.Drawing.Size(12, 13)
		Me.TopLeftColor.TabIndex = 6
		Me.TopLeftColor.Text = "ColorPicker1"
		Me.TopLeftColor.TextDisplayed = False
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.Label1.Location = New System.Drawing.Point(0, 96)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(160, 20)
		Me.Label1.TabIndex = 16
		Me.Label1.Text = "Label1"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.Label1.Visible = False
		'
		'BottomRightColor
		'
		Me.BottomRightColor.Anchor = (CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles))
		Me.BottomRightColor.Color = System.Drawing.SystemColors.Control
		Me.BottomRightColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
		Me.BottomRightColor.Location = New System.Drawing.Point(685, 278)
		Me.BottomRightColor.Name = "BottomRightColor"
		Me.BottomRightColor.Size = New System.Drawing.Size(12, 12)
		Me.BottomRightColor.TabIndex = 5
		Me.BottomRightColor.Text = "ColorPicker1"
		Me.BottomRightColor.TextDisplayed = False
		'
		'Label8
		'
		Me.Label8.BackColor = System.Drawing.Color.Transparent
		Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.Label8.Location = New System.Drawing.Point(0, 48)
		Me.Label8.Name = "Label8"
		Me.Label8.Size = New System.Drawing.Size(160, 20)
		Me.Label8.TabIndex = 19
		Me.Label8.Text = "Label8"
		Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'cmdMostrar
		'
		Me.cmdMostrar.Anchor = (CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles))
		Me.cmdMostrar.BackColor = System.Drawing.Color.Transparent
		Me.cmdMostrar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdMostrar.ForeColor = System.Drawing.Color.SteelBlue
		Me.cmdMostrar.Location = New System.Drawing.Point(585, 24)
		Me.cmdMostrar.Name = "cmdMostrar"
		Me.cmdMostrar.Size = New System.Drawing.Size(96, 23)
		Me.cmdMostrar.TabIndex = 0
		Me.cmdMostrar.Text = "&Mostrar"
		'
		'Fecha2
		'
		Me.Fecha2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Fecha2.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.Fecha2.Location = New System.Drawing.Point(168, 72)
		Me.Fecha2.MaxLength = 10
		Me.Fecha2.Name = "Fecha2"
		Me.Fecha2.TabIndex = 16
		Me.Fecha2.Text = "Fecha2"
		'
		'Fecha1
		'
		Me.Fecha1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Fecha1.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
		Me.Fecha1.Location = New System.Drawing.Point(168, 48)
		Me.Fecha1.MaxLength = 10
		Me.Fecha1.Name = "Fecha1"
		Me.Fecha1.TabIndex = 15
		Me.Fecha1.Text = "Fecha1"
		'
		'Label6
		'
		Me.Label6.BackColor = System.Drawing.Color.Transparent
		Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.Label6.Location = New System.Drawing.Point(0, 120)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(160, 20)
		Me.Label6.TabIndex = 270
		Me.Label6.Text = "Label6"
		Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.Label6.Visible = False
		'
		'Label11
		'
		Me.Label11.BackColor = System.Drawing.Color.Transparent
		Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label11.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.Label11.Location = New System.Drawing.Point(0, 72)
		Me.Label11.Name = "Label11"
		Me.Label11.Size = New System.Drawing.Size(160, 20)
		Me.Label11.TabIndex = 273
		Me.Label11.Text = "Label11"
		Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'TxtMoneda1
		'
		Me.TxtMoneda1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TxtMoneda1.Location = New System.Drawing.Point(168, 168)
		Me.TxtMoneda1.MaxLength = 10
		Me.TxtMoneda1.Name = "TxtMoneda1"
		Me.TxtMoneda1.TabIndex = 18
		Me.TxtMoneda1.Text = "TxtMoneda1"
		Me.TxtMoneda1.TxtMonedaBase = "0"
		Me.TxtMoneda1.TxtMonedaDecimales = Nothing
		Me.TxtMoneda1.Visible = False
		'
		'TextBox19
		'
		Me.TextBox19.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TextBox19.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.TextBox19.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TextBox19.Location = New System.Drawing.Point(168, 144)
		Me.TextBox19.MaxLength = 5
		Me.TextBox19.Name = "TextBox19"
		Me.TextBox19.Size = New System.Drawing.Size(70, 20)
		Me.TextBox19.TabIndex = 17
		Me.TextBox19.Text = "TEXTBOX19"
		Me.TextBox19.Visible = False
		'
		'Label38
		'
		Me.Label38.BackColor = System.Drawing.Color.Transparent
		Me.Label38.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label38.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.Label38.Location = New System.Drawing.Point(0, 144)
		Me.Label38.Name = "Label38"
		Me.Label38.Size = New System.Drawing.Size(160, 20)
		Me.Label38.TabIndex = 299
		Me.Label38.Text = "Label38"
		Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.Label38.Visible = False
		'
		'Label39
		'
		Me.Label39.BackColor = System.Drawing.Color.Transparent
		Me.Label39.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label39.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.Label39.Location = New System.Drawing.Point(0, 168)
		Me.Label39.Name = "Label39"
		Me.Label39.Size = New System.Drawing.Size(160, 20)
		Me.Label39.TabIndex = 300
		Me.Label39.Text = "Label39"
		Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.Label39.Visible = False
		'
		'Label12
		'
		Me.Label12.BackColor = System.Drawing.Color.Transparent
		Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label12.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.Label12.Location = New System.Drawing.Point(256, 144)
		Me.Label12.Name = "Label12"
		Me.Label12.Size = New System.Drawing.Size(432, 20)
		Me.Label12.TabIndex = 301
		Me.Label12.Text = "Label12"
		Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.Label12.Visible = False
		'
		'ResumenMovimientos
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(696, 289)
		Me.Controls.Add(Me.TxtMoneda1)
		Me.Controls.Add(Me.TextBox19)
		Me.Controls.Add(Me.Fecha2)
		Me.Controls.Add(Me.Fecha1)
		Me.Controls.Add(Me.TextBox1)
		Me.Controls.Add(Me.TextBox2)
		Me.Controls.Add(Me.Label38)
		Me.Controls.Add(Me.Label39)
		Me.Controls.Add(Me.Label12)
		Me.Controls.Add(Me.Label11)
		Me.Controls.Add(Me.Label6)
		Me.Controls.Add(Me.cmdLimpiar)
		Me.Controls.Add(Me.cmdMostrar)
		Me.Controls.Add(Me.TopLeftColor)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.BottomRightColor)
		Me.Controls.Add(Me.Label8)
		Me.Controls.Add(Me.Label30)
		Me.Controls.Add(Me.Label18)
		Me.KeyPreview = True
		Me.Name = "ResumenMovimientos"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Resumen de Movimientos por Clientes"
		Me.ResumeLayout(False)

	End Sub

	Friend WithEvents cmdLimpiar As System.Windows.Forms.Button
	Friend WithEvents Label30 As System.Windows.Forms.Label
	Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
	Friend WithEvents Label18 As System.Windows.Forms.Label
	Friend WithEvents Tool As System.Windows.Forms.ToolTip
	Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
	Friend WithEvents Label8 As System.Windows.Forms.Label
	Friend WithEvents cmdMostrar As System.Windows.Forms.Button
	Friend WithEvents Fecha2 As Fecha.Fecha
	Friend WithEvents Fecha1 As Fecha.Fecha
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
	Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
	Friend WithEvents Label38 As System.Windows.Forms.Label
	Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
#End Region 
End Class
End Namespace
