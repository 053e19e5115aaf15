Namespace stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class GeneracionProductos
	Inherits System.Windows.Forms.Form

	'Form reemplaza a Dispose para limpiar la lista de componentes.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub
	Private components As System.ComponentModel.IContainer
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
	Friend WithEvents cmdCancelar As System.Windows.Forms.Button
	Friend WithEvents cmdNuevo As System.Windows.Forms.Button
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Label11 As System.Windows.Forms.Label
	Friend WithEvents Label9 As System.Windows.Forms.Label
	Friend WithEvents Label8 As System.Windows.Forms.Label
	Friend WithEvents Linea1 As System.Windows.Forms.Label
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents Label10 As System.Windows.Forms.Label
	Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
	Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
	Friend WithEvents Tool As System.Windows.Forms.ToolTip
	Friend WithEvents WinPopup1 As WinPopup.WinPopup
	Friend WithEvents dGdetalle As System.Windows.Forms.DataGrid
	Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents CheckedListBox1 As System.Windows.Forms.CheckedListBox
    Friend WithEvents cmdGenerar As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents DataGrid1 As System.Windows.Forms.DataGrid
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents Label7 As System.Windows.Forms.Label
	Friend WithEvents Label12 As System.Windows.Forms.Label
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.TextBox1 = New System.Windows.Forms.TextBox()
		Me.cmdCancelar = New System.Windows.Forms.Button()
		Me.cmdNuevo = New System.Windows.Forms.Button()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Label11 = New System.Windows.Forms.Label()
		Me.Label9 = New System.Windows.Forms.Label()
		Me.Label8 = New System.Windows.Forms.Label()
		Me.Linea1 = New System.Windows.Forms.Label()
		Me.dGdetalle = New System.Windows.Forms.DataGrid()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Label10 = New System.Windows.Forms.Label()
		Me.TopLeftColor = New LaMarvin.Windows.Forms.ColorPicker()
		Me.BottomRightColor = New LaMarvin.Windows.Forms.ColorPicker()
		Me.Tool = New System.Windows.Forms.ToolTip(Me.components)
		Me.WinPopup1 = New WinPopup.WinPopup()
		Me.TextBox2 = New System.Windows.Forms.TextBox()
		Me.CheckedListBox1 = New System.Windows.Forms.CheckedListBox()
		Me.cmdGenerar = New System.Windows.Forms.Button()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.DataGrid1 = New System.Windows.Forms.DataGrid()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.Label7 = New System.Windows.Forms.Label()
		Me.Label12 = New System.Windows.Forms.Label()
		CType(Me.dGdetalle, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Location = New System.Drawing.Point(16, 24)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(96, 40)
		Me.Label1.TabIndex = 1
		Me.Label1.Text = "Label1"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'TextBox1
		'
		Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TextBox1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.TextBox1.Location = New System.Drawing.Point(120, 24)
		Me.TextBox1.MaxLength = 25
		Me.TextBox1.Name = "TextBox1"
		Me.TextBox1.Size = New System.Drawing.Size(160, 20)
		Me.TextBox1.TabIndex = 2
		Me.TextBox1.Text = "TEXTBOX1"
		'
		'cmdCancelar
		'
		Me.cmdCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdCancelar.BackColor = System.Drawing.Color.Transparent
		Me.cmdCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.cmdCancelar.ForeColor = System.Drawing.Color.SteelBlue
		Me.cmdCancelar.Location = New System.Drawing.Point(663, 46)
		Me.cmdCancelar.Name = "cmdCancelar"
		Me.cmdCancelar.Size = New System.Drawing.Size(96, 23)
		Me.cmdCancelar.TabIndex = 18
		Me.cmdCancelar.Text = "Cancelar"
		'
		'cmdNuevo
		'
		Me.cmdNuevo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdNuevo.BackColor = System.Drawing.Color.Transparent
		Me.cmdNuevo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.cmdNuevo.ForeColor = System.Drawing.Color.SteelBlue
		Me.cmdNuevo.Location = New System.Drawing.Point(663, 24)
		Me.cmdNuevo.Name = "cmdNuevo"
		Me.cmdNuevo.Size = New System.Drawing.Size(96, 23)
		Me.cmdNuevo.TabIndex = 15
		Me.cmdNuevo.Text = "&Nuevo"
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Location = New System.Drawing.Point(288, 24)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(272, 40)
		Me.Label2.TabIndex = 25
		Me.Label2.Text = "Label2"
		'
		'Label11
		'
		Me.Label11.BackColor = System.Drawing.Color.DimGray
		Me.Label11.Location = New System.Drawing.Point(16, 104)
		Me.Label11.Name = "Label11"
		Me.Label11.Size = New System.Drawing.Size(552, 3)
		Me.Label11.TabIndex = 406
		'
		'Label9
		'
		Me.Label9.BackColor = System.Drawing.Color.DimGray
		Me.Label9.Location = New System.Drawing.Point(16, 472)
		Me.Label9.Name = "Label9"
		Me.Label9.Size = New System.Drawing.Size(552, 3)
		Me.Label9.TabIndex = 405
		'
		'Label8
		'
		Me.Label8.BackColor = System.Drawing.Color.DimGray
		Me.Label8.Location = New System.Drawing.Point(568, 104)
		Me.Label8.Name = "Label8"
		Me.Label8.Size = New System.Drawing.Size(3, 368)
		Me.Label8.TabIndex = 404
		'
		'Linea1
		'
		Me.Linea1.BackColor = System.Drawing.Color.DimGray
		Me.Linea1.Location = New System.Drawing.Point(16, 104)
		Me.Linea1.Name = "Linea1"
		Me.Linea1.Size = New System.Drawing.Size(3, 368)
		Me.Linea1.TabIndex = 403
		'
		'dGdetalle
		'
		Me.dGdetalle.BackgroundColor = System.Drawing.Color.LightGray
		Me.dGdetalle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.dGdetalle.CaptionBackColor = System.Drawing.Color.LightSteelBlue
		Me.dGdetalle.CaptionForeColor = System.Drawing.Color.MidnightBlue
		Me.dGdetalle.CaptionText = "PRECIOS DE VENTA"
		Me.dGdetalle.DataMember = ""
		Me.dGdetalle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.dGdetalle.ForeColor = System.Drawing.Color.MidnightBlue
		Me.dGdetalle.HeaderBackColor = System.Drawing.Color.MidnightBlue
		Me.dGdetalle.HeaderForeColor = System.Drawing.SystemColors.ControlText
		Me.dGdetalle.Location = New System.Drawing.Point(24, 144)
		Me.dGdetalle.Name = "dGdetalle"
		Me.dGdetalle.Size = New System.Drawing.Size(536, 96)
		Me.dGdetalle.TabIndex = 398
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.Color.Transparent
		Me.Label3.Location = New System.Drawing.Point(32, 120)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(152, 23)
		Me.Label3.TabIndex = 407
		Me.Label3.Text = "Label3"
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label10
		'
		Me.Label10.BackColor = System.Drawing.Color.Transparent
		Me.Label10.Location = New System.Drawing.Point(296, 120)
		Me.Label10.Name = "Label10"
		Me.Label10.Size = New System.Drawing.Size(264, 23)
		Me.Label10.TabIndex = 416
		Me.Label10.Text = "Label10"
		Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'TopLeftColor
		'
		Me.TopLeftColor.Color = System.Drawing.Color.SteelBlue
		Me.TopLeftColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
		Me.TopLeftColor.ForeColor = System.Drawing.Color.Cyan
		Me.TopLeftColor.Location = New System.Drawing.Point(0, 0)
		Me.TopLeftColor.Name = "TopLeftColor"
		Me.TopLeftColor.Size = New System.Drawing.Size(12, 12)
		Me.TopLeftColor.TabIndex = 418
		Me.TopLeftColor.Text = "ColorPicker1"
		Me.TopLeftColor.TextDisplayed = False
		'
		'BottomRightColor
		'
		Me.BottomRightColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.BottomRightColor.Color = System.Drawing.Color.PapayaWhip
		Me.BottomRightColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
		Me.BottomRightColor.Location = New System.Drawing.Point(760, 472)
		Me.BottomRightColor.Name = "BottomRightColor"
		Me.BottomRightColor.Size = New System.Drawing.Size(12, 12)
		Me.BottomRightColor.TabIndex = 419
		Me.BottomRightColor.Text = "ColorPicker1"
		Me.BottomRightColor.TextDisplayed = False
		'
		'WinPopup1
		'
		Me.WinPopup1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.WinPopup1.BackColor = System.Drawing.SystemColors.ActiveCaption
		Me.WinPopup1.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.WinPopup1.Location = New System.Drawing.Point(528, 376)
		Me.WinPopup1.Name = "WinPopup1"
		Me.WinPopup1.Size = New System.Drawing.Size(230, 100)
		Me.WinPopup1.TabIndex = 424
		Me.WinPopup1.Visible = False
		Me.WinPopup1.WinPopupAutoHide = False
		Me.WinPopup1.WinPopupAutoShow = False
		Me.WinPopup1.WinPopupGosth = False
		Me.WinPopup1.WinPopupGosthSpeed = 25
		'
		'TextBox2
		'
		Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TextBox2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.TextBox2.Location = New System.Drawing.Point(192, 120)
		Me.TextBox2.Name = "TextBox2"
		Me.TextBox2.TabIndex = 411
		Me.TextBox2.Text = "TEXTBOX2"
		'
		'CheckedListBox1
		'
		Me.CheckedListBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.CheckedListBox1.BackColor = System.Drawing.Color.LightSteelBlue
		Me.CheckedListBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.CheckedListBox1.CheckOnClick = True
		Me.CheckedListBox1.Location = New System.Drawing.Point(576, 104)
		Me.CheckedListBox1.Name = "CheckedListBox1"
		Me.CheckedListBox1.ScrollAlwaysVisible = True
		Me.CheckedListBox1.Size = New System.Drawing.Size(184, 362)
		Me.CheckedListBox1.TabIndex = 426
		'
		'cmdGenerar
		'
		Me.cmdGenerar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdGenerar.BackColor = System.Drawing.Color.Transparent
		Me.cmdGenerar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.cmdGenerar.ForeColor = System.Drawing.Color.SteelBlue
		Me.cmdGenerar.Location = New System.Drawing.Point(576, 24)
		Me.cmdGenerar.Name = "cmdGenerar"
		Me.cmdGenerar.Size = New System.Drawing.Size(88, 45)
		Me.cmdGenerar.TabIndex = 427
		Me.cmdGenerar.Text = "&Generar"
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.Color.Transparent
		Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label4.Location = New System.Drawing.Point(576, 80)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(176, 23)
		Me.Label4.TabIndex = 428
		Me.Label4.Text = "Talles"
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'DataGrid1
		'
		Me.DataGrid1.AlternatingBackColor = System.Drawing.Color.Lavender
		Me.DataGrid1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
		Me.DataGrid1.BackColor = System.Drawing.Color.WhiteSmoke
		Me.DataGrid1.BackgroundColor = System.Drawing.Color.LightGray
		Me.DataGrid1.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.DataGrid1.CaptionBackColor = System.Drawing.Color.LightSteelBlue
		Me.DataGrid1.CaptionForeColor = System.Drawing.Color.MidnightBlue
		Me.DataGrid1.CaptionText = "PRODUCTOS A GENERAR"
		Me.DataGrid1.DataMember = ""
		Me.DataGrid1.FlatMode = True
		Me.DataGrid1.Font = New System.Drawing.Font("Tahoma", 8.0!)
		Me.DataGrid1.ForeColor = System.Drawing.Color.MidnightBlue
		Me.DataGrid1.GridLineColor = System.Drawing.Color.Gainsboro
		Me.DataGrid1.GridLineStyle = System.Windows.Forms.DataGridLineStyle.None
		Me.DataGrid1.HeaderBackColor = System.Drawing.Color.MidnightBlue
		Me.DataGrid1.HeaderFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
		Me.DataGrid1.HeaderForeColor = System.Drawing.Color.WhiteSmoke
		Me.DataGrid1.LinkColor = System.Drawing.Color.Teal
		Me.DataGrid1.Location = New System.Drawing.Point(24, 248)
		Me.DataGrid1.Name = "DataGrid1"
		Me.DataGrid1.ParentRowsBackColor = System.Drawing.Color.Gainsboro
		Me.DataGrid1.ParentRowsForeColor = System.Drawing.Color.MidnightBlue
		Me.DataGrid1.ReadOnly = True
		Me.DataGrid1.SelectionBackColor = System.Drawing.Color.CadetBlue
		Me.DataGrid1.SelectionForeColor = System.Drawing.Color.WhiteSmoke
		Me.DataGrid1.Size = New System.Drawing.Size(536, 216)
		Me.DataGrid1.TabIndex = 429
		'
		'Label5
		'
		Me.Label5.BackColor = System.Drawing.Color.Transparent
		Me.Label5.Location = New System.Drawing.Point(16, 72)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(72, 23)
		Me.Label5.TabIndex = 430
		Me.Label5.Text = "Color"
		Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label6
		'
		Me.Label6.BackColor = System.Drawing.Color.Transparent
		Me.Label6.Location = New System.Drawing.Point(96, 72)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(192, 23)
		Me.Label6.TabIndex = 431
		Me.Label6.Text = "Color"
		Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label7
		'
		Me.Label7.BackColor = System.Drawing.Color.Transparent
		Me.Label7.Location = New System.Drawing.Point(376, 72)
		Me.Label7.Name = "Label7"
		Me.Label7.Size = New System.Drawing.Size(184, 23)
		Me.Label7.TabIndex = 433
		Me.Label7.Text = "Talle"
		Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label12
		'
		Me.Label12.BackColor = System.Drawing.Color.Transparent
		Me.Label12.Location = New System.Drawing.Point(304, 72)
		Me.Label12.Name = "Label12"
		Me.Label12.Size = New System.Drawing.Size(64, 23)
		Me.Label12.TabIndex = 432
		Me.Label12.Text = "Talle"
		Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'GeneracionProductos
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(776, 486)
		Me.Controls.Add(Me.Label7)
		Me.Controls.Add(Me.Label12)
		Me.Controls.Add(Me.Label6)
		Me.Controls.Add(Me.Label5)
		Me.Controls.Add(Me.cmdNuevo)
		Me.Controls.Add(Me.cmdCancelar)
		Me.Controls.Add(Me.WinPopup1)
		Me.Controls.Add(Me.DataGrid1)
		Me.Controls.Add(Me.Label4)
		Me.Controls.Add(Me.cmdGenerar)
		Me.Controls.Add(Me.CheckedListBox1)
		Me.Controls.Add(Me.BottomRightColor)
		Me.Controls.Add(Me.TopLeftColor)
		Me.Controls.Add(Me.Label10)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.Label11)
		Me.Controls.Add(Me.Label9)
		Me.Controls.Add(Me.Label8)
		Me.Controls.Add(Me.Linea1)
		Me.Controls.Add(Me.dGdetalle)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.TextBox1)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.TextBox2)
		Me.Name = "GeneracionProductos"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "GeneracionProductos"
		CType(Me.dGdetalle, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
End Class
End Namespace
