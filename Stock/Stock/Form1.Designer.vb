Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.dgDetalle = New System.Windows.Forms.DataGrid()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.cmdGrabar = New MetroFormCustomControls.CustomButton()
        Me.cmdModificar = New MetroFormCustomControls.CustomButton()
        Me.cmdEliminar = New MetroFormCustomControls.CustomButton()
        Me.cmdNuevo = New MetroFormCustomControls.CustomButton()
        Me.cmdBuscar = New MetroFormCustomControls.CustomButton()
        Me.cmdCancelar = New MetroFormCustomControls.CustomButton()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Label32 = New MetroFormCustomControls.CustomControl1()
        Me.CustomControl11 = New MetroFormCustomControls.CustomControl1()
        Me.CustomControl12 = New MetroFormCustomControls.CustomControl1()
        Me.CustomControl13 = New MetroFormCustomControls.CustomControl1()
        Me.CustomControl14 = New MetroFormCustomControls.CustomControl1()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        CType(Me.dgDetalle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgDetalle
        '
        Me.dgDetalle.AlternatingBackColor = System.Drawing.SystemColors.WindowFrame
        Me.dgDetalle.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgDetalle.BackgroundColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.dgDetalle.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgDetalle.CaptionBackColor = System.Drawing.Color.White
        Me.dgDetalle.CaptionForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.dgDetalle.CaptionText = "Detalle"
        Me.dgDetalle.DataMember = ""
        Me.dgDetalle.FlatMode = True
        Me.dgDetalle.GridLineStyle = System.Windows.Forms.DataGridLineStyle.None
        Me.dgDetalle.HeaderBackColor = System.Drawing.Color.SteelBlue
        Me.dgDetalle.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgDetalle.Location = New System.Drawing.Point(12, 109)
        Me.dgDetalle.Name = "dgDetalle"
        Me.dgDetalle.Size = New System.Drawing.Size(814, 420)
        Me.dgDetalle.TabIndex = 426
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel2.Controls.Add(Me.cmdGrabar)
        Me.Panel2.Controls.Add(Me.cmdModificar)
        Me.Panel2.Controls.Add(Me.cmdEliminar)
        Me.Panel2.Controls.Add(Me.cmdNuevo)
        Me.Panel2.Controls.Add(Me.cmdBuscar)
        Me.Panel2.Controls.Add(Me.cmdCancelar)
        Me.Panel2.Location = New System.Drawing.Point(836, 137)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(88, 392)
        Me.Panel2.TabIndex = 449
        '
        'cmdGrabar
        '
        Me.cmdGrabar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdGrabar.BackColor = System.Drawing.Color.Transparent
        Me.cmdGrabar.FlatAppearance.BorderSize = 0
        Me.cmdGrabar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdGrabar.Image = My.Resources.Resources.disquete__1_1
        Me.cmdGrabar.Location = New System.Drawing.Point(19, 138)
        Me.cmdGrabar.Name = "cmdGrabar"
        Me.cmdGrabar.OnHoverBackground = System.Drawing.Color.Empty
        Me.cmdGrabar.OnHoverFont = Nothing
        Me.cmdGrabar.OnHoverForeColor = System.Drawing.Color.Empty
        Me.cmdGrabar.Size = New System.Drawing.Size(46, 31)
        Me.cmdGrabar.TabIndex = 412
        Me.cmdGrabar.Tag = ""
        Me.cmdGrabar.UseVisualStyleBackColor = False
        '
        'cmdModificar
        '
        Me.cmdModificar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdModificar.BackColor = System.Drawing.Color.Transparent
        Me.cmdModificar.FlatAppearance.BorderSize = 0
        Me.cmdModificar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdModificar.Image = My.Resources.Resources.lapiz
        Me.cmdModificar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdModificar.Location = New System.Drawing.Point(19, 65)
        Me.cmdModificar.Name = "cmdModificar"
        Me.cmdModificar.OnHoverBackground = System.Drawing.Color.Empty
        Me.cmdModificar.OnHoverFont = Nothing
        Me.cmdModificar.OnHoverForeColor = System.Drawing.Color.Empty
        Me.cmdModificar.Size = New System.Drawing.Size(46, 39)
        Me.cmdModificar.TabIndex = 416
        Me.cmdModificar.UseVisualStyleBackColor = False
        '
        'cmdEliminar
        '
        Me.cmdEliminar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdEliminar.BackColor = System.Drawing.Color.Transparent
        Me.cmdEliminar.FlatAppearance.BorderSize = 0
        Me.cmdEliminar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdEliminar.Image = My.Resources.Resources.borrar__1_
        Me.cmdEliminar.Location = New System.Drawing.Point(19, 350)
        Me.cmdEliminar.Name = "cmdEliminar"
        Me.cmdEliminar.OnHoverBackground = System.Drawing.Color.Empty
        Me.cmdEliminar.OnHoverFont = Nothing
        Me.cmdEliminar.OnHoverForeColor = System.Drawing.Color.Empty
        Me.cmdEliminar.Size = New System.Drawing.Size(46, 39)
        Me.cmdEliminar.TabIndex = 410
        Me.cmdEliminar.UseVisualStyleBackColor = False
        '
        'cmdNuevo
        '
        Me.cmdNuevo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdNuevo.BackColor = System.Drawing.Color.Transparent
        Me.cmdNuevo.FlatAppearance.BorderSize = 0
        Me.cmdNuevo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdNuevo.Image = My.Resources.Resources.notas
        Me.cmdNuevo.Location = New System.Drawing.Point(19, 4)
        Me.cmdNuevo.Name = "cmdNuevo"
        Me.cmdNuevo.OnHoverBackground = System.Drawing.Color.Empty
        Me.cmdNuevo.OnHoverFont = Nothing
        Me.cmdNuevo.OnHoverForeColor = System.Drawing.Color.Empty
        Me.cmdNuevo.Size = New System.Drawing.Size(46, 39)
        Me.cmdNuevo.TabIndex = 413
        Me.cmdNuevo.UseVisualStyleBackColor = False
        '
        'cmdBuscar
        '
        Me.cmdBuscar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBuscar.BackColor = System.Drawing.Color.Transparent
        Me.cmdBuscar.FlatAppearance.BorderSize = 0
        Me.cmdBuscar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBuscar.Image = My.Resources.Resources.buscar__1_
        Me.cmdBuscar.Location = New System.Drawing.Point(19, 268)
        Me.cmdBuscar.Name = "cmdBuscar"
        Me.cmdBuscar.OnHoverBackground = System.Drawing.Color.Empty
        Me.cmdBuscar.OnHoverFont = Nothing
        Me.cmdBuscar.OnHoverForeColor = System.Drawing.Color.Empty
        Me.cmdBuscar.Size = New System.Drawing.Size(46, 39)
        Me.cmdBuscar.TabIndex = 415
        Me.cmdBuscar.UseVisualStyleBackColor = False
        '
        'cmdCancelar
        '
        Me.cmdCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancelar.BackColor = System.Drawing.Color.Transparent
        Me.cmdCancelar.FlatAppearance.BorderSize = 0
        Me.cmdCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancelar.Image = My.Resources.Resources.portapapeles
        Me.cmdCancelar.Location = New System.Drawing.Point(19, 197)
        Me.cmdCancelar.Name = "cmdCancelar"
        Me.cmdCancelar.OnHoverBackground = System.Drawing.Color.Empty
        Me.cmdCancelar.OnHoverFont = Nothing
        Me.cmdCancelar.OnHoverForeColor = System.Drawing.Color.Empty
        Me.cmdCancelar.Size = New System.Drawing.Size(41, 40)
        Me.cmdCancelar.TabIndex = 414
        Me.cmdCancelar.UseVisualStyleBackColor = False
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(521, 23)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(100, 20)
        Me.TextBox1.TabIndex = 450
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(781, 23)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(100, 20)
        Me.TextBox3.TabIndex = 452
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(521, 59)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(100, 20)
        Me.TextBox4.TabIndex = 453
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(781, 59)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(100, 20)
        Me.TextBox5.TabIndex = 454
        '
        'Label32
        '
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.BorderColor = System.Drawing.Color.Empty
        Me.Label32.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label32.Font = New System.Drawing.Font("Yu Gothic", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.Color.Black
        Me.Label32.Location = New System.Drawing.Point(378, 21)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(128, 23)
        Me.Label32.TabIndex = 483
        Me.Label32.Text = "Ultimo Costo"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CustomControl11
        '
        Me.CustomControl11.BackColor = System.Drawing.Color.Transparent
        Me.CustomControl11.BorderColor = System.Drawing.Color.Empty
        Me.CustomControl11.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CustomControl11.Font = New System.Drawing.Font("Yu Gothic", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CustomControl11.ForeColor = System.Drawing.Color.Black
        Me.CustomControl11.Location = New System.Drawing.Point(378, 56)
        Me.CustomControl11.Name = "CustomControl11"
        Me.CustomControl11.Size = New System.Drawing.Size(128, 23)
        Me.CustomControl11.TabIndex = 484
        Me.CustomControl11.Text = "% Utilidad"
        Me.CustomControl11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CustomControl12
        '
        Me.CustomControl12.BackColor = System.Drawing.Color.Transparent
        Me.CustomControl12.BorderColor = System.Drawing.Color.Empty
        Me.CustomControl12.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CustomControl12.Font = New System.Drawing.Font("Yu Gothic", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CustomControl12.ForeColor = System.Drawing.Color.Black
        Me.CustomControl12.Location = New System.Drawing.Point(647, 20)
        Me.CustomControl12.Name = "CustomControl12"
        Me.CustomControl12.Size = New System.Drawing.Size(128, 23)
        Me.CustomControl12.TabIndex = 485
        Me.CustomControl12.Text = "Precio Venta"
        Me.CustomControl12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CustomControl13
        '
        Me.CustomControl13.BackColor = System.Drawing.Color.Transparent
        Me.CustomControl13.BorderColor = System.Drawing.Color.Empty
        Me.CustomControl13.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CustomControl13.Font = New System.Drawing.Font("Yu Gothic", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CustomControl13.ForeColor = System.Drawing.Color.Black
        Me.CustomControl13.Location = New System.Drawing.Point(647, 59)
        Me.CustomControl13.Name = "CustomControl13"
        Me.CustomControl13.Size = New System.Drawing.Size(128, 23)
        Me.CustomControl13.TabIndex = 486
        Me.CustomControl13.Text = "% IVA"
        Me.CustomControl13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CustomControl14
        '
        Me.CustomControl14.BackColor = System.Drawing.Color.Transparent
        Me.CustomControl14.BorderColor = System.Drawing.Color.Empty
        Me.CustomControl14.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CustomControl14.Font = New System.Drawing.Font("Yu Gothic", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CustomControl14.ForeColor = System.Drawing.Color.Black
        Me.CustomControl14.Location = New System.Drawing.Point(-20, 41)
        Me.CustomControl14.Name = "CustomControl14"
        Me.CustomControl14.Size = New System.Drawing.Size(128, 23)
        Me.CustomControl14.TabIndex = 487
        Me.CustomControl14.Text = "Producto:"
        Me.CustomControl14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(114, 44)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(258, 20)
        Me.TextBox2.TabIndex = 488
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(936, 558)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.CustomControl14)
        Me.Controls.Add(Me.CustomControl13)
        Me.Controls.Add(Me.CustomControl12)
        Me.Controls.Add(Me.CustomControl11)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.dgDetalle)
        Me.Name = "Form1"
        Me.Text = "Form1"
        CType(Me.dgDetalle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgDetalle As System.Windows.Forms.DataGrid
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cmdGrabar As MetroFormCustomControls.CustomButton
    Friend WithEvents cmdModificar As MetroFormCustomControls.CustomButton
    Friend WithEvents cmdEliminar As MetroFormCustomControls.CustomButton
    Friend WithEvents cmdNuevo As MetroFormCustomControls.CustomButton
    Friend WithEvents cmdBuscar As MetroFormCustomControls.CustomButton
    Friend WithEvents cmdCancelar As MetroFormCustomControls.CustomButton
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As MetroFormCustomControls.CustomControl1
    Friend WithEvents CustomControl11 As MetroFormCustomControls.CustomControl1
    Friend WithEvents CustomControl12 As MetroFormCustomControls.CustomControl1
    Friend WithEvents CustomControl13 As MetroFormCustomControls.CustomControl1
    Friend WithEvents CustomControl14 As MetroFormCustomControls.CustomControl1
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
End Class
End Namespace
