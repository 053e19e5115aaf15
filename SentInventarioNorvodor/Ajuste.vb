''' <summary>
''' Plain data holder whose constructor copies each argument into the same-named public field,
''' except totalajuste, which fills totalcostoajuste; Detalle keeps the caller's list reference, so
''' later changes to that list show here.
''' </summary>
Public Class Ajuste
    Public codsucursal As Integer
    Public cotizacion1 As Double
    Public cotizacion2 As Double
    Public numajuste As String
    Public totalcostoajuste As Double


    Public Detalle As List(Of AjusteDetalle)


    Public Sub New(codsucursal As Integer, cotizacion1 As Double, cotizacion2 As Double, numajuste As String, totalajuste As Double, Detalle As List(Of AjusteDetalle))
        Me.codsucursal = codsucursal
        Me.cotizacion1 = cotizacion1
        Me.cotizacion2 = cotizacion2
        Me.numajuste = numajuste
        Me.totalcostoajuste = totalajuste
        Me.Detalle = Detalle
    End Sub
End Class
