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


    ''' <summary>A sale after a stay (FrmVentaPostEstadia), of the room given and no stay, as InsertarVentaMotel saves one.</summary>
    Public Function InsertarVentaPostEstadia(ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Long, ByVal codCliente As Long,
                                             ByVal codComprobante As Long, ByVal fechaVenta As Date, ByVal cotizacion1 As Decimal, ByVal cotizacion2 As Decimal, ByVal codVendedor As Long,
                                             ByVal codigo_ip As String, ByVal tipoPrecio As Integer, ByVal codCondicion As Long, ByVal codLista As Long, ByVal establecimiento As String,
                                             ByVal puntoExpedicion As String, ByVal nroTimbrado As String, ByVal numCaja As Long, ByVal codApertura As Long, ByVal detalles As DataTable,
                                             ByVal cobros As DataTable, ByVal esTicket As Boolean, ByVal codCobrador As Long, ByVal inicioValidezTimbrado As String,
                                             ByVal codHabitacion As Long) As Long
        Return InsertarVentaMotel(codMoneda, codUsuario, codEmpresa, codSucursal, codCliente, codComprobante, fechaVenta, cotizacion1, cotizacion2, codVendedor, codigo_ip,
                                  tipoPrecio, codCondicion, codLista, establecimiento, puntoExpedicion, nroTimbrado, numCaja, codApertura, 0, codHabitacion, detalles,
                                  cobros, esTicket, codCobrador, inicioValidezTimbrado)
    End Function

    ''' <summary>
    ''' The motel's sale of a stay (FrmFacturacionHabitacion), a cash sale in one transaction: its number (the voucher's next one of this
    ''' machine, DETPC, after the establishment and point of issue on an invoice), its header with
    ''' its totals (exempt, taxed, VAT of each line's rate), its lines (CodProducto, Cantidad, the
    ''' prices, costs and rates, Descripcion), each taken out of the stock of its branch
    ''' (CodSucursalStock) when the product keeps stock, and its collection in the register's
    ''' opening (Linea, CodFormaCobro, Importe, CodMoneda and rates of each payment); 0 when it fails.
    ''' </summary>
    Public Function InsertarVentaMotel(ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Long, ByVal codCliente As Long,
                                       ByVal codComprobante As Long, ByVal fechaVenta As Date, ByVal cotizacion1 As Decimal, ByVal cotizacion2 As Decimal, ByVal codVendedor As Long,
                                       ByVal codigo_ip As String, ByVal tipoPrecio As Integer, ByVal codCondicion As Long, ByVal codLista As Long, ByVal establecimiento As String,
                                       ByVal puntoExpedicion As String, ByVal nroTimbrado As String, ByVal numCaja As Long, ByVal codApertura As Long, ByVal codEstadia As Long,
                                       ByVal codHabitacion As Long, ByVal detalles As DataTable, ByVal cobros As DataTable, ByVal esTicket As Boolean, ByVal codCobrador As Long,
                                       ByVal inicioValidezTimbrado As String) As Long
        Dim codVenta As Long = 0
        Dim exenta, gravada, iva As Decimal
        For Each linea As DataRow In detalles.Rows
            Dim importe As Decimal = CDec(linea("Cantidad")) * CDec(linea("PrecioVentaBruto"))
            Dim tasa As Decimal = CDec(linea("PorIva"))
            If tasa = 0 Then exenta += importe Else gravada += importe : iva += Math.Round(importe - importe / (1 + tasa / 100), 2)
        Next
        gravada -= iva
        Dim guardado As Boolean = New Funcion.Funcion().EnTransaccion(
            Function(c)
                Dim comprobante As Object() = {"@IP", If(codigo_ip, ""), "@EMPRESA", codEmpresa, "@SUCURSAL", codSucursal, "@COMPROBANTE", codComprobante}
                Dim numero As Long = CLng(Valor(c, "SELECT ISNULL(MAX(ULTIMO), 0) + 1 FROM DETPC WHERE IP = @IP AND CODEMPRESA = @EMPRESA AND CODSUCURSAL = @SUCURSAL AND CODCOMPROBANTE = @COMPROBANTE", comprobante))
                Valor(c, "UPDATE DETPC SET ULTIMO = @NUMERO WHERE IP = @IP AND CODEMPRESA = @EMPRESA AND CODSUCURSAL = @SUCURSAL AND CODCOMPROBANTE = @COMPROBANTE",
                      comprobante.Concat({"@NUMERO", numero}).ToArray())
                codVenta = CLng(Valor(c, "SELECT ISNULL(MAX(CODVENTA), 0) + 1 FROM VENTAS"))
                Valor(c, "INSERT INTO VENTAS (CODVENTA, CODEMPRESA, CODSUCURSAL, CODCLIENTE, CODCOMPROBANTE, CODMONEDA, NUMVENTA, NROTIMBRADO, INICIOVALIDEZTIMBRADO, FECHAVENTA, " &
                      "COTIZACION1, COTIZACION2, CODVENDEDOR, CODUSUARIO, CODCONDICION, CODLISTA, TIPOPRECIO, NUMCAJA, TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO, " &
                      "ESTADO, CODCOBRADOR, CODESTADIA, CODHABITACION, FECGRA) VALUES (@VENTA, @EMPRESA, @SUCURSAL, @CLIENTE, @COMPROBANTE, @MONEDA, @NUMVENTA, @TIMBRADO, " &
                      "NULLIF(@VALIDEZ, ''), @FECHA, @COTIZACION1, @COTIZACION2, @VENDEDOR, @USUARIO, @CONDICION, @LISTA, @TIPOPRECIO, @CAJA, @EXENTA, @GRAVADA, @IVA, " &
                      "0, 0, @COBRADOR, NULLIF(@ESTADIA, 0), NULLIF(@HABITACION, 0), GETDATE())",
                      "@VENTA", codVenta, "@EMPRESA", codEmpresa, "@SUCURSAL", codSucursal, "@CLIENTE", codCliente, "@COMPROBANTE", codComprobante, "@MONEDA", codMoneda,
                      "@NUMVENTA", If(esTicket, CStr(numero), establecimiento & puntoExpedicion & CStr(numero).PadLeft(7, "0"c)), "@TIMBRADO", If(nroTimbrado, ""),
                      "@VALIDEZ", If(inicioValidezTimbrado, ""), "@FECHA", fechaVenta, "@COTIZACION1", cotizacion1, "@COTIZACION2", cotizacion2, "@VENDEDOR", codVendedor,
                      "@USUARIO", codUsuario, "@CONDICION", codCondicion, "@LISTA", codLista, "@TIPOPRECIO", tipoPrecio, "@CAJA", numCaja,
                      "@EXENTA", exenta, "@GRAVADA", gravada, "@IVA", iva, "@COBRADOR", codCobrador, "@ESTADIA", codEstadia, "@HABITACION", codHabitacion)
                For n As Integer = 0 To detalles.Rows.Count - 1
                    Dim l As DataRow = detalles.Rows(n)
                    Valor(c, "INSERT INTO VENTASDETALLE (CODVENTA, LINEANUMERO, CODPRODUCTO, CODMONEDA, DESCRIPCION, CANTIDADVENTA, PRECIOVENTABRUTO, PRECIOVENTANETO, " &
                          "PRECIOVENTALISTA, COSTOPROMEDIO, COSTOULTIMO, IVA, [DESC], PORCENCOMI, CODSUCURSAL) VALUES (@VENTA, @LINEA, @PRODUCTO, @MONEDA, @DESCRIPCION, @CANTIDAD, " &
                          "@BRUTO, @NETO, @LISTA, @COSTOPP, @COSTO, @IVA, @DESC, @COMISION, @STOCK) " &
                          "UPDATE PS SET PS.CANTIDAD = PS.CANTIDAD - @CANTIDAD FROM PRODUCTOSUCURSAL PS INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PS.CODPRODUCTO " &
                          "WHERE PS.CODPRODUCTO = @PRODUCTO AND PS.CODSUCURSAL = @STOCK AND ISNULL(P.ACTUALIZARSTOCK, 1) = 1",
                          "@VENTA", codVenta, "@LINEA", n + 1, "@PRODUCTO", l("CodProducto"), "@MONEDA", l("CodMoneda"), "@DESCRIPCION", l("Descripcion") & "",
                          "@CANTIDAD", l("Cantidad"), "@BRUTO", l("PrecioVentaBruto"), "@NETO", l("PrecioVentaNeto"), "@LISTA", l("PrecioVentaLista"),
                          "@COSTOPP", l("CostoPromedio"), "@COSTO", l("UltimoCosto"), "@IVA", l("PorIva"), "@DESC", l("PorDesc"), "@COMISION", l("PorcenComi"),
                          "@STOCK", If(Val(l("CodSucursalStock") & "") = 0, codSucursal, l("CodSucursalStock")))
                Next
                If cobros.Rows.Count > 0 Then
                    Dim codIngreso As Long = CLng(Valor(c, "SELECT ISNULL(MAX(CODINGRESO), 0) + 1 FROM CAJAINGRESOS"))
                    Valor(c, "INSERT INTO CAJAINGRESOS (CODINGRESO, TIPOINGRESO, CODUSUARIO, CODEMPRESA, NUMCAJA, CODAPERTURA, CODMONEDA, COTIZACION1, COTIZACION2, VUELTO, " &
                          "FECINGRESO, FECGRA, OBSERVACION, CODCOBRADOR) VALUES (@INGRESO, 0, @USUARIO, @EMPRESA, @CAJA, @APERTURA, @MONEDA, @COTIZACION1, @COTIZACION2, 0, @FECHA, " &
                          "GETDATE(), '', @COBRADOR) INSERT INTO CAJAFACTURASCOBRADAS (CODINGRESO, CODVENTA) VALUES (@INGRESO, @VENTA)",
                          "@INGRESO", codIngreso, "@USUARIO", codUsuario, "@EMPRESA", codEmpresa, "@CAJA", numCaja, "@APERTURA", codApertura, "@MONEDA", codMoneda,
                          "@COTIZACION1", cotizacion1, "@COTIZACION2", cotizacion2, "@FECHA", fechaVenta, "@COBRADOR", codCobrador, "@VENTA", codVenta)
                    For Each cobro As DataRow In cobros.Rows
                        Valor(c, "INSERT INTO CAJAFORMACOBRO (CODFORMACOBRO, CODINGRESO, CODFORCOBRO, CODMONEDA, COTIZACION1, COTIZACION2, IMPORTE) " &
                              "VALUES (@LINEA, @INGRESO, @FORMA, @MONEDA, @COTIZACION1, @COTIZACION2, @IMPORTE)",
                              "@LINEA", cobro("Linea"), "@INGRESO", codIngreso, "@FORMA", cobro("CodFormaCobro"), "@MONEDA", cobro("CodMoneda"),
                              "@COTIZACION1", cobro("Cotizacion1"), "@COTIZACION2", cobro("Cotizacion2"), "@IMPORTE", cobro("Importe"))
                    Next
                End If
                Return True
            End Function)
        Return If(guardado, codVenta, 0)
    End Function

    ''' <summary>
    ''' Posts the rooms' sales not sent yet (VENTAS with a room, WEBHOOKESTADO 0) to the motel's
    ''' webhook (url, with its token as bearer), each as JSON (codVenta, numVenta, fecha,
    ''' codHabitacion, codEstadia, total); a sale whose post fails is tried again on the next pass,
    ''' up to maxReintentos failures (0, no limit). Nothing when no url is set.
    ''' </summary>
    Public Sub ProcesarWebhooksPendientes(ByVal url As String, ByVal token As String, ByVal maxReintentos As Integer)
        If String.IsNullOrWhiteSpace(url) Then Exit Sub
        Dim pendientes As DataTable = New Funcion.Funcion().Tabla_Parametros("SELECT CODVENTA, RTRIM(ISNULL(NUMVENTA, '')) AS NUMVENTA, FECHAVENTA, CODHABITACION, " &
            "ISNULL(CODESTADIA, 0) AS CODESTADIA, ISNULL(TOTALVENTA, 0) AS TOTALVENTA FROM VENTAS WHERE CODHABITACION IS NOT NULL AND ISNULL(WEBHOOKESTADO, 0) = 0 " &
            "AND (@MAXIMO = 0 OR ISNULL(WEBHOOKREINTENTOS, 0) < @MAXIMO) ORDER BY CODVENTA", "@MAXIMO", maxReintentos)
        For Each venta As DataRow In pendientes.Rows
            Dim enviado As Boolean = False
            Try
                Using cliente As New Net.WebClient
                    cliente.Headers(Net.HttpRequestHeader.ContentType) = "application/json"
                    If token <> "" Then cliente.Headers(Net.HttpRequestHeader.Authorization) = "Bearer " & token
                    cliente.UploadString(url, "POST", String.Format(Globalization.CultureInfo.InvariantCulture,
                        "{{""codVenta"":{0},""numVenta"":""{1}"",""fecha"":""{2:yyyy-MM-ddTHH:mm:ss}"",""codHabitacion"":{3},""codEstadia"":{4},""total"":{5}}}",
                        venta("CODVENTA"), venta("NUMVENTA").ToString().Replace("\", "\\").Replace("""", "\"""), venta("FECHAVENTA"), venta("CODHABITACION"),
                        venta("CODESTADIA"), venta("TOTALVENTA")))
                End Using
                enviado = True
            Catch ex As Exception
            End Try
            Escribir("UPDATE VENTAS SET WEBHOOKESTADO = @ESTADO, WEBHOOKREINTENTOS = ISNULL(WEBHOOKREINTENTOS, 0) + @FALLO WHERE CODVENTA = @VENTA",
                     "@ESTADO", If(enviado, 1, 0), "@FALLO", If(enviado, 0, 1), "@VENTA", venta("CODVENTA"))
        Next
    End Sub

    ''' <summary>Runs the statement on the transaction's command with the pairs of name and value; its first value.</summary>
    Private Shared Function Valor(ByVal comando As SqlCommand, ByVal texto As String, ByVal ParamArray valores() As Object) As Object
        comando.CommandText = texto
        comando.Parameters.Clear()
        For i As Integer = 0 To valores.Length - 2 Step 2
            comando.Parameters.AddWithValue(CStr(valores(i)), If(valores(i + 1), DBNull.Value))
        Next
        Return comando.ExecuteScalar()
    End Function

End Class
