Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PRODUCTOS_CLIENTES_VENTAS_RECHAZADAS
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

    Friend WithEvents Fecha2 As Fecha.Fecha
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txthastacliente As System.Windows.Forms.TextBox
    Friend WithEvents txtdesdecliente As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblhastacliente As System.Windows.Forms.Label
    Friend WithEvents lbldesdecliente As System.Windows.Forms.Label
    Friend WithEvents txthastaproducto As System.Windows.Forms.TextBox
    Friend WithEvents txtdesdeproducto As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblhastaproducto As System.Windows.Forms.Label
    Friend WithEvents lbldesdeproducto As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rbventas As vbWindowsUI.FlatRadioButton
    Friend WithEvents rbnotadecredito As vbWindowsUI.FlatRadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rblistarcomprobantes As vbWindowsUI.FlatRadioButton
    Friend WithEvents rbsumarproductos As vbWindowsUI.FlatRadioButton
    Friend WithEvents chbsoloanulados As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cmdLimpiar As System.Windows.Forms.Button
    Friend WithEvents cmdMostrar As System.Windows.Forms.Button
    Friend WithEvents Tool1 As System.Windows.Forms.ToolTip
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PRODUCTOS_CLIENTES_VENTAS_RECHAZADAS))
        Me.cmdLimpiar = New System.Windows.Forms.Button
        Me.cmdMostrar = New System.Windows.Forms.Button
        Me.Tool1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BottomRightColor = New LaMarvin.Windows.Forms.ColorPicker
        Me.TopLeftColor = New LaMarvin.Windows.Forms.ColorPicker
        Me.Fecha2 = New Fecha.Fecha
        Me.Fecha1 = New Fecha.Fecha
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txthastacliente = New System.Windows.Forms.TextBox
        Me.txtdesdecliente = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblhastacliente = New System.Windows.Forms.Label
        Me.lbldesdecliente = New System.Windows.Forms.Label
        Me.txthastaproducto = New System.Windows.Forms.TextBox
        Me.txtdesdeproducto = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblhastaproducto = New System.Windows.Forms.Label
        Me.lbldesdeproducto = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.rbventas = New vbWindowsUI.FlatRadioButton
        Me.rbnotadecredito = New vbWindowsUI.FlatRadioButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rblistarcomprobantes = New vbWindowsUI.FlatRadioButton
        Me.rbsumarproductos = New vbWindowsUI.FlatRadioButton
        Me.chbsoloanulados = New System.Windows.Forms.CheckBox
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdLimpiar
        '
        Me.cmdLimpiar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdLimpiar.BackColor = System.Drawing.Color.Transparent
        Me.cmdLimpiar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdLimpiar.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdLimpiar.Location = New System.Drawing.Point(781, 40)
        Me.cmdLimpiar.Name = "cmdLimpiar"
        Me.cmdLimpiar.Size = New System.Drawing.Size(169, 23)
        Me.cmdLimpiar.TabIndex = 1
        Me.cmdLimpiar.Text = "&Limpiar"
        Me.cmdLimpiar.UseVisualStyleBackColor = False
        '
        'cmdMostrar
        '
        Me.cmdMostrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdMostrar.BackColor = System.Drawing.Color.Transparent
        Me.cmdMostrar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdMostrar.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdMostrar.Location = New System.Drawing.Point(781, 16)
        Me.cmdMostrar.Name = "cmdMostrar"
        Me.cmdMostrar.Size = New System.Drawing.Size(169, 23)
        Me.cmdMostrar.TabIndex = 0
        Me.cmdMostrar.Text = "&Mostrar"
        Me.cmdMostrar.UseVisualStyleBackColor = False
        '
        'BottomRightColor
        '
        Me.BottomRightColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BottomRightColor.Color = System.Drawing.SystemColors.Control
        Me.BottomRightColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.BottomRightColor.ForeColor = System.Drawing.Color.Cyan
        Me.BottomRightColor.Location = New System.Drawing.Point(955, 205)
        Me.BottomRightColor.Name = "BottomRightColor"
        Me.BottomRightColor.Size = New System.Drawing.Size(12, 12)
        Me.BottomRightColor.TabIndex = 2
        Me.BottomRightColor.Text = "ColorPicker1"
        Me.BottomRightColor.TextDisplayed = False
        '
        'TopLeftColor
        '
        Me.TopLeftColor.Color = System.Drawing.SystemColors.Control
        Me.TopLeftColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.TopLeftColor.ForeColor = System.Drawing.Color.Cyan
        Me.TopLeftColor.Location = New System.Drawing.Point(0, 0)
        Me.TopLeftColor.Name = "TopLeftColor"
        Me.TopLeftColor.Size = New System.Drawing.Size(12, 12)
        Me.TopLeftColor.TabIndex = 3
        Me.TopLeftColor.Text = "ColorPicker1"
        Me.TopLeftColor.TextDisplayed = False
        '
        'Fecha2
        '
        Me.Fecha2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Fecha2.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.Fecha2.Location = New System.Drawing.Point(155, 43)
        Me.Fecha2.MaxLength = 10
        Me.Fecha2.Name = "Fecha2"
        Me.Fecha2.Size = New System.Drawing.Size(118, 20)
        Me.Fecha2.TabIndex = 134
        Me.Fecha2.Text = "Fecha2"
        '
        'Fecha1
        '
        Me.Fecha1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Fecha1.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.Fecha1.Location = New System.Drawing.Point(155, 19)
        Me.Fecha1.MaxLength = 10
        Me.Fecha1.Name = "Fecha1"
        Me.Fecha1.Size = New System.Drawing.Size(118, 20)
        Me.Fecha1.TabIndex = 133
        Me.Fecha1.Text = "Fecha1"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(-13, 43)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(160, 20)
        Me.Label1.TabIndex = 136
        Me.Label1.Text = "Hasta Fecha"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(-13, 19)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(160, 20)
        Me.Label2.TabIndex = 135
        Me.Label2.Text = "Desde Fecha"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txthastacliente
        '
        Me.txthastacliente.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txthastacliente.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txthastacliente.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txthastacliente.Location = New System.Drawing.Point(154, 92)
        Me.txthastacliente.MaxLength = 9
        Me.txthastacliente.Name = "txthastacliente"
        Me.txthastacliente.Size = New System.Drawing.Size(207, 20)
        Me.txthastacliente.TabIndex = 138
        Me.txthastacliente.Text = "TXTHASTACLIENTE"
        '
        'txtdesdecliente
        '
        Me.txtdesdecliente.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtdesdecliente.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtdesdecliente.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtdesdecliente.Location = New System.Drawing.Point(154, 68)
        Me.txtdesdecliente.MaxLength = 9
        Me.txtdesdecliente.Name = "txtdesdecliente"
        Me.txtdesdecliente.Size = New System.Drawing.Size(207, 20)
        Me.txtdesdecliente.TabIndex = 137
        Me.txtdesdecliente.Text = "TXTDESDECLIENTE"
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label14.Location = New System.Drawing.Point(-14, 92)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(160, 20)
        Me.Label14.TabIndex = 140
        Me.Label14.Text = "Hasta Cliente"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label3.Location = New System.Drawing.Point(-14, 68)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(160, 20)
        Me.Label3.TabIndex = 139
        Me.Label3.Text = "Desde Cliente"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblhastacliente
        '
        Me.lblhastacliente.BackColor = System.Drawing.Color.Transparent
        Me.lblhastacliente.Location = New System.Drawing.Point(367, 92)
        Me.lblhastacliente.Name = "lblhastacliente"
        Me.lblhastacliente.Size = New System.Drawing.Size(392, 20)
        Me.lblhastacliente.TabIndex = 142
        Me.lblhastacliente.Text = "lblhastacliente"
        Me.lblhastacliente.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbldesdecliente
        '
        Me.lbldesdecliente.BackColor = System.Drawing.Color.Transparent
        Me.lbldesdecliente.Location = New System.Drawing.Point(368, 69)
        Me.lbldesdecliente.Name = "lbldesdecliente"
        Me.lbldesdecliente.Size = New System.Drawing.Size(392, 20)
        Me.lbldesdecliente.TabIndex = 141
        Me.lbldesdecliente.Text = "lbldesdecliente"
        Me.lbldesdecliente.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txthastaproducto
        '
        Me.txthastaproducto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txthastaproducto.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txthastaproducto.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txthastaproducto.Location = New System.Drawing.Point(153, 141)
        Me.txthastaproducto.MaxLength = 9
        Me.txthastaproducto.Name = "txthastaproducto"
        Me.txthastaproducto.Size = New System.Drawing.Size(207, 20)
        Me.txthastaproducto.TabIndex = 144
        Me.txthastaproducto.Text = "TXTHASTAPRODUCTO"
        '
        'txtdesdeproducto
        '
        Me.txtdesdeproducto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtdesdeproducto.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtdesdeproducto.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtdesdeproducto.Location = New System.Drawing.Point(154, 117)
        Me.txtdesdeproducto.MaxLength = 9
        Me.txtdesdeproducto.Name = "txtdesdeproducto"
        Me.txtdesdeproducto.Size = New System.Drawing.Size(207, 20)
        Me.txtdesdeproducto.TabIndex = 143
        Me.txtdesdeproducto.Text = "TXTDESDEPRODUCTO"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label4.Location = New System.Drawing.Point(-14, 141)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(160, 20)
        Me.Label4.TabIndex = 146
        Me.Label4.Text = "Hasta Producto"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label5.Location = New System.Drawing.Point(-14, 117)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(160, 20)
        Me.Label5.TabIndex = 145
        Me.Label5.Text = "Desde Producto"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblhastaproducto
        '
        Me.lblhastaproducto.BackColor = System.Drawing.Color.Transparent
        Me.lblhastaproducto.Location = New System.Drawing.Point(368, 141)
        Me.lblhastaproducto.Name = "lblhastaproducto"
        Me.lblhastaproducto.Size = New System.Drawing.Size(392, 20)
        Me.lblhastaproducto.TabIndex = 148
        Me.lblhastaproducto.Text = "lblhastaproducto"
        Me.lblhastaproducto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbldesdeproducto
        '
        Me.lbldesdeproducto.BackColor = System.Drawing.Color.Transparent
        Me.lbldesdeproducto.Location = New System.Drawing.Point(368, 118)
        Me.lbldesdeproducto.Name = "lbldesdeproducto"
        Me.lbldesdeproducto.Size = New System.Drawing.Size(392, 20)
        Me.lbldesdeproducto.TabIndex = 147
        Me.lbldesdeproducto.Text = "lbldesdeproducto"
        Me.lbldesdeproducto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.rbventas)
        Me.GroupBox2.Controls.Add(Me.rbnotadecredito)
        Me.GroupBox2.Location = New System.Drawing.Point(781, 138)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(169, 59)
        Me.GroupBox2.TabIndex = 149
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Comprobantes"
        '
        'rbventas
        '
        Me.rbventas.Location = New System.Drawing.Point(8, 16)
        Me.rbventas.Name = "rbventas"
        Me.rbventas.Size = New System.Drawing.Size(112, 16)
        Me.rbventas.TabIndex = 0
        Me.rbventas.Text = "Ventas"
        '
        'rbnotadecredito
        '
        Me.rbnotadecredito.Location = New System.Drawing.Point(8, 32)
        Me.rbnotadecredito.Name = "rbnotadecredito"
        Me.rbnotadecredito.Size = New System.Drawing.Size(112, 16)
        Me.rbnotadecredito.TabIndex = 1
        Me.rbnotadecredito.Text = "Devoluciones"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.rblistarcomprobantes)
        Me.GroupBox1.Controls.Add(Me.rbsumarproductos)
        Me.GroupBox1.Location = New System.Drawing.Point(781, 73)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(168, 59)
        Me.GroupBox1.TabIndex = 150
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Tipo de Informe"
        '
        'rblistarcomprobantes
        '
        Me.rblistarcomprobantes.Location = New System.Drawing.Point(8, 16)
        Me.rblistarcomprobantes.Name = "rblistarcomprobantes"
        Me.rblistarcomprobantes.Size = New System.Drawing.Size(185, 18)
        Me.rblistarcomprobantes.TabIndex = 0
        Me.rblistarcomprobantes.Text = "Listado de Comprobantes"
        '
        'rbsumarproductos
        '
        Me.rbsumarproductos.Location = New System.Drawing.Point(8, 32)
        Me.rbsumarproductos.Name = "rbsumarproductos"
        Me.rbsumarproductos.Size = New System.Drawing.Size(185, 18)
        Me.rbsumarproductos.TabIndex = 1
        Me.rbsumarproductos.Text = "Suma de Productos"
        '
        'chbsoloanulados
        '
        Me.chbsoloanulados.AutoSize = True
        Me.chbsoloanulados.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chbsoloanulados.Location = New System.Drawing.Point(632, 177)
        Me.chbsoloanulados.Name = "chbsoloanulados"
        Me.chbsoloanulados.Size = New System.Drawing.Size(114, 20)
        Me.chbsoloanulados.TabIndex = 151
        Me.chbsoloanulados.Text = "Sólo Anulados"
        Me.chbsoloanulados.UseVisualStyleBackColor = True
        '
        'PRODUCTOS_CLIENTES_VENTAS_RECHAZADAS
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(966, 216)
        Me.Controls.Add(Me.chbsoloanulados)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.txthastaproducto)
        Me.Controls.Add(Me.txtdesdeproducto)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lblhastaproducto)
        Me.Controls.Add(Me.lbldesdeproducto)
        Me.Controls.Add(Me.txthastacliente)
        Me.Controls.Add(Me.txtdesdecliente)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblhastacliente)
        Me.Controls.Add(Me.lbldesdecliente)
        Me.Controls.Add(Me.Fecha2)
        Me.Controls.Add(Me.Fecha1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmdLimpiar)
        Me.Controls.Add(Me.cmdMostrar)
        Me.Controls.Add(Me.BottomRightColor)
        Me.Controls.Add(Me.TopLeftColor)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "PRODUCTOS_CLIENTES_VENTAS_RECHAZADAS"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cantidad de Productos por Cliente en Comprobantes Rechazados"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
