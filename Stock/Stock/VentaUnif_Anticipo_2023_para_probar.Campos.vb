Namespace stock
''' <summary>What the advance-payment copy of the unified sales screen calls and its files do not hold (as VentaUnif2022).</summary>
Partial Public Class VentaUnif_Anticipo_2023_para_probar

    ''' <summary>The machine whose voucher row numbers the sale (IpMaquina2, the voucher's machine).</summary>
    Dim IpMaquinafinal As String

End Class
End Namespace
