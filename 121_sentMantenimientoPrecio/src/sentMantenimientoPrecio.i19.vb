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
    ''' for every product whose code begins with the parent code.
    ''' </summary>
    Public Function ActualizarMarca(ByVal Codigo_Usuario As Long, ByVal Codigo_Empresa As Long, ByVal madre As String, ByVal codLinea As Object) As Boolean
        Return Ejecutar("UPDATE PRODUCTOS SET CODLINEA = @LINEA, CODUSUARIO = @USUARIO WHERE CODEMPRESA = @EMPRESA AND CODIGOBARRA LIKE @MADRE + '%'",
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

End Class
