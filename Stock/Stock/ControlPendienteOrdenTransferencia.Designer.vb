Namespace stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlPendienteOrdenTransferencia
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TopLeftColor = New LaMarvin.Windows.Forms.ColorPicker
        Me.ColorPicker1 = New LaMarvin.Windows.Forms.ColorPicker
        Me.cmdLimpiar = New System.Windows.Forms.Button
        Me.cmdMostrar = New System.Windows.Forms.Button
        Me.txtDesdeSucursal = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblDesdeSucursal = New System.Windows.Forms.Label
        Me.lblHastaSucursal = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtHastaSucursal = New System.Windows.Forms.TextBox
        Me.txtHastaFecha = New Fecha.Fecha
        Me.txtDesdeFecha = New Fecha.Fecha
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.lblHastaSucursalDestino = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtHastaSucursalDestino = New System.Windows.Forms.TextBox
        Me.lblDesdeSucursalDestino = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtDesdeSucursalDestino = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtHastaOrden = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtDesdeOrden = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'TopLeftColor
        '
        Me.TopLeftColor.Color = System.Drawing.SystemColors.Control
        Me.TopLeftColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.TopLeftColor.ForeColor = System.Drawing.Color.Cyan
        Me.TopLeftColor.Location = New System.Drawing.Point(-1, -1)
        Me.TopLeftColor.Name = "TopLeftColor"
        Me.TopLeftColor.Size = New System.Drawing.Size(12, 13)
        Me.TopLeftColor.TabIndex = 4
        Me.TopLeftColor.Text = "ColorPicker1"
        Me.TopLeftColor.TextDisplayed = False
        '
        'ColorPicker1
        '
        Me.ColorPicker1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ColorPicker1.Color = System.Drawing.SystemColors.Control
        Me.ColorPicker1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.ColorPicker1.ForeColor = System.Drawing.Color.Cyan
        Me.ColorPicker1.Location = New System.Drawing.Point(677, 269)
        Me.ColorPicker1.Name = "ColorPicker1"
        Me.ColorPicker1.Size = New System.Drawing.Size(12, 13)
        Me.ColorPicker1.TabIndex = 5
        Me.ColorPicker1.Text = "ColorPicker1"
        Me.ColorPicker1.TextDisplayed = False
        '
        'cmdLimpiar
        '
        Me.cmdLimpiar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdLimpiar.BackColor = System.Drawing.Color.Transparent
        Me.cmdLimpiar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdLimpiar.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdLimpiar.Location = New System.Drawing.Point(580, 36)
        Me.cmdLimpiar.Name = "cmdLimpiar"
        Me.cmdLimpiar.Size = New System.Drawing.Size(96, 23)
        Me.cmdLimpiar.TabIndex = 29
        Me.cmdLimpiar.Text = "&Limpiar"
        Me.cmdLimpiar.UseVisualStyleBackColor = False
        '
        'cmdMostrar
        '
        Me.cmdMostrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdMostrar.BackColor = System.Drawing.Color.Transparent
        Me.cmdMostrar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdMostrar.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdMostrar.Location = New System.Drawing.Point(580, 12)
        Me.cmdMostrar.Name = "cmdMostrar"
        Me.cmdMostrar.Size = New System.Drawing.Size(96, 23)
        Me.cmdMostrar.TabIndex = 28
        Me.cmdMostrar.Text = "&Mostrar"
        Me.cmdMostrar.UseVisualStyleBackColor = False
        '
        'txtDesdeSucursal
        '
        Me.txtDesdeSucursal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDesdeSucursal.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtDesdeSucursal.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDesdeSucursal.Location = New System.Drawing.Point(156, 36)
        Me.txtDesdeSucursal.MaxLength = 10
        Me.txtDesdeSucursal.Name = "txtDesdeSucursal"
        Me.txtDesdeSucursal.Size = New System.Drawing.Size(70, 20)
        Me.txtDesdeSucursal.TabIndex = 30
        Me.txtDesdeSucursal.Text = "TXTDESDESUCURSAL"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label1.Location = New System.Drawing.Point(42, 37)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(108, 20)
        Me.Label1.TabIndex = 31
        Me.Label1.Text = "Desde Sucursal"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDesdeSucursal
        '
        Me.lblDesdeSucursal.BackColor = System.Drawing.Color.Transparent
        Me.lblDesdeSucursal.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblDesdeSucursal.Location = New System.Drawing.Point(232, 36)
        Me.lblDesdeSucursal.Name = "lblDesdeSucursal"
        Me.lblDesdeSucursal.Size = New System.Drawing.Size(296, 20)
        Me.lblDesdeSucursal.TabIndex = 32
        Me.lblDesdeSucursal.Text = "lblDesdeSucursal"
        Me.lblDesdeSucursal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHastaSucursal
        '
        Me.lblHastaSucursal.BackColor = System.Drawing.Color.Transparent
        Me.lblHastaSucursal.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblHastaSucursal.Location = New System.Drawing.Point(232, 61)
        Me.lblHastaSucursal.Name = "lblHastaSucursal"
        Me.lblHastaSucursal.Size = New System.Drawing.Size(296, 20)
        Me.lblHastaSucursal.TabIndex = 35
        Me.lblHastaSucursal.Text = "lblHastaSucursal"
        Me.lblHastaSucursal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label3.Location = New System.Drawing.Point(42, 62)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(108, 20)
        Me.Label3.TabIndex = 34
        Me.Label3.Text = "Hasta Sucursal"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtHastaSucursal
        '
        Me.txtHastaSucursal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtHastaSucursal.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtHastaSucursal.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtHastaSucursal.Location = New System.Drawing.Point(156, 61)
        Me.txtHastaSucursal.MaxLength = 10
        Me.txtHastaSucursal.Name = "txtHastaSucursal"
        Me.txtHastaSucursal.Size = New System.Drawing.Size(70, 20)
        Me.txtHastaSucursal.TabIndex = 33
        Me.txtHastaSucursal.Text = "TXTHASTASUCURSAL"
        '
        'txtHastaFecha
        '
        Me.txtHastaFecha.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtHastaFecha.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtHastaFecha.Location = New System.Drawing.Point(156, 207)
        Me.txtHastaFecha.MaxLength = 10
        Me.txtHastaFecha.Name = "txtHastaFecha"
        Me.txtHastaFecha.Size = New System.Drawing.Size(100, 20)
        Me.txtHastaFecha.TabIndex = 275
        Me.txtHastaFecha.Text = "txtHastaFecha"
        '
        'txtDesdeFecha
        '
        Me.txtDesdeFecha.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDesdeFecha.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txtDesdeFecha.Location = New System.Drawing.Point(156, 183)
        Me.txtDesdeFecha.MaxLength = 10
        Me.txtDesdeFecha.Name = "txtDesdeFecha"
        Me.txtDesdeFecha.Size = New System.Drawing.Size(100, 20)
        Me.txtDesdeFecha.TabIndex = 274
        Me.txtDesdeFecha.Text = "txtDesdeFecha"
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label11.Location = New System.Drawing.Point(12, 207)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(136, 20)
        Me.Label11.TabIndex = 277
        Me.Label11.Text = "Hasta Fecha"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label8.Location = New System.Drawing.Point(12, 183)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(136, 20)
        Me.Label8.TabIndex = 276
        Me.Label8.Text = "Desde Fecha"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblHastaSucursalDestino
        '
        Me.lblHastaSucursalDestino.BackColor = System.Drawing.Color.Transparent
        Me.lblHastaSucursalDestino.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblHastaSucursalDestino.Location = New System.Drawing.Point(232, 109)
        Me.lblHastaSucursalDestino.Name = "lblHastaSucursalDestino"
        Me.lblHastaSucursalDestino.Size = New System.Drawing.Size(296, 20)
        Me.lblHastaSucursalDestino.TabIndex = 283
        Me.lblHastaSucursalDestino.Text = "lblHastaSucursalDestino"
        Me.lblHastaSucursalDestino.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label4.Location = New System.Drawing.Point(15, 110)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(135, 20)
        Me.Label4.TabIndex = 282
        Me.Label4.Text = "Hasta Sucursal Destino"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtHastaSucursalDestino
        '
        Me.txtHastaSucursalDestino.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtHastaSucursalDestino.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtHastaSucursalDestino.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtHastaSucursalDestino.Location = New System.Drawing.Point(156, 109)
        Me.txtHastaSucursalDestino.MaxLength = 10
        Me.txtHastaSucursalDestino.Name = "txtHastaSucursalDestino"
        Me.txtHastaSucursalDestino.Size = New System.Drawing.Size(70, 20)
        Me.txtHastaSucursalDestino.TabIndex = 281
        Me.txtHastaSucursalDestino.Text = "TXTHASTASUCURSAL"
        '
        'lblDesdeSucursalDestino
        '
        Me.lblDesdeSucursalDestino.BackColor = System.Drawing.Color.Transparent
        Me.lblDesdeSucursalDestino.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblDesdeSucursalDestino.Location = New System.Drawing.Point(232, 84)
        Me.lblDesdeSucursalDestino.Name = "lblDesdeSucursalDestino"
        Me.lblDesdeSucursalDestino.Size = New System.Drawing.Size(296, 20)
        Me.lblDesdeSucursalDestino.TabIndex = 280
        Me.lblDesdeSucursalDestino.Text = "lblDesdeSucursalDestino"
        Me.lblDesdeSucursalDestino.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label6.Location = New System.Drawing.Point(12, 85)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(138, 20)
        Me.Label6.TabIndex = 279
        Me.Label6.Text = "Desde Sucursal Destino"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDesdeSucursalDestino
        '
        Me.txtDesdeSucursalDestino.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDesdeSucursalDestino.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtDesdeSucursalDestino.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDesdeSucursalDestino.Location = New System.Drawing.Point(156, 84)
        Me.txtDesdeSucursalDestino.MaxLength = 10
        Me.txtDesdeSucursalDestino.Name = "txtDesdeSucursalDestino"
        Me.txtDesdeSucursalDestino.Size = New System.Drawing.Size(70, 20)
        Me.txtDesdeSucursalDestino.TabIndex = 278
        Me.txtDesdeSucursalDestino.Text = "TXTDESDESUCURSALDESTINO"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label2.Location = New System.Drawing.Point(15, 158)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(135, 20)
        Me.Label2.TabIndex = 287
        Me.Label2.Text = "Hasta Orden"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtHastaOrden
        '
        Me.txtHastaOrden.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtHastaOrden.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtHastaOrden.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtHastaOrden.Location = New System.Drawing.Point(156, 157)
        Me.txtHastaOrden.MaxLength = 10
        Me.txtHastaOrden.Name = "txtHastaOrden"
        Me.txtHastaOrden.Size = New System.Drawing.Size(70, 20)
        Me.txtHastaOrden.TabIndex = 286
        Me.txtHastaOrden.Text = "TXTHASTASUCURSAL"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label5.Location = New System.Drawing.Point(12, 133)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(138, 20)
        Me.Label5.TabIndex = 285
        Me.Label5.Text = "Desde Orden"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDesdeOrden
        '
        Me.txtDesdeOrden.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDesdeOrden.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtDesdeOrden.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDesdeOrden.Location = New System.Drawing.Point(156, 132)
        Me.txtDesdeOrden.MaxLength = 10
        Me.txtDesdeOrden.Name = "txtDesdeOrden"
        Me.txtDesdeOrden.Size = New System.Drawing.Size(70, 20)
        Me.txtDesdeOrden.TabIndex = 284
        Me.txtDesdeOrden.Text = "TXTDESDEORDEN"
        '
        'ControlPendienteOrdenTransferencia
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(688, 279)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtHastaOrden)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtDesdeOrden)
        Me.Controls.Add(Me.lblHastaSucursalDestino)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtHastaSucursalDestino)
        Me.Controls.Add(Me.lblDesdeSucursalDestino)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtDesdeSucursalDestino)
        Me.Controls.Add(Me.txtHastaFecha)
        Me.Controls.Add(Me.txtDesdeFecha)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.lblHastaSucursal)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtHastaSucursal)
        Me.Controls.Add(Me.lblDesdeSucursal)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtDesdeSucursal)
        Me.Controls.Add(Me.cmdLimpiar)
        Me.Controls.Add(Me.cmdMostrar)
        Me.Controls.Add(Me.ColorPicker1)
        Me.Controls.Add(Me.TopLeftColor)
        Me.Name = "ControlPendienteOrdenTransferencia"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ControlPendienteOrdenTransferencia"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents ColorPicker1 As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents cmdLimpiar As System.Windows.Forms.Button
    Friend WithEvents cmdMostrar As System.Windows.Forms.Button
    Friend WithEvents txtDesdeSucursal As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblDesdeSucursal As System.Windows.Forms.Label
    Friend WithEvents lblHastaSucursal As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtHastaSucursal As System.Windows.Forms.TextBox
    Friend WithEvents txtHastaFecha As Fecha.Fecha
    Friend WithEvents txtDesdeFecha As Fecha.Fecha
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblHastaSucursalDestino As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtHastaSucursalDestino As System.Windows.Forms.TextBox
    Friend WithEvents lblDesdeSucursalDestino As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtDesdeSucursalDestino As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtHastaOrden As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtDesdeOrden As System.Windows.Forms.TextBox
End Class
End Namespace
