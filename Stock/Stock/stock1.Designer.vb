Namespace stock
Partial Class stock1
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
    Friend WithEvents cmdUltimo As System.Windows.Forms.Button
    Friend WithEvents cmdSiguiente As System.Windows.Forms.Button
    Friend WithEvents cmdAnterior As System.Windows.Forms.Button
    Friend WithEvents cmdPrimero As System.Windows.Forms.Button
    Friend WithEvents cmdModificar As System.Windows.Forms.Button
    Friend WithEvents cmdNuevo As System.Windows.Forms.Button
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents BottomRightColor As LaMarvin.Windows.Forms.ColorPicker
    Friend WithEvents TopLeftColor As LaMarvin.Windows.Forms.ColorPicker
        <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
            Me.components = New System.ComponentModel.Container()
            Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
            Me.Label1 = New System.Windows.Forms.Label()
            Me.Label2 = New System.Windows.Forms.Label()
            Me.TextBox1 = New System.Windows.Forms.TextBox()
            Me.TextBox2 = New System.Windows.Forms.TextBox()
            Me.cmdEliminar = New System.Windows.Forms.Button()
            Me.cmdCancelar = New System.Windows.Forms.Button()
            Me.cmdBuscar = New System.Windows.Forms.Button()
            Me.cmdUltimo = New System.Windows.Forms.Button()
            Me.cmdSiguiente = New System.Windows.Forms.Button()
            Me.cmdAnterior = New System.Windows.Forms.Button()
            Me.cmdPrimero = New System.Windows.Forms.Button()
            Me.cmdModificar = New System.Windows.Forms.Button()
            Me.cmdNuevo = New System.Windows.Forms.Button()
            Me.cmdGrabar = New System.Windows.Forms.Button()
            Me.TextBox3 = New System.Windows.Forms.TextBox()
            Me.BottomRightColor = New LaMarvin.Windows.Forms.ColorPicker()
            Me.TopLeftColor = New LaMarvin.Windows.Forms.ColorPicker()
            Me.SuspendLayout()
            '
            'ImageList1
            '
            Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
            Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
            '
            'Label1
            '
            Me.Label1.BackColor = System.Drawing.Color.Transparent
            Me.Label1.Location = New System.Drawing.Point(32, 64)
            Me.Label1.Name = "Label1"
            Me.Label1.TabIndex = 0
            Me.Label1.Text = "Label1"
            Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            '
            'Label2
            '
            Me.Label2.BackColor = System.Drawing.Color.Transparent
            Me.Label2.Location = New System.Drawing.Point(32, 104)
            Me.Label2.Name = "Label2"
            Me.Label2.TabIndex = 1
            Me.Label2.Text = "Label2"
            Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            '
            'TextBox1
            '
            Me.TextBox1.Location = New System.Drawing.Point(144, 64)
            Me.TextBox1.MaxLength = 5
            Me.TextBox1.Name = "TextBox1"
            Me.TextBox1.TabIndex = 2
            Me.TextBox1.Text = "TextBox1"
            '
            'TextBox2
            '
            Me.TextBox2.Location = New System.Drawing.Point(144, 104)
            Me.TextBox2.MaxLength = 40
            Me.TextBox2.Name = "TextBox2"
            Me.TextBox2.Size = New System.Drawing.Size(312, 20)
            Me.TextBox2.TabIndex = 3
            Me.TextBox2.Text = "TextBox2"
            '
            'cmdEliminar
            '
            Me.cmdEliminar.BackColor = System.Drawing.Color.Transparent
            Me.cmdEliminar.Location = New System.Drawing.Point(336, 240)
            Me.cmdEliminar.Name = "cmdEliminar"
            Me.cmdEliminar.TabIndex = 42
            Me.cmdEliminar.Text = "Eliminar"
            '
            'cmdCancelar
            '
            Me.cmdCancelar.BackColor = System.Drawing.Color.Transparent
            Me.cmdCancelar.Location = New System.Drawing.Point(336, 216)
            Me.cmdCancelar.Name = "cmdCancelar"
            Me.cmdCancelar.TabIndex = 41
            Me.cmdCancelar.Text = "Cancelar"
            '
            'cmdBuscar
            '
            Me.cmdBuscar.BackColor = System.Drawing.Color.Transparent
            Me.cmdBuscar.Location = New System.Drawing.Point(416, 240)
            Me.cmdBuscar.Name = "cmdBuscar"
            Me.cmdBuscar.TabIndex = 40
            Me.cmdBuscar.Text = "Buscar"
            '
            'cmdUltimo
            '
            Me.cmdUltimo.BackColor = System.Drawing.Color.Transparent
            Me.cmdUltimo.Location = New System.Drawing.Point(416, 216)
            Me.cmdUltimo.Name = "cmdUltimo"
            Me.cmdUltimo.TabIndex = 39
            Me.cmdUltimo.Text = "Ultimo"
            '
            'cmdSiguiente
            '
            Me.cmdSiguiente.BackColor = System.Drawing.Color.Transparent
            Me.cmdSiguiente.Location = New System.Drawing.Point(416, 192)
            Me.cmdSiguiente.Name = "cmdSiguiente"
            Me.cmdSiguiente.TabIndex = 38
            Me.cmdSiguiente.Text = "Siguiente"
            '
            'cmdAnterior
            '
            Me.cmdAnterior.BackColor = System.Drawing.Color.Transparent
            Me.cmdAnterior.Location = New System.Drawing.Point(416, 168)
            Me.cmdAnterior.Name = "cmdAnterior"
            Me.cmdAnterior.TabIndex = 37
            Me.cmdAnterior.Text = "Anterior"
            '
            'cmdPrimero
            '
            Me.cmdPrimero.BackColor = System.Drawing.Color.Transparent
            Me.cmdPrimero.Location = New System.Drawing.Point(416, 144)
            Me.cmdPrimero.Name = "cmdPrimero"
            Me.cmdPrimero.TabIndex = 36
            Me.cmdPrimero.Text = "Primero"
            '
            'cmdModificar
            '
            Me.cmdModificar.BackColor = System.Drawing.Color.Transparent
            Me.cmdModificar.Location = New System.Drawing.Point(336, 168)
            Me.cmdModificar.Name = "cmdModificar"
            Me.cmdModificar.TabIndex = 35
            Me.cmdModificar.Text = "Modificar"
            '
            'cmdNuevo
            '
            Me.cmdNuevo.BackColor = System.Drawing.Color.Transparent
            Me.cmdNuevo.Location = New System.Drawing.Point(336, 144)
            Me.cmdNuevo.Name = "cmdNuevo"
            Me.cmdNuevo.TabIndex = 34
            Me.cmdNuevo.Text = "&Nuevo"
            '
            'cmdGrabar
            '
            Me.cmdGrabar.BackColor = System.Drawing.Color.Transparent
            Me.cmdGrabar.Location = New System.Drawing.Point(336, 192)
            Me.cmdGrabar.Name = "cmdGrabar"
            Me.cmdGrabar.TabIndex = 33
            Me.cmdGrabar.Text = "&Grabar"
            '
            'TextBox3
            '
            Me.TextBox3.Location = New System.Drawing.Point(144, 136)
            Me.TextBox3.Name = "TextBox3"
            Me.TextBox3.TabIndex = 43
            Me.TextBox3.Text = "TextBox3"
            '
            'stock1
            '
            Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
            Me.ClientSize = New System.Drawing.Size(568, 302)
            Me.Controls.Add(Me.TextBox3)
            Me.Controls.Add(Me.cmdEliminar)
            Me.Controls.Add(Me.cmdCancelar)
            Me.Controls.Add(Me.cmdBuscar)
            Me.Controls.Add(Me.cmdUltimo)
            Me.Controls.Add(Me.cmdSiguiente)
            Me.Controls.Add(Me.cmdAnterior)
            Me.Controls.Add(Me.cmdPrimero)
            Me.Controls.Add(Me.cmdModificar)
            Me.Controls.Add(Me.cmdNuevo)
            Me.Controls.Add(Me.cmdGrabar)
            Me.Controls.Add(Me.TextBox2)
            Me.Controls.Add(Me.TextBox1)
            Me.Controls.Add(Me.Label2)
            Me.Controls.Add(Me.Label1)
            Me.Cursor = System.Windows.Forms.Cursors.Arrow
            Me.Name = "stock1"
            Me.Text = "Estado del Producto"
            Me.ResumeLayout(False)

        End Sub

End Class
End Namespace
