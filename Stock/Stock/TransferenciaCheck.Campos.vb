Namespace stock
Partial Public Class TransferenciaCheck

    ' The fields that its code uses, as Transferencia declares them.
    Dim CargarFormaPago As Integer
    Dim Linea As Integer
    Dim codmoneda As Long
    Dim tipocliente As Long
    Dim preciotransferencialista As Decimal
    Dim decimales As Integer
    Dim costopro As Decimal
    ''' <summary>Whether the line read was checked (its codusuariocheck), as 1/0 and as the box's value.</summary>
    Dim intCheck As Integer
    Dim check As Boolean

End Class
End Namespace
