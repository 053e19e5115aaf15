Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ResponsableCompra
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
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
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Label2)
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
        Me.ClientSize = New System.Drawing.Size(824, 254)
        Me.Controls.Add(Me.Panel1)
        Me.KeyPreview = True
        Me.Name = "ResponsableCompra"
        Me.Text = "Responsable de Compra"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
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
