Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ComisionPorVendedor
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Tool1 As System.Windows.Forms.ToolTip
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmdMostrar As System.Windows.Forms.Button
    Friend WithEvents cmdLimpiar As System.Windows.Forms.Button
    Friend WithEvents Fecha1 As System.Windows.Forms.TextBox
    Friend WithEvents Fecha2 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.Tool1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.BottomRightColor = New LaMarvin.Windows.Forms.ColorPicker
		Me.TopLeftColor = New LaMarvin.Windows.Forms.ColorPicker
		Me.TextBox2 = New System.Windows.Forms.TextBox
		Me.Label1 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.TextBox3 = New System.Windows.Forms.TextBox
		Me.Label4 = New System.Windows.Forms.Label
		Me.Label10 = New System.Windows.Forms.Label
		Me.Label7 = New System.Windows.Forms.Label
		Me.Fecha2 = New System.Windows.Forms.TextBox
		Me.Fecha1 = New System.Windows.Forms.TextBox
		Me.cmdMostrar = New System.Windows.Forms.Button
		Me.cmdLimpiar = New System.Windows.Forms.Button
		Me.GroupBox1 = New System.Windows.Forms.GroupBox
		Me.RadioButton1 = New System.Windows.Forms.RadioButton
		Me.RadioButton2 = New System.Windows.Forms.RadioButton
		Me.GroupBox1.SuspendLayout()
		Me.SuspendLayout()
		'
		'BottomRightColor
		'
		Me.BottomRightColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.BottomRightColor.Color = System.Drawing.SystemColors.Control
		Me.BottomRightColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
		Me.BottomRightColor.ForeColor = System.Drawing.Color.Cyan
		Me.BottomRightColor.Location = New System.Drawing.Point(597, 222)
		Me.BottomRightColor.Name = "BottomRightColor"
		Me.BottomRightColor.Size = New System.Drawing.Size(12, 12)
		Me.BottomRightColor.TabIndex = 22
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
		Me.TopLeftColor.TabIndex = 23
		Me.TopLeftColor.Text = "ColorPicker1"
		Me.TopLeftColor.TextDisplayed = False
		'
		'TextBox2
		'
		Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TextBox2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.TextBox2.Location = New System.Drawing.Point(136, 48)
		Me.TextBox2.MaxLength = 40
		Me.TextBox2.Name = "TextBox2"
		Me.TextBox2.Size = New System.Drawing.Size(88, 20)
		Me.TextBox2.TabIndex = 2
		Me.TextBox2.Text = "TEXTBOX2"
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(8, 48)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(120, 20)
		Me.Label1.TabIndex = 26
		Me.Label1.Text = "Desde Vendedor"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Location = New System.Drawing.Point(232, 48)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(248, 23)
		Me.Label2.TabIndex = 37
		Me.Label2.Text = "Label2"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.Color.Transparent
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Label3.Location = New System.Drawing.Point(0, 72)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(128, 24)
		Me.Label3.TabIndex = 39
		Me.Label3.Text = "Hasta vendedor"
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'TextBox3
		'
		Me.TextBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.TextBox3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.TextBox3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TextBox3.Location = New System.Drawing.Point(136, 72)
		Me.TextBox3.MaxLength = 5
		Me.TextBox3.Name = "TextBox3"
		Me.TextBox3.Size = New System.Drawing.Size(88, 20)
		Me.TextBox3.TabIndex = 38
		Me.TextBox3.Text = "TEXTBOX3"
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.Color.Transparent
		Me.Label4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Label4.Location = New System.Drawing.Point(232, 72)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(248, 24)
		Me.Label4.TabIndex = 40
		Me.Label4.Text = "label4"
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label10
		'
		Me.Label10.BackColor = System.Drawing.Color.Transparent
		Me.Label10.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Label10.Location = New System.Drawing.Point(0, 120)
		Me.Label10.Name = "Label10"
		Me.Label10.Size = New System.Drawing.Size(128, 24)
		Me.Label10.TabIndex = 44
		Me.Label10.Text = "Hasta Fecha"
		Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label7
		'
		Me.Label7.BackColor = System.Drawing.Color.Transparent
		Me.Label7.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.Label7.Location = New System.Drawing.Point(0, 96)
		Me.Label7.Name = "Label7"
		Me.Label7.Size = New System.Drawing.Size(128, 24)
		Me.Label7.TabIndex = 43
		Me.Label7.Text = "Desde Fecha"
		Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Fecha2
		'
		Me.Fecha2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Fecha2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.Fecha2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Fecha2.Location = New System.Drawing.Point(136, 120)
		Me.Fecha2.MaxLength = 10
		Me.Fecha2.Name = "Fecha2"
		Me.Fecha2.Size = New System.Drawing.Size(88, 20)
		Me.Fecha2.TabIndex = 42
		Me.Fecha2.Text = "FECHA2"
		'
		'Fecha1
		'
		Me.Fecha1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Fecha1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.Fecha1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Fecha1.Location = New System.Drawing.Point(136, 96)
		Me.Fecha1.MaxLength = 10
		Me.Fecha1.Name = "Fecha1"
		Me.Fecha1.Size = New System.Drawing.Size(88, 20)
		Me.Fecha1.TabIndex = 41
		Me.Fecha1.Text = "FECHA1"
		'
		'cmdMostrar
		'
		Me.cmdMostrar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdMostrar.BackColor = System.Drawing.Color.Transparent
		Me.cmdMostrar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.cmdMostrar.ForeColor = System.Drawing.Color.SteelBlue
		Me.cmdMostrar.Location = New System.Drawing.Point(496, 32)
		Me.cmdMostrar.Name = "cmdMostrar"
		Me.cmdMostrar.Size = New System.Drawing.Size(96, 23)
		Me.cmdMostrar.TabIndex = 48
		Me.cmdMostrar.Text = "&Visualizar"
		'
		'cmdLimpiar
		'
		Me.cmdLimpiar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdLimpiar.BackColor = System.Drawing.Color.Transparent
		Me.cmdLimpiar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.cmdLimpiar.ForeColor = System.Drawing.Color.SteelBlue
		Me.cmdLimpiar.Location = New System.Drawing.Point(496, 56)
		Me.cmdLimpiar.Name = "cmdLimpiar"
		Me.cmdLimpiar.Size = New System.Drawing.Size(96, 23)
		Me.cmdLimpiar.TabIndex = 47
		Me.cmdLimpiar.Text = "&Limpiar"
		'
		'GroupBox1
		'
		Me.GroupBox1.Controls.Add(Me.RadioButton2)
		Me.GroupBox1.Controls.Add(Me.RadioButton1)
		Me.GroupBox1.Location = New System.Drawing.Point(440, 128)
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.Size = New System.Drawing.Size(160, 88)
		Me.GroupBox1.TabIndex = 49
		Me.GroupBox1.TabStop = False
		Me.GroupBox1.Text = "Tipo de Informe"
		'
		'RadioButton1
		'
		Me.RadioButton1.Location = New System.Drawing.Point(24, 24)
		Me.RadioButton1.Name = "RadioButton1"
		Me.RadioButton1.Size = New System.Drawing.Size(80, 24)
		Me.RadioButton1.TabIndex = 0
		Me.RadioButton1.Text = "Resumen"
		'
		'RadioButton2
		'
		Me.RadioButton2.Location = New System.Drawing.Point(24, 48)
		Me.RadioButton2.Name = "RadioButton2"
		Me.RadioButton2.Size = New System.Drawing.Size(80, 24)
		Me.RadioButton2.TabIndex = 1
		Me.RadioButton2.Text = "Detallado"
		'
		'ComisionPorVendedor
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(608, 233)
		Me.Controls.Add(Me.GroupBox1)
		Me.Controls.Add(Me.cmdMostrar)
		Me.Controls.Add(Me.cmdLimpiar)
		Me.Controls.Add(Me.Label10)
		Me.Controls.Add(Me.Label7)
		Me.Controls.Add(Me.Fecha2)
		Me.Controls.Add(Me.Fecha1)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.TextBox3)
		Me.Controls.Add(Me.Label4)
		Me.Controls.Add(Me.TextBox2)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.BottomRightColor)
		Me.Controls.Add(Me.TopLeftColor)
		Me.KeyPreview = True
		Me.Name = "ComisionPorVendedor"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Comision por Vendedor"
		Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
