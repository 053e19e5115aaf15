Namespace Stock
''' <summary>
''' What the order screen calls and no file holds: the flag of its one special lookup (BuscarXNumero)
''' and the printing of the order on the machine's printer, as the quote's printed form.
''' </summary>
Partial Public Class PresupuestoVenta2

    Dim _BusquedaEspecial As Boolean

    Private Sub ImpPresupuesto(ByVal impresora As String)
        ImprimirPresupuestoEn(impresora, CLng(TextBox1.Text), canDecimales)
    End Sub

End Class
End Namespace
