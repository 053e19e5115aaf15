''' <summary>
''' The stamp (timbrado) of a voucher type at a point of issue: DETPC.NROTIMBRADO of the branch, voucher
''' type and machine; "0" when it has none.
''' </summary>
Partial Public Class Ventas

    Public Function recuperarTimbrado(ByVal codSucursal As String, ByVal codComprobante As String, ByVal ipMaq As String, ByVal codigo_empresa As String) As String
        Dim cn As SqlConnection = ser.Abrir()
        Try
            Dim cmdTimbrado As New SqlCommand("SELECT ISNULL(NROTIMBRADO, '0') FROM DETPC WHERE CODEMPRESA = @EMPRESA AND CODSUCURSAL = @SUCURSAL AND CODCOMPROBANTE = @COMPROBANTE AND IP = @IP", cn)
            cmdTimbrado.Parameters.AddWithValue("@EMPRESA", Val(codigo_empresa))
            cmdTimbrado.Parameters.AddWithValue("@SUCURSAL", Val(codSucursal))
            cmdTimbrado.Parameters.AddWithValue("@COMPROBANTE", Val(codComprobante))
            cmdTimbrado.Parameters.AddWithValue("@IP", If(ipMaq, ""))
            Dim timbrado As Object = cmdTimbrado.ExecuteScalar()
            Return If(timbrado Is Nothing, "0", CStr(timbrado).Trim)
        Finally
            ser.Cerrar(cn)
        End Try
    End Function

End Class
