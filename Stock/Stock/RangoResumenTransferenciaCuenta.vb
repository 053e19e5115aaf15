Namespace Stock
''' <summary>Informes > Transferencias > Resumen por Cuenta Contable: RangoResumenCuenta for the transferencias.</summary>
Public Class RangoResumenTransferenciaCuenta
    Inherits RangoResumenCuenta

    Public Sub New()
        MyBase.New("TRANSFERENCIA")
        Name = "RangoResumenTransferenciaCuenta"
        Text = "Resumen de Transferencias por Cuenta Contable"
    End Sub

End Class
End Namespace
