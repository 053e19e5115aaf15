Namespace Stock
''' <summary>
''' Informes > Norvodor Movil > Ventas > Recorrido del Vendedor and Notificación de Ventas: the
''' seller's round over the sales sent from the mobile (VENTAS), counted as frmPedidosPorRecorrido
''' counts the orders.
''' </summary>
Public Class frmVentasPorRecorrido
    Inherits frmPedidosPorRecorrido

    Public Sub New()
        MyBase.New()
        tabla = "VENTAS"
        Me.Text = "Ventas por Recorrido"
    End Sub
End Class
End Namespace
