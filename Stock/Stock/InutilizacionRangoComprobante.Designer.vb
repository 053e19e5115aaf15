Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InutilizacionRangoComprobante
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InutilizacionRangoComprobante))
        Me.WinPopup1 = New WinPopup.WinPopup()
        Me.cmdInutilizar = New System.Windows.Forms.Button()
        Me.TopLeftColor = New LaMarvin.Windows.Forms.ColorPicker()
        Me.BottomRightColor = New LaMarvin.Windows.Forms.ColorPicker()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtSucursal = New System.Windows.Forms.TextBox()
        Me.lblSucursal = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtNroTimbrado = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtPuntoExpedicion = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtDesdeRango = New System.Windows.Forms.TextBox()
        Me.txtHastaRango = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtSerie = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtMotivo = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtTipoComprobante = New System.Windows.Forms.TextBox()
        Me.cmdLimpiar = New System.Windows.Forms.Button()
        Me.lblTipoComprobante = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'WinPopup1
        '
        Me.WinPopup1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WinPopup1.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.WinPopup1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.WinPopup1.Location = New System.Drawing.Point(289, 214)
        Me.WinPopup1.Name = "WinPopup1"
        Me.WinPopup1.Size = New System.Drawing.Size(230, 100)
        Me.WinPopup1.TabIndex = 433
        Me.WinPopup1.Visible = False
        Me.WinPopup1.WinPopupAutoHide = False
        Me.WinPopup1.WinPopupAutoShow = False
        Me.WinPopup1.WinPopupGosth = False
        Me.WinPopup1.WinPopupGosthSpeed = 25
        '
        'cmdInutilizar
        '
        Me.cmdInutilizar.BackColor = System.Drawing.Color.Transparent
        Me.cmdInutilizar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdInutilizar.Location = New System.Drawing.Point(332, 75)
        Me.cmdInutilizar.Name = "cmdInutilizar"
        Me.cmdInutilizar.Size = New System.Drawing.Size(176, 23)
        Me.cmdInutilizar.TabIndex = 428
        Me.cmdInutilizar.Text = "&Inutilizar"
        Me.cmdInutilizar.UseVisualStyleBackColor = False
        '
        'TopLeftColor
        '
        Me.TopLeftColor.Color = System.Drawing.Color.SteelBlue
        Me.TopLeftColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TopLeftColor.ForeColor = System.Drawing.Color.Cyan
        Me.TopLeftColor.Location = New System.Drawing.Point(0, 0)
        Me.TopLeftColor.Name = "TopLeftColor"
        Me.TopLeftColor.Size = New System.Drawing.Size(12, 12)
        Me.TopLeftColor.TabIndex = 429
        Me.TopLeftColor.Text = "ColorPicker1"
        Me.TopLeftColor.TextDisplayed = False
        '
        'BottomRightColor
        '
        Me.BottomRightColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BottomRightColor.Color = System.Drawing.Color.PapayaWhip
        Me.BottomRightColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.BottomRightColor.Location = New System.Drawing.Point(508, 304)
        Me.BottomRightColor.Name = "BottomRightColor"
        Me.BottomRightColor.Size = New System.Drawing.Size(12, 12)
        Me.BottomRightColor.TabIndex = 439
        Me.BottomRightColor.Text = "ColorPicker1"
        Me.BottomRightColor.TextDisplayed = False
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(-9, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(128, 23)
        Me.Label6.TabIndex = 440
        Me.Label6.Text = "Sucursal"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtSucursal
        '
        Me.txtSucursal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSucursal.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSucursal.Location = New System.Drawing.Point(127, 19)
        Me.txtSucursal.MaxLength = 9
        Me.txtSucursal.Name = "txtSucursal"
        Me.txtSucursal.Size = New System.Drawing.Size(80, 20)
        Me.txtSucursal.TabIndex = 441
        Me.txtSucursal.Text = "TXTSUCURSAL"
        '
        'lblSucursal
        '
        Me.lblSucursal.BackColor = System.Drawing.Color.Transparent
        Me.lblSucursal.Location = New System.Drawing.Point(213, 16)
        Me.lblSucursal.Name = "lblSucursal"
        Me.lblSucursal.Size = New System.Drawing.Size(307, 23)
        Me.lblSucursal.TabIndex = 442
        Me.lblSucursal.Text = "lblSucursal"
        Me.lblSucursal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(-9, 66)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(128, 23)
        Me.Label7.TabIndex = 443
        Me.Label7.Text = "Número de Timbrado"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNroTimbrado
        '
        Me.txtNroTimbrado.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNroTimbrado.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNroTimbrado.Location = New System.Drawing.Point(127, 66)
        Me.txtNroTimbrado.MaxLength = 8
        Me.txtNroTimbrado.Name = "txtNroTimbrado"
        Me.txtNroTimbrado.Size = New System.Drawing.Size(152, 20)
        Me.txtNroTimbrado.TabIndex = 444
        Me.txtNroTimbrado.Text = "TXTNROTIMBRADO"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(-9, 39)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(128, 23)
        Me.Label8.TabIndex = 445
        Me.Label8.Text = "Punto de Expedición"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPuntoExpedicion
        '
        Me.txtPuntoExpedicion.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPuntoExpedicion.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtPuntoExpedicion.Location = New System.Drawing.Point(127, 42)
        Me.txtPuntoExpedicion.MaxLength = 8
        Me.txtPuntoExpedicion.Name = "txtPuntoExpedicion"
        Me.txtPuntoExpedicion.Size = New System.Drawing.Size(152, 20)
        Me.txtPuntoExpedicion.TabIndex = 446
        Me.txtPuntoExpedicion.Text = "TXTPUNTOEXPEDICION"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(-9, 90)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(128, 23)
        Me.Label9.TabIndex = 447
        Me.Label9.Text = "Desde Rango"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDesdeRango
        '
        Me.txtDesdeRango.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDesdeRango.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtDesdeRango.Location = New System.Drawing.Point(127, 93)
        Me.txtDesdeRango.MaxLength = 7
        Me.txtDesdeRango.Name = "txtDesdeRango"
        Me.txtDesdeRango.Size = New System.Drawing.Size(152, 20)
        Me.txtDesdeRango.TabIndex = 448
        Me.txtDesdeRango.Text = "TXTDESDERANGO"
        '
        'txtHastaRango
        '
        Me.txtHastaRango.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtHastaRango.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtHastaRango.Location = New System.Drawing.Point(127, 119)
        Me.txtHastaRango.MaxLength = 7
        Me.txtHastaRango.Name = "txtHastaRango"
        Me.txtHastaRango.Size = New System.Drawing.Size(152, 20)
        Me.txtHastaRango.TabIndex = 450
        Me.txtHastaRango.Text = "TXTHASTARANGO"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(-9, 116)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(128, 23)
        Me.Label10.TabIndex = 449
        Me.Label10.Text = "Hasta Rango"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(-9, 142)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(128, 23)
        Me.Label11.TabIndex = 451
        Me.Label11.Text = "Serie"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtSerie
        '
        Me.txtSerie.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSerie.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSerie.Location = New System.Drawing.Point(127, 145)
        Me.txtSerie.MaxLength = 2
        Me.txtSerie.Name = "txtSerie"
        Me.txtSerie.Size = New System.Drawing.Size(80, 20)
        Me.txtSerie.TabIndex = 452
        Me.txtSerie.Text = "TXTSERIE"
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Location = New System.Drawing.Point(-9, 174)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(128, 23)
        Me.Label12.TabIndex = 453
        Me.Label12.Text = "Motivo"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMotivo
        '
        Me.txtMotivo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMotivo.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtMotivo.Location = New System.Drawing.Point(127, 177)
        Me.txtMotivo.MaxLength = 150
        Me.txtMotivo.Multiline = True
        Me.txtMotivo.Name = "txtMotivo"
        Me.txtMotivo.Size = New System.Drawing.Size(152, 44)
        Me.txtMotivo.TabIndex = 454
        Me.txtMotivo.Text = "TXTMOTIVO"
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Location = New System.Drawing.Point(-9, 233)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(128, 23)
        Me.Label13.TabIndex = 455
        Me.Label13.Text = "Tipo de Comprobante"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTipoComprobante
        '
        Me.txtTipoComprobante.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTipoComprobante.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtTipoComprobante.Location = New System.Drawing.Point(127, 236)
        Me.txtTipoComprobante.MaxLength = 5
        Me.txtTipoComprobante.Name = "txtTipoComprobante"
        Me.txtTipoComprobante.Size = New System.Drawing.Size(152, 20)
        Me.txtTipoComprobante.TabIndex = 456
        Me.txtTipoComprobante.Text = "TXTTIPOCOMPROBANTE"
        '
        'cmdLimpiar
        '
        Me.cmdLimpiar.BackColor = System.Drawing.Color.Transparent
        Me.cmdLimpiar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdLimpiar.Location = New System.Drawing.Point(332, 97)
        Me.cmdLimpiar.Name = "cmdLimpiar"
        Me.cmdLimpiar.Size = New System.Drawing.Size(176, 23)
        Me.cmdLimpiar.TabIndex = 457
        Me.cmdLimpiar.Text = "&Limpiar"
        Me.cmdLimpiar.UseVisualStyleBackColor = False
        '
        'lblTipoComprobante
        '
        Me.lblTipoComprobante.BackColor = System.Drawing.Color.Transparent
        Me.lblTipoComprobante.Location = New System.Drawing.Point(285, 236)
        Me.lblTipoComprobante.Name = "lblTipoComprobante"
        Me.lblTipoComprobante.Size = New System.Drawing.Size(233, 23)
        Me.lblTipoComprobante.TabIndex = 458
        Me.lblTipoComprobante.Text = "lblTipoComprobante"
        Me.lblTipoComprobante.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'InutilizacionRangoComprobante
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(520, 317)
        Me.Controls.Add(Me.WinPopup1)
        Me.Controls.Add(Me.cmdLimpiar)
        Me.Controls.Add(Me.txtTipoComprobante)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.txtMotivo)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.txtSerie)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtHastaRango)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtDesdeRango)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtPuntoExpedicion)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtNroTimbrado)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.lblSucursal)
        Me.Controls.Add(Me.txtSucursal)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.BottomRightColor)
        Me.Controls.Add(Me.cmdInutilizar)
        Me.Controls.Add(Me.TopLeftColor)
        Me.Controls.Add(Me.lblTipoComprobante)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "InutilizacionRangoComprobante"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Inutilización de Rango de Comprobantes"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtSucursal As System.Windows.Forms.TextBox
    Friend WithEvents lblSucursal As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtNroTimbrado As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtPuntoExpedicion As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtDesdeRango As System.Windows.Forms.TextBox
    Friend WithEvents txtHastaRango As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtSerie As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtMotivo As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtTipoComprobante As System.Windows.Forms.TextBox
    Friend WithEvents cmdLimpiar As System.Windows.Forms.Button
    Friend WithEvents lblTipoComprobante As System.Windows.Forms.Label
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents cmdInutilizar As System.Windows.Forms.Button
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
End Class
End Namespace
