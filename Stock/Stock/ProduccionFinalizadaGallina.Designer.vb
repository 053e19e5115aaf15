Namespace Stock
Partial Class ProduccionFinalizadaGallina
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

#Region " Código generado por el Diseñador de Windows Forms "

    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Puede modificarse en el Diseñador de Windows Forms.
    '|No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.Tool1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TxtMoneda18 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label24 = New System.Windows.Forms.Label
        Me.TxtMoneda17 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda16 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda15 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda14 = New TxtMoneda.TxtMoneda(Me.components)
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.TxtMoneda13 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label18 = New System.Windows.Forms.Label
        Me.TxtMoneda12 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label17 = New System.Windows.Forms.Label
        Me.TxtMoneda11 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label16 = New System.Windows.Forms.Label
        Me.WinPopup1 = New WinPopup.WinPopup
        Me.cmdEliminar = New System.Windows.Forms.Button
        Me.cmdSalir = New System.Windows.Forms.Button
        Me.dgProduccionActual = New System.Windows.Forms.DataGrid
        Me.TxtMoneda10 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda9 = New TxtMoneda.TxtMoneda(Me.components)
        Me.TxtMoneda8 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.TxtMoneda7 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label13 = New System.Windows.Forms.Label
        Me.TxtMoneda6 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label12 = New System.Windows.Forms.Label
        Me.TxtMoneda5 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label11 = New System.Windows.Forms.Label
        Me.TxtMoneda4 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label10 = New System.Windows.Forms.Label
        Me.TxtMoneda3 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label9 = New System.Windows.Forms.Label
        Me.TxtMoneda2 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label8 = New System.Windows.Forms.Label
        Me.TxtMoneda1 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label5 = New System.Windows.Forms.Label
        Me.TopLeftColor = New LaMarvin.Windows.Forms.ColorPicker
        Me.BottomRightColor = New LaMarvin.Windows.Forms.ColorPicker
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Fecha2 = New Fecha.Fecha
        Me.Label6 = New System.Windows.Forms.Label
        Me.Fecha1 = New Fecha.Fecha
        Me.LinkLabel3 = New System.Windows.Forms.LinkLabel
        Me.cmdReestablecerProduccion = New System.Windows.Forms.Button
        Me.Label26 = New System.Windows.Forms.Label
        Me.TxtMoneda19 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label27 = New System.Windows.Forms.Label
        Me.TxtMoneda20 = New TxtMoneda.TxtMoneda(Me.components)
        Me.Label25 = New System.Windows.Forms.Label
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.Label28 = New System.Windows.Forms.Label
        CType(Me.dgProduccionActual, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TxtMoneda18
        '
        Me.TxtMoneda18.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda18.Location = New System.Drawing.Point(680, 234)
        Me.TxtMoneda18.MaxLength = 10
        Me.TxtMoneda18.Name = "TxtMoneda18"
        Me.TxtMoneda18.ReadOnly = True
        Me.TxtMoneda18.Size = New System.Drawing.Size(100, 20)
        Me.TxtMoneda18.TabIndex = 21
        Me.TxtMoneda18.Text = "TxtMoneda18"
        Me.TxtMoneda18.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda18.TxtMonedaBase = "0"
        Me.TxtMoneda18.TxtMonedaDecimales = Nothing
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label24.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label24.Location = New System.Drawing.Point(528, 234)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(144, 20)
        Me.Label24.TabIndex = 658
        Me.Label24.Text = "Costo por Gastos"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtMoneda17
        '
        Me.TxtMoneda17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda17.Location = New System.Drawing.Point(680, 306)
        Me.TxtMoneda17.MaxLength = 10
        Me.TxtMoneda17.Name = "TxtMoneda17"
        Me.TxtMoneda17.ReadOnly = True
        Me.TxtMoneda17.Size = New System.Drawing.Size(100, 20)
        Me.TxtMoneda17.TabIndex = 25
        Me.TxtMoneda17.Text = "TxtMoneda17"
        Me.TxtMoneda17.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda17.TxtMonedaBase = "0"
        Me.TxtMoneda17.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda16
        '
        Me.TxtMoneda16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda16.Location = New System.Drawing.Point(680, 282)
        Me.TxtMoneda16.MaxLength = 10
        Me.TxtMoneda16.Name = "TxtMoneda16"
        Me.TxtMoneda16.ReadOnly = True
        Me.TxtMoneda16.Size = New System.Drawing.Size(100, 20)
        Me.TxtMoneda16.TabIndex = 23
        Me.TxtMoneda16.Text = "TxtMoneda16"
        Me.TxtMoneda16.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda16.TxtMonedaBase = "0"
        Me.TxtMoneda16.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda15
        '
        Me.TxtMoneda15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda15.Location = New System.Drawing.Point(680, 258)
        Me.TxtMoneda15.MaxLength = 10
        Me.TxtMoneda15.Name = "TxtMoneda15"
        Me.TxtMoneda15.ReadOnly = True
        Me.TxtMoneda15.Size = New System.Drawing.Size(100, 20)
        Me.TxtMoneda15.TabIndex = 22
        Me.TxtMoneda15.Text = "TxtMoneda15"
        Me.TxtMoneda15.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda15.TxtMonedaBase = "0"
        Me.TxtMoneda15.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda14
        '
        Me.TxtMoneda14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda14.Location = New System.Drawing.Point(680, 186)
        Me.TxtMoneda14.MaxLength = 10
        Me.TxtMoneda14.Name = "TxtMoneda14"
        Me.TxtMoneda14.ReadOnly = True
        Me.TxtMoneda14.Size = New System.Drawing.Size(100, 20)
        Me.TxtMoneda14.TabIndex = 20
        Me.TxtMoneda14.Text = "TxtMoneda14"
        Me.TxtMoneda14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda14.TxtMonedaBase = "0"
        Me.TxtMoneda14.TxtMonedaDecimales = Nothing
        '
        'GroupBox3
        '
        Me.GroupBox3.Location = New System.Drawing.Point(520, 178)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(2, 150)
        Me.GroupBox3.TabIndex = 657
        Me.GroupBox3.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(256, 178)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(2, 150)
        Me.GroupBox1.TabIndex = 656
        Me.GroupBox1.TabStop = False
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label23.Location = New System.Drawing.Point(528, 306)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(144, 20)
        Me.Label23.TabIndex = 655
        Me.Label23.Text = "Costo Total por Producción"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label22.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label22.Location = New System.Drawing.Point(528, 282)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(144, 20)
        Me.Label22.TabIndex = 654
        Me.Label22.Text = "Costo por Mortandad"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label21.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label21.Location = New System.Drawing.Point(528, 258)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(144, 20)
        Me.Label21.TabIndex = 653
        Me.Label21.Text = "Costo por Balanceados"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label20.Location = New System.Drawing.Point(528, 186)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(144, 20)
        Me.Label20.TabIndex = 652
        Me.Label20.Text = "Costo por Compra"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label19.Location = New System.Drawing.Point(16, 162)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(240, 20)
        Me.Label19.TabIndex = 651
        Me.Label19.Text = "Historial a partir de la Compra"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtMoneda13
        '
        Me.TxtMoneda13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda13.Location = New System.Drawing.Point(152, 282)
        Me.TxtMoneda13.MaxLength = 10
        Me.TxtMoneda13.Name = "TxtMoneda13"
        Me.TxtMoneda13.ReadOnly = True
        Me.TxtMoneda13.Size = New System.Drawing.Size(100, 20)
        Me.TxtMoneda13.TabIndex = 13
        Me.TxtMoneda13.Text = "TxtMoneda13"
        Me.TxtMoneda13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda13.TxtMonedaBase = "0"
        Me.TxtMoneda13.TxtMonedaDecimales = Nothing
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label18.Location = New System.Drawing.Point(16, 282)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(128, 20)
        Me.Label18.TabIndex = 650
        Me.Label18.Text = "Cantidad a Transferir"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtMoneda12
        '
        Me.TxtMoneda12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda12.Location = New System.Drawing.Point(416, 210)
        Me.TxtMoneda12.MaxLength = 10
        Me.TxtMoneda12.Name = "TxtMoneda12"
        Me.TxtMoneda12.ReadOnly = True
        Me.TxtMoneda12.Size = New System.Drawing.Size(100, 20)
        Me.TxtMoneda12.TabIndex = 16
        Me.TxtMoneda12.Text = "TxtMoneda12"
        Me.TxtMoneda12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda12.TxtMonedaBase = "0"
        Me.TxtMoneda12.TxtMonedaDecimales = Nothing
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label17.Location = New System.Drawing.Point(264, 210)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(144, 20)
        Me.Label17.TabIndex = 649
        Me.Label17.Text = "Variación de Costo"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtMoneda11
        '
        Me.TxtMoneda11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda11.Location = New System.Drawing.Point(416, 186)
        Me.TxtMoneda11.MaxLength = 10
        Me.TxtMoneda11.Name = "TxtMoneda11"
        Me.TxtMoneda11.ReadOnly = True
        Me.TxtMoneda11.Size = New System.Drawing.Size(100, 20)
        Me.TxtMoneda11.TabIndex = 15
        Me.TxtMoneda11.Text = "TxtMoneda11"
        Me.TxtMoneda11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda11.TxtMonedaBase = "0"
        Me.TxtMoneda11.TxtMonedaDecimales = Nothing
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label16.Location = New System.Drawing.Point(264, 186)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(144, 20)
        Me.Label16.TabIndex = 648
        Me.Label16.Text = "Costo Inicial"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'WinPopup1
        '
        Me.WinPopup1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WinPopup1.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.WinPopup1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.WinPopup1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.WinPopup1.Location = New System.Drawing.Point(776, 632)
        Me.WinPopup1.Name = "WinPopup1"
        Me.WinPopup1.Size = New System.Drawing.Size(230, 100)
        Me.WinPopup1.TabIndex = 647
        Me.WinPopup1.Visible = False
        Me.WinPopup1.WinPopupAutoHide = False
        Me.WinPopup1.WinPopupAutoShow = False
        Me.WinPopup1.WinPopupGosth = False
        Me.WinPopup1.WinPopupGosthSpeed = 25
        '
        'cmdEliminar
        '
        Me.cmdEliminar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdEliminar.BackColor = System.Drawing.Color.Transparent
        Me.cmdEliminar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdEliminar.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdEliminar.Image = My.Resources.Resources.gnome_edit_delete
        Me.cmdEliminar.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdEliminar.Location = New System.Drawing.Point(811, 16)
        Me.cmdEliminar.Name = "cmdEliminar"
        Me.cmdEliminar.Size = New System.Drawing.Size(197, 32)
        Me.cmdEliminar.TabIndex = 0
        Me.cmdEliminar.Text = "&Eliminar Producción"
        Me.cmdEliminar.UseVisualStyleBackColor = False
        '
        'cmdSalir
        '
        Me.cmdSalir.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSalir.BackColor = System.Drawing.Color.Transparent
        Me.cmdSalir.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdSalir.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdSalir.Image = My.Resources.Resources.close__1_
        Me.cmdSalir.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdSalir.Location = New System.Drawing.Point(811, 78)
        Me.cmdSalir.Name = "cmdSalir"
        Me.cmdSalir.Size = New System.Drawing.Size(197, 32)
        Me.cmdSalir.TabIndex = 2
        Me.cmdSalir.Text = "&Salir"
        Me.cmdSalir.UseVisualStyleBackColor = False
        '
        'dgProduccionActual
        '
        Me.dgProduccionActual.AllowNavigation = False
        Me.dgProduccionActual.AllowSorting = False
        Me.dgProduccionActual.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgProduccionActual.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgProduccionActual.CaptionText = "Detalle de Movimientos"
        Me.dgProduccionActual.DataMember = ""
        Me.dgProduccionActual.FlatMode = True
        Me.dgProduccionActual.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgProduccionActual.Location = New System.Drawing.Point(0, 332)
        Me.dgProduccionActual.Name = "dgProduccionActual"
        Me.dgProduccionActual.Size = New System.Drawing.Size(1018, 412)
        Me.dgProduccionActual.TabIndex = 3
        Me.dgProduccionActual.TabStop = False
        '
        'TxtMoneda10
        '
        Me.TxtMoneda10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda10.Location = New System.Drawing.Point(8, 360)
        Me.TxtMoneda10.MaxLength = 10
        Me.TxtMoneda10.Name = "TxtMoneda10"
        Me.TxtMoneda10.ReadOnly = True
        Me.TxtMoneda10.Size = New System.Drawing.Size(100, 20)
        Me.TxtMoneda10.TabIndex = 646
        Me.TxtMoneda10.Text = "TxtMoneda10"
        Me.TxtMoneda10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda10.TxtMonedaBase = "0"
        Me.TxtMoneda10.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda9
        '
        Me.TxtMoneda9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda9.Location = New System.Drawing.Point(8, 362)
        Me.TxtMoneda9.MaxLength = 10
        Me.TxtMoneda9.Name = "TxtMoneda9"
        Me.TxtMoneda9.ReadOnly = True
        Me.TxtMoneda9.Size = New System.Drawing.Size(100, 20)
        Me.TxtMoneda9.TabIndex = 645
        Me.TxtMoneda9.Text = "TxtMoneda9"
        Me.TxtMoneda9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda9.TxtMonedaBase = "0"
        Me.TxtMoneda9.TxtMonedaDecimales = Nothing
        '
        'TxtMoneda8
        '
        Me.TxtMoneda8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda8.Location = New System.Drawing.Point(8, 338)
        Me.TxtMoneda8.MaxLength = 10
        Me.TxtMoneda8.Name = "TxtMoneda8"
        Me.TxtMoneda8.ReadOnly = True
        Me.TxtMoneda8.Size = New System.Drawing.Size(100, 20)
        Me.TxtMoneda8.TabIndex = 644
        Me.TxtMoneda8.Text = "TxtMoneda8"
        Me.TxtMoneda8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda8.TxtMonedaBase = "0"
        Me.TxtMoneda8.TxtMonedaDecimales = Nothing
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label15.Location = New System.Drawing.Point(416, 162)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(256, 20)
        Me.Label15.TabIndex = 643
        Me.Label15.Text = "Label15"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label14.Location = New System.Drawing.Point(264, 162)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(144, 20)
        Me.Label14.TabIndex = 642
        Me.Label14.Text = "Moneda"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtMoneda7
        '
        Me.TxtMoneda7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda7.Location = New System.Drawing.Point(416, 306)
        Me.TxtMoneda7.MaxLength = 10
        Me.TxtMoneda7.Name = "TxtMoneda7"
        Me.TxtMoneda7.ReadOnly = True
        Me.TxtMoneda7.Size = New System.Drawing.Size(100, 20)
        Me.TxtMoneda7.TabIndex = 19
        Me.TxtMoneda7.Text = "TxtMoneda7"
        Me.TxtMoneda7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda7.TxtMonedaBase = "0"
        Me.TxtMoneda7.TxtMonedaDecimales = Nothing
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label13.Location = New System.Drawing.Point(264, 306)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(144, 20)
        Me.Label13.TabIndex = 641
        Me.Label13.Text = "Costo Total en Producción"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtMoneda6
        '
        Me.TxtMoneda6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda6.Location = New System.Drawing.Point(416, 234)
        Me.TxtMoneda6.MaxLength = 10
        Me.TxtMoneda6.Name = "TxtMoneda6"
        Me.TxtMoneda6.ReadOnly = True
        Me.TxtMoneda6.Size = New System.Drawing.Size(100, 20)
        Me.TxtMoneda6.TabIndex = 17
        Me.TxtMoneda6.Text = "TxtMoneda6"
        Me.TxtMoneda6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda6.TxtMonedaBase = "0"
        Me.TxtMoneda6.TxtMonedaDecimales = Nothing
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label12.Location = New System.Drawing.Point(264, 234)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(144, 20)
        Me.Label12.TabIndex = 640
        Me.Label12.Text = "Costo en Producción"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtMoneda5
        '
        Me.TxtMoneda5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda5.Location = New System.Drawing.Point(152, 16)
        Me.TxtMoneda5.MaxLength = 10
        Me.TxtMoneda5.Name = "TxtMoneda5"
        Me.TxtMoneda5.ReadOnly = True
        Me.TxtMoneda5.Size = New System.Drawing.Size(100, 20)
        Me.TxtMoneda5.TabIndex = 5
        Me.TxtMoneda5.Text = "TxtMoneda5"
        Me.TxtMoneda5.TxtMonedaBase = "0"
        Me.TxtMoneda5.TxtMonedaDecimales = Nothing
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label11.Location = New System.Drawing.Point(16, 16)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(128, 20)
        Me.Label11.TabIndex = 639
        Me.Label11.Text = "Producción Nº"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtMoneda4
        '
        Me.TxtMoneda4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda4.Location = New System.Drawing.Point(152, 306)
        Me.TxtMoneda4.MaxLength = 10
        Me.TxtMoneda4.Name = "TxtMoneda4"
        Me.TxtMoneda4.ReadOnly = True
        Me.TxtMoneda4.Size = New System.Drawing.Size(100, 20)
        Me.TxtMoneda4.TabIndex = 14
        Me.TxtMoneda4.Text = "TxtMoneda4"
        Me.TxtMoneda4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda4.TxtMonedaBase = "0"
        Me.TxtMoneda4.TxtMonedaDecimales = Nothing
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label10.Location = New System.Drawing.Point(16, 306)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(128, 20)
        Me.Label10.TabIndex = 638
        Me.Label10.Text = "Cantidad en Producción"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtMoneda3
        '
        Me.TxtMoneda3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda3.Location = New System.Drawing.Point(152, 258)
        Me.TxtMoneda3.MaxLength = 10
        Me.TxtMoneda3.Name = "TxtMoneda3"
        Me.TxtMoneda3.ReadOnly = True
        Me.TxtMoneda3.Size = New System.Drawing.Size(100, 20)
        Me.TxtMoneda3.TabIndex = 12
        Me.TxtMoneda3.Text = "TxtMoneda3"
        Me.TxtMoneda3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda3.TxtMonedaBase = "0"
        Me.TxtMoneda3.TxtMonedaDecimales = Nothing
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label9.Location = New System.Drawing.Point(16, 258)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(128, 20)
        Me.Label9.TabIndex = 637
        Me.Label9.Text = "Cantidad Transferida"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtMoneda2
        '
        Me.TxtMoneda2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda2.Location = New System.Drawing.Point(152, 234)
        Me.TxtMoneda2.MaxLength = 10
        Me.TxtMoneda2.Name = "TxtMoneda2"
        Me.TxtMoneda2.ReadOnly = True
        Me.TxtMoneda2.Size = New System.Drawing.Size(100, 20)
        Me.TxtMoneda2.TabIndex = 11
        Me.TxtMoneda2.Text = "TxtMoneda2"
        Me.TxtMoneda2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda2.TxtMonedaBase = "0"
        Me.TxtMoneda2.TxtMonedaDecimales = Nothing
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label8.Location = New System.Drawing.Point(16, 234)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(128, 20)
        Me.Label8.TabIndex = 636
        Me.Label8.Text = "Cantidad Muerta"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtMoneda1
        '
        Me.TxtMoneda1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda1.Location = New System.Drawing.Point(152, 186)
        Me.TxtMoneda1.MaxLength = 10
        Me.TxtMoneda1.Name = "TxtMoneda1"
        Me.TxtMoneda1.ReadOnly = True
        Me.TxtMoneda1.Size = New System.Drawing.Size(100, 20)
        Me.TxtMoneda1.TabIndex = 10
        Me.TxtMoneda1.Text = "TxtMoneda1"
        Me.TxtMoneda1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda1.TxtMonedaBase = "0"
        Me.TxtMoneda1.TxtMonedaDecimales = Nothing
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label5.Location = New System.Drawing.Point(16, 114)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(128, 20)
        Me.Label5.TabIndex = 633
        Me.Label5.Text = "Inicio de Producción"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TopLeftColor
        '
        Me.TopLeftColor.Color = System.Drawing.SystemColors.Control
        Me.TopLeftColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.TopLeftColor.ForeColor = System.Drawing.Color.Cyan
        Me.TopLeftColor.Location = New System.Drawing.Point(0, 0)
        Me.TopLeftColor.Name = "TopLeftColor"
        Me.TopLeftColor.Size = New System.Drawing.Size(12, 12)
        Me.TopLeftColor.TabIndex = 4
        Me.TopLeftColor.Text = "ColorPicker1"
        Me.TopLeftColor.TextDisplayed = False
        '
        'BottomRightColor
        '
        Me.BottomRightColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BottomRightColor.Color = System.Drawing.SystemColors.Control
        Me.BottomRightColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.BottomRightColor.ForeColor = System.Drawing.Color.Cyan
        Me.BottomRightColor.Location = New System.Drawing.Point(1008, 736)
        Me.BottomRightColor.Name = "BottomRightColor"
        Me.BottomRightColor.Size = New System.Drawing.Size(12, 12)
        Me.BottomRightColor.TabIndex = 3
        Me.BottomRightColor.Text = "ColorPicker1"
        Me.BottomRightColor.TextDisplayed = False
        '
        'TextBox2
        '
        Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox2.Location = New System.Drawing.Point(152, 90)
        Me.TextBox2.MaxLength = 25
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ReadOnly = True
        Me.TextBox2.Size = New System.Drawing.Size(131, 20)
        Me.TextBox2.TabIndex = 7
        Me.TextBox2.Text = "TEXTBOX2"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label3.Location = New System.Drawing.Point(16, 90)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(128, 20)
        Me.Label3.TabIndex = 631
        Me.Label3.Text = "Producto"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label1.Location = New System.Drawing.Point(16, 66)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(128, 20)
        Me.Label1.TabIndex = 630
        Me.Label1.Text = "Sucursal"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox1
        '
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox1.Location = New System.Drawing.Point(152, 66)
        Me.TextBox1.MaxLength = 10
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(131, 20)
        Me.TextBox1.TabIndex = 6
        Me.TextBox1.Text = "TEXTBOX1"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(288, 90)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(544, 20)
        Me.Label4.TabIndex = 632
        Me.Label4.Text = "Label4"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(288, 66)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(544, 20)
        Me.Label2.TabIndex = 629
        Me.Label2.Text = "Label2"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label7.Location = New System.Drawing.Point(16, 186)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(128, 20)
        Me.Label7.TabIndex = 635
        Me.Label7.Text = "Cantidad Comprada"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Fecha2
        '
        Me.Fecha2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Fecha2.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.Fecha2.Location = New System.Drawing.Point(152, 138)
        Me.Fecha2.MaxLength = 10
        Me.Fecha2.Name = "Fecha2"
        Me.Fecha2.ReadOnly = True
        Me.Fecha2.Size = New System.Drawing.Size(100, 20)
        Me.Fecha2.TabIndex = 9
        Me.Fecha2.Text = "Fecha2"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label6.Location = New System.Drawing.Point(16, 138)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(128, 20)
        Me.Label6.TabIndex = 634
        Me.Label6.Text = "Fin de Producción"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Fecha1
        '
        Me.Fecha1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Fecha1.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.Fecha1.Location = New System.Drawing.Point(152, 114)
        Me.Fecha1.MaxLength = 10
        Me.Fecha1.Name = "Fecha1"
        Me.Fecha1.ReadOnly = True
        Me.Fecha1.Size = New System.Drawing.Size(100, 20)
        Me.Fecha1.TabIndex = 8
        Me.Fecha1.Text = "Fecha1"
        '
        'LinkLabel3
        '
        Me.LinkLabel3.ActiveLinkColor = System.Drawing.Color.Blue
        Me.LinkLabel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LinkLabel3.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel3.Location = New System.Drawing.Point(448, 306)
        Me.LinkLabel3.Name = "LinkLabel3"
        Me.LinkLabel3.Size = New System.Drawing.Size(560, 23)
        Me.LinkLabel3.TabIndex = 24
        Me.LinkLabel3.TabStop = True
        Me.LinkLabel3.Text = "LinkLabel3"
        Me.LinkLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdReestablecerProduccion
        '
        Me.cmdReestablecerProduccion.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdReestablecerProduccion.BackColor = System.Drawing.Color.Transparent
        Me.cmdReestablecerProduccion.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdReestablecerProduccion.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdReestablecerProduccion.Image = My.Resources.Resources.refresh
        Me.cmdReestablecerProduccion.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdReestablecerProduccion.Location = New System.Drawing.Point(811, 47)
        Me.cmdReestablecerProduccion.Name = "cmdReestablecerProduccion"
        Me.cmdReestablecerProduccion.Size = New System.Drawing.Size(197, 32)
        Me.cmdReestablecerProduccion.TabIndex = 1
        Me.cmdReestablecerProduccion.Text = "&Reestablecer Producción"
        Me.cmdReestablecerProduccion.UseVisualStyleBackColor = False
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label26.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label26.Location = New System.Drawing.Point(16, 210)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(128, 20)
        Me.Label26.TabIndex = 659
        Me.Label26.Text = "Cantidad Devuelta"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtMoneda19
        '
        Me.TxtMoneda19.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda19.Location = New System.Drawing.Point(152, 210)
        Me.TxtMoneda19.MaxLength = 10
        Me.TxtMoneda19.Name = "TxtMoneda19"
        Me.TxtMoneda19.ReadOnly = True
        Me.TxtMoneda19.Size = New System.Drawing.Size(100, 20)
        Me.TxtMoneda19.TabIndex = 660
        Me.TxtMoneda19.Text = "TxtMoneda19"
        Me.TxtMoneda19.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda19.TxtMonedaBase = "0"
        Me.TxtMoneda19.TxtMonedaDecimales = Nothing
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label27.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label27.Location = New System.Drawing.Point(528, 210)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(144, 20)
        Me.Label27.TabIndex = 661
        Me.Label27.Text = "Costo por Devolución"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtMoneda20
        '
        Me.TxtMoneda20.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMoneda20.Location = New System.Drawing.Point(680, 210)
        Me.TxtMoneda20.MaxLength = 10
        Me.TxtMoneda20.Name = "TxtMoneda20"
        Me.TxtMoneda20.ReadOnly = True
        Me.TxtMoneda20.Size = New System.Drawing.Size(100, 20)
        Me.TxtMoneda20.TabIndex = 662
        Me.TxtMoneda20.Text = "TxtMoneda20"
        Me.TxtMoneda20.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMoneda20.TxtMonedaBase = "0"
        Me.TxtMoneda20.TxtMonedaDecimales = Nothing
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label25.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label25.Location = New System.Drawing.Point(16, 41)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(128, 20)
        Me.Label25.TabIndex = 665
        Me.Label25.Text = "Lote"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox3
        '
        Me.TextBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox3.Location = New System.Drawing.Point(152, 41)
        Me.TextBox3.MaxLength = 10
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.ReadOnly = True
        Me.TextBox3.Size = New System.Drawing.Size(68, 20)
        Me.TextBox3.TabIndex = 663
        Me.TextBox3.Text = "TEXTBOX3"
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Location = New System.Drawing.Point(225, 41)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(544, 20)
        Me.Label28.TabIndex = 664
        Me.Label28.Text = "Label28"
        '
        'ProduccionFinalizadaGallina
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(1018, 744)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.TxtMoneda20)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.TxtMoneda19)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.dgProduccionActual)
        Me.Controls.Add(Me.cmdReestablecerProduccion)
        Me.Controls.Add(Me.TxtMoneda18)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.TxtMoneda17)
        Me.Controls.Add(Me.TxtMoneda16)
        Me.Controls.Add(Me.TxtMoneda15)
        Me.Controls.Add(Me.TxtMoneda14)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.TxtMoneda13)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.TxtMoneda12)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.TxtMoneda11)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.cmdEliminar)
        Me.Controls.Add(Me.cmdSalir)
        Me.Controls.Add(Me.TxtMoneda10)
        Me.Controls.Add(Me.TxtMoneda9)
        Me.Controls.Add(Me.TxtMoneda8)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.TxtMoneda7)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.TxtMoneda6)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.TxtMoneda5)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.TxtMoneda4)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.TxtMoneda3)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.TxtMoneda2)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.TxtMoneda1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TopLeftColor)
        Me.Controls.Add(Me.BottomRightColor)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Fecha2)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Fecha1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.LinkLabel3)
        Me.Controls.Add(Me.WinPopup1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.Name = "ProduccionFinalizadaGallina"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Producción finalizada de Gallos y Gallinas"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.dgProduccionActual, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

    Friend WithEvents Tool1 As System.Windows.Forms.ToolTip
    Friend WithEvents TxtMoneda18 As TxtMoneda.TxtMoneda
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda17 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda16 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda15 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda14 As TxtMoneda.TxtMoneda
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda13 As TxtMoneda.TxtMoneda
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda12 As TxtMoneda.TxtMoneda
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda11 As TxtMoneda.TxtMoneda
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdSalir As System.Windows.Forms.Button
    Friend WithEvents dgProduccionActual As System.Windows.Forms.DataGrid
    Friend WithEvents TxtMoneda10 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda9 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda8 As TxtMoneda.TxtMoneda
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda7 As TxtMoneda.TxtMoneda
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda6 As TxtMoneda.TxtMoneda
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda5 As TxtMoneda.TxtMoneda
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Fecha2 As Fecha.Fecha
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents LinkLabel3 As System.Windows.Forms.LinkLabel
    Friend WithEvents cmdReestablecerProduccion As System.Windows.Forms.Button
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda19 As TxtMoneda.TxtMoneda
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents TxtMoneda20 As TxtMoneda.TxtMoneda
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
End Class
End Namespace
