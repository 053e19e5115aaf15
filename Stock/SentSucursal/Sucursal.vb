Imports System.Data.SqlClient

Namespace SentSucursal
''' <summary>
''' The branches of the Sucursal screen (table SUCURSAL): number, description, address, zone, phone,
''' house number, the accounts of commissions, VAT, income-tax VAT and withholdings (PLANCUENTAS),
''' the city of the electronic documents (CIUDADDE), the contract number and the shop's address.
''' A new branch is a stock location of its own: it belongs to itself (CODSUCURSALPERTENECE) and is
''' of type 1, as the depots that the stock screens search are.
''' </summary>
Public Class Sucursal
    Public Function DsRecorrerCodigo(ByVal codEmpresa As Long) As DataSet
        Return SentTablas.Consulta.Datos("SELECT CODSUCURSAL FROM SUCURSAL WHERE CODEMPRESA = @EMPRESA ORDER BY CODSUCURSAL", "@EMPRESA", codEmpresa)
    End Function

    ''' <summary>
    ''' Missing codes come back as 0 and missing texts as "", so the screen's bindings never get
    ''' DBNull.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo As Long, ByVal codEmpresa As Long) As DataSet
        Return SentTablas.Consulta.Datos("SELECT S.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, ISNULL(RTRIM(S.DIRECCION), '') AS DIRECCION, " &
                                         "ISNULL(RTRIM(S.TELEFONO), '') AS TELEFONO, ISNULL(RTRIM(S.NUMEROCASA), '') AS NUMEROCASA, ISNULL(S.CODZONA, 0) AS CODZONA, " &
                                         "ISNULL(RTRIM(Z.NUMZONA), '') AS NUMZONA, ISNULL(RTRIM(Z.DESZONA), '') AS DESZONA, " &
                                         "ISNULL(S.CUENTACOMISION, 0) AS CUENTACOMISION, ISNULL(RTRIM(C1.NUMPLANCUENTA), '') AS NUMCUENTACOMISION, ISNULL(RTRIM(C1.DESPLANCUENTA), '') AS DESCUENTACOMISION, " &
                                         "ISNULL(S.CUENTAIVA, 0) AS CUENTAIVA, ISNULL(RTRIM(C2.NUMPLANCUENTA), '') AS NUMCUENTAIVA, ISNULL(RTRIM(C2.DESPLANCUENTA), '') AS DESCUENTAIVA, " &
                                         "ISNULL(S.CUENTAIVARENTA, 0) AS CUENTAIVARENTA, ISNULL(RTRIM(C3.NUMPLANCUENTA), '') AS NUMCUENTAIVARENTA, ISNULL(RTRIM(C3.DESPLANCUENTA), '') AS DESCUENTAIVARENTA, " &
                                         "ISNULL(S.CUENTARETENCION, 0) AS CUENTARETENCION, ISNULL(RTRIM(C4.NUMPLANCUENTA), '') AS NUMCUENTARETENCION, ISNULL(RTRIM(C4.DESPLANCUENTA), '') AS DESCUENTARETENCION, " &
                                         "ISNULL(S.CODCIUDADDE, 0) AS CODCIUDADDE, ISNULL(RTRIM(CD.DESCIUDADDE), '') AS DESCIUDADDE, " &
                                         "ISNULL(RTRIM(S.NROCONTRATO), '') AS NROCONTRATO, ISNULL(RTRIM(S.SHOPPINGURL), '') AS SHOPPINGURL " &
                                         "FROM SUCURSAL S LEFT JOIN ZONA Z ON Z.CODZONA = S.CODZONA " &
                                         "LEFT JOIN PLANCUENTAS C1 ON C1.CODPLANCUENTA = S.CUENTACOMISION LEFT JOIN PLANCUENTAS C2 ON C2.CODPLANCUENTA = S.CUENTAIVA " &
                                         "LEFT JOIN PLANCUENTAS C3 ON C3.CODPLANCUENTA = S.CUENTAIVARENTA LEFT JOIN PLANCUENTAS C4 ON C4.CODPLANCUENTA = S.CUENTARETENCION " &
                                         "LEFT JOIN CIUDADDE CD ON CD.CODCIUDADDE = S.CODCIUDADDE " &
                                         "WHERE S.CODSUCURSAL = @CODIGO AND S.CODEMPRESA = @EMPRESA", "@CODIGO", codigo, "@EMPRESA", codEmpresa)
    End Function

    Public Function Insertar(ByVal numero As String, ByVal descripcion As String, ByVal direccion As String, ByVal codZona As Object, ByVal telefono As String, ByVal codUsuario As Long, ByVal codEmpresa As Long,
                             ByVal cuentaComision As Object, ByVal cuentaIva As Object, ByVal cuentaIvaRenta As Object, ByVal cuentaRetencion As Object, ByVal codCiudadDE As Object,
                             ByVal nroContrato As String, ByVal shoppingUrl As String, ByVal numeroCasa As String) As Boolean
        Return SentTablas.Consulta.Grabar("Sucursal", numero, descripcion, SentTablas.Consulta.INSERTAR, codUsuario, codEmpresa,
                                          "DECLARE @CODIGO NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODSUCURSAL), 0) + 1 FROM SUCURSAL) " &
                                          "INSERT INTO SUCURSAL (CODSUCURSAL, NUMSUCURSAL, DESSUCURSAL, DIRECCION, CODZONA, TELEFONO, CODUSUARIO, CODEMPRESA, FECGRA, CODSUCURSALPERTENECE, ESTADO, TIPO, " &
                                          "CUENTACOMISION, CUENTAIVA, CUENTAIVARENTA, CUENTARETENCION, CODCIUDADDE, NROCONTRATO, SHOPPINGURL, NUMEROCASA) " &
                                          "VALUES (@CODIGO, @NUMERO, @DESCRIPCION, @DIRECCION, @ZONA, @TELEFONO, @USUARIO, @EMPRESA, GETDATE(), @CODIGO, 0, 1, " &
                                          "@CUENTACOMISION, @CUENTAIVA, @CUENTAIVARENTA, @CUENTARETENCION, @CIUDADDE, @NROCONTRATO, @SHOPPINGURL, @NUMEROCASA)",
                                          Valores(numero, descripcion, direccion, codZona, telefono, codUsuario, cuentaComision, cuentaIva, cuentaIvaRenta, cuentaRetencion, codCiudadDE, nroContrato, shoppingUrl, numeroCasa, "@EMPRESA", codEmpresa))
    End Function

    Public Function Modificar(ByVal codigo As Long, ByVal numero As String, ByVal descripcion As String, ByVal direccion As String, ByVal codZona As Object, ByVal telefono As String, ByVal codUsuario As Long, ByVal codEmpresa As Long,
                              ByVal cuentaComision As Object, ByVal cuentaIva As Object, ByVal cuentaIvaRenta As Object, ByVal cuentaRetencion As Object, ByVal codCiudadDE As Object,
                              ByVal nroContrato As String, ByVal shoppingUrl As String, ByVal numeroCasa As String) As Boolean
        Return SentTablas.Consulta.Grabar("Sucursal", numero, descripcion, SentTablas.Consulta.MODIFICAR, codUsuario, codEmpresa,
                                          "UPDATE SUCURSAL SET NUMSUCURSAL = @NUMERO, DESSUCURSAL = @DESCRIPCION, DIRECCION = @DIRECCION, CODZONA = @ZONA, TELEFONO = @TELEFONO, " &
                                          "CODUSUARIO = @USUARIO, FECGRA = GETDATE(), CUENTACOMISION = @CUENTACOMISION, CUENTAIVA = @CUENTAIVA, CUENTAIVARENTA = @CUENTAIVARENTA, CUENTARETENCION = @CUENTARETENCION, " &
                                          "CODCIUDADDE = @CIUDADDE, NROCONTRATO = @NROCONTRATO, SHOPPINGURL = @SHOPPINGURL, NUMEROCASA = @NUMEROCASA WHERE CODSUCURSAL = @CODIGO",
                                          Valores(numero, descripcion, direccion, codZona, telefono, codUsuario, cuentaComision, cuentaIva, cuentaIvaRenta, cuentaRetencion, codCiudadDE, nroContrato, shoppingUrl, numeroCasa, "@CODIGO", codigo))
    End Function

    ''' <summary>
    ''' The branch's product rows without stock go with it; a branch that still holds stock keeps
    ''' those rows. The screen gives no user, so no audit row is written.
    ''' </summary>
    Public Function Eliminar(ByVal codigo As Long) As Boolean
        Try
            Return SentTablas.Consulta.Ejecutar("DELETE FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = @CODIGO AND ISNULL(CANTIDAD, 0) = 0 DELETE FROM SUCURSAL WHERE CODSUCURSAL = @CODIGO",
                                                "@CODIGO", codigo) > 0
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function ComBoSucursal(ByVal codEmpresa As Long) As DataSet
        Return SentTablas.Consulta.Datos("SELECT CODSUCURSAL, RTRIM(DESSUCURSAL) AS DESSUCURSAL FROM SUCURSAL WHERE CODEMPRESA = @EMPRESA ORDER BY NUMSUCURSAL", "@EMPRESA", codEmpresa)
    End Function

    ''' <summary>
    ''' The branches that hold the product (CODSUCURSAL, DESSUCURSAL).
    ''' </summary>
    Public Function drSucursales(ByVal codEmpresa As Long, ByVal codProducto As Long) As SqlDataReader
        Return Sentencia.Lector("SELECT S.CODSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL FROM SUCURSAL S WHERE S.CODEMPRESA = @EMPRESA " &
                                "AND EXISTS (SELECT 1 FROM PRODUCTOSUCURSAL PS WHERE PS.CODSUCURSAL = S.CODSUCURSAL AND PS.CODPRODUCTO = @PRODUCTO) ORDER BY S.NUMSUCURSAL",
                                "@EMPRESA", codEmpresa, "@PRODUCTO", codProducto)
    End Function

    Private Function Valores(ByVal numero As String, ByVal descripcion As String, ByVal direccion As String, ByVal codZona As Object, ByVal telefono As String, ByVal codUsuario As Long,
                             ByVal cuentaComision As Object, ByVal cuentaIva As Object, ByVal cuentaIvaRenta As Object, ByVal cuentaRetencion As Object, ByVal codCiudadDE As Object,
                             ByVal nroContrato As String, ByVal shoppingUrl As String, ByVal numeroCasa As String, ByVal clave As String, ByVal valorClave As Long) As Object()
        Return {"@NUMERO", numero & "", "@DESCRIPCION", descripcion & "", "@DIRECCION", direccion & "", "@ZONA", Sentencia.Nulo(codZona), "@TELEFONO", telefono & "",
                "@USUARIO", codUsuario, "@CUENTACOMISION", Sentencia.Nulo(cuentaComision), "@CUENTAIVA", Sentencia.Nulo(cuentaIva),
                "@CUENTAIVARENTA", Sentencia.Nulo(cuentaIvaRenta), "@CUENTARETENCION", Sentencia.Nulo(cuentaRetencion), "@CIUDADDE", Sentencia.Nulo(codCiudadDE),
                "@NROCONTRATO", nroContrato & "", "@SHOPPINGURL", shoppingUrl & "", "@NUMEROCASA", numeroCasa & "", clave, valorClave}
    End Function
End Class
End Namespace
