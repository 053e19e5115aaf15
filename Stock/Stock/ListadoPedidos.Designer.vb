Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ListadoPedidos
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ListadoPedidos))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblNumHasta = New System.Windows.Forms.Label()
        Me.lblNumDesde = New System.Windows.Forms.Label()
        Me.txtCotizacion = New TxtMoneda.TxtMoneda(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.FlatRadioButton1 = New vbWindowsUI.FlatRadioButton()
        Me.FlatRadioButton2 = New vbWindowsUI.FlatRadioButton()
        Me.FlatRadioButton3 = New vbWindowsUI.FlatRadioButton()
        Me.lblInfMoneda = New System.Windows.Forms.Label()
        Me.lblMonedaHasta = New System.Windows.Forms.Label()
        Me.lblMonedaDesde = New System.Windows.Forms.Label()
        Me.lblComprobHasta = New System.Windows.Forms.Label()
        Me.lblComprobDesde = New System.Windows.Forms.Label()
        Me.lblClienteHasta = New System.Windows.Forms.Label()
        Me.lblClienteDesde = New System.Windows.Forms.Label()
        Me.FechaHasta = New Fecha.Fecha()
        Me.FechaDesde = New Fecha.Fecha()
        Me.txtComprobHasta = New System.Windows.Forms.TextBox()
        Me.txtComprobDesde = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.FlatRadioButton7 = New vbWindowsUI.FlatRadioButton()
        Me.FlatRadioButton8 = New vbWindowsUI.FlatRadioButton()
        Me.FlatRadioButton9 = New vbWindowsUI.FlatRadioButton()
        Me.txtMonedaDesde = New System.Windows.Forms.TextBox()
        Me.txtMonedaHasta = New System.Windows.Forms.TextBox()
        Me.txtUsuario = New System.Windows.Forms.TextBox()
        Me.txtSucDesde = New System.Windows.Forms.TextBox()
        Me.txtClienteHasta = New System.Windows.Forms.TextBox()
        Me.txtSucHasta = New System.Windows.Forms.TextBox()
        Me.txtInfMoneda = New System.Windows.Forms.TextBox()
        Me.txtClienteDesde = New System.Windows.Forms.TextBox()
        Me.txtNumHasta = New System.Windows.Forms.TextBox()
        Me.txtNumDesde = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.FlatRadioButton4 = New vbWindowsUI.FlatRadioButton()
        Me.FlatRadioButton5 = New vbWindowsUI.FlatRadioButton()
        Me.FlatRadioButton6 = New vbWindowsUI.FlatRadioButton()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.cmdMostrar = New System.Windows.Forms.Button()
        Me.cmdLimpiar = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblSucDesde = New System.Windows.Forms.Label()
        Me.lblSucHasta = New System.Windows.Forms.Label()
        Me.FlatRadioButton15 = New vbWindowsUI.FlatRadioButton()
        Me.Resumido = New vbWindowsUI.FlatRadioButton()
        Me.Detallado = New vbWindowsUI.FlatRadioButton()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Panel1.SuspendLayout
        Me.GroupBox1.SuspendLayout
        Me.GroupBox3.SuspendLayout
        Me.GroupBox2.SuspendLayout
        Me.GroupBox5.SuspendLayout
        Me.SuspendLayout
        '
        'Panel1
        '
        Me.Panel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel1.Controls.Add(Me.GroupBox5)
        Me.Panel1.Controls.Add(Me.lblNumHasta)
        Me.Panel1.Controls.Add(Me.lblNumDesde)
        Me.Panel1.Controls.Add(Me.txtCotizacion)
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Controls.Add(Me.lblInfMoneda)
        Me.Panel1.Controls.Add(Me.lblMonedaHasta)
        Me.Panel1.Controls.Add(Me.lblMonedaDesde)
        Me.Panel1.Controls.Add(Me.lblComprobHasta)
        Me.Panel1.Controls.Add(Me.lblComprobDesde)
        Me.Panel1.Controls.Add(Me.lblClienteHasta)
        Me.Panel1.Controls.Add(Me.lblClienteDesde)
        Me.Panel1.Controls.Add(Me.FechaHasta)
        Me.Panel1.Controls.Add(Me.FechaDesde)
        Me.Panel1.Controls.Add(Me.txtComprobHasta)
        Me.Panel1.Controls.Add(Me.txtComprobDesde)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.GroupBox3)
        Me.Panel1.Controls.Add(Me.txtMonedaDesde)
        Me.Panel1.Controls.Add(Me.txtMonedaHasta)
        Me.Panel1.Controls.Add(Me.txtUsuario)
        Me.Panel1.Controls.Add(Me.txtSucDesde)
        Me.Panel1.Controls.Add(Me.txtClienteHasta)
        Me.Panel1.Controls.Add(Me.txtSucHasta)
        Me.Panel1.Controls.Add(Me.txtInfMoneda)
        Me.Panel1.Controls.Add(Me.txtClienteDesde)
        Me.Panel1.Controls.Add(Me.txtNumHasta)
        Me.Panel1.Controls.Add(Me.txtNumDesde)
        Me.Panel1.Controls.Add(Me.GroupBox2)
        Me.Panel1.Controls.Add(Me.Label14)
        Me.Panel1.Controls.Add(Me.Label17)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label38)
        Me.Panel1.Controls.Add(Me.cmdMostrar)
        Me.Panel1.Controls.Add(Me.cmdLimpiar)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.lblSucDesde)
        Me.Panel1.Controls.Add(Me.lblSucHasta)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(638, 447)
        Me.Panel1.TabIndex = 15
        '
        'lblNumHasta
        '
        Me.lblNumHasta.BackColor = System.Drawing.Color.Transparent
        Me.lblNumHasta.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblNumHasta.Location = New System.Drawing.Point(317, 189)
        Me.lblNumHasta.Name = "lblNumHasta"
        Me.lblNumHasta.Size = New System.Drawing.Size(196, 20)
        Me.lblNumHasta.TabIndex = 360
        Me.lblNumHasta.Text = "lblNumHasta"
        Me.lblNumHasta.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNumDesde
        '
        Me.lblNumDesde.BackColor = System.Drawing.Color.Transparent
        Me.lblNumDesde.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblNumDesde.Location = New System.Drawing.Point(318, 165)
        Me.lblNumDesde.Name = "lblNumDesde"
        Me.lblNumDesde.Size = New System.Drawing.Size(196, 20)
        Me.lblNumDesde.TabIndex = 359
        Me.lblNumDesde.Text = "lblNumDesde"
        Me.lblNumDesde.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtCotizacion
        '
        Me.txtCotizacion.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCotizacion.Location = New System.Drawing.Point(143, 333)
        Me.txtCotizacion.MaxLength = 10
        Me.txtCotizacion.Name = "txtCotizacion"
        Me.txtCotizacion.Size = New System.Drawing.Size(100, 20)
        Me.txtCotizacion.TabIndex = 269
        Me.txtCotizacion.Text = "TxtMoneda1"
        Me.txtCotizacion.TxtMonedaBase = "0"
        Me.txtCotizacion.TxtMonedaDecimales = Nothing
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.FlatRadioButton1)
        Me.GroupBox1.Controls.Add(Me.FlatRadioButton2)
        Me.GroupBox1.Controls.Add(Me.FlatRadioButton3)
        Me.GroupBox1.Location = New System.Drawing.Point(535, 274)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(96, 96)
        Me.GroupBox1.TabIndex = 305
        Me.GroupBox1.TabStop = false
        Me.GroupBox1.Text = "Estado"
        '
        'FlatRadioButton1
        '
        Me.FlatRadioButton1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FlatRadioButton1.Location = New System.Drawing.Point(8, 16)
        Me.FlatRadioButton1.Name = "FlatRadioButton1"
        Me.FlatRadioButton1.Size = New System.Drawing.Size(112, 24)
        Me.FlatRadioButton1.TabIndex = 0
        Me.FlatRadioButton1.Text = "No Copiado"
        '
        'FlatRadioButton2
        '
        Me.FlatRadioButton2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FlatRadioButton2.Location = New System.Drawing.Point(8, 40)
        Me.FlatRadioButton2.Name = "FlatRadioButton2"
        Me.FlatRadioButton2.Size = New System.Drawing.Size(112, 24)
        Me.FlatRadioButton2.TabIndex = 1
        Me.FlatRadioButton2.Text = "Copiado"
        '
        'FlatRadioButton3
        '
        Me.FlatRadioButton3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FlatRadioButton3.Location = New System.Drawing.Point(8, 64)
        Me.FlatRadioButton3.Name = "FlatRadioButton3"
        Me.FlatRadioButton3.Size = New System.Drawing.Size(112, 24)
        Me.FlatRadioButton3.TabIndex = 2
        Me.FlatRadioButton3.Text = "Todos"
        '
        'lblInfMoneda
        '
        Me.lblInfMoneda.BackColor = System.Drawing.Color.Transparent
        Me.lblInfMoneda.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblInfMoneda.Location = New System.Drawing.Point(219, 309)
        Me.lblInfMoneda.Name = "lblInfMoneda"
        Me.lblInfMoneda.Size = New System.Drawing.Size(196, 20)
        Me.lblInfMoneda.TabIndex = 358
        Me.lblInfMoneda.Text = "lblInfMoneda"
        Me.lblInfMoneda.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMonedaHasta
        '
        Me.lblMonedaHasta.BackColor = System.Drawing.Color.Transparent
        Me.lblMonedaHasta.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblMonedaHasta.Location = New System.Drawing.Point(249, 237)
        Me.lblMonedaHasta.Name = "lblMonedaHasta"
        Me.lblMonedaHasta.Size = New System.Drawing.Size(196, 20)
        Me.lblMonedaHasta.TabIndex = 357
        Me.lblMonedaHasta.Text = "lblMonedaHasta"
        Me.lblMonedaHasta.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMonedaDesde
        '
        Me.lblMonedaDesde.BackColor = System.Drawing.Color.Transparent
        Me.lblMonedaDesde.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblMonedaDesde.Location = New System.Drawing.Point(249, 213)
        Me.lblMonedaDesde.Name = "lblMonedaDesde"
        Me.lblMonedaDesde.Size = New System.Drawing.Size(196, 20)
        Me.lblMonedaDesde.TabIndex = 356
        Me.lblMonedaDesde.Text = "lblMonedaDesde"
        Me.lblMonedaDesde.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblComprobHasta
        '
        Me.lblComprobHasta.BackColor = System.Drawing.Color.Transparent
        Me.lblComprobHasta.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblComprobHasta.Location = New System.Drawing.Point(249, 141)
        Me.lblComprobHasta.Name = "lblComprobHasta"
        Me.lblComprobHasta.Size = New System.Drawing.Size(196, 20)
        Me.lblComprobHasta.TabIndex = 355
        Me.lblComprobHasta.Text = "lblComprobHasta"
        Me.lblComprobHasta.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblComprobDesde
        '
        Me.lblComprobDesde.BackColor = System.Drawing.Color.Transparent
        Me.lblComprobDesde.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblComprobDesde.Location = New System.Drawing.Point(249, 117)
        Me.lblComprobDesde.Name = "lblComprobDesde"
        Me.lblComprobDesde.Size = New System.Drawing.Size(196, 20)
        Me.lblComprobDesde.TabIndex = 354
        Me.lblComprobDesde.Text = "lblComprobDesde"
        Me.lblComprobDesde.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblClienteHasta
        '
        Me.lblClienteHasta.BackColor = System.Drawing.Color.Transparent
        Me.lblClienteHasta.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblClienteHasta.Location = New System.Drawing.Point(249, 94)
        Me.lblClienteHasta.Name = "lblClienteHasta"
        Me.lblClienteHasta.Size = New System.Drawing.Size(275, 20)
        Me.lblClienteHasta.TabIndex = 353
        Me.lblClienteHasta.Text = "lblClienteHasta"
        Me.lblClienteHasta.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblClienteDesde
        '
        Me.lblClienteDesde.BackColor = System.Drawing.Color.Transparent
        Me.lblClienteDesde.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblClienteDesde.Location = New System.Drawing.Point(249, 69)
        Me.lblClienteDesde.Name = "lblClienteDesde"
        Me.lblClienteDesde.Size = New System.Drawing.Size(275, 20)
        Me.lblClienteDesde.TabIndex = 352
        Me.lblClienteDesde.Text = "lblClienteDesde"
        Me.lblClienteDesde.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FechaHasta
        '
        Me.FechaHasta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FechaHasta.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.FechaHasta.Location = New System.Drawing.Point(143, 285)
        Me.FechaHasta.MaxLength = 10
        Me.FechaHasta.Name = "FechaHasta"
        Me.FechaHasta.Size = New System.Drawing.Size(100, 20)
        Me.FechaHasta.TabIndex = 351
        Me.FechaHasta.Text = "Fecha2"
        '
        'FechaDesde
        '
        Me.FechaDesde.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FechaDesde.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.FechaDesde.Location = New System.Drawing.Point(143, 261)
        Me.FechaDesde.MaxLength = 10
        Me.FechaDesde.Name = "FechaDesde"
        Me.FechaDesde.Size = New System.Drawing.Size(100, 20)
        Me.FechaDesde.TabIndex = 350
        Me.FechaDesde.Text = "Fecha1"
        '
        'txtComprobHasta
        '
        Me.txtComprobHasta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtComprobHasta.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtComprobHasta.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtComprobHasta.Location = New System.Drawing.Point(143, 141)
        Me.txtComprobHasta.MaxLength = 10
        Me.txtComprobHasta.Name = "txtComprobHasta"
        Me.txtComprobHasta.Size = New System.Drawing.Size(100, 20)
        Me.txtComprobHasta.TabIndex = 345
        Me.txtComprobHasta.Text = "TEXTBOX11"
        '
        'txtComprobDesde
        '
        Me.txtComprobDesde.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtComprobDesde.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtComprobDesde.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtComprobDesde.Location = New System.Drawing.Point(143, 117)
        Me.txtComprobDesde.MaxLength = 10
        Me.txtComprobDesde.Name = "txtComprobDesde"
        Me.txtComprobDesde.Size = New System.Drawing.Size(100, 20)
        Me.txtComprobDesde.TabIndex = 344
        Me.txtComprobDesde.Text = "TEXTBOX12"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label6.Location = New System.Drawing.Point(12, 139)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(125, 20)
        Me.Label6.TabIndex = 347
        Me.Label6.Text = "Hasta Comprobante"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label9.Location = New System.Drawing.Point(12, 115)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(125, 20)
        Me.Label9.TabIndex = 346
        Me.Label9.Text = "Desde Comprobante"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.FlatRadioButton7)
        Me.GroupBox3.Controls.Add(Me.FlatRadioButton8)
        Me.GroupBox3.Controls.Add(Me.FlatRadioButton9)
        Me.GroupBox3.Location = New System.Drawing.Point(535, 172)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(96, 96)
        Me.GroupBox3.TabIndex = 304
        Me.GroupBox3.TabStop = false
        Me.GroupBox3.Text = "Agrupar por"
        '
        'FlatRadioButton7
        '
        Me.FlatRadioButton7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FlatRadioButton7.Location = New System.Drawing.Point(8, 16)
        Me.FlatRadioButton7.Name = "FlatRadioButton7"
        Me.FlatRadioButton7.Size = New System.Drawing.Size(112, 24)
        Me.FlatRadioButton7.TabIndex = 0
        Me.FlatRadioButton7.Text = "Vendedor"
        '
        'FlatRadioButton8
        '
        Me.FlatRadioButton8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FlatRadioButton8.Location = New System.Drawing.Point(8, 40)
        Me.FlatRadioButton8.Name = "FlatRadioButton8"
        Me.FlatRadioButton8.Size = New System.Drawing.Size(112, 24)
        Me.FlatRadioButton8.TabIndex = 1
        Me.FlatRadioButton8.Text = "Comprobante"
        '
        'FlatRadioButton9
        '
        Me.FlatRadioButton9.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FlatRadioButton9.Location = New System.Drawing.Point(8, 64)
        Me.FlatRadioButton9.Name = "FlatRadioButton9"
        Me.FlatRadioButton9.Size = New System.Drawing.Size(112, 24)
        Me.FlatRadioButton9.TabIndex = 2
        Me.FlatRadioButton9.Text = "Tipo Cliente"
        '
        'txtMonedaDesde
        '
        Me.txtMonedaDesde.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMonedaDesde.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtMonedaDesde.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMonedaDesde.Location = New System.Drawing.Point(143, 213)
        Me.txtMonedaDesde.MaxLength = 20
        Me.txtMonedaDesde.Name = "txtMonedaDesde"
        Me.txtMonedaDesde.Size = New System.Drawing.Size(100, 20)
        Me.txtMonedaDesde.TabIndex = 311
        Me.txtMonedaDesde.Text = "TEXTBOX7"
        '
        'txtMonedaHasta
        '
        Me.txtMonedaHasta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMonedaHasta.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtMonedaHasta.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMonedaHasta.Location = New System.Drawing.Point(143, 237)
        Me.txtMonedaHasta.MaxLength = 20
        Me.txtMonedaHasta.Name = "txtMonedaHasta"
        Me.txtMonedaHasta.Size = New System.Drawing.Size(100, 20)
        Me.txtMonedaHasta.TabIndex = 312
        Me.txtMonedaHasta.Text = "TEXTBOX8"
        '
        'txtUsuario
        '
        Me.txtUsuario.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtUsuario.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtUsuario.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtUsuario.Location = New System.Drawing.Point(143, 355)
        Me.txtUsuario.MaxLength = 5
        Me.txtUsuario.Name = "txtUsuario"
        Me.txtUsuario.Size = New System.Drawing.Size(70, 20)
        Me.txtUsuario.TabIndex = 317
        Me.txtUsuario.Text = "TEXTBOX19"
        '
        'txtSucDesde
        '
        Me.txtSucDesde.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSucDesde.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSucDesde.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSucDesde.Location = New System.Drawing.Point(143, 21)
        Me.txtSucDesde.MaxLength = 10
        Me.txtSucDesde.Name = "txtSucDesde"
        Me.txtSucDesde.Size = New System.Drawing.Size(70, 20)
        Me.txtSucDesde.TabIndex = 305
        Me.txtSucDesde.Text = "TEXTBOX1"
        '
        'txtClienteHasta
        '
        Me.txtClienteHasta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtClienteHasta.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtClienteHasta.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtClienteHasta.Location = New System.Drawing.Point(143, 93)
        Me.txtClienteHasta.MaxLength = 10
        Me.txtClienteHasta.Name = "txtClienteHasta"
        Me.txtClienteHasta.Size = New System.Drawing.Size(100, 20)
        Me.txtClienteHasta.TabIndex = 308
        Me.txtClienteHasta.Text = "TEXTBOX4"
        '
        'txtSucHasta
        '
        Me.txtSucHasta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSucHasta.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSucHasta.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSucHasta.Location = New System.Drawing.Point(143, 45)
        Me.txtSucHasta.MaxLength = 10
        Me.txtSucHasta.Name = "txtSucHasta"
        Me.txtSucHasta.Size = New System.Drawing.Size(70, 20)
        Me.txtSucHasta.TabIndex = 306
        Me.txtSucHasta.Text = "TEXTBOX2"
        '
        'txtInfMoneda
        '
        Me.txtInfMoneda.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtInfMoneda.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtInfMoneda.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtInfMoneda.Location = New System.Drawing.Point(143, 309)
        Me.txtInfMoneda.MaxLength = 5
        Me.txtInfMoneda.Name = "txtInfMoneda"
        Me.txtInfMoneda.Size = New System.Drawing.Size(70, 20)
        Me.txtInfMoneda.TabIndex = 313
        Me.txtInfMoneda.Text = "TEXTBOX9"
        '
        'txtClienteDesde
        '
        Me.txtClienteDesde.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtClienteDesde.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtClienteDesde.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtClienteDesde.Location = New System.Drawing.Point(143, 69)
        Me.txtClienteDesde.MaxLength = 10
        Me.txtClienteDesde.Name = "txtClienteDesde"
        Me.txtClienteDesde.Size = New System.Drawing.Size(100, 20)
        Me.txtClienteDesde.TabIndex = 307
        Me.txtClienteDesde.Text = "TEXTBOX3"
        '
        'txtNumHasta
        '
        Me.txtNumHasta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNumHasta.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNumHasta.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtNumHasta.Location = New System.Drawing.Point(143, 189)
        Me.txtNumHasta.MaxLength = 5
        Me.txtNumHasta.Name = "txtNumHasta"
        Me.txtNumHasta.Size = New System.Drawing.Size(168, 20)
        Me.txtNumHasta.TabIndex = 310
        Me.txtNumHasta.Text = "TEXTBOX6"
        '
        'txtNumDesde
        '
        Me.txtNumDesde.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNumDesde.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNumDesde.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtNumDesde.Location = New System.Drawing.Point(143, 165)
        Me.txtNumDesde.MaxLength = 5
        Me.txtNumDesde.Name = "txtNumDesde"
        Me.txtNumDesde.Size = New System.Drawing.Size(168, 20)
        Me.txtNumDesde.TabIndex = 309
        Me.txtNumDesde.Text = "TEXTBOX5"
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.FlatRadioButton4)
        Me.GroupBox2.Controls.Add(Me.FlatRadioButton5)
        Me.GroupBox2.Controls.Add(Me.FlatRadioButton6)
        Me.GroupBox2.Location = New System.Drawing.Point(535, 70)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(96, 96)
        Me.GroupBox2.TabIndex = 303
        Me.GroupBox2.TabStop = false
        Me.GroupBox2.Text = "Modalidad"
        '
        'FlatRadioButton4
        '
        Me.FlatRadioButton4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FlatRadioButton4.Location = New System.Drawing.Point(8, 16)
        Me.FlatRadioButton4.Name = "FlatRadioButton4"
        Me.FlatRadioButton4.Size = New System.Drawing.Size(112, 24)
        Me.FlatRadioButton4.TabIndex = 0
        Me.FlatRadioButton4.Text = "Contado"
        '
        'FlatRadioButton5
        '
        Me.FlatRadioButton5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FlatRadioButton5.Location = New System.Drawing.Point(8, 40)
        Me.FlatRadioButton5.Name = "FlatRadioButton5"
        Me.FlatRadioButton5.Size = New System.Drawing.Size(112, 24)
        Me.FlatRadioButton5.TabIndex = 1
        Me.FlatRadioButton5.Text = "Crédito"
        '
        'FlatRadioButton6
        '
        Me.FlatRadioButton6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FlatRadioButton6.Location = New System.Drawing.Point(8, 64)
        Me.FlatRadioButton6.Name = "FlatRadioButton6"
        Me.FlatRadioButton6.Size = New System.Drawing.Size(112, 24)
        Me.FlatRadioButton6.TabIndex = 2
        Me.FlatRadioButton6.Text = "Todos"
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label14.Location = New System.Drawing.Point(12, 235)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(125, 20)
        Me.Label14.TabIndex = 324
        Me.Label14.Text = "Hasta Moneda"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label17.Location = New System.Drawing.Point(12, 211)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(125, 20)
        Me.Label17.TabIndex = 323
        Me.Label17.Text = "Desde Moneda"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label13.Location = New System.Drawing.Point(12, 331)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(125, 20)
        Me.Label13.TabIndex = 330
        Me.Label13.Text = "Cotizacion"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label11.Location = New System.Drawing.Point(12, 283)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(125, 20)
        Me.Label11.TabIndex = 328
        Me.Label11.Text = "Hasta Fecha"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label10.Location = New System.Drawing.Point(12, 187)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(125, 20)
        Me.Label10.TabIndex = 326
        Me.Label10.Text = "Hasta Numero"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label7.Location = New System.Drawing.Point(12, 91)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(125, 20)
        Me.Label7.TabIndex = 322
        Me.Label7.Text = "Hasta Cliente"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label4.Location = New System.Drawing.Point(12, 43)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(125, 20)
        Me.Label4.TabIndex = 320
        Me.Label4.Text = "Hasta Sucursal"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label38
        '
        Me.Label38.BackColor = System.Drawing.Color.Transparent
        Me.Label38.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label38.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label38.Location = New System.Drawing.Point(12, 353)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(125, 20)
        Me.Label38.TabIndex = 331
        Me.Label38.Text = "Usuario"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdMostrar
        '
        Me.cmdMostrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.cmdMostrar.BackColor = System.Drawing.Color.Transparent
        Me.cmdMostrar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdMostrar.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdMostrar.Location = New System.Drawing.Point(535, 12)
        Me.cmdMostrar.Name = "cmdMostrar"
        Me.cmdMostrar.Size = New System.Drawing.Size(96, 23)
        Me.cmdMostrar.TabIndex = 301
        Me.cmdMostrar.Text = "&Mostrar"
        Me.cmdMostrar.UseVisualStyleBackColor = false
        '
        'cmdLimpiar
        '
        Me.cmdLimpiar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.cmdLimpiar.BackColor = System.Drawing.Color.Transparent
        Me.cmdLimpiar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdLimpiar.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdLimpiar.Location = New System.Drawing.Point(535, 41)
        Me.cmdLimpiar.Name = "cmdLimpiar"
        Me.cmdLimpiar.Size = New System.Drawing.Size(96, 23)
        Me.cmdLimpiar.TabIndex = 302
        Me.cmdLimpiar.Text = "&Limpiar"
        Me.cmdLimpiar.UseVisualStyleBackColor = false
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label5.Location = New System.Drawing.Point(12, 259)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(125, 20)
        Me.Label5.TabIndex = 327
        Me.Label5.Text = "Desde Fecha"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label2.Location = New System.Drawing.Point(12, 67)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(125, 20)
        Me.Label2.TabIndex = 321
        Me.Label2.Text = "Desde Cliente"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label8.Location = New System.Drawing.Point(12, 307)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(125, 20)
        Me.Label8.TabIndex = 329
        Me.Label8.Text = "Moneda Informe"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label3.Location = New System.Drawing.Point(12, 163)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(125, 20)
        Me.Label3.TabIndex = 325
        Me.Label3.Text = "Desde Numero"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label1.Location = New System.Drawing.Point(12, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(125, 20)
        Me.Label1.TabIndex = 319
        Me.Label1.Text = "Desde Sucursal"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSucDesde
        '
        Me.lblSucDesde.BackColor = System.Drawing.Color.Transparent
        Me.lblSucDesde.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblSucDesde.Location = New System.Drawing.Point(225, 19)
        Me.lblSucDesde.Name = "lblSucDesde"
        Me.lblSucDesde.Size = New System.Drawing.Size(288, 20)
        Me.lblSucDesde.TabIndex = 333
        Me.lblSucDesde.Text = "lblSucDesde"
        Me.lblSucDesde.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSucHasta
        '
        Me.lblSucHasta.BackColor = System.Drawing.Color.Transparent
        Me.lblSucHasta.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblSucHasta.Location = New System.Drawing.Point(225, 43)
        Me.lblSucHasta.Name = "lblSucHasta"
        Me.lblSucHasta.Size = New System.Drawing.Size(289, 20)
        Me.lblSucHasta.TabIndex = 334
        Me.lblSucHasta.Text = "lblSucHasta"
        Me.lblSucHasta.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FlatRadioButton15
        '
        Me.FlatRadioButton15.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FlatRadioButton15.Location = New System.Drawing.Point(8, 64)
        Me.FlatRadioButton15.Name = "FlatRadioButton15"
        Me.FlatRadioButton15.Size = New System.Drawing.Size(112, 24)
        Me.FlatRadioButton15.TabIndex = 2
        Me.FlatRadioButton15.Text = "Todos"
        '
        'Resumido
        '
        Me.Resumido.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Resumido.Location = New System.Drawing.Point(8, 40)
        Me.Resumido.Name = "Resumido"
        Me.Resumido.Size = New System.Drawing.Size(112, 28)
        Me.Resumido.TabIndex = 1
        Me.Resumido.Text = "Resumido"
        '
        'Detallado
        '
        Me.Detallado.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Detallado.Location = New System.Drawing.Point(8, 16)
        Me.Detallado.Name = "Detallado"
        Me.Detallado.Size = New System.Drawing.Size(112, 24)
        Me.Detallado.TabIndex = 0
        Me.Detallado.Text = "Detallado"
        '
        'GroupBox5
        '
        Me.GroupBox5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.GroupBox5.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox5.Controls.Add(Me.Detallado)
        Me.GroupBox5.Controls.Add(Me.Resumido)
        Me.GroupBox5.Controls.Add(Me.FlatRadioButton15)
        Me.GroupBox5.Location = New System.Drawing.Point(535, 376)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(96, 68)
        Me.GroupBox5.TabIndex = 362
        Me.GroupBox5.TabStop = false
        Me.GroupBox5.Text = "Reporte"
        '
        'ListadoPedidos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(639, 448)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.Name = "ListadoPedidos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Listado de Pedidos"
        Me.Panel1.ResumeLayout(false)
        Me.Panel1.PerformLayout
        Me.GroupBox1.ResumeLayout(false)
        Me.GroupBox3.ResumeLayout(false)
        Me.GroupBox2.ResumeLayout(false)
        Me.GroupBox5.ResumeLayout(false)
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtComprobHasta As System.Windows.Forms.TextBox
    Friend WithEvents txtComprobDesde As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents FlatRadioButton7 As System.Windows.Forms.RadioButton
    Friend WithEvents FlatRadioButton8 As System.Windows.Forms.RadioButton
    Friend WithEvents FlatRadioButton9 As System.Windows.Forms.RadioButton
    Friend WithEvents txtMonedaDesde As System.Windows.Forms.TextBox
    Friend WithEvents txtMonedaHasta As System.Windows.Forms.TextBox
    Friend WithEvents txtUsuario As System.Windows.Forms.TextBox
    Friend WithEvents txtSucDesde As System.Windows.Forms.TextBox
    Friend WithEvents txtClienteHasta As System.Windows.Forms.TextBox
    Friend WithEvents txtSucHasta As System.Windows.Forms.TextBox
    Friend WithEvents txtInfMoneda As System.Windows.Forms.TextBox
    Friend WithEvents txtClienteDesde As System.Windows.Forms.TextBox
    Friend WithEvents txtNumHasta As System.Windows.Forms.TextBox
    Friend WithEvents txtNumDesde As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents FlatRadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents FlatRadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents FlatRadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents cmdMostrar As System.Windows.Forms.Button
    Friend WithEvents cmdLimpiar As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblSucDesde As System.Windows.Forms.Label
    Friend WithEvents lblSucHasta As System.Windows.Forms.Label
    Friend WithEvents FechaHasta As Fecha.Fecha
    Friend WithEvents FechaDesde As Fecha.Fecha
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents FlatRadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents FlatRadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents FlatRadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents lblInfMoneda As System.Windows.Forms.Label
    Friend WithEvents lblMonedaHasta As System.Windows.Forms.Label
    Friend WithEvents lblMonedaDesde As System.Windows.Forms.Label
    Friend WithEvents lblComprobHasta As System.Windows.Forms.Label
    Friend WithEvents lblComprobDesde As System.Windows.Forms.Label
    Friend WithEvents lblClienteHasta As System.Windows.Forms.Label
    Friend WithEvents lblClienteDesde As System.Windows.Forms.Label
    Friend WithEvents txtCotizacion As TxtMoneda.TxtMoneda
    Friend WithEvents lblNumHasta As System.Windows.Forms.Label
    Friend WithEvents lblNumDesde As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Detallado As System.Windows.Forms.RadioButton
    Friend WithEvents Resumido As System.Windows.Forms.RadioButton
    Friend WithEvents FlatRadioButton15 As System.Windows.Forms.RadioButton
End Class
End Namespace
