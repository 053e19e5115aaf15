''' <summary>
''' The stamps of the suppliers (PROVEEDORTIMBRADO) that Timbrados de Proveedores keeps: a
''' stamp of a supplier for a point of issue, its range of numbers and validity, and whether it is in
''' force (ESTADOTIMBRADO SI or NO, which the purchases check); each change audited.
''' </summary>
Partial Public Class SentRangoComprobanteDetalle

    ''' <summary>The supplier's stamps for the grid (Funcion.TimbradosProveedor).</summary>
    Public Function CargarDetPcPROVEEDORTIMBRADO(ByVal codEmpresa As Long, ByVal codProveedor As Long) As DataTable
        Return funcion.TimbradosProveedor(codEmpresa, codProveedor)
    End Function

    ''' <summary>The supplier's stamps, whose last the search shows.</summary>
    Public Function CargarDetPcPROVEEDORTIMBRADO_BUSCAR(ByVal codEmpresa As Long, ByVal codProveedor As Long) As DataTable
        Return funcion.TimbradosProveedor(codEmpresa, codProveedor)
    End Function

    ''' <summary>A new stamp of the supplier.</summary>
    Public Function InsertarPROVEEDORTIMBRADO(ByVal codEmpresa As Long, ByVal codProveedor As Long, ByVal numTimbrado As String, ByVal desde As String, ByVal hasta As String,
                                              ByVal codUsuario As Long, ByVal puntoExpedicion As String, ByVal fechaInicio As String, ByVal fechaValidez As String, ByVal activo As Long) As Boolean
        Return funcion.EjecutarAuditado("INSERT INTO PROVEEDORTIMBRADO (CODPROVEEDOR, CODEMPRESA, NUMTIMBRADO, PUNTOEXPEDICION, DESDENUMERO, HASTANUMERO, FECHAINICIOVALIDEZ, " &
                                        "FECHAVALIDEZ, ESTADOTIMBRADO, CODUSUARIO, FECGRA) VALUES (@PROVEEDOR, @EMPRESA, @TIMBRADO, @PUNTO, @DESDE, @HASTA, @INICIO, @VALIDEZ, @ESTADO, @USUARIO, GETDATE())",
                                        "Timbrado de Proveedor", numTimbrado, puntoExpedicion, 1, 0, 0, codUsuario, codEmpresa, Timbrado(codEmpresa, codProveedor, numTimbrado, desde, hasta,
                                        codUsuario, puntoExpedicion, fechaInicio, fechaValidez, activo))
    End Function

    ''' <summary>The supplier's stamp of that number and point of issue takes the screen's range, dates and state.</summary>
    Public Function ModificarPROVEEDORTIMBRADO(ByVal codEmpresa As Long, ByVal codProveedor As Long, ByVal numTimbrado As String, ByVal desde As String, ByVal hasta As String,
                                               ByVal codUsuario As Long, ByVal puntoExpedicion As String, ByVal fechaInicio As String, ByVal fechaValidez As String, ByVal activo As Long) As Boolean
        Return funcion.EjecutarAuditado("UPDATE PROVEEDORTIMBRADO SET DESDENUMERO = @DESDE, HASTANUMERO = @HASTA, FECHAINICIOVALIDEZ = @INICIO, FECHAVALIDEZ = @VALIDEZ, " &
                                        "ESTADOTIMBRADO = @ESTADO, CODUSUARIO = @USUARIO, FECGRA = GETDATE() WHERE CODPROVEEDOR = @PROVEEDOR AND CODEMPRESA = @EMPRESA " &
                                        "AND RTRIM(NUMTIMBRADO) = @TIMBRADO AND RTRIM(PUNTOEXPEDICION) = @PUNTO",
                                        "Timbrado de Proveedor", numTimbrado, puntoExpedicion, 0, 1, 0, codUsuario, codEmpresa, Timbrado(codEmpresa, codProveedor, numTimbrado, desde, hasta,
                                        codUsuario, puntoExpedicion, fechaInicio, fechaValidez, activo))
    End Function

    ''' <summary>The supplier's stamp of that number, point of issue and range goes.</summary>
    Public Function EliminarPROVEEDORTIMBRADO(ByVal codEmpresa As Long, ByVal codProveedor As Long, ByVal numTimbrado As String, ByVal codUsuario As Long, ByVal desde As Long,
                                              ByVal hasta As Long, ByVal fechaInicio As String, ByVal fechaValidez As String, ByVal puntoExpedicion As String) As Boolean
        Return funcion.EjecutarAuditado("DELETE FROM PROVEEDORTIMBRADO WHERE CODPROVEEDOR = @PROVEEDOR AND CODEMPRESA = @EMPRESA AND RTRIM(NUMTIMBRADO) = @TIMBRADO " &
                                        "AND RTRIM(PUNTOEXPEDICION) = @PUNTO AND DESDENUMERO = @DESDE AND HASTANUMERO = @HASTA",
                                        "Timbrado de Proveedor", numTimbrado, puntoExpedicion, 0, 0, 1, codUsuario, codEmpresa, "@PROVEEDOR", codProveedor, "@EMPRESA", codEmpresa,
                                        "@TIMBRADO", If(numTimbrado, "").Trim, "@PUNTO", If(puntoExpedicion, "").Trim, "@DESDE", desde, "@HASTA", hasta)
    End Function

    Private Shared Function Timbrado(ByVal codEmpresa As Long, ByVal codProveedor As Long, ByVal numTimbrado As String, ByVal desde As String, ByVal hasta As String, ByVal codUsuario As Long,
                                     ByVal puntoExpedicion As String, ByVal fechaInicio As String, ByVal fechaValidez As String, ByVal activo As Long) As Object()
        Return {"@PROVEEDOR", codProveedor, "@EMPRESA", codEmpresa, "@TIMBRADO", If(numTimbrado, "").Trim, "@PUNTO", If(puntoExpedicion, "").Trim, "@DESDE", Val(desde & ""),
                "@HASTA", Val(hasta & ""), "@INICIO", CDate(fechaInicio), "@VALIDEZ", CDate(fechaValidez), "@ESTADO", If(activo = 1, "SI", "NO"), "@USUARIO", codUsuario}
    End Function

End Class
