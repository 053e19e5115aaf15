Imports System.Data.SqlClient
Imports System.Globalization

Partial Public Class sentMantenimientoPrecio

    ''' <summary>
    ''' The prices that the update screens' filters reach: each price row with its product and the
    ''' aliases that the filters name (P, F, L, R, S, UM, M, TC), for the company.
    ''' </summary>
    Private Const PreciosFiltrados As String = "FROM PRECIO PR INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PR.CODPRODUCTO " &
        "LEFT JOIN FAMILIA F ON F.CODFAMILIA = P.CODFAMILIA LEFT JOIN LINEA L ON L.CODLINEA = P.CODLINEA LEFT JOIN RUBRO R ON R.CODRUBRO = P.CODRUBRO " &
        "LEFT JOIN SUCURSAL S ON S.CODSUCURSAL = PR.CODSUCURSAL LEFT JOIN UNIDADMEDIDA UM ON UM.CODMEDIDA = P.CODMEDIDA " &
        "LEFT JOIN MONEDA M ON M.CODMONEDA = PR.CODMONEDA LEFT JOIN TIPOCLIENTE TC ON TC.CODTIPOCLIENTE = PR.CODTIPOCLIENTE " &
        "WHERE PR.CODEMPRESA = @EMPRESA "

    ''' <summary>
    ''' Actualizar Precio de Venta: raises (incremento 0) or lowers (1) the filtered prices by a fixed
    ''' amount (forma 0) or a percentage (forma 1) of the value (as TxtMonedaBase gives it), rounded
    ''' to the decimals.
    ''' </summary>
    Public Function ActualizarPrecio(ByVal Codigo_Usuario As Long, ByVal Codigo_Empresa As Long, ByVal incremento As Integer, ByVal forma As Integer,
                                     ByVal valor As String, ByVal condicion As String, ByVal decimales As Integer) As Boolean
        Dim cambio As String = If(forma = 0, "@VALOR", "PR.PRECIOVENTA * @VALOR / 100")
        Return Ejecutar("UPDATE PR SET PRECIOVENTA = ROUND(PR.PRECIOVENTA " & If(incremento = 0, "+ ", "- ") & cambio & ", @DECIMALES), CODUSUARIO = @USUARIO, FECGRA = GETDATE() " &
            PreciosFiltrados & condicion, Codigo_Usuario, Codigo_Empresa, "@VALOR", Decimal.Parse(valor, CultureInfo.InvariantCulture), "@DECIMALES", decimales)
    End Function

    ''' <summary>
    ''' Actualizar Porcentaje de Descuento: the discount (DESCUENTOPRODUCTO) chosen becomes the
    ''' discount of the filtered products (tipo 0), or its percentage raises (sentido 0) or lowers
    ''' (1) their filtered prices (tipo 1), rounded to the decimals.
    ''' </summary>
    Public Function ActualizarPorcentajeDescuento(ByVal Codigo_Usuario As Long, ByVal Codigo_Empresa As Long, ByVal sentido As Integer, ByVal tipo As Integer,
                                                  ByVal codDescuento As Object, ByVal condicion As String, ByVal decimales As Integer) As Boolean
        If tipo = 0 Then
            Return Ejecutar("UPDATE P SET CODDESCUENTO = @DESCUENTO " & PreciosFiltrados & condicion, Codigo_Usuario, Codigo_Empresa, "@DESCUENTO", codDescuento)
        End If
        Return Ejecutar("UPDATE PR SET PRECIOVENTA = ROUND(PR.PRECIOVENTA " & If(sentido = 0, "+ ", "- ") & "PR.PRECIOVENTA * " &
            "(SELECT PORCENTAJEDESCUENTO FROM DESCUENTOPRODUCTO WHERE CODDESCUENTO = @DESCUENTO) / 100, @DECIMALES), CODUSUARIO = @USUARIO, FECGRA = GETDATE() " &
            PreciosFiltrados & condicion, Codigo_Usuario, Codigo_Empresa, "@DESCUENTO", codDescuento, "@DECIMALES", decimales)
    End Function

    ''' <summary>
    ''' Actualización de Descuento por Madre: the discount chosen for the products whose code begins
    ''' with the parent code, of the colours of condiciones (on CO).
    ''' </summary>
    Public Function ActualizarPorcentajeDescuento2(ByVal Codigo_Usuario As Long, ByVal Codigo_Empresa As Long, ByVal madre As String, ByVal codDescuento As Object, ByVal condiciones As String) As Boolean
        Return Ejecutar("UPDATE P SET CODDESCUENTO = @DESCUENTO, CODUSUARIO = @USUARIO FROM PRODUCTOS P INNER JOIN COLOR CO ON CO.NUMCOLOR = P.NUMCOLOR " &
            "WHERE P.CODEMPRESA = @EMPRESA AND P.CODIGOBARRA LIKE @MADRE + '%' " & condiciones, Codigo_Usuario, Codigo_Empresa, "@DESCUENTO", codDescuento, "@MADRE", madre)
    End Function

    ''' <summary>
    ''' Actualización de Marca por Madre: the line chosen (the screen looks the code up in LINEA)
    ''' for every product whose code begins with the parent code, of the colours of condiciones (on CO).
    ''' </summary>
    Public Function ActualizarMarca(ByVal Codigo_Usuario As Long, ByVal Codigo_Empresa As Long, ByVal madre As String, ByVal codLinea As Object, ByVal condiciones As String) As Boolean
        Return Ejecutar("UPDATE P SET CODLINEA = @LINEA, CODUSUARIO = @USUARIO FROM PRODUCTOS P LEFT JOIN COLOR CO ON CO.NUMCOLOR = P.NUMCOLOR AND CO.CODEMPRESA = P.CODEMPRESA " &
            "WHERE P.CODEMPRESA = @EMPRESA AND P.CODIGOBARRA LIKE @MADRE + '%' " & condiciones,
                        Codigo_Usuario, Codigo_Empresa, "@LINEA", codLinea, "@MADRE", madre)
    End Function

    ''' <summary>Runs one change in a transaction with the user, the company and the pairs of name and value; False on an error.</summary>
    Private Function Ejecutar(ByVal consulta As String, ByVal Codigo_Usuario As Long, ByVal Codigo_Empresa As Long, ByVal ParamArray valores() As Object) As Boolean
        Dim cnn As SqlConnection = ser.Abrir
        Dim trans As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Actualizacion")
        Try
            Dim comando As New SqlCommand(consulta, cnn, trans)
            comando.Parameters.AddWithValue("@USUARIO", Codigo_Usuario)
            comando.Parameters.AddWithValue("@EMPRESA", Codigo_Empresa)
            For i = 0 To valores.Length - 1 Step 2
                comando.Parameters.AddWithValue(CStr(valores(i)), If(valores(i + 1), DBNull.Value))
            Next
            comando.ExecuteNonQuery()
            trans.Commit()
            Return True
        Catch ex As Exception
            trans.Rollback("Actualizacion")
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function


    ''' <summary>
    ''' Actualizar Precio de Venta (Color y Company): the prices of the ranges (condicion on S, P, L,
    ''' R, C, SC, TL and PP) with the new price raised (tipo 0) or lowered (1) by the percentage,
    ''' rounded to the decimals, a row a price.
    ''' </summary>
    Public Function ActualizarPrecioNuevo(ByVal Codigo_Usuario As Long, ByVal Codigo_Empresa As Long, ByVal tipo As Integer, ByVal porcentaje As String,
                                          ByVal condicion As String, ByVal decimales As Integer) As DataTable
        Return PreciosNuevos(New BD.ABD(), Codigo_Empresa, tipo, porcentaje, condicion, decimales)
    End Function

    ''' <summary>The same prices in the second company's database (the connection of conexion).</summary>
    Public Function ActualizarPrecioNuevoCompany(ByVal Codigo_Usuario As Long, ByVal Codigo_Empresa As Long, ByVal tipo As Integer, ByVal porcentaje As String,
                                                 ByVal condicion As String, ByVal decimales As Integer, ByVal conexion As String) As DataTable
        Return PreciosNuevos(New BD.ABD() With {.Conect = conexion}, Codigo_Empresa, tipo, porcentaje, condicion, decimales)
    End Function

    Private Shared Function PreciosNuevos(ByVal base As BD.ABD, ByVal Codigo_Empresa As Long, ByVal tipo As Integer, ByVal porcentaje As String, ByVal condicion As String, ByVal decimales As Integer) As DataTable
        Dim cn As SqlConnection = base.Abrir
        Try
            Dim comando As New SqlCommand("SELECT P.CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGO, RTRIM(P.DESPRODUCTO) AS PRODUCTO, ISNULL(P.CODCATEGORIA, 0) AS CODCATEGORIA, " &
                "ISNULL(RTRIM(C.DESCATEGORIA), '') AS CATEGORIA, ISNULL(P.CODSUBCATEGORIA, 0) AS CODSUBCATEGORIA, ISNULL(RTRIM(SC.DESSUBCATEGORIA), '') AS SUBCATEGORIA, " &
                "ISNULL(P.CODLINEA, 0) AS CODLINEA, ISNULL(RTRIM(L.DESLINEA), '') AS LINEA, ISNULL(P.CODRUBRO, 0) AS CODRUBRO, ISNULL(RTRIM(R.DESRUBRO), '') AS RUBRO, " &
                "PR.PRECIOVENTA AS PRECIOACTUAL, ROUND(PR.PRECIOVENTA * (1 " & If(tipo = 0, "+", "-") & " @PORCENTAJE / 100), @DECIMALES) AS NUEVOPRECIO " &
                "FROM PRECIO PR INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PR.CODPRODUCTO LEFT JOIN SUCURSAL S ON S.CODSUCURSAL = PR.CODSUCURSAL " &
                "LEFT JOIN LINEA L ON L.CODLINEA = P.CODLINEA LEFT JOIN RUBRO R ON R.CODRUBRO = P.CODRUBRO LEFT JOIN CATEGORIAPRODUCTO C ON C.CODCATEGORIA = P.CODCATEGORIA " &
                "LEFT JOIN SUBCATEGORIAPRODUCTO SC ON SC.CODSUBCATEGORIA = P.CODSUBCATEGORIA LEFT JOIN TIPOLISTA TL ON TL.CODLISTA = PR.CODLISTA " &
                "LEFT JOIN PRECIOPRIORIDAD PP ON PP.CODPRIORIDAD = PR.CODPRIORIDAD WHERE PR.CODEMPRESA = @EMPRESA " & condicion & " ORDER BY P.CODIGOBARRA", cn)
            comando.Parameters.AddWithValue("@PORCENTAJE", Decimal.Parse(If(porcentaje, "0"), CultureInfo.InvariantCulture))
            comando.Parameters.AddWithValue("@DECIMALES", decimales)
            comando.Parameters.AddWithValue("@EMPRESA", Codigo_Empresa)
            Dim tabla As New DataTable
            Call New SqlDataAdapter(comando).Fill(tabla)
            Return tabla
        Finally
            base.Cerrar(cn)
        End Try
    End Function

    ''' <summary>
    ''' Saves the previewed prices (PrecioRed of each line) of the list (and priority) in both
    ''' companies' databases, and records the update (ACTUALIZACIONPRECIO, its lines in
    ''' ACTUALIZACIONPRECIODETALLE) with the percentage and its kind (tipo 0 raise, 1 lower); the
    ''' ranges' texts only describe it. All or nothing in each database.
    ''' </summary>
    Public Function InsertarActualizacion(ByVal sucursalDesde As String, ByVal sucursalHasta As String, ByVal desSucursalDesde As String, ByVal desSucursalHasta As String,
                                          ByVal productoDesde As String, ByVal productoHasta As String, ByVal desProductoDesde As String, ByVal desProductoHasta As String,
                                          ByVal lineaDesde As String, ByVal lineaHasta As String, ByVal desLineaDesde As String, ByVal desLineaHasta As String,
                                          ByVal rubroDesde As String, ByVal rubroHasta As String, ByVal desRubro As String, ByVal categoriaDesde As String,
                                          ByVal categoriaHasta As String, ByVal desCategoriaDesde As String, ByVal desCategoriaHasta As String, ByVal subcategoriaDesde As String,
                                          ByVal subcategoriaHasta As String, ByVal desSubcategoriaDesde As String, ByVal desSubcategoriaHasta As String, ByVal desOtra As String,
                                          ByVal codLista As Object, ByVal porcentaje As String, ByVal Codigo_Usuario As Long, ByVal Codigo_Empresa As Long, ByVal tipo As Integer,
                                          ByVal codMoneda As Object, ByVal codPrioridad As Object, ByVal codSucursal As Long, ByVal detalles As DataTable,
                                          ByVal detallesCompany As DataTable, ByVal conexion As String) As Boolean
        Return GrabarPrecios(New BD.ABD(), detalles, codLista, codPrioridad, porcentaje, tipo, Codigo_Usuario, Codigo_Empresa, codSucursal) AndAlso
               GrabarPrecios(New BD.ABD() With {.Conect = conexion}, detallesCompany, codLista, codPrioridad, porcentaje, tipo, Codigo_Usuario, Codigo_Empresa, codSucursal)
    End Function

    Private Shared Function GrabarPrecios(ByVal base As BD.ABD, ByVal detalles As DataTable, ByVal codLista As Object, ByVal codPrioridad As Object, ByVal porcentaje As String,
                                          ByVal tipo As Integer, ByVal Codigo_Usuario As Long, ByVal Codigo_Empresa As Long, ByVal codSucursal As Long) As Boolean
        Dim cn As SqlConnection = base.Abrir
        Dim trans As SqlTransaction = cn.BeginTransaction()
        Try
            Dim comando As New SqlCommand("DECLARE @CODIGO NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODACTUALIZACION), 0) + 1 FROM ACTUALIZACIONPRECIO) " &
                "INSERT INTO ACTUALIZACIONPRECIO (CODACTUALIZACION, FECHA, CODLISTA, CODPRIORIDAD, PORCENTAJE, TIPO, CODSUCURSAL, CODUSUARIO, CODEMPRESA, FECGRA) " &
                "VALUES (@CODIGO, CAST(CONVERT(VARCHAR(10), GETDATE(), 112) AS DATETIME), @LISTA, @PRIORIDAD, @PORCENTAJE, @TIPO, @SUCURSAL, @USUARIO, @EMPRESA, GETDATE()) SELECT @CODIGO", cn, trans)
            comando.Parameters.AddWithValue("@LISTA", CLng(Val(codLista & "")))
            comando.Parameters.AddWithValue("@PRIORIDAD", CLng(Val(codPrioridad & "")))
            comando.Parameters.AddWithValue("@PORCENTAJE", Decimal.Parse(If(porcentaje, "0"), CultureInfo.InvariantCulture))
            comando.Parameters.AddWithValue("@TIPO", tipo)
            comando.Parameters.AddWithValue("@SUCURSAL", codSucursal)
            comando.Parameters.AddWithValue("@USUARIO", Codigo_Usuario)
            comando.Parameters.AddWithValue("@EMPRESA", Codigo_Empresa)
            comando.Parameters.AddWithValue("@ACTUALIZACION", CLng(comando.ExecuteScalar()))
            comando.CommandText = "INSERT INTO ACTUALIZACIONPRECIODETALLE (CODACTUALIZACION, CODPRODUCTO, PRECIOANTERIOR, PRECIONUEVO) VALUES (@ACTUALIZACION, @PRODUCTO, @ANTERIOR, @NUEVO) " &
                "UPDATE PRECIO SET PRECIOVENTA = @NUEVO, CODUSUARIO = @USUARIO, FECGRA = GETDATE() WHERE CODPRODUCTO = @PRODUCTO AND CODEMPRESA = @EMPRESA " &
                "AND (@LISTA = 0 OR CODLISTA = @LISTA) AND (@PRIORIDAD = 0 OR CODPRIORIDAD = @PRIORIDAD)"
            comando.Parameters.Add("@PRODUCTO", SqlDbType.Decimal)
            comando.Parameters.Add("@ANTERIOR", SqlDbType.Decimal)
            comando.Parameters.Add("@NUEVO", SqlDbType.Decimal)
            For Each linea As DataRow In detalles.Rows
                comando.Parameters("@PRODUCTO").Value = linea("CodProducto")
                comando.Parameters("@ANTERIOR").Value = CDec(linea("PrecioUltimo"))
                comando.Parameters("@NUEVO").Value = CDec(linea("PrecioRed"))
                comando.ExecuteNonQuery()
            Next
            trans.Commit()
            Return True
        Catch ex As Exception
            trans.Rollback()
            Return False
        Finally
            base.Cerrar(cn)
        End Try
    End Function

End Class
