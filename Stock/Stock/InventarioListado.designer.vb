Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InventarioListado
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


    Friend WithEvents txthastalinea As System.Windows.Forms.TextBox
    Friend WithEvents txtdesdelinea As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txthastainventario As System.Windows.Forms.TextBox
    Friend WithEvents txtdesdeinventario As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txthastaapertura As System.Windows.Forms.TextBox
    Friend WithEvents txtdesdeapertura As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lblhastafamilia As System.Windows.Forms.Label
    Friend WithEvents lblhastarubro As System.Windows.Forms.Label
    Friend WithEvents lbldesdelinea As System.Windows.Forms.Label
    Friend WithEvents lblhastalinea As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents dtpdesdegrabacion As System.Windows.Forms.DateTimePicker
    Friend WithEvents Fecha3 As Fecha.Fecha
    Friend WithEvents Fecha4 As Fecha.Fecha
    Friend WithEvents lbldesdefamilia As System.Windows.Forms.Label
    Friend WithEvents dtphastagrabacion As System.Windows.Forms.DateTimePicker

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents cmdLimpiar As System.Windows.Forms.Button
    Friend WithEvents txtdesdefamilia As System.Windows.Forms.TextBox
    Friend WithEvents txthastafamilia As System.Windows.Forms.TextBox
    Friend WithEvents Tool As System.Windows.Forms.ToolTip
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txthastaproducto As System.Windows.Forms.TextBox
    Friend WithEvents txtdesdeproducto As System.Windows.Forms.TextBox
    Friend WithEvents lblhastaproducto As System.Windows.Forms.Label
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lbldesdeproducto As System.Windows.Forms.Label
    Friend WithEvents cmdMostrar As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Fecha2 As Fecha.Fecha
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txthastarubro As System.Windows.Forms.TextBox
    Friend WithEvents txtdesderubro As System.Windows.Forms.TextBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents lbldesderubro As System.Windows.Forms.Label
#Region " Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InventarioListado))
        Me.cmdLimpiar = New System.Windows.Forms.Button()
        Me.txtdesdefamilia = New System.Windows.Forms.TextBox()
        Me.txthastafamilia = New System.Windows.Forms.TextBox()
        Me.Tool = New System.Windows.Forms.ToolTip(Me.components)
        Me.TopLeftColor = New LaMarvin.Windows.Forms.ColorPicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txthastaproducto = New System.Windows.Forms.TextBox()
        Me.txtdesdeproducto = New System.Windows.Forms.TextBox()
        Me.lblhastaproducto = New System.Windows.Forms.Label()
        Me.BottomRightColor = New LaMarvin.Windows.Forms.ColorPicker()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lbldesdeproducto = New System.Windows.Forms.Label()
        Me.cmdMostrar = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Fecha2 = New Fecha.Fecha()
        Me.Fecha1 = New Fecha.Fecha()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txthastarubro = New System.Windows.Forms.TextBox()
        Me.txtdesderubro = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.lbldesderubro = New System.Windows.Forms.Label()
        Me.txthastalinea = New System.Windows.Forms.TextBox()
        Me.txtdesdelinea = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txthastainventario = New System.Windows.Forms.TextBox()
        Me.txtdesdeinventario = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txthastaapertura = New System.Windows.Forms.TextBox()
        Me.txtdesdeapertura = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lblhastafamilia = New System.Windows.Forms.Label()
        Me.lblhastarubro = New System.Windows.Forms.Label()
        Me.lbldesdelinea = New System.Windows.Forms.Label()
        Me.lblhastalinea = New System.Windows.Forms.Label()
        Me.lbldesdefamilia = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.dtpdesdegrabacion = New System.Windows.Forms.DateTimePicker()
        Me.Fecha3 = New Fecha.Fecha()
        Me.Fecha4 = New Fecha.Fecha()
        Me.dtphastagrabacion = New System.Windows.Forms.DateTimePicker()
        Me.SuspendLayout()
        '
        'cmdLimpiar
        '
        Me.cmdLimpiar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdLimpiar.BackColor = System.Drawing.SystemColors.Control
        Me.cmdLimpiar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdLimpiar.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdLimpiar.Location = New System.Drawing.Point(583, 45)
        Me.cmdLimpiar.Name = "cmdLimpiar"
        Me.cmdLimpiar.Size = New System.Drawing.Size(119, 23)
        Me.cmdLimpiar.TabIndex = 1
        Me.cmdLimpiar.Text = "&Limpiar"
        Me.cmdLimpiar.UseVisualStyleBackColor = False
        '
        'txtdesdefamilia
        '
        Me.txtdesdefamilia.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtdesdefamilia.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtdesdefamilia.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtdesdefamilia.Location = New System.Drawing.Point(168, 171)
        Me.txtdesdefamilia.MaxLength = 10
        Me.txtdesdefamilia.Name = "txtdesdefamilia"
        Me.txtdesdefamilia.Size = New System.Drawing.Size(168, 20)
        Me.txtdesdefamilia.TabIndex = 4
        Me.txtdesdefamilia.Text = "TXTDESDEFAMILIA"
        '
        'txthastafamilia
        '
        Me.txthastafamilia.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txthastafamilia.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txthastafamilia.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txthastafamilia.Location = New System.Drawing.Point(168, 195)
        Me.txthastafamilia.MaxLength = 10
        Me.txthastafamilia.Name = "txthastafamilia"
        Me.txthastafamilia.Size = New System.Drawing.Size(168, 20)
        Me.txthastafamilia.TabIndex = 5
        Me.txthastafamilia.Text = "TXTHASTAFAMILIA"
        '
        'TopLeftColor
        '
        Me.TopLeftColor.Color = System.Drawing.SystemColors.Control
        Me.TopLeftColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.TopLeftColor.ForeColor = System.Drawing.Color.Cyan
        Me.TopLeftColor.Location = New System.Drawing.Point(0, 0)
        Me.TopLeftColor.Name = "TopLeftColor"
        Me.TopLeftColor.Size = New System.Drawing.Size(12, 13)
        Me.TopLeftColor.TabIndex = 3
        Me.TopLeftColor.Text = "ColorPicker1"
        Me.TopLeftColor.TextDisplayed = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label1.Location = New System.Drawing.Point(0, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(160, 20)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "Desde Fecha"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txthastaproducto
        '
        Me.txthastaproducto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txthastaproducto.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txthastaproducto.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txthastaproducto.Location = New System.Drawing.Point(168, 145)
        Me.txthastaproducto.MaxLength = 25
        Me.txthastaproducto.Name = "txthastaproducto"
        Me.txthastaproducto.Size = New System.Drawing.Size(168, 20)
        Me.txthastaproducto.TabIndex = 9
        Me.txthastaproducto.Text = "TXTHASTAPRODUCTO"
        '
        'txtdesdeproducto
        '
        Me.txtdesdeproducto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtdesdeproducto.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtdesdeproducto.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtdesdeproducto.Location = New System.Drawing.Point(168, 121)
        Me.txtdesdeproducto.MaxLength = 25
        Me.txtdesdeproducto.Name = "txtdesdeproducto"
        Me.txtdesdeproducto.Size = New System.Drawing.Size(168, 20)
        Me.txtdesdeproducto.TabIndex = 8
        Me.txtdesdeproducto.Text = "TXTDESDEPRODUCTO"
        '
        'lblhastaproducto
        '
        Me.lblhastaproducto.BackColor = System.Drawing.Color.Transparent
        Me.lblhastaproducto.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblhastaproducto.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblhastaproducto.Location = New System.Drawing.Point(352, 144)
        Me.lblhastaproducto.Name = "lblhastaproducto"
        Me.lblhastaproducto.Size = New System.Drawing.Size(235, 20)
        Me.lblhastaproducto.TabIndex = 24
        Me.lblhastaproducto.Text = "lblhastaproducto"
        Me.lblhastaproducto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BottomRightColor
        '
        Me.BottomRightColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BottomRightColor.Color = System.Drawing.SystemColors.Control
        Me.BottomRightColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.BottomRightColor.Location = New System.Drawing.Point(733, 406)
        Me.BottomRightColor.Name = "BottomRightColor"
        Me.BottomRightColor.Size = New System.Drawing.Size(12, 12)
        Me.BottomRightColor.TabIndex = 2
        Me.BottomRightColor.Text = "ColorPicker1"
        Me.BottomRightColor.TextDisplayed = False
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label8.Location = New System.Drawing.Point(0, 169)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(160, 20)
        Me.Label8.TabIndex = 19
        Me.Label8.Text = "Desde Familia"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbldesdeproducto
        '
        Me.lbldesdeproducto.BackColor = System.Drawing.Color.Transparent
        Me.lbldesdeproducto.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbldesdeproducto.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lbldesdeproducto.Location = New System.Drawing.Point(352, 119)
        Me.lbldesdeproducto.Name = "lbldesdeproducto"
        Me.lbldesdeproducto.Size = New System.Drawing.Size(235, 20)
        Me.lbldesdeproducto.TabIndex = 29
        Me.lbldesdeproducto.Text = "lbldesdeproducto"
        Me.lbldesdeproducto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdMostrar
        '
        Me.cmdMostrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdMostrar.BackColor = System.Drawing.SystemColors.Control
        Me.cmdMostrar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdMostrar.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdMostrar.Location = New System.Drawing.Point(583, 21)
        Me.cmdMostrar.Name = "cmdMostrar"
        Me.cmdMostrar.Size = New System.Drawing.Size(119, 23)
        Me.cmdMostrar.TabIndex = 0
        Me.cmdMostrar.Text = "&Mostrar"
        Me.cmdMostrar.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label4.Location = New System.Drawing.Point(0, 121)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(160, 20)
        Me.Label4.TabIndex = 18
        Me.Label4.Text = "Desde Producto"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Fecha2
        '
        Me.Fecha2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Fecha2.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.Fecha2.Location = New System.Drawing.Point(168, 47)
        Me.Fecha2.MaxLength = 10
        Me.Fecha2.Name = "Fecha2"
        Me.Fecha2.Size = New System.Drawing.Size(100, 20)
        Me.Fecha2.TabIndex = 11
        Me.Fecha2.Text = "Fecha2"
        '
        'Fecha1
        '
        Me.Fecha1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Fecha1.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.Fecha1.Location = New System.Drawing.Point(168, 24)
        Me.Fecha1.MaxLength = 10
        Me.Fecha1.Name = "Fecha1"
        Me.Fecha1.Size = New System.Drawing.Size(100, 20)
        Me.Fecha1.TabIndex = 10
        Me.Fecha1.Text = "Fecha1"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label6.Location = New System.Drawing.Point(0, 47)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(160, 20)
        Me.Label6.TabIndex = 270
        Me.Label6.Text = "Hasta Fecha"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label10.Location = New System.Drawing.Point(0, 145)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(160, 20)
        Me.Label10.TabIndex = 272
        Me.Label10.Text = "Hasta Producto"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label11.Location = New System.Drawing.Point(0, 193)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(160, 20)
        Me.Label11.TabIndex = 273
        Me.Label11.Text = "Hasta Familia"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txthastarubro
        '
        Me.txthastarubro.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txthastarubro.Location = New System.Drawing.Point(168, 241)
        Me.txthastarubro.MaxLength = 10
        Me.txthastarubro.Name = "txthastarubro"
        Me.txthastarubro.Size = New System.Drawing.Size(168, 20)
        Me.txthastarubro.TabIndex = 13
        Me.txthastarubro.Text = "txthastarubro"
        '
        'txtdesderubro
        '
        Me.txtdesderubro.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtdesderubro.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtdesderubro.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtdesderubro.Location = New System.Drawing.Point(168, 217)
        Me.txtdesderubro.MaxLength = 5
        Me.txtdesderubro.Name = "txtdesderubro"
        Me.txtdesderubro.Size = New System.Drawing.Size(168, 20)
        Me.txtdesderubro.TabIndex = 12
        Me.txtdesderubro.Text = "TXTDESDERUBRO"
        '
        'Label38
        '
        Me.Label38.BackColor = System.Drawing.Color.Transparent
        Me.Label38.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label38.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label38.Location = New System.Drawing.Point(0, 217)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(160, 20)
        Me.Label38.TabIndex = 299
        Me.Label38.Text = "Desde Rubro"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label39
        '
        Me.Label39.BackColor = System.Drawing.Color.Transparent
        Me.Label39.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label39.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label39.Location = New System.Drawing.Point(0, 241)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(160, 20)
        Me.Label39.TabIndex = 300
        Me.Label39.Text = "Hasta Rubro"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbldesderubro
        '
        Me.lbldesderubro.BackColor = System.Drawing.Color.Transparent
        Me.lbldesderubro.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbldesderubro.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lbldesderubro.Location = New System.Drawing.Point(352, 215)
        Me.lbldesderubro.Name = "lbldesderubro"
        Me.lbldesderubro.Size = New System.Drawing.Size(188, 20)
        Me.lbldesderubro.TabIndex = 301
        Me.lbldesderubro.Text = "lbldesderubro"
        Me.lbldesderubro.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txthastalinea
        '
        Me.txthastalinea.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txthastalinea.Location = New System.Drawing.Point(168, 289)
        Me.txthastalinea.MaxLength = 10
        Me.txthastalinea.Name = "txthastalinea"
        Me.txthastalinea.Size = New System.Drawing.Size(168, 20)
        Me.txthastalinea.TabIndex = 304
        Me.txthastalinea.Text = "txthastalinea"
        '
        'txtdesdelinea
        '
        Me.txtdesdelinea.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtdesdelinea.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtdesdelinea.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtdesdelinea.Location = New System.Drawing.Point(168, 265)
        Me.txtdesdelinea.MaxLength = 5
        Me.txtdesdelinea.Name = "txtdesdelinea"
        Me.txtdesdelinea.Size = New System.Drawing.Size(168, 20)
        Me.txtdesdelinea.TabIndex = 303
        Me.txtdesdelinea.Text = "TXTDESDELINEA"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label2.Location = New System.Drawing.Point(0, 265)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(160, 20)
        Me.Label2.TabIndex = 305
        Me.Label2.Text = "Desde Linea"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label3.Location = New System.Drawing.Point(0, 289)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(160, 20)
        Me.Label3.TabIndex = 306
        Me.Label3.Text = "Hasta Linea"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txthastainventario
        '
        Me.txthastainventario.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txthastainventario.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txthastainventario.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txthastainventario.Location = New System.Drawing.Point(168, 337)
        Me.txthastainventario.MaxLength = 25
        Me.txthastainventario.Name = "txthastainventario"
        Me.txthastainventario.Size = New System.Drawing.Size(100, 20)
        Me.txthastainventario.TabIndex = 308
        Me.txthastainventario.Text = "TXTHASTAINVENTARIO"
        '
        'txtdesdeinventario
        '
        Me.txtdesdeinventario.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtdesdeinventario.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtdesdeinventario.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtdesdeinventario.Location = New System.Drawing.Point(168, 313)
        Me.txtdesdeinventario.MaxLength = 25
        Me.txtdesdeinventario.Name = "txtdesdeinventario"
        Me.txtdesdeinventario.Size = New System.Drawing.Size(100, 20)
        Me.txtdesdeinventario.TabIndex = 307
        Me.txtdesdeinventario.Text = "TXTDESDEINVENTARIO"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label5.Location = New System.Drawing.Point(0, 337)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(160, 20)
        Me.Label5.TabIndex = 310
        Me.Label5.Text = "Hasta Inventario"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label7.Location = New System.Drawing.Point(0, 313)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(160, 20)
        Me.Label7.TabIndex = 309
        Me.Label7.Text = "Desde Inventario"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txthastaapertura
        '
        Me.txthastaapertura.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txthastaapertura.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txthastaapertura.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txthastaapertura.Location = New System.Drawing.Point(168, 386)
        Me.txthastaapertura.MaxLength = 25
        Me.txthastaapertura.Name = "txthastaapertura"
        Me.txthastaapertura.Size = New System.Drawing.Size(100, 20)
        Me.txthastaapertura.TabIndex = 312
        Me.txthastaapertura.Text = "TXTHASTAAPERTURA"
        '
        'txtdesdeapertura
        '
        Me.txtdesdeapertura.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtdesdeapertura.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtdesdeapertura.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtdesdeapertura.Location = New System.Drawing.Point(168, 362)
        Me.txtdesdeapertura.MaxLength = 25
        Me.txtdesdeapertura.Name = "txtdesdeapertura"
        Me.txtdesdeapertura.Size = New System.Drawing.Size(100, 20)
        Me.txtdesdeapertura.TabIndex = 311
        Me.txtdesdeapertura.Text = "TXTDESDEAPERTURA"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label9.Location = New System.Drawing.Point(0, 386)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(160, 20)
        Me.Label9.TabIndex = 314
        Me.Label9.Text = "Hasta Apertura"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label13.Location = New System.Drawing.Point(0, 362)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(160, 20)
        Me.Label13.TabIndex = 313
        Me.Label13.Text = "Desde Apertura"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblhastafamilia
        '
        Me.lblhastafamilia.BackColor = System.Drawing.Color.Transparent
        Me.lblhastafamilia.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblhastafamilia.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblhastafamilia.Location = New System.Drawing.Point(352, 193)
        Me.lblhastafamilia.Name = "lblhastafamilia"
        Me.lblhastafamilia.Size = New System.Drawing.Size(188, 20)
        Me.lblhastafamilia.TabIndex = 315
        Me.lblhastafamilia.Text = "lblhastafamilia"
        Me.lblhastafamilia.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblhastarubro
        '
        Me.lblhastarubro.BackColor = System.Drawing.Color.Transparent
        Me.lblhastarubro.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblhastarubro.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblhastarubro.Location = New System.Drawing.Point(352, 240)
        Me.lblhastarubro.Name = "lblhastarubro"
        Me.lblhastarubro.Size = New System.Drawing.Size(188, 20)
        Me.lblhastarubro.TabIndex = 316
        Me.lblhastarubro.Text = "lblhastarubro"
        Me.lblhastarubro.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbldesdelinea
        '
        Me.lbldesdelinea.BackColor = System.Drawing.Color.Transparent
        Me.lbldesdelinea.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbldesdelinea.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lbldesdelinea.Location = New System.Drawing.Point(352, 265)
        Me.lbldesdelinea.Name = "lbldesdelinea"
        Me.lbldesdelinea.Size = New System.Drawing.Size(188, 20)
        Me.lbldesdelinea.TabIndex = 317
        Me.lbldesdelinea.Text = "lbldesdelinea"
        Me.lbldesdelinea.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblhastalinea
        '
        Me.lblhastalinea.BackColor = System.Drawing.Color.Transparent
        Me.lblhastalinea.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblhastalinea.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblhastalinea.Location = New System.Drawing.Point(352, 287)
        Me.lblhastalinea.Name = "lblhastalinea"
        Me.lblhastalinea.Size = New System.Drawing.Size(188, 20)
        Me.lblhastalinea.TabIndex = 318
        Me.lblhastalinea.Text = "lblhastalinea"
        Me.lblhastalinea.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbldesdefamilia
        '
        Me.lbldesdefamilia.BackColor = System.Drawing.Color.Transparent
        Me.lbldesdefamilia.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbldesdefamilia.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lbldesdefamilia.Location = New System.Drawing.Point(352, 171)
        Me.lbldesdefamilia.Name = "lbldesdefamilia"
        Me.lbldesdefamilia.Size = New System.Drawing.Size(188, 20)
        Me.lbldesdefamilia.TabIndex = 319
        Me.lbldesdefamilia.Text = "lbldesdefamilia"
        Me.lbldesdefamilia.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label12.Location = New System.Drawing.Point(0, 71)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(160, 20)
        Me.Label12.TabIndex = 321
        Me.Label12.Text = "Desde Fecha de Grabacion"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label14.Location = New System.Drawing.Point(0, 96)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(160, 20)
        Me.Label14.TabIndex = 323
        Me.Label14.Text = "Hasta Fecha de Grabacion"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dtpdesdegrabacion
        '
        Me.dtpdesdegrabacion.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpdesdegrabacion.Location = New System.Drawing.Point(276, 71)
        Me.dtpdesdegrabacion.Name = "dtpdesdegrabacion"
        Me.dtpdesdegrabacion.Size = New System.Drawing.Size(83, 20)
        Me.dtpdesdegrabacion.TabIndex = 324
        Me.dtpdesdegrabacion.Value = New Date(2030, 12, 29, 0, 0, 0, 0)
        '
        'Fecha3
        '
        Me.Fecha3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Fecha3.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.Fecha3.Location = New System.Drawing.Point(168, 71)
        Me.Fecha3.MaxLength = 10
        Me.Fecha3.Name = "Fecha3"
        Me.Fecha3.Size = New System.Drawing.Size(100, 20)
        Me.Fecha3.TabIndex = 325
        Me.Fecha3.Text = "Fecha3"
        '
        'Fecha4
        '
        Me.Fecha4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Fecha4.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.Fecha4.Location = New System.Drawing.Point(168, 96)
        Me.Fecha4.MaxLength = 10
        Me.Fecha4.Name = "Fecha4"
        Me.Fecha4.Size = New System.Drawing.Size(100, 20)
        Me.Fecha4.TabIndex = 327
        Me.Fecha4.Text = "Fecha4"
        '
        'dtphastagrabacion
        '
        Me.dtphastagrabacion.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtphastagrabacion.Location = New System.Drawing.Point(275, 96)
        Me.dtphastagrabacion.Name = "dtphastagrabacion"
        Me.dtphastagrabacion.Size = New System.Drawing.Size(84, 20)
        Me.dtphastagrabacion.TabIndex = 328
        Me.dtphastagrabacion.Value = New Date(2026, 12, 25, 0, 0, 0, 0)
        '
        'InventarioListado
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(744, 417)
        Me.Controls.Add(Me.dtphastagrabacion)
        Me.Controls.Add(Me.Fecha4)
        Me.Controls.Add(Me.Fecha3)
        Me.Controls.Add(Me.dtpdesdegrabacion)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.lbldesdefamilia)
        Me.Controls.Add(Me.lblhastalinea)
        Me.Controls.Add(Me.lbldesdelinea)
        Me.Controls.Add(Me.lblhastarubro)
        Me.Controls.Add(Me.lblhastafamilia)
        Me.Controls.Add(Me.txthastaapertura)
        Me.Controls.Add(Me.txtdesdeapertura)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.txthastainventario)
        Me.Controls.Add(Me.txtdesdeinventario)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txthastalinea)
        Me.Controls.Add(Me.txtdesdelinea)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txthastarubro)
        Me.Controls.Add(Me.txtdesderubro)
        Me.Controls.Add(Me.Fecha2)
        Me.Controls.Add(Me.Fecha1)
        Me.Controls.Add(Me.txtdesdefamilia)
        Me.Controls.Add(Me.txthastafamilia)
        Me.Controls.Add(Me.txthastaproducto)
        Me.Controls.Add(Me.txtdesdeproducto)
        Me.Controls.Add(Me.Label38)
        Me.Controls.Add(Me.Label39)
        Me.Controls.Add(Me.lbldesderubro)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cmdLimpiar)
        Me.Controls.Add(Me.cmdMostrar)
        Me.Controls.Add(Me.TopLeftColor)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.BottomRightColor)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblhastaproducto)
        Me.Controls.Add(Me.lbldesdeproducto)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "InventarioListado"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Listado de Inventarios"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class
End Namespace
