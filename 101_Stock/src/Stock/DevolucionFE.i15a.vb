Namespace Stock
''' <summary>
''' The fields of the sales return that its code uses and no file declares (the chosen colours, the
''' payment state and the detail states that Limpiar resets, the balances that Aplicacion weighs), and
''' the answer of the electronic document's service.
''' </summary>
Partial Public Class DevolucionFE

    Dim Color1, Color2 As String
    Dim CargarFormaPago, EstadoDetalle6, EstadoDetalle7, EstadoDetalle8 As Integer
    Dim totalSaldoFactura, totalSaldo As Decimal

    ''' <summary>The service took the return's electronic document: its CDC is shown.</summary>
    Private Sub DE_DocumentoElectronicoRecibido(ByVal cdc As String)
        Principal.Mensaje("Documento Electrónico recibido, CDC " & cdc, WinPopup1)
    End Sub

End Class
End Namespace
