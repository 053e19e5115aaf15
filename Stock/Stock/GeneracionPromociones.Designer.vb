Namespace Stock
Partial Class GeneracionPromociones
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents fecha_inicio_renovar As Fecha.Fecha
    Friend WithEvents fecha_fin_renovar As Fecha.Fecha
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents cmdGenerar As System.Windows.Forms.Button
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btnInactivar As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnRenovar As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cb_desactivar As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_info1 As System.Windows.Forms.Label
    Friend WithEvents fecha_inicio_inactivar As Fecha.Fecha
    Friend WithEvents fecha_inicio_vigencia As Fecha.Fecha
    Friend WithEvents fecha_fin_inactivar As Fecha.Fecha
    Friend WithEvents lbl_info2 As System.Windows.Forms.Label
    Friend WithEvents fecha_fin_vigencia As Fecha.Fecha
    Friend WithEvents Label1 As System.Windows.Forms.Label

    ' NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    ' Se puede modificar usando el Diseñador de Windows Forms.  
    ' No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.cmdGenerar = New System.Windows.Forms.Button()
        Me.TopLeftColor = New LaMarvin.Windows.Forms.ColorPicker()
        Me.BottomRightColor = New LaMarvin.Windows.Forms.ColorPicker()
        Me.fecha_inicio_renovar = New Fecha.Fecha()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnRenovar = New System.Windows.Forms.Button()
        Me.lbl_info1 = New System.Windows.Forms.Label()
        Me.fecha_fin_renovar = New Fecha.Fecha()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.fecha_fin_vigencia = New Fecha.Fecha()
        Me.fecha_inicio_vigencia = New Fecha.Fecha()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.btnInactivar = New System.Windows.Forms.Button()
        Me.lbl_info2 = New System.Windows.Forms.Label()
        Me.fecha_fin_inactivar = New Fecha.Fecha()
        Me.fecha_inicio_inactivar = New Fecha.Fecha()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cb_desactivar = New System.Windows.Forms.CheckBox()
        Me.WinPopup1 = New WinPopup.WinPopup()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdGenerar
        '
        Me.cmdGenerar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdGenerar.BackColor = System.Drawing.Color.Transparent
        Me.cmdGenerar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdGenerar.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdGenerar.ForeColor = System.Drawing.Color.Red
        Me.cmdGenerar.Location = New System.Drawing.Point(18, 504)
        Me.cmdGenerar.Name = "cmdGenerar"
        Me.cmdGenerar.Size = New System.Drawing.Size(566, 40)
        Me.cmdGenerar.TabIndex = 2
        Me.cmdGenerar.Text = "Procesar"
        '
        'TopLeftColor
        '
        Me.TopLeftColor.Color = System.Drawing.SystemColors.Control
        Me.TopLeftColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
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
        Me.BottomRightColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.BottomRightColor.Location = New System.Drawing.Point(591, 544)
        Me.BottomRightColor.Name = "BottomRightColor"
        Me.BottomRightColor.Size = New System.Drawing.Size(12, 12)
        Me.BottomRightColor.TabIndex = 3
        Me.BottomRightColor.Text = "ColorPicker1"
        Me.BottomRightColor.TextDisplayed = False
        '
        'fecha_inicio_renovar
        '
        Me.fecha_inicio_renovar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.fecha_inicio_renovar.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.fecha_inicio_renovar.Location = New System.Drawing.Point(160, 32)
        Me.fecha_inicio_renovar.MaxLength = 10
        Me.fecha_inicio_renovar.Name = "fecha_inicio_renovar"
        Me.fecha_inicio_renovar.TabIndex = 15
        Me.fecha_inicio_renovar.Text = "fecha_inicio_renovar"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnRenovar)
        Me.GroupBox1.Controls.Add(Me.lbl_info1)
        Me.GroupBox1.Controls.Add(Me.fecha_fin_renovar)
        Me.GroupBox1.Controls.Add(Me.fecha_inicio_renovar)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 312)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(568, 160)
        Me.GroupBox1.TabIndex = 16
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Rango de Promociones Actuales"
        '
        'btnRenovar
        '
        Me.btnRenovar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRenovar.Location = New System.Drawing.Point(352, 88)
        Me.btnRenovar.Name = "btnRenovar"
        Me.btnRenovar.Size = New System.Drawing.Size(176, 32)
        Me.btnRenovar.TabIndex = 18
        Me.btnRenovar.Text = "Ver Promociones"
        '
        'lbl_info1
        '
        Me.lbl_info1.BackColor = System.Drawing.Color.Transparent
        Me.lbl_info1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_info1.Location = New System.Drawing.Point(32, 96)
        Me.lbl_info1.Name = "lbl_info1"
        Me.lbl_info1.Size = New System.Drawing.Size(296, 23)
        Me.lbl_info1.TabIndex = 17
        Me.lbl_info1.Text = "lbl_info1"
        '
        'fecha_fin_renovar
        '
        Me.fecha_fin_renovar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.fecha_fin_renovar.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.fecha_fin_renovar.Location = New System.Drawing.Point(160, 56)
        Me.fecha_fin_renovar.MaxLength = 10
        Me.fecha_fin_renovar.Name = "fecha_fin_renovar"
        Me.fecha_fin_renovar.TabIndex = 16
        Me.fecha_fin_renovar.Text = "fecha_fin_renovar"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(32, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 24
        Me.Label3.Text = "Fecha de Fin"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(32, 32)
        Me.Label4.Name = "Label4"
        Me.Label4.TabIndex = 23
        Me.Label4.Text = "Fecha de Inicio"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.fecha_fin_vigencia)
        Me.GroupBox2.Controls.Add(Me.fecha_inicio_vigencia)
        Me.GroupBox2.Location = New System.Drawing.Point(16, 24)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(568, 96)
        Me.GroupBox2.TabIndex = 17
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Rango de Vigencia de Nuevas Promociones"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(24, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 22
        Me.Label2.Text = "Fecha de Fin"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(24, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 21
        Me.Label1.Text = "Fecha de Inicio"
        '
        'fecha_fin_vigencia
        '
        Me.fecha_fin_vigencia.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.fecha_fin_vigencia.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.fecha_fin_vigencia.Location = New System.Drawing.Point(160, 56)
        Me.fecha_fin_vigencia.MaxLength = 10
        Me.fecha_fin_vigencia.Name = "fecha_fin_vigencia"
        Me.fecha_fin_vigencia.TabIndex = 20
        Me.fecha_fin_vigencia.Text = "fecha_fin_vigencia"
        '
        'fecha_inicio_vigencia
        '
        Me.fecha_inicio_vigencia.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.fecha_inicio_vigencia.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.fecha_inicio_vigencia.Location = New System.Drawing.Point(160, 32)
        Me.fecha_inicio_vigencia.MaxLength = 10
        Me.fecha_inicio_vigencia.Name = "fecha_inicio_vigencia"
        Me.fecha_inicio_vigencia.TabIndex = 19
        Me.fecha_inicio_vigencia.Text = "fecha_inicio_vigencia"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnInactivar)
        Me.GroupBox3.Controls.Add(Me.lbl_info2)
        Me.GroupBox3.Controls.Add(Me.fecha_fin_inactivar)
        Me.GroupBox3.Controls.Add(Me.fecha_inicio_inactivar)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.cb_desactivar)
        Me.GroupBox3.Location = New System.Drawing.Point(16, 136)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(568, 168)
        Me.GroupBox3.TabIndex = 26
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Rango de Promociones a Inactivar"
        '
        'btnInactivar
        '
        Me.btnInactivar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnInactivar.Location = New System.Drawing.Point(352, 120)
        Me.btnInactivar.Name = "btnInactivar"
        Me.btnInactivar.Size = New System.Drawing.Size(176, 32)
        Me.btnInactivar.TabIndex = 18
        Me.btnInactivar.Text = "Ver Promociones"
        '
        'lbl_info2
        '
        Me.lbl_info2.BackColor = System.Drawing.Color.Transparent
        Me.lbl_info2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_info2.Location = New System.Drawing.Point(32, 128)
        Me.lbl_info2.Name = "lbl_info2"
        Me.lbl_info2.Size = New System.Drawing.Size(296, 23)
        Me.lbl_info2.TabIndex = 17
        Me.lbl_info2.Text = "lbl_info2"
        '
        'fecha_fin_inactivar
        '
        Me.fecha_fin_inactivar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.fecha_fin_inactivar.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.fecha_fin_inactivar.Location = New System.Drawing.Point(160, 88)
        Me.fecha_fin_inactivar.MaxLength = 10
        Me.fecha_fin_inactivar.Name = "fecha_fin_inactivar"
        Me.fecha_fin_inactivar.TabIndex = 16
        Me.fecha_fin_inactivar.Text = "fecha_fin_inactivar"
        '
        'fecha_inicio_inactivar
        '
        Me.fecha_inicio_inactivar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.fecha_inicio_inactivar.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.fecha_inicio_inactivar.Location = New System.Drawing.Point(160, 64)
        Me.fecha_inicio_inactivar.MaxLength = 10
        Me.fecha_inicio_inactivar.Name = "fecha_inicio_inactivar"
        Me.fecha_inicio_inactivar.TabIndex = 15
        Me.fecha_inicio_inactivar.Text = "fecha_inicio_inactivar"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(24, 88)
        Me.Label6.Name = "Label6"
        Me.Label6.TabIndex = 24
        Me.Label6.Text = "Fecha de Fin"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(24, 64)
        Me.Label7.Name = "Label7"
        Me.Label7.TabIndex = 23
        Me.Label7.Text = "Fecha de Inicio"
        '
        'cb_desactivar
        '
        Me.cb_desactivar.BackColor = System.Drawing.Color.Transparent
        Me.cb_desactivar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cb_desactivar.Location = New System.Drawing.Point(24, 24)
        Me.cb_desactivar.Name = "cb_desactivar"
        Me.cb_desactivar.Size = New System.Drawing.Size(224, 24)
        Me.cb_desactivar.TabIndex = 26
        Me.cb_desactivar.Text = "Inactivar Promociones Antiguas"
        '
        'WinPopup1
        '
        Me.WinPopup1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WinPopup1.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.WinPopup1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.WinPopup1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.WinPopup1.Location = New System.Drawing.Point(360, 16)
        Me.WinPopup1.Name = "WinPopup1"
        Me.WinPopup1.Size = New System.Drawing.Size(230, 100)
        Me.WinPopup1.TabIndex = 294
        Me.WinPopup1.Visible = False
        Me.WinPopup1.WinPopupAutoHide = False
        Me.WinPopup1.WinPopupAutoShow = False
        Me.WinPopup1.WinPopupGosth = False
        Me.WinPopup1.WinPopupGosthSpeed = 25
        '
        'GeneracionPromociones
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(602, 555)
        Me.Controls.Add(Me.WinPopup1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cmdGenerar)
        Me.Controls.Add(Me.BottomRightColor)
        Me.Controls.Add(Me.TopLeftColor)
        Me.Controls.Add(Me.GroupBox3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.Name = "GeneracionPromociones"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Generar Promociones Masivamente"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
