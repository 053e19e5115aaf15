Namespace Stock
''' <summary>
''' The lines of the remission note before it is printed: the sales screens hand their detRemision
''' table (Lin, Codigo, Descripcion, Cantidad, Eliminado, CodProducto) in Tag, and print the same
''' table after the dialog closes. It lists the lines that were not removed from the sale and lets
''' the quantity sent (Cantidad) be changed.
''' </summary>
Public Class Remision
    Inherits System.Windows.Forms.Form

    Friend WithEvents dgDetalle As System.Windows.Forms.DataGridView
    Friend WithEvents btnAceptar As System.Windows.Forms.Button

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.dgDetalle = New System.Windows.Forms.DataGridView
        Me.btnAceptar = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.dgDetalle.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        Me.dgDetalle.AllowUserToAddRows = False
        Me.dgDetalle.AllowUserToDeleteRows = False
        Me.dgDetalle.RowHeadersVisible = False
        Me.dgDetalle.Location = New System.Drawing.Point(12, 12)
        Me.dgDetalle.Size = New System.Drawing.Size(536, 260)
        Me.dgDetalle.TabIndex = 0
        Me.btnAceptar.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Me.btnAceptar.Location = New System.Drawing.Point(464, 282)
        Me.btnAceptar.Size = New System.Drawing.Size(84, 23)
        Me.btnAceptar.TabIndex = 1
        Me.btnAceptar.Text = "&Aceptar"
        Me.ClientSize = New System.Drawing.Size(560, 316)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.dgDetalle, Me.btnAceptar})
        Me.MinimizeBox = False
        Me.Name = "Remision"
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "Nota de Remisión"
        Me.ResumeLayout(False)
    End Sub

    Private Sub Remision_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim detalle As DataTable = TryCast(Me.Tag, DataTable)
        If detalle Is Nothing Then Exit Sub
        Dim vista As New DataView(detalle, "ISNULL(Eliminado, 0) = 0", "Lin", DataViewRowState.CurrentRows)
        dgDetalle.DataSource = vista
        For Each columna As DataGridViewColumn In dgDetalle.Columns
            columna.ReadOnly = columna.Name <> "Cantidad"
            columna.Visible = columna.Name <> "Eliminado" AndAlso columna.Name <> "CodProducto"
        Next
        dgDetalle.Columns("Descripcion").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        dgDetalle.EndEdit()
        Me.Close()
    End Sub
End Class
End Namespace
