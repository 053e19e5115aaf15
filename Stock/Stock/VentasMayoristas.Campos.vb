Namespace Stock
Partial Class VentasMayoristas

    ''' <summary>The module whose rights the screen's buttons take (MODULOS), the sales' as VentasMinoristas grants them.</summary>
    Private Modulo As String = "Ventas"

End Class
End Namespace
