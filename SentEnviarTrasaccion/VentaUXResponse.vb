''' <summary>
''' Sale reply deserialized from venta-ux or venta-qr; it has the same fields as
''' ConfirmacionResponse plus bin and nsu, which ConfirmarVenta sends back. Nullable amounts stay
''' Nothing when absent.
''' </summary>
Public Class VentaUXResponse
    Public Property bin As String
    Public Property nsu As String
    Public Property codigoAutorizacion As String
    Public Property codigoComercio As String
    Public Property issuerId As String
    Public Property mensajeDisplay As String
    Public Property montoComision As Integer?
    Public Property montoExtraccion As Integer?
    Public Property montoVuelto As Integer?
    Public Property nombreCliente As String
    Public Property nombreTarjeta As String
    Public Property nroBoleta As String
    Public Property pan As String
    Public Property saldo As Integer?
End Class
