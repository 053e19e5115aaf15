Namespace stock
''' <summary>What the 2023 quote screen calls and no file holds: its Sub New and the quote's print on the machine's printer.</summary>
Partial Public Class PresupuestoUnif2023

    ''' <summary>The screen with its data classes and tables, as its copy PresupuestoVentaTigre makes them.</summary>
    Public Sub New()
        sentFuncion = New Funcion.Funcion()
        sentfuncion2 = New Funcion.Cadenas()
        sentPresupuestoVenta = New SentPresupuestoVenta.PresupuestoVenta()
        sentIva = New SentIva.Iva()
        Me.SentSaldoCliente = New SentSaldoCliente.SaldoCliente()
        sentdetpc = New SentDetallePc.DetPc()
        Me.SentVentas = New SentVentas.Ventas()
        myDataSet = New System.Data.DataSet("myDataSet")
        myDataSet2 = New System.Data.DataSet("myDataSet2")
        detPresupuestoVentas = New System.Data.DataTable("detPresupuestoVentas")
        detCobranza = New System.Data.DataTable("detCobranza")
        detPrecio = New System.Data.DataTable()
        CargarDatos = True
        dsRecorrer = New System.Data.DataSet()
        dsMoverPresupuestoVentas = New System.Data.DataSet()
        Estado = 1
        detPresupuestoVentas2 = New System.Data.DataTable()
        txtPrecio = New TxtMoneda.TxtMoneda()
        estadotxt = New System.Windows.Forms.TextBox()
        TablaIva = New System.Data.DataTable()
        dsIva2 = New System.Data.DataSet()
        TablaDescuento = New System.Data.DataTable()
        dsDescuento = New System.Data.DataSet()
        tipoventaneta = 0
        InitializeComponent()
    End Sub

    Private Sub ImpPresupuesto(ByVal impresora As String, ByVal impresora2 As String)
        ImprimirPresupuestoEn(impresora, CLng(TextBox1.Text), canDecimales)
    End Sub

End Class
End Namespace
