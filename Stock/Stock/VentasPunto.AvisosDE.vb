Namespace stock
''' <summary>
''' What the point-of-sale screen calls and its files do not hold: its own public fields (as
''' VentasPuntoCambio declares them) and the notices of the electronic documents' service.
''' </summary>
Partial Public Class VentasPunto

    Public puertoBoleta As String
    Public CodEncargado As String

    ''' <summary>The service approved the sale's electronic invoice: it is printed (ImprimirComprobante asks first).</summary>
    Private Sub DocumentoElectronicoAprobado(ByVal cdc As String)
        ImprimirComprobante(CLng(Val(TextBox1.Text)))
    End Sub

    ''' <summary>The service took the sale's electronic delivery note: the note of that CDC is printed.</summary>
    Private Sub NotaRemisionRecibido(ByVal cdc As String)
        Dim venta As DataTable = sentFuncion.Tabla_Parametros("SELECT R.CODVENTA FROM REMISION R INNER JOIN REMISIONDE D ON D.CODREMISION = R.CODREMISION WHERE D.CDC = @CDC", "@CDC", cdc)
        If venta.Rows.Count > 0 Then ImpRemision(nomImpresora, CLng(venta.Rows(0)("CODVENTA")))
    End Sub

End Class
End Namespace
