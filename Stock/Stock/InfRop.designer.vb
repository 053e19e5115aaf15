Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InfRop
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

   'Requerido por el Diseñador de Windows Forms
   Private components As System.ComponentModel.IContainer

   Friend WithEvents Fecha2 As Fecha.Fecha
   Friend WithEvents Fecha1 As Fecha.Fecha
   Friend WithEvents Tool As System.Windows.Forms.ToolTip
   Friend WithEvents Label1 As System.Windows.Forms.Label
   Friend WithEvents Label2 As System.Windows.Forms.Label
   Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
   Friend WithEvents cmdLimpiar As System.Windows.Forms.Button
   Friend WithEvents Label14 As System.Windows.Forms.Label
   Friend WithEvents Label16 As System.Windows.Forms.Label
   Friend WithEvents cmdMostrar As System.Windows.Forms.Button
   Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
   Friend WithEvents txtNumSucursalDesde As System.Windows.Forms.TextBox
   Friend WithEvents txtNumSucursalHasta As System.Windows.Forms.TextBox
   Friend WithEvents lblDescripSucursalHasta As System.Windows.Forms.Label
   Friend WithEvents lblDescripSucursalDesde As System.Windows.Forms.Label
   Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
   Friend WithEvents txtNumSucursalHasta0 As System.Windows.Forms.TextBox
   Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
   Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
   Friend WithEvents Label3 As System.Windows.Forms.Label
   Friend WithEvents Label4 As System.Windows.Forms.Label
   Friend WithEvents Label5 As System.Windows.Forms.Label
   Friend WithEvents Label6 As System.Windows.Forms.Label
   Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
   Friend WithEvents FlatRadioButton4 As vbWindowsUI.FlatRadioButton
   Friend WithEvents FlatRadioButton6 As vbWindowsUI.FlatRadioButton

   <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
      Me.components = New System.ComponentModel.Container
      Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(InfRop))
      Me.Fecha2 = New Fecha.Fecha
      Me.Fecha1 = New Fecha.Fecha
      Me.Tool = New System.Windows.Forms.ToolTip(Me.components)
      Me.txtNumSucursalHasta = New System.Windows.Forms.TextBox
      Me.txtNumSucursalDesde = New System.Windows.Forms.TextBox
      Me.Label1 = New System.Windows.Forms.Label
      Me.Label2 = New System.Windows.Forms.Label
      Me.BottomRightColor = New LaMarvin.Windows.Forms.ColorPicker
      Me.cmdLimpiar = New System.Windows.Forms.Button
      Me.Label14 = New System.Windows.Forms.Label
      Me.Label16 = New System.Windows.Forms.Label
      Me.cmdMostrar = New System.Windows.Forms.Button
      Me.TopLeftColor = New LaMarvin.Windows.Forms.ColorPicker
      Me.lblDescripSucursalHasta = New System.Windows.Forms.Label
      Me.lblDescripSucursalDesde = New System.Windows.Forms.Label
      Me.TextBox4 = New System.Windows.Forms.TextBox
      Me.txtNumSucursalHasta0 = New System.Windows.Forms.TextBox
      Me.TextBox1 = New System.Windows.Forms.TextBox
      Me.TextBox2 = New System.Windows.Forms.TextBox
      Me.Label3 = New System.Windows.Forms.Label
      Me.Label4 = New System.Windows.Forms.Label
      Me.Label5 = New System.Windows.Forms.Label
      Me.Label6 = New System.Windows.Forms.Label
      Me.GroupBox2 = New System.Windows.Forms.GroupBox
      Me.FlatRadioButton4 = New vbWindowsUI.FlatRadioButton
      Me.FlatRadioButton6 = New vbWindowsUI.FlatRadioButton
      Me.GroupBox2.SuspendLayout()
      Me.SuspendLayout()
      '
      'Fecha2
      '
      Me.Fecha2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
      Me.Fecha2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
      Me.Fecha2.Cursor = System.Windows.Forms.Cursors.IBeam
      Me.Fecha2.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
      Me.Fecha2.Location = New System.Drawing.Point(200, 176)
      Me.Fecha2.MaxLength = 10
      Me.Fecha2.Name = "Fecha2"
      Me.Fecha2.Size = New System.Drawing.Size(88, 20)
      Me.Fecha2.TabIndex = 345
      Me.Fecha2.Text = "FECHA2"
      '
      'Fecha1
      '
      Me.Fecha1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
      Me.Fecha1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
      Me.Fecha1.Cursor = System.Windows.Forms.Cursors.IBeam
      Me.Fecha1.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
      Me.Fecha1.Location = New System.Drawing.Point(200, 152)
      Me.Fecha1.MaxLength = 10
      Me.Fecha1.Name = "Fecha1"
      Me.Fecha1.Size = New System.Drawing.Size(88, 20)
      Me.Fecha1.TabIndex = 344
      Me.Fecha1.Text = "FECHA1"
      '
      'txtNumSucursalHasta
      '
      Me.txtNumSucursalHasta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
      Me.txtNumSucursalHasta.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
      Me.txtNumSucursalHasta.Cursor = System.Windows.Forms.Cursors.IBeam
      Me.txtNumSucursalHasta.Location = New System.Drawing.Point(200, 128)
      Me.txtNumSucursalHasta.MaxLength = 5
      Me.txtNumSucursalHasta.Name = "txtNumSucursalHasta"
      Me.txtNumSucursalHasta.Size = New System.Drawing.Size(88, 20)
      Me.txtNumSucursalHasta.TabIndex = 343
      Me.txtNumSucursalHasta.Text = "TXTNUMSUCURSALHASTA"
      '
      'txtNumSucursalDesde
      '
      Me.txtNumSucursalDesde.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
      Me.txtNumSucursalDesde.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
      Me.txtNumSucursalDesde.Cursor = System.Windows.Forms.Cursors.IBeam
      Me.txtNumSucursalDesde.Location = New System.Drawing.Point(200, 104)
      Me.txtNumSucursalDesde.MaxLength = 5
      Me.txtNumSucursalDesde.Name = "txtNumSucursalDesde"
      Me.txtNumSucursalDesde.Size = New System.Drawing.Size(88, 20)
      Me.txtNumSucursalDesde.TabIndex = 342
      Me.txtNumSucursalDesde.Text = "TXTNUMSUCURSALDESDE"
      '
      'Label1
      '
      Me.Label1.BackColor = System.Drawing.Color.Transparent
      Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
      Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
      Me.Label1.Location = New System.Drawing.Point(16, 128)
      Me.Label1.Name = "Label1"
      Me.Label1.Size = New System.Drawing.Size(176, 20)
      Me.Label1.TabIndex = 368
      Me.Label1.Text = "Hasta Sucursal"
      Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
      '
      'Label2
      '
      Me.Label2.BackColor = System.Drawing.Color.Transparent
      Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
      Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
      Me.Label2.Location = New System.Drawing.Point(16, 104)
      Me.Label2.Name = "Label2"
      Me.Label2.Size = New System.Drawing.Size(176, 20)
      Me.Label2.TabIndex = 367
      Me.Label2.Text = "Desde Sucursal"
      Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
      '
      'BottomRightColor
      '
      Me.BottomRightColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.BottomRightColor.Color = System.Drawing.SystemColors.Control
      Me.BottomRightColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
      Me.BottomRightColor.Location = New System.Drawing.Point(845, 355)
      Me.BottomRightColor.Name = "BottomRightColor"
      Me.BottomRightColor.Size = New System.Drawing.Size(12, 12)
      Me.BottomRightColor.TabIndex = 340
      Me.BottomRightColor.Text = "ColorPicker1"
      Me.BottomRightColor.TextDisplayed = False
      '
      'cmdLimpiar
      '
      Me.cmdLimpiar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.cmdLimpiar.BackColor = System.Drawing.Color.Transparent
      Me.cmdLimpiar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
      Me.cmdLimpiar.ForeColor = System.Drawing.Color.SteelBlue
      Me.cmdLimpiar.Location = New System.Drawing.Point(752, 128)
      Me.cmdLimpiar.Name = "cmdLimpiar"
      Me.cmdLimpiar.Size = New System.Drawing.Size(88, 24)
      Me.cmdLimpiar.TabIndex = 339
      Me.cmdLimpiar.Text = "&Limpiar"
      '
      'Label14
      '
      Me.Label14.BackColor = System.Drawing.Color.Transparent
      Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
      Me.Label14.FlatStyle = System.Windows.Forms.FlatStyle.Popup
      Me.Label14.Location = New System.Drawing.Point(16, 176)
      Me.Label14.Name = "Label14"
      Me.Label14.Size = New System.Drawing.Size(176, 20)
      Me.Label14.TabIndex = 355
      Me.Label14.Text = "Hasta Fecha"
      Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
      '
      'Label16
      '
      Me.Label16.BackColor = System.Drawing.Color.Transparent
      Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
      Me.Label16.FlatStyle = System.Windows.Forms.FlatStyle.Popup
      Me.Label16.Location = New System.Drawing.Point(16, 152)
      Me.Label16.Name = "Label16"
      Me.Label16.Size = New System.Drawing.Size(176, 20)
      Me.Label16.TabIndex = 354
      Me.Label16.Text = "Desde Fecha"
      Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
      '
      'cmdMostrar
      '
      Me.cmdMostrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.cmdMostrar.BackColor = System.Drawing.Color.Transparent
      Me.cmdMostrar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
      Me.cmdMostrar.ForeColor = System.Drawing.Color.SteelBlue
      Me.cmdMostrar.Location = New System.Drawing.Point(752, 104)
      Me.cmdMostrar.Name = "cmdMostrar"
      Me.cmdMostrar.Size = New System.Drawing.Size(88, 24)
      Me.cmdMostrar.TabIndex = 338
      Me.cmdMostrar.Text = "&Mostrar"
      '
      'TopLeftColor
      '
      Me.TopLeftColor.Color = System.Drawing.SystemColors.Control
      Me.TopLeftColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
      Me.TopLeftColor.ForeColor = System.Drawing.Color.Cyan
      Me.TopLeftColor.Location = New System.Drawing.Point(-1, 0)
      Me.TopLeftColor.Name = "TopLeftColor"
      Me.TopLeftColor.Size = New System.Drawing.Size(12, 12)
      Me.TopLeftColor.TabIndex = 341
      Me.TopLeftColor.Text = "ColorPicker1"
      Me.TopLeftColor.TextDisplayed = False
      '
      'lblDescripSucursalHasta
      '
      Me.lblDescripSucursalHasta.BackColor = System.Drawing.Color.Transparent
      Me.lblDescripSucursalHasta.FlatStyle = System.Windows.Forms.FlatStyle.Flat
      Me.lblDescripSucursalHasta.Location = New System.Drawing.Point(304, 128)
      Me.lblDescripSucursalHasta.Name = "lblDescripSucursalHasta"
      Me.lblDescripSucursalHasta.Size = New System.Drawing.Size(448, 20)
      Me.lblDescripSucursalHasta.TabIndex = 370
      Me.lblDescripSucursalHasta.Text = "lblDescripSucursalHasta"
      '
      'lblDescripSucursalDesde
      '
      Me.lblDescripSucursalDesde.BackColor = System.Drawing.Color.Transparent
      Me.lblDescripSucursalDesde.FlatStyle = System.Windows.Forms.FlatStyle.Flat
      Me.lblDescripSucursalDesde.Location = New System.Drawing.Point(304, 104)
      Me.lblDescripSucursalDesde.Name = "lblDescripSucursalDesde"
      Me.lblDescripSucursalDesde.Size = New System.Drawing.Size(448, 20)
      Me.lblDescripSucursalDesde.TabIndex = 369
      Me.lblDescripSucursalDesde.Text = "lblDescripSucursalDesde"
      '
      'TextBox4
      '
      Me.TextBox4.Location = New System.Drawing.Point(0, 0)
      Me.TextBox4.Name = "TextBox4"
      Me.TextBox4.TabIndex = 0
      Me.TextBox4.Text = "TEXTBOX4"
      '
      'txtNumSucursalHasta0
      '
      Me.txtNumSucursalHasta0.Location = New System.Drawing.Point(0, 0)
      Me.txtNumSucursalHasta0.Name = "txtNumSucursalHasta0"
      Me.txtNumSucursalHasta0.TabIndex = 0
      Me.txtNumSucursalHasta0.Text = "txtNumSucursalHasta0"
      '
      'TextBox1
      '
      Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
      Me.TextBox1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
      Me.TextBox1.Cursor = System.Windows.Forms.Cursors.IBeam
      Me.TextBox1.Location = New System.Drawing.Point(200, 224)
      Me.TextBox1.MaxLength = 5
      Me.TextBox1.Name = "TextBox1"
      Me.TextBox1.Size = New System.Drawing.Size(88, 20)
      Me.TextBox1.TabIndex = 376
      Me.TextBox1.Text = "TEXTBOX1"
      '
      'TextBox2
      '
      Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
      Me.TextBox2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
      Me.TextBox2.Cursor = System.Windows.Forms.Cursors.IBeam
      Me.TextBox2.Location = New System.Drawing.Point(200, 200)
      Me.TextBox2.MaxLength = 5
      Me.TextBox2.Name = "TextBox2"
      Me.TextBox2.Size = New System.Drawing.Size(88, 20)
      Me.TextBox2.TabIndex = 375
      Me.TextBox2.Text = "TEXTBOX2"
      '
      'Label3
      '
      Me.Label3.BackColor = System.Drawing.Color.Transparent
      Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
      Me.Label3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
      Me.Label3.Location = New System.Drawing.Point(16, 224)
      Me.Label3.Name = "Label3"
      Me.Label3.Size = New System.Drawing.Size(176, 20)
      Me.Label3.TabIndex = 378
      Me.Label3.Text = "Hasta Doctor:"
      Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
      '
      'Label4
      '
      Me.Label4.BackColor = System.Drawing.Color.Transparent
      Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
      Me.Label4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
      Me.Label4.Location = New System.Drawing.Point(16, 200)
      Me.Label4.Name = "Label4"
      Me.Label4.Size = New System.Drawing.Size(176, 20)
      Me.Label4.TabIndex = 377
      Me.Label4.Text = "Desde Doctor"
      Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
      '
      'Label5
      '
      Me.Label5.BackColor = System.Drawing.Color.Transparent
      Me.Label5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
      Me.Label5.Location = New System.Drawing.Point(296, 224)
      Me.Label5.Name = "Label5"
      Me.Label5.Size = New System.Drawing.Size(448, 20)
      Me.Label5.TabIndex = 380
      Me.Label5.Text = "Label5"
      '
      'Label6
      '
      Me.Label6.BackColor = System.Drawing.Color.Transparent
      Me.Label6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
      Me.Label6.Location = New System.Drawing.Point(296, 200)
      Me.Label6.Name = "Label6"
      Me.Label6.Size = New System.Drawing.Size(448, 20)
      Me.Label6.TabIndex = 379
      Me.Label6.Text = "Label6"
      '
      'GroupBox2
      '
      Me.GroupBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
      Me.GroupBox2.Controls.Add(Me.FlatRadioButton4)
      Me.GroupBox2.Controls.Add(Me.FlatRadioButton6)
      Me.GroupBox2.Location = New System.Drawing.Point(752, 184)
      Me.GroupBox2.Name = "GroupBox2"
      Me.GroupBox2.Size = New System.Drawing.Size(96, 72)
      Me.GroupBox2.TabIndex = 381
      Me.GroupBox2.TabStop = False
      Me.GroupBox2.Text = "Ordenar por"
      '
      'FlatRadioButton4
      '
      Me.FlatRadioButton4.Location = New System.Drawing.Point(8, 16)
      Me.FlatRadioButton4.Name = "FlatRadioButton4"
      Me.FlatRadioButton4.Size = New System.Drawing.Size(112, 16)
      Me.FlatRadioButton4.TabIndex = 0
      Me.FlatRadioButton4.Text = "Código"
      '
      'FlatRadioButton6
      '
      Me.FlatRadioButton6.Location = New System.Drawing.Point(8, 48)
      Me.FlatRadioButton6.Name = "FlatRadioButton6"
      Me.FlatRadioButton6.Size = New System.Drawing.Size(112, 16)
      Me.FlatRadioButton6.TabIndex = 2
      Me.FlatRadioButton6.Text = "Paciente"
      '
      'InfRop
      '
      Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
      Me.ClientSize = New System.Drawing.Size(856, 366)
      Me.Controls.Add(Me.GroupBox2)
      Me.Controls.Add(Me.TextBox1)
      Me.Controls.Add(Me.TextBox2)
      Me.Controls.Add(Me.Label3)
      Me.Controls.Add(Me.Label4)
      Me.Controls.Add(Me.Label5)
      Me.Controls.Add(Me.Label6)
      Me.Controls.Add(Me.Fecha2)
      Me.Controls.Add(Me.Fecha1)
      Me.Controls.Add(Me.txtNumSucursalHasta)
      Me.Controls.Add(Me.txtNumSucursalDesde)
      Me.Controls.Add(Me.Label1)
      Me.Controls.Add(Me.Label2)
      Me.Controls.Add(Me.BottomRightColor)
      Me.Controls.Add(Me.cmdLimpiar)
      Me.Controls.Add(Me.Label14)
      Me.Controls.Add(Me.Label16)
      Me.Controls.Add(Me.cmdMostrar)
      Me.Controls.Add(Me.TopLeftColor)
      Me.Controls.Add(Me.lblDescripSucursalHasta)
      Me.Controls.Add(Me.lblDescripSucursalDesde)
      Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
      Me.KeyPreview = True
      Me.Name = "InfRop"
      Me.ShowInTaskbar = False
      Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
      Me.Text = "Informes de Pacientes  Rop"
      Me.GroupBox2.ResumeLayout(False)
      Me.ResumeLayout(False)

   End Sub
End Class
End Namespace
