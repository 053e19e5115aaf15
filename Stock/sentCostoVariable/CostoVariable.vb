Namespace sentCostoVariable
''' <summary>
''' The variable costs of the services (COSTOVARIABLELISTA): for a branch, a service (a product that
''' updates no stock) and a programme or cost centre (CENTROCOSTO), the cost from a start date and,
''' when given, to an end date. The screen browses the branches that have costs. Dates come and go as
''' dd/MM/yyyy; an empty end date is stored as NULL.
''' </summary>
Public Class CostoVariable
    Public Function DsRecorrerCodigo(ByVal codEmpresa As Long) As DataTable
        Return Sentencia.Tabla("CODIGO", "SELECT DISTINCT CODSUCURSAL FROM COSTOVARIABLELISTA WHERE CODEMPRESA = @EMPRESA ORDER BY CODSUCURSAL", "@EMPRESA", codEmpresa)
    End Function

    ''' <summary>
    ''' The branch with its own programme (SUCURSAL.CODCENTRO), 0 and "" when it has none.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codSucursal As Long, ByVal codEmpresa As Long) As DataTable
        Return Sentencia.Tabla("DESCRIPCION", "SELECT S.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, ISNULL(S.CODCENTRO, 0) AS CODCENTRO, " &
                               "ISNULL(RTRIM(C.NUMCENTRO), '') AS NUMCENTRO, ISNULL(RTRIM(C.DESCENTRO), '') AS DESCENTRO FROM SUCURSAL S LEFT JOIN CENTROCOSTO C ON C.CODCENTRO = S.CODCENTRO " &
                               "WHERE S.CODSUCURSAL = @SUCURSAL AND S.CODEMPRESA = @EMPRESA", "@SUCURSAL", codSucursal, "@EMPRESA", codEmpresa)
    End Function

    ''' <summary>
    ''' The branch's costs for the grid (table RESULTADO), in the order of its columns.
    ''' </summary>
    Public Function CargarCosto(ByVal codSucursal As Long) As DataTable
        Return Sentencia.Tabla("RESULTADO", "SELECT RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, " &
                               "ISNULL(RTRIM(C.NUMCENTRO), '') AS NUMCENTRO, ISNULL(RTRIM(C.DESCENTRO), '') AS DESCENTRO, CV.COSTOVARIABLE, " &
                               "CONVERT(VARCHAR(10), CV.FECHAINI, 103) AS FECHAINI, ISNULL(CONVERT(VARCHAR(10), CV.FECHAFIN, 103), '') AS FECHAFIN " &
                               "FROM COSTOVARIABLELISTA CV INNER JOIN SUCURSAL S ON S.CODSUCURSAL = CV.CODSUCURSAL INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = CV.CODPRODUCTO " &
                               "LEFT JOIN CENTROCOSTO C ON C.CODCENTRO = CV.CODCENTRO WHERE CV.CODSUCURSAL = @SUCURSAL ORDER BY CV.FECHAINI, CV.CODCOSTOVARIABLE", "@SUCURSAL", codSucursal)
    End Function

    Public Function Insertar(ByVal codProducto As Long, ByVal codCentro As Long, ByVal codSucursal As Long, ByVal costo As Decimal, ByVal fechaInicio As String, ByVal fechaFin As String,
                             ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Return SentTablas.Consulta.Grabar("Costo Variable", CStr(codProducto), Descripcion(codSucursal, costo, fechaInicio, fechaFin), SentTablas.Consulta.INSERTAR, codUsuario, codEmpresa,
                                          "DECLARE @CODIGO NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODCOSTOVARIABLE), 0) + 1 FROM COSTOVARIABLELISTA) " &
                                          "INSERT INTO COSTOVARIABLELISTA (CODCOSTOVARIABLE, CODPRODUCTO, CODCENTRO, CODSUCURSAL, COSTOVARIABLE, FECHAINI, FECHAFIN, CODEMPRESA, CODUSUARIO, FECGRA) " &
                                          "VALUES (@CODIGO, @PRODUCTO, @CENTRO, @SUCURSAL, @COSTO, @FECHAINI, @FECHAFIN, @EMPRESA, @USUARIO, GETDATE())",
                                          "@PRODUCTO", codProducto, "@CENTRO", Sentencia.Nulo(codCentro), "@SUCURSAL", codSucursal, "@COSTO", costo,
                                          "@FECHAINI", fechaInicio, "@FECHAFIN", FechaFinal(fechaFin), "@EMPRESA", codEmpresa, "@USUARIO", codUsuario)
    End Function

    Public Function Modificar(ByVal codProducto As Long, ByVal codCentro As Long, ByVal codSucursal As Long, ByVal costo As Decimal, ByVal fechaInicio As String, ByVal fechaFin As String,
                              ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codCostoVariable As Long) As Boolean
        Return SentTablas.Consulta.Grabar("Costo Variable", CStr(codProducto), Descripcion(codSucursal, costo, fechaInicio, fechaFin), SentTablas.Consulta.MODIFICAR, codUsuario, codEmpresa,
                                          "UPDATE COSTOVARIABLELISTA SET CODPRODUCTO = @PRODUCTO, CODCENTRO = @CENTRO, CODSUCURSAL = @SUCURSAL, COSTOVARIABLE = @COSTO, FECHAINI = @FECHAINI, " &
                                          "FECHAFIN = @FECHAFIN, CODUSUARIO = @USUARIO, FECGRA = GETDATE() WHERE CODCOSTOVARIABLE = @CODIGO",
                                          "@PRODUCTO", codProducto, "@CENTRO", Sentencia.Nulo(codCentro), "@SUCURSAL", codSucursal, "@COSTO", costo,
                                          "@FECHAINI", fechaInicio, "@FECHAFIN", FechaFinal(fechaFin), "@USUARIO", codUsuario, "@CODIGO", codCostoVariable)
    End Function

    ''' <summary>
    ''' The entry of the service, programme and branch with that cost (as the screen shows it, in the
    ''' current culture) and start date.
    ''' </summary>
    Public Function Eliminar(ByVal codProducto As Long, ByVal codCentro As Long, ByVal codSucursal As Long, ByVal costo As String, ByVal fechaInicio As String,
                             ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Return SentTablas.Consulta.Grabar("Costo Variable", CStr(codProducto), Descripcion(codSucursal, CDec(costo), fechaInicio, ""), SentTablas.Consulta.ELIMINAR, codUsuario, codEmpresa,
                                          "DELETE FROM COSTOVARIABLELISTA WHERE CODPRODUCTO = @PRODUCTO AND ISNULL(CODCENTRO, 0) = @CENTRO AND CODSUCURSAL = @SUCURSAL " &
                                          "AND COSTOVARIABLE = @COSTO AND FECHAINI = @FECHAINI",
                                          "@PRODUCTO", codProducto, "@CENTRO", codCentro, "@SUCURSAL", codSucursal, "@COSTO", CDec(costo), "@FECHAINI", fechaInicio)
    End Function

    Public Function EliminarTodo(ByVal codSucursal As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Return SentTablas.Consulta.Grabar("Costo Variable", CStr(codSucursal), "Todos los costos de la sucursal", SentTablas.Consulta.ELIMINAR, codUsuario, codEmpresa,
                                          "DELETE FROM COSTOVARIABLELISTA WHERE CODSUCURSAL = @SUCURSAL AND CODEMPRESA = @EMPRESA",
                                          "@SUCURSAL", codSucursal, "@EMPRESA", codEmpresa)
    End Function

    Private Function Descripcion(ByVal codSucursal As Long, ByVal costo As Decimal, ByVal fechaInicio As String, ByVal fechaFin As String) As String
        Return "Sucursal = " & codSucursal & " Costo = " & costo & " Desde = " & fechaInicio & " Hasta = " & fechaFin
    End Function

    Private Function FechaFinal(ByVal fecha As String) As Object
        If fecha Is Nothing OrElse fecha.Trim = "" Then Return DBNull.Value
        Return fecha
    End Function
End Class
End Namespace
