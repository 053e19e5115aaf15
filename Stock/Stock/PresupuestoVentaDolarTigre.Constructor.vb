Namespace stock
''' <summary>
''' What the dollar quote screen (Tigre) uses and its files lack: the quote's data set, the hidden
''' status box and the rate of the line's currency that its handlers read, its data classes and tables
''' made in a Sub New (as its copy PresupuestoVentaTigre makes them), and the print.
''' </summary>
Partial Public Class PresupuestoVentaDolarTigre

    Dim dsMoverPresupuestoVentas As New DataSet
    Dim estadotxt As New TextBox
    Dim cotizacionMP As Decimal

    ''' <summary>The screen with its data classes and tables, as its copy PresupuestoVentaTigre makes them.</summary>
    Public Sub New()
        sentPresupuestoVenta = New SentPresupuestoVenta.PresupuestoVenta()
        sentIva = New SentIva.Iva()
        Me.SentSaldoCliente = New SentSaldoCliente.SaldoCliente()
        sentdetpc = New SentDetallePc.DetPc()
        Me.SentVentas = New SentVentas.Ventas()
        myDataSet = New System.Data.DataSet("myDataSet")
        detPresupuestoVentas = New System.Data.DataTable("detPresupuestoVentas")
        detCobranza = New System.Data.DataTable("detCobranza")
        detPrecio = New System.Data.DataTable()
        CargarDatos = True
        dsRecorrer = New System.Data.DataSet()
        detPresupuestoVentas2 = New System.Data.DataTable()
        txtPrecio = New TxtMoneda.TxtMoneda()
        TablaIva = New System.Data.DataTable()
        TablaDescuento = New System.Data.DataTable()
        dsDescuento = New System.Data.DataSet()
        tipoventaneta = 0
        InitializeComponent()
    End Sub

    Private Sub ImpPresupuesto(ByVal impresora As String)
        ImprimirPresupuestoEn(impresora, CLng(TextBox1.Text), canDecimales)
    End Sub

End Class
End Namespace
