Namespace stock
''' <summary>
''' What the dollar net-price quote screen uses and its files lack: the fields its handlers read, as its
''' copy PresupuestoVentaNeto declares them, its data classes and tables made in a Sub New (as that copy
''' makes them), and the print.
''' </summary>
Partial Public Class PresupuestoVentaDolarNeto

    Private ReadOnly SentSaldoCliente As SentSaldoCliente.SaldoCliente
    Private detPrecio As DataTable
    Private detPresupuestoVentas2 As DataTable
    Private ReadOnly estadotxt As TextBox
    Public presupuestoboutique As Boolean
    Private Color1, Color2 As String
    Private CargarFormaPago As Integer
    Private tipocliente As Long
    Private porcen As Decimal
    Private totalsaldo As Decimal
    Private ultimocostociva As Decimal
    Private preciofinal As Decimal
    Private cotizacionMP As Decimal
    Private implx As String
    Private ban As Integer
    Private madre, madretabla As String

    ''' <summary>The screen with its data classes and tables, as its copy PresupuestoVentaNeto makes them.</summary>
    Public Sub New()
        sentFuncion = New Funcion.Funcion()
        sentPresupuestoVenta = New SentPresupuestoVenta.PresupuestoVenta()
        sentIva = New SentIva.Iva()
        sentdetpc = New SentDetallePc.DetPc()
        Me.SentVentas = New SentVentas.Ventas()
        Me.SentSaldoCliente = New SentSaldoCliente.SaldoCliente()
        myDataSet = New System.Data.DataSet("myDataSet")
        detPresupuestoVentas = New System.Data.DataTable("detPresupuestoVentas")
        detCobranza = New System.Data.DataTable("detCobranza")
        detPrecio = New System.Data.DataTable()
        detPresupuestoVentas2 = New System.Data.DataTable()
        estadotxt = New System.Windows.Forms.TextBox()
        CargarDatos = True
        dsRecorrer = New System.Data.DataSet()
        dsMoverPresupuestoVentas = New System.Data.DataSet()
        txtPrecio = New TxtMoneda.TxtMoneda()
        TablaIva = New System.Data.DataTable()
        dsIva2 = New System.Data.DataSet()
        TablaDescuento = New System.Data.DataTable()
        dsDescuento = New System.Data.DataSet()
        tipoventaneta = 1
        InitializeComponent()
    End Sub

    Private Sub ImpPresupuesto(ByVal impresora As String, ByVal impresora2 As String)
        ImprimirPresupuestoEn(impresora, CLng(TextBox1.Text), canDecimales)
    End Sub

End Class
End Namespace
