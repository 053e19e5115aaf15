Namespace stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConsultaResumenVentaCliente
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

    Friend WithEvents txtCliente As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtHastaFecha As System.Windows.Forms.TextBox
    Friend WithEvents txtDesdeFecha As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtMonedaCreditoDL As TxtMoneda.TxtMoneda
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtMonedaContadoDL As TxtMoneda.TxtMoneda
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtMonedaCreditoGS As TxtMoneda.TxtMoneda
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtMonedaContadoGS As TxtMoneda.TxtMoneda
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtMonedaTotalDL As TxtMoneda.TxtMoneda
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtMonedaTotalGS As TxtMoneda.TxtMoneda
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblCliente As System.Windows.Forms.Label
    Friend WithEvents rdbCotizacion3 As System.Windows.Forms.RadioButton
    Friend WithEvents rdbCotizacion1 As System.Windows.Forms.RadioButton
    Friend WithEvents txtMonedaDLenGS As TxtMoneda.TxtMoneda
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtMonedaTotalGralGS As TxtMoneda.TxtMoneda
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmdInforme As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtFecha As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents cmdMostrar As System.Windows.Forms.Button
    Friend WithEvents Tool As System.Windows.Forms.ToolTip
    Friend WithEvents cmdLimpiar As System.Windows.Forms.Button

    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.WinPopup1 = New WinPopup.WinPopup
        Me.TopLeftColor = New LaMarvin.Windows.Forms.ColorPicker
        Me.BottomRightColor = New LaMarvin.Windows.Forms.ColorPicker
        Me.cmdMostrar = New System.Windows.Forms.Button
        Me.Tool = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdLimpiar = New System.Windows.Forms.Button
        Me.txtCliente = New System.Windows.Forms.TextBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.txtHastaFecha = New System.Windows.Forms.TextBox
        Me.txtDesdeFecha = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtMonedaDLenGS = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtMonedaCreditoDL = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtMonedaContadoDL = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtMonedaCreditoGS = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtMonedaContadoGS = New TxtMoneda.TxtMoneda(Me.components)
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txtMonedaTotalGralGS = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtMonedaTotalDL = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtMonedaTotalGS = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblCliente = New System.Windows.Forms.Label
        Me.rdbCotizacion3 = New System.Windows.Forms.RadioButton
        Me.rdbCotizacion1 = New System.Windows.Forms.RadioButton
        Me.cmdInforme = New System.Windows.Forms.Button
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtFecha = New System.Windows.Forms.TextBox
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'WinPopup1
        '
        Me.WinPopup1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WinPopup1.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.WinPopup1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.WinPopup1.Location = New System.Drawing.Point(356, 256)
        Me.WinPopup1.Name = "WinPopup1"
        Me.WinPopup1.Size = New System.Drawing.Size(230, 100)
        Me.WinPopup1.TabIndex = 127
        Me.WinPopup1.Visible = False
        Me.WinPopup1.WinPopupAutoHide = False
        Me.WinPopup1.WinPopupAutoShow = False
        Me.WinPopup1.WinPopupGosth = False
        Me.WinPopup1.WinPopupGosthSpeed = 25
        '
        'TopLeftColor
        '
        Me.TopLeftColor.Color = System.Drawing.Color.SteelBlue
        Me.TopLeftColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.TopLeftColor.ForeColor = System.Drawing.Color.Cyan
        Me.TopLeftColor.Location = New System.Drawing.Point(0, -1)
        Me.TopLeftColor.Name = "TopLeftColor"
        Me.TopLeftColor.Size = New System.Drawing.Size(12, 12)
        Me.TopLeftColor.TabIndex = 15
        Me.TopLeftColor.Text = "ColorPicker1"
        Me.TopLeftColor.TextDisplayed = False
        '
        'BottomRightColor
        '
        Me.BottomRightColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BottomRightColor.Color = System.Drawing.Color.PapayaWhip
        Me.BottomRightColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.BottomRightColor.Location = New System.Drawing.Point(585, 355)
        Me.BottomRightColor.Name = "BottomRightColor"
        Me.BottomRightColor.Size = New System.Drawing.Size(12, 12)
        Me.BottomRightColor.TabIndex = 14
        Me.BottomRightColor.Text = "ColorPicker1"
        Me.BottomRightColor.TextDisplayed = False
        '
        'cmdMostrar
        '
        Me.cmdMostrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdMostrar.BackColor = System.Drawing.Color.Transparent
        Me.cmdMostrar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdMostrar.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdMostrar.Location = New System.Drawing.Point(492, 13)
        Me.cmdMostrar.Name = "cmdMostrar"
        Me.cmdMostrar.Size = New System.Drawing.Size(88, 24)
        Me.cmdMostrar.TabIndex = 0
        Me.cmdMostrar.Text = "&Mostrar"
        Me.cmdMostrar.UseVisualStyleBackColor = False
        '
        'cmdLimpiar
        '
        Me.cmdLimpiar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdLimpiar.BackColor = System.Drawing.Color.Transparent
        Me.cmdLimpiar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdLimpiar.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdLimpiar.Location = New System.Drawing.Point(492, 57)
        Me.cmdLimpiar.Name = "cmdLimpiar"
        Me.cmdLimpiar.Size = New System.Drawing.Size(88, 24)
        Me.cmdLimpiar.TabIndex = 1
        Me.cmdLimpiar.Text = "&Limpiar"
        Me.cmdLimpiar.UseVisualStyleBackColor = False
        '
        'txtCliente
        '
        Me.txtCliente.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCliente.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCliente.Location = New System.Drawing.Point(129, 79)
        Me.txtCliente.MaxLength = 30
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.Size = New System.Drawing.Size(88, 20)
        Me.txtCliente.TabIndex = 519
        Me.txtCliente.Text = "TXTCLIENTE"
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label20.Location = New System.Drawing.Point(12, 83)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(107, 16)
        Me.Label20.TabIndex = 518
        Me.Label20.Text = "Cliente:"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtHastaFecha
        '
        Me.txtHastaFecha.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtHastaFecha.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtHastaFecha.Location = New System.Drawing.Point(129, 53)
        Me.txtHastaFecha.MaxLength = 10
        Me.txtHastaFecha.Name = "txtHastaFecha"
        Me.txtHastaFecha.Size = New System.Drawing.Size(88, 20)
        Me.txtHastaFecha.TabIndex = 517
        Me.txtHastaFecha.Text = "TXTHASTAFECHA"
        '
        'txtDesdeFecha
        '
        Me.txtDesdeFecha.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDesdeFecha.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtDesdeFecha.Location = New System.Drawing.Point(129, 28)
        Me.txtDesdeFecha.MaxLength = 10
        Me.txtDesdeFecha.Name = "txtDesdeFecha"
        Me.txtDesdeFecha.Size = New System.Drawing.Size(88, 20)
        Me.txtDesdeFecha.TabIndex = 516
        Me.txtDesdeFecha.Text = "TXTDESDEFECHA"
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label21.Location = New System.Drawing.Point(12, 57)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(107, 16)
        Me.Label21.TabIndex = 515
        Me.Label21.Text = "Hasta Fecha:"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label28.Location = New System.Drawing.Point(14, 32)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(107, 16)
        Me.Label28.TabIndex = 514
        Me.Label28.Text = "Desde Fecha:"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.txtMonedaDLenGS)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtMonedaCreditoDL)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtMonedaContadoDL)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtMonedaCreditoGS)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtMonedaContadoGS)
        Me.GroupBox1.Location = New System.Drawing.Point(23, 128)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(521, 109)
        Me.GroupBox1.TabIndex = 520
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Total por Modalidad"
        '
        'txtMonedaDLenGS
        '
        Me.txtMonedaDLenGS.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMonedaDLenGS.Location = New System.Drawing.Point(372, 79)
        Me.txtMonedaDLenGS.Name = "txtMonedaDLenGS"
        Me.txtMonedaDLenGS.Size = New System.Drawing.Size(129, 20)
        Me.txtMonedaDLenGS.TabIndex = 529
        Me.txtMonedaDLenGS.Text = "txtMonedaDLenGS"
        Me.txtMonedaDLenGS.TxtMonedaBase = "0"
        Me.txtMonedaDLenGS.TxtMonedaDecimales = "0"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label7.Location = New System.Drawing.Point(259, 78)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(107, 18)
        Me.Label7.TabIndex = 528
        Me.Label7.Text = "Total DL en GS:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label3.Location = New System.Drawing.Point(259, 57)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(107, 16)
        Me.Label3.TabIndex = 526
        Me.Label3.Text = "Total Crédito DL:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMonedaCreditoDL
        '
        Me.txtMonedaCreditoDL.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMonedaCreditoDL.Location = New System.Drawing.Point(372, 53)
        Me.txtMonedaCreditoDL.Name = "txtMonedaCreditoDL"
        Me.txtMonedaCreditoDL.Size = New System.Drawing.Size(129, 20)
        Me.txtMonedaCreditoDL.TabIndex = 527
        Me.txtMonedaCreditoDL.Text = "txtMonedaCreditoDL"
        Me.txtMonedaCreditoDL.TxtMonedaBase = "0"
        Me.txtMonedaCreditoDL.TxtMonedaDecimales = "2"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label4.Location = New System.Drawing.Point(259, 31)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(107, 16)
        Me.Label4.TabIndex = 524
        Me.Label4.Text = "Total Contado DL:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMonedaContadoDL
        '
        Me.txtMonedaContadoDL.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMonedaContadoDL.Location = New System.Drawing.Point(372, 27)
        Me.txtMonedaContadoDL.Name = "txtMonedaContadoDL"
        Me.txtMonedaContadoDL.Size = New System.Drawing.Size(129, 20)
        Me.txtMonedaContadoDL.TabIndex = 525
        Me.txtMonedaContadoDL.Text = "txtMonedaContadoDL"
        Me.txtMonedaContadoDL.TxtMonedaBase = "0"
        Me.txtMonedaContadoDL.TxtMonedaDecimales = "2"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label2.Location = New System.Drawing.Point(6, 57)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(107, 16)
        Me.Label2.TabIndex = 522
        Me.Label2.Text = "Total Crédito GS:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMonedaCreditoGS
        '
        Me.txtMonedaCreditoGS.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMonedaCreditoGS.Location = New System.Drawing.Point(119, 53)
        Me.txtMonedaCreditoGS.Name = "txtMonedaCreditoGS"
        Me.txtMonedaCreditoGS.Size = New System.Drawing.Size(129, 20)
        Me.txtMonedaCreditoGS.TabIndex = 523
        Me.txtMonedaCreditoGS.Text = "txtMonedaCreditoGS"
        Me.txtMonedaCreditoGS.TxtMonedaBase = "0"
        Me.txtMonedaCreditoGS.TxtMonedaDecimales = "0"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label1.Location = New System.Drawing.Point(6, 31)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(107, 16)
        Me.Label1.TabIndex = 521
        Me.Label1.Text = "Total Contado GS:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMonedaContadoGS
        '
        Me.txtMonedaContadoGS.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMonedaContadoGS.Location = New System.Drawing.Point(119, 27)
        Me.txtMonedaContadoGS.Name = "txtMonedaContadoGS"
        Me.txtMonedaContadoGS.Size = New System.Drawing.Size(129, 20)
        Me.txtMonedaContadoGS.TabIndex = 521
        Me.txtMonedaContadoGS.Text = "txtMonedaContadoGS"
        Me.txtMonedaContadoGS.TxtMonedaBase = "0"
        Me.txtMonedaContadoGS.TxtMonedaDecimales = "0"
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.txtMonedaTotalGralGS)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.txtMonedaTotalDL)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.txtMonedaTotalGS)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Location = New System.Drawing.Point(23, 233)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(521, 91)
        Me.GroupBox2.TabIndex = 528
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Total General"
        '
        'txtMonedaTotalGralGS
        '
        Me.txtMonedaTotalGralGS.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMonedaTotalGralGS.Location = New System.Drawing.Point(245, 59)
        Me.txtMonedaTotalGralGS.Name = "txtMonedaTotalGralGS"
        Me.txtMonedaTotalGralGS.Size = New System.Drawing.Size(129, 20)
        Me.txtMonedaTotalGralGS.TabIndex = 530
        Me.txtMonedaTotalGralGS.Text = "txtMonedaTotalGralGS"
        Me.txtMonedaTotalGralGS.TxtMonedaBase = "0"
        Me.txtMonedaTotalGralGS.TxtMonedaDecimales = "0"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label8.Location = New System.Drawing.Point(77, 59)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(162, 16)
        Me.Label8.TabIndex = 531
        Me.Label8.Text = "Total General en GS:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMonedaTotalDL
        '
        Me.txtMonedaTotalDL.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMonedaTotalDL.Location = New System.Drawing.Point(372, 21)
        Me.txtMonedaTotalDL.Name = "txtMonedaTotalDL"
        Me.txtMonedaTotalDL.Size = New System.Drawing.Size(129, 20)
        Me.txtMonedaTotalDL.TabIndex = 529
        Me.txtMonedaTotalDL.Text = "txtMonedaTotalDL"
        Me.txtMonedaTotalDL.TxtMonedaBase = "0"
        Me.txtMonedaTotalDL.TxtMonedaDecimales = "2"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label6.Location = New System.Drawing.Point(259, 25)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(107, 16)
        Me.Label6.TabIndex = 530
        Me.Label6.Text = "Total DL:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMonedaTotalGS
        '
        Me.txtMonedaTotalGS.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMonedaTotalGS.Location = New System.Drawing.Point(119, 21)
        Me.txtMonedaTotalGS.Name = "txtMonedaTotalGS"
        Me.txtMonedaTotalGS.Size = New System.Drawing.Size(129, 20)
        Me.txtMonedaTotalGS.TabIndex = 528
        Me.txtMonedaTotalGS.Text = "txtMonedaTotalGS"
        Me.txtMonedaTotalGS.TxtMonedaBase = "0"
        Me.txtMonedaTotalGS.TxtMonedaDecimales = "0"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label5.Location = New System.Drawing.Point(6, 25)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(107, 16)
        Me.Label5.TabIndex = 528
        Me.Label5.Text = "Total GS:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCliente
        '
        Me.lblCliente.BackColor = System.Drawing.Color.Transparent
        Me.lblCliente.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblCliente.Location = New System.Drawing.Point(223, 83)
        Me.lblCliente.Name = "lblCliente"
        Me.lblCliente.Size = New System.Drawing.Size(357, 16)
        Me.lblCliente.TabIndex = 528
        Me.lblCliente.Text = "lblCliente"
        Me.lblCliente.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'rdbCotizacion3
        '
        Me.rdbCotizacion3.AutoSize = True
        Me.rdbCotizacion3.BackColor = System.Drawing.Color.Transparent
        Me.rdbCotizacion3.Location = New System.Drawing.Point(461, 107)
        Me.rdbCotizacion3.Name = "rdbCotizacion3"
        Me.rdbCotizacion3.Size = New System.Drawing.Size(83, 17)
        Me.rdbCotizacion3.TabIndex = 529
        Me.rdbCotizacion3.TabStop = True
        Me.rdbCotizacion3.Text = "Cotización 3"
        Me.rdbCotizacion3.UseVisualStyleBackColor = False
        '
        'rdbCotizacion1
        '
        Me.rdbCotizacion1.AutoSize = True
        Me.rdbCotizacion1.BackColor = System.Drawing.Color.Transparent
        Me.rdbCotizacion1.Location = New System.Drawing.Point(372, 107)
        Me.rdbCotizacion1.Name = "rdbCotizacion1"
        Me.rdbCotizacion1.Size = New System.Drawing.Size(83, 17)
        Me.rdbCotizacion1.TabIndex = 530
        Me.rdbCotizacion1.TabStop = True
        Me.rdbCotizacion1.Text = "Cotización 1"
        Me.rdbCotizacion1.UseVisualStyleBackColor = False
        '
        'cmdInforme
        '
        Me.cmdInforme.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdInforme.BackColor = System.Drawing.Color.Transparent
        Me.cmdInforme.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdInforme.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdInforme.Location = New System.Drawing.Point(492, 34)
        Me.cmdInforme.Name = "cmdInforme"
        Me.cmdInforme.Size = New System.Drawing.Size(88, 24)
        Me.cmdInforme.TabIndex = 531
        Me.cmdInforme.Text = "&Informe"
        Me.cmdInforme.UseVisualStyleBackColor = False
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label9.Location = New System.Drawing.Point(20, 327)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(161, 29)
        Me.Label9.TabIndex = 532
        Me.Label9.Text = "Fecha de la ultima venta:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFecha
        '
        Me.txtFecha.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFecha.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtFecha.Location = New System.Drawing.Point(187, 337)
        Me.txtFecha.MaxLength = 10
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Size = New System.Drawing.Size(108, 20)
        Me.txtFecha.TabIndex = 533
        Me.txtFecha.Text = "TXTFECHA"
        '
        'ConsultaResumenVentaCliente
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(596, 366)
        Me.Controls.Add(Me.txtFecha)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.cmdInforme)
        Me.Controls.Add(Me.rdbCotizacion1)
        Me.Controls.Add(Me.rdbCotizacion3)
        Me.Controls.Add(Me.lblCliente)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.txtCliente)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.txtHastaFecha)
        Me.Controls.Add(Me.txtDesdeFecha)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.cmdLimpiar)
        Me.Controls.Add(Me.cmdMostrar)
        Me.Controls.Add(Me.BottomRightColor)
        Me.Controls.Add(Me.TopLeftColor)
        Me.Controls.Add(Me.WinPopup1)
        Me.Name = "ConsultaResumenVentaCliente"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Consulta Resumen de Ventas por Cliente"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
