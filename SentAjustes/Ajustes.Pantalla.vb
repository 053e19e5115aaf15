Imports System.Data.SqlClient

''' <summary>
''' What the Ajuste screen calls: an adjustment with its observation (AJUSTE.OBSERVACION) and the
''' branch whose point of issue (DETPC) numbers it, the list of adjustments a user may browse, the
''' header and lines of one, and the product data of a line.
''' </summary>
Partial Public Class Ajustes

    ''' <summary>Insertar with the observation first and the numbering branch last; the new code, or 0.</summary>
    Public Function Insertar(ByVal observacion As String, ByVal codigoMoneda As Long, ByVal codigoUsuario As Long, ByVal codigoEmpresa As Long, ByVal codigoSucursal As Integer,
                             ByVal codigoComprobante As Integer, ByVal numeroAjuste As String, ByVal fechaAjuste As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String,
                             ByVal codConcepto As Integer, ByVal tipoAjuste As Integer, ByVal totalCosto As String, ByVal detalles As DataTable, ByVal codigo_ip As String,
                             ByVal codSucursalPertenece As Long) As Long
        Dim codigo As Long = Insertar(codSucursalPertenece, codigoMoneda, codigoUsuario, codigoEmpresa, codigoSucursal, codigoComprobante, numeroAjuste, fechaAjuste,
                                      cotizacion1, cotizacion2, codConcepto, tipoAjuste, totalCosto, detalles, codigo_ip)
        If codigo <> 0 Then GrabarObservacion(codigo, observacion)
        Return codigo
    End Function

    ''' <summary>Modificar with the observation first.</summary>
    Public Function Modificar(ByVal observacion As String, ByVal cod_Ajuste As Long, ByVal codigo_moneda As Long, ByVal codigo_usuario As Long, ByVal codigo_empresa As Long,
                              ByVal codigo_sucursal As Long, ByVal codigo_comprobante As Long, ByVal numero_AJUSTE As String, ByVal fecha_AJUSTE As String, ByVal cotizacion1 As String,
                              ByVal cotizacion2 As String, ByVal codconcepto As Long, ByVal tipoAJUSTE As Integer, ByVal totalcosto As String, ByVal detalles As DataTable) As Boolean
        If Not Modificar(cod_Ajuste, codigo_moneda, codigo_usuario, codigo_empresa, codigo_sucursal, codigo_comprobante, numero_AJUSTE, fecha_AJUSTE, cotizacion1, cotizacion2,
                         codconcepto, tipoAJUSTE, totalcosto, detalles) Then Return False
        GrabarObservacion(cod_Ajuste, observacion)
        Return True
    End Function

    ''' <summary>Eliminar in the screen's order: currency and number before the rates, the concept before the total.</summary>
    Public Function Eliminar(ByVal codigoAjuste As Long, ByVal codigoSucursal As Long, ByVal detalles As DataTable, ByVal tipoAjuste As Integer, ByVal codEmpresa As Long,
                             ByVal codigoComprobante As Long, ByVal codigoMoneda As Long, ByVal numero As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String,
                             ByVal fechaAjuste As String, ByVal codConcepto As Long, ByVal totalcosto As String, ByVal codigoUsuario As Long) As Boolean
        Return Eliminar(codigoAjuste, codigoSucursal, detalles, tipoAjuste, codEmpresa, codigoComprobante, cotizacion1, cotizacion2, totalcosto, fechaAjuste,
                        codigoMoneda, codigoUsuario, numero)
    End Function

    ''' <summary>The adjustments of the company (Table.CODAJUSTE): an administrator (level 1) sees every branch, any other user those of his branch.</summary>
    Public Function DsRecorrerCodigo(ByVal codigo_empresa As Long, ByVal nivel As Long, ByVal codigo_sucursal As Long) As DataSet
        Return Consulta("SELECT CODAJUSTE FROM AJUSTE WHERE CODEMPRESA = @EMPRESA AND (@NIVEL = 1 OR CODSUCURSAL = @SUCURSAL) ORDER BY CODAJUSTE",
                        "@EMPRESA", codigo_empresa, "@NIVEL", nivel, "@SUCURSAL", codigo_sucursal)
    End Function

    ''' <summary>The header of an adjustment (Table): branch, voucher, number, date, concept, observation, currency, rates, type, total cost, user and expiry date.</summary>
    Public Function DsRecorrerDescripcion(ByVal codigoAjuste As Long, ByVal codigo_empresa As Long) As DataSet
        Return Consulta("SELECT S.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " &
                        "TC.CODCOMPROBANTE, RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, " &
                        "A.NUMAJUSTE, CONVERT(VARCHAR(10), A.FECHAAJUSTE, 103) AS FECHAAJUSTE, C.CODCONCEPTO, RTRIM(C.NUMCONCEPTO) AS NUMCONCEPTO, " &
                        "RTRIM(C.DESCONCEPTO) AS DESCONCEPTO, ISNULL(RTRIM(A.OBSERVACION), '') AS OBSERVACION, A.TIPOAJUSTE, A.COTIZACION1, A.COTIZACION2, " &
                        "ISNULL(A.TOTALCOSTOAJUSTE, 0) AS TOTALCOSTOAJUSTE, M.CODMONEDA, RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, " &
                        "A.CODUSUARIO, CONVERT(VARCHAR(10), A.FECHAVENCIMIENTO, 103) AS FECHAVENCIMIENTO " &
                        "FROM AJUSTE A INNER JOIN SUCURSAL S ON A.CODSUCURSAL = S.CODSUCURSAL INNER JOIN TIPOCOMPROBANTE TC ON A.CODCOMPROBANTE = TC.CODCOMPROBANTE " &
                        "LEFT JOIN CONCEPTO C ON A.CODCONCEPTO = C.CODCONCEPTO INNER JOIN MONEDA M ON A.CODMONEDA = M.CODMONEDA " &
                        "WHERE A.CODAJUSTE = @CODIGO AND A.CODEMPRESA = @EMPRESA", "@CODIGO", codigoAjuste, "@EMPRESA", codigo_empresa)
    End Function

    ''' <summary>The lines of an adjustment in their order, with the product's barcode, description and currency; the reader closes its connection.</summary>
    Public Function drDetalle(ByVal codigoAjuste As Long) As SqlDataReader
        Dim cnn As SqlConnection = ser.Abrir()
        Dim cmd As New SqlCommand("SELECT V.CODPRODUCTO, V.CANTIDADAJUSTE, ISNULL(V.COSTOPROMEDIO, 0) AS COSTOPROMEDIO, ISNULL(V.COSTOULTIMO, 0) AS COSTOULTIMO, " &
                                  "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO), '') AS DESPRODUCTO, P.CODMONEDA " &
                                  "FROM AJUSTEDETALLE V INNER JOIN PRODUCTOS P ON V.CODPRODUCTO = P.CODPRODUCTO WHERE V.CODAJUSTE = @CODIGO ORDER BY V.LINEANUMERO", cnn)
        cmd.Parameters.AddWithValue("@CODIGO", codigoAjuste)
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>A product's data for a line (Table): description, currency, last and average cost, its VAT and discount rates, its line.</summary>
    Public Function Productos_Datos(ByVal codigo_de_producto As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Long, ByVal codigo_tipocliente As Long,
                                   ByVal codigo_moneda As Long) As DataSet
        Return Consulta("SELECT P.CODPRODUCTO, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, P.CODMONEDA, ISNULL(P.ULTIMOCOSTO, 0) AS ULTIMOCOSTO, ISNULL(P.COSTOPP, 0) AS COSTOPROMEDIO, " &
                        "ISNULL(I.PORCENTAJEIVA, 0) AS PORCENTAJEIVA, ISNULL(I.COHEFICIENTE, 0) AS COHEFICIENTEIVA, ISNULL(D.PORCENTAJEDESCUENTO, 0) AS PORCENTAJEDESCUENTO, " &
                        "P.CODLINEA, ISNULL(P.COSTOPP, 0) AS COSTOPP " &
                        "FROM PRODUCTOS P LEFT JOIN IVA I ON I.CODIVA = P.CODIVA LEFT JOIN DESCUENTOPRODUCTO D ON D.CODDESCUENTO = P.CODDESCUENTO " &
                        "WHERE P.CODPRODUCTO = @CODIGO AND P.CODEMPRESA = @EMPRESA", "@CODIGO", codigo_de_producto, "@EMPRESA", codigo_empresa)
    End Function

    ''' <summary>The product's stock in the branch (a row with CANTIDAD, none when the branch never held it); the reader closes its connection.</summary>
    Public Function Producto_Sucursal(ByVal codigo_de_producto As Long, ByVal codigo_sucursal As Long) As SqlDataReader
        Dim cnn As SqlConnection = ser.Abrir()
        Dim cmd As New SqlCommand("SELECT CANTIDAD FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = @CODIGO AND CODSUCURSAL = @SUCURSAL", cnn)
        cmd.Parameters.AddWithValue("@CODIGO", codigo_de_producto)
        cmd.Parameters.AddWithValue("@SUCURSAL", codigo_sucursal)
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' The lines of a debit note of the company's other database (CONFIGURACION.BD_CONEXION), to
    ''' adjust the stock it delivered: the product of this database with the same barcode, the
    ''' quantity and the price as cost.
    ''' </summary>
    Public Function DtDetalleNotaDebito(ByVal codigoVenta As Long, ByVal baseDatos As String, ByVal codigo_empresa As Long) As DataTable
        Dim ds As DataSet = Consulta("SELECT P.CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, D.CANTIDADVENTA AS CANTIDAD, " &
                                     "ISNULL(D.PRECIOVENTABRUTO, 0) AS ULTIMOCOSTO FROM [" & baseDatos.Replace("]", "") & "].dbo.VENTASDETALLE D " &
                                     "INNER JOIN [" & baseDatos.Replace("]", "") & "].dbo.PRODUCTOS O ON O.CODPRODUCTO = D.CODPRODUCTO " &
                                     "INNER JOIN PRODUCTOS P ON RTRIM(P.CODIGOBARRA) = RTRIM(O.CODIGOBARRA) AND P.CODEMPRESA = @EMPRESA " &
                                     "WHERE D.CODVENTA = @CODIGO ORDER BY D.LINEANUMERO", "@CODIGO", codigoVenta, "@EMPRESA", codigo_empresa)
        Return ds.Tables(0)
    End Function

    Private Sub GrabarObservacion(ByVal codigo As Long, ByVal texto As String)
        Dim cnn As SqlConnection = ser.Abrir()
        Try
            Dim cmd As New SqlCommand("UPDATE AJUSTE SET OBSERVACION = @OBSERVACION WHERE CODAJUSTE = @CODIGO", cnn)
            cmd.Parameters.AddWithValue("@OBSERVACION", If(texto, ""))
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            cmd.ExecuteNonQuery()
        Finally
            ser.Cerrar(cnn)
        End Try
    End Sub

    Private Function Consulta(ByVal sentencia As String, ByVal ParamArray parametros() As Object) As DataSet
        Dim cnn As SqlConnection = ser.Abrir()
        Try
            Dim cmd As New SqlCommand(sentencia, cnn)
            For i As Integer = 0 To parametros.Length - 2 Step 2
                cmd.Parameters.AddWithValue(CStr(parametros(i)), parametros(i + 1))
            Next
            Dim ds As New DataSet
            Call New SqlDataAdapter(cmd).Fill(ds)
            Return ds
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

End Class
