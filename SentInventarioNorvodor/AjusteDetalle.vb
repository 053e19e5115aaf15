''' <summary>
''' Plain data holder for one line of Ajuste.Detalle; the constructor copies product code, adjusted
''' quantity, average cost and last cost into same-named public fields.
''' </summary>
Public Class AjusteDetalle
    Public codproducto As Integer
    Public cantidadajuste As Integer
    Public costopromedio As Double
    Public costoultimo As Double

    Public Sub New(codproducto As Integer, cantidadajuste As Integer, costopromedio As Double, costoultimo As Double)
        Me.codproducto = codproducto
        Me.cantidadajuste = cantidadajuste
        Me.costopromedio = costopromedio
        Me.costoultimo = costoultimo
    End Sub
End Class
