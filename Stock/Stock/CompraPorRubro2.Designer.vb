Namespace Stock
Partial Class CompraPorRubro2
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtDesrubro = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtRucProveedor = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtDeszona = New System.Windows.Forms.TextBox()
        Me.txtNumZona = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.rdbIncluido = New System.Windows.Forms.RadioButton()
        Me.rdbDesglozado = New System.Windows.Forms.RadioButton()
        Me.rdbExentas = New System.Windows.Forms.RadioButton()
        Me.gpxFP = New System.Windows.Forms.Panel()
        Me.rbDebitado = New System.Windows.Forms.RadioButton()
        Me.rdbTransf = New System.Windows.Forms.RadioButton()
        Me.rdbAmbos = New System.Windows.Forms.RadioButton()
        Me.rdbCheques = New System.Windows.Forms.RadioButton()
        Me.rdbEfectivo = New System.Windows.Forms.RadioButton()
        Me.pEfectivo = New System.Windows.Forms.Panel()
        Me.txtEfeIVA10 = New System.Windows.Forms.TextBox()
        Me.txtEfeGravada10 = New System.Windows.Forms.TextBox()
        Me.txtEfeIVA5 = New System.Windows.Forms.TextBox()
        Me.txtEfeGravada5 = New System.Windows.Forms.TextBox()
        Me.txtEfeExenta = New System.Windows.Forms.TextBox()
        Me.lblEfeIVA10 = New System.Windows.Forms.Label()
        Me.lblEfeGravada10 = New System.Windows.Forms.Label()
        Me.lblEfeIVA5 = New System.Windows.Forms.Label()
        Me.lblEfeGravada5 = New System.Windows.Forms.Label()
        Me.lblEfeExenta = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.pCheque = New System.Windows.Forms.Panel()
        Me.lblDesBanco = New System.Windows.Forms.Label()
        Me.txtCheIVA10 = New System.Windows.Forms.TextBox()
        Me.txtCheGravada10 = New System.Windows.Forms.TextBox()
        Me.txtCheIVA5 = New System.Windows.Forms.TextBox()
        Me.txtCheGravada5 = New System.Windows.Forms.TextBox()
        Me.txtNumBanco = New System.Windows.Forms.TextBox()
        Me.txtNroCheque = New System.Windows.Forms.TextBox()
        Me.txtCheExenta = New System.Windows.Forms.TextBox()
        Me.lblCheIVA10 = New System.Windows.Forms.Label()
        Me.lblCheGravada10 = New System.Windows.Forms.Label()
        Me.lblCheIVA5 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.lblCheGravada5 = New System.Windows.Forms.Label()
        Me.lblCheExenta = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtNumRubro = New System.Windows.Forms.TextBox()
        Me.txtDescomprobante = New System.Windows.Forms.TextBox()
        Me.txtDesproveedor = New System.Windows.Forms.TextBox()
        Me.txtNumProveedor = New System.Windows.Forms.TextBox()
        Me.txtNumComprobante = New System.Windows.Forms.TextBox()
        Me.Fecha1 = New Fecha.Fecha()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.mPrimero = New System.Windows.Forms.ToolStripButton()
        Me.mAnterior = New System.Windows.Forms.ToolStripButton()
        Me.mSiguiente = New System.Windows.Forms.ToolStripButton()
        Me.mUltimo = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mNuevo = New System.Windows.Forms.ToolStripButton()
        Me.mModificar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mBuscar = New System.Windows.Forms.ToolStripButton()
        Me.mGuardar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mBorrar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mSalir = New System.Windows.Forms.ToolStripButton()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtTimbradoProveedor = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Fecha2 = New Fecha.Fecha()
        Me.txtNroComprobante = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Fecha3 = New Fecha.Fecha()
        Me.Panel1.SuspendLayout()
        Me.gpxFP.SuspendLayout()
        Me.pEfectivo.SuspendLayout()
        Me.pCheque.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(9, 76)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Proveedor"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Monotype Corsiva", 22.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(16, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(275, 37)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Movimiento de Compras"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(9, 104)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(81, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Comprobante"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(9, 132)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(88, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Nro. Comprob."
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(9, 155)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(41, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Rubro"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(9, 183)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(105, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Tipo de Impuesto"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(9, 209)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(92, 13)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Forma de Pago"
        '
        'txtDesrubro
        '
        Me.txtDesrubro.Enabled = False
        Me.txtDesrubro.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDesrubro.ForeColor = System.Drawing.Color.Blue
        Me.txtDesrubro.Location = New System.Drawing.Point(167, 151)
        Me.txtDesrubro.Name = "txtDesrubro"
        Me.txtDesrubro.Size = New System.Drawing.Size(261, 24)
        Me.txtDesrubro.TabIndex = 8
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(542, 48)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(30, 13)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Ruc"
        '
        'txtRucProveedor
        '
        Me.txtRucProveedor.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRucProveedor.Location = New System.Drawing.Point(604, 43)
        Me.txtRucProveedor.Name = "txtRucProveedor"
        Me.txtRucProveedor.Size = New System.Drawing.Size(100, 24)
        Me.txtRucProveedor.TabIndex = 2
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(355, 130)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(42, 13)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Fecha"
        '
        'txtDeszona
        '
        Me.txtDeszona.Enabled = False
        Me.txtDeszona.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDeszona.ForeColor = System.Drawing.Color.Blue
        Me.txtDeszona.Location = New System.Drawing.Point(536, 151)
        Me.txtDeszona.Name = "txtDeszona"
        Me.txtDeszona.Size = New System.Drawing.Size(168, 24)
        Me.txtDeszona.TabIndex = 10
        '
        'txtNumZona
        '
        Me.txtNumZona.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumZona.Location = New System.Drawing.Point(478, 151)
        Me.txtNumZona.Name = "txtNumZona"
        Me.txtNumZona.Size = New System.Drawing.Size(52, 24)
        Me.txtNumZona.TabIndex = 5
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(435, 155)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(36, 13)
        Me.Label10.TabIndex = 9
        Me.Label10.Text = "Zona"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Panel1.Controls.Add(Me.rdbIncluido)
        Me.Panel1.Controls.Add(Me.rdbDesglozado)
        Me.Panel1.Controls.Add(Me.rdbExentas)
        Me.Panel1.Location = New System.Drawing.Point(118, 178)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(310, 25)
        Me.Panel1.TabIndex = 12
        '
        'rdbIncluido
        '
        Me.rdbIncluido.AutoSize = True
        Me.rdbIncluido.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbIncluido.Location = New System.Drawing.Point(211, 3)
        Me.rdbIncluido.Name = "rdbIncluido"
        Me.rdbIncluido.Size = New System.Drawing.Size(88, 19)
        Me.rdbIncluido.TabIndex = 2
        Me.rdbIncluido.Text = "IVA Incluido"
        Me.rdbIncluido.UseVisualStyleBackColor = True
        '
        'rdbDesglozado
        '
        Me.rdbDesglozado.AutoSize = True
        Me.rdbDesglozado.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbDesglozado.Location = New System.Drawing.Point(76, 3)
        Me.rdbDesglozado.Name = "rdbDesglozado"
        Me.rdbDesglozado.Size = New System.Drawing.Size(111, 19)
        Me.rdbDesglozado.TabIndex = 1
        Me.rdbDesglozado.Text = "IVA Desglozado"
        Me.rdbDesglozado.UseVisualStyleBackColor = True
        '
        'rdbExentas
        '
        Me.rdbExentas.AutoSize = True
        Me.rdbExentas.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbExentas.Location = New System.Drawing.Point(3, 3)
        Me.rdbExentas.Name = "rdbExentas"
        Me.rdbExentas.Size = New System.Drawing.Size(69, 19)
        Me.rdbExentas.TabIndex = 0
        Me.rdbExentas.Text = "Exentas"
        Me.rdbExentas.UseVisualStyleBackColor = True
        '
        'gpxFP
        '
        Me.gpxFP.BackColor = System.Drawing.SystemColors.ControlLight
        Me.gpxFP.Controls.Add(Me.rbDebitado)
        Me.gpxFP.Controls.Add(Me.rdbTransf)
        Me.gpxFP.Controls.Add(Me.rdbAmbos)
        Me.gpxFP.Controls.Add(Me.rdbCheques)
        Me.gpxFP.Controls.Add(Me.rdbEfectivo)
        Me.gpxFP.Location = New System.Drawing.Point(118, 204)
        Me.gpxFP.Name = "gpxFP"
        Me.gpxFP.Size = New System.Drawing.Size(508, 25)
        Me.gpxFP.TabIndex = 13
        '
        'rbDebitado
        '
        Me.rbDebitado.AutoSize = True
        Me.rbDebitado.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbDebitado.Location = New System.Drawing.Point(402, 3)
        Me.rbDebitado.Name = "rbDebitado"
        Me.rbDebitado.Size = New System.Drawing.Size(75, 19)
        Me.rbDebitado.TabIndex = 4
        Me.rbDebitado.Text = "Debitado"
        Me.rbDebitado.UseVisualStyleBackColor = True
        '
        'rdbTransf
        '
        Me.rdbTransf.AutoSize = True
        Me.rdbTransf.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbTransf.Location = New System.Drawing.Point(284, 3)
        Me.rdbTransf.Name = "rdbTransf"
        Me.rdbTransf.Size = New System.Drawing.Size(115, 19)
        Me.rdbTransf.TabIndex = 3
        Me.rdbTransf.Text = "Transferencias  /"
        Me.rdbTransf.UseVisualStyleBackColor = True
        '
        'rdbAmbos
        '
        Me.rdbAmbos.AutoSize = True
        Me.rdbAmbos.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbAmbos.Location = New System.Drawing.Point(211, 3)
        Me.rdbAmbos.Name = "rdbAmbos"
        Me.rdbAmbos.Size = New System.Drawing.Size(72, 19)
        Me.rdbAmbos.TabIndex = 2
        Me.rdbAmbos.Text = "Ambos  /"
        Me.rdbAmbos.UseVisualStyleBackColor = True
        '
        'rdbCheques
        '
        Me.rdbCheques.AutoSize = True
        Me.rdbCheques.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbCheques.Location = New System.Drawing.Point(76, 3)
        Me.rdbCheques.Name = "rdbCheques"
        Me.rdbCheques.Size = New System.Drawing.Size(74, 19)
        Me.rdbCheques.TabIndex = 1
        Me.rdbCheques.Text = "Cheques"
        Me.rdbCheques.UseVisualStyleBackColor = True
        '
        'rdbEfectivo
        '
        Me.rdbEfectivo.AutoSize = True
        Me.rdbEfectivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbEfectivo.Location = New System.Drawing.Point(3, 3)
        Me.rdbEfectivo.Name = "rdbEfectivo"
        Me.rdbEfectivo.Size = New System.Drawing.Size(67, 19)
        Me.rdbEfectivo.TabIndex = 0
        Me.rdbEfectivo.Text = "Efectivo"
        Me.rdbEfectivo.UseVisualStyleBackColor = True
        '
        'pEfectivo
        '
        Me.pEfectivo.BackColor = System.Drawing.SystemColors.ControlLight
        Me.pEfectivo.Controls.Add(Me.txtEfeIVA10)
        Me.pEfectivo.Controls.Add(Me.txtEfeGravada10)
        Me.pEfectivo.Controls.Add(Me.txtEfeIVA5)
        Me.pEfectivo.Controls.Add(Me.txtEfeGravada5)
        Me.pEfectivo.Controls.Add(Me.txtEfeExenta)
        Me.pEfectivo.Controls.Add(Me.lblEfeIVA10)
        Me.pEfectivo.Controls.Add(Me.lblEfeGravada10)
        Me.pEfectivo.Controls.Add(Me.lblEfeIVA5)
        Me.pEfectivo.Controls.Add(Me.lblEfeGravada5)
        Me.pEfectivo.Controls.Add(Me.lblEfeExenta)
        Me.pEfectivo.Controls.Add(Me.Label11)
        Me.pEfectivo.Location = New System.Drawing.Point(14, 243)
        Me.pEfectivo.Name = "pEfectivo"
        Me.pEfectivo.Size = New System.Drawing.Size(313, 148)
        Me.pEfectivo.TabIndex = 14
        Me.pEfectivo.Visible = False
        '
        'txtEfeIVA10
        '
        Me.txtEfeIVA10.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEfeIVA10.Location = New System.Drawing.Point(229, 119)
        Me.txtEfeIVA10.Name = "txtEfeIVA10"
        Me.txtEfeIVA10.Size = New System.Drawing.Size(80, 24)
        Me.txtEfeIVA10.TabIndex = 4
        '
        'txtEfeGravada10
        '
        Me.txtEfeGravada10.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEfeGravada10.Location = New System.Drawing.Point(86, 119)
        Me.txtEfeGravada10.Name = "txtEfeGravada10"
        Me.txtEfeGravada10.Size = New System.Drawing.Size(89, 24)
        Me.txtEfeGravada10.TabIndex = 2
        '
        'txtEfeIVA5
        '
        Me.txtEfeIVA5.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEfeIVA5.Location = New System.Drawing.Point(229, 92)
        Me.txtEfeIVA5.Name = "txtEfeIVA5"
        Me.txtEfeIVA5.Size = New System.Drawing.Size(80, 24)
        Me.txtEfeIVA5.TabIndex = 3
        '
        'txtEfeGravada5
        '
        Me.txtEfeGravada5.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEfeGravada5.Location = New System.Drawing.Point(86, 92)
        Me.txtEfeGravada5.Name = "txtEfeGravada5"
        Me.txtEfeGravada5.Size = New System.Drawing.Size(89, 24)
        Me.txtEfeGravada5.TabIndex = 1
        '
        'txtEfeExenta
        '
        Me.txtEfeExenta.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEfeExenta.Location = New System.Drawing.Point(86, 65)
        Me.txtEfeExenta.Name = "txtEfeExenta"
        Me.txtEfeExenta.Size = New System.Drawing.Size(89, 24)
        Me.txtEfeExenta.TabIndex = 0
        '
        'lblEfeIVA10
        '
        Me.lblEfeIVA10.AutoSize = True
        Me.lblEfeIVA10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEfeIVA10.Location = New System.Drawing.Point(176, 124)
        Me.lblEfeIVA10.Name = "lblEfeIVA10"
        Me.lblEfeIVA10.Size = New System.Drawing.Size(54, 13)
        Me.lblEfeIVA10.TabIndex = 4
        Me.lblEfeIVA10.Text = "IVA 10%"
        '
        'lblEfeGravada10
        '
        Me.lblEfeGravada10.AutoSize = True
        Me.lblEfeGravada10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEfeGravada10.Location = New System.Drawing.Point(7, 124)
        Me.lblEfeGravada10.Name = "lblEfeGravada10"
        Me.lblEfeGravada10.Size = New System.Drawing.Size(82, 13)
        Me.lblEfeGravada10.TabIndex = 4
        Me.lblEfeGravada10.Text = "Gravada 10%"
        '
        'lblEfeIVA5
        '
        Me.lblEfeIVA5.AutoSize = True
        Me.lblEfeIVA5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEfeIVA5.Location = New System.Drawing.Point(176, 97)
        Me.lblEfeIVA5.Name = "lblEfeIVA5"
        Me.lblEfeIVA5.Size = New System.Drawing.Size(47, 13)
        Me.lblEfeIVA5.TabIndex = 4
        Me.lblEfeIVA5.Text = "IVA 5%"
        '
        'lblEfeGravada5
        '
        Me.lblEfeGravada5.AutoSize = True
        Me.lblEfeGravada5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEfeGravada5.Location = New System.Drawing.Point(7, 97)
        Me.lblEfeGravada5.Name = "lblEfeGravada5"
        Me.lblEfeGravada5.Size = New System.Drawing.Size(75, 13)
        Me.lblEfeGravada5.TabIndex = 4
        Me.lblEfeGravada5.Text = "Gravada 5%"
        '
        'lblEfeExenta
        '
        Me.lblEfeExenta.AutoSize = True
        Me.lblEfeExenta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEfeExenta.Location = New System.Drawing.Point(6, 70)
        Me.lblEfeExenta.Name = "lblEfeExenta"
        Me.lblEfeExenta.Size = New System.Drawing.Size(46, 13)
        Me.lblEfeExenta.TabIndex = 4
        Me.lblEfeExenta.Text = "Exenta"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Monotype Corsiva", 22.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(3, 2)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(108, 37)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "Efectivo"
        '
        'pCheque
        '
        Me.pCheque.BackColor = System.Drawing.SystemColors.ControlLight
        Me.pCheque.Controls.Add(Me.lblDesBanco)
        Me.pCheque.Controls.Add(Me.txtCheIVA10)
        Me.pCheque.Controls.Add(Me.txtCheGravada10)
        Me.pCheque.Controls.Add(Me.txtCheIVA5)
        Me.pCheque.Controls.Add(Me.txtCheGravada5)
        Me.pCheque.Controls.Add(Me.txtNumBanco)
        Me.pCheque.Controls.Add(Me.txtNroCheque)
        Me.pCheque.Controls.Add(Me.txtCheExenta)
        Me.pCheque.Controls.Add(Me.lblCheIVA10)
        Me.pCheque.Controls.Add(Me.lblCheGravada10)
        Me.pCheque.Controls.Add(Me.lblCheIVA5)
        Me.pCheque.Controls.Add(Me.Label12)
        Me.pCheque.Controls.Add(Me.Label23)
        Me.pCheque.Controls.Add(Me.lblCheGravada5)
        Me.pCheque.Controls.Add(Me.lblCheExenta)
        Me.pCheque.Controls.Add(Me.Label22)
        Me.pCheque.Location = New System.Drawing.Point(333, 243)
        Me.pCheque.Name = "pCheque"
        Me.pCheque.Size = New System.Drawing.Size(370, 148)
        Me.pCheque.TabIndex = 15
        Me.pCheque.Visible = False
        '
        'lblDesBanco
        '
        Me.lblDesBanco.AutoSize = True
        Me.lblDesBanco.Location = New System.Drawing.Point(178, 65)
        Me.lblDesBanco.Name = "lblDesBanco"
        Me.lblDesBanco.Size = New System.Drawing.Size(67, 13)
        Me.lblDesBanco.TabIndex = 6
        Me.lblDesBanco.Text = "lblDesBanco"
        '
        'txtCheIVA10
        '
        Me.txtCheIVA10.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCheIVA10.Location = New System.Drawing.Point(227, 119)
        Me.txtCheIVA10.Name = "txtCheIVA10"
        Me.txtCheIVA10.Size = New System.Drawing.Size(84, 24)
        Me.txtCheIVA10.TabIndex = 5
        '
        'txtCheGravada10
        '
        Me.txtCheGravada10.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCheGravada10.Location = New System.Drawing.Point(83, 119)
        Me.txtCheGravada10.Name = "txtCheGravada10"
        Me.txtCheGravada10.Size = New System.Drawing.Size(89, 24)
        Me.txtCheGravada10.TabIndex = 4
        '
        'txtCheIVA5
        '
        Me.txtCheIVA5.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCheIVA5.Location = New System.Drawing.Point(227, 92)
        Me.txtCheIVA5.Name = "txtCheIVA5"
        Me.txtCheIVA5.Size = New System.Drawing.Size(84, 24)
        Me.txtCheIVA5.TabIndex = 4
        '
        'txtCheGravada5
        '
        Me.txtCheGravada5.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCheGravada5.Location = New System.Drawing.Point(83, 92)
        Me.txtCheGravada5.Name = "txtCheGravada5"
        Me.txtCheGravada5.Size = New System.Drawing.Size(89, 24)
        Me.txtCheGravada5.TabIndex = 3
        '
        'txtNumBanco
        '
        Me.txtNumBanco.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumBanco.Location = New System.Drawing.Point(227, 36)
        Me.txtNumBanco.Name = "txtNumBanco"
        Me.txtNumBanco.Size = New System.Drawing.Size(84, 24)
        Me.txtNumBanco.TabIndex = 1
        '
        'txtNroCheque
        '
        Me.txtNroCheque.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNroCheque.Location = New System.Drawing.Point(83, 38)
        Me.txtNroCheque.Name = "txtNroCheque"
        Me.txtNroCheque.Size = New System.Drawing.Size(89, 24)
        Me.txtNroCheque.TabIndex = 0
        '
        'txtCheExenta
        '
        Me.txtCheExenta.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCheExenta.Location = New System.Drawing.Point(83, 65)
        Me.txtCheExenta.Name = "txtCheExenta"
        Me.txtCheExenta.Size = New System.Drawing.Size(89, 24)
        Me.txtCheExenta.TabIndex = 2
        '
        'lblCheIVA10
        '
        Me.lblCheIVA10.AutoSize = True
        Me.lblCheIVA10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCheIVA10.Location = New System.Drawing.Point(174, 124)
        Me.lblCheIVA10.Name = "lblCheIVA10"
        Me.lblCheIVA10.Size = New System.Drawing.Size(54, 13)
        Me.lblCheIVA10.TabIndex = 4
        Me.lblCheIVA10.Text = "IVA 10%"
        '
        'lblCheGravada10
        '
        Me.lblCheGravada10.AutoSize = True
        Me.lblCheGravada10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCheGravada10.Location = New System.Drawing.Point(4, 124)
        Me.lblCheGravada10.Name = "lblCheGravada10"
        Me.lblCheGravada10.Size = New System.Drawing.Size(82, 13)
        Me.lblCheGravada10.TabIndex = 4
        Me.lblCheGravada10.Text = "Gravada 10%"
        '
        'lblCheIVA5
        '
        Me.lblCheIVA5.AutoSize = True
        Me.lblCheIVA5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCheIVA5.Location = New System.Drawing.Point(174, 97)
        Me.lblCheIVA5.Name = "lblCheIVA5"
        Me.lblCheIVA5.Size = New System.Drawing.Size(47, 13)
        Me.lblCheIVA5.TabIndex = 4
        Me.lblCheIVA5.Text = "IVA 5%"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(174, 43)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(43, 13)
        Me.Label12.TabIndex = 4
        Me.Label12.Text = "Banco"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(4, 43)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(78, 13)
        Me.Label23.TabIndex = 4
        Me.Label23.Text = "Nro. Cheque"
        '
        'lblCheGravada5
        '
        Me.lblCheGravada5.AutoSize = True
        Me.lblCheGravada5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCheGravada5.Location = New System.Drawing.Point(5, 97)
        Me.lblCheGravada5.Name = "lblCheGravada5"
        Me.lblCheGravada5.Size = New System.Drawing.Size(75, 13)
        Me.lblCheGravada5.TabIndex = 4
        Me.lblCheGravada5.Text = "Gravada 5%"
        '
        'lblCheExenta
        '
        Me.lblCheExenta.AutoSize = True
        Me.lblCheExenta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCheExenta.Location = New System.Drawing.Point(5, 70)
        Me.lblCheExenta.Name = "lblCheExenta"
        Me.lblCheExenta.Size = New System.Drawing.Size(46, 13)
        Me.lblCheExenta.TabIndex = 4
        Me.lblCheExenta.Text = "Exenta"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Monotype Corsiva", 22.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(3, 2)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(92, 37)
        Me.Label22.TabIndex = 1
        Me.Label22.Text = "Cheque"
        '
        'txtNumRubro
        '
        Me.txtNumRubro.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumRubro.Location = New System.Drawing.Point(109, 151)
        Me.txtNumRubro.Name = "txtNumRubro"
        Me.txtNumRubro.Size = New System.Drawing.Size(52, 24)
        Me.txtNumRubro.TabIndex = 4
        '
        'txtDescomprobante
        '
        Me.txtDescomprobante.Enabled = False
        Me.txtDescomprobante.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescomprobante.ForeColor = System.Drawing.Color.Blue
        Me.txtDescomprobante.Location = New System.Drawing.Point(167, 99)
        Me.txtDescomprobante.Name = "txtDescomprobante"
        Me.txtDescomprobante.Size = New System.Drawing.Size(348, 24)
        Me.txtDescomprobante.TabIndex = 4
        '
        'txtDesproveedor
        '
        Me.txtDesproveedor.Enabled = False
        Me.txtDesproveedor.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDesproveedor.ForeColor = System.Drawing.Color.Blue
        Me.txtDesproveedor.Location = New System.Drawing.Point(167, 71)
        Me.txtDesproveedor.Name = "txtDesproveedor"
        Me.txtDesproveedor.Size = New System.Drawing.Size(348, 24)
        Me.txtDesproveedor.TabIndex = 1
        '
        'txtNumProveedor
        '
        Me.txtNumProveedor.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumProveedor.Location = New System.Drawing.Point(109, 71)
        Me.txtNumProveedor.Name = "txtNumProveedor"
        Me.txtNumProveedor.Size = New System.Drawing.Size(52, 24)
        Me.txtNumProveedor.TabIndex = 0
        '
        'txtNumComprobante
        '
        Me.txtNumComprobante.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumComprobante.Location = New System.Drawing.Point(109, 99)
        Me.txtNumComprobante.Name = "txtNumComprobante"
        Me.txtNumComprobante.Size = New System.Drawing.Size(52, 24)
        Me.txtNumComprobante.TabIndex = 1
        '
        'Fecha1
        '
        Me.Fecha1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Fecha1.FechaDate = New Date(2015, 11, 16, 0, 0, 0, 0)
        Me.Fecha1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Fecha1.Location = New System.Drawing.Point(403, 124)
        Me.Fecha1.MaxLength = 10
        Me.Fecha1.Name = "Fecha1"
        Me.Fecha1.Size = New System.Drawing.Size(112, 24)
        Me.Fecha1.TabIndex = 3
        Me.Fecha1.Text = "16/11/2015"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mPrimero, Me.mAnterior, Me.mSiguiente, Me.mUltimo, Me.ToolStripSeparator1, Me.mNuevo, Me.mModificar, Me.ToolStripSeparator2, Me.mBuscar, Me.mGuardar, Me.ToolStripSeparator3, Me.mBorrar, Me.ToolStripSeparator4, Me.mSalir})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(715, 25)
        Me.ToolStrip1.TabIndex = 6
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'mPrimero
        '
        Me.mPrimero.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.mPrimero.Image = My.Resources.Resources.imgPrimero
        Me.mPrimero.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mPrimero.Name = "mPrimero"
        Me.mPrimero.Size = New System.Drawing.Size(23, 22)
        Me.mPrimero.Text = "mPrimero"
        Me.mPrimero.ToolTipText = "[F1] Primer registro"
        '
        'mAnterior
        '
        Me.mAnterior.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.mAnterior.Image = My.Resources.Resources.imgAnterior
        Me.mAnterior.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mAnterior.Name = "mAnterior"
        Me.mAnterior.Size = New System.Drawing.Size(23, 22)
        Me.mAnterior.Text = "mAnterior"
        Me.mAnterior.ToolTipText = "[F2] Registro anterior"
        '
        'mSiguiente
        '
        Me.mSiguiente.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.mSiguiente.Image = My.Resources.Resources.imgSiguiente
        Me.mSiguiente.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mSiguiente.Name = "mSiguiente"
        Me.mSiguiente.Size = New System.Drawing.Size(23, 22)
        Me.mSiguiente.Text = "mSiguiente"
        Me.mSiguiente.ToolTipText = "[F3] Siguiente registro"
        '
        'mUltimo
        '
        Me.mUltimo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.mUltimo.Image = My.Resources.Resources.imgUltimo
        Me.mUltimo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mUltimo.Name = "mUltimo"
        Me.mUltimo.Size = New System.Drawing.Size(23, 22)
        Me.mUltimo.Text = "mUltimo"
        Me.mUltimo.ToolTipText = "[F4] Ultimo registro"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'mNuevo
        '
        Me.mNuevo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.mNuevo.Image = My.Resources.Resources.imgNuevo
        Me.mNuevo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mNuevo.Name = "mNuevo"
        Me.mNuevo.Size = New System.Drawing.Size(23, 22)
        Me.mNuevo.Text = "mNuevo"
        Me.mNuevo.ToolTipText = "[F5] Nuevo registro"
        '
        'mModificar
        '
        Me.mModificar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.mModificar.Image = My.Resources.Resources.imgModificar
        Me.mModificar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mModificar.Name = "mModificar"
        Me.mModificar.Size = New System.Drawing.Size(23, 22)
        Me.mModificar.Text = "mModificar"
        Me.mModificar.ToolTipText = "[F6] Modificar registro"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'mBuscar
        '
        Me.mBuscar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.mBuscar.Image = My.Resources.Resources.imgBuscar
        Me.mBuscar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mBuscar.Name = "mBuscar"
        Me.mBuscar.Size = New System.Drawing.Size(23, 22)
        Me.mBuscar.Text = "mBuscar"
        Me.mBuscar.ToolTipText = "[F7] Buscar registro"
        '
        'mGuardar
        '
        Me.mGuardar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.mGuardar.Image = My.Resources.Resources.imgGuardar
        Me.mGuardar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mGuardar.Name = "mGuardar"
        Me.mGuardar.Size = New System.Drawing.Size(23, 22)
        Me.mGuardar.Text = "mGuardar"
        Me.mGuardar.ToolTipText = "[F8] Guardar registro"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'mBorrar
        '
        Me.mBorrar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.mBorrar.Image = My.Resources.Resources.imgBorrar
        Me.mBorrar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mBorrar.Name = "mBorrar"
        Me.mBorrar.Size = New System.Drawing.Size(23, 22)
        Me.mBorrar.Text = "mBorrar"
        Me.mBorrar.ToolTipText = "[F9] Borrar registro"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        Me.ToolStripSeparator4.Visible = False
        '
        'mSalir
        '
        Me.mSalir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.mSalir.Image = My.Resources.Resources.imgSalir
        Me.mSalir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mSalir.Name = "mSalir"
        Me.mSalir.Size = New System.Drawing.Size(23, 22)
        Me.mSalir.Text = "mSalir"
        Me.mSalir.ToolTipText = "[F10] Cerrar pantalla"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(542, 76)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(59, 13)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "Timbrado"
        '
        'txtTimbradoProveedor
        '
        Me.txtTimbradoProveedor.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTimbradoProveedor.Location = New System.Drawing.Point(604, 69)
        Me.txtTimbradoProveedor.MaxLength = 8
        Me.txtTimbradoProveedor.Name = "txtTimbradoProveedor"
        Me.txtTimbradoProveedor.Size = New System.Drawing.Size(100, 24)
        Me.txtTimbradoProveedor.TabIndex = 2
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(518, 130)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(83, 13)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "Validez hasta"
        '
        'Fecha2
        '
        Me.Fecha2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Fecha2.FechaDate = New Date(2015, 11, 16, 0, 0, 0, 0)
        Me.Fecha2.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Fecha2.Location = New System.Drawing.Point(605, 124)
        Me.Fecha2.MaxLength = 10
        Me.Fecha2.Name = "Fecha2"
        Me.Fecha2.Size = New System.Drawing.Size(99, 24)
        Me.Fecha2.TabIndex = 3
        Me.Fecha2.Text = "16/11/2015"
        '
        'txtNroComprobante
        '
        Me.txtNroComprobante.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNroComprobante.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNroComprobante.ForeColor = System.Drawing.Color.IndianRed
        Me.txtNroComprobante.Location = New System.Drawing.Point(109, 124)
        Me.txtNroComprobante.MaxLength = 15
        Me.txtNroComprobante.Name = "txtNroComprobante"
        Me.txtNroComprobante.Size = New System.Drawing.Size(247, 26)
        Me.txtNroComprobante.TabIndex = 16
        Me.txtNroComprobante.Text = "TEXTBOX4"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(518, 104)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(86, 13)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "Validez desde"
        '
        'Fecha3
        '
        Me.Fecha3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Fecha3.FechaDate = New Date(2015, 11, 16, 0, 0, 0, 0)
        Me.Fecha3.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Fecha3.Location = New System.Drawing.Point(605, 98)
        Me.Fecha3.MaxLength = 10
        Me.Fecha3.Name = "Fecha3"
        Me.Fecha3.Size = New System.Drawing.Size(99, 24)
        Me.Fecha3.TabIndex = 3
        Me.Fecha3.Text = "16/11/2015"
        '
        'CompraPorRubro2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.ClientSize = New System.Drawing.Size(715, 395)
        Me.Controls.Add(Me.txtNroComprobante)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.Fecha3)
        Me.Controls.Add(Me.Fecha2)
        Me.Controls.Add(Me.Fecha1)
        Me.Controls.Add(Me.pCheque)
        Me.Controls.Add(Me.pEfectivo)
        Me.Controls.Add(Me.gpxFP)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.txtDeszona)
        Me.Controls.Add(Me.txtNumZona)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtDesrubro)
        Me.Controls.Add(Me.txtNumRubro)
        Me.Controls.Add(Me.txtTimbradoProveedor)
        Me.Controls.Add(Me.txtRucProveedor)
        Me.Controls.Add(Me.txtDescomprobante)
        Me.Controls.Add(Me.txtDesproveedor)
        Me.Controls.Add(Me.txtNumComprobante)
        Me.Controls.Add(Me.txtNumProveedor)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "CompraPorRubro2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Compra por Rubro"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.gpxFP.ResumeLayout(False)
        Me.gpxFP.PerformLayout()
        Me.pEfectivo.ResumeLayout(False)
        Me.pEfectivo.PerformLayout()
        Me.pCheque.ResumeLayout(False)
        Me.pCheque.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
