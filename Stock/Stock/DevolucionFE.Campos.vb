Namespace Stock
''' <summary>
''' The fields of the sales return that its code uses and no file declares (the chosen colours, the
''' payment state and the detail states that Limpiar resets, the balances that Aplicacion weighs), and
''' the default VAT that the lines take when the company computes it (as its copy DevolucionTORVELIX
''' loads it), and the answer of the electronic document's service.
''' </summary>
Partial Public Class DevolucionFE

    Dim Color1, Color2 As String
    Dim CargarFormaPago, EstadoDetalle6, EstadoDetalle7, EstadoDetalle8 As Integer
    Dim totalSaldoFactura, totalSaldo As Decimal

    ''' <summary>The default VAT (IVA by PRIORIDAD): its rate in TxtMoneda22 and its coefficient in TxtMoneda23.</summary>
    Private Sub IvaPredeterminado()
        Dim predeterminado As DataTable = funcion.Predeterminado("CODIVA", "NUMIVA", "DESIVA", "IVA", EmpCodigo, "PRIORIDAD").Tables(0)
        Dim iva As DataTable = If(predeterminado.Rows.Count = 0, New DataTable, sentIva.DsRecorrerDescripcion(CLng(predeterminado.Rows(0)("CODIVA")), EmpCodigo))
        If iva.Rows.Count = 0 Then
            Principal.Mensaje("No existe un IVA predeterminado, por favor ingrese uno", WinPopup1)
            Exit Sub
        End If
        TxtMoneda22.TextoSQL(CDec(iva.Rows(0)("PORCENTAJEIVA")))
        TxtMoneda23.TextoSQL(CDec(iva.Rows(0)("COHEFICIENTE")))
    End Sub

    ''' <summary>The service took the return's electronic document: its CDC is shown.</summary>
    Private Sub DE_DocumentoElectronicoRecibido(ByVal cdc As String)
        Principal.Mensaje("Documento Electrónico recibido, CDC " & cdc, WinPopup1)
    End Sub

End Class
End Namespace
