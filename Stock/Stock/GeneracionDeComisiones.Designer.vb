Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GeneracionDeComisiones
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
        Me.components = New System.ComponentModel.Container()
        Me.datagridcomisiones = New System.Windows.Forms.DataGridView()
        Me.lbl1 = New System.Windows.Forms.Label()
        Me.btngenerarcomisiones = New System.Windows.Forms.Button()
        Me.Fecha1 = New Fecha.Fecha()
        Me.Fecha2 = New Fecha.Fecha()
        Me.lbl2 = New System.Windows.Forms.Label()
        Me.panelespera = New System.Windows.Forms.Panel()
        Me.lblespera = New System.Windows.Forms.Label()
        Me.pbespera = New System.Windows.Forms.PictureBox()
        Me.panelfinalizado = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.timerfinalizado = New System.Windows.Forms.Timer(Me.components)
        Me.timeresperaa = New System.Windows.Forms.Timer(Me.components)
        Me.Button1 = New System.Windows.Forms.Button()
        CType(Me.datagridcomisiones, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelespera.SuspendLayout()
        CType(Me.pbespera, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelfinalizado.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'datagridcomisiones
        '
        Me.datagridcomisiones.AllowUserToResizeRows = False
        Me.datagridcomisiones.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.datagridcomisiones.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.datagridcomisiones.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.datagridcomisiones.Location = New System.Drawing.Point(13, 48)
        Me.datagridcomisiones.Margin = New System.Windows.Forms.Padding(4)
        Me.datagridcomisiones.MultiSelect = False
        Me.datagridcomisiones.Name = "datagridcomisiones"
        Me.datagridcomisiones.ReadOnly = True
        Me.datagridcomisiones.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.datagridcomisiones.RowHeadersVisible = False
        Me.datagridcomisiones.Size = New System.Drawing.Size(911, 186)
        Me.datagridcomisiones.TabIndex = 0
        '
        'lbl1
        '
        Me.lbl1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lbl1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl1.Location = New System.Drawing.Point(98, 13)
        Me.lbl1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl1.Name = "lbl1"
        Me.lbl1.Size = New System.Drawing.Size(95, 20)
        Me.lbl1.TabIndex = 2
        Me.lbl1.Text = "Desde Fecha"
        Me.lbl1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btngenerarcomisiones
        '
        Me.btngenerarcomisiones.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btngenerarcomisiones.BackColor = System.Drawing.Color.SkyBlue
        Me.btngenerarcomisiones.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btngenerarcomisiones.Location = New System.Drawing.Point(51, 242)
        Me.btngenerarcomisiones.Margin = New System.Windows.Forms.Padding(4)
        Me.btngenerarcomisiones.Name = "btngenerarcomisiones"
        Me.btngenerarcomisiones.Size = New System.Drawing.Size(394, 30)
        Me.btngenerarcomisiones.TabIndex = 3
        Me.btngenerarcomisiones.Text = "Generar Comisiones"
        Me.btngenerarcomisiones.UseVisualStyleBackColor = False
        '
        'Fecha1
        '
        Me.Fecha1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Fecha1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Fecha1.FechaDate = New Date(2024, 6, 12, 0, 0, 0, 0)
        Me.Fecha1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Fecha1.Location = New System.Drawing.Point(191, 13)
        Me.Fecha1.Margin = New System.Windows.Forms.Padding(4)
        Me.Fecha1.MaxLength = 10
        Me.Fecha1.Name = "Fecha1"
        Me.Fecha1.Size = New System.Drawing.Size(254, 22)
        Me.Fecha1.TabIndex = 5
        Me.Fecha1.Text = "12/06/2024"
        Me.Fecha1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Fecha2
        '
        Me.Fecha2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Fecha2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Fecha2.FechaDate = New Date(2024, 6, 21, 0, 0, 0, 0)
        Me.Fecha2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Fecha2.Location = New System.Drawing.Point(595, 13)
        Me.Fecha2.Margin = New System.Windows.Forms.Padding(4)
        Me.Fecha2.MaxLength = 10
        Me.Fecha2.Name = "Fecha2"
        Me.Fecha2.Size = New System.Drawing.Size(254, 22)
        Me.Fecha2.TabIndex = 11
        Me.Fecha2.Text = "21/06/2024"
        Me.Fecha2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl2
        '
        Me.lbl2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lbl2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl2.Location = New System.Drawing.Point(509, 13)
        Me.lbl2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl2.Name = "lbl2"
        Me.lbl2.Size = New System.Drawing.Size(95, 20)
        Me.lbl2.TabIndex = 10
        Me.lbl2.Text = "Hasta Fecha"
        Me.lbl2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'panelespera
        '
        Me.panelespera.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.panelespera.BackColor = System.Drawing.Color.White
        Me.panelespera.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panelespera.Controls.Add(Me.lblespera)
        Me.panelespera.Controls.Add(Me.pbespera)
        Me.panelespera.Location = New System.Drawing.Point(357, 54)
        Me.panelespera.Name = "panelespera"
        Me.panelespera.Size = New System.Drawing.Size(206, 175)
        Me.panelespera.TabIndex = 18
        '
        'lblespera
        '
        Me.lblespera.Font = New System.Drawing.Font("Consolas", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblespera.Location = New System.Drawing.Point(1, 129)
        Me.lblespera.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblespera.Name = "lblespera"
        Me.lblespera.Size = New System.Drawing.Size(206, 27)
        Me.lblespera.TabIndex = 19
        Me.lblespera.Text = "Procesando.."
        Me.lblespera.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pbespera
        '
        Me.pbespera.Image = My.Resources.Resources.load
        Me.pbespera.Location = New System.Drawing.Point(27, 17)
        Me.pbespera.Name = "pbespera"
        Me.pbespera.Size = New System.Drawing.Size(147, 104)
        Me.pbespera.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbespera.TabIndex = 17
        Me.pbespera.TabStop = False
        '
        'panelfinalizado
        '
        Me.panelfinalizado.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.panelfinalizado.BackColor = System.Drawing.Color.White
        Me.panelfinalizado.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panelfinalizado.Controls.Add(Me.Label1)
        Me.panelfinalizado.Controls.Add(Me.PictureBox1)
        Me.panelfinalizado.Location = New System.Drawing.Point(357, 55)
        Me.panelfinalizado.Name = "panelfinalizado"
        Me.panelfinalizado.Size = New System.Drawing.Size(201, 174)
        Me.panelfinalizado.TabIndex = 20
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Consolas", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(28, 126)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(142, 37)
        Me.Label1.TabIndex = 19
        Me.Label1.Text = "Completado!"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.COMPLETADO1
        Me.PictureBox1.Location = New System.Drawing.Point(28, 14)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(142, 104)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 17
        Me.PictureBox1.TabStop = False
        '
        'timerfinalizado
        '
        Me.timerfinalizado.Interval = 1000
        '
        'timeresperaa
        '
        Me.timeresperaa.Interval = 700
        '
        'Button1
        '
        Me.Button1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Button1.BackColor = System.Drawing.Color.Crimson
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.SystemColors.ButtonFace
        Me.Button1.Location = New System.Drawing.Point(483, 242)
        Me.Button1.Margin = New System.Windows.Forms.Padding(4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(394, 30)
        Me.Button1.TabIndex = 21
        Me.Button1.Text = "Eliminar Proceso"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'GeneracionDeComisiones
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(935, 285)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.panelfinalizado)
        Me.Controls.Add(Me.panelespera)
        Me.Controls.Add(Me.Fecha2)
        Me.Controls.Add(Me.lbl2)
        Me.Controls.Add(Me.Fecha1)
        Me.Controls.Add(Me.btngenerarcomisiones)
        Me.Controls.Add(Me.lbl1)
        Me.Controls.Add(Me.datagridcomisiones)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(951, 324)
        Me.MinimumSize = New System.Drawing.Size(951, 324)
        Me.Name = "GeneracionDeComisiones"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Generacion de Comisiones"
        CType(Me.datagridcomisiones, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelespera.ResumeLayout(False)
        CType(Me.pbespera, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelfinalizado.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents datagridcomisiones As DataGridView
    Friend WithEvents lbl1 As Label
    Friend WithEvents btngenerarcomisiones As Button
    Friend WithEvents Fecha1 As Fecha.Fecha
    Friend WithEvents Fecha2 As Fecha.Fecha
    Friend WithEvents lbl2 As Label
    Friend WithEvents pbespera As PictureBox
    Friend WithEvents panelespera As Panel
    Friend WithEvents lblespera As Label
    Friend WithEvents panelfinalizado As Panel
    Friend WithEvents Label1 As Label
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents timerfinalizado As Timer
    Friend WithEvents timeresperaa As Timer
    Friend WithEvents Button1 As Button
End Class
End Namespace
