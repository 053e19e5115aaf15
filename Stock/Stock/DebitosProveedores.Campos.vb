' Declares the form-level fields that every part of the partial DebitosProveedores Windows form
' shares.
#Region "Librerias"
Imports System.Data.SqlClient
Imports admFormaPago
Imports admPedidoOT
Imports sentMantenimientoPrecio
Imports SentFacturaAPagar.FacturaAPagar
Imports SentProducto.Productos
Imports Reportes
#End Region

Namespace Stock
Partial Public Class DebitosProveedores
    Inherits System.Windows.Forms.Form

#Region "Variables"
    ''' <summary>
    ''' No table is created here, so each stays Nothing until it is assigned, and modificaPagos
    ''' starts at zero.
    ''' </summary>
    Dim detFormaPago As DataTable
    Dim dtCheque As DataTable
    Dim dtTarjeta As DataTable
    Dim dtNotaCredito As DataTable
    Dim modificaPagos As Integer

#End Region

End Class
End Namespace
