Imports System.Data.SqlClient

Partial Public Class DetPc

    ''' <summary>
    ''' Ultimo as a table, with the stamp of the point of issue: ULTIMO, RANGO1, RANGO2, IMPRESORA,
    ''' NROTIMBRADO, FECHAVALIDEZINICIO (the stamp's start, dd/mm/yyyy) and SERIE of the voucher on
    ''' that computer and branch.
    ''' </summary>
    Public Function DsUltimo(ByVal Codigo_comprobante As Long, ByVal Codigo_Ip As String, ByVal Codigo_empresa As Long, ByVal Codigo_Sucursal As Long) As DataTable
        Dim tabla As New DataTable
        Dim datos As New BD.ABD
        Dim conexion As SqlConnection = datos.Abrir()
        Try
            Dim comando As New SqlCommand("SELECT ISNULL(D.ULTIMO, 0) AS ULTIMO, ISNULL(D.RANGO1, 0) AS RANGO1, ISNULL(D.RANGO2, 0) AS RANGO2, ISNULL(RTRIM(D.IMPRESORA), '') AS IMPRESORA, " &
                                          "ISNULL(RTRIM(D.NROTIMBRADO), '') AS NROTIMBRADO, ISNULL(CONVERT(VARCHAR(10), D.INICIOVALIDEZTIMBRADO, 103), '') AS FECHAVALIDEZINICIO, " &
                                          "ISNULL(RTRIM(D.SERIE), '') AS SERIE FROM DETPC D WHERE D.CODEMPRESA = @EMPRESA AND D.CODSUCURSAL = @SUCURSAL AND D.IP = @IP " &
                                          "AND D.CODCOMPROBANTE = @COMPROBANTE", conexion)
            comando.Parameters.AddWithValue("@EMPRESA", Codigo_empresa)
            comando.Parameters.AddWithValue("@SUCURSAL", Codigo_Sucursal)
            comando.Parameters.AddWithValue("@IP", If(Codigo_Ip, ""))
            comando.Parameters.AddWithValue("@COMPROBANTE", Codigo_comprobante)
            Call New SqlDataAdapter(comando).Fill(tabla)
        Finally
            datos.Cerrar(conexion)
        End Try
        Return tabla
    End Function

End Class
