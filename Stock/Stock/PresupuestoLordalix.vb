' Declares only instance fields for a partial class derived from MetroFramework's MetroForm,
' holding its state: readonly helper objects, DataTables, flags, numeric values and TxtMoneda
' controls.
Imports System.Drawing.Color
Imports Funcion
Imports BD.Comunes
Imports System.Data.SqlClient
Imports FE.must
Imports TxtMoneda
Imports Reportes

Namespace Stock
Partial Public Class PresupuestoLordalix
    Inherits MetroFramework.Forms.MetroForm

    ' Presupuestos
    Private ReadOnly sentPresupuesto As SentPresupuesto.Presupuesto
    ''' <summary>
    ''' ReadOnly fields can be assigned only in a declaration or constructor.
    ''' </summary>
    Private ReadOnly sentIva As SentIva.Iva
    Private espedido As Boolean

    Private dtCodigo, dtDescripcion, dtDatos As DataTable

    Private detPrecio As DataTable
    Private detPresupuesto As DataTable
    ''' <summary>
    ''' These are Strings, not System.Drawing.Color values.
    ''' </summary>
    Private Color1, Color2 As String
    Private CargarDatos As Boolean
    Private LimiteCredito As Decimal
    Private ClienteExento As Integer
    Private diasVencimiento As Integer
    Private precioventalista As Decimal
    Private CargarFormaPago As Integer
    Private PrecioSinIva As Decimal
    Private actualizaDetalle As Boolean
    ''' <summary>
    ''' Each Linea field pairs with the EstadoDetalle field of the same suffix, and all start at 0.
    ''' </summary>
    Private Linea, Linea_2, Linea_3, Linea_6, Linea_7 As Integer
    Private EstadoDetalle, EstadoDetalle2, EstadoDetalle3, EstadoDetalle6, EstadoDetalle7 As Integer

    Private canDecimales As Integer

    Private codmoneda As Long
    Private cantidadcuotas As Decimal

    Private frecuencia As Decimal
    Private descuentogra As Decimal
    Private descuentoexe As Decimal

    ''' <summary>
    ''' Public, so other classes can read and set it directly.
    ''' </summary>
    Public RetornarPrioridad As Integer
    Private ReadOnly Sucursal As String
    Private Ip As String
    ''' <summary>
    ''' ReadOnly fixes the reference, but the control's own properties can still change.
    ''' </summary>
    Private ReadOnly txtPrecio As TxtMoneda.TxtMoneda
    Private cotizacion1, cotizacion2 As TxtMoneda.TxtMoneda
    Private productoDescuento As Boolean

    Private listaprecio As Long

    Private components As System.ComponentModel.IContainer

End Class
End Namespace
