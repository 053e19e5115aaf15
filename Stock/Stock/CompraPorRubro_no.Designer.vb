Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CompraPorRubro_no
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
        Me.txtFecha = New System.Windows.Forms.TextBox()
        Me.txtDeszona = New System.Windows.Forms.TextBox()
        Me.txtNumZona = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.rdbIncluido = New System.Windows.Forms.RadioButton()
        Me.rdbDesglozado = New System.Windows.Forms.RadioButton()
        Me.rdbExentas = New System.Windows.Forms.RadioButton()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.rdbAmbos = New System.Windows.Forms.RadioButton()
        Me.rdbCheques = New System.Windows.Forms.RadioButton()
        Me.rdbEfectivo = New System.Windows.Forms.RadioButton()
        Me.pEfectivo = New System.Windows.Forms.Panel()
        Me.txtEfeIVA10 = New System.Windows.Forms.TextBox()
        Me.txtEfeGravada10 = New System.Windows.Forms.TextBox()
        Me.txtEfeIVA5 = New System.Windows.Forms.TextBox()
        Me.txtEfeGravada5 = New System.Windows.Forms.TextBox()
        Me.txtEfeExenta = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.pCheque = New System.Windows.Forms.Panel()
        Me.txtCheIVA10 = New System.Windows.Forms.TextBox()
        Me.txtCheGravada10 = New System.Windows.Forms.TextBox()
        Me.txtCheIVA5 = New System.Windows.Forms.TextBox()
        Me.txtCheGravada5 = New System.Windows.Forms.TextBox()
        Me.txtNroCheque = New System.Windows.Forms.TextBox()
        Me.txtCheExenta = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtNumRubro = New System.Windows.Forms.TextBox()
        Me.txtDescomprobante = New System.Windows.Forms.TextBox()
        Me.txtDesproveedor = New System.Windows.Forms.TextBox()
        Me.txtNumProveedor = New System.Windows.Forms.TextBox()
        Me.txtNumComprobante = New System.Windows.Forms.TextBox()
        Me.txtNroComprobante = New System.Windows.Forms.TextBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pEfectivo.SuspendLayout()
        Me.pCheque.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(5, 50)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Proveedor"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Monotype Corsiva", 22.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(275, 37)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Movimiento de Compras"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(5, 78)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(81, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Comprobante"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(3, 106)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(88, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Nro. Comprob."
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(5, 130)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(41, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Rubro"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(5, 157)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(105, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Tipo de Impuesto"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(5, 183)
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
        Me.txtDesrubro.Location = New System.Drawing.Point(163, 125)
        Me.txtDesrubro.Name = "txtDesrubro"
        Me.txtDesrubro.Size = New System.Drawing.Size(152, 24)
        Me.txtDesrubro.TabIndex = 8
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(444, 50)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(30, 13)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Ruc"
        '
        'txtRucProveedor
        '
        Me.txtRucProveedor.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRucProveedor.Location = New System.Drawing.Point(479, 45)
        Me.txtRucProveedor.Name = "txtRucProveedor"
        Me.txtRucProveedor.Size = New System.Drawing.Size(100, 24)
        Me.txtRucProveedor.TabIndex = 2
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(270, 104)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(42, 13)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Fecha"
        '
        'txtFecha
        '
        Me.txtFecha.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFecha.Location = New System.Drawing.Point(317, 99)
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Size = New System.Drawing.Size(113, 24)
        Me.txtFecha.TabIndex = 3
        '
        'txtDeszona
        '
        Me.txtDeszona.Enabled = False
        Me.txtDeszona.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDeszona.ForeColor = System.Drawing.Color.Blue
        Me.txtDeszona.Location = New System.Drawing.Point(421, 125)
        Me.txtDeszona.Name = "txtDeszona"
        Me.txtDeszona.Size = New System.Drawing.Size(158, 24)
        Me.txtDeszona.TabIndex = 10
        '
        'txtNumZona
        '
        Me.txtNumZona.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumZona.Location = New System.Drawing.Point(363, 125)
        Me.txtNumZona.Name = "txtNumZona"
        Me.txtNumZona.Size = New System.Drawing.Size(52, 24)
        Me.txtNumZona.TabIndex = 5
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(320, 129)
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
        Me.Panel1.Location = New System.Drawing.Point(114, 152)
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
        Me.rdbIncluido.TabStop = True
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
        Me.rdbDesglozado.TabStop = True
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
        Me.rdbExentas.TabStop = True
        Me.rdbExentas.Text = "Exentas"
        Me.rdbExentas.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Panel2.Controls.Add(Me.rdbAmbos)
        Me.Panel2.Controls.Add(Me.rdbCheques)
        Me.Panel2.Controls.Add(Me.rdbEfectivo)
        Me.Panel2.Location = New System.Drawing.Point(114, 178)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(310, 25)
        Me.Panel2.TabIndex = 13
        '
        'rdbAmbos
        '
        Me.rdbAmbos.AutoSize = True
        Me.rdbAmbos.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbAmbos.Location = New System.Drawing.Point(211, 3)
        Me.rdbAmbos.Name = "rdbAmbos"
        Me.rdbAmbos.Size = New System.Drawing.Size(63, 19)
        Me.rdbAmbos.TabIndex = 2
        Me.rdbAmbos.TabStop = True
        Me.rdbAmbos.Text = "Ambos"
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
        Me.rdbCheques.TabStop = True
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
        Me.rdbEfectivo.TabStop = True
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
        Me.pEfectivo.Controls.Add(Me.Label16)
        Me.pEfectivo.Controls.Add(Me.Label14)
        Me.pEfectivo.Controls.Add(Me.Label15)
        Me.pEfectivo.Controls.Add(Me.Label13)
        Me.pEfectivo.Controls.Add(Me.Label12)
        Me.pEfectivo.Controls.Add(Me.Label11)
        Me.pEfectivo.Location = New System.Drawing.Point(10, 217)
        Me.pEfectivo.Name = "pEfectivo"
        Me.pEfectivo.Size = New System.Drawing.Size(313, 148)
        Me.pEfectivo.TabIndex = 14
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
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(176, 124)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(54, 13)
        Me.Label16.TabIndex = 4
        Me.Label16.Text = "IVA 10%"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(7, 124)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(82, 13)
        Me.Label14.TabIndex = 4
        Me.Label14.Text = "Gravada 10%"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(176, 97)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(47, 13)
        Me.Label15.TabIndex = 4
        Me.Label15.Text = "IVA 5%"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(7, 97)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(75, 13)
        Me.Label13.TabIndex = 4
        Me.Label13.Text = "Gravada 5%"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(6, 70)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(46, 13)
        Me.Label12.TabIndex = 4
        Me.Label12.Text = "Exenta"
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
        Me.pCheque.Controls.Add(Me.txtCheIVA10)
        Me.pCheque.Controls.Add(Me.txtCheGravada10)
        Me.pCheque.Controls.Add(Me.txtCheIVA5)
        Me.pCheque.Controls.Add(Me.txtCheGravada5)
        Me.pCheque.Controls.Add(Me.txtNroCheque)
        Me.pCheque.Controls.Add(Me.txtCheExenta)
        Me.pCheque.Controls.Add(Me.Label17)
        Me.pCheque.Controls.Add(Me.Label18)
        Me.pCheque.Controls.Add(Me.Label19)
        Me.pCheque.Controls.Add(Me.Label23)
        Me.pCheque.Controls.Add(Me.Label20)
        Me.pCheque.Controls.Add(Me.Label21)
        Me.pCheque.Controls.Add(Me.Label22)
        Me.pCheque.Location = New System.Drawing.Point(329, 217)
        Me.pCheque.Name = "pCheque"
        Me.pCheque.Size = New System.Drawing.Size(313, 148)
        Me.pCheque.TabIndex = 15
        '
        'txtCheIVA10
        '
        Me.txtCheIVA10.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCheIVA10.Location = New System.Drawing.Point(224, 119)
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
        Me.txtCheGravada10.TabIndex = 3
        '
        'txtCheIVA5
        '
        Me.txtCheIVA5.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCheIVA5.Location = New System.Drawing.Point(224, 92)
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
        Me.txtCheGravada5.TabIndex = 2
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
        Me.txtCheExenta.TabIndex = 1
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(174, 124)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(54, 13)
        Me.Label17.TabIndex = 4
        Me.Label17.Text = "IVA 10%"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(4, 124)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(82, 13)
        Me.Label18.TabIndex = 4
        Me.Label18.Text = "Gravada 10%"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(174, 97)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(47, 13)
        Me.Label19.TabIndex = 4
        Me.Label19.Text = "IVA 5%"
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
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(5, 97)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(75, 13)
        Me.Label20.TabIndex = 4
        Me.Label20.Text = "Gravada 5%"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(5, 70)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(46, 13)
        Me.Label21.TabIndex = 4
        Me.Label21.Text = "Exenta"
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
        Me.txtNumRubro.Location = New System.Drawing.Point(105, 125)
        Me.txtNumRubro.Name = "txtNumRubro"
        Me.txtNumRubro.Size = New System.Drawing.Size(52, 24)
        Me.txtNumRubro.TabIndex = 4
        '
        'txtDescomprobante
        '
        Me.txtDescomprobante.Enabled = False
        Me.txtDescomprobante.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescomprobante.ForeColor = System.Drawing.Color.Blue
        Me.txtDescomprobante.Location = New System.Drawing.Point(163, 73)
        Me.txtDescomprobante.Name = "txtDescomprobante"
        Me.txtDescomprobante.Size = New System.Drawing.Size(267, 24)
        Me.txtDescomprobante.TabIndex = 4
        '
        'txtDesproveedor
        '
        Me.txtDesproveedor.Enabled = False
        Me.txtDesproveedor.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDesproveedor.ForeColor = System.Drawing.Color.Blue
        Me.txtDesproveedor.Location = New System.Drawing.Point(163, 45)
        Me.txtDesproveedor.Name = "txtDesproveedor"
        Me.txtDesproveedor.Size = New System.Drawing.Size(267, 24)
        Me.txtDesproveedor.TabIndex = 1
        '
        'txtNumProveedor
        '
        Me.txtNumProveedor.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumProveedor.Location = New System.Drawing.Point(105, 45)
        Me.txtNumProveedor.Name = "txtNumProveedor"
        Me.txtNumProveedor.Size = New System.Drawing.Size(52, 24)
        Me.txtNumProveedor.TabIndex = 0
        '
        'txtNumComprobante
        '
        Me.txtNumComprobante.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumComprobante.Location = New System.Drawing.Point(105, 73)
        Me.txtNumComprobante.Name = "txtNumComprobante"
        Me.txtNumComprobante.Size = New System.Drawing.Size(52, 24)
        Me.txtNumComprobante.TabIndex = 1
        '
        'txtNroComprobante
        '
        Me.txtNroComprobante.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNroComprobante.Location = New System.Drawing.Point(105, 99)
        Me.txtNroComprobante.Name = "txtNroComprobante"
        Me.txtNroComprobante.Size = New System.Drawing.Size(147, 24)
        Me.txtNroComprobante.TabIndex = 2
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.imgUltimo
        Me.PictureBox1.Location = New System.Drawing.Point(457, 155)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(100, 50)
        Me.PictureBox1.TabIndex = 16
        Me.PictureBox1.TabStop = False
        '
        'CompraPorRubro_no
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.ClientSize = New System.Drawing.Size(653, 379)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.pCheque)
        Me.Controls.Add(Me.pEfectivo)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.txtDeszona)
        Me.Controls.Add(Me.txtNumZona)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtDesrubro)
        Me.Controls.Add(Me.txtNumRubro)
        Me.Controls.Add(Me.txtRucProveedor)
        Me.Controls.Add(Me.txtFecha)
        Me.Controls.Add(Me.txtNroComprobante)
        Me.Controls.Add(Me.txtDescomprobante)
        Me.Controls.Add(Me.txtDesproveedor)
        Me.Controls.Add(Me.txtNumComprobante)
        Me.Controls.Add(Me.txtNumProveedor)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CompraPorRubro_no"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Compra por Rubro"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.pEfectivo.ResumeLayout(False)
        Me.pEfectivo.PerformLayout()
        Me.pCheque.ResumeLayout(False)
        Me.pCheque.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtDesrubro As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtRucProveedor As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtFecha As System.Windows.Forms.TextBox
    Friend WithEvents txtDeszona As System.Windows.Forms.TextBox
    Friend WithEvents txtNumZona As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents rdbIncluido As System.Windows.Forms.RadioButton
    Friend WithEvents rdbDesglozado As System.Windows.Forms.RadioButton
    Friend WithEvents rdbExentas As System.Windows.Forms.RadioButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents rdbAmbos As System.Windows.Forms.RadioButton
    Friend WithEvents rdbCheques As System.Windows.Forms.RadioButton
    Friend WithEvents rdbEfectivo As System.Windows.Forms.RadioButton
    Friend WithEvents pEfectivo As System.Windows.Forms.Panel
    Friend WithEvents txtEfeGravada10 As System.Windows.Forms.TextBox
    Friend WithEvents txtEfeGravada5 As System.Windows.Forms.TextBox
    Friend WithEvents txtEfeExenta As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtEfeIVA10 As System.Windows.Forms.TextBox
    Friend WithEvents txtEfeIVA5 As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents pCheque As System.Windows.Forms.Panel
    Friend WithEvents txtCheIVA10 As System.Windows.Forms.TextBox
    Friend WithEvents txtCheGravada10 As System.Windows.Forms.TextBox
    Friend WithEvents txtCheIVA5 As System.Windows.Forms.TextBox
    Friend WithEvents txtCheGravada5 As System.Windows.Forms.TextBox
    Friend WithEvents txtNroCheque As System.Windows.Forms.TextBox
    Friend WithEvents txtCheExenta As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txtNumRubro As System.Windows.Forms.TextBox
    Friend WithEvents txtDescomprobante As System.Windows.Forms.TextBox
    Friend WithEvents txtDesproveedor As System.Windows.Forms.TextBox
    Friend WithEvents txtNumProveedor As System.Windows.Forms.TextBox
    Friend WithEvents txtNumComprobante As System.Windows.Forms.TextBox
    Friend WithEvents txtNroComprobante As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox1 As PictureBox
End Class
End Namespace
