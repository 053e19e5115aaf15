' Partial form class that sets up a sales-quote screen: its fields create service objects,
' DataSets and amount inputs for each form instance, and the constructor prepares the form in a
' fixed order. It builds the form's tables, clears the form, wires events on the containers, then
' applies configuration.
Namespace Stock
Partial Public Class VentasPresupuesto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Field initializers run before the constructor body, so these objects exist by the time the
    ''' constructor calls start.
    ''' </summary>
    Dim sentVentas As New SentVentas.Ventas
    Dim sentFuncion As New Funcion.Funcion
    Dim sentIva As New SentIva.IVA
    Dim SentCierreCaja As New SentCierreCaja.CierreCaja
    Dim sentautorizacion As New SentAutorizacion.Autorizacion
    Dim sentdetpc As New SentDetallePc.DetPc
    Dim SentSaldoCliente As New SentSaldoCliente.SaldoCliente
    Dim dtDatos As New DataTable
    ''' <summary>
    ''' CargarDatos and aceptar start True; the four modificar flags start False.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    Dim modificarFormaCobro As Boolean = False
    Dim modificarCheque As Boolean = False
    Dim modificarTarjeta As Boolean = False
    Dim modificarNotaCredito As Boolean = False
    Dim aceptar As Boolean = True
    Dim cotizacion As New TxtMoneda.TxtMoneda
    Dim importeFactura As New TxtMoneda.TxtMoneda
    Dim importeFormaCobro As New TxtMoneda.TxtMoneda
    Dim Sucursal As String = ""
    Dim Ip As String = ""
    Dim txtPrecio As New TxtMoneda.TxtMoneda
    Dim cotizacion1 As New TxtMoneda.TxtMoneda
    Dim cotizacion2 As New TxtMoneda.TxtMoneda
    Dim autorizadescu As Long = 0
    Dim autorizavenci As Long = 0
    Dim autorizalimi As Long = 0
    Dim sentProductos As New SentProducto.Producto
    Dim direccionImagen As String = ""
    Dim direccionTemporal As String = ""
    Dim ds As New DataSet
    Dim DsMover As New DataSet
    Dim dsdatos As New DataSet
    Dim NumeroCaja1 As Long = 0
    Dim opcion As Integer = 0
    Dim celNumero As String = ""
    Dim celNumero1 As String = ""

    Public Sub New()
        InitializeComponent()
        ' The tables are built before limpiar and Configuraciones run, so both calls find them
        ' already created.
        MakeTable()
        MakeTableFpago()
        MakeTableFormaCobro()
        MakeTableCheque()
        MakeTableTarjeta()
        MakeTableNotaCredito()
        MakeTablePresupuestoVenta()
        limpiar()
        ' Events are wired once for the form itself and once for each listed panel, tab control
        ' and tab page.
        Principal.AsignarEventos(Me)
        Principal.AsignarEventos(Panel1)
        Principal.AsignarEventos(Panel2)
        Principal.AsignarEventos(Panel3)
        Principal.AsignarEventos(TabControl1)
        Principal.AsignarEventos(TabPage2)
        Principal.AsignarEventos(TabPage3)
        Principal.AsignarEventos(TabPage4)
        Principal.AsignarEventos(TabPage5)
        Configuraciones()
    End Sub

    ''' <summary>
    ''' components is released only when disposing is True, not during finalization.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If components IsNot Nothing Then components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
End Namespace
