Namespace Stock
Partial Public Class PresupuestoLordalix

    ''' <summary>
    ''' The card surcharge that agregarRecargo adds to a product whose PORCENTAJE is under
    ''' PORCLIMITE, in percent. Nothing sets them, so no price gets a surcharge.
    ''' </summary>
    Dim PORCLIMITE As Decimal
    Dim PORCTARJCRED As Decimal

End Class
End Namespace
