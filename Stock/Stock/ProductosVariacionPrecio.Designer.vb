Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ProductosVariacionPrecio
  Inherits MetroFramework.Forms.MetroForm

  'Form reemplaza a Dispose para limpiar la lista de componentes.
  <System.Diagnostics.DebuggerNonUserCode()>
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing Then
      If Not (components Is Nothing) Then
        components.Dispose()
      End If
    End If
    MyBase.Dispose(disposing)
  End Sub

  'Requerido por el Diseñador de Windows Forms
  Private components As System.ComponentModel.IContainer

  'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
  'Se puede modificar usando el Diseñador de Windows Forms.  
  'No lo modifique con el editor de código.
  <System.Diagnostics.DebuggerStepThrough()>
  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ProductosVariacionPrecio))
    Me.ColorPicker1 = New LaMarvin.Windows.Forms.ColorPicker()
    Me.TextBox2 = New System.Windows.Forms.TextBox()
    Me.TextBox1 = New System.Windows.Forms.TextBox()
    Me.Tool1 = New System.Windows.Forms.ToolTip(Me.components)
    Me.Label14 = New MetroFormCustomControls.CustomControl1()
    Me.Label1 = New MetroFormCustomControls.CustomControl1()
    Me.BottomRightColor = New LaMarvin.Windows.Forms.ColorPicker()
    Me.TopLeftColor = New LaMarvin.Windows.Forms.ColorPicker()
    Me.cmdMostrar = New MetroFormCustomControls.CustomButton()
    Me.cmdLimpiar = New MetroFormCustomControls.CustomButton()
    Me.Label10 = New MetroFormCustomControls.CustomControl1()
    Me.Label6 = New MetroFormCustomControls.CustomControl1()
    Me.Panel1 = New System.Windows.Forms.Panel()
    Me.CustomControl11 = New MetroFormCustomControls.CustomControl1()
    Me.Fecha2 = New Fecha.Fecha()
    Me.Label5 = New MetroFormCustomControls.CustomControl1()
    Me.Fecha1 = New Fecha.Fecha()
    Me.Panel1.SuspendLayout()
    Me.SuspendLayout()
    '
    'ColorPicker1
    '
    Me.ColorPicker1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.ColorPicker1.Color = System.Drawing.SystemColors.Control
    Me.ColorPicker1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
    Me.ColorPicker1.ForeColor = System.Drawing.Color.Cyan
    Me.ColorPicker1.Location = New System.Drawing.Point(732, 305)
    Me.ColorPicker1.Name = "ColorPicker1"
    Me.ColorPicker1.Size = New System.Drawing.Size(12, 12)
    Me.ColorPicker1.TabIndex = 5
    Me.ColorPicker1.Text = "ColorPicker1"
    Me.ColorPicker1.TextDisplayed = False
    '
    'TextBox2
    '
    Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.TextBox2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
    Me.TextBox2.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.TextBox2.Location = New System.Drawing.Point(165, 64)
    Me.TextBox2.MaxLength = 9
    Me.TextBox2.Name = "TextBox2"
    Me.TextBox2.Size = New System.Drawing.Size(70, 20)
    Me.TextBox2.TabIndex = 8
    Me.TextBox2.Text = "TEXTBOX2"
    '
    'TextBox1
    '
    Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.TextBox1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
    Me.TextBox1.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.TextBox1.Location = New System.Drawing.Point(165, 40)
    Me.TextBox1.MaxLength = 9
    Me.TextBox1.Name = "TextBox1"
    Me.TextBox1.Size = New System.Drawing.Size(70, 20)
    Me.TextBox1.TabIndex = 7
    Me.TextBox1.Text = "TEXTBOX1"
    '
    'Label14
    '
    Me.Label14.BackColor = System.Drawing.Color.Transparent
    Me.Label14.BorderColor = System.Drawing.Color.Empty
    Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label14.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.Label14.Font = New System.Drawing.Font("Yu Gothic", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label14.ForeColor = System.Drawing.Color.Black
    Me.Label14.Location = New System.Drawing.Point(-3, 64)
    Me.Label14.Name = "Label14"
    Me.Label14.Size = New System.Drawing.Size(160, 20)
    Me.Label14.TabIndex = 226
    Me.Label14.Text = "Hasta Producto"
    Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'Label1
    '
    Me.Label1.BackColor = System.Drawing.Color.Transparent
    Me.Label1.BorderColor = System.Drawing.Color.Empty
    Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.Label1.Font = New System.Drawing.Font("Yu Gothic", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label1.ForeColor = System.Drawing.Color.Black
    Me.Label1.Location = New System.Drawing.Point(-3, 40)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(160, 20)
    Me.Label1.TabIndex = 225
    Me.Label1.Text = "Desde Producto"
    Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'BottomRightColor
    '
    Me.BottomRightColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.BottomRightColor.Color = System.Drawing.Color.LightCoral
    Me.BottomRightColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
    Me.BottomRightColor.ForeColor = System.Drawing.Color.Cyan
    Me.BottomRightColor.Location = New System.Drawing.Point(736, 375)
    Me.BottomRightColor.Name = "BottomRightColor"
    Me.BottomRightColor.Size = New System.Drawing.Size(12, 12)
    Me.BottomRightColor.TabIndex = 213
    Me.BottomRightColor.TextDisplayed = False
    Me.BottomRightColor.Visible = False
    '
    'TopLeftColor
    '
    Me.TopLeftColor.Color = System.Drawing.SystemColors.Control
    Me.TopLeftColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
    Me.TopLeftColor.ForeColor = System.Drawing.Color.Cyan
    Me.TopLeftColor.Location = New System.Drawing.Point(0, 0)
    Me.TopLeftColor.Name = "TopLeftColor"
    Me.TopLeftColor.Size = New System.Drawing.Size(12, 12)
    Me.TopLeftColor.TabIndex = 6
    Me.TopLeftColor.TextDisplayed = False
    Me.TopLeftColor.Visible = False
    '
    'cmdMostrar
    '
    Me.cmdMostrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.cmdMostrar.BackColor = System.Drawing.Color.Transparent
    Me.cmdMostrar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
    Me.cmdMostrar.Font = New System.Drawing.Font("Yu Gothic UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cmdMostrar.ForeColor = System.Drawing.Color.SteelBlue
    Me.cmdMostrar.Location = New System.Drawing.Point(601, 16)
    Me.cmdMostrar.Name = "cmdMostrar"
    Me.cmdMostrar.OnHoverBackground = System.Drawing.Color.SteelBlue
    Me.cmdMostrar.OnHoverFont = New System.Drawing.Font("Yu Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cmdMostrar.OnHoverForeColor = System.Drawing.Color.White
    Me.cmdMostrar.Size = New System.Drawing.Size(96, 23)
    Me.cmdMostrar.TabIndex = 0
    Me.cmdMostrar.Text = "&Mostrar"
    Me.cmdMostrar.UseVisualStyleBackColor = False
    '
    'cmdLimpiar
    '
    Me.cmdLimpiar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.cmdLimpiar.BackColor = System.Drawing.Color.Transparent
    Me.cmdLimpiar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
    Me.cmdLimpiar.Font = New System.Drawing.Font("Yu Gothic UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cmdLimpiar.ForeColor = System.Drawing.Color.SteelBlue
    Me.cmdLimpiar.Location = New System.Drawing.Point(601, 40)
    Me.cmdLimpiar.Name = "cmdLimpiar"
    Me.cmdLimpiar.OnHoverBackground = System.Drawing.Color.SteelBlue
    Me.cmdLimpiar.OnHoverFont = New System.Drawing.Font("Yu Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cmdLimpiar.OnHoverForeColor = System.Drawing.Color.White
    Me.cmdLimpiar.Size = New System.Drawing.Size(96, 23)
    Me.cmdLimpiar.TabIndex = 1
    Me.cmdLimpiar.Text = "&Limpiar"
    Me.cmdLimpiar.UseVisualStyleBackColor = False
    '
    'Label10
    '
    Me.Label10.BackColor = System.Drawing.Color.Transparent
    Me.Label10.BorderColor = System.Drawing.Color.Empty
    Me.Label10.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.Label10.Font = New System.Drawing.Font("Yu Gothic", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label10.ForeColor = System.Drawing.Color.Black
    Me.Label10.Location = New System.Drawing.Point(253, 65)
    Me.Label10.Name = "Label10"
    Me.Label10.Size = New System.Drawing.Size(440, 20)
    Me.Label10.TabIndex = 232
    Me.Label10.Text = "Label10"
    '
    'Label6
    '
    Me.Label6.BackColor = System.Drawing.Color.Transparent
    Me.Label6.BorderColor = System.Drawing.Color.Empty
    Me.Label6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.Label6.Font = New System.Drawing.Font("Yu Gothic", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label6.ForeColor = System.Drawing.Color.Black
    Me.Label6.Location = New System.Drawing.Point(253, 42)
    Me.Label6.Name = "Label6"
    Me.Label6.Size = New System.Drawing.Size(440, 20)
    Me.Label6.TabIndex = 231
    Me.Label6.Text = "Label6"
    '
    'Panel1
    '
    Me.Panel1.Controls.Add(Me.CustomControl11)
    Me.Panel1.Controls.Add(Me.Fecha2)
    Me.Panel1.Controls.Add(Me.cmdMostrar)
    Me.Panel1.Controls.Add(Me.cmdLimpiar)
    Me.Panel1.Controls.Add(Me.Label6)
    Me.Panel1.Controls.Add(Me.Label10)
    Me.Panel1.Controls.Add(Me.Label1)
    Me.Panel1.Controls.Add(Me.Label5)
    Me.Panel1.Controls.Add(Me.Label14)
    Me.Panel1.Controls.Add(Me.Fecha1)
    Me.Panel1.Controls.Add(Me.TextBox2)
    Me.Panel1.Controls.Add(Me.TextBox1)
    Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.Panel1.Location = New System.Drawing.Point(20, 60)
    Me.Panel1.Name = "Panel1"
    Me.Panel1.Size = New System.Drawing.Size(704, 237)
    Me.Panel1.TabIndex = 246
    '
    'CustomControl11
    '
    Me.CustomControl11.BackColor = System.Drawing.Color.Transparent
    Me.CustomControl11.BorderColor = System.Drawing.Color.Empty
    Me.CustomControl11.Cursor = System.Windows.Forms.Cursors.Default
    Me.CustomControl11.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.CustomControl11.Font = New System.Drawing.Font("Yu Gothic", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.CustomControl11.ForeColor = System.Drawing.Color.Black
    Me.CustomControl11.Location = New System.Drawing.Point(-3, 114)
    Me.CustomControl11.Name = "CustomControl11"
    Me.CustomControl11.Size = New System.Drawing.Size(160, 20)
    Me.CustomControl11.TabIndex = 234
    Me.CustomControl11.Text = "Hasta Fecha"
    Me.CustomControl11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'Fecha2
    '
    Me.Fecha2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.Fecha2.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
    Me.Fecha2.Location = New System.Drawing.Point(165, 115)
    Me.Fecha2.MaxLength = 10
    Me.Fecha2.Name = "Fecha2"
    Me.Fecha2.Size = New System.Drawing.Size(100, 20)
    Me.Fecha2.TabIndex = 233
    Me.Fecha2.Text = "Fecha2"
    '
    'Label5
    '
    Me.Label5.BackColor = System.Drawing.Color.Transparent
    Me.Label5.BorderColor = System.Drawing.Color.Empty
    Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.Label5.Font = New System.Drawing.Font("Yu Gothic", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label5.ForeColor = System.Drawing.Color.Black
    Me.Label5.Location = New System.Drawing.Point(-3, 88)
    Me.Label5.Name = "Label5"
    Me.Label5.Size = New System.Drawing.Size(160, 20)
    Me.Label5.TabIndex = 229
    Me.Label5.Text = "Desde Fecha"
    Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'Fecha1
    '
    Me.Fecha1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.Fecha1.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
    Me.Fecha1.Location = New System.Drawing.Point(165, 89)
    Me.Fecha1.MaxLength = 10
    Me.Fecha1.Name = "Fecha1"
    Me.Fecha1.Size = New System.Drawing.Size(100, 20)
    Me.Fecha1.TabIndex = 15
    Me.Fecha1.Text = "Fecha1"
    '
    'ProductosVariacionPrecio
    '
    Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
    Me.BorderStyle = MetroFramework.Forms.MetroFormBorderStyle.FixedSingle
    Me.ClientSize = New System.Drawing.Size(744, 317)
    Me.Controls.Add(Me.Panel1)
    Me.Controls.Add(Me.ColorPicker1)
    Me.Controls.Add(Me.BottomRightColor)
    Me.Controls.Add(Me.TopLeftColor)
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.KeyPreview = True
    Me.Name = "ProductosVariacionPrecio"
    Me.Text = "Variación de Precio"
    Me.Panel1.ResumeLayout(False)
    Me.Panel1.PerformLayout()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents Label5 As MetroFormCustomControls.CustomControl1
  Friend WithEvents Fecha1 As Fecha.Fecha
  Friend WithEvents CustomControl11 As MetroFormCustomControls.CustomControl1
  Friend WithEvents Fecha2 As Fecha.Fecha
  Friend WithEvents Panel1 As System.Windows.Forms.Panel
  Friend WithEvents ColorPicker1 As LaMarvin.Windows.Forms.ColorPicker
  Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
  Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
  Friend WithEvents Tool1 As System.Windows.Forms.ToolTip
  Friend WithEvents Label14 As MetroFormCustomControls.CustomControl1
  Friend WithEvents Label1 As MetroFormCustomControls.CustomControl1
  Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
  Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
  Friend WithEvents cmdMostrar As MetroFormCustomControls.CustomButton
  Friend WithEvents cmdLimpiar As MetroFormCustomControls.CustomButton
  Friend WithEvents Label10 As MetroFormCustomControls.CustomControl1
  Friend WithEvents Label6 As MetroFormCustomControls.CustomControl1
End Class
End Namespace
