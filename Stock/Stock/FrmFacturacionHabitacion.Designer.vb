Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmFacturacionHabitacion
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tlpPrincipal = New System.Windows.Forms.TableLayoutPanel()
        Me.pnlCabecera = New System.Windows.Forms.Panel()
        Me.lblTituloDerecha = New System.Windows.Forms.Label()
        Me.lblSubtituloSistema = New System.Windows.Forms.Label()
        Me.lblTituloSistema = New System.Windows.Forms.Label()
        Me.pnlNumeroFactura = New System.Windows.Forms.Panel()
        Me.txtNumeroFactura = New System.Windows.Forms.TextBox()
        Me.lblFacturaNumeroTexto = New System.Windows.Forms.Label()
        Me.pnlFecha = New System.Windows.Forms.Panel()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.lblFechaTexto = New System.Windows.Forms.Label()
        Me.grpCliente = New System.Windows.Forms.GroupBox()
        Me.tlpCliente = New System.Windows.Forms.TableLayoutPanel()
        Me.lblRucCiTexto = New System.Windows.Forms.Label()
        Me.txtRucCi = New System.Windows.Forms.TextBox()
        Me.lblNombreRazonSocialTexto = New System.Windows.Forms.Label()
        Me.txtNombreRazonSocial = New System.Windows.Forms.TextBox()
        Me.tlpTotales = New System.Windows.Forms.TableLayoutPanel()
        Me.grpResumenTotales = New System.Windows.Forms.GroupBox()
        Me.tlpResumenTotales = New System.Windows.Forms.TableLayoutPanel()
        Me.lblSubtotalTexto = New System.Windows.Forms.Label()
        Me.lblSubtotal = New System.Windows.Forms.Label()
        Me.pnlTotalPagar = New System.Windows.Forms.Panel()
        Me.lblTotalPagar = New System.Windows.Forms.Label()
        Me.lblTotalPagarTexto = New System.Windows.Forms.Label()
        Me.grpIva = New System.Windows.Forms.GroupBox()
        Me.tlpIva = New System.Windows.Forms.TableLayoutPanel()
        Me.lblIva5Texto = New System.Windows.Forms.Label()
        Me.lblIva5 = New System.Windows.Forms.Label()
        Me.lblIva10Texto = New System.Windows.Forms.Label()
        Me.lblIva10 = New System.Windows.Forms.Label()
        Me.pnlTotalIva = New System.Windows.Forms.Panel()
        Me.lblTotalIva = New System.Windows.Forms.Label()
        Me.lblTotalIvaTexto = New System.Windows.Forms.Label()
        Me.pnlBotones = New System.Windows.Forms.Panel()
        Me.btnGuardarImprimir = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.tlpPrincipal.SuspendLayout()
        Me.pnlCabecera.SuspendLayout()
        Me.pnlNumeroFactura.SuspendLayout()
        Me.pnlFecha.SuspendLayout()
        Me.grpCliente.SuspendLayout()
        Me.tlpCliente.SuspendLayout()
        Me.tlpTotales.SuspendLayout()
        Me.grpResumenTotales.SuspendLayout()
        Me.tlpResumenTotales.SuspendLayout()
        Me.pnlTotalPagar.SuspendLayout()
        Me.grpIva.SuspendLayout()
        Me.tlpIva.SuspendLayout()
        Me.pnlTotalIva.SuspendLayout()
        Me.pnlBotones.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpPrincipal
        '
        Me.tlpPrincipal.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.tlpPrincipal.ColumnCount = 1
        Me.tlpPrincipal.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpPrincipal.Controls.Add(Me.pnlCabecera, 0, 0)
        Me.tlpPrincipal.Controls.Add(Me.pnlNumeroFactura, 0, 1)
        Me.tlpPrincipal.Controls.Add(Me.pnlFecha, 0, 2)
        Me.tlpPrincipal.Controls.Add(Me.grpCliente, 0, 3)
        Me.tlpPrincipal.Controls.Add(Me.tlpTotales, 0, 4)
        Me.tlpPrincipal.Controls.Add(Me.pnlBotones, 0, 5)
        Me.tlpPrincipal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpPrincipal.Location = New System.Drawing.Point(0, 0)
        Me.tlpPrincipal.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpPrincipal.Name = "tlpPrincipal"
        Me.tlpPrincipal.Padding = New System.Windows.Forms.Padding(20, 14, 20, 14)
        Me.tlpPrincipal.RowCount = 6
        Me.tlpPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 88.0!))
        Me.tlpPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 92.0!))
        Me.tlpPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 54.0!))
        Me.tlpPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 125.0!))
        Me.tlpPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpPrincipal.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 86.0!))
        Me.tlpPrincipal.Size = New System.Drawing.Size(1100, 690)
        Me.tlpPrincipal.TabIndex = 0
        '
        'pnlCabecera
        '
        Me.pnlCabecera.BackColor = System.Drawing.Color.White
        Me.pnlCabecera.Controls.Add(Me.lblTituloDerecha)
        Me.pnlCabecera.Controls.Add(Me.lblSubtituloSistema)
        Me.pnlCabecera.Controls.Add(Me.lblTituloSistema)
        Me.pnlCabecera.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlCabecera.Location = New System.Drawing.Point(23, 17)
        Me.pnlCabecera.Name = "pnlCabecera"
        Me.pnlCabecera.Size = New System.Drawing.Size(1054, 82)
        Me.pnlCabecera.TabIndex = 0
        '
        'lblTituloDerecha
        '
        Me.lblTituloDerecha.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTituloDerecha.Font = New System.Drawing.Font("Segoe UI", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblTituloDerecha.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(126, Byte), Integer))
        Me.lblTituloDerecha.Location = New System.Drawing.Point(700, 18)
        Me.lblTituloDerecha.Name = "lblTituloDerecha"
        Me.lblTituloDerecha.Size = New System.Drawing.Size(330, 48)
        Me.lblTituloDerecha.TabIndex = 2
        Me.lblTituloDerecha.Text = "Facturación de" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Habitaciones y Consumos"
        Me.lblTituloDerecha.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSubtituloSistema
        '
        Me.lblSubtituloSistema.AutoSize = True
        Me.lblSubtituloSistema.Font = New System.Drawing.Font("Segoe UI", 10.5!)
        Me.lblSubtituloSistema.ForeColor = System.Drawing.Color.FromArgb(CType(CType(93, Byte), Integer), CType(CType(108, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblSubtituloSistema.Location = New System.Drawing.Point(22, 49)
        Me.lblSubtituloSistema.Name = "lblSubtituloSistema"
        Me.lblSubtituloSistema.Size = New System.Drawing.Size(149, 19)
        Me.lblSubtituloSistema.TabIndex = 1
        Me.lblSubtituloSistema.Text = "Sistema Administrativo"
        '
        'lblTituloSistema
        '
        Me.lblTituloSistema.AutoSize = True
        Me.lblTituloSistema.Font = New System.Drawing.Font("Segoe UI", 20.0!, System.Drawing.FontStyle.Bold)
        Me.lblTituloSistema.ForeColor = System.Drawing.Color.FromArgb(CType(CType(27, Byte), Integer), CType(CType(52, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.lblTituloSistema.Location = New System.Drawing.Point(18, 12)
        Me.lblTituloSistema.Name = "lblTituloSistema"
        Me.lblTituloSistema.Size = New System.Drawing.Size(106, 37)
        Me.lblTituloSistema.TabIndex = 0
        Me.lblTituloSistema.Text = "MOTEL"
        '
        'pnlNumeroFactura
        '
        Me.pnlNumeroFactura.BackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pnlNumeroFactura.Controls.Add(Me.txtNumeroFactura)
        Me.pnlNumeroFactura.Controls.Add(Me.lblFacturaNumeroTexto)
        Me.pnlNumeroFactura.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlNumeroFactura.Location = New System.Drawing.Point(23, 105)
        Me.pnlNumeroFactura.Name = "pnlNumeroFactura"
        Me.pnlNumeroFactura.Padding = New System.Windows.Forms.Padding(18, 12, 18, 12)
        Me.pnlNumeroFactura.Size = New System.Drawing.Size(1054, 86)
        Me.pnlNumeroFactura.TabIndex = 1
        '
        'txtNumeroFactura
        '
        Me.txtNumeroFactura.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNumeroFactura.BackColor = System.Drawing.Color.White
        Me.txtNumeroFactura.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNumeroFactura.Font = New System.Drawing.Font("Segoe UI", 28.0!, System.Drawing.FontStyle.Bold)
        Me.txtNumeroFactura.ForeColor = System.Drawing.Color.FromArgb(CType(CType(17, Byte), Integer), CType(CType(47, Byte), Integer), CType(CType(88, Byte), Integer))
        Me.txtNumeroFactura.Location = New System.Drawing.Point(270, 14)
        Me.txtNumeroFactura.Name = "txtNumeroFactura"
        Me.txtNumeroFactura.ReadOnly = True
        Me.txtNumeroFactura.Size = New System.Drawing.Size(760, 57)
        Me.txtNumeroFactura.TabIndex = 1
        Me.txtNumeroFactura.TabStop = False
        Me.txtNumeroFactura.Text = "000000"
        '
        'lblFacturaNumeroTexto
        '
        Me.lblFacturaNumeroTexto.Font = New System.Drawing.Font("Segoe UI", 18.0!, System.Drawing.FontStyle.Bold)
        Me.lblFacturaNumeroTexto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(18, Byte), Integer), CType(CType(57, Byte), Integer), CType(CType(104, Byte), Integer))
        Me.lblFacturaNumeroTexto.Location = New System.Drawing.Point(18, 19)
        Me.lblFacturaNumeroTexto.Name = "lblFacturaNumeroTexto"
        Me.lblFacturaNumeroTexto.Size = New System.Drawing.Size(240, 46)
        Me.lblFacturaNumeroTexto.TabIndex = 0
        Me.lblFacturaNumeroTexto.Text = "FACTURA N°"
        Me.lblFacturaNumeroTexto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlFecha
        '
        Me.pnlFecha.BackColor = System.Drawing.Color.White
        Me.pnlFecha.Controls.Add(Me.TextBox5)
        Me.pnlFecha.Controls.Add(Me.lblFechaTexto)
        Me.pnlFecha.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFecha.Location = New System.Drawing.Point(23, 197)
        Me.pnlFecha.Name = "pnlFecha"
        Me.pnlFecha.Size = New System.Drawing.Size(1054, 48)
        Me.pnlFecha.TabIndex = 2
        '
        'TextBox5
        '
        Me.TextBox5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox5.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox5.Location = New System.Drawing.Point(93, 9)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(165, 25)
        Me.TextBox5.TabIndex = 4
        Me.TextBox5.Text = "TextBox5"
        '
        'lblFechaTexto
        '
        Me.lblFechaTexto.AutoSize = True
        Me.lblFechaTexto.Font = New System.Drawing.Font("Segoe UI", 10.5!, System.Drawing.FontStyle.Bold)
        Me.lblFechaTexto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(31, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(78, Byte), Integer))
        Me.lblFechaTexto.Location = New System.Drawing.Point(17, 14)
        Me.lblFechaTexto.Name = "lblFechaTexto"
        Me.lblFechaTexto.Size = New System.Drawing.Size(51, 19)
        Me.lblFechaTexto.TabIndex = 0
        Me.lblFechaTexto.Text = "Fecha:"
        '
        'grpCliente
        '
        Me.grpCliente.BackColor = System.Drawing.Color.White
        Me.grpCliente.Controls.Add(Me.tlpCliente)
        Me.grpCliente.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpCliente.Font = New System.Drawing.Font("Segoe UI", 11.0!, System.Drawing.FontStyle.Bold)
        Me.grpCliente.ForeColor = System.Drawing.Color.FromArgb(CType(CType(27, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(126, Byte), Integer))
        Me.grpCliente.Location = New System.Drawing.Point(23, 251)
        Me.grpCliente.Name = "grpCliente"
        Me.grpCliente.Padding = New System.Windows.Forms.Padding(14, 10, 14, 12)
        Me.grpCliente.Size = New System.Drawing.Size(1054, 119)
        Me.grpCliente.TabIndex = 3
        Me.grpCliente.TabStop = False
        Me.grpCliente.Text = "Cliente"
        '
        'tlpCliente
        '
        Me.tlpCliente.ColumnCount = 4
        Me.tlpCliente.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 105.0!))
        Me.tlpCliente.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 35.0!))
        Me.tlpCliente.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 185.0!))
        Me.tlpCliente.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 65.0!))
        Me.tlpCliente.Controls.Add(Me.lblRucCiTexto, 0, 0)
        Me.tlpCliente.Controls.Add(Me.txtRucCi, 1, 0)
        Me.tlpCliente.Controls.Add(Me.lblNombreRazonSocialTexto, 2, 0)
        Me.tlpCliente.Controls.Add(Me.txtNombreRazonSocial, 3, 0)
        Me.tlpCliente.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpCliente.Location = New System.Drawing.Point(14, 30)
        Me.tlpCliente.Name = "tlpCliente"
        Me.tlpCliente.Padding = New System.Windows.Forms.Padding(0, 8, 0, 0)
        Me.tlpCliente.RowCount = 1
        Me.tlpCliente.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpCliente.Size = New System.Drawing.Size(1026, 77)
        Me.tlpCliente.TabIndex = 0
        '
        'lblRucCiTexto
        '
        Me.lblRucCiTexto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblRucCiTexto.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblRucCiTexto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(31, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(78, Byte), Integer))
        Me.lblRucCiTexto.Location = New System.Drawing.Point(3, 8)
        Me.lblRucCiTexto.Name = "lblRucCiTexto"
        Me.lblRucCiTexto.Size = New System.Drawing.Size(99, 69)
        Me.lblRucCiTexto.TabIndex = 0
        Me.lblRucCiTexto.Text = "CODIGO:"
        Me.lblRucCiTexto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtRucCi
        '
        Me.txtRucCi.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRucCi.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtRucCi.Font = New System.Drawing.Font("Segoe UI", 10.5!)
        Me.txtRucCi.Location = New System.Drawing.Point(108, 29)
        Me.txtRucCi.Name = "txtRucCi"
        Me.txtRucCi.Size = New System.Drawing.Size(251, 26)
        Me.txtRucCi.TabIndex = 1
        '
        'lblNombreRazonSocialTexto
        '
        Me.lblNombreRazonSocialTexto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNombreRazonSocialTexto.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblNombreRazonSocialTexto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(31, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(78, Byte), Integer))
        Me.lblNombreRazonSocialTexto.Location = New System.Drawing.Point(365, 8)
        Me.lblNombreRazonSocialTexto.Name = "lblNombreRazonSocialTexto"
        Me.lblNombreRazonSocialTexto.Size = New System.Drawing.Size(179, 69)
        Me.lblNombreRazonSocialTexto.TabIndex = 2
        Me.lblNombreRazonSocialTexto.Text = "Nombre o Razón Social:"
        Me.lblNombreRazonSocialTexto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtNombreRazonSocial
        '
        Me.txtNombreRazonSocial.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNombreRazonSocial.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNombreRazonSocial.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNombreRazonSocial.Font = New System.Drawing.Font("Segoe UI", 10.5!, System.Drawing.FontStyle.Bold)
        Me.txtNombreRazonSocial.Location = New System.Drawing.Point(550, 29)
        Me.txtNombreRazonSocial.Name = "txtNombreRazonSocial"
        Me.txtNombreRazonSocial.Size = New System.Drawing.Size(473, 26)
        Me.txtNombreRazonSocial.TabIndex = 3
        '
        'tlpTotales
        '
        Me.tlpTotales.ColumnCount = 2
        Me.tlpTotales.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 54.0!))
        Me.tlpTotales.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 46.0!))
        Me.tlpTotales.Controls.Add(Me.grpResumenTotales, 0, 0)
        Me.tlpTotales.Controls.Add(Me.grpIva, 1, 0)
        Me.tlpTotales.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpTotales.Location = New System.Drawing.Point(23, 376)
        Me.tlpTotales.Name = "tlpTotales"
        Me.tlpTotales.RowCount = 1
        Me.tlpTotales.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpTotales.Size = New System.Drawing.Size(1054, 211)
        Me.tlpTotales.TabIndex = 4
        '
        'grpResumenTotales
        '
        Me.grpResumenTotales.BackColor = System.Drawing.Color.White
        Me.grpResumenTotales.Controls.Add(Me.tlpResumenTotales)
        Me.grpResumenTotales.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpResumenTotales.Font = New System.Drawing.Font("Segoe UI", 11.0!, System.Drawing.FontStyle.Bold)
        Me.grpResumenTotales.ForeColor = System.Drawing.Color.FromArgb(CType(CType(27, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(126, Byte), Integer))
        Me.grpResumenTotales.Location = New System.Drawing.Point(3, 3)
        Me.grpResumenTotales.Name = "grpResumenTotales"
        Me.grpResumenTotales.Padding = New System.Windows.Forms.Padding(14)
        Me.grpResumenTotales.Size = New System.Drawing.Size(563, 205)
        Me.grpResumenTotales.TabIndex = 0
        Me.grpResumenTotales.TabStop = False
        Me.grpResumenTotales.Text = "Resumen de totales"
        '
        'tlpResumenTotales
        '
        Me.tlpResumenTotales.ColumnCount = 2
        Me.tlpResumenTotales.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 48.0!))
        Me.tlpResumenTotales.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 52.0!))
        Me.tlpResumenTotales.Controls.Add(Me.lblSubtotalTexto, 0, 0)
        Me.tlpResumenTotales.Controls.Add(Me.lblSubtotal, 1, 0)
        Me.tlpResumenTotales.Controls.Add(Me.pnlTotalPagar, 0, 1)
        Me.tlpResumenTotales.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpResumenTotales.Location = New System.Drawing.Point(14, 34)
        Me.tlpResumenTotales.Name = "tlpResumenTotales"
        Me.tlpResumenTotales.RowCount = 2
        Me.tlpResumenTotales.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 54.0!))
        Me.tlpResumenTotales.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpResumenTotales.Size = New System.Drawing.Size(535, 157)
        Me.tlpResumenTotales.TabIndex = 0
        '
        'lblSubtotalTexto
        '
        Me.lblSubtotalTexto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSubtotalTexto.Font = New System.Drawing.Font("Segoe UI", 10.5!)
        Me.lblSubtotalTexto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(31, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(78, Byte), Integer))
        Me.lblSubtotalTexto.Location = New System.Drawing.Point(3, 0)
        Me.lblSubtotalTexto.Name = "lblSubtotalTexto"
        Me.lblSubtotalTexto.Size = New System.Drawing.Size(250, 54)
        Me.lblSubtotalTexto.TabIndex = 0
        Me.lblSubtotalTexto.Text = "Subtotal:"
        Me.lblSubtotalTexto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSubtotal
        '
        Me.lblSubtotal.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.lblSubtotal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSubtotal.Font = New System.Drawing.Font("Segoe UI", 13.0!, System.Drawing.FontStyle.Bold)
        Me.lblSubtotal.ForeColor = System.Drawing.Color.FromArgb(CType(CType(31, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(78, Byte), Integer))
        Me.lblSubtotal.Location = New System.Drawing.Point(259, 5)
        Me.lblSubtotal.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.lblSubtotal.Name = "lblSubtotal"
        Me.lblSubtotal.Padding = New System.Windows.Forms.Padding(0, 0, 12, 0)
        Me.lblSubtotal.Size = New System.Drawing.Size(273, 44)
        Me.lblSubtotal.TabIndex = 1
        Me.lblSubtotal.Text = "0"
        Me.lblSubtotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlTotalPagar
        '
        Me.pnlTotalPagar.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tlpResumenTotales.SetColumnSpan(Me.pnlTotalPagar, 2)
        Me.pnlTotalPagar.Controls.Add(Me.lblTotalPagar)
        Me.pnlTotalPagar.Controls.Add(Me.lblTotalPagarTexto)
        Me.pnlTotalPagar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTotalPagar.Location = New System.Drawing.Point(3, 57)
        Me.pnlTotalPagar.Name = "pnlTotalPagar"
        Me.pnlTotalPagar.Size = New System.Drawing.Size(529, 97)
        Me.pnlTotalPagar.TabIndex = 2
        '
        'lblTotalPagar
        '
        Me.lblTotalPagar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTotalPagar.Font = New System.Drawing.Font("Segoe UI", 24.0!, System.Drawing.FontStyle.Bold)
        Me.lblTotalPagar.ForeColor = System.Drawing.Color.FromArgb(CType(CType(18, Byte), Integer), CType(CType(57, Byte), Integer), CType(CType(104, Byte), Integer))
        Me.lblTotalPagar.Location = New System.Drawing.Point(240, 18)
        Me.lblTotalPagar.Name = "lblTotalPagar"
        Me.lblTotalPagar.Size = New System.Drawing.Size(270, 60)
        Me.lblTotalPagar.TabIndex = 1
        Me.lblTotalPagar.Text = "0"
        Me.lblTotalPagar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTotalPagarTexto
        '
        Me.lblTotalPagarTexto.AutoSize = True
        Me.lblTotalPagarTexto.Font = New System.Drawing.Font("Segoe UI", 14.0!, System.Drawing.FontStyle.Bold)
        Me.lblTotalPagarTexto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(20, Byte), Integer), CType(CType(57, Byte), Integer), CType(CType(108, Byte), Integer))
        Me.lblTotalPagarTexto.Location = New System.Drawing.Point(16, 33)
        Me.lblTotalPagarTexto.Name = "lblTotalPagarTexto"
        Me.lblTotalPagarTexto.Size = New System.Drawing.Size(133, 25)
        Me.lblTotalPagarTexto.TabIndex = 0
        Me.lblTotalPagarTexto.Text = "Total a pagar:"
        '
        'grpIva
        '
        Me.grpIva.BackColor = System.Drawing.Color.White
        Me.grpIva.Controls.Add(Me.tlpIva)
        Me.grpIva.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpIva.Font = New System.Drawing.Font("Segoe UI", 11.0!, System.Drawing.FontStyle.Bold)
        Me.grpIva.ForeColor = System.Drawing.Color.FromArgb(CType(CType(27, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(126, Byte), Integer))
        Me.grpIva.Location = New System.Drawing.Point(572, 3)
        Me.grpIva.Name = "grpIva"
        Me.grpIva.Padding = New System.Windows.Forms.Padding(14)
        Me.grpIva.Size = New System.Drawing.Size(479, 205)
        Me.grpIva.TabIndex = 1
        Me.grpIva.TabStop = False
        Me.grpIva.Text = "Liquidación de IVA"
        '
        'tlpIva
        '
        Me.tlpIva.ColumnCount = 2
        Me.tlpIva.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 46.0!))
        Me.tlpIva.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 54.0!))
        Me.tlpIva.Controls.Add(Me.lblIva5Texto, 0, 0)
        Me.tlpIva.Controls.Add(Me.lblIva5, 1, 0)
        Me.tlpIva.Controls.Add(Me.lblIva10Texto, 0, 1)
        Me.tlpIva.Controls.Add(Me.lblIva10, 1, 1)
        Me.tlpIva.Controls.Add(Me.pnlTotalIva, 0, 2)
        Me.tlpIva.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpIva.Location = New System.Drawing.Point(14, 34)
        Me.tlpIva.Name = "tlpIva"
        Me.tlpIva.RowCount = 3
        Me.tlpIva.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 48.0!))
        Me.tlpIva.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 48.0!))
        Me.tlpIva.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpIva.Size = New System.Drawing.Size(451, 157)
        Me.tlpIva.TabIndex = 0
        '
        'lblIva5Texto
        '
        Me.lblIva5Texto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblIva5Texto.Font = New System.Drawing.Font("Segoe UI", 10.5!)
        Me.lblIva5Texto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(31, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(78, Byte), Integer))
        Me.lblIva5Texto.Location = New System.Drawing.Point(3, 0)
        Me.lblIva5Texto.Name = "lblIva5Texto"
        Me.lblIva5Texto.Size = New System.Drawing.Size(201, 48)
        Me.lblIva5Texto.TabIndex = 0
        Me.lblIva5Texto.Text = "IVA 5%:"
        Me.lblIva5Texto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblIva5
        '
        Me.lblIva5.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.lblIva5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblIva5.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblIva5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(31, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(78, Byte), Integer))
        Me.lblIva5.Location = New System.Drawing.Point(210, 4)
        Me.lblIva5.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lblIva5.Name = "lblIva5"
        Me.lblIva5.Padding = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.lblIva5.Size = New System.Drawing.Size(238, 40)
        Me.lblIva5.TabIndex = 1
        Me.lblIva5.Text = "0"
        Me.lblIva5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblIva10Texto
        '
        Me.lblIva10Texto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblIva10Texto.Font = New System.Drawing.Font("Segoe UI", 10.5!)
        Me.lblIva10Texto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(31, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(78, Byte), Integer))
        Me.lblIva10Texto.Location = New System.Drawing.Point(3, 48)
        Me.lblIva10Texto.Name = "lblIva10Texto"
        Me.lblIva10Texto.Size = New System.Drawing.Size(201, 48)
        Me.lblIva10Texto.TabIndex = 2
        Me.lblIva10Texto.Text = "IVA 10%:"
        Me.lblIva10Texto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblIva10
        '
        Me.lblIva10.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.lblIva10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblIva10.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblIva10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(31, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(78, Byte), Integer))
        Me.lblIva10.Location = New System.Drawing.Point(210, 52)
        Me.lblIva10.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lblIva10.Name = "lblIva10"
        Me.lblIva10.Padding = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.lblIva10.Size = New System.Drawing.Size(238, 40)
        Me.lblIva10.TabIndex = 3
        Me.lblIva10.Text = "0"
        Me.lblIva10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlTotalIva
        '
        Me.pnlTotalIva.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tlpIva.SetColumnSpan(Me.pnlTotalIva, 2)
        Me.pnlTotalIva.Controls.Add(Me.lblTotalIva)
        Me.pnlTotalIva.Controls.Add(Me.lblTotalIvaTexto)
        Me.pnlTotalIva.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTotalIva.Location = New System.Drawing.Point(3, 99)
        Me.pnlTotalIva.Name = "pnlTotalIva"
        Me.pnlTotalIva.Size = New System.Drawing.Size(445, 55)
        Me.pnlTotalIva.TabIndex = 4
        '
        'lblTotalIva
        '
        Me.lblTotalIva.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTotalIva.Font = New System.Drawing.Font("Segoe UI", 14.0!, System.Drawing.FontStyle.Bold)
        Me.lblTotalIva.ForeColor = System.Drawing.Color.FromArgb(CType(CType(18, Byte), Integer), CType(CType(57, Byte), Integer), CType(CType(104, Byte), Integer))
        Me.lblTotalIva.Location = New System.Drawing.Point(220, 10)
        Me.lblTotalIva.Name = "lblTotalIva"
        Me.lblTotalIva.Size = New System.Drawing.Size(208, 35)
        Me.lblTotalIva.TabIndex = 1
        Me.lblTotalIva.Text = "0"
        Me.lblTotalIva.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTotalIvaTexto
        '
        Me.lblTotalIvaTexto.AutoSize = True
        Me.lblTotalIvaTexto.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblTotalIvaTexto.ForeColor = System.Drawing.Color.FromArgb(CType(CType(18, Byte), Integer), CType(CType(57, Byte), Integer), CType(CType(104, Byte), Integer))
        Me.lblTotalIvaTexto.Location = New System.Drawing.Point(12, 17)
        Me.lblTotalIvaTexto.Name = "lblTotalIvaTexto"
        Me.lblTotalIvaTexto.Size = New System.Drawing.Size(82, 21)
        Me.lblTotalIvaTexto.TabIndex = 0
        Me.lblTotalIvaTexto.Text = "Total IVA:"
        '
        'pnlBotones
        '
        Me.pnlBotones.BackColor = System.Drawing.Color.White
        Me.pnlBotones.Controls.Add(Me.btnGuardarImprimir)
        Me.pnlBotones.Controls.Add(Me.btnCancelar)
        Me.pnlBotones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBotones.Location = New System.Drawing.Point(23, 593)
        Me.pnlBotones.Name = "pnlBotones"
        Me.pnlBotones.Size = New System.Drawing.Size(1054, 80)
        Me.pnlBotones.TabIndex = 5
        '
        'btnGuardarImprimir
        '
        Me.btnGuardarImprimir.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnGuardarImprimir.BackColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(118, Byte), Integer), CType(CType(211, Byte), Integer))
        Me.btnGuardarImprimir.FlatAppearance.BorderSize = 0
        Me.btnGuardarImprimir.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(24, Byte), Integer), CType(CType(92, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.btnGuardarImprimir.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(31, Byte), Integer), CType(CType(104, Byte), Integer), CType(CType(196, Byte), Integer))
        Me.btnGuardarImprimir.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGuardarImprimir.Font = New System.Drawing.Font("Segoe UI", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnGuardarImprimir.ForeColor = System.Drawing.Color.White
        Me.btnGuardarImprimir.Location = New System.Drawing.Point(764, 18)
        Me.btnGuardarImprimir.Name = "btnGuardarImprimir"
        Me.btnGuardarImprimir.Size = New System.Drawing.Size(280, 48)
        Me.btnGuardarImprimir.TabIndex = 1
        Me.btnGuardarImprimir.Text = "GUARDAR E IMPRIMIR"
        Me.btnGuardarImprimir.UseVisualStyleBackColor = False
        '
        'btnCancelar
        '
        Me.btnCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCancelar.BackColor = System.Drawing.Color.White
        Me.btnCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancelar.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(186, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(211, Byte), Integer))
        Me.btnCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancelar.Font = New System.Drawing.Font("Segoe UI", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnCancelar.ForeColor = System.Drawing.Color.FromArgb(CType(CType(57, Byte), Integer), CType(CType(69, Byte), Integer), CType(CType(86, Byte), Integer))
        Me.btnCancelar.Location = New System.Drawing.Point(10, 18)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(230, 48)
        Me.btnCancelar.TabIndex = 0
        Me.btnCancelar.Text = "CANCELAR"
        Me.btnCancelar.UseVisualStyleBackColor = False
        '
        'FrmFacturacionHabitacion
        '
        Me.AcceptButton = Me.btnGuardarImprimir
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.CancelButton = Me.btnCancelar
        Me.ClientSize = New System.Drawing.Size(1100, 690)
        Me.Controls.Add(Me.tlpPrincipal)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.5!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmFacturacionHabitacion"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Facturación - Habitación"
        Me.tlpPrincipal.ResumeLayout(False)
        Me.pnlCabecera.ResumeLayout(False)
        Me.pnlCabecera.PerformLayout()
        Me.pnlNumeroFactura.ResumeLayout(False)
        Me.pnlNumeroFactura.PerformLayout()
        Me.pnlFecha.ResumeLayout(False)
        Me.pnlFecha.PerformLayout()
        Me.grpCliente.ResumeLayout(False)
        Me.tlpCliente.ResumeLayout(False)
        Me.tlpCliente.PerformLayout()
        Me.tlpTotales.ResumeLayout(False)
        Me.grpResumenTotales.ResumeLayout(False)
        Me.tlpResumenTotales.ResumeLayout(False)
        Me.pnlTotalPagar.ResumeLayout(False)
        Me.pnlTotalPagar.PerformLayout()
        Me.grpIva.ResumeLayout(False)
        Me.tlpIva.ResumeLayout(False)
        Me.pnlTotalIva.ResumeLayout(False)
        Me.pnlTotalIva.PerformLayout()
        Me.pnlBotones.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tlpPrincipal As TableLayoutPanel
    Friend WithEvents pnlCabecera As Panel
    Friend WithEvents lblTituloSistema As Label
    Friend WithEvents lblSubtituloSistema As Label
    Friend WithEvents lblTituloDerecha As Label
    Friend WithEvents pnlNumeroFactura As Panel
    Friend WithEvents lblFacturaNumeroTexto As Label
    Friend WithEvents txtNumeroFactura As TextBox
    Friend WithEvents pnlFecha As Panel
    Friend WithEvents lblFechaTexto As Label
    Friend WithEvents grpCliente As GroupBox
    Friend WithEvents tlpCliente As TableLayoutPanel
    Friend WithEvents lblRucCiTexto As Label
    Friend WithEvents txtRucCi As TextBox
    Friend WithEvents lblNombreRazonSocialTexto As Label
    Friend WithEvents txtNombreRazonSocial As TextBox
    Friend WithEvents tlpTotales As TableLayoutPanel
    Friend WithEvents grpResumenTotales As GroupBox
    Friend WithEvents tlpResumenTotales As TableLayoutPanel
    Friend WithEvents lblSubtotalTexto As Label
    Friend WithEvents lblSubtotal As Label
    Friend WithEvents pnlTotalPagar As Panel
    Friend WithEvents lblTotalPagarTexto As Label
    Friend WithEvents lblTotalPagar As Label
    Friend WithEvents grpIva As GroupBox
    Friend WithEvents tlpIva As TableLayoutPanel
    Friend WithEvents lblIva5Texto As Label
    Friend WithEvents lblIva5 As Label
    Friend WithEvents lblIva10Texto As Label
    Friend WithEvents lblIva10 As Label
    Friend WithEvents pnlTotalIva As Panel
    Friend WithEvents lblTotalIvaTexto As Label
    Friend WithEvents lblTotalIva As Label
    Friend WithEvents pnlBotones As Panel
    Friend WithEvents btnCancelar As Button
    Friend WithEvents btnGuardarImprimir As Button
    Friend WithEvents TextBox5 As TextBox
End Class
End Namespace
