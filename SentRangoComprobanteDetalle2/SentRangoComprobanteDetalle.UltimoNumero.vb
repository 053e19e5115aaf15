''' <summary>The voucher's last number on this machine as the pharmacy and manual sale screens read it.</summary>
Partial Public Class SentRangoComprobanteDetalle

    ''' <summary>
    ''' The last number, printer and stamp (ULTIMO, IMPRESORA, TIMBRADO) of the voucher at the branch
    ''' on this machine, as Ultimo reads them (an open reader for the caller to close). The sale's
    ''' date is not part of the row's key: the screens check the stamp's validity against it themselves.
    ''' </summary>
    Public Function UltimoNuevo(ByVal Codigo_comprobante As Long, ByVal Codigo_Ip As String, ByVal Codigo_empresa As Long, ByVal Codigo_Sucursal As Long, ByVal fecha As String) As SqlClient.SqlDataReader
        Dim comando As New SqlClient.SqlCommand("SELECT ISNULL(D.ULTIMO, 0) AS ULTIMO, ISNULL(RTRIM(D.IMPRESORA), '') AS IMPRESORA, ISNULL(D.NROTIMBRADO, '') AS TIMBRADO FROM DETPC D " &
                                                "WHERE D.CODEMPRESA = @EMPRESA AND D.CODSUCURSAL = @SUCURSAL AND D.IP = @IP AND D.CODCOMPROBANTE = @COMPROBANTE", New BD.ABD().Abrir())
        comando.Parameters.AddWithValue("@EMPRESA", Codigo_empresa)
        comando.Parameters.AddWithValue("@SUCURSAL", Codigo_Sucursal)
        comando.Parameters.AddWithValue("@IP", If(Codigo_Ip, ""))
        comando.Parameters.AddWithValue("@COMPROBANTE", Codigo_comprobante)
        Return comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

End Class
