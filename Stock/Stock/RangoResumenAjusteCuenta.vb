Namespace Stock
''' <summary>Informes > Ajustes > Resumen por Cuenta Contable: RangoResumenCuenta for the ajustes.</summary>
Public Class RangoResumenAjusteCuenta
    Inherits RangoResumenCuenta

    Public Sub New()
        MyBase.New("AJUSTE")
        Name = "RangoResumenAjusteCuenta"
        Text = "Resumen de Ajustes por Cuenta Contable"
    End Sub

End Class
End Namespace
