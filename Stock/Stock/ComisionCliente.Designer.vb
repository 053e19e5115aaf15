Namespace Stock
Partial Class ComisionCliente
    Inherits System.Windows.Forms.Form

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
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents dgDetalle As System.Windows.Forms.DataGrid
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents txtFocus As System.Windows.Forms.TextBox
    Friend WithEvents CodCliente As System.Windows.Forms.TextBox
    Friend WithEvents DesCliente As System.Windows.Forms.Label
    Friend WithEvents Comision As System.Windows.Forms.TextBox
    Friend WithEvents Label As System.Windows.Forms.Label
    Friend WithEvents DesProducto As System.Windows.Forms.TextBox
    Friend WithEvents CodProducto As System.Windows.Forms.TextBox
    Friend WithEvents CodComision As System.Windows.Forms.TextBox
    Friend WithEvents Control As System.Windows.Forms.TextBox
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdModificar As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
    Friend WithEvents BorrarDetalle As System.Windows.Forms.PictureBox
    Friend WithEvents Volcar1 As System.Windows.Forms.PictureBox

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ComisionCliente))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.WinPopup1 = New WinPopup.WinPopup
        Me.BorrarDetalle = New System.Windows.Forms.PictureBox
        Me.Volcar1 = New System.Windows.Forms.PictureBox
        Me.cmdBuscar = New System.Windows.Forms.Button
        Me.cmdEliminar = New System.Windows.Forms.Button
        Me.cmdCancelar = New System.Windows.Forms.Button
        Me.cmdGrabar = New System.Windows.Forms.Button
        Me.cmdModificar = New System.Windows.Forms.Button
        Me.cmdNuevo = New System.Windows.Forms.Button
        Me.Control = New System.Windows.Forms.TextBox
        Me.CodComision = New System.Windows.Forms.TextBox
        Me.DesCliente = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.CodCliente = New System.Windows.Forms.TextBox
        Me.Comision = New System.Windows.Forms.TextBox
        Me.Label = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.DesProducto = New System.Windows.Forms.TextBox
        Me.CodProducto = New System.Windows.Forms.TextBox
        Me.dgDetalle = New System.Windows.Forms.DataGrid
        Me.BottomRightColor = New LaMarvin.Windows.Forms.ColorPicker
        Me.TopLeftColor = New LaMarvin.Windows.Forms.ColorPicker
        Me.txtFocus = New System.Windows.Forms.TextBox
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.WinPopup1)
        Me.Panel1.Controls.Add(Me.BorrarDetalle)
        Me.Panel1.Controls.Add(Me.Volcar1)
        Me.Panel1.Controls.Add(Me.cmdBuscar)
        Me.Panel1.Controls.Add(Me.cmdEliminar)
        Me.Panel1.Controls.Add(Me.cmdCancelar)
        Me.Panel1.Controls.Add(Me.cmdGrabar)
        Me.Panel1.Controls.Add(Me.cmdModificar)
        Me.Panel1.Controls.Add(Me.cmdNuevo)
        Me.Panel1.Controls.Add(Me.Control)
        Me.Panel1.Controls.Add(Me.CodComision)
        Me.Panel1.Controls.Add(Me.DesCliente)
        Me.Panel1.Controls.Add(Me.Label31)
        Me.Panel1.Controls.Add(Me.CodCliente)
        Me.Panel1.Controls.Add(Me.Comision)
        Me.Panel1.Controls.Add(Me.Label)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.DesProducto)
        Me.Panel1.Controls.Add(Me.CodProducto)
        Me.Panel1.Controls.Add(Me.dgDetalle)
        Me.Panel1.Controls.Add(Me.BottomRightColor)
        Me.Panel1.Controls.Add(Me.TopLeftColor)
        Me.Panel1.Controls.Add(Me.txtFocus)
        Me.Panel1.Location = New System.Drawing.Point(8, 8)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(472, 312)
        Me.Panel1.TabIndex = 0
        '
        'WinPopup1
        '
        Me.WinPopup1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WinPopup1.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.WinPopup1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.WinPopup1.Location = New System.Drawing.Point(240, 208)
        Me.WinPopup1.Name = "WinPopup1"
        Me.WinPopup1.Size = New System.Drawing.Size(230, 100)
        Me.WinPopup1.TabIndex = 425
        Me.WinPopup1.Visible = False
        Me.WinPopup1.WinPopupAutoHide = False
        Me.WinPopup1.WinPopupAutoShow = False
        Me.WinPopup1.WinPopupGosth = False
        Me.WinPopup1.WinPopupGosthSpeed = 25
        '
        'BorrarDetalle
        '
        Me.BorrarDetalle.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BorrarDetalle.BackColor = System.Drawing.Color.WhiteSmoke
        Me.BorrarDetalle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.BorrarDetalle.Image = CType(resources.GetObject("BorrarDetalle.Image"), System.Drawing.Image)
        Me.BorrarDetalle.Location = New System.Drawing.Point(440, 128)
        Me.BorrarDetalle.Name = "BorrarDetalle"
        Me.BorrarDetalle.Size = New System.Drawing.Size(25, 25)
        Me.BorrarDetalle.TabIndex = 589
        Me.BorrarDetalle.TabStop = False
        '
        'Volcar1
        '
        Me.Volcar1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Volcar1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Volcar1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Volcar1.Image = CType(resources.GetObject("Volcar1.Image"), System.Drawing.Image)
        Me.Volcar1.Location = New System.Drawing.Point(440, 104)
        Me.Volcar1.Name = "Volcar1"
        Me.Volcar1.Size = New System.Drawing.Size(25, 25)
        Me.Volcar1.TabIndex = 588
        Me.Volcar1.TabStop = False
        '
        'cmdBuscar
        '
        Me.cmdBuscar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBuscar.BackColor = System.Drawing.Color.Transparent
        Me.cmdBuscar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdBuscar.Image = CType(resources.GetObject("cmdBuscar.Image"), System.Drawing.Image)
        Me.cmdBuscar.Location = New System.Drawing.Point(424, 40)
        Me.cmdBuscar.Name = "cmdBuscar"
        Me.cmdBuscar.Size = New System.Drawing.Size(40, 40)
        Me.cmdBuscar.TabIndex = 587
        '
        'cmdEliminar
        '
        Me.cmdEliminar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdEliminar.BackColor = System.Drawing.Color.Transparent
        Me.cmdEliminar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdEliminar.Image = CType(resources.GetObject("cmdEliminar.Image"), System.Drawing.Image)
        Me.cmdEliminar.Location = New System.Drawing.Point(384, 40)
        Me.cmdEliminar.Name = "cmdEliminar"
        Me.cmdEliminar.Size = New System.Drawing.Size(40, 40)
        Me.cmdEliminar.TabIndex = 586
        '
        'cmdCancelar
        '
        Me.cmdCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancelar.BackColor = System.Drawing.Color.Transparent
        Me.cmdCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdCancelar.Image = CType(resources.GetObject("cmdCancelar.Image"), System.Drawing.Image)
        Me.cmdCancelar.Location = New System.Drawing.Point(344, 40)
        Me.cmdCancelar.Name = "cmdCancelar"
        Me.cmdCancelar.Size = New System.Drawing.Size(40, 40)
        Me.cmdCancelar.TabIndex = 585
        '
        'cmdGrabar
        '
        Me.cmdGrabar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdGrabar.BackColor = System.Drawing.Color.Transparent
        Me.cmdGrabar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdGrabar.Image = CType(resources.GetObject("cmdGrabar.Image"), System.Drawing.Image)
        Me.cmdGrabar.Location = New System.Drawing.Point(424, 0)
        Me.cmdGrabar.Name = "cmdGrabar"
        Me.cmdGrabar.Size = New System.Drawing.Size(40, 40)
        Me.cmdGrabar.TabIndex = 584
        Me.cmdGrabar.Tag = ""
        '
        'cmdModificar
        '
        Me.cmdModificar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdModificar.BackColor = System.Drawing.Color.Transparent
        Me.cmdModificar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdModificar.Image = CType(resources.GetObject("cmdModificar.Image"), System.Drawing.Image)
        Me.cmdModificar.Location = New System.Drawing.Point(384, 0)
        Me.cmdModificar.Name = "cmdModificar"
        Me.cmdModificar.Size = New System.Drawing.Size(40, 40)
        Me.cmdModificar.TabIndex = 583
        '
        'cmdNuevo
        '
        Me.cmdNuevo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdNuevo.BackColor = System.Drawing.Color.Transparent
        Me.cmdNuevo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdNuevo.Image = CType(resources.GetObject("cmdNuevo.Image"), System.Drawing.Image)
        Me.cmdNuevo.Location = New System.Drawing.Point(344, 0)
        Me.cmdNuevo.Name = "cmdNuevo"
        Me.cmdNuevo.Size = New System.Drawing.Size(40, 40)
        Me.cmdNuevo.TabIndex = 582
        '
        'Control
        '
        Me.Control.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Control.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.Control.Enabled = False
        Me.Control.Location = New System.Drawing.Point(256, 16)
        Me.Control.Name = "Control"
        Me.Control.ReadOnly = True
        Me.Control.Size = New System.Drawing.Size(16, 20)
        Me.Control.TabIndex = 581
        Me.Control.Text = "CONTROL"
        Me.Control.Visible = False
        '
        'CodComision
        '
        Me.CodComision.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CodComision.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CodComision.Location = New System.Drawing.Point(168, 16)
        Me.CodComision.Name = "CodComision"
        Me.CodComision.ReadOnly = True
        Me.CodComision.Size = New System.Drawing.Size(80, 20)
        Me.CodComision.TabIndex = 580
        Me.CodComision.Text = "CODCOMISION"
        Me.CodComision.Visible = False
        '
        'DesCliente
        '
        Me.DesCliente.BackColor = System.Drawing.Color.Transparent
        Me.DesCliente.Location = New System.Drawing.Point(72, 40)
        Me.DesCliente.Name = "DesCliente"
        Me.DesCliente.Size = New System.Drawing.Size(272, 32)
        Me.DesCliente.TabIndex = 559
        Me.DesCliente.Text = "DesCliente"
        '
        'Label31
        '
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.Location = New System.Drawing.Point(24, 16)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(48, 16)
        Me.Label31.TabIndex = 558
        Me.Label31.Text = "Cliente:"
        '
        'CodCliente
        '
        Me.CodCliente.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CodCliente.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CodCliente.Location = New System.Drawing.Point(72, 16)
        Me.CodCliente.Name = "CodCliente"
        Me.CodCliente.Size = New System.Drawing.Size(80, 20)
        Me.CodCliente.TabIndex = 557
        Me.CodCliente.Text = "CODCLIENTE"
        '
        'Comision
        '
        Me.Comision.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Comision.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.Comision.Location = New System.Drawing.Point(344, 104)
        Me.Comision.Name = "Comision"
        Me.Comision.Size = New System.Drawing.Size(96, 20)
        Me.Comision.TabIndex = 545
        Me.Comision.Text = "COMISION"
        '
        'Label
        '
        Me.Label.BackColor = System.Drawing.Color.Transparent
        Me.Label.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label.Location = New System.Drawing.Point(344, 80)
        Me.Label.Name = "Label"
        Me.Label.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label.Size = New System.Drawing.Size(88, 23)
        Me.Label.TabIndex = 547
        Me.Label.Text = "Comision"
        Me.Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(120, 80)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(224, 23)
        Me.Label9.TabIndex = 550
        Me.Label9.Text = "Descripcion"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(8, 80)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(112, 23)
        Me.Label8.TabIndex = 549
        Me.Label8.Text = "Codigo"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DesProducto
        '
        Me.DesProducto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DesProducto.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.DesProducto.Location = New System.Drawing.Point(120, 104)
        Me.DesProducto.Name = "DesProducto"
        Me.DesProducto.ReadOnly = True
        Me.DesProducto.Size = New System.Drawing.Size(224, 20)
        Me.DesProducto.TabIndex = 548
        Me.DesProducto.Text = "DESPRODUCTO"
        '
        'CodProducto
        '
        Me.CodProducto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CodProducto.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.CodProducto.Location = New System.Drawing.Point(8, 104)
        Me.CodProducto.Name = "CodProducto"
        Me.CodProducto.Size = New System.Drawing.Size(112, 20)
        Me.CodProducto.TabIndex = 546
        Me.CodProducto.Text = "CODPRODUCTO"
        '
        'dgDetalle
        '
        Me.dgDetalle.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgDetalle.DataMember = ""
        Me.dgDetalle.FlatMode = True
        Me.dgDetalle.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgDetalle.Location = New System.Drawing.Point(8, 128)
        Me.dgDetalle.Name = "dgDetalle"
        Me.dgDetalle.Size = New System.Drawing.Size(432, 176)
        Me.dgDetalle.TabIndex = 428
        '
        'BottomRightColor
        '
        Me.BottomRightColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BottomRightColor.Color = System.Drawing.Color.PapayaWhip
        Me.BottomRightColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.BottomRightColor.Location = New System.Drawing.Point(432, 296)
        Me.BottomRightColor.Name = "BottomRightColor"
        Me.BottomRightColor.Size = New System.Drawing.Size(12, 12)
        Me.BottomRightColor.TabIndex = 427
        Me.BottomRightColor.Text = "ColorPicker1"
        Me.BottomRightColor.TextDisplayed = False
        '
        'TopLeftColor
        '
        Me.TopLeftColor.Color = System.Drawing.Color.SteelBlue
        Me.TopLeftColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.TopLeftColor.ForeColor = System.Drawing.Color.Cyan
        Me.TopLeftColor.Location = New System.Drawing.Point(0, 0)
        Me.TopLeftColor.Name = "TopLeftColor"
        Me.TopLeftColor.Size = New System.Drawing.Size(12, 8)
        Me.TopLeftColor.TabIndex = 426
        Me.TopLeftColor.Text = "ColorPicker1"
        Me.TopLeftColor.TextDisplayed = False
        '
        'txtFocus
        '
        Me.txtFocus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFocus.Location = New System.Drawing.Point(144, 152)
        Me.txtFocus.Name = "txtFocus"
        Me.txtFocus.Size = New System.Drawing.Size(152, 20)
        Me.txtFocus.TabIndex = 560
        Me.txtFocus.Text = "txtFocus"
        '
        'ComisionCliente
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(488, 330)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "ComisionCliente"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Comision por Cliente"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
