Namespace Stock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AgregarSerial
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
        Me.btnagregarserial = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtnumeroserial = New System.Windows.Forms.TextBox()
        Me.txtempresa = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblempresa = New System.Windows.Forms.Label()
        Me.txtnumeroip = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chbactivado = New System.Windows.Forms.CheckBox()
        Me.chbbloqueado = New System.Windows.Forms.CheckBox()
        Me.dgseriales = New System.Windows.Forms.DataGridView()
        Me.btnnuevo = New System.Windows.Forms.Button()
        CType(Me.dgseriales, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnagregarserial
        '
        Me.btnagregarserial.Location = New System.Drawing.Point(16, 140)
        Me.btnagregarserial.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnagregarserial.Name = "btnagregarserial"
        Me.btnagregarserial.Size = New System.Drawing.Size(142, 25)
        Me.btnagregarserial.TabIndex = 0
        Me.btnagregarserial.Text = "Agregar Serial"
        Me.btnagregarserial.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(13, 9)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(117, 25)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Numero Serial"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtnumeroserial
        '
        Me.txtnumeroserial.Location = New System.Drawing.Point(122, 11)
        Me.txtnumeroserial.Name = "txtnumeroserial"
        Me.txtnumeroserial.Size = New System.Drawing.Size(162, 22)
        Me.txtnumeroserial.TabIndex = 2
        '
        'txtempresa
        '
        Me.txtempresa.Location = New System.Drawing.Point(122, 43)
        Me.txtempresa.Name = "txtempresa"
        Me.txtempresa.Size = New System.Drawing.Size(61, 22)
        Me.txtempresa.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(13, 41)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(117, 25)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Empresa"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblempresa
        '
        Me.lblempresa.Location = New System.Drawing.Point(190, 41)
        Me.lblempresa.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblempresa.Name = "lblempresa"
        Me.lblempresa.Size = New System.Drawing.Size(120, 25)
        Me.lblempresa.TabIndex = 5
        Me.lblempresa.Text = "lblempresa"
        Me.lblempresa.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtnumeroip
        '
        Me.txtnumeroip.Location = New System.Drawing.Point(122, 74)
        Me.txtnumeroip.Name = "txtnumeroip"
        Me.txtnumeroip.Size = New System.Drawing.Size(162, 22)
        Me.txtnumeroip.TabIndex = 7
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(13, 72)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(117, 25)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Numero IP"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chbactivado
        '
        Me.chbactivado.AutoSize = True
        Me.chbactivado.Location = New System.Drawing.Point(101, 113)
        Me.chbactivado.Name = "chbactivado"
        Me.chbactivado.Size = New System.Drawing.Size(82, 18)
        Me.chbactivado.TabIndex = 8
        Me.chbactivado.Text = "Activado"
        Me.chbactivado.UseVisualStyleBackColor = True
        '
        'chbbloqueado
        '
        Me.chbbloqueado.AutoSize = True
        Me.chbbloqueado.Location = New System.Drawing.Point(195, 113)
        Me.chbbloqueado.Name = "chbbloqueado"
        Me.chbbloqueado.Size = New System.Drawing.Size(89, 18)
        Me.chbbloqueado.TabIndex = 9
        Me.chbbloqueado.Text = "Bloqueado"
        Me.chbbloqueado.UseVisualStyleBackColor = True
        '
        'dgseriales
        '
        Me.dgseriales.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgseriales.Location = New System.Drawing.Point(317, 9)
        Me.dgseriales.Name = "dgseriales"
        Me.dgseriales.Size = New System.Drawing.Size(432, 156)
        Me.dgseriales.TabIndex = 10
        '
        'btnnuevo
        '
        Me.btnnuevo.Location = New System.Drawing.Point(177, 140)
        Me.btnnuevo.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnnuevo.Name = "btnnuevo"
        Me.btnnuevo.Size = New System.Drawing.Size(107, 25)
        Me.btnnuevo.TabIndex = 11
        Me.btnnuevo.Text = "Nuevo Serial"
        Me.btnnuevo.UseVisualStyleBackColor = True
        '
        'AgregarSerial
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(761, 177)
        Me.Controls.Add(Me.btnnuevo)
        Me.Controls.Add(Me.dgseriales)
        Me.Controls.Add(Me.chbbloqueado)
        Me.Controls.Add(Me.chbactivado)
        Me.Controls.Add(Me.txtnumeroip)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblempresa)
        Me.Controls.Add(Me.txtempresa)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtnumeroserial)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnagregarserial)
        Me.Font = New System.Drawing.Font("Consolas", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(777, 216)
        Me.MinimumSize = New System.Drawing.Size(777, 216)
        Me.Name = "AgregarSerial"
        Me.Text = "Agregar Serial"
        CType(Me.dgseriales, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnagregarserial As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtnumeroserial As System.Windows.Forms.TextBox
    Friend WithEvents txtempresa As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblempresa As System.Windows.Forms.Label
    Friend WithEvents txtnumeroip As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chbactivado As System.Windows.Forms.CheckBox
    Friend WithEvents chbbloqueado As System.Windows.Forms.CheckBox
    Friend WithEvents dgseriales As System.Windows.Forms.DataGridView
    Friend WithEvents btnnuevo As System.Windows.Forms.Button
End Class
End Namespace
