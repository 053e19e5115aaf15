''' <summary>
''' Reply of the pos/descuento call, filled by Json.NET; the Integer? amounts and saldo stay Nothing
''' when the JSON omits them or sends null.
''' </summary>
Public Class ConfirmacionResponse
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
