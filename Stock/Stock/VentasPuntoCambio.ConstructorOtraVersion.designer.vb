Namespace Stock
Partial Public Class VentasPuntoCambio
    Inherits System.Windows.Forms.Form

    Public Sub New()
        sentFuncion = New Funcion.Funcion()
        sentfuncion2 = New Funcion.Cadenas()
        sentVentasPunto = New SentVentas.Ventas()
        sentIva = New SentIva.IVA()
        Me.SentSaldoCliente = New Global.SentSaldoCliente.SaldoCliente()
        sentautorizacion = New SentAutorizacion.Autorizacion()
        sentdetpc = New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle()
        Me.SentCierreCaja = New Global.SentCierreCaja.CierreCaja()
        sentinformes = New SentInformes.Informes()
        myDataSet = New System.Data.DataSet("myDataSet")
        myDataSet2 = New System.Data.DataSet("myDataSet2")
        detVentasPunto = New System.Data.DataTable("detVentasPunto")
        detCobranza = New System.Data.DataTable("detCobranza")
        detPrecio = New System.Data.DataTable()
        detRemision = New System.Data.DataTable("detRemision")
        CargarDatos = True
        dsRecorrer = New System.Data.DataSet()
        dsMoverVentasPunto = New System.Data.DataSet()
        detVentasPunto2 = New System.Data.DataTable()
        txtPrecio = New TxtMoneda.TxtMoneda()
        autorizavenci = 0
        autorizalimi = 0
        estadotxt = New System.Windows.Forms.TextBox()
        presiona = 9
        modificarFormaCobro = False
        modificarCheque = False
        modificarTarjeta = False
        modificarNotaCredito = False
        aceptar = True
        cotizacion = New TxtMoneda.TxtMoneda()
        cotizacion1 = New TxtMoneda.TxtMoneda()
        cotizacion2 = New TxtMoneda.TxtMoneda()
        importeFactura = New TxtMoneda.TxtMoneda()
        importeFormaCobro = New TxtMoneda.TxtMoneda()
        opcion = 0
        impresion = 0
        PorVendedor = 0D
        PorcenEnc = 0D
        PorEncargado = PorcenEnc
        NumeroCaja1 = 0
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
End Class
End Namespace
