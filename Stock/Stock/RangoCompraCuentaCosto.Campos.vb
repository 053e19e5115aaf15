Namespace Stock
''' <summary>
''' What the Compras por Cuenta y Centro de Costo screen uses and its files do not declare: its
''' gradient's colours, the decimals of its currency, the condition of its ranges, the annual
''' options' toggles and which date box the calendar fills.
''' </summary>
Partial Public Class RangoCompraCuentaCosto

    Dim Color1, Color2 As String
    Dim canDecimales As Integer
    Dim condiciones As String = ""
    Dim anualdetallado, anualresumen As Integer
    Dim f1, f2 As Integer

End Class
End Namespace
