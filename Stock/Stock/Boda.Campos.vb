Namespace Stock
''' <summary>The fields of the wedding list that its main file lacks, as its copy VentasPresupuesto declares them.</summary>
Partial Public Class Boda

    Dim dtCodigo As DataTable
    Dim dtDescripcion As DataTable
    Dim detPrecio As DataTable
    Dim Color1 As String
    Dim Color2 As String
    Dim CargarFormaPago As Integer
    Dim actualizaDetalle As Boolean
    Dim EstadoDetalle2 As Integer
    Dim EstadoDetalle3 As Integer
    Dim EstadoDetalle6 As Integer
    Dim EstadoDetalle7 As Integer
    Dim codmoneda As Long
    Dim cantidadcuotas As Decimal
    Dim frecuencia As Decimal
    Dim descuentogra As Decimal
    Dim descuentoexe As Decimal

End Class
End Namespace
