Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AgregarEmpresa
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtruc = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtdescripcion = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtcodigo = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnagregarempresa = New System.Windows.Forms.Button()
        Me.txtenlace = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnagregarlogo = New System.Windows.Forms.Button()
        Me.txtnombrelogo = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnlimpiar = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'txtruc
        '
        Me.txtruc.Location = New System.Drawing.Point(165, 91)
        Me.txtruc.Margin = New System.Windows.Forms.Padding(4)
        Me.txtruc.Name = "txtruc"
        Me.txtruc.Size = New System.Drawing.Size(215, 22)
        Me.txtruc.TabIndex = 17
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(11, 89)
        Me.Label3.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(156, 31)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "RUC"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtdescripcion
        '
        Me.txtdescripcion.Location = New System.Drawing.Point(165, 53)
        Me.txtdescripcion.Margin = New System.Windows.Forms.Padding(4)
        Me.txtdescripcion.Name = "txtdescripcion"
        Me.txtdescripcion.Size = New System.Drawing.Size(283, 22)
        Me.txtdescripcion.TabIndex = 14
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(11, 50)
        Me.Label2.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(156, 31)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "Descripcion"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtcodigo
        '
        Me.txtcodigo.Location = New System.Drawing.Point(165, 14)
        Me.txtcodigo.Margin = New System.Windows.Forms.Padding(4)
        Me.txtcodigo.Name = "txtcodigo"
        Me.txtcodigo.Size = New System.Drawing.Size(215, 22)
        Me.txtcodigo.TabIndex = 12
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(11, 11)
        Me.Label1.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(156, 31)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Codigo"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnagregarempresa
        '
        Me.btnagregarempresa.Location = New System.Drawing.Point(259, 219)
        Me.btnagregarempresa.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.btnagregarempresa.Name = "btnagregarempresa"
        Me.btnagregarempresa.Size = New System.Drawing.Size(189, 31)
        Me.btnagregarempresa.TabIndex = 10
        Me.btnagregarempresa.Text = "Agregar Empresa"
        Me.btnagregarempresa.UseVisualStyleBackColor = True
        '
        'txtenlace
        '
        Me.txtenlace.Location = New System.Drawing.Point(165, 133)
        Me.txtenlace.Margin = New System.Windows.Forms.Padding(4)
        Me.txtenlace.Name = "txtenlace"
        Me.txtenlace.Size = New System.Drawing.Size(283, 22)
        Me.txtenlace.TabIndex = 19
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(11, 130)
        Me.Label4.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(156, 31)
        Me.Label4.TabIndex = 18
        Me.Label4.Text = "Enlace"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnagregarlogo
        '
        Me.btnagregarlogo.Location = New System.Drawing.Point(459, 170)
        Me.btnagregarlogo.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.btnagregarlogo.Name = "btnagregarlogo"
        Me.btnagregarlogo.Size = New System.Drawing.Size(71, 31)
        Me.btnagregarlogo.TabIndex = 20
        Me.btnagregarlogo.Text = "Cargar"
        Me.btnagregarlogo.UseVisualStyleBackColor = True
        '
        'txtnombrelogo
        '
        Me.txtnombrelogo.Location = New System.Drawing.Point(165, 175)
        Me.txtnombrelogo.Margin = New System.Windows.Forms.Padding(4)
        Me.txtnombrelogo.Name = "txtnombrelogo"
        Me.txtnombrelogo.Size = New System.Drawing.Size(283, 22)
        Me.txtnombrelogo.TabIndex = 22
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(11, 172)
        Me.Label5.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(156, 31)
        Me.Label5.TabIndex = 21
        Me.Label5.Text = "Imagen del Logo"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnlimpiar
        '
        Me.btnlimpiar.Location = New System.Drawing.Point(459, 219)
        Me.btnlimpiar.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.btnlimpiar.Name = "btnlimpiar"
        Me.btnlimpiar.Size = New System.Drawing.Size(71, 31)
        Me.btnlimpiar.TabIndex = 23
        Me.btnlimpiar.Text = "Limpiar"
        Me.btnlimpiar.UseVisualStyleBackColor = True
        '
        'AgregarEmpresa
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(548, 271)
        Me.Controls.Add(Me.btnlimpiar)
        Me.Controls.Add(Me.txtnombrelogo)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btnagregarlogo)
        Me.Controls.Add(Me.txtenlace)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtruc)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtdescripcion)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtcodigo)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnagregarempresa)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(564, 310)
        Me.MinimumSize = New System.Drawing.Size(564, 310)
        Me.Name = "AgregarEmpresa"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "AgregarEmpresa"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents txtruc As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents txtdescripcion As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtcodigo As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents btnagregarempresa As Button
    Friend WithEvents txtenlace As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents btnagregarlogo As Button
    Friend WithEvents txtnombrelogo As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents btnlimpiar As Button
End Class
End Namespace
