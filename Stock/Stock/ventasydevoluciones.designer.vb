Namespace stock
Partial Class ventasydevoluciones
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents rbdetalle As System.Windows.Forms.RadioButton
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Tool As System.Windows.Forms.ToolTip
    Friend WithEvents txtmarca2 As System.Windows.Forms.TextBox
    Friend WithEvents txtmarca1 As System.Windows.Forms.TextBox
    Friend WithEvents txtmarca3 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents txtdesdefaecha As System.Windows.Forms.TextBox
    Friend WithEvents txtdesdevendedor As System.Windows.Forms.TextBox
    Friend WithEvents txtfechahasta As System.Windows.Forms.TextBox
    Friend WithEvents lblproducto3 As System.Windows.Forms.Label
    Friend WithEvents lblproducto2 As System.Windows.Forms.Label
    Friend WithEvents lblproducto1 As System.Windows.Forms.Label
    Friend WithEvents txtproducto3 As System.Windows.Forms.TextBox
    Friend WithEvents txtproducto2 As System.Windows.Forms.TextBox
    Friend WithEvents txtproducto1 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents cmdLimpiar As System.Windows.Forms.Button
    Friend WithEvents cmdMostrar As System.Windows.Forms.Button
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents txthastavendedor As TxtMoneda.TxtMoneda
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents rbresumen As System.Windows.Forms.RadioButton

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.cmdLimpiar = New System.Windows.Forms.Button()
        Me.cmdMostrar = New System.Windows.Forms.Button()
        Me.BottomRightColor = New LaMarvin.Windows.Forms.ColorPicker()
        Me.WinPopup1 = New WinPopup.WinPopup()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.txthastavendedor = New TxtMoneda.TxtMoneda(Me.components)
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lblproducto3 = New System.Windows.Forms.Label()
        Me.lblproducto2 = New System.Windows.Forms.Label()
        Me.lblproducto1 = New System.Windows.Forms.Label()
        Me.txtproducto3 = New System.Windows.Forms.TextBox()
        Me.txtproducto2 = New System.Windows.Forms.TextBox()
        Me.txtproducto1 = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtfechahasta = New System.Windows.Forms.TextBox()
        Me.txtdesdefaecha = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtmarca3 = New System.Windows.Forms.TextBox()
        Me.txtmarca2 = New System.Windows.Forms.TextBox()
        Me.txtmarca1 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.rbdetalle = New System.Windows.Forms.RadioButton()
        Me.rbresumen = New System.Windows.Forms.RadioButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtdesdevendedor = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Tool = New System.Windows.Forms.ToolTip(Me.components)
        Me.TopLeftColor = New LaMarvin.Windows.Forms.ColorPicker()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdLimpiar
        '
        Me.cmdLimpiar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdLimpiar.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdLimpiar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdLimpiar.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdLimpiar.Location = New System.Drawing.Point(528, 48)
        Me.cmdLimpiar.Name = "cmdLimpiar"
        Me.cmdLimpiar.Size = New System.Drawing.Size(96, 23)
        Me.cmdLimpiar.TabIndex = 1
        Me.cmdLimpiar.Text = "&Limpiar"
        Me.cmdLimpiar.UseVisualStyleBackColor = False
        '
        'cmdMostrar
        '
        Me.cmdMostrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdMostrar.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdMostrar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdMostrar.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdMostrar.Location = New System.Drawing.Point(528, 24)
        Me.cmdMostrar.Name = "cmdMostrar"
        Me.cmdMostrar.Size = New System.Drawing.Size(96, 23)
        Me.cmdMostrar.TabIndex = 0
        Me.cmdMostrar.Text = "&Mostrar"
        Me.cmdMostrar.UseVisualStyleBackColor = False
        '
        'BottomRightColor
        '
        Me.BottomRightColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BottomRightColor.Color = System.Drawing.Color.PapayaWhip
        Me.BottomRightColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.BottomRightColor.Location = New System.Drawing.Point(620, 299)
        Me.BottomRightColor.Name = "BottomRightColor"
        Me.BottomRightColor.Size = New System.Drawing.Size(12, 12)
        Me.BottomRightColor.TabIndex = 2
        Me.BottomRightColor.Text = "ColorPicker1"
        Me.BottomRightColor.TextDisplayed = False
        '
        'WinPopup1
        '
        Me.WinPopup1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WinPopup1.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.WinPopup1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.WinPopup1.Location = New System.Drawing.Point(400, 201)
        Me.WinPopup1.Name = "WinPopup1"
        Me.WinPopup1.Size = New System.Drawing.Size(230, 100)
        Me.WinPopup1.TabIndex = 90
        Me.WinPopup1.Visible = False
        Me.WinPopup1.WinPopupAutoHide = False
        Me.WinPopup1.WinPopupAutoShow = False
        Me.WinPopup1.WinPopupGosth = False
        Me.WinPopup1.WinPopupGosthSpeed = 25
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label29.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label29.Location = New System.Drawing.Point(24, 94)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(128, 24)
        Me.Label29.TabIndex = 9
        Me.Label29.Text = "Hasta Vendedor"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txthastavendedor
        '
        Me.txthastavendedor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txthastavendedor.Location = New System.Drawing.Point(160, 96)
        Me.txthastavendedor.MaxLength = 9
        Me.txthastavendedor.Name = "txthastavendedor"
        Me.txthastavendedor.Size = New System.Drawing.Size(88, 20)
        Me.txthastavendedor.TabIndex = 3
        Me.txthastavendedor.Text = "txthastavendedor"
        Me.txthastavendedor.TxtMonedaBase = "0"
        Me.txthastavendedor.TxtMonedaDecimales = Nothing
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.lblproducto3)
        Me.GroupBox2.Controls.Add(Me.lblproducto2)
        Me.GroupBox2.Controls.Add(Me.lblproducto1)
        Me.GroupBox2.Controls.Add(Me.txtproducto3)
        Me.GroupBox2.Controls.Add(Me.txtproducto2)
        Me.GroupBox2.Controls.Add(Me.txtproducto1)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.txtfechahasta)
        Me.GroupBox2.Controls.Add(Me.txtdesdefaecha)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.txtmarca3)
        Me.GroupBox2.Controls.Add(Me.txtmarca2)
        Me.GroupBox2.Controls.Add(Me.txtmarca1)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.rbdetalle)
        Me.GroupBox2.Controls.Add(Me.rbresumen)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label23)
        Me.GroupBox2.Controls.Add(Me.txtdesdevendedor)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label30)
        Me.GroupBox2.Controls.Add(Me.Label29)
        Me.GroupBox2.Controls.Add(Me.txthastavendedor)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(512, 289)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Parametros del Informe"
        '
        'lblproducto3
        '
        Me.lblproducto3.BackColor = System.Drawing.Color.Transparent
        Me.lblproducto3.Location = New System.Drawing.Point(257, 249)
        Me.lblproducto3.Name = "lblproducto3"
        Me.lblproducto3.Size = New System.Drawing.Size(124, 23)
        Me.lblproducto3.TabIndex = 52
        Me.lblproducto3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblproducto2
        '
        Me.lblproducto2.BackColor = System.Drawing.Color.Transparent
        Me.lblproducto2.Location = New System.Drawing.Point(257, 224)
        Me.lblproducto2.Name = "lblproducto2"
        Me.lblproducto2.Size = New System.Drawing.Size(124, 23)
        Me.lblproducto2.TabIndex = 51
        Me.lblproducto2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblproducto1
        '
        Me.lblproducto1.BackColor = System.Drawing.Color.Transparent
        Me.lblproducto1.Location = New System.Drawing.Point(257, 201)
        Me.lblproducto1.Name = "lblproducto1"
        Me.lblproducto1.Size = New System.Drawing.Size(124, 23)
        Me.lblproducto1.TabIndex = 50
        Me.lblproducto1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtproducto3
        '
        Me.txtproducto3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtproducto3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtproducto3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtproducto3.Location = New System.Drawing.Point(160, 252)
        Me.txtproducto3.MaxLength = 10
        Me.txtproducto3.Name = "txtproducto3"
        Me.txtproducto3.Size = New System.Drawing.Size(88, 20)
        Me.txtproducto3.TabIndex = 49
        Me.txtproducto3.Text = "TXTPRODUCTO3"
        '
        'txtproducto2
        '
        Me.txtproducto2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtproducto2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtproducto2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtproducto2.Location = New System.Drawing.Point(160, 227)
        Me.txtproducto2.MaxLength = 10
        Me.txtproducto2.Name = "txtproducto2"
        Me.txtproducto2.Size = New System.Drawing.Size(88, 20)
        Me.txtproducto2.TabIndex = 48
        Me.txtproducto2.Text = "TXTPRODUCTO2"
        '
        'txtproducto1
        '
        Me.txtproducto1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtproducto1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtproducto1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtproducto1.Location = New System.Drawing.Point(160, 201)
        Me.txtproducto1.MaxLength = 10
        Me.txtproducto1.Name = "txtproducto1"
        Me.txtproducto1.Size = New System.Drawing.Size(88, 20)
        Me.txtproducto1.TabIndex = 47
        Me.txtproducto1.Text = "TXTPRODUCTO1"
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label13.Location = New System.Drawing.Point(32, 255)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(120, 17)
        Me.Label13.TabIndex = 46
        Me.Label13.Text = "Producto 3"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label14.Location = New System.Drawing.Point(32, 226)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(120, 21)
        Me.Label14.TabIndex = 45
        Me.Label14.Text = "Producto 2"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label15.Location = New System.Drawing.Point(32, 200)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(120, 21)
        Me.Label15.TabIndex = 44
        Me.Label15.Text = "Producto 1"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtfechahasta
        '
        Me.txtfechahasta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtfechahasta.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtfechahasta.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtfechahasta.Location = New System.Drawing.Point(160, 47)
        Me.txtfechahasta.MaxLength = 10
        Me.txtfechahasta.Name = "txtfechahasta"
        Me.txtfechahasta.Size = New System.Drawing.Size(88, 20)
        Me.txtfechahasta.TabIndex = 43
        Me.txtfechahasta.Text = "TXTFECHAHASTA"
        '
        'txtdesdefaecha
        '
        Me.txtdesdefaecha.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtdesdefaecha.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtdesdefaecha.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtdesdefaecha.Location = New System.Drawing.Point(160, 23)
        Me.txtdesdefaecha.MaxLength = 10
        Me.txtdesdefaecha.Name = "txtdesdefaecha"
        Me.txtdesdefaecha.Size = New System.Drawing.Size(88, 20)
        Me.txtdesdefaecha.TabIndex = 42
        Me.txtdesdefaecha.Text = "TXTDESDEFAECHA"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(257, 172)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(124, 23)
        Me.Label8.TabIndex = 41
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(257, 147)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(124, 23)
        Me.Label5.TabIndex = 40
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(257, 124)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(124, 23)
        Me.Label3.TabIndex = 39
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtmarca3
        '
        Me.txtmarca3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtmarca3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtmarca3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtmarca3.Location = New System.Drawing.Point(160, 175)
        Me.txtmarca3.MaxLength = 10
        Me.txtmarca3.Name = "txtmarca3"
        Me.txtmarca3.Size = New System.Drawing.Size(88, 20)
        Me.txtmarca3.TabIndex = 38
        Me.txtmarca3.Text = "TXTMARCA3"
        '
        'txtmarca2
        '
        Me.txtmarca2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtmarca2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtmarca2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtmarca2.Location = New System.Drawing.Point(160, 150)
        Me.txtmarca2.MaxLength = 10
        Me.txtmarca2.Name = "txtmarca2"
        Me.txtmarca2.Size = New System.Drawing.Size(88, 20)
        Me.txtmarca2.TabIndex = 37
        Me.txtmarca2.Text = "TXTMARCA2"
        '
        'txtmarca1
        '
        Me.txtmarca1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtmarca1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtmarca1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtmarca1.Location = New System.Drawing.Point(160, 124)
        Me.txtmarca1.MaxLength = 10
        Me.txtmarca1.Name = "txtmarca1"
        Me.txtmarca1.Size = New System.Drawing.Size(88, 20)
        Me.txtmarca1.TabIndex = 36
        Me.txtmarca1.Text = "TXTMARCA1"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(257, 93)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(124, 23)
        Me.Label1.TabIndex = 29
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label6.Location = New System.Drawing.Point(32, 178)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(120, 17)
        Me.Label6.TabIndex = 28
        Me.Label6.Text = "Marca 3"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'rbdetalle
        '
        Me.rbdetalle.Location = New System.Drawing.Point(393, 46)
        Me.rbdetalle.Name = "rbdetalle"
        Me.rbdetalle.Size = New System.Drawing.Size(102, 24)
        Me.rbdetalle.TabIndex = 26
        Me.rbdetalle.Text = "Detalle"
        '
        'rbresumen
        '
        Me.rbresumen.Location = New System.Drawing.Point(393, 22)
        Me.rbresumen.Name = "rbresumen"
        Me.rbresumen.Size = New System.Drawing.Size(102, 24)
        Me.rbresumen.TabIndex = 25
        Me.rbresumen.Text = "Resumen"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label4.Location = New System.Drawing.Point(32, 149)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(120, 21)
        Me.Label4.TabIndex = 23
        Me.Label4.Text = "Marca 2"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label2.Location = New System.Drawing.Point(32, 123)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 21)
        Me.Label2.TabIndex = 20
        Me.Label2.Text = "Marca 1"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Location = New System.Drawing.Point(257, 70)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(135, 23)
        Me.Label23.TabIndex = 10
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtdesdevendedor
        '
        Me.txtdesdevendedor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtdesdevendedor.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtdesdevendedor.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtdesdevendedor.Location = New System.Drawing.Point(160, 72)
        Me.txtdesdevendedor.MaxLength = 10
        Me.txtdesdevendedor.Name = "txtdesdevendedor"
        Me.txtdesdevendedor.Size = New System.Drawing.Size(88, 20)
        Me.txtdesdevendedor.TabIndex = 2
        Me.txtdesdevendedor.Text = "TXTDESDEVENDEDOR"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label10.Location = New System.Drawing.Point(8, 46)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(144, 24)
        Me.Label10.TabIndex = 7
        Me.Label10.Text = "Hasta Fecha"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label7.Location = New System.Drawing.Point(8, 22)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(144, 24)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Desde Fecha"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.Label30.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label30.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label30.Location = New System.Drawing.Point(32, 70)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(120, 24)
        Me.Label30.TabIndex = 8
        Me.Label30.Text = "Desde Vendedor"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TopLeftColor
        '
        Me.TopLeftColor.Color = System.Drawing.Color.SteelBlue
        Me.TopLeftColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.TopLeftColor.ForeColor = System.Drawing.Color.Cyan
        Me.TopLeftColor.Location = New System.Drawing.Point(0, 0)
        Me.TopLeftColor.Name = "TopLeftColor"
        Me.TopLeftColor.Size = New System.Drawing.Size(12, 12)
        Me.TopLeftColor.TabIndex = 3
        Me.TopLeftColor.Text = "ColorPicker1"
        Me.TopLeftColor.TextDisplayed = False
        '
        'ventasydevoluciones
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(632, 311)
        Me.Controls.Add(Me.WinPopup1)
        Me.Controls.Add(Me.BottomRightColor)
        Me.Controls.Add(Me.TopLeftColor)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.cmdMostrar)
        Me.Controls.Add(Me.cmdLimpiar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximumSize = New System.Drawing.Size(648, 350)
        Me.MinimumSize = New System.Drawing.Size(648, 350)
        Me.Name = "ventasydevoluciones"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Ventas y Devoluciones por Vendedor y Lineas"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
