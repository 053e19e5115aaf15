Namespace Stock
Partial Public Class ReciboMercaderiaRemisionCompras

    ''' <summary>The index of the line last taken back to the boxes to be changed.</summary>
    Dim ultimaLinea As Integer
    ''' <summary>The delivery note's voucher type (REM) chosen when the entry starts.</summary>
    Dim codcompro As Integer
    ''' <summary>The validity of the note's stamp, from this machine's sequence.</summary>
    Dim iniciovigencia, finvigencia As String
    ''' <summary>The decimals of the purchase's currency.</summary>
    Dim decimales As Decimal

End Class
End Namespace
