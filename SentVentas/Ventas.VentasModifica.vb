Imports System.Data.SqlClient
Imports System.Globalization

''' <summary>
''' What the sale-change screen (Ventas_modifica) reads and writes of a sale: its header and
''' cash collection changed, the serialised units it sold (equipment, SIM and TPY cards), and the
''' work order (O.T.) or stock transfer (ACR) that it invoices.
''' </summary>
Partial Public Class Ventas

    ''' <summary>
    ''' The sale's header changed (customer, voucher and its number, date, currency and rates, the
    ''' user), its instalments written again (while none is collected) and its cash collection
    ''' replaced: the income of the sale (a new one when it has none and the screen holds payment
    ''' lines) with the change given, its payment lines, cheques, cards and credit notes as the
    ''' screen's tables hold them (amounts as the screen shows them). One transaction: False when
    ''' any step fails.
    ''' </summary>
    Public Function MODIFICAR_CABECERA(ByVal cod_venta As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Long, ByVal detcobranza As DataTable,
                                       ByVal formasCobro As DataTable, ByVal cheques As DataTable, ByVal tarjetas As DataTable, ByVal notasCredito As DataTable,
                                       ByVal observacion As String, ByVal codComprobante As Long, ByVal numVenta As String, ByVal fechaVenta As String,
                                       ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal codMoneda As Long, ByVal vuelto As String, ByVal numCaja As Long,
                                       ByVal codCliente As Long) As Boolean
        Dim cn As SqlConnection = ser.Abrir()
        Dim tr As SqlTransaction = cn.BeginTransaction()
        Try
            Dim ejecutar = Function(consulta As String, valores() As Object) As Object
                               Dim comando As New SqlCommand(consulta, cn, tr)
                               For i As Integer = 0 To valores.Length - 2 Step 2
                                   comando.Parameters.AddWithValue(CStr(valores(i)), If(valores(i + 1), DBNull.Value))
                               Next
                               Return comando.ExecuteScalar()
                           End Function
            Dim fecha As Date = Date.ParseExact(fechaVenta.Trim, "dd/MM/yyyy", CultureInfo.InvariantCulture)
            ejecutar("UPDATE VENTAS SET CODCLIENTE = @CLIENTE, CODCOMPROBANTE = @COMPROBANTE, NUMVENTA = @NUMERO, FECHAVENTA = @FECHA, CODMONEDA = @MONEDA, " &
                     "COTIZACION1 = @COTIZACION1, COTIZACION2 = @COTIZACION2, CODUSUARIO = @USUARIO WHERE CODVENTA = @VENTA",
                     {"@CLIENTE", codCliente, "@COMPROBANTE", codComprobante, "@NUMERO", numVenta, "@FECHA", fecha, "@MONEDA", codMoneda, "@COTIZACION1", Val(cotizacion1),
                      "@COTIZACION2", Val(cotizacion2), "@USUARIO", codUsuario, "@VENTA", cod_venta})
            If CLng(ejecutar("SELECT COUNT(*) FROM FACTURAAFECTADA WHERE CODVENTA = @VENTA", {"@VENTA", cod_venta})) = 0 Then
                ejecutar("DELETE FROM FACTURACOBRAR WHERE CODVENTA = @VENTA", {"@VENTA", cod_venta})
                For Each cuota As DataRow In detcobranza.Rows
                    Dim monto As Decimal = Importe(cuota("Importe"))
                    ejecutar("INSERT INTO FACTURACOBRAR (CODVENTA, CODNUMEROCUOTA, CODUSUARIO, CODEMPRESA, FECHAVCTO, IMPORTECUOTA, SALDOCUOTA, FECGRA) " &
                             "VALUES (@VENTA, @CUOTA, @USUARIO, @EMPRESA, @VENCE, @IMPORTE, @IMPORTE, GETDATE())",
                             {"@VENTA", cod_venta, "@CUOTA", cuota("Cuota"), "@USUARIO", codUsuario, "@EMPRESA", codEmpresa,
                              "@VENCE", Date.ParseExact(cuota("Vencimiento").ToString.Trim, "dd/MM/yyyy", CultureInfo.InvariantCulture), "@IMPORTE", monto})
                Next
            End If
            Dim ingreso As Long = CLng(ejecutar("SELECT ISNULL(MAX(CODINGRESO), 0) FROM CAJAFACTURASCOBRADAS WHERE CODVENTA = @VENTA", {"@VENTA", cod_venta}))
            If ingreso = 0 AndAlso formasCobro.Rows.Count > 0 Then
                ingreso = CLng(ejecutar("SELECT ISNULL(MAX(CODINGRESO), 0) + 1 FROM CAJAINGRESOS", {}))
                ejecutar("INSERT INTO CAJAINGRESOS (CODINGRESO, TIPOINGRESO, CODUSUARIO, CODEMPRESA, NUMCAJA, CODMONEDA, COTIZACION1, COTIZACION2, FECINGRESO, FECGRA, OBSERVACION) " &
                         "VALUES (@INGRESO, 0, @USUARIO, @EMPRESA, @CAJA, @MONEDA, @COTIZACION1, @COTIZACION2, @FECHA, GETDATE(), '') " &
                         "INSERT INTO CAJAFACTURASCOBRADAS (CODINGRESO, CODVENTA) VALUES (@INGRESO, @VENTA)",
                         {"@INGRESO", ingreso, "@USUARIO", codUsuario, "@EMPRESA", codEmpresa, "@CAJA", numCaja, "@MONEDA", codMoneda, "@COTIZACION1", Val(cotizacion1),
                          "@COTIZACION2", Val(cotizacion2), "@FECHA", fecha, "@VENTA", cod_venta})
            End If
            If ingreso <> 0 Then
                ejecutar("UPDATE CAJAINGRESOS SET VUELTO = @VUELTO, NUMCAJA = @CAJA WHERE CODINGRESO = @INGRESO DELETE FROM CAJAFORMACOBRO WHERE CODINGRESO = @INGRESO " &
                         "DELETE FROM CAJACHEQUESRECIBIDOS WHERE CODINGRESO = @INGRESO DELETE FROM CAJATARJETAS WHERE CODINGRESO = @INGRESO " &
                         "DELETE FROM CAJANOTACREDITO WHERE CODINGRESO = @INGRESO", {"@VUELTO", Val(vuelto), "@CAJA", numCaja, "@INGRESO", ingreso})
                For Each forma As DataRow In formasCobro.Rows
                    Dim valores As Object() = {"@LINEA", forma("Linea"), "@INGRESO", ingreso, "@FORMA", forma("CodForCobro"), "@MONEDA", forma("CodMoneda"),
                                               "@COTIZACION1", Importe(forma("Cotizacion1")), "@COTIZACION2", Importe(forma("Cotizacion2")), "@IMPORTE", Importe(forma("ImporteFormaCobro")),
                                               "@SUCURSAL", codSucursal, "@USUARIO", codUsuario, "@EMPRESA", codEmpresa}
                    ejecutar("INSERT INTO CAJAFORMACOBRO (CODFORMACOBRO, CODINGRESO, CODFORCOBRO, CODMONEDA, COTIZACION1, COTIZACION2, IMPORTE) " &
                             "VALUES (@LINEA, @INGRESO, @FORMA, @MONEDA, @COTIZACION1, @COTIZACION2, @IMPORTE)", valores)
                    For Each cheque As DataRow In cheques.Select("Linea = " & CLng(forma("Linea")))
                        ejecutar("INSERT INTO CAJACHEQUESRECIBIDOS (CODFORMACOBRO, CODINGRESO, CODBANCO, NUMCHEQUE, CODMONEDA, CODSUCURSAL, CODESTADO, CODUSUARIO, CODEMPRESA, " &
                                 "FECHAVCTO, IMPORTE, COTIZACION1, COTIZACION2, FECGRA, LIBRADOR) VALUES (@LINEA, @INGRESO, @BANCO, @NUMERO, @MONEDA, @SUCURSAL, @ESTADO, " &
                                 "@USUARIO, @EMPRESA, @VENCE, @IMPORTE, @COTIZACION1, @COTIZACION2, GETDATE(), @LIBRADOR)",
                                 valores.Concat({"@BANCO", cheque("CodBanco"), "@NUMERO", cheque("Numero") & "", "@ESTADO", cheque("CodEstado"),
                                                 "@VENCE", cheque("Vencimiento") & "", "@LIBRADOR", cheque("Librador") & ""}).ToArray)
                    Next
                    For Each tarjeta As DataRow In tarjetas.Select("Linea = " & CLng(forma("Linea")))
                        ejecutar("INSERT INTO CAJATARJETAS (CODFORMACOBRO, CODINGRESO, CODTARJETA, NUMTARJETA, IMPORTE, ESTADO, CODMONEDA, COTIZACION1, COTIZACION2) " &
                                 "VALUES (@LINEA, @INGRESO, @TARJETA, @NUMERO, @IMPORTE, 0, @MONEDA, @COTIZACION1, @COTIZACION2)",
                                 valores.Concat({"@TARJETA", tarjeta("CodTarjeta"), "@NUMERO", tarjeta("Numero") & ""}).ToArray)
                    Next
                    For Each nota As DataRow In notasCredito.Select("Linea = " & CLng(forma("Linea")))
                        ejecutar("INSERT INTO CAJANOTACREDITO (CODFORMACOBRO, CODINGRESO, CODCOMPROBANTE, NUMNOTACREDITO, IMPORTE, ESTADO, CODMONEDA, COTIZACION1, COTIZACION2) " &
                                 "VALUES (@LINEA, @INGRESO, ISNULL((SELECT MAX(CODCOMPROBANTE) FROM TIPOCOMPROBANTE WHERE NCREDITO = 1 AND CODEMPRESA = @EMPRESA), @FORMA), @NUMERO, @IMPORTE, 0, " &
                                 "@MONEDA, @COTIZACION1, @COTIZACION2)",
                                 valores.Concat({"@NUMERO", nota("Numero") & ""}).ToArray)
                    Next
                Next
            End If
            tr.Commit()
            Return True
        Catch ex As Exception
            tr.Rollback()
            Return False
        Finally
            ser.Cerrar(cn)
        End Try
    End Function

    ''' <summary>An amount as the screen's tables hold it (the current culture's text), 0 when empty.</summary>
    Private Shared Function Importe(ByVal valor As Object) As Decimal
        Dim numero As Decimal
        Decimal.TryParse(If(valor, "").ToString.Trim, NumberStyles.Number, CultureInfo.CurrentCulture, numero)
        Return numero
    End Function

    ''' <summary>The ranges of TPY cards the sale sold (Rangos): its number, the product, the first and last number and their count.</summary>
    Public Function CargarRangosGenerados(ByVal codVenta As Long) As DataTable
        Dim rangos As DataTable = Leer("SELECT RTRIM(V.NUMVENTA) AS NUMVENTA, RTRIM(P.CODIGOBARRA) AS CodigoBarra, S.CODPRODUCTO AS CodProducto, MIN(RTRIM(S.NUMPTY)) AS Rango1, " &
                                       "MAX(RTRIM(S.NUMPTY)) AS Rango2, COUNT(*) AS Cantidad FROM TPYSTOCK S INNER JOIN VENTAS V ON V.CODVENTA = S.CODVENTA " &
                                       "INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = S.CODPRODUCTO WHERE S.CODVENTA = @VENTA GROUP BY V.NUMVENTA, P.CODIGOBARRA, S.CODPRODUCTO",
                                       "@VENTA", codVenta).Tables(0)
        rangos.TableName = "Rangos"
        Return rangos
    End Function

    ''' <summary>The sale's TPY cards of the product between the two numbers (RangosTpy).</summary>
    Public Function CargarRangos(ByVal codVenta As Long, ByVal codProducto As Long, ByVal rango1 As Object, ByVal rango2 As Object) As DataTable
        Dim tarjetas As DataTable = Leer("SELECT RTRIM(NUMPTY) AS NumTpy FROM TPYSTOCK WHERE CODVENTA = @VENTA AND CODPRODUCTO = @PRODUCTO AND RTRIM(NUMPTY) BETWEEN @DESDE AND @HASTA " &
                                         "ORDER BY NUMPTY", "@VENTA", codVenta, "@PRODUCTO", codProducto, "@DESDE", (rango1 & "").Trim, "@HASTA", (rango2 & "").Trim).Tables(0)
        tarjetas.TableName = "RangosTpy"
        Return tarjetas
    End Function

    ''' <summary>The equipment the sale sold: product, unit (CODEQUIPO), its ESN and branch.</summary>
    Public Function CargarDsn_MODIFICADO(ByVal codVenta As Object) As DataTable
        Return Leer("SELECT CODPRODUCTO, CODEQUIPO, RTRIM(ESN) AS ESN, CODSUCURSAL FROM EQUIPOSSTOCK WHERE CODVENTA = @VENTA ORDER BY CODEQUIPO", "@VENTA", Val(codVenta & "")).Tables(0)
    End Function

    ''' <summary>The SIM cards the sale sold (SimCard), numbered (Lin) as the screen numbers its lines.</summary>
    Public Function CargarSimCard(ByVal codVenta As Object) As DataTable
        Dim tabla As DataTable = Leer("SELECT S.CODSIMCARD AS CodSimcard, S.CODPRODUCTO AS CodProducto, RTRIM(P.DESPRODUCTO) AS Descripcion, RTRIM(S.NUMSINCARD) AS NUMSIMCARD, " &
                                      "1 AS Cantidad, '' AS NumTelefono, S.CODSUCURSAL AS CodSucursal FROM SIMCCARDSTOCK S INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = S.CODPRODUCTO " &
                                      "WHERE S.CODVENTA = @VENTA ORDER BY S.CODSIMCARD", "@VENTA", Val(codVenta & "")).Tables(0)
        tabla.TableName = "SimCard"
        tabla.Columns.Add("Lin", GetType(Long)).SetOrdinal(0)
        For i As Integer = 0 To tabla.Rows.Count - 1
            tabla.Rows(i)("Lin") = i + 1
        Next
        Return tabla
    End Function

    ''' <summary>How many of the product's TPY cards between the two numbers the branch holds in stock (CANTIDAD).</summary>
    Public Function CargarTarjetas(ByVal codProducto As Long, ByVal desde As String, ByVal hasta As String, ByVal codSucursal As Long) As SqlDataReader
        Return New SentTransferencias.Transferencias().CargarTarjetas(codProducto, desde, hasta, codSucursal, 1)
    End Function

    ''' <summary>CargarTarjetas: the count of the range's cards in stock, which the screen checks before it sells them.</summary>
    Public Function CargarTarjetasValidadas(ByVal codProducto As Long, ByVal desde As String, ByVal hasta As String, ByVal codSucursal As Long) As SqlDataReader
        Return CargarTarjetas(codProducto, desde, hasta, codSucursal)
    End Function

    ''' <summary>
    ''' The serialised units of the product that went with the stock transfer (ACR) the sale
    ''' invoices: with tipo 0 its TPY cards as ranges (RANGO1, RANGO2, CANTIDAD), 1 its SIM cards
    ''' (CODSIMCARD, NUMSIMCARD), 2 its equipment (CODEQUIPO, ESN).
    ''' </summary>
    Public Function ObtenerSubDetalles(ByVal codTransferencia As Object, ByVal tipo As Integer, ByVal codProducto As Object) As SqlDataReader
        Dim consultas As String() = {
            "SELECT CODPRODUCTO, MIN(RTRIM(NUMPTY)) AS RANGO1, MAX(RTRIM(NUMPTY)) AS RANGO2, COUNT(*) AS CANTIDAD FROM TPYSTOCK WHERE CODTRANSFERENCIA = @TRANSFERENCIA AND CODPRODUCTO = @PRODUCTO GROUP BY CODPRODUCTO",
            "SELECT CODPRODUCTO, CODSIMCARD, RTRIM(NUMSINCARD) AS NUMSIMCARD FROM SIMCCARDSTOCK WHERE CODTRANSFERENCIA = @TRANSFERENCIA AND CODPRODUCTO = @PRODUCTO ORDER BY CODSIMCARD",
            "SELECT CODPRODUCTO, CODEQUIPO, RTRIM(ESN) AS ESN FROM EQUIPOSSTOCK WHERE CODTRANSFERENCIA = @TRANSFERENCIA AND CODPRODUCTO = @PRODUCTO ORDER BY CODEQUIPO"}
        Return Lector(consultas(tipo), "@TRANSFERENCIA", Val(codTransferencia & ""), "@PRODUCTO", Val(codProducto & ""))
    End Function

    ''' <summary>The work order's customer (CODCLIENTE, NUMCLIENTE, CLIENTE); no row when the order is not the company's.</summary>
    Public Function CargarOT(ByVal codOT As Object, ByVal codEmpresa As Long) As DataTable
        Return Leer("SELECT OT.CODCLIENTE, RTRIM(C.NUMCLIENTE) AS NUMCLIENTE, LTRIM(RTRIM(ISNULL(C.APELLIDO, '')) + ' ' + RTRIM(ISNULL(C.NOMBRE, ''))) AS CLIENTE " &
                    "FROM OTCABECERA OT INNER JOIN CLIENTES C ON C.CODCLIENTE = OT.CODCLIENTE WHERE OT.CODOT = @OT AND OT.CODEMPRESA = @EMPRESA",
                    "@OT", Val(codOT & ""), "@EMPRESA", codEmpresa).Tables(0)
    End Function

    ''' <summary>The lines of the stock transfer (ACR) that the sale invoices: each product's barcode and quantity.</summary>
    Public Function CargarASR(ByVal codTransferencia As Object, ByVal codEmpresa As Long) As DataTable
        Return Leer("SELECT RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, D.CODPRODUCTO, D.CANTIDADTRANFERENCIA AS CANTIDAD FROM TRANFERENCIA T " &
                    "INNER JOIN TRANSFERENCIASDETALLE D ON D.CODTRANSFERENCIA = T.CODTRANSFERENCIA INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO " &
                    "WHERE T.CODTRANSFERENCIA = @TRANSFERENCIA AND T.CODEMPRESA = @EMPRESA ORDER BY D.LINEANUMERO", "@TRANSFERENCIA", Val(codTransferencia & ""),
                    "@EMPRESA", codEmpresa).Tables(0)
    End Function

    ''' <summary>The work order's labour amount (IMPORTE), a row when the order exists.</summary>
    Public Function ObtenerManoObra(ByVal codOT As Object) As SqlDataReader
        Return Lector("SELECT ISNULL(IMPORTEMANOOBRA, 0) AS IMPORTE FROM OTCABECERA WHERE CODOT = @OT", "@OT", Val(codOT & ""))
    End Function

    ''' <summary>The materials asked for the work order: each request's (CODOTPEDIDO) products and quantities.</summary>
    Public Function ObtenerPedidosMateriales(ByVal codOT As Object) As SqlDataReader
        Return Lector("SELECT PC.CODOTPEDIDO, PD.CODPRODUCTO, PD.CANTIDAD FROM OTPEDIDOCABECERA PC INNER JOIN OTPEDIDODETALLE PD ON PD.CODOTPEDIDO = PC.CODOTPEDIDO " &
                      "WHERE PC.CODOT = @OT ORDER BY PC.CODOTPEDIDO, PD.CODPRODUCTO", "@OT", Val(codOT & ""))
    End Function

    ''' <summary>An open reader of the query (its parameters in name and value pairs); closing it closes its connection.</summary>
    Private Shared Function Lector(ByVal consulta As String, ByVal ParamArray valores() As Object) As SqlDataReader
        Dim comando As New SqlCommand(consulta, New BD.ABD().Abrir())
        For i As Integer = 0 To valores.Length - 2 Step 2
            comando.Parameters.AddWithValue(CStr(valores(i)), valores(i + 1))
        Next
        Return comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' The sales' members of another version that the warehouse sales screens (VentasLX and its copies)
    ''' call on this class and that stand in SentVentasAut.Form1: one of it, made when first needed.
    ''' </summary>
    Private _ventasAut As SentVentasAut.Form1

    Private ReadOnly Property VentasAut As SentVentasAut.Form1
        Get
            If _ventasAut Is Nothing Then _ventasAut = New SentVentasAut.Form1
            Return _ventasAut
        End Get
    End Property

    ''' <summary>The product's stock in the branch (SentVentasAut.Form1.Producto_SucursalNuevo).</summary>
    Public Function Producto_SucursalNuevo(ByVal codigo_de_producto As String, ByVal codigo_sucursal As Long) As DataTable
        Return VentasAut.Producto_SucursalNuevo(codigo_de_producto, codigo_sucursal)
    End Function

    ''' <summary>The customer's orders not covered by the stock (SentVentasAut.Form1.DsDetallePedidoNoCubierto).</summary>
    Public Function DsDetallePedidoNoCubierto(ByVal codigoCliente As String, ByVal codigoSucursal As Long, ByVal codEmpresa As String) As DataTable
        Return VentasAut.DsDetallePedidoNoCubierto(codigoCliente, codigoSucursal, codEmpresa)
    End Function

    Public Function EliminarPedidosCubiertos(ByVal detPedidosCubiertos As DataTable) As Boolean
        Return VentasAut.EliminarPedidosCubiertos(detPedidosCubiertos)
    End Function

    Public Function EliminarPedidosNoCubiertosViejos() As Boolean
        Return VentasAut.EliminarPedidosNoCubiertosViejos()
    End Function

    ''' <summary>The sale's lines for its delivery notes (SentVentasAut.Form1.drDetalleRemisiones18).</summary>
    Public Function drDetalleRemisiones18(ByVal codigo_venta As Long, ByVal tipo As Long) As SqlDataReader
        Return VentasAut.drDetalleRemisiones18(codigo_venta, tipo)
    End Function

    ''' <summary>
    ''' The discount (%) of the promotion in force today for the product's family, line or rubro, of a sale of
    ''' any type (SentVentasAut.Form1.Promocion asked for cash sales, then for credit ones); "0" when none.
    ''' </summary>
    Public Function Promocion(ByVal codfamilia As Long, ByVal codlinea As Long, ByVal codrubro As Long) As String
        Dim promo As String = VentasAut.Promocion(codfamilia, codlinea, codrubro, 0)
        If promo = "0" Then promo = VentasAut.Promocion(codfamilia, codlinea, codrubro, 1)
        Return promo.Split(" "c)(0)
    End Function

End Class
