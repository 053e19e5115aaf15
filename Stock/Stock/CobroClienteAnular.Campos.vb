Namespace Stock
''' <summary>
''' The fields of the cash desk's receipt screen that its files use and none declares: the gradient's
''' colour names that its closing writes back, the currency of the company's first rate, the cheque
''' line shown and whether the debit loaded is a promissory note.
''' </summary>
Partial Public Class CobroClienteAnular
    Dim Color1 As String
    Dim Color2 As String
    Dim codMonedaPrincipal As Long
    Dim LineaChe As Integer
    Dim EsUnPagare As Integer
End Class
End Namespace
