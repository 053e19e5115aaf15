Namespace SentProductosucursal
''' <summary>
''' The stock row of a product in a branch (PRODUCTOSUCURSAL), as the product import of a workbook
''' sheet makes sure of it: look a value up by product and branch, add the row with the sheet's
''' quantity and cost, or set them on the row that is there.
''' </summary>
Public Class Productosucursal
    ''' <summary>
    ''' The value of campo in the row of tabla where campoBuscado equals valor, in the branch; 0
    ''' when there is none. The names come from the caller's code, the values go as parameters.
    ''' </summary>
    Public Function GET_COD(ByVal campo As String, ByVal tabla As String, ByVal campoBuscado As String, ByVal valor As String, ByVal codSucursal As String) As Long
        Dim resultado As Object = SentTablas.Consulta.Valor("SELECT " & campo & " FROM " & tabla & " WHERE " & campoBuscado & " = @VALOR AND CODSUCURSAL = @SUCURSAL",
                                                            "@VALOR", Val(valor), "@SUCURSAL", Val(codSucursal))
        If resultado Is Nothing OrElse IsDBNull(resultado) Then Return 0
        Return CLng(resultado)
    End Function

    ''' <summary>
    ''' One value for each column of the row. Empty values are stored as NULL; the opening stock is the
    ''' quantity when none is given, and a date of "getdate()" or none is now.
    ''' </summary>
    Public Function Insertar(ByVal codProducto As String, ByVal codSucursal As String, ByVal ubicacion As String, ByVal stockMinimo As String, ByVal cantidadLimite As String, ByVal codSucLote As String,
                             ByVal ultimoInventario As String, ByVal stockInicial As String, ByVal fechaGrabacion As String, ByVal costo As String, ByVal cantidad As String,
                             ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Return SentTablas.Consulta.Grabar("Producto Sucursal", codProducto, codSucursal, SentTablas.Consulta.INSERTAR, codUsuario, codEmpresa,
                                          "INSERT INTO PRODUCTOSUCURSAL (CODPRODUCTO, CODSUCURSAL, UBICACION, STOCKMINIMO, CANTIDADLIMITE, CODSUCLOTE, ULTIMOINVENTARIO, STOCKINICIAL, FECGRA, COSTOPPALCIERRE, CANTIDAD) " &
                                          "VALUES (@PRODUCTO, @SUCURSAL, @UBICACION, @STOCKMINIMO, @CANTIDADLIMITE, @LOTE, @INVENTARIO, @STOCKINICIAL, @FECGRA, @COSTO, @CANTIDAD)",
                                          "@PRODUCTO", Val(codProducto), "@SUCURSAL", Val(codSucursal), "@UBICACION", Sentencia.Texto(ubicacion), "@STOCKMINIMO", Numero(stockMinimo),
                                          "@CANTIDADLIMITE", Numero(cantidadLimite), "@LOTE", Numero(codSucLote), "@INVENTARIO", Fecha(ultimoInventario), "@STOCKINICIAL", If(Sentencia.Texto(stockInicial) Is DBNull.Value, Val(cantidad), Numero(stockInicial)),
                                          "@FECGRA", Fecha(fechaGrabacion), "@COSTO", Numero(costo), "@CANTIDAD", Val(cantidad))
    End Function

    Public Function Actualizar(ByVal codProducto As Long, ByVal codSucursal As Long, ByVal costo As Decimal, ByVal cantidad As Decimal, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Return SentTablas.Consulta.Grabar("Producto Sucursal", CStr(codProducto), CStr(codSucursal), SentTablas.Consulta.MODIFICAR, codUsuario, codEmpresa,
                                          "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = @CANTIDAD, COSTOPPALCIERRE = @COSTO, FECGRA = GETDATE() WHERE CODPRODUCTO = @PRODUCTO AND CODSUCURSAL = @SUCURSAL",
                                          "@CANTIDAD", cantidad, "@COSTO", costo, "@PRODUCTO", codProducto, "@SUCURSAL", codSucursal)
    End Function

    Private Function Numero(ByVal valor As String) As Object
        If Sentencia.Texto(valor) Is DBNull.Value Then Return DBNull.Value
        Return Val(valor.Replace(",", "."))
    End Function

    Private Function Fecha(ByVal valor As String) As Object
        If Sentencia.Texto(valor) Is DBNull.Value OrElse valor.Trim.ToLower = "getdate()" Then Return Now
        Return valor.Trim
    End Function
End Class
End Namespace
