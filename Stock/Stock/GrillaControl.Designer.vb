Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GrillaControl
    Inherits MetroFramework.Forms.MetroForm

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
    Friend WithEvents Button1 As System.Windows.Forms.Button

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents opCodigo As System.Windows.Forms.RadioButton
    Friend WithEvents opDescripcion As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As MetroFormCustomControls.CustomControl1
    Friend WithEvents Label1 As MetroFormCustomControls.CustomControl1
    Friend WithEvents optCampo1 As System.Windows.Forms.RadioButton
    Friend WithEvents optCampo2 As System.Windows.Forms.RadioButton
    Friend WithEvents optCampo4 As System.Windows.Forms.RadioButton
    Friend WithEvents optCampo3 As System.Windows.Forms.RadioButton
    Friend WithEvents TxtBuscar As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.TopLeftColor = New LaMarvin.Windows.Forms.ColorPicker()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.TxtBuscar = New System.Windows.Forms.TextBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.optCampo3 = New System.Windows.Forms.RadioButton()
        Me.optCampo4 = New System.Windows.Forms.RadioButton()
        Me.optCampo2 = New System.Windows.Forms.RadioButton()
        Me.optCampo1 = New System.Windows.Forms.RadioButton()
        Me.opDescripcion = New System.Windows.Forms.RadioButton()
        Me.opCodigo = New System.Windows.Forms.RadioButton()
        Me.Label1 = New MetroFormCustomControls.CustomControl1()
        Me.Label2 = New MetroFormCustomControls.CustomControl1()
        Me.BottomRightColor = New LaMarvin.Windows.Forms.ColorPicker()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TopLeftColor
        '
        Me.TopLeftColor.Color = System.Drawing.SystemColors.Control
        Me.TopLeftColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TopLeftColor.ForeColor = System.Drawing.Color.Cyan
        Me.TopLeftColor.Location = New System.Drawing.Point(0, 0)
        Me.TopLeftColor.Name = "TopLeftColor"
        Me.TopLeftColor.Size = New System.Drawing.Size(12, 12)
        Me.TopLeftColor.TabIndex = 281
        Me.TopLeftColor.TextDisplayed = False
        Me.TopLeftColor.Visible = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.Button1)
        Me.GroupBox3.Controls.Add(Me.Button2)
        Me.GroupBox3.Controls.Add(Me.TxtBuscar)
        Me.GroupBox3.Location = New System.Drawing.Point(13, 8)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(462, 96)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Primeras Letras de Busqueda"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(33, 72)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(164, 72)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "Button2"
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Visible = False
        '
        'TxtBuscar
        '
        Me.TxtBuscar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtBuscar.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TxtBuscar.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBuscar.Location = New System.Drawing.Point(8, 40)
        Me.TxtBuscar.Name = "TxtBuscar"
        Me.TxtBuscar.Size = New System.Drawing.Size(424, 26)
        Me.TxtBuscar.TabIndex = 0
        Me.TxtBuscar.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox4.Controls.Add(Me.optCampo3)
        Me.GroupBox4.Controls.Add(Me.optCampo4)
        Me.GroupBox4.Controls.Add(Me.optCampo2)
        Me.GroupBox4.Controls.Add(Me.optCampo1)
        Me.GroupBox4.Controls.Add(Me.opDescripcion)
        Me.GroupBox4.Controls.Add(Me.opCodigo)
        Me.GroupBox4.Location = New System.Drawing.Point(483, 8)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(296, 96)
        Me.GroupBox4.TabIndex = 1
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Ordenar  y Filtrar por:"
        '
        'optCampo3
        '
        Me.optCampo3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optCampo3.Location = New System.Drawing.Point(152, 48)
        Me.optCampo3.Name = "optCampo3"
        Me.optCampo3.Size = New System.Drawing.Size(136, 16)
        Me.optCampo3.TabIndex = 5
        Me.optCampo3.Text = "opCampo3"
        Me.optCampo3.Visible = False
        '
        'optCampo4
        '
        Me.optCampo4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optCampo4.Location = New System.Drawing.Point(152, 64)
        Me.optCampo4.Name = "optCampo4"
        Me.optCampo4.Size = New System.Drawing.Size(136, 16)
        Me.optCampo4.TabIndex = 4
        Me.optCampo4.Text = "opCampo4"
        Me.optCampo4.Visible = False
        '
        'optCampo2
        '
        Me.optCampo2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optCampo2.Location = New System.Drawing.Point(152, 32)
        Me.optCampo2.Name = "optCampo2"
        Me.optCampo2.Size = New System.Drawing.Size(136, 16)
        Me.optCampo2.TabIndex = 3
        Me.optCampo2.Text = "opCampo2"
        Me.optCampo2.Visible = False
        '
        'optCampo1
        '
        Me.optCampo1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optCampo1.Location = New System.Drawing.Point(8, 64)
        Me.optCampo1.Name = "optCampo1"
        Me.optCampo1.Size = New System.Drawing.Size(128, 16)
        Me.optCampo1.TabIndex = 2
        Me.optCampo1.Text = "opCampo1"
        Me.optCampo1.Visible = False
        '
        'opDescripcion
        '
        Me.opDescripcion.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.opDescripcion.Location = New System.Drawing.Point(8, 48)
        Me.opDescripcion.Name = "opDescripcion"
        Me.opDescripcion.Size = New System.Drawing.Size(128, 16)
        Me.opDescripcion.TabIndex = 1
        Me.opDescripcion.Text = "opDescripcion"
        '
        'opCodigo
        '
        Me.opCodigo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.opCodigo.Location = New System.Drawing.Point(8, 32)
        Me.opCodigo.Name = "opCodigo"
        Me.opCodigo.Size = New System.Drawing.Size(128, 16)
        Me.opCodigo.TabIndex = 0
        Me.opCodigo.Text = "opCodigo"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.BorderColor = System.Drawing.Color.Empty
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label1.Font = New System.Drawing.Font("Yu Gothic", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(408, 534)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(198, 24)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Registro Total de Busqueda :"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.BorderColor = System.Drawing.Color.Empty
        Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label2.Font = New System.Drawing.Font("Yu Gothic", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(614, 534)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(160, 20)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Label2"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BottomRightColor
        '
        Me.BottomRightColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BottomRightColor.Color = System.Drawing.SystemColors.Control
        Me.BottomRightColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.BottomRightColor.Location = New System.Drawing.Point(781, 555)
        Me.BottomRightColor.Name = "BottomRightColor"
        Me.BottomRightColor.Size = New System.Drawing.Size(12, 12)
        Me.BottomRightColor.TabIndex = 5
        Me.BottomRightColor.TextDisplayed = False
        Me.BottomRightColor.Visible = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 500
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.DeepSkyBlue
        Me.DataGridView1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(13, 122)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(766, 392)
        Me.DataGridView1.TabIndex = 282
        '
        'GrillaControl
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BorderStyle = MetroFramework.Forms.MetroFormBorderStyle.FixedSingle
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.BottomRightColor)
        Me.Controls.Add(Me.TopLeftColor)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "GrillaControl"
        Me.Text = "Buscador"
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
