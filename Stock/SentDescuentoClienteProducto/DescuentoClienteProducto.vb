Namespace SentDescuentoClienteProducto
''' <summary>
''' The discounts of each customer on each product (DESCUENTOCLIENTEPRODUCTO) of the
''' DescuentoClienteProducto screen: the discount of the % Descuento table (CODDESCUENTO) that the
''' sales apply, and the amount off each unit (IMPORTEDESCUENTO) that the dispatches apply.
''' </summary>
Public Class DescuentoClienteProducto
    Private Const NOMBRE As String = "Descuento Cliente Producto"
    ''' <summary>
    ''' Eliminar's tipo: all the customer's discounts, or the one of the product given.
    ''' </summary>
    Private Const TODOS As Integer = 1

    ''' <summary>The customers that have discounts.</summary>
    Public Function DsRecorrerCodigo(ByVal codEmpresa As Long) As DataTable
        Return SentTablas.Consulta.Tabla("SELECT C.CODCLIENTE FROM CLIENTES C WHERE C.CODEMPRESA = @EMPRESA " &
            "AND EXISTS (SELECT 1 FROM DESCUENTOCLIENTEPRODUCTO D WHERE D.CODCLIENTE = C.CODCLIENTE) ORDER BY C.CODCLIENTE", "@EMPRESA", codEmpresa)
    End Function

    ''' <summary>The customer's discounts, one row per product.</summary>
    Public Function DsRecorrerDescripcion(ByVal codEmpresa As Long, ByVal codCliente As Long) As DataTable
        Return SentTablas.Consulta.Tabla("SELECT D.CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS PRODUCTO, RTRIM(P.DESPRODUCTO) AS DESCRIPCION, D.CODDESCUENTO, " &
            "ISNULL(RTRIM(DP.NUMDESCUENTO), '') AS DESCUENTO, ISNULL(DP.PORCENTAJEDESCUENTO, 0) AS PORCENTAJE, ISNULL(D.IMPORTEDESCUENTO, 0) AS IMPORTE " &
            "FROM DESCUENTOCLIENTEPRODUCTO D INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
            "LEFT JOIN DESCUENTOPRODUCTO DP ON DP.CODDESCUENTO = D.CODDESCUENTO " &
            "WHERE D.CODEMPRESA = @EMPRESA AND D.CODCLIENTE = @CLIENTE ORDER BY P.CODIGOBARRA", "@EMPRESA", codEmpresa, "@CLIENTE", codCliente)
    End Function

    ''' <summary>A discount code of 0 leaves the product with no % discount (NULL).</summary>
    Public Function Insertar(ByVal codCliente As Long, ByVal numCliente As String, ByVal codProducto As Long, ByVal numProducto As String, ByVal codDescuento As Long, ByVal importe As Decimal, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Dim sql As String = "INSERT INTO DESCUENTOCLIENTEPRODUCTO (CODCLIENTE, CODPRODUCTO, CODDESCUENTO, IMPORTEDESCUENTO, CODUSUARIO, CODEMPRESA, FECGRA) " &
            "VALUES (@CLIENTE, @PRODUCTO, @DESCUENTO, @IMPORTE, @USUARIO, @EMPRESA, GETDATE())"
        Return SentTablas.Consulta.Grabar(NOMBRE, numCliente, numProducto, SentTablas.Consulta.INSERTAR, codUsuario, codEmpresa, sql,
            "@CLIENTE", codCliente, "@PRODUCTO", codProducto, "@DESCUENTO", If(codDescuento = 0, Nothing, CObj(codDescuento)), "@IMPORTE", importe,
            "@USUARIO", codUsuario, "@EMPRESA", codEmpresa)
    End Function

    Public Function Modificar(ByVal codCliente As Long, ByVal numCliente As String, ByVal codProducto As Long, ByVal numProducto As String, ByVal codDescuento As Long, ByVal importe As Decimal, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Dim sql As String = "UPDATE DESCUENTOCLIENTEPRODUCTO SET CODDESCUENTO = @DESCUENTO, IMPORTEDESCUENTO = @IMPORTE, CODUSUARIO = @USUARIO, FECGRA = GETDATE() " &
            "WHERE CODCLIENTE = @CLIENTE AND CODPRODUCTO = @PRODUCTO AND CODEMPRESA = @EMPRESA"
        Return SentTablas.Consulta.Grabar(NOMBRE, numCliente, numProducto, SentTablas.Consulta.MODIFICAR, codUsuario, codEmpresa, sql,
            "@DESCUENTO", If(codDescuento = 0, Nothing, CObj(codDescuento)), "@IMPORTE", importe, "@USUARIO", codUsuario,
            "@CLIENTE", codCliente, "@PRODUCTO", codProducto, "@EMPRESA", codEmpresa)
    End Function

    ''' <summary>
    ''' tipo 1 deletes all the customer's discounts; any other value the one of the product given.
    ''' </summary>
    Public Function Eliminar(ByVal codCliente As Long, ByVal numCliente As String, ByVal tipo As Integer, ByVal codProducto As Long, ByVal numProducto As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Dim sql As String = "DELETE FROM DESCUENTOCLIENTEPRODUCTO WHERE CODCLIENTE = @CLIENTE AND CODEMPRESA = @EMPRESA"
        If tipo <> TODOS Then sql &= " AND CODPRODUCTO = @PRODUCTO"
        Return SentTablas.Consulta.Grabar(NOMBRE, numCliente, If(tipo = TODOS, "", numProducto), SentTablas.Consulta.ELIMINAR, codUsuario, codEmpresa, sql,
            "@CLIENTE", codCliente, "@EMPRESA", codEmpresa, "@PRODUCTO", codProducto)
    End Function
End Class
End Namespace
