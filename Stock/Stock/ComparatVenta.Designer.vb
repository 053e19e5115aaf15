Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ComparatVenta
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
    Friend WithEvents TxtMoneda32 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda5 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda6 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda7 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda8 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda9 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda10 As TxtMoneda.TxtMoneda
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents TxtMoneda11 As TxtMoneda.TxtMoneda
    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ComparatVenta))
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BottomRightColor = New LaMarvin.Windows.Forms.ColorPicker()
        Me.TopLeftColor = New LaMarvin.Windows.Forms.ColorPicker()
        Me.cmdReporte = New System.Windows.Forms.Button()
        Me.cmdEliminar = New System.Windows.Forms.Button()
        Me.cmdCancelar = New System.Windows.Forms.Button()
        Me.cmdModificar = New System.Windows.Forms.Button()
        Me.cmdNuevo = New System.Windows.Forms.Button()
        Me.cmdGrabar = New System.Windows.Forms.Button()
        Me.cmdBuscar = New System.Windows.Forms.Button()
        Me.cmdUltimo = New System.Windows.Forms.Button()
        Me.cmdSiguiente = New System.Windows.Forms.Button()
        Me.Tool1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdAnterior = New System.Windows.Forms.Button()
        Me.cmdPrimero = New System.Windows.Forms.Button()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtMoneda32 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda1 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda2 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda3 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda4 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda5 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda6 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda7 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda8 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda9 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda10 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda11 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'TextBox2
        '
        Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox2.Location = New System.Drawing.Point(160, 34)
        Me.TextBox2.MaxLength = 40
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(368, 20)
        Me.TextBox2.TabIndex = 14
        Me.TextBox2.Text = "TEXTBOX2"
        '
        'TextBox1
        '
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox1.Location = New System.Drawing.Point(160, 10)
        Me.TextBox1.MaxLength = 10
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(184, 20)
        Me.TextBox1.TabIndex = 13
        Me.TextBox1.Text = "TEXTBOX1"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(-8, 34)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(160, 20)
        Me.Label2.TabIndex = 97
        Me.Label2.Text = "Label2"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(-14, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(166, 20)
        Me.Label1.TabIndex = 96
        Me.Label1.Text = "Sucursal"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BottomRightColor
        '
        Me.BottomRightColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BottomRightColor.Color = System.Drawing.SystemColors.Control
        Me.BottomRightColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.BottomRightColor.ForeColor = System.Drawing.Color.Cyan
        Me.BottomRightColor.Location = New System.Drawing.Point(733, 311)
        Me.BottomRightColor.Name = "BottomRightColor"
        Me.BottomRightColor.Size = New System.Drawing.Size(12, 12)
        Me.BottomRightColor.TabIndex = 11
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
        Me.TopLeftColor.TabIndex = 12
        Me.TopLeftColor.Text = "ColorPicker1"
        Me.TopLeftColor.TextDisplayed = False
        '
        'cmdReporte
        '
        Me.cmdReporte.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdReporte.BackColor = System.Drawing.Color.Transparent
        Me.cmdReporte.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdReporte.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdReporte.Location = New System.Drawing.Point(636, 298)
        Me.cmdReporte.Name = "cmdReporte"
        Me.cmdReporte.Size = New System.Drawing.Size(96, 23)
        Me.cmdReporte.TabIndex = 10
        Me.cmdReporte.Text = "&Reporte"
        Me.cmdReporte.UseVisualStyleBackColor = False
        Me.cmdReporte.Visible = False
        '
        'cmdEliminar
        '
        Me.cmdEliminar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdEliminar.BackColor = System.Drawing.Color.Transparent
        Me.cmdEliminar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdEliminar.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdEliminar.Location = New System.Drawing.Point(636, 110)
        Me.cmdEliminar.Name = "cmdEliminar"
        Me.cmdEliminar.Size = New System.Drawing.Size(96, 23)
        Me.cmdEliminar.TabIndex = 4
        Me.cmdEliminar.Text = "&Eliminar"
        Me.cmdEliminar.UseVisualStyleBackColor = False
        '
        'cmdCancelar
        '
        Me.cmdCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancelar.BackColor = System.Drawing.Color.Transparent
        Me.cmdCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdCancelar.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdCancelar.Location = New System.Drawing.Point(636, 86)
        Me.cmdCancelar.Name = "cmdCancelar"
        Me.cmdCancelar.Size = New System.Drawing.Size(96, 23)
        Me.cmdCancelar.TabIndex = 3
        Me.cmdCancelar.Text = "&Cancelar"
        Me.cmdCancelar.UseVisualStyleBackColor = False
        '
        'cmdModificar
        '
        Me.cmdModificar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdModificar.BackColor = System.Drawing.Color.Transparent
        Me.cmdModificar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdModificar.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdModificar.Location = New System.Drawing.Point(636, 38)
        Me.cmdModificar.Name = "cmdModificar"
        Me.cmdModificar.Size = New System.Drawing.Size(96, 23)
        Me.cmdModificar.TabIndex = 1
        Me.cmdModificar.Text = "&Modificar"
        Me.cmdModificar.UseVisualStyleBackColor = False
        '
        'cmdNuevo
        '
        Me.cmdNuevo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdNuevo.BackColor = System.Drawing.Color.Transparent
        Me.cmdNuevo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdNuevo.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdNuevo.Location = New System.Drawing.Point(636, 14)
        Me.cmdNuevo.Name = "cmdNuevo"
        Me.cmdNuevo.Size = New System.Drawing.Size(96, 23)
        Me.cmdNuevo.TabIndex = 0
        Me.cmdNuevo.Text = "&Nuevo"
        Me.cmdNuevo.UseVisualStyleBackColor = False
        '
        'cmdGrabar
        '
        Me.cmdGrabar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdGrabar.BackColor = System.Drawing.Color.Transparent
        Me.cmdGrabar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdGrabar.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdGrabar.Location = New System.Drawing.Point(636, 62)
        Me.cmdGrabar.Name = "cmdGrabar"
        Me.cmdGrabar.Size = New System.Drawing.Size(96, 23)
        Me.cmdGrabar.TabIndex = 2
        Me.cmdGrabar.Text = "&Grabar"
        Me.cmdGrabar.UseVisualStyleBackColor = False
        '
        'cmdBuscar
        '
        Me.cmdBuscar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBuscar.BackColor = System.Drawing.Color.Transparent
        Me.cmdBuscar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdBuscar.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdBuscar.Location = New System.Drawing.Point(636, 134)
        Me.cmdBuscar.Name = "cmdBuscar"
        Me.cmdBuscar.Size = New System.Drawing.Size(96, 23)
        Me.cmdBuscar.TabIndex = 9
        Me.cmdBuscar.Text = "&Buscar"
        Me.cmdBuscar.UseVisualStyleBackColor = False
        '
        'cmdUltimo
        '
        Me.cmdUltimo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdUltimo.BackColor = System.Drawing.Color.Transparent
        Me.cmdUltimo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdUltimo.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdUltimo.Location = New System.Drawing.Point(636, 250)
        Me.cmdUltimo.Name = "cmdUltimo"
        Me.cmdUltimo.Size = New System.Drawing.Size(96, 23)
        Me.cmdUltimo.TabIndex = 8
        Me.cmdUltimo.Text = "&Ultimo"
        Me.cmdUltimo.UseVisualStyleBackColor = False
        Me.cmdUltimo.Visible = False
        '
        'cmdSiguiente
        '
        Me.cmdSiguiente.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSiguiente.BackColor = System.Drawing.Color.Transparent
        Me.cmdSiguiente.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdSiguiente.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSiguiente.Location = New System.Drawing.Point(636, 226)
        Me.cmdSiguiente.Name = "cmdSiguiente"
        Me.cmdSiguiente.Size = New System.Drawing.Size(96, 23)
        Me.cmdSiguiente.TabIndex = 7
        Me.cmdSiguiente.Text = "&Siguiente"
        Me.cmdSiguiente.UseVisualStyleBackColor = False
        Me.cmdSiguiente.Visible = False
        '
        'Tool1
        '
        '
        'cmdAnterior
        '
        Me.cmdAnterior.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAnterior.BackColor = System.Drawing.Color.Transparent
        Me.cmdAnterior.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdAnterior.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdAnterior.Location = New System.Drawing.Point(636, 202)
        Me.cmdAnterior.Name = "cmdAnterior"
        Me.cmdAnterior.Size = New System.Drawing.Size(96, 23)
        Me.cmdAnterior.TabIndex = 6
        Me.cmdAnterior.Text = "&Anterior"
        Me.cmdAnterior.UseVisualStyleBackColor = False
        Me.cmdAnterior.Visible = False
        '
        'cmdPrimero
        '
        Me.cmdPrimero.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdPrimero.BackColor = System.Drawing.Color.Transparent
        Me.cmdPrimero.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdPrimero.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdPrimero.Location = New System.Drawing.Point(636, 178)
        Me.cmdPrimero.Name = "cmdPrimero"
        Me.cmdPrimero.Size = New System.Drawing.Size(96, 23)
        Me.cmdPrimero.TabIndex = 5
        Me.cmdPrimero.Text = "&Primero"
        Me.cmdPrimero.UseVisualStyleBackColor = False
        Me.cmdPrimero.Visible = False
        '
        'TextBox4
        '
        Me.TextBox4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox4.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox4.Location = New System.Drawing.Point(160, 60)
        Me.TextBox4.MaxLength = 80
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(368, 20)
        Me.TextBox4.TabIndex = 16
        Me.TextBox4.Text = "TEXTBOX4"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(-6, 62)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(160, 20)
        Me.Label4.TabIndex = 102
        Me.Label4.Text = "Año"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtMoneda32
        '
        Me.TxtMoneda32.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda32.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda32.Location = New System.Drawing.Point(51, 159)
        Me.TxtMoneda32.Name = "TxtMoneda32"
        Me.TxtMoneda32.Size = New System.Drawing.Size(92, 20)
        Me.TxtMoneda32.TabIndex = 522
        Me.TxtMoneda32.Text = "TxtMoneda32"
        Me.TxtMoneda32.TxtMonedaBase = "0"
        Me.TxtMoneda32.TxtMonedaDecimales = ""
        '
        'TxtMoneda1
        '
        Me.TxtMoneda1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda1.Location = New System.Drawing.Point(160, 159)
        Me.TxtMoneda1.Name = "TxtMoneda1"
        Me.TxtMoneda1.Size = New System.Drawing.Size(88, 20)
        Me.TxtMoneda1.TabIndex = 523
        Me.TxtMoneda1.Text = "TxtMoneda1"
        Me.TxtMoneda1.TxtMonedaBase = "0"
        Me.TxtMoneda1.TxtMonedaDecimales = ""
        '
        'TxtMoneda2
        '
        Me.TxtMoneda2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda2.Location = New System.Drawing.Point(285, 159)
        Me.TxtMoneda2.Name = "TxtMoneda2"
        Me.TxtMoneda2.Size = New System.Drawing.Size(91, 20)
        Me.TxtMoneda2.TabIndex = 524
        Me.TxtMoneda2.Text = "TxtMoneda2"
        Me.TxtMoneda2.TxtMonedaBase = "0"
        Me.TxtMoneda2.TxtMonedaDecimales = ""
        '
        'TxtMoneda3
        '
        Me.TxtMoneda3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda3.Location = New System.Drawing.Point(413, 159)
        Me.TxtMoneda3.Name = "TxtMoneda3"
        Me.TxtMoneda3.Size = New System.Drawing.Size(89, 20)
        Me.TxtMoneda3.TabIndex = 525
        Me.TxtMoneda3.Text = "TxtMoneda3"
        Me.TxtMoneda3.TxtMonedaBase = "0"
        Me.TxtMoneda3.TxtMonedaDecimales = ""
        '
        'TxtMoneda4
        '
        Me.TxtMoneda4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda4.Location = New System.Drawing.Point(51, 214)
        Me.TxtMoneda4.Name = "TxtMoneda4"
        Me.TxtMoneda4.Size = New System.Drawing.Size(92, 20)
        Me.TxtMoneda4.TabIndex = 526
        Me.TxtMoneda4.Text = "TxtMoneda4"
        Me.TxtMoneda4.TxtMonedaBase = "0"
        Me.TxtMoneda4.TxtMonedaDecimales = ""
        '
        'TxtMoneda5
        '
        Me.TxtMoneda5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda5.Location = New System.Drawing.Point(160, 214)
        Me.TxtMoneda5.Name = "TxtMoneda5"
        Me.TxtMoneda5.Size = New System.Drawing.Size(88, 20)
        Me.TxtMoneda5.TabIndex = 527
        Me.TxtMoneda5.Text = "TxtMoneda5"
        Me.TxtMoneda5.TxtMonedaBase = "0"
        Me.TxtMoneda5.TxtMonedaDecimales = ""
        '
        'TxtMoneda6
        '
        Me.TxtMoneda6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda6.Location = New System.Drawing.Point(285, 214)
        Me.TxtMoneda6.Name = "TxtMoneda6"
        Me.TxtMoneda6.Size = New System.Drawing.Size(91, 20)
        Me.TxtMoneda6.TabIndex = 528
        Me.TxtMoneda6.Text = "TxtMoneda6"
        Me.TxtMoneda6.TxtMonedaBase = "0"
        Me.TxtMoneda6.TxtMonedaDecimales = ""
        '
        'TxtMoneda7
        '
        Me.TxtMoneda7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda7.Location = New System.Drawing.Point(413, 214)
        Me.TxtMoneda7.Name = "TxtMoneda7"
        Me.TxtMoneda7.Size = New System.Drawing.Size(89, 20)
        Me.TxtMoneda7.TabIndex = 529
        Me.TxtMoneda7.Text = "TxtMoneda7"
        Me.TxtMoneda7.TxtMonedaBase = "0"
        Me.TxtMoneda7.TxtMonedaDecimales = ""
        '
        'TxtMoneda8
        '
        Me.TxtMoneda8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda8.Location = New System.Drawing.Point(51, 278)
        Me.TxtMoneda8.Name = "TxtMoneda8"
        Me.TxtMoneda8.Size = New System.Drawing.Size(92, 20)
        Me.TxtMoneda8.TabIndex = 530
        Me.TxtMoneda8.Text = "TxtMoneda8"
        Me.TxtMoneda8.TxtMonedaBase = "0"
        Me.TxtMoneda8.TxtMonedaDecimales = ""
        '
        'TxtMoneda9
        '
        Me.TxtMoneda9.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda9.Location = New System.Drawing.Point(160, 278)
        Me.TxtMoneda9.Name = "TxtMoneda9"
        Me.TxtMoneda9.Size = New System.Drawing.Size(88, 20)
        Me.TxtMoneda9.TabIndex = 531
        Me.TxtMoneda9.Text = "TxtMoneda9"
        Me.TxtMoneda9.TxtMonedaBase = "0"
        Me.TxtMoneda9.TxtMonedaDecimales = ""
        '
        'TxtMoneda10
        '
        Me.TxtMoneda10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda10.Location = New System.Drawing.Point(285, 278)
        Me.TxtMoneda10.Name = "TxtMoneda10"
        Me.TxtMoneda10.Size = New System.Drawing.Size(91, 20)
        Me.TxtMoneda10.TabIndex = 532
        Me.TxtMoneda10.Text = "TxtMoneda10"
        Me.TxtMoneda10.TxtMonedaBase = "0"
        Me.TxtMoneda10.TxtMonedaDecimales = ""
        '
        'TxtMoneda11
        '
        Me.TxtMoneda11.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtMoneda11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda11.Location = New System.Drawing.Point(413, 278)
        Me.TxtMoneda11.Name = "TxtMoneda11"
        Me.TxtMoneda11.Size = New System.Drawing.Size(89, 20)
        Me.TxtMoneda11.TabIndex = 533
        Me.TxtMoneda11.Text = "TxtMoneda11"
        Me.TxtMoneda11.TxtMonedaBase = "0"
        Me.TxtMoneda11.TxtMonedaDecimales = ""
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(-1, 136)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(109, 20)
        Me.Label3.TabIndex = 534
        Me.Label3.Text = "Enero"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(110, 136)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(109, 20)
        Me.Label5.TabIndex = 535
        Me.Label5.Text = "Febrero"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(235, 136)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(109, 20)
        Me.Label7.TabIndex = 536
        Me.Label7.Text = "Marzo"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(363, 136)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(109, 20)
        Me.Label8.TabIndex = 537
        Me.Label8.Text = "Abril"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(1, 191)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(109, 20)
        Me.Label9.TabIndex = 538
        Me.Label9.Text = "Mayo"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(110, 191)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(109, 20)
        Me.Label10.TabIndex = 539
        Me.Label10.Text = "Junio"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(235, 191)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(109, 20)
        Me.Label11.TabIndex = 540
        Me.Label11.Text = "Julio"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(363, 191)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(109, 20)
        Me.Label12.TabIndex = 541
        Me.Label12.Text = "Agosto"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(1, 255)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(109, 20)
        Me.Label13.TabIndex = 542
        Me.Label13.Text = "Setiembre"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(110, 255)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(109, 20)
        Me.Label14.TabIndex = 543
        Me.Label14.Text = "Octubre"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(235, 255)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(109, 20)
        Me.Label15.TabIndex = 544
        Me.Label15.Text = "Noviembre"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(363, 255)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(109, 20)
        Me.Label16.TabIndex = 545
        Me.Label16.Text = "Diciembre"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ComparatVenta
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(744, 322)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TxtMoneda11)
        Me.Controls.Add(Me.TxtMoneda10)
        Me.Controls.Add(Me.TxtMoneda9)
        Me.Controls.Add(Me.TxtMoneda8)
        Me.Controls.Add(Me.TxtMoneda7)
        Me.Controls.Add(Me.TxtMoneda6)
        Me.Controls.Add(Me.TxtMoneda5)
        Me.Controls.Add(Me.TxtMoneda4)
        Me.Controls.Add(Me.TxtMoneda3)
        Me.Controls.Add(Me.TxtMoneda2)
        Me.Controls.Add(Me.TxtMoneda1)
        Me.Controls.Add(Me.TxtMoneda32)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.BottomRightColor)
        Me.Controls.Add(Me.TopLeftColor)
        Me.Controls.Add(Me.cmdReporte)
        Me.Controls.Add(Me.cmdEliminar)
        Me.Controls.Add(Me.cmdCancelar)
        Me.Controls.Add(Me.cmdModificar)
        Me.Controls.Add(Me.cmdNuevo)
        Me.Controls.Add(Me.cmdGrabar)
        Me.Controls.Add(Me.cmdBuscar)
        Me.Controls.Add(Me.cmdUltimo)
        Me.Controls.Add(Me.cmdSiguiente)
        Me.Controls.Add(Me.cmdAnterior)
        Me.Controls.Add(Me.cmdPrimero)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "ComparatVenta"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Comparativo Ventas"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents cmdReporte As System.Windows.Forms.Button
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents cmdModificar As System.Windows.Forms.Button
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
    Friend WithEvents cmdUltimo As System.Windows.Forms.Button
    Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
    Friend WithEvents Tool1 As System.Windows.Forms.ToolTip
    Friend WithEvents cmdAnterior As System.Windows.Forms.Button
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
End Namespace
