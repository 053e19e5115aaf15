Namespace Stock
Partial Public Class VentasSalonMayoristas

    ''' <summary>The payment's entry state; limpiar puts it back to its start, as VentasPunto's limpiar does (3).</summary>
    Private Enum Forma_Pago
        START = 3
    End Enum

End Class
End Namespace
