Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RangoPagoIVA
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
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents cmdMostrar As System.Windows.Forms.Button
    Friend WithEvents cmdLimpiar As System.Windows.Forms.Button
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Tool1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents lblHastaSucursal As System.Windows.Forms.Label
    Friend WithEvents lblDesdeSucursal As System.Windows.Forms.Label
    Friend WithEvents FechaHasta As Fecha.Fecha
    Friend WithEvents FechaDesde As Fecha.Fecha
    Friend WithEvents txtHastaSucursal As System.Windows.Forms.TextBox
    Friend WithEvents txtDesdeSucursal As System.Windows.Forms.TextBox

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TopLeftColor = New LaMarvin.Windows.Forms.ColorPicker()
        Me.BottomRightColor = New LaMarvin.Windows.Forms.ColorPicker()
        Me.cmdMostrar = New System.Windows.Forms.Button()
        Me.cmdLimpiar = New System.Windows.Forms.Button()
        Me.lblHastaSucursal = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.lblDesdeSucursal = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtHastaSucursal = New System.Windows.Forms.TextBox()
        Me.txtDesdeSucursal = New System.Windows.Forms.TextBox()
        Me.Tool1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.FechaHasta = New Fecha.Fecha()
        Me.FechaDesde = New Fecha.Fecha()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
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
        'BottomRightColor
        '
        Me.BottomRightColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BottomRightColor.Color = System.Drawing.SystemColors.Control
        Me.BottomRightColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.BottomRightColor.ForeColor = System.Drawing.Color.Cyan
        Me.BottomRightColor.Location = New System.Drawing.Point(734, 199)
        Me.BottomRightColor.Name = "BottomRightColor"
        Me.BottomRightColor.Size = New System.Drawing.Size(12, 12)
        Me.BottomRightColor.TabIndex = 2
        Me.BottomRightColor.Text = "ColorPicker2"
        Me.BottomRightColor.TextDisplayed = False
        '
        'cmdMostrar
        '
        Me.cmdMostrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdMostrar.BackColor = System.Drawing.Color.Transparent
        Me.cmdMostrar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdMostrar.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdMostrar.Location = New System.Drawing.Point(632, 16)
        Me.cmdMostrar.Name = "cmdMostrar"
        Me.cmdMostrar.Size = New System.Drawing.Size(96, 23)
        Me.cmdMostrar.TabIndex = 0
        Me.cmdMostrar.Text = "&Mostrar"
        '
        'cmdLimpiar
        '
        Me.cmdLimpiar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdLimpiar.BackColor = System.Drawing.Color.Transparent
        Me.cmdLimpiar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdLimpiar.ForeColor = System.Drawing.Color.SteelBlue
        Me.cmdLimpiar.Location = New System.Drawing.Point(632, 40)
        Me.cmdLimpiar.Name = "cmdLimpiar"
        Me.cmdLimpiar.Size = New System.Drawing.Size(96, 23)
        Me.cmdLimpiar.TabIndex = 1
        Me.cmdLimpiar.Text = "&Limpiar"
        '
        'lblHastaSucursal
        '
        Me.lblHastaSucursal.BackColor = System.Drawing.Color.Transparent
        Me.lblHastaSucursal.Location = New System.Drawing.Point(240, 40)
        Me.lblHastaSucursal.Name = "lblHastaSucursal"
        Me.lblHastaSucursal.Size = New System.Drawing.Size(456, 20)
        Me.lblHastaSucursal.TabIndex = 137
        Me.lblHastaSucursal.Text = "lblHastaSucursal"
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label19.Location = New System.Drawing.Point(-16, 40)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(160, 20)
        Me.Label19.TabIndex = 136
        Me.Label19.Text = "Hasta Sucursal"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDesdeSucursal
        '
        Me.lblDesdeSucursal.BackColor = System.Drawing.Color.Transparent
        Me.lblDesdeSucursal.Location = New System.Drawing.Point(240, 16)
        Me.lblDesdeSucursal.Name = "lblDesdeSucursal"
        Me.lblDesdeSucursal.Size = New System.Drawing.Size(456, 20)
        Me.lblDesdeSucursal.TabIndex = 135
        Me.lblDesdeSucursal.Text = "lblDesdeSucursal"
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label17.Location = New System.Drawing.Point(-16, 16)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(160, 20)
        Me.Label17.TabIndex = 134
        Me.Label17.Text = "Desde Sucrusal"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtHastaSucursal
        '
        Me.txtHastaSucursal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtHastaSucursal.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtHastaSucursal.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtHastaSucursal.Location = New System.Drawing.Point(152, 40)
        Me.txtHastaSucursal.MaxLength = 10
        Me.txtHastaSucursal.Name = "txtHastaSucursal"
        Me.txtHastaSucursal.Size = New System.Drawing.Size(70, 20)
        Me.txtHastaSucursal.TabIndex = 5
        Me.txtHastaSucursal.Text = "TXTHASTASUCURSAL"
        '
        'txtDesdeSucursal
        '
        Me.txtDesdeSucursal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDesdeSucursal.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtDesdeSucursal.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDesdeSucursal.Location = New System.Drawing.Point(152, 16)
        Me.txtDesdeSucursal.MaxLength = 10
        Me.txtDesdeSucursal.Name = "txtDesdeSucursal"
        Me.txtDesdeSucursal.Size = New System.Drawing.Size(70, 20)
        Me.txtDesdeSucursal.TabIndex = 4
        Me.txtDesdeSucursal.Text = "TXTDESDESUCURSAL"
        '
        'FechaHasta
        '
        Me.FechaHasta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FechaHasta.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.FechaHasta.Location = New System.Drawing.Point(152, 88)
        Me.FechaHasta.MaxLength = 10
        Me.FechaHasta.Name = "FechaHasta"
        Me.FechaHasta.Size = New System.Drawing.Size(104, 20)
        Me.FechaHasta.TabIndex = 15
        Me.FechaHasta.Text = "FechaHasta"
        '
        'FechaDesde
        '
        Me.FechaDesde.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FechaDesde.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.FechaDesde.Location = New System.Drawing.Point(152, 64)
        Me.FechaDesde.MaxLength = 10
        Me.FechaDesde.Name = "FechaDesde"
        Me.FechaDesde.Size = New System.Drawing.Size(104, 20)
        Me.FechaDesde.TabIndex = 14
        Me.FechaDesde.Text = "FechaDesde"
        '
        'Label43
        '
        Me.Label43.BackColor = System.Drawing.Color.Transparent
        Me.Label43.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label43.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label43.Location = New System.Drawing.Point(16, 88)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(128, 20)
        Me.Label43.TabIndex = 146
        Me.Label43.Text = "Hasta Fecha"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label41
        '
        Me.Label41.BackColor = System.Drawing.Color.Transparent
        Me.Label41.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label41.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label41.Location = New System.Drawing.Point(8, 64)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(136, 20)
        Me.Label41.TabIndex = 145
        Me.Label41.Text = "Desde Fecha"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'RangoPagoIVA
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(744, 209)
        Me.Controls.Add(Me.FechaHasta)
        Me.Controls.Add(Me.FechaDesde)
        Me.Controls.Add(Me.txtHastaSucursal)
        Me.Controls.Add(Me.txtDesdeSucursal)
        Me.Controls.Add(Me.Label43)
        Me.Controls.Add(Me.Label41)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.cmdMostrar)
        Me.Controls.Add(Me.cmdLimpiar)
        Me.Controls.Add(Me.BottomRightColor)
        Me.Controls.Add(Me.TopLeftColor)
        Me.Controls.Add(Me.lblHastaSucursal)
        Me.Controls.Add(Me.lblDesdeSucursal)
        Me.KeyPreview = True
        Me.Name = "RangoPagoIVA"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Existencia de Productos por Sucursal"
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
