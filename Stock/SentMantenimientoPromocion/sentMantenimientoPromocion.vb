Namespace SentMantenimientoPromocion
''' <summary>
''' The promotion periods of the products (PROMOCIONPRODUCTO): a product is on promotion in a branch
''' from one date to another. Product, branch and the two dates (dd/MM/yyyy) identify a period. The
''' screen browses the products that have periods, and copies the periods of one range of dates to
''' another.
''' </summary>
Public Class sentMantenimientoPromocion
    Public Function DsRecorrerCodigo(ByVal codEmpresa As Long) As DataTable
        Return Sentencia.Tabla("CODIGO", "SELECT DISTINCT CODPRODUCTO FROM PROMOCIONPRODUCTO WHERE CODEMPRESA = @EMPRESA ORDER BY CODPRODUCTO", "@EMPRESA", codEmpresa)
    End Function

    Public Function DsRecorrerDescripcion(ByVal codProducto As Long, ByVal codEmpresa As Long) As DataTable
        Return Sentencia.Tabla("DESCRIPCION", "SELECT CODPRODUCTO, RTRIM(CODIGOBARRA) AS CODIGOBARRA, RTRIM(DESPRODUCTO) AS DESPRODUCTO FROM PRODUCTOS WHERE CODPRODUCTO = @PRODUCTO AND CODEMPRESA = @EMPRESA",
                               "@PRODUCTO", codProducto, "@EMPRESA", codEmpresa)
    End Function

    ''' <summary>
    ''' The product's periods for the grid (table RESULTADO). The decimals of the amounts are not used:
    ''' a period has no amount.
    ''' </summary>
    Public Function CargarPrecio(ByVal codProducto As Long, ByVal canDecimales As Integer, ByVal codEmpresa As Long) As DataTable
        Return Sentencia.Tabla("RESULTADO", "SELECT RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " &
                               "CONVERT(VARCHAR(10), PP.FECHADESDE, 103) AS FECHADESDE, CONVERT(VARCHAR(10), PP.FECHAHASTA, 103) AS FECHAHASTA " &
                               "FROM PROMOCIONPRODUCTO PP INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PP.CODSUCURSAL " &
                               "WHERE PP.CODPRODUCTO = @PRODUCTO AND PP.CODEMPRESA = @EMPRESA ORDER BY PP.FECHADESDE, S.NUMSUCURSAL", "@PRODUCTO", codProducto, "@EMPRESA", codEmpresa)
    End Function

    Public Function ExisteDetallePrecio(ByVal codProducto As Long, ByVal codSucursal As Long, ByVal codEmpresa As Long, ByVal fechaDesde As String, ByVal fechaHasta As String) As Boolean
        Return CInt(SentTablas.Consulta.Valor("SELECT COUNT(*) FROM PROMOCIONPRODUCTO WHERE CODPRODUCTO = @PRODUCTO AND CODSUCURSAL = @SUCURSAL AND CODEMPRESA = @EMPRESA " &
                                              "AND FECHADESDE = @DESDE AND FECHAHASTA = @HASTA", Periodo(codProducto, codSucursal, fechaDesde, fechaHasta, "@EMPRESA", codEmpresa))) > 0
    End Function

    Public Function Insertar(ByVal codProducto As Long, ByVal codSucursal As Long, ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Return SentTablas.Consulta.Grabar("Mantenimiento Promocion", CStr(codProducto), Descripcion(codSucursal, fechaDesde, fechaHasta), SentTablas.Consulta.INSERTAR, codUsuario, codEmpresa,
                                          "INSERT INTO PROMOCIONPRODUCTO (CODPRODUCTO, CODSUCURSAL, FECHADESDE, FECHAHASTA, CODEMPRESA, CODUSUARIO, FECGRA) VALUES (@PRODUCTO, @SUCURSAL, @DESDE, @HASTA, @EMPRESA, @USUARIO, GETDATE())",
                                          Periodo(codProducto, codSucursal, fechaDesde, fechaHasta, "@EMPRESA", codEmpresa, "@USUARIO", codUsuario))
    End Function

    ''' <summary>
    ''' A period holds nothing but its key, so a change records who saved it last.
    ''' </summary>
    Public Function Modificar(ByVal codProducto As Long, ByVal codSucursal As Long, ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Return SentTablas.Consulta.Grabar("Mantenimiento Promocion", CStr(codProducto), Descripcion(codSucursal, fechaDesde, fechaHasta), SentTablas.Consulta.MODIFICAR, codUsuario, codEmpresa,
                                          "UPDATE PROMOCIONPRODUCTO SET CODUSUARIO = @USUARIO, FECGRA = GETDATE() WHERE CODPRODUCTO = @PRODUCTO AND CODSUCURSAL = @SUCURSAL " &
                                          "AND FECHADESDE = @DESDE AND FECHAHASTA = @HASTA AND CODEMPRESA = @EMPRESA",
                                          Periodo(codProducto, codSucursal, fechaDesde, fechaHasta, "@EMPRESA", codEmpresa, "@USUARIO", codUsuario))
    End Function

    Public Function Eliminar(ByVal codProducto As Long, ByVal codSucursal As Long, ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Return SentTablas.Consulta.Grabar("Mantenimiento Promocion", CStr(codProducto), Descripcion(codSucursal, fechaDesde, fechaHasta), SentTablas.Consulta.ELIMINAR, codUsuario, codEmpresa,
                                          "DELETE FROM PROMOCIONPRODUCTO WHERE CODPRODUCTO = @PRODUCTO AND CODSUCURSAL = @SUCURSAL AND FECHADESDE = @DESDE AND FECHAHASTA = @HASTA AND CODEMPRESA = @EMPRESA",
                                          Periodo(codProducto, codSucursal, fechaDesde, fechaHasta, "@EMPRESA", codEmpresa))
    End Function

    ''' <summary>
    ''' Every period of the product. The audit row is written under user 0, as the caller gives none.
    ''' </summary>
    Public Function EliminarTodo(ByVal codProducto As Long, ByVal codEmpresa As Long) As Boolean
        Return SentTablas.Consulta.Grabar("Mantenimiento Promocion", CStr(codProducto), "Todos los periodos del producto", SentTablas.Consulta.ELIMINAR, 0, codEmpresa,
                                          "DELETE FROM PROMOCIONPRODUCTO WHERE CODPRODUCTO = @PRODUCTO AND CODEMPRESA = @EMPRESA",
                                          "@PRODUCTO", codProducto, "@EMPRESA", codEmpresa)
    End Function

    ''' <summary>
    ''' The product and branch of each period that lies within the dates, to copy to other dates.
    ''' </summary>
    Public Function DsGeneracion(ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal codEmpresa As Long) As DataTable
        Return Sentencia.Tabla("GENERACION", "SELECT DISTINCT CODPRODUCTO, CODSUCURSAL FROM PROMOCIONPRODUCTO WHERE CODEMPRESA = @EMPRESA AND FECHADESDE >= @DESDE AND FECHAHASTA <= @HASTA",
                               "@EMPRESA", codEmpresa, "@DESDE", fechaDesde, "@HASTA", fechaHasta)
    End Function

    Private Function Periodo(ByVal codProducto As Long, ByVal codSucursal As Long, ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal ParamArray otros() As Object) As Object()
        Return New Object() {"@PRODUCTO", codProducto, "@SUCURSAL", codSucursal, "@DESDE", fechaDesde, "@HASTA", fechaHasta}.Concat(otros).ToArray()
    End Function

    Private Function Descripcion(ByVal codSucursal As Long, ByVal fechaDesde As String, ByVal fechaHasta As String) As String
        Return "Sucursal = " & codSucursal & " Desde = " & fechaDesde & " Hasta = " & fechaHasta
    End Function
End Class
End Namespace
