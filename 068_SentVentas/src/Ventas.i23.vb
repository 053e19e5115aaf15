''' <summary>
''' What the screens that mend a sale hand in: the seller of a sale (ModificarVendedor) and the
''' prices of a product on the customer's sales (ModPrecioVenta, ModPrecioVentaNuevo).
''' </summary>
Partial Public Class Ventas

    ''' <summary>
    ''' The sale takes another seller, with an audit row that names the sale and both sellers.
    ''' </summary>
    Public Function ModificarVendedor(ByVal codVenta As Long, ByVal codSucursal As Long, ByVal codVendedor As Long, ByVal codVendedorAnterior As Long, ByVal codEmpresa As Long,
                                      ByVal codUsuario As Long, ByVal numVendedor As String, ByVal numVenta As String) As Boolean
        Return New Funcion.Funcion().EjecutarAuditado("UPDATE VENTAS SET CODVENDEDOR = @VENDEDOR WHERE CODVENTA = @VENTA AND CODSUCURSAL = @SUCURSAL AND CODEMPRESA = @EMPRESA",
                                                      "Modificar Vendedor", "Venta: " & numVenta, "Vendedor " & codVendedorAnterior & " -> " & numVendedor, 0, 1, 0, codUsuario, codEmpresa,
                                                      "@VENDEDOR", codVendedor, "@VENTA", codVenta, "@SUCURSAL", codSucursal, "@EMPRESA", codEmpresa)
    End Function

    ''' <summary>The product's line of the sale takes the prices given (with VAT, without it, of the list) and its amount.</summary>
    Public Function ModPrecioVenta(ByVal codProducto As Long, ByVal importeLinea As Decimal, ByVal precioBruto As Decimal, ByVal precioNeto As Decimal, ByVal precioLista As Decimal,
                                   ByVal codVenta As Long) As Boolean
        Return New Funcion.Funcion().EnTransaccion(Function(comando) PrecioLinea(comando, codVenta, codProducto, importeLinea, precioBruto, precioNeto, precioLista))
    End Function

    ''' <summary>
    ''' Each sale of the list (CODVENTA, Precioventabruto, Precioventaneto, Precioventalista,
    ''' IMPORTELINEA, as the screen builds it) takes those prices on the product's line; all or none.
    ''' </summary>
    Public Function ActualizarPrecios(ByVal ventas As DataTable, ByVal codProducto As Long) As Boolean
        Return New Funcion.Funcion().EnTransaccion(Function(comando)
                                 For Each venta As DataRow In ventas.Rows
                                     If Not PrecioLinea(comando, CLng(venta("CODVENTA")), codProducto, CDec(Val(venta("IMPORTELINEA"))), CDec(Val(venta("Precioventabruto"))),
                                                        CDec(Val(venta("Precioventaneto"))), CDec(Val(venta("Precioventalista")))) Then Return False
                                 Next
                                 Return True
                             End Function)
    End Function

    ''' <summary>
    ''' The sales in force (ESTADO 0) of the customer in the branch that hold the product: branch,
    ''' number, date, the line's price with VAT and the product's VAT rate, as table "Table".
    ''' </summary>
    Public Function CargarVenta(ByVal codProducto As Long, ByVal codEmpresa As Long, ByVal codSucursal As Long, ByVal codCliente As Long) As DataSet
        Return New Funcion.Funcion().Lista("SELECT RTRIM(S.NUMSUCURSAL) AS NumSucursal, RTRIM(V.NUMVENTA) AS NUMVENTA, CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS FECHAVENTA, " &
            "VD.PRECIOVENTABRUTO AS PrecioVentaBRUTO, ISNULL(I.PORCENTAJEIVA, 0) AS IVA, CAST(0 AS BIT) AS CONCILIAR " &
            "FROM VENTAS V INNER JOIN VENTASDETALLE VD ON VD.CODVENTA = V.CODVENTA INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL " &
            "INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = VD.CODPRODUCTO LEFT JOIN IVA I ON I.CODIVA = P.CODIVA " &
            "WHERE VD.CODPRODUCTO = @PRODUCTO AND V.CODEMPRESA = @EMPRESA AND V.CODSUCURSAL = @SUCURSAL AND V.CODCLIENTE = @CLIENTE AND ISNULL(V.ESTADO, 0) = 0 " &
            "ORDER BY V.FECHAVENTA, V.NUMVENTA", "@PRODUCTO", codProducto, "@EMPRESA", codEmpresa, "@SUCURSAL", codSucursal, "@CLIENTE", codCliente)
    End Function

    Private Shared Function PrecioLinea(ByVal comando As SqlCommand, ByVal codVenta As Long, ByVal codProducto As Long, ByVal importeLinea As Decimal, ByVal precioBruto As Decimal,
                                        ByVal precioNeto As Decimal, ByVal precioLista As Decimal) As Boolean
        comando.CommandText = "UPDATE VENTASDETALLE SET PRECIOVENTABRUTO = @BRUTO, PRECIOVENTANETO = @NETO, PRECIOVENTALISTA = @LISTA, IMPORTELINEA = @IMPORTE " &
                              "WHERE CODVENTA = @VENTA AND CODPRODUCTO = @PRODUCTO"
        comando.Parameters.Clear()
        comando.Parameters.AddWithValue("@BRUTO", precioBruto)
        comando.Parameters.AddWithValue("@NETO", precioNeto)
        comando.Parameters.AddWithValue("@LISTA", precioLista)
        comando.Parameters.AddWithValue("@IMPORTE", importeLinea)
        comando.Parameters.AddWithValue("@VENTA", codVenta)
        comando.Parameters.AddWithValue("@PRODUCTO", codProducto)
        Return comando.ExecuteNonQuery() > 0
    End Function

    ''' <summary>The stock of the product in all the company's branches (PRODUCTOSUCURSAL), as the preparation orders weigh a line against it.</summary>
    Public Function ExistenciaTotalProducto(ByVal codProducto As Long, ByVal codEmpresa As Long) As Decimal
        Dim existencia As DataTable = New Funcion.Funcion().Tabla_Parametros("SELECT ISNULL(SUM(PS.CANTIDAD), 0) FROM PRODUCTOSUCURSAL PS INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PS.CODSUCURSAL " &
                                                                             "WHERE PS.CODPRODUCTO = @PRODUCTO AND S.CODEMPRESA = @EMPRESA", "@PRODUCTO", codProducto, "@EMPRESA", codEmpresa)
        Return CDec(existencia.Rows(0)(0))
    End Function

End Class
