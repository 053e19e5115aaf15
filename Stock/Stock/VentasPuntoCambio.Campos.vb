' Holds public and private state fields for the VentasPuntoCambio Windows Forms form, whose class
' is split across partial files. The imports bring database, SQL Server client and printing
' namespaces into scope for the whole class.
Imports Funcion.BD

Imports BD.BD

Imports SentClientes.SentClientes

Imports SentCuentaProductoSucursal.SentCuentaProductoSucursal

Imports System.Data

Imports System.Data.SqlClient

Imports SentClientesCtaBancaria.SentClientesCtaBancaria

Imports SentProducto.Producto

Imports QuaneRio.Inventario

Imports SentCategoria.Categoria

Imports SentConcepto.Concepto

Imports sentLimiteCredito.LimiteCredito

Imports SentCotizaciones.Cotizaciones

Imports SentVentas.Ventas

Imports ZalroRex.Cobranzas

Imports SentPresupuesto.Presupuesto

Imports sentEntregaMercaderia.EntregaMercaderia

Imports SentDevolucion.Devolucion

Imports SentRangoComprobanteDetalle.SentRangoComprobanteDetalle

Imports SentAjustes.Ajustes

Imports SentSaldoCliente.SaldoCliente

Imports SentCierreCaja.CierreCaja

Imports SentAutorizacion.Autorizacion

Imports System.Drawing.Printing


Namespace Stock
Partial Public Class VentasPuntoCambio
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both strings are declared in one statement and stay Nothing until assigned.
    ''' </summary>
    Public IpMaquinaSuc, puertoBoleta As String

    Public CodSucursalCaja As Int64

    ''' <summary>
    ''' Being private, it is reachable only from this form's partial class and starts at zero.
    ''' </summary>
    Private presiona As Int64

    Public CodEncargado As String
    ''' <summary>
    ''' Decimal keeps base-ten values exact, avoiding binary floating-point rounding.
    ''' </summary>
    Public PorcenEnc As Decimal

End Class
End Namespace
