Namespace stock
Partial Class PresupuestoVentaNeto
    Inherits System.Windows.Forms.Form

    Public Sub New()
        sentFuncion = New Funcion.Funcion()
        sentfuncion2 = New Funcion.Cadenas()
        sentPresupuestoVenta = New SentPresupuestoVenta.PresupuestoVenta()
        sentIva = New SentIva.Iva()
        Me.SentSaldoCliente = New SentSaldoCliente.SaldoCliente()
        sentdetpc = New SentDetallePc.DetPc()
        Me.SentVentas = New SentVentas.Ventas()
        myDataSet = New DataSet("myDataSet")
        myDataSet2 = New DataSet("myDataSet2")
        detPresupuestoVentas = New DataTable("detPresupuestoVentas")
        detCobranza = New DataTable("detCobranza")
        detPrecio = New DataTable()
        CargarDatos = True
        dsRecorrer = New DataSet()
        dsMoverPresupuestoVentas = New DataSet()
        Estado = 1
        detPresupuestoVentas2 = New DataTable()
        txtPrecio = New TxtMoneda.TxtMoneda()
        estadotxt = New TextBox()
        TablaIva = New DataTable()
        dsIva2 = New DataSet()
        TablaDescuento = New DataTable()
        dsDescuento = New DataSet()
        tipoventaneta = 1
        DecimalesSet2 = 0
        CONSULTADESC = 0D
        predeterminado = ""
        InitializeComponent()
        presupuestoboutique = False
        Me.Text = "Presupuesto Ventas-Neto"
    End Sub

    Public Sub New(ByVal presupuestoboutique As Boolean)
        sentFuncion = New Funcion.Funcion()
        sentfuncion2 = New Funcion.Cadenas()
        sentPresupuestoVenta = New SentPresupuestoVenta.PresupuestoVenta()
        sentIva = New SentIva.Iva()
        Me.SentSaldoCliente = New SentSaldoCliente.SaldoCliente()
        sentdetpc = New SentDetallePc.DetPc()
        Me.SentVentas = New SentVentas.Ventas()
        myDataSet = New DataSet("myDataSet")
        myDataSet2 = New DataSet("myDataSet2")
        detPresupuestoVentas = New DataTable("detPresupuestoVentas")
        detCobranza = New DataTable("detCobranza")
        detPrecio = New DataTable()
        CargarDatos = True
        dsRecorrer = New DataSet()
        dsMoverPresupuestoVentas = New DataSet()
        Estado = 1
        detPresupuestoVentas2 = New DataTable()
        txtPrecio = New TxtMoneda.TxtMoneda()
        estadotxt = New TextBox()
        TablaIva = New DataTable()
        dsIva2 = New DataSet()
        TablaDescuento = New DataTable()
        dsDescuento = New DataSet()
        tipoventaneta = 1
        DecimalesSet2 = 0
        CONSULTADESC = 0D
        predeterminado = ""
        InitializeComponent()
        Me.presupuestoboutique = presupuestoboutique
        Me.Text = "Presupuesto Boutique"
    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Private WithEvents myDataGrid As DataGrid
    Private WithEvents mydatagrid2 As DataGrid
End Class
End Namespace
