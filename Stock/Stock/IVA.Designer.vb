Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class IVA
    Inherits MetroFramework.Forms.MetroForm

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmdNuevo = New MetroFormCustomControls.CustomButton()
        Me.cmdModificar = New MetroFormCustomControls.CustomButton()
        Me.cmdGrabar = New MetroFormCustomControls.CustomButton()
        Me.cmdCancelar = New MetroFormCustomControls.CustomButton()
        Me.cmdEliminar = New MetroFormCustomControls.CustomButton()
        Me.cmdPrimero = New MetroFormCustomControls.CustomButton()
        Me.cmdAnterior = New MetroFormCustomControls.CustomButton()
        Me.cmdSiguiente = New MetroFormCustomControls.CustomButton()
        Me.cmdUltimo = New MetroFormCustomControls.CustomButton()
        Me.cmdBuscar = New MetroFormCustomControls.CustomButton()
        Me.Tool1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        Me.Label1.Location = New System.Drawing.Point(3, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(160, 20)
        Me.Label1.Text = "Código:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox1.MaxLength = 5
        Me.TextBox1.Location = New System.Drawing.Point(171, 13)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(72, 20)
        Me.TextBox1.TabIndex = 0
        Me.Label2.Location = New System.Drawing.Point(3, 37)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(160, 20)
        Me.Label2.Text = "Descripción:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox2.MaxLength = 40
        Me.TextBox2.Location = New System.Drawing.Point(171, 37)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(368, 20)
        Me.TextBox2.TabIndex = 1
        Me.Label3.Location = New System.Drawing.Point(3, 61)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(160, 20)
        Me.Label3.Text = "Porcentaje:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TextBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox3.MaxLength = 10
        Me.TextBox3.Location = New System.Drawing.Point(171, 61)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(72, 20)
        Me.TextBox3.TabIndex = 2
        Me.Label4.Location = New System.Drawing.Point(3, 85)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(160, 20)
        Me.Label4.Text = "Coeficiente:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TextBox4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox4.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox4.MaxLength = 10
        Me.TextBox4.Location = New System.Drawing.Point(171, 85)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(72, 20)
        Me.TextBox4.TabIndex = 3
        Me.CheckBox1.Text = "Prioridad"
        Me.CheckBox1.Location = New System.Drawing.Point(171, 109)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(160, 20)
        Me.CheckBox1.TabIndex = 4
        Me.Label6.Location = New System.Drawing.Point(3, 133)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(160, 20)
        Me.Label6.Text = "Cuenta Debe:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TextBox5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox5.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox5.MaxLength = 30
        Me.TextBox5.Location = New System.Drawing.Point(171, 133)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(160, 20)
        Me.TextBox5.TabIndex = 5
        Me.Label7.Location = New System.Drawing.Point(3, 157)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(160, 20)
        Me.Label7.Text = "Cuenta Haber:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TextBox6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox6.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TextBox6.MaxLength = 30
        Me.TextBox6.Location = New System.Drawing.Point(171, 157)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(160, 20)
        Me.TextBox6.TabIndex = 6
        Me.cmdNuevo.Location = New System.Drawing.Point(590, 13)
        Me.cmdNuevo.Name = "cmdNuevo"
        Me.cmdNuevo.Size = New System.Drawing.Size(96, 23)
        Me.cmdNuevo.TabIndex = 20
        Me.cmdNuevo.Text = "&Nuevo"
        Me.cmdModificar.Location = New System.Drawing.Point(590, 37)
        Me.cmdModificar.Name = "cmdModificar"
        Me.cmdModificar.Size = New System.Drawing.Size(96, 23)
        Me.cmdModificar.TabIndex = 21
        Me.cmdModificar.Text = "&Modificar"
        Me.cmdGrabar.Location = New System.Drawing.Point(590, 61)
        Me.cmdGrabar.Name = "cmdGrabar"
        Me.cmdGrabar.Size = New System.Drawing.Size(96, 23)
        Me.cmdGrabar.TabIndex = 22
        Me.cmdGrabar.Text = "&Grabar"
        Me.cmdCancelar.Location = New System.Drawing.Point(590, 85)
        Me.cmdCancelar.Name = "cmdCancelar"
        Me.cmdCancelar.Size = New System.Drawing.Size(96, 23)
        Me.cmdCancelar.TabIndex = 23
        Me.cmdCancelar.Text = "&Cancelar"
        Me.cmdEliminar.Location = New System.Drawing.Point(590, 109)
        Me.cmdEliminar.Name = "cmdEliminar"
        Me.cmdEliminar.Size = New System.Drawing.Size(96, 23)
        Me.cmdEliminar.TabIndex = 24
        Me.cmdEliminar.Text = "&Eliminar"
        Me.cmdPrimero.Location = New System.Drawing.Point(685, 13)
        Me.cmdPrimero.Name = "cmdPrimero"
        Me.cmdPrimero.Size = New System.Drawing.Size(96, 23)
        Me.cmdPrimero.TabIndex = 25
        Me.cmdPrimero.Text = "&Primero"
        Me.cmdAnterior.Location = New System.Drawing.Point(685, 37)
        Me.cmdAnterior.Name = "cmdAnterior"
        Me.cmdAnterior.Size = New System.Drawing.Size(96, 23)
        Me.cmdAnterior.TabIndex = 26
        Me.cmdAnterior.Text = "&Anterior"
        Me.cmdSiguiente.Location = New System.Drawing.Point(685, 61)
        Me.cmdSiguiente.Name = "cmdSiguiente"
        Me.cmdSiguiente.Size = New System.Drawing.Size(96, 23)
        Me.cmdSiguiente.TabIndex = 27
        Me.cmdSiguiente.Text = "&Siguiente"
        Me.cmdUltimo.Location = New System.Drawing.Point(685, 85)
        Me.cmdUltimo.Name = "cmdUltimo"
        Me.cmdUltimo.Size = New System.Drawing.Size(96, 23)
        Me.cmdUltimo.TabIndex = 28
        Me.cmdUltimo.Text = "&Ultimo"
        Me.cmdBuscar.Location = New System.Drawing.Point(685, 109)
        Me.cmdBuscar.Name = "cmdBuscar"
        Me.cmdBuscar.Size = New System.Drawing.Size(96, 23)
        Me.cmdBuscar.TabIndex = 29
        Me.cmdBuscar.Text = "&Buscar"
        Me.Panel1.Controls.Add(Me.TextBox1)
        Me.Panel1.Controls.Add(Me.TextBox2)
        Me.Panel1.Controls.Add(Me.TextBox3)
        Me.Panel1.Controls.Add(Me.TextBox4)
        Me.Panel1.Controls.Add(Me.CheckBox1)
        Me.Panel1.Controls.Add(Me.TextBox5)
        Me.Panel1.Controls.Add(Me.TextBox6)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.cmdNuevo)
        Me.Panel1.Controls.Add(Me.cmdModificar)
        Me.Panel1.Controls.Add(Me.cmdGrabar)
        Me.Panel1.Controls.Add(Me.cmdCancelar)
        Me.Panel1.Controls.Add(Me.cmdEliminar)
        Me.Panel1.Controls.Add(Me.cmdPrimero)
        Me.Panel1.Controls.Add(Me.cmdAnterior)
        Me.Panel1.Controls.Add(Me.cmdSiguiente)
        Me.Panel1.Controls.Add(Me.cmdUltimo)
        Me.Panel1.Controls.Add(Me.cmdBuscar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Name = "Panel1"
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(824, 278)
        Me.Controls.Add(Me.Panel1)
        Me.KeyPreview = True
        Me.Name = "IVA"
        Me.Text = "IVA"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmdNuevo As MetroFormCustomControls.CustomButton
    Friend WithEvents cmdModificar As MetroFormCustomControls.CustomButton
    Friend WithEvents cmdGrabar As MetroFormCustomControls.CustomButton
    Friend WithEvents cmdCancelar As MetroFormCustomControls.CustomButton
    Friend WithEvents cmdEliminar As MetroFormCustomControls.CustomButton
    Friend WithEvents cmdPrimero As MetroFormCustomControls.CustomButton
    Friend WithEvents cmdAnterior As MetroFormCustomControls.CustomButton
    Friend WithEvents cmdSiguiente As MetroFormCustomControls.CustomButton
    Friend WithEvents cmdUltimo As MetroFormCustomControls.CustomButton
    Friend WithEvents cmdBuscar As MetroFormCustomControls.CustomButton
    Friend WithEvents Tool1 As System.Windows.Forms.ToolTip
End Class
End Namespace
