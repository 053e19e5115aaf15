Namespace Stock
''' <summary>
''' The import of an advances sheet for Planilla de Adelantos: the workbook and its sheet, read as
''' Planilla de Orden de Trabajo reads its sheets (SentOTFennobex.Orden.Importar, the first row the
''' columns' names: Codoperacion, Agecod, FechaAdelanto, Adelanto, Zona, DesZona, agente, cedula,
''' interb). After Aceptar, dtExtractoCuenta holds the sheet's rows; after Cancelar, none.
''' </summary>
Public Class PlanillaAdelantos
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents cmdUbicacion As System.Windows.Forms.Button
    Friend WithEvents cmdAceptar As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button

    Public dtExtractoCuenta As New DataTable("dtExtractoCuenta")

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.cmdUbicacion = New System.Windows.Forms.Button
        Me.cmdAceptar = New System.Windows.Forms.Button
        Me.cmdCancelar = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Size = New System.Drawing.Size(80, 20)
        Me.Label1.Text = "Archivo"
        Me.Label2.Location = New System.Drawing.Point(12, 40)
        Me.Label2.Size = New System.Drawing.Size(80, 20)
        Me.Label2.Text = "Hoja"
        Me.TextBox1.Location = New System.Drawing.Point(96, 12)
        Me.TextBox1.Size = New System.Drawing.Size(280, 20)
        Me.TextBox1.TabIndex = 0
        Me.cmdUbicacion.Location = New System.Drawing.Point(380, 10)
        Me.cmdUbicacion.Size = New System.Drawing.Size(32, 23)
        Me.cmdUbicacion.TabIndex = 1
        Me.cmdUbicacion.Text = "..."
        Me.TextBox2.Location = New System.Drawing.Point(96, 40)
        Me.TextBox2.Size = New System.Drawing.Size(160, 20)
        Me.TextBox2.TabIndex = 2
        Me.TextBox2.Text = "Hoja1"
        Me.cmdAceptar.Location = New System.Drawing.Point(116, 76)
        Me.cmdAceptar.Size = New System.Drawing.Size(96, 23)
        Me.cmdAceptar.TabIndex = 3
        Me.cmdAceptar.Text = "&Aceptar"
        Me.cmdCancelar.Location = New System.Drawing.Point(228, 76)
        Me.cmdCancelar.Size = New System.Drawing.Size(96, 23)
        Me.cmdCancelar.TabIndex = 4
        Me.cmdCancelar.Text = "&Cancelar"
        Me.AcceptButton = Me.cmdAceptar
        Me.CancelButton = Me.cmdCancelar
        Me.ClientSize = New System.Drawing.Size(424, 112)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.Label2, Me.TextBox1, Me.TextBox2, Me.cmdUbicacion, Me.cmdAceptar, Me.cmdCancelar})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PlanillaAdelantos"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Importar Planilla de Adelantos"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Private Sub cmdUbicacion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUbicacion.Click
        Using archivo As New OpenFileDialog With {.Title = "Seleccione el Archivo de origen....", .Filter = "Libros de Microsoft Excel (*.xls;*.xlsx)|*.xls;*.xlsx"}
            If archivo.ShowDialog = DialogResult.OK Then TextBox1.Text = archivo.FileName
        End Using
    End Sub

    Private Sub cmdAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptar.Click
        Dim hoja As DataTable = New SentOTFennobex.Orden().Importar(TextBox1.Text.Trim, TextBox2.Text.Trim, "")
        If hoja IsNot Nothing Then dtExtractoCuenta = hoja
        Me.Close()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Me.Close()
    End Sub
End Class
End Namespace
