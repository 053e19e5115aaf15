Namespace Stock
''' <summary>
''' The plain report screens of the menu that list rows of a date range: Desde and Hasta (whole
''' days), Mostrar fills the grid with the rows of Datos for the session's company. Notificaciones,
''' RangoCenso, RankingTransferenciaCantidad, RangoResumenVentaCliente and LibroVentaR90Form say
''' which rows.
''' </summary>
Public MustInherit Class RangoGrilla
    Inherits MetroFramework.Forms.MetroForm

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Fecha1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Fecha2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents cmdMostrar As System.Windows.Forms.Button
    Friend WithEvents dgDatos As System.Windows.Forms.DataGridView

    Protected Sub New(ByVal titulo As String)
        MyBase.New()
        InitializeComponent()
        Me.Text = titulo
    End Sub

    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Fecha1 = New System.Windows.Forms.DateTimePicker
        Me.Fecha2 = New System.Windows.Forms.DateTimePicker
        Me.cmdMostrar = New System.Windows.Forms.Button
        Me.dgDatos = New System.Windows.Forms.DataGridView
        Me.SuspendLayout()
        Me.Label1.Location = New System.Drawing.Point(24, 70)
        Me.Label1.Size = New System.Drawing.Size(80, 20)
        Me.Label1.Text = "Desde Fecha"
        Me.Fecha1.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.Fecha1.Location = New System.Drawing.Point(110, 68)
        Me.Fecha1.Size = New System.Drawing.Size(110, 20)
        Me.Fecha1.TabIndex = 0
        Me.Label2.Location = New System.Drawing.Point(240, 70)
        Me.Label2.Size = New System.Drawing.Size(80, 20)
        Me.Label2.Text = "Hasta Fecha"
        Me.Fecha2.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.Fecha2.Location = New System.Drawing.Point(326, 68)
        Me.Fecha2.Size = New System.Drawing.Size(110, 20)
        Me.Fecha2.TabIndex = 1
        Me.cmdMostrar.Location = New System.Drawing.Point(456, 66)
        Me.cmdMostrar.Size = New System.Drawing.Size(84, 24)
        Me.cmdMostrar.TabIndex = 2
        Me.cmdMostrar.Name = "cmdMostrar"
        Me.cmdMostrar.Text = "&Mostrar"
        Me.dgDatos.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        Me.dgDatos.AllowUserToAddRows = False
        Me.dgDatos.AllowUserToDeleteRows = False
        Me.dgDatos.ReadOnly = True
        Me.dgDatos.RowHeadersVisible = False
        Me.dgDatos.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgDatos.Location = New System.Drawing.Point(24, 100)
        Me.dgDatos.Size = New System.Drawing.Size(752, 340)
        Me.dgDatos.TabIndex = 3
        Me.ClientSize = New System.Drawing.Size(800, 460)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.Fecha1, Me.Label2, Me.Fecha2, Me.cmdMostrar, Me.dgDatos})
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>The rows from the start of desde to the end of hasta.</summary>
    Protected MustOverride Function Datos(ByVal desde As Date, ByVal hasta As Date) As DataTable

    Private Sub cmdMostrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        dgDatos.DataSource = Datos(Fecha1.Value.Date, Fecha2.Value.Date.AddDays(1).AddSeconds(-1))
    End Sub
End Class
End Namespace
