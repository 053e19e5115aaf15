Imports System.Data.SqlClient

Partial Public Class EntregaMercaderia

    ''' <summary>
    ''' A delivery note (REMISION codigo) of a sale (codigo_de_busqueda) found again, as the delivery
    ''' screen shows it (Table): the sale's customer, voucher (NUMTIPOCOMPRO), number, date, address,
    ''' branch and seller; the note's voucher (NUMTIPOCOMPRORE), number, dates, state, vehicle,
    ''' driver, reason of issue (TIPOEMSION) and whether its voucher is electronic. The transfer's
    ''' twin is EntregaMercaderiaManualDE.DsRecorrerDescripcionTransferencia; tipo is the screen's
    ''' sale flag, which the sale's code already tells.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo As Long, ByVal codigo_de_busqueda As Long, ByVal codigo_empresa As Long, ByVal tipo As Long) As DataSet
        Dim conexion As New BD.ABD
        Dim cn As SqlConnection = conexion.Abrir()
        Try
            Dim consulta As New SqlCommand("SELECT TV.CODCOMPROBANTE, RTRIM(TV.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, RTRIM(TV.DESCOMPROBANTE) AS DESCOMPROBANTE, " &
                "RTRIM(V.NUMVENTA) AS NUMVENTA, V.CODVENTA, CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS FECHAVENTA, ISNULL(RTRIM(RE.OBSERVACION), '') AS DIRECCION, " &
                "V.CODCLIENTE, C.NUMCLIENTE, RTRIM(ISNULL(C.NOMBRE, '')) + ', ' + RTRIM(ISNULL(C.APELLIDO, '')) AS CLIENTE, " &
                "V.CODSUCURSAL, S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " &
                "V.CODVENDEDOR, RTRIM(ISNULL(VEN.NUMVENDEDOR, '')) AS NUMVENDEDOR, RTRIM(ISNULL(VEN.DESVENDEDOR, '')) AS DESVENDEDOR, " &
                "TC.CODCOMPROBANTE AS CODCOMPROBANTERE, RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRORE, RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTERE, " &
                "RE.CODREMISION, RTRIM(RE.NUMREMISION) AS NUMREMISION, CONVERT(VARCHAR(10), RE.FECHAENTREGA, 103) AS FECHAENTREGA, " &
                "CONVERT(VARCHAR(10), RE.FECHATERMINO, 103) AS FECHATERMINO, ISNULL(RE.ESTADO, 0) AS ESTADO, " &
                "RE.CODCHOFER, RTRIM(ISNULL(CH.NUMCHOFER, '')) AS NUMCHOFER, RTRIM(ISNULL(CH.DESCHOFER, '')) AS CHOFER, " &
                "RE.CODVEHICULO, RTRIM(ISNULL(VH.NUMVEHICULO, '')) AS NUMVEHICULO, RTRIM(ISNULL(VH.DESVEHICULO, '')) AS VEHICULO, " &
                "ISNULL(ME.CODMOTIVOEMISION, 0) AS TIPOEMSION, ISNULL(TC.ELECTRONICO, 0) AS electronico " &
                "FROM REMISION RE INNER JOIN VENTAS V ON V.CODVENTA = RE.CODVENTA " &
                "INNER JOIN TIPOCOMPROBANTE TV ON TV.CODCOMPROBANTE = V.CODCOMPROBANTE " &
                "LEFT JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = RE.CODCOMPROBANTE " &
                "LEFT JOIN CLIENTES C ON C.CODCLIENTE = V.CODCLIENTE LEFT JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL " &
                "LEFT JOIN VENDEDOR VEN ON VEN.CODVENDEDOR = V.CODVENDEDOR LEFT JOIN CHOFERES CH ON CH.CODCHOFER = RE.CODCHOFER " &
                "LEFT JOIN VEHICULOS VH ON VH.CODVEHICULO = RE.CODVEHICULO LEFT JOIN MOTIVOEMISION ME ON ME.CODMOTIVOEMISION = RE.CODMOTIVOEMISION " &
                "WHERE RE.CODREMISION = @CODIGO AND V.CODVENTA = @VENTA AND V.CODEMPRESA = @EMPRESA", cn)
            consulta.Parameters.AddWithValue("@CODIGO", codigo)
            consulta.Parameters.AddWithValue("@VENTA", codigo_de_busqueda)
            consulta.Parameters.AddWithValue("@EMPRESA", codigo_empresa)
            Dim nota As New DataSet
            Call New SqlDataAdapter(consulta).Fill(nota)
            Return nota
        Finally
            conexion.Cerrar(cn)
        End Try
    End Function

End Class
