''' <summary>The consignment adjustments (Ajuste de Consignación): adjustments with the consignor supplier and an observation.</summary>
Partial Public Class Ajustes

    ''' <summary>Insertar's adjustment, then its observation and consignor (CODPROVEEDOR) on it. Its code, 0 when it was not saved.</summary>
    Public Function Insertar(ByVal codSucursalPertenece As Long, ByVal codigoMoneda As Long, ByVal codigoUsuario As Long, ByVal codigoEmpresa As Long, ByVal codigoSucursal As Integer,
                             ByVal codigoComprobante As Integer, ByVal numeroAjuste As String, ByVal fechaAjuste As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String,
                             ByVal codConcepto As Integer, ByVal tipoAjuste As Integer, ByVal totalCosto As String, ByVal detalles As DataTable, ByVal codigo_ip As String,
                             ByVal observacion As String, ByVal codProveedor As Object) As Long
        Dim codigo As Long = Insertar(codSucursalPertenece, codigoMoneda, codigoUsuario, codigoEmpresa, codigoSucursal, codigoComprobante, numeroAjuste, fechaAjuste,
                                      cotizacion1, cotizacion2, codConcepto, tipoAjuste, totalCosto, detalles, codigo_ip)
        If codigo = 0 Then Return 0
        GrabarObservacion(codigo, observacion)
        Consulta("UPDATE AJUSTE SET CODPROVEEDOR = @PROVEEDOR WHERE CODAJUSTE = @CODIGO", "@PROVEEDOR", CLng(Val(codProveedor & "")), "@CODIGO", codigo)
        Return codigo
    End Function

    ''' <summary>The codes of the company's consignment adjustments (those with a consignor).</summary>
    Public Function DsRecorrerCodigoCons(ByVal codigo_empresa As Long) As DataTable
        Return Consulta("SELECT CODAJUSTE FROM AJUSTE WHERE CODEMPRESA = @EMPRESA AND ISNULL(CODPROVEEDOR, 0) <> 0 ORDER BY CODAJUSTE", "@EMPRESA", codigo_empresa).Tables(0)
    End Function

    ''' <summary>A consignment adjustment's header: DsRecorrerDescripcion's, with its consignor and observation.</summary>
    Public Function DsRecorrerDescripcionCons(ByVal codigoAjuste As Long) As DataTable
        Return Consulta("SELECT S.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, TC.CODCOMPROBANTE, RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, " &
            "RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, A.NUMAJUSTE, CONVERT(VARCHAR(10), A.FECHAAJUSTE, 103) AS FECHAAJUSTE, C.CODCONCEPTO, RTRIM(C.NUMCONCEPTO) AS NUMCONCEPTO, " &
            "RTRIM(C.DESCONCEPTO) AS DESCONCEPTO, A.TIPOAJUSTE, A.COTIZACION1, A.COTIZACION2, M.CODMONEDA, RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, " &
            "RTRIM(U.DESUSUARIO) AS USUARIO, A.CODPROVEEDOR, RTRIM(P.NUMPROVEEDOR) AS NUMPROVEEDOR, LTRIM(RTRIM(ISNULL(P.APELLIDO, '')) + ' ' + RTRIM(ISNULL(P.NOMBRE, ''))) AS DESPROVEEDOR, " &
            "ISNULL(A.OBSERVACION, '') AS OBSERVACION FROM AJUSTE A INNER JOIN SUCURSAL S ON A.CODSUCURSAL = S.CODSUCURSAL INNER JOIN TIPOCOMPROBANTE TC ON A.CODCOMPROBANTE = TC.CODCOMPROBANTE " &
            "INNER JOIN CONCEPTO C ON A.CODCONCEPTO = C.CODCONCEPTO INNER JOIN MONEDA M ON A.CODMONEDA = M.CODMONEDA INNER JOIN USUARIO U ON A.CODUSUARIO = U.CODUSUARIO " &
            "LEFT JOIN PROVEEDOR P ON P.CODPROVEEDOR = A.CODPROVEEDOR WHERE A.CODAJUSTE = @CODIGO", "@CODIGO", codigoAjuste).Tables(0)
    End Function

End Class
