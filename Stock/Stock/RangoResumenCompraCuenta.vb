Namespace Stock
''' <summary>Informes > Compras > Resumen por Cuenta Contable: RangoResumenCuenta for the compras.</summary>
Public Class RangoResumenCompraCuenta
    Inherits RangoResumenCuenta

    Public Sub New()
        MyBase.New("COMPRA")
        Name = "RangoResumenCompraCuenta"
        Text = "Resumen de Compras por Cuenta Contable"
    End Sub

End Class
End Namespace
