Namespace Stock
Partial Public Class Debitos
    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Debitos))
        Me.TxtMoneda15.Location = New System.Drawing.Point(248, 216)
        Me.TxtMoneda15.Name = "TxtMoneda15"
        Me.TxtMoneda15.Size = New System.Drawing.Size(104, 20)
        Me.TxtMoneda15.TabIndex = 456
        Me.TxtMoneda15.Text = "TxtMoneda15"
        Me.TxtMoneda15.TxtMonedaBase = "0"
        Me.TxtMoneda15.TxtMonedaDecimales = Nothing
        Me.TxtMoneda8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMoneda8.Location = New System.Drawing.Point(754, 557)
        Me.TxtMoneda8.Name = "TxtMoneda8"
        Me.TxtMoneda8.ReadOnly = True
        Me.TxtMoneda8.Size = New System.Drawing.Size(88, 20)
        Me.TxtMoneda8.TabIndex = 455
        Me.TxtMoneda8.Text = "TxtMoneda8"
        Me.TxtMoneda8.TxtMonedaBase = "0"
        Me.TxtMoneda8.TxtMonedaDecimales = Nothing
        Me.TxtMoneda7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMoneda7.Location = New System.Drawing.Point(666, 557)
        Me.TxtMoneda7.Name = "TxtMoneda7"
        Me.TxtMoneda7.ReadOnly = True
        Me.TxtMoneda7.Size = New System.Drawing.Size(88, 20)
        Me.TxtMoneda7.TabIndex = 454
        Me.TxtMoneda7.Text = "TxtMoneda7"
        Me.TxtMoneda7.TxtMonedaBase = "0"
        Me.TxtMoneda7.TxtMonedaDecimales = Nothing
        Me.TxtMoneda6.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.TxtMoneda6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda6.Location = New System.Drawing.Point(746, 192)
        Me.TxtMoneda6.Name = "TxtMoneda6"
        Me.TxtMoneda6.ReadOnly = True
        Me.TxtMoneda6.Size = New System.Drawing.Size(88, 20)
        Me.TxtMoneda6.TabIndex = 453
        Me.TxtMoneda6.Text = "TxtMoneda6"
        Me.TxtMoneda6.TxtMonedaBase = "0"
        Me.TxtMoneda6.TxtMonedaDecimales = Nothing
        Me.TxtMoneda5.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.TxtMoneda5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda5.Location = New System.Drawing.Point(658, 192)
        Me.TxtMoneda5.Name = "TxtMoneda5"
        Me.TxtMoneda5.ReadOnly = True
        Me.TxtMoneda5.Size = New System.Drawing.Size(88, 20)
        Me.TxtMoneda5.TabIndex = 452
        Me.TxtMoneda5.Text = "TxtMoneda5"
        Me.TxtMoneda5.TxtMonedaBase = "0"
        Me.TxtMoneda5.TxtMonedaDecimales = Nothing
        Me.TxtMoneda4.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.TxtMoneda4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda4.Location = New System.Drawing.Point(570, 192)
        Me.TxtMoneda4.Name = "TxtMoneda4"
        Me.TxtMoneda4.ReadOnly = True
        Me.TxtMoneda4.Size = New System.Drawing.Size(88, 20)
        Me.TxtMoneda4.TabIndex = 451
        Me.TxtMoneda4.Text = "TxtMoneda4"
        Me.TxtMoneda4.TxtMonedaBase = "0"
        Me.TxtMoneda4.TxtMonedaDecimales = Nothing
        Me.TxtMoneda3.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.TxtMoneda3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda3.Location = New System.Drawing.Point(394, 192)
        Me.TxtMoneda3.Name = "TxtMoneda3"
        Me.TxtMoneda3.Size = New System.Drawing.Size(87, 20)
        Me.TxtMoneda3.TabIndex = 450
        Me.TxtMoneda3.Text = "TxtMoneda3"
        Me.TxtMoneda3.TxtMonedaBase = "0"
        Me.TxtMoneda3.TxtMonedaDecimales = ""
        Me.Label10.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(394, 169)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(87, 23)
        Me.Label10.TabIndex = 440
        Me.Label10.Text = "Cantidad"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label9.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(122, 169)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(272, 23)
        Me.Label9.TabIndex = 439
        Me.Label9.Text = "Descripcion"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(8, 168)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(113, 23)
        Me.Label8.TabIndex = 438
        Me.Label8.Text = "Codigo"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Linea5.BackColor = System.Drawing.Color.SpringGreen
        Me.Linea5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Linea5.Location = New System.Drawing.Point(-47, 288)
        Me.Linea5.Name = "Linea5"
        Me.Linea5.Size = New System.Drawing.Size(47, 32)
        Me.Linea5.TabIndex = 437
        Me.Linea5.Visible = False
        Me.Linea3.BackColor = System.Drawing.Color.SpringGreen
        Me.Linea3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Linea3.Location = New System.Drawing.Point(-55, 296)
        Me.Linea3.Name = "Linea3"
        Me.Linea3.Size = New System.Drawing.Size(55, 19)
        Me.Linea3.TabIndex = 436
        Me.Linea3.Visible = False
        Me.Linea4.BackColor = System.Drawing.Color.SpringGreen
        Me.Linea4.Cursor = System.Windows.Forms.Cursors.SizeNWSE
        Me.Linea4.Location = New System.Drawing.Point(-55, 304)
        Me.Linea4.Name = "Linea4"
        Me.Linea4.Size = New System.Drawing.Size(55, 3)
        Me.Linea4.TabIndex = 435
        Me.Linea6.BackColor = System.Drawing.Color.SpringGreen
        Me.Linea6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Linea6.Location = New System.Drawing.Point(-55, 280)
        Me.Linea6.Name = "Linea6"
        Me.Linea6.Size = New System.Drawing.Size(56, 3)
        Me.Linea6.TabIndex = 433
        Me.Linea6.Visible = False
        Me.Linea1.BackColor = System.Drawing.Color.SpringGreen
        Me.Linea1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Linea1.Location = New System.Drawing.Point(-55, 280)
        Me.Linea1.Name = "Linea1"
        Me.Linea1.Size = New System.Drawing.Size(55, 42)
        Me.Linea1.TabIndex = 432
        Me.Linea1.Visible = False
        Me.TextBox10.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.TextBox10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox10.Location = New System.Drawing.Point(122, 192)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(272, 20)
        Me.TextBox10.TabIndex = 8
        Me.TextBox10.Text = "TextBox10"
        Me.TextBox9.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox9.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox9.Location = New System.Drawing.Point(9, 192)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(113, 20)
        Me.TextBox9.TabIndex = 7
        Me.TextBox9.Text = "TEXTBOX9"
        Me.Label14.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Location = New System.Drawing.Point(562, 557)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(96, 20)
        Me.Label14.TabIndex = 17
        Me.Label14.Text = "subtotal"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Linea2.BackColor = System.Drawing.Color.SpringGreen
        Me.Linea2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Linea2.Location = New System.Drawing.Point(-47, 304)
        Me.Linea2.Name = "Linea2"
        Me.Linea2.Size = New System.Drawing.Size(48, 3)
        Me.Linea2.TabIndex = 447
        Me.Linea2.Visible = False
        Me.dgDetalle.AccessibleName = "DataGrid"
        Me.dgDetalle.AccessibleRole = System.Windows.Forms.AccessibleRole.Table
        Me.dgDetalle.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgDetalle.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgDetalle.DataMember = ""
        Me.dgDetalle.FlatMode = True
        Me.dgDetalle.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgDetalle.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgDetalle.Location = New System.Drawing.Point(8, 192)
        Me.dgDetalle.Name = "dgDetalle"
        Me.dgDetalle.Size = New System.Drawing.Size(866, 360)
        Me.dgDetalle.TabIndex = 425
        Me.TxtMonedaTemp3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMonedaTemp3.Location = New System.Drawing.Point(688, 288)
        Me.TxtMonedaTemp3.Name = "TxtMonedaTemp3"
        Me.TxtMonedaTemp3.Size = New System.Drawing.Size(88, 20)
        Me.TxtMonedaTemp3.TabIndex = 485
        Me.TxtMonedaTemp3.Text = "TxtMonedaTemp3"
        Me.TxtMonedaTemp3.TxtMonedaBase = "0"
        Me.TxtMonedaTemp3.TxtMonedaDecimales = Nothing
        Me.TxtMonedaTemp2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMonedaTemp2.Location = New System.Drawing.Point(584, 264)
        Me.TxtMonedaTemp2.Name = "TxtMonedaTemp2"
        Me.TxtMonedaTemp2.Size = New System.Drawing.Size(88, 20)
        Me.TxtMonedaTemp2.TabIndex = 484
        Me.TxtMonedaTemp2.Text = "TxtMonedaTemp2"
        Me.TxtMonedaTemp2.TxtMonedaBase = "0"
        Me.TxtMonedaTemp2.TxtMonedaDecimales = Nothing
        Me.TxtMonedaTemp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMonedaTemp.Location = New System.Drawing.Point(584, 240)
        Me.TxtMonedaTemp.Name = "TxtMonedaTemp"
        Me.TxtMonedaTemp.Size = New System.Drawing.Size(88, 20)
        Me.TxtMonedaTemp.TabIndex = 479
        Me.TxtMonedaTemp.Text = "TxtMonedaTemp"
        Me.TxtMonedaTemp.TxtMonedaBase = "0"
        Me.TxtMonedaTemp.TxtMonedaDecimales = Nothing
        Me.TextBox11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox11.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox11.Location = New System.Drawing.Point(696, 272)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(72, 20)
        Me.TextBox11.TabIndex = 468
        Me.TextBox11.Text = "TEXTBOX11"
        Me.TextBox12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox12.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox12.Location = New System.Drawing.Point(696, 344)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(72, 20)
        Me.TextBox12.TabIndex = 450
        Me.TextBox12.Text = "TEXTBOX12"
        Me.TextBox16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox16.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox16.Location = New System.Drawing.Point(632, 216)
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New System.Drawing.Size(72, 20)
        Me.TextBox16.TabIndex = 478
        Me.TextBox16.Text = "TEXTBOX16"
        Me.TextBox15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox15.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox15.Location = New System.Drawing.Point(632, 192)
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New System.Drawing.Size(72, 20)
        Me.TextBox15.TabIndex = 450
        Me.TextBox15.Text = "TEXTBOX15"
        Me.txtFocus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFocus.Location = New System.Drawing.Point(416, 248)
        Me.txtFocus.Name = "txtFocus"
        Me.txtFocus.Size = New System.Drawing.Size(152, 20)
        Me.txtFocus.TabIndex = 407
        Me.txtFocus.Text = "txtFocus"
        Me.GroupBox7.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox7.Controls.Add(Me.RadioButton4)
        Me.GroupBox7.Controls.Add(Me.RadioButton3)
        Me.GroupBox7.Location = New System.Drawing.Point(416, 328)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(216, 48)
        Me.GroupBox7.TabIndex = 467
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Tipo de Iva"
        Me.RadioButton4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.RadioButton4.Location = New System.Drawing.Point(96, 16)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(112, 23)
        Me.RadioButton4.TabIndex = 12
        Me.RadioButton4.Text = "Desglosado"
        Me.RadioButton3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.RadioButton3.Location = New System.Drawing.Point(8, 16)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(88, 23)
        Me.RadioButton3.TabIndex = 11
        Me.RadioButton3.Text = "Incluido"
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(362, 40)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(48, 20)
        Me.Label5.TabIndex = 493
        Me.Label5.Text = "Moneda"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Location = New System.Drawing.Point(280, 40)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(184, 20)
        Me.Label20.TabIndex = 36
        Me.Label20.Text = "Label20"
        Me.TextBox14.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.TextBox14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox14.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox14.Location = New System.Drawing.Point(634, 192)
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(72, 20)
        Me.TextBox14.TabIndex = 476
        Me.TextBox14.Text = "TEXTBOX14"
        Me.GroupBox2.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.GroupBox2.Controls.Add(Me.GroupBox5)
        Me.GroupBox2.Controls.Add(Me.GroupBox6)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.TxtMoneda2)
        Me.GroupBox2.Controls.Add(Me.TxtMoneda1)
        Me.GroupBox2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox2.Location = New System.Drawing.Point(256, 264)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(376, 64)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        Me.GroupBox5.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox5.Controls.Add(Me.rbCotizacion1Venta)
        Me.GroupBox5.Controls.Add(Me.rbCotizacion1Compra)
        Me.GroupBox5.Location = New System.Drawing.Point(200, 8)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(168, 30)
        Me.GroupBox5.TabIndex = 24
        Me.GroupBox5.TabStop = False
        Me.rbCotizacion1Venta.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.rbCotizacion1Venta.Location = New System.Drawing.Point(88, 8)
        Me.rbCotizacion1Venta.Name = "rbCotizacion1Venta"
        Me.rbCotizacion1Venta.Size = New System.Drawing.Size(80, 23)
        Me.rbCotizacion1Venta.TabIndex = 9
        Me.rbCotizacion1Venta.Text = "Venta"
        Me.rbCotizacion1Compra.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.rbCotizacion1Compra.Location = New System.Drawing.Point(6, 8)
        Me.rbCotizacion1Compra.Name = "rbCotizacion1Compra"
        Me.rbCotizacion1Compra.Size = New System.Drawing.Size(90, 23)
        Me.rbCotizacion1Compra.TabIndex = 8
        Me.rbCotizacion1Compra.Text = "Compra"
        Me.GroupBox6.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox6.Controls.Add(Me.rbCotizacion2Venta)
        Me.GroupBox6.Controls.Add(Me.rbCotizacion2Compra)
        Me.GroupBox6.Location = New System.Drawing.Point(200, 32)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(168, 30)
        Me.GroupBox6.TabIndex = 25
        Me.GroupBox6.TabStop = False
        Me.rbCotizacion2Venta.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.rbCotizacion2Venta.Location = New System.Drawing.Point(88, 8)
        Me.rbCotizacion2Venta.Name = "rbCotizacion2Venta"
        Me.rbCotizacion2Venta.Size = New System.Drawing.Size(80, 23)
        Me.rbCotizacion2Venta.TabIndex = 12
        Me.rbCotizacion2Venta.Text = "Venta"
        Me.rbCotizacion2Compra.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.rbCotizacion2Compra.Location = New System.Drawing.Point(6, 8)
        Me.rbCotizacion2Compra.Name = "rbCotizacion2Compra"
        Me.rbCotizacion2Compra.Size = New System.Drawing.Size(88, 23)
        Me.rbCotizacion2Compra.TabIndex = 11
        Me.rbCotizacion2Compra.Text = "Compra"
        Me.TxtMoneda2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda2.Location = New System.Drawing.Point(112, 40)
        Me.TxtMoneda2.Name = "TxtMoneda2"
        Me.TxtMoneda2.ReadOnly = True
        Me.TxtMoneda2.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda2.TabIndex = 2
        Me.TxtMoneda2.Text = "TxtMoneda2"
        Me.TxtMoneda2.TxtMonedaBase = "0"
        Me.TxtMoneda2.TxtMonedaDecimales = Nothing
        Me.TxtMoneda1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda1.Location = New System.Drawing.Point(112, 16)
        Me.TxtMoneda1.Name = "TxtMoneda1"
        Me.TxtMoneda1.ReadOnly = True
        Me.TxtMoneda1.Size = New System.Drawing.Size(80, 20)
        Me.TxtMoneda1.TabIndex = 1
        Me.TxtMoneda1.Text = "TxtMoneda1"
        Me.TxtMoneda1.TxtMonedaBase = "0"
        Me.TxtMoneda1.TxtMonedaDecimales = Nothing
        Me.TextBox8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox8.Location = New System.Drawing.Point(328, 464)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(64, 20)
        Me.TextBox8.TabIndex = 450
        Me.TextBox8.Text = "TextBox8"
        Me.Label42.BackColor = System.Drawing.Color.Transparent
        Me.Label42.Location = New System.Drawing.Point(610, 72)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(128, 20)
        Me.Label42.TabIndex = 512
        Me.Label42.Text = "Condición de pago"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TextBox24.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox24.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox24.Location = New System.Drawing.Point(746, 72)
        Me.TextBox24.Name = "TextBox24"
        Me.TextBox24.Size = New System.Drawing.Size(56, 20)
        Me.TextBox24.TabIndex = 4
        Me.TextBox24.Text = "TEXTBOX24"
        Me.Label43.BackColor = System.Drawing.Color.Transparent
        Me.Label43.Location = New System.Drawing.Point(810, 72)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(144, 20)
        Me.Label43.TabIndex = 513
        Me.Label43.Text = "Label43"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(16, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 23)
        Me.Label1.TabIndex = 460
        Me.Label1.Text = "cliente"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox2.Location = New System.Drawing.Point(88, 24)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(96, 20)
        Me.TextBox2.TabIndex = 0
        Me.TextBox2.Text = "TEXTBOX2"
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Location = New System.Drawing.Point(192, 24)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(368, 23)
        Me.Label19.TabIndex = 35
        Me.Label19.Text = "Label19"
        Me.txtNumSucursal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNumSucursal.Location = New System.Drawing.Point(424, 72)
        Me.txtNumSucursal.Name = "txtNumSucursal"
        Me.txtNumSucursal.Size = New System.Drawing.Size(96, 20)
        Me.txtNumSucursal.TabIndex = 3
        Me.txtNumSucursal.Text = "txtNumSucursal"
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.Location = New System.Drawing.Point(352, 72)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(72, 20)
        Me.Label32.TabIndex = 482
        Me.Label32.Text = "Sucursal"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Location = New System.Drawing.Point(16, 72)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(64, 20)
        Me.Label28.TabIndex = 458
        Me.Label28.Text = "Rindio"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TextBox7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox7.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox7.Location = New System.Drawing.Point(88, 72)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(96, 20)
        Me.TextBox7.TabIndex = 2
        Me.TextBox7.Text = "TEXTBOX7"
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Location = New System.Drawing.Point(192, 72)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(168, 20)
        Me.Label29.TabIndex = 459
        Me.Label29.Text = "Label29"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblDescripSuc.BackColor = System.Drawing.Color.Transparent
        Me.lblDescripSuc.Location = New System.Drawing.Point(528, 72)
        Me.lblDescripSuc.Name = "lblDescripSuc"
        Me.lblDescripSuc.Size = New System.Drawing.Size(176, 20)
        Me.lblDescripSuc.TabIndex = 483
        Me.lblDescripSuc.Text = "lblDescripSuc"
        Me.lblDescripSuc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Panel4.BackColor = System.Drawing.Color.Transparent
        Me.Panel4.Controls.Add(Me.GroupBox14)
        Me.Panel4.Controls.Add(Me.TextBox39)
        Me.Panel4.Controls.Add(Me.Label119)
        Me.Panel4.Controls.Add(Me.TextBox38)
        Me.Panel4.Controls.Add(Me.Label118)
        Me.Panel4.Controls.Add(Me.GroupBox4)
        Me.Panel4.Controls.Add(Me.TextBox37)
        Me.Panel4.Controls.Add(Me.Label117)
        Me.Panel4.Controls.Add(Me.TextBox36)
        Me.Panel4.Controls.Add(Me.Label116)
        Me.Panel4.Controls.Add(Me.TextBox35)
        Me.Panel4.Controls.Add(Me.Label115)
        Me.Panel4.Controls.Add(Me.GroupBox13)
        Me.Panel4.Controls.Add(Me.Label71)
        Me.Panel4.Controls.Add(Me.TxtMoneda52)
        Me.Panel4.Controls.Add(Me.Panel2)
        Me.Panel4.Controls.Add(Me.TextBox31)
        Me.Panel4.Controls.Add(Me.Label90)
        Me.Panel4.Controls.Add(Me.Label91)
        Me.Panel4.Controls.Add(Me.TextBox30)
        Me.Panel4.Controls.Add(Me.Label89)
        Me.Panel4.Controls.Add(Me.TextBox28)
        Me.Panel4.Controls.Add(Me.GroupBox11)
        Me.Panel4.Controls.Add(Me.Label58)
        Me.Panel4.Controls.Add(Me.CheckBox2)
        Me.Panel4.Controls.Add(Me.GroupBox10)
        Me.Panel4.Controls.Add(Me.Label57)
        Me.Panel4.Controls.Add(Me.Label56)
        Me.Panel4.Controls.Add(Me.Label53)
        Me.Panel4.Controls.Add(Me.TextBox17)
        Me.Panel4.Controls.Add(Me.Label31)
        Me.Panel4.Controls.Add(Me.BottomRightColor)
        Me.Panel4.Controls.Add(Me.TopLeftColor)
        Me.Panel4.Controls.Add(Me.Label1)
        Me.Panel4.Controls.Add(Me.TextBox2)
        Me.Panel4.Controls.Add(Me.Label19)
        Me.Panel4.Controls.Add(Me.Label28)
        Me.Panel4.Controls.Add(Me.TextBox7)
        Me.Panel4.Controls.Add(Me.txtNumSucursal)
        Me.Panel4.Controls.Add(Me.Label32)
        Me.Panel4.Controls.Add(Me.Label42)
        Me.Panel4.Controls.Add(Me.TextBox24)
        Me.Panel4.Controls.Add(Me.Label43)
        Me.Panel4.Controls.Add(Me.Label3)
        Me.Panel4.Controls.Add(Me.TextBox4)
        Me.Panel4.Controls.Add(Me.Label4)
        Me.Panel4.Controls.Add(Me.TextBox5)
        Me.Panel4.Controls.Add(Me.TextBox27)
        Me.Panel4.Controls.Add(Me.Label54)
        Me.Panel4.Controls.Add(Me.Label55)
        Me.Panel4.Controls.Add(Me.Label29)
        Me.Panel4.Controls.Add(Me.lblDescripSuc)
        Me.Panel4.Controls.Add(Me.Label88)
        Me.Panel4.Controls.Add(Me.TxtMoneda51)
        Me.Panel4.Controls.Add(Me.GroupBox12)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(994, 702)
        Me.Panel4.TabIndex = 0
        Me.GroupBox14.Controls.Add(Me.RadioButton9)
        Me.GroupBox14.Controls.Add(Me.RadioButton10)
        Me.GroupBox14.Location = New System.Drawing.Point(816, 5)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(103, 40)
        Me.GroupBox14.TabIndex = 7
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = "Exento"
        Me.RadioButton9.Location = New System.Drawing.Point(60, 17)
        Me.RadioButton9.Name = "RadioButton9"
        Me.RadioButton9.Size = New System.Drawing.Size(61, 16)
        Me.RadioButton9.TabIndex = 1
        Me.RadioButton9.Text = "No"
        Me.RadioButton10.Location = New System.Drawing.Point(16, 16)
        Me.RadioButton10.Name = "RadioButton10"
        Me.RadioButton10.Size = New System.Drawing.Size(45, 16)
        Me.RadioButton10.TabIndex = 0
        Me.RadioButton10.Text = "Si"
        Me.TextBox39.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox39.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox39.Location = New System.Drawing.Point(856, 524)
        Me.TextBox39.MaxLength = 5
        Me.TextBox39.Name = "TextBox39"
        Me.TextBox39.Size = New System.Drawing.Size(41, 20)
        Me.TextBox39.TabIndex = 622
        Me.TextBox39.Text = "TEXTBOX39"
        Me.Label119.BackColor = System.Drawing.Color.Transparent
        Me.Label119.Location = New System.Drawing.Point(843, 522)
        Me.Label119.Name = "Label119"
        Me.Label119.Size = New System.Drawing.Size(10, 20)
        Me.Label119.TabIndex = 621
        Me.Label119.Text = "a"
        Me.Label119.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TextBox38.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox38.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox38.Location = New System.Drawing.Point(796, 524)
        Me.TextBox38.MaxLength = 5
        Me.TextBox38.Name = "TextBox38"
        Me.TextBox38.Size = New System.Drawing.Size(41, 20)
        Me.TextBox38.TabIndex = 620
        Me.TextBox38.Text = "TEXTBOX38"
        Me.Label118.BackColor = System.Drawing.Color.Transparent
        Me.Label118.Location = New System.Drawing.Point(656, 522)
        Me.Label118.Name = "Label118"
        Me.Label118.Size = New System.Drawing.Size(136, 20)
        Me.Label118.TabIndex = 619
        Me.Label118.Text = "Hora de Cobranza"
        Me.Label118.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.GroupBox4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox4.Controls.Add(Me.RadioButton2)
        Me.GroupBox4.Controls.Add(Me.RadioButton1)
        Me.GroupBox4.Controls.Add(Me.Label45)
        Me.GroupBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(391, 12)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(192, 50)
        Me.GroupBox4.TabIndex = 445
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Modalidad de Pago"
        Me.GroupBox4.Visible = False
        Me.RadioButton2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.RadioButton2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton2.Location = New System.Drawing.Point(103, 18)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(96, 24)
        Me.RadioButton2.TabIndex = 449
        Me.RadioButton2.Text = "Crédito"
        Me.RadioButton1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.RadioButton1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton1.Location = New System.Drawing.Point(14, 18)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(96, 24)
        Me.RadioButton1.TabIndex = 448
        Me.RadioButton1.Text = "Contado"
        Me.Label45.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
        Me.Label45.BackColor = System.Drawing.Color.Transparent
        Me.Label45.Location = New System.Drawing.Point(88, 26)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(24, 8)
        Me.Label45.TabIndex = 483
        Me.Label45.Text = "?"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TextBox37.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox37.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox37.Location = New System.Drawing.Point(606, 524)
        Me.TextBox37.MaxLength = 5
        Me.TextBox37.Name = "TextBox37"
        Me.TextBox37.Size = New System.Drawing.Size(41, 20)
        Me.TextBox37.TabIndex = 618
        Me.TextBox37.Text = "TEXTBOX37"
        Me.Label117.BackColor = System.Drawing.Color.Transparent
        Me.Label117.Location = New System.Drawing.Point(512, 522)
        Me.Label117.Name = "Label117"
        Me.Label117.Size = New System.Drawing.Size(88, 20)
        Me.Label117.TabIndex = 617
        Me.Label117.Text = "Hasta"
        Me.Label117.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TextBox36.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox36.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox36.Location = New System.Drawing.Point(458, 524)
        Me.TextBox36.MaxLength = 5
        Me.TextBox36.Name = "TextBox36"
        Me.TextBox36.Size = New System.Drawing.Size(41, 20)
        Me.TextBox36.TabIndex = 616
        Me.TextBox36.Text = "TEXTBOX36"
        Me.Label116.BackColor = System.Drawing.Color.Transparent
        Me.Label116.Location = New System.Drawing.Point(364, 522)
        Me.Label116.Name = "Label116"
        Me.Label116.Size = New System.Drawing.Size(88, 20)
        Me.Label116.TabIndex = 615
        Me.Label116.Text = "Desde"
        Me.Label116.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TextBox35.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox35.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox35.Location = New System.Drawing.Point(303, 524)
        Me.TextBox35.MaxLength = 5
        Me.TextBox35.Name = "TextBox35"
        Me.TextBox35.Size = New System.Drawing.Size(41, 20)
        Me.TextBox35.TabIndex = 614
        Me.TextBox35.Text = "TEXTBOX35"
        Me.Label115.BackColor = System.Drawing.Color.Transparent
        Me.Label115.Location = New System.Drawing.Point(209, 522)
        Me.Label115.Name = "Label115"
        Me.Label115.Size = New System.Drawing.Size(88, 20)
        Me.Label115.TabIndex = 613
        Me.Label115.Text = "Llamar Antes"
        Me.Label115.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.GroupBox13.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox13.Controls.Add(Me.RadioButton8)
        Me.GroupBox13.Controls.Add(Me.RadioButton7)
        Me.GroupBox13.Location = New System.Drawing.Point(70, 512)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(143, 44)
        Me.GroupBox13.TabIndex = 612
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "Horario"
        Me.RadioButton8.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.RadioButton8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton8.Location = New System.Drawing.Point(72, 13)
        Me.RadioButton8.Name = "RadioButton8"
        Me.RadioButton8.Size = New System.Drawing.Size(60, 25)
        Me.RadioButton8.TabIndex = 612
        Me.RadioButton8.Text = "PM"
        Me.RadioButton7.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.RadioButton7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton7.Location = New System.Drawing.Point(6, 13)
        Me.RadioButton7.Name = "RadioButton7"
        Me.RadioButton7.Size = New System.Drawing.Size(60, 25)
        Me.RadioButton7.TabIndex = 611
        Me.RadioButton7.Text = "AM"
        Me.Label71.BackColor = System.Drawing.Color.Transparent
        Me.Label71.Location = New System.Drawing.Point(70, 474)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(88, 20)
        Me.Label71.TabIndex = 610
        Me.Label71.Text = "Iva"
        Me.Label71.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TxtMoneda52.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda52.Location = New System.Drawing.Point(166, 474)
        Me.TxtMoneda52.Name = "TxtMoneda52"
        Me.TxtMoneda52.ReadOnly = True
        Me.TxtMoneda52.Size = New System.Drawing.Size(128, 20)
        Me.TxtMoneda52.TabIndex = 12
        Me.TxtMoneda52.Text = "TxtMoneda52"
        Me.TxtMoneda52.TxtMonedaBase = "0"
        Me.TxtMoneda52.TxtMonedaDecimales = ""
        Me.Panel2.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.Button2)
        Me.Panel2.Controls.Add(Me.cmdGrabar)
        Me.Panel2.Controls.Add(Me.cmdModificar)
        Me.Panel2.Controls.Add(Me.cmdEliminar)
        Me.Panel2.Controls.Add(Me.cmdNuevo)
        Me.Panel2.Controls.Add(Me.cmdPrimero)
        Me.Panel2.Controls.Add(Me.cmdBuscar)
        Me.Panel2.Controls.Add(Me.cmdCancelar)
        Me.Panel2.Controls.Add(Me.cmdAnular)
        Me.Panel2.Controls.Add(Me.cmdUltimo)
        Me.Panel2.Controls.Add(Me.cmdSiguiente)
        Me.Panel2.Controls.Add(Me.cmdAnterior)
        Me.Panel2.Location = New System.Drawing.Point(922, 8)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(72, 203)
        Me.Panel2.TabIndex = 15
        Me.Button2.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.Button2.BackColor = System.Drawing.Color.Transparent
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(38, 166)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(32, 34)
        Me.Button2.TabIndex = 418
        Me.Button2.Text = "C"
        Me.ToolTip1.SetToolTip(Me.Button2, "Buscar Comprobante")
        Me.Button2.UseVisualStyleBackColor = False
        Me.Button2.Visible = False
        Me.cmdGrabar.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.cmdGrabar.BackColor = System.Drawing.Color.Transparent
        Me.cmdGrabar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdGrabar.Image = CType(resources.GetObject("cmdGrabar.Image"), System.Drawing.Image)
        Me.cmdGrabar.Location = New System.Drawing.Point(3, 68)
        Me.cmdGrabar.Name = "cmdGrabar"
        Me.cmdGrabar.Size = New System.Drawing.Size(35, 35)
        Me.cmdGrabar.TabIndex = 412
        Me.cmdGrabar.Tag = ""
        Me.ToolTip1.SetToolTip(Me.cmdGrabar, "Grabar el Comprobante")
        Me.cmdGrabar.UseVisualStyleBackColor = False
        Me.cmdModificar.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.cmdModificar.BackColor = System.Drawing.Color.Transparent
        Me.cmdModificar.Enabled = False
        Me.cmdModificar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdModificar.Image = CType(resources.GetObject("cmdModificar.Image"), System.Drawing.Image)
        Me.cmdModificar.Location = New System.Drawing.Point(3, 38)
        Me.cmdModificar.Name = "cmdModificar"
        Me.cmdModificar.Size = New System.Drawing.Size(35, 35)
        Me.cmdModificar.TabIndex = 416
        Me.ToolTip1.SetToolTip(Me.cmdModificar, "Modificar un Comprobante")
        Me.cmdModificar.UseVisualStyleBackColor = False
        Me.cmdEliminar.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.cmdEliminar.BackColor = System.Drawing.Color.Transparent
        Me.cmdEliminar.Enabled = False
        Me.cmdEliminar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdEliminar.Image = CType(resources.GetObject("cmdEliminar.Image"), System.Drawing.Image)
        Me.cmdEliminar.Location = New System.Drawing.Point(3, 132)
        Me.cmdEliminar.Name = "cmdEliminar"
        Me.cmdEliminar.Size = New System.Drawing.Size(35, 35)
        Me.cmdEliminar.TabIndex = 410
        Me.ToolTip1.SetToolTip(Me.cmdEliminar, "Eliminar un Comprobante")
        Me.cmdEliminar.UseVisualStyleBackColor = False
        Me.cmdNuevo.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.cmdNuevo.BackColor = System.Drawing.Color.Transparent
        Me.cmdNuevo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdNuevo.Image = CType(resources.GetObject("cmdNuevo.Image"), System.Drawing.Image)
        Me.cmdNuevo.Location = New System.Drawing.Point(3, 4)
        Me.cmdNuevo.Name = "cmdNuevo"
        Me.cmdNuevo.Size = New System.Drawing.Size(35, 35)
        Me.cmdNuevo.TabIndex = 413
        Me.ToolTip1.SetToolTip(Me.cmdNuevo, "Crear un nuevo Comprobante")
        Me.cmdNuevo.UseVisualStyleBackColor = False
        Me.cmdPrimero.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.cmdPrimero.BackColor = System.Drawing.Color.Transparent
        Me.cmdPrimero.Enabled = False
        Me.cmdPrimero.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdPrimero.Location = New System.Drawing.Point(35, 4)
        Me.cmdPrimero.Name = "cmdPrimero"
        Me.cmdPrimero.Size = New System.Drawing.Size(35, 35)
        Me.cmdPrimero.TabIndex = 406
        Me.cmdPrimero.Text = "<<"
        Me.ToolTip1.SetToolTip(Me.cmdPrimero, "Ir al primer registro")
        Me.cmdPrimero.UseVisualStyleBackColor = False
        Me.cmdBuscar.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.cmdBuscar.BackColor = System.Drawing.Color.Transparent
        Me.cmdBuscar.Enabled = False
        Me.cmdBuscar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdBuscar.Image = CType(resources.GetObject("cmdBuscar.Image"), System.Drawing.Image)
        Me.cmdBuscar.Location = New System.Drawing.Point(35, 132)
        Me.cmdBuscar.Name = "cmdBuscar"
        Me.cmdBuscar.Size = New System.Drawing.Size(35, 35)
        Me.cmdBuscar.TabIndex = 415
        Me.ToolTip1.SetToolTip(Me.cmdBuscar, "Buscar Comprobante")
        Me.cmdBuscar.UseVisualStyleBackColor = False
        Me.cmdCancelar.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.cmdCancelar.BackColor = System.Drawing.Color.Transparent
        Me.cmdCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdCancelar.Image = CType(resources.GetObject("cmdCancelar.Image"), System.Drawing.Image)
        Me.cmdCancelar.Location = New System.Drawing.Point(3, 100)
        Me.cmdCancelar.Name = "cmdCancelar"
        Me.cmdCancelar.Size = New System.Drawing.Size(35, 35)
        Me.cmdCancelar.TabIndex = 414
        Me.ToolTip1.SetToolTip(Me.cmdCancelar, "Cancelar la acción actual")
        Me.cmdCancelar.UseVisualStyleBackColor = False
        Me.cmdAnular.BackColor = System.Drawing.Color.Transparent
        Me.cmdAnular.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdAnular.Image = CType(resources.GetObject("cmdAnular.Image"), System.Drawing.Image)
        Me.cmdAnular.Location = New System.Drawing.Point(3, 166)
        Me.cmdAnular.Name = "cmdAnular"
        Me.cmdAnular.Size = New System.Drawing.Size(35, 35)
        Me.cmdAnular.TabIndex = 411
        Me.ToolTip1.SetToolTip(Me.cmdAnular, "Anular un Comprobante")
        Me.cmdAnular.UseVisualStyleBackColor = False
        Me.cmdAnular.Visible = False
        Me.cmdUltimo.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.cmdUltimo.BackColor = System.Drawing.Color.Transparent
        Me.cmdUltimo.Enabled = False
        Me.cmdUltimo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdUltimo.Location = New System.Drawing.Point(35, 100)
        Me.cmdUltimo.Name = "cmdUltimo"
        Me.cmdUltimo.Size = New System.Drawing.Size(35, 35)
        Me.cmdUltimo.TabIndex = 409
        Me.cmdUltimo.Text = ">>"
        Me.ToolTip1.SetToolTip(Me.cmdUltimo, "Ir al últmo registro")
        Me.cmdUltimo.UseVisualStyleBackColor = False
        Me.cmdSiguiente.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.cmdSiguiente.BackColor = System.Drawing.Color.Transparent
        Me.cmdSiguiente.Enabled = False
        Me.cmdSiguiente.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdSiguiente.Location = New System.Drawing.Point(35, 68)
        Me.cmdSiguiente.Name = "cmdSiguiente"
        Me.cmdSiguiente.Size = New System.Drawing.Size(35, 35)
        Me.cmdSiguiente.TabIndex = 408
        Me.cmdSiguiente.Text = ">"
        Me.ToolTip1.SetToolTip(Me.cmdSiguiente, "Ir al registro siguiente")
        Me.cmdSiguiente.UseVisualStyleBackColor = False
        Me.cmdAnterior.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.cmdAnterior.BackColor = System.Drawing.Color.Transparent
        Me.cmdAnterior.Enabled = False
        Me.cmdAnterior.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdAnterior.Location = New System.Drawing.Point(35, 36)
        Me.cmdAnterior.Name = "cmdAnterior"
        Me.cmdAnterior.Size = New System.Drawing.Size(35, 35)
        Me.cmdAnterior.TabIndex = 407
        Me.cmdAnterior.Text = "<"
        Me.ToolTip1.SetToolTip(Me.cmdAnterior, "Ir al registro anterior")
        Me.cmdAnterior.UseVisualStyleBackColor = False
        Me.TextBox31.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox31.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox31.Location = New System.Drawing.Point(646, 450)
        Me.TextBox31.MaxLength = 5
        Me.TextBox31.Name = "TextBox31"
        Me.TextBox31.Size = New System.Drawing.Size(96, 20)
        Me.TextBox31.TabIndex = 14
        Me.TextBox31.Text = "TEXTBOX31"
        Me.Label90.BackColor = System.Drawing.Color.Transparent
        Me.Label90.Location = New System.Drawing.Point(750, 450)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(216, 20)
        Me.Label90.TabIndex = 607
        Me.Label90.Text = "Label90"
        Me.Label90.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label91.BackColor = System.Drawing.Color.Transparent
        Me.Label91.Location = New System.Drawing.Point(574, 450)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(64, 20)
        Me.Label91.TabIndex = 606
        Me.Label91.Text = "Zona"
        Me.Label91.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TextBox30.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox30.Location = New System.Drawing.Point(840, 125)
        Me.TextBox30.Name = "TextBox30"
        Me.TextBox30.Size = New System.Drawing.Size(32, 20)
        Me.TextBox30.TabIndex = 9
        Me.TextBox30.Text = "TextBox30"
        Me.Label89.BackColor = System.Drawing.Color.Transparent
        Me.Label89.Location = New System.Drawing.Point(302, 450)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(144, 23)
        Me.Label89.TabIndex = 603
        Me.Label89.Text = "Fecha Vencimiento"
        Me.Label89.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TextBox28.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox28.Location = New System.Drawing.Point(454, 450)
        Me.TextBox28.Name = "TextBox28"
        Me.TextBox28.Size = New System.Drawing.Size(96, 20)
        Me.TextBox28.TabIndex = 13
        Me.TextBox28.Text = "TextBox28"
        Me.GroupBox11.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox11.Controls.Add(Me.Label72)
        Me.GroupBox11.Controls.Add(Me.Label60)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda50)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda48)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda49)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda46)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda47)
        Me.GroupBox11.Controls.Add(Me.Label79)
        Me.GroupBox11.Controls.Add(Me.Label77)
        Me.GroupBox11.Controls.Add(Me.Label76)
        Me.GroupBox11.Controls.Add(Me.Label75)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda62)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda39)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda40)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda41)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda42)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda43)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda44)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda45)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda38)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda37)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda36)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda34)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda33)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda32)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda17)
        Me.GroupBox11.Controls.Add(Me.Label70)
        Me.GroupBox11.Controls.Add(Me.Label69)
        Me.GroupBox11.Controls.Add(Me.Label68)
        Me.GroupBox11.Controls.Add(Me.Label67)
        Me.GroupBox11.Controls.Add(Me.Label66)
        Me.GroupBox11.Controls.Add(Me.Label65)
        Me.GroupBox11.Controls.Add(Me.Label64)
        Me.GroupBox11.Controls.Add(Me.Label63)
        Me.GroupBox11.Controls.Add(Me.Label62)
        Me.GroupBox11.Controls.Add(Me.Label59)
        Me.GroupBox11.Controls.Add(Me.Label61)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda54)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda55)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda56)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda57)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda58)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda59)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda60)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda61)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda53)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda66)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda67)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda68)
        Me.GroupBox11.Controls.Add(Me.TxtMoneda69)
        Me.GroupBox11.Location = New System.Drawing.Point(14, 170)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(898, 270)
        Me.GroupBox11.TabIndex = 10
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "Cantidades"
        Me.Label72.BackColor = System.Drawing.Color.Transparent
        Me.Label72.Location = New System.Drawing.Point(552, 232)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(104, 20)
        Me.Label72.TabIndex = 602
        Me.Label72.Text = "Edulcorante"
        Me.Label72.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label60.BackColor = System.Drawing.Color.Transparent
        Me.Label60.Location = New System.Drawing.Point(344, 232)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(104, 20)
        Me.Label60.TabIndex = 590
        Me.Label60.Text = "Vaso Térmico"
        Me.Label60.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TxtMoneda50.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda50.Location = New System.Drawing.Point(104, 144)
        Me.TxtMoneda50.Name = "TxtMoneda50"
    End Sub

#End Region

End Class
End Namespace
