' Updates the commission data of a saved sale and reads back orders, quotes and the payment
' details of a cash receipt so they can be shown again. The two write methods run their UPDATE
' statements and an audit entry inside one named ReadCommitted transaction. They commit only when
' every step has finished; any exception rolls back and yields False. The read methods share the
' class's command, adapter, SQL text and cached DataTables. Each one opens a connection, clears
' its table's rows, fills it from one query keyed by the given code, and closes the connection in
' Finally.
Imports System.Data.SqlClient
Imports BD.ABD
Imports Funcion
Imports Funcion.Funcion
Imports Funcion.Cadenas
Partial Public Class VentasDistribuidora
    Dim ser As New BD.ABD
    Private ser2 As New BD.ABD
    Dim max As New Funcion.Funcion
    Dim sentFuncion As New Funcion.Funcion
    Dim sentFuncion2 As New Funcion.Cadenas
    Dim sentdetpc As New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
    ''' <summary>
    ''' Paraguayan Spanish culture, used in ModificarComision to parse the current time; it is
    ''' created once per instance.
    ''' </summary>
    Dim formato As New System.Globalization.CultureInfo("es-PY", True)
    'DATATABLE
    Dim auditoria As New SentAuditoria.Auditoria
    ''' <summary>
    ''' Creates the named tables that the read methods clear and refill, plus the shared command and
    ''' connection. Every method uses these objects without checking them, so they must exist before
    ''' any call.
    ''' </summary>
    Sub New()
        ser = New BD.ABD
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dtDetalle = New DataTable("DETALLE")
        dtProducto = New DataTable("PRODUCTO")
        dtPrioridad = New DataTable("PRIORIDAD")
        dtFormaCobro = New DataTable("FORMACOBRO")
        dtCheque = New DataTable("CHEQUE")
        dtTarjeta = New DataTable("TARJETA")
        dtNotaCredito = New DataTable("NOTACREDITO")
        dt = New DataTable
        cmd = New SqlCommand
        sqlc = New SqlConnection
    End Sub

    ''' <summary>
    ''' Stores one average-commission figure on the sale header and records the change in the audit
    ''' trail. Most parameters serve only to build the audit text. Returns True after a commit and
    ''' False after any failure.
    ''' </summary>
    Public Function ActualizaPromedioComision(ByVal cod_venta As Long,
                                              ByVal codigo_sucursal As Long,
                                              ByVal detalles As DataTable,
                                              ByVal detcobranza As DataTable,
                                              ByVal codcomprobante As Long,
                                              ByVal codempresa As Long,
                                              ByVal numero As String,
                                              ByVal codmoneda As Long,
                                              ByVal cotizacion1 As String,
                                              ByVal cotizacion2 As String,
                                              ByVal fecha As String,
                                              ByVal codCliente As Long,
                                              ByVal clientes As String,
                                              ByVal importes As String,
                                              ByVal codusuario As Long) As Boolean
        ' Opens the shared connection field, which the transaction, the command and the Finally
        ' block all depend on.
        ser.Abrir(sqlc)
        Dim trans As SqlTransaction = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ActualizaPromedioComision")
        cmd.Connection = sqlc
        cmd.Transaction = trans
        Try
            ' Converts a locale-formatted amount to a dot-decimal string: "1.234,56" loses its
            ' thousands dots to become "1234,56", then the comma becomes a dot, giving "1234.56".
            ' An amount already written as "1234.56" would lose its dot and become "123456".
            importes = importes.Replace(".", "")
            importes = importes.Replace(",", ".")
            sql = ""
            ' cod_venta is a Long, so it enters the text only as digits. The amount is passed as a
            ' parameter, in the converted string form.
            sql = "UPDATE VENTAS SET PROMEDIOCOMISION = @importe WHERE CODVENTA = " & cod_venta & " "
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@importe", importes)
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            ' The audit entry receives the command that carries the open transaction. Commit is
            ' reached only if this call returns without an exception; if it throws, the catch
            ' rolls the UPDATE back.
            auditoria.InsertarMovimiento("Ventas", sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigo_sucursal, codempresa), _
                                                   sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codcomprobante, codempresa) & " ACTUALIZA PROMEDIO COMISION. ", numero, _
                                                   sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codmoneda, codempresa), _
                                                   cotizacion1, cotizacion2, fecha, Now.ToShortDateString, "ACTUALIZA PROMEDIO COMISION : ", importes, detalles.Rows.Count, 0, 0, 0, codusuario, codempresa, cmd)
            trans.Commit()
            Return True
        Catch ex As Exception
            Try
                ' Rolls back to the transaction name given at BeginTransaction. If the rollback
                ' itself raises a SqlException, the method still returns False by either path.
                trans.Rollback("ActualizaPromedioComision")
            Catch ex2 As SqlException
                If Not trans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' Runs after both commit and rollback, so the shared connection is closed on every
            ' exit.
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Rewrites the commission rate of each line of a saved sale from the grid rows in detalles,
    ''' then writes one audit entry. All the updates and the audit form a single transaction. Only
    ''' detalles and the codes and texts used for the audit affect the result.
    ''' </summary>
    Public Function ModificarComision(ByVal cod_venta As Long, ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, _
                         ByVal codSucursal As Integer, ByVal codCliente As Long, ByVal codComprobante As Integer, ByVal numVenta As String, _
                         ByVal fechaVenta As Date, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal total_exenta As String, _
                         ByVal total_gravada As String, ByVal total_iva As String, ByVal total_descuento As String, ByVal porcendescuento As String, _
                         ByVal codvendedor As Integer, ByVal estado As Integer, ByVal tipoVenta As String, ByVal detalles As DataTable, _
                         ByVal detcobranza As DataTable, ByVal modalidad As String, ByVal codigo_ip As String, ByVal tipoprecio As Integer, _
                         ByVal direnvio As String, ByVal codigo_ip2 As String, ByVal codCompro As Integer, ByVal comisionprofesional As String, _
                         ByVal codClienteprofesional As String, ByVal codruta As Long, ByVal codcondicion As Long, ByVal codlista As Long, _
                         ByVal codchofer As Long, ByVal numSucursal As Integer, ByVal promedioComision As String, ByVal numSucursalPertenece As String, _
                         Optional ByVal codpresupuesto As Long = 0) As Boolean
        ' A local command and transaction, separate from the shared cmd field, so the read
        ' methods' command is left alone while this runs.
        Dim cmd As SqlCommand
        Dim ter As SqlTransaction
        'ABRIR LA CONEXIÓN CON LA CLASE ABD SERVICIO
        cnn = New SqlConnection
        ' ser.Abrir returns an already opened connection here; BeginTransaction needs it open.
        cnn = ser.Abrir
        cmd = cnn.CreateCommand
        ter = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comisionventas")
        cmd.Connection = cnn
        cmd.Transaction = ter
        'INICIAR VARIABLES AUXILIARES
        b = Date.Parse(Now, formato)
        strFecha = b
        Try
            ' One UPDATE is sent per grid row, in row order, so row i must stand for sale line i +
            ' 1. An empty table sends no updates but still writes the audit entry and commits.
            For i As Integer = 0 To detalles.Rows.Count - 1
                ' The rate arrives as locale text, e.g. "12,5", and is converted to "12.5". A
                ' DBNull cell cannot be converted to String, so it throws and the whole
                ' transaction is rolled back.
                Dim porcencomi As String = detalles.Rows(i)("porcencomi")
                porcencomi = porcencomi.Replace(".", "")
                porcencomi = porcencomi.Replace(",", ".")
                sql = ""
                ' The filter matches only this line of the sale (LINEANUMERO is the row's position
                ' + 1, as the sale was saved), so a product on two lines keeps the rate of each line.
                sql = "UPDATE VENTASDETALLE SET PORCENCOMI = @porcencomi WHERE CODVENTA = " & cod_venta & " AND CODPRODUCTO = @codproducto AND LINEANUMERO = @lineanumero "
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@porcencomi", porcencomi)
                cmd.Parameters.AddWithValue("@codproducto", detalles.Rows(i)("Codproducto"))
                cmd.Parameters.AddWithValue("@lineanumero", i + 1)
                ' A row with no matching sale line updates nothing and raises no error, so a wrong
                ' line number fails silently.
                cmd.ExecuteNonQuery()
            Next
            cmd.Parameters.Clear()
            ' The amount argument is 0 and the row count is the number of lines sent. The customer
            ' name is looked up by code and joined as "APELLIDO NOMBRE".
            auditoria.InsertarMovimiento("Ventas - Actualización de Comisión", sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa), _
                             sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa) & "  ", numVenta, _
                             sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa), _
                             cotizacion1, cotizacion2, fechaVenta, Now.ToShortDateString, "CLIENTE : " & sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", codCliente, codEmpresa), _
                             0, detalles.Rows.Count, 0, 1, 0, codUsuario, codEmpresa, cmd)
            ter.Commit()
            Return True
        Catch ex As Exception
            Try
                ' Uses the same transaction name as BeginTransaction. Any failure, including one
                ' in the audit call, ends in False.
                ter.Rollback("Comisionventas")
            Catch ex2 As SqlException
                If Not ter.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Returns the header of one order, with its code columns joined to their descriptive names.
    ''' Every join is INNER, so an order whose customer, currency, seller, branch, voucher type,
    ''' payment condition, price list or user has no matching row yields an empty table.
    ''' </summary>
    Public Function RecorrerDescripcionPedido(codPedido As Long) As DataTable
        'ABRIR LA CONEXIÓN CON LA CLASE ABD SERVICIO
        ser.Abrir(sqlc)
        ' Only the rows are cleared. Columns from an earlier fill stay, and a later fill adds any
        ' columns it lacks.
        dtDescripcion.Rows.Clear()
        sql = ""
        ' Style 103 turns FECHAPEDIDO into dd/mm/yyyy text, so callers receive a string rather
        ' than a date.
        sql = "SELECT P.CODPEDIDO, P.CODCLIENTE, P.CODMONEDA, P.CODCOMPROBANTE, P.CODSUCURSAL, CONVERT(VARCHAR(10), P.FECHAPEDIDO, 103) AS FECHAPEDIDO, P.TOTALEXENTA, " & _
              "P.TOTALGRAVADA, P.TOTALIVA, P.TOTALDESCUENTO, P.COTIZACION1, P.COTIZACION2, P.NUMPEDIDO, P.FECGRA, P.TIPOPEDIDO, P.MODALIDADPAGO, P.CODVENDEDOR, RTRIM(U.DESUSUARIO) AS USUARIO, " & _
              "RTRIM(VD.NUMVENDEDOR) AS NUMVENDEDOR, RTRIM(VD.DESVENDEDOR) AS DESVENDEDOR, RTRIM(C.NUMCLIENTE) AS NUMCLIENTE, (RTRIM(C.APELLIDO)+', ' + RTRIM(C.NOMBRE)) AS NOMBRECLIENTE, RTRIM(M.NUMMONEDA) AS NUMMONEDA, " & _
              "RTRIM(M.DESMONEDA) AS DESMONEDA, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, RTRIM(TC.DESCOMPROBANTE) AS " & _
              "DESCOMPROBANTE, P.PORCENTAJEDESCUENTO, P.ESTADO, P.TIPOPRECIO, P.DIRENVIO, RTRIM(CP.NUMCONDICION) AS NUMCONDICION, P.CODCONDICION, RTRIM(CP.DESCONDICION) AS DESCONDICION, RTRIM(TL.NUMLISTA) AS NUMLISTA, " & _
              "P.CODLISTA, RTRIM(TL.DESLISTA) AS DESLISTA FROM PEDIDO P " & _
              "INNER JOIN CLIENTES C ON P.CODCLIENTE = C.CODCLIENTE INNER JOIN MONEDA M ON P.CODMONEDA = M.CODMONEDA INNER JOIN VENDEDOR VD ON P.CODVENDEDOR = VD.CODVENDEDOR " & _
              "INNER JOIN SUCURSAL S ON P.CODSUCURSAL = S.CODSUCURSAL INNER JOIN TIPOCOMPROBANTE TC ON P.CODCOMPROBANTE = TC.CODCOMPROBANTE INNER JOIN CONDICIONPAGO CP ON " & _
              "P.CODCONDICION = CP.CODCONDICION INNER JOIN TIPOLISTA TL ON P.CODLISTA = TL.CODLISTA INNER JOIN USUARIO U ON U.CODUSUARIO = P.CODUSUARIO WHERE P.CODPEDIDO = " & codPedido
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            ' If the query fails, the exception is discarded and the caller gets the table with
            ' its rows cleared, which looks the same as "not found".
            da.Fill(dtDescripcion)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function

    ''' <summary>
    ''' Returns the lines of one order ordered by LINEANUMERO. The line discount is given twice, as
    ''' DESC and as DESCUENTOLINEA. A missing average cost becomes 0.
    ''' </summary>
    Public Function RecorrerDetallePedido(ByVal codPedido As Long) As DataTable
        'ABRIR LA CONEXIÓN CON LA CLASE ABD SERVICIO
        ser.Abrir(sqlc)
        ' dtDetalle is shared with RecorrerDetallePresupuesto, so calling either one empties and
        ' refills the table the other returned.
        dtDetalle.Rows.Clear()
        sql = ""
        sql = "SELECT V.CODPEDIDO, V.CODPRODUCTO, V.CANTIDADPEDIDO, ISNULL(V.COSTOPROMEDIO,0) AS COSTOPROMEDIO, V.PRECIOVENTABRUTO, V.PRECIOVENTANETO, " & _
              "V.PRECIOVENTALISTA, V.COSTOULTIMO, V.IVA, V.[DESC], V.PORCENCOMI, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, P.CODMONEDA, " & _
              "P.CODIVA, I.COHEFICIENTE, V.[DESC] AS DESCUENTOLINEA, V.LINEANUMERO, I.PORCENTAJEIVA " & _
              "FROM PEDIDODETALLE V INNER JOIN PRODUCTOS P ON V.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON I.CODIVA = P.CODIVA " & _
              "WHERE V.CODPEDIDO = " & codPedido & " ORDER BY V.LINEANUMERO"
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDetalle
    End Function

    ''' <summary>
    ''' Returns the cards used in one cash receipt. LINEA is the payment-form line code, so each
    ''' card row can be matched to its row from DsRecorrerFormasCobro.
    ''' </summary>
    Public Function DsRecorrerTarjeta(ByVal CodigoIngreso As Long) As DataTable
        cnn = New SqlConnection
        ' Uses a fresh connection from ser.Abrir instead of the shared sqlc field, then closes it
        ' in Finally.
        cnn = ser.Abrir
        dtTarjeta.Rows.Clear()
        sql = ""
        sql = " SELECT CT.CODFORMACOBRO AS LINEA, CT.CODTARJETA AS CODTARJETA, " & _
              " RTRIM(T.NUMTIPOTARJE) AS TIPOTARJETA, RTRIM(LTRIM(CT.NUMTARJETA)) AS NUMERO " & _
              " FROM CAJATARJETAS CT INNER JOIN TIPOTARJETA T ON CT.CODTARJETA = T.CODTARJETA " & _
              " WHERE CT.CODINGRESO = " & CodigoIngreso & " ORDER BY CODFORMACOBRO"
        Try
            cmd.Connection = cnn
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtTarjeta)
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try
        Return dtTarjeta
    End Function

    ''' <summary>
    ''' Returns the cheques received in one cash receipt, keyed by LINEA like the other payment
    ''' tables. The state join is LEFT OUTER, so a cheque without a known state still appears, with
    ''' empty NUMESTADO and DESESTADO. The bank join is INNER, so a cheque with an unknown bank is
    ''' left out. The due date comes back as dd/mm/yyyy text.
    ''' </summary>
    Public Function DsRecorrerCheque(ByVal CodigoIngreso As Long) As DataTable
        cnn = New SqlConnection
        cnn = ser.Abrir
        dtCheque.Rows.Clear()
        sql = ""
        sql = " SELECT C.CODFORMACOBRO AS LINEA, " & _
              " C.CODBANCO AS CODBANCO, " & _
              " RTRIM(B.DESBANCO)AS BANCO, " & _
              " RTRIM(C.NUMCHEQUE) AS NUMERO, " & _
              " C.CODESTADO AS CODESTADO," & _
              " CHE.NUMESTADO AS NUMESTADO, CHE.DESESTADO AS DESESTADO, " & _
              " RTRIM(C.LIBRADOR) AS LIBRADOR, " & _
              " CONVERT(VARCHAR(10), C.FECHAVCTO, 103) AS VENCIMIENTO " & _
              " FROM CAJACHEQUESRECIBIDOS C " & _
              " INNER JOIN BANCO B ON C.CODBANCO = B.CODBANCO " & _
              " LEFT OUTER JOIN ESTADOCHEQUE CHE ON CHE.CODESTADO = C.CODESTADO" & _
              " WHERE C.CODINGRESO = " & CodigoIngreso & " ORDER BY CODFORMACOBRO "
        Try
            cmd.Connection = cnn
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCheque)
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try
        Return dtCheque
    End Function

    ''' <summary>
    ''' Returns the credit-note numbers applied in one cash receipt, with LINEA as the payment-form
    ''' line they belong to.
    ''' </summary>
    Public Function DsRecorrerNotaCredito(ByVal CodigoIngreso As Long) As DataTable
        cnn = New SqlConnection
        cnn = ser.Abrir
        dtNotaCredito.Rows.Clear()
        sql = ""
        sql = "SELECT NC.CODFORMACOBRO AS LINEA, NC.NUMNOTACREDITO AS NUMERO " & _
              "FROM CAJANOTACREDITO NC " & _
              "WHERE CODINGRESO = " & CodigoIngreso & " ORDER BY CODFORMACOBRO"
        Try
            cmd.Connection = cnn
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtNotaCredito)
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try
        Return dtNotaCredito
    End Function

    ''' <summary>
    ''' Returns the payment-form lines of one cash receipt with their currency, exchange rates and
    ''' amount. The cash-register joins are LEFT OUTER, so a receipt without a register still
    ''' returns its lines, with NUMEROCAJA set to ''. The form-type and currency joins are INNER and
    ''' drop lines that have no match.
    ''' </summary>
    Public Function DsRecorrerFormasCobro(ByVal CodigoIngreso As Long) As DataTable
        'ABRIR LA CONEXIÓN CON LA CLASE ABD SERVICIO
        ser.Abrir(sqlc)
        dtFormaCobro.Rows.Clear()
        sql = ""
        sql = "SELECT FC.CODFORMACOBRO AS LINEA, FC.CODFORCOBRO AS CODFORCOBRO, " & _
              " RTRIM(TF.NUMFORCOBRO) AS NUMFORCOBRO, " & _
              " FC.CODMONEDA AS CODMONEDA, RTRIM(M.NUMMONEDA) AS NUMMONEDA, " & _
              " FC.COTIZACION1 AS COTIZACION1, FC.COTIZACION2 AS COTIZACION2, FC.IMPORTE AS IMPORTE, CI.NUMCAJA AS NUMCAJA , ISNULL( C.NUMEROCAJA,'') AS NUMEROCAJA" & _
              " FROM CAJAFORMACOBRO FC " & _
              " INNER JOIN TIPOFORMACOBRO TF ON FC.CODFORCOBRO = TF.CODFORCOBRO " & _
              " INNER JOIN MONEDA M ON FC.CODMONEDA = M.CODMONEDA " & _
              " LEFT OUTER JOIN CAJAINGRESOS CI ON CI.CODINGRESO = FC.CODINGRESO " & _
              " LEFT OUTER JOIN CAJA C ON C.NUMCAJA = CI.NUMCAJA " & _
              " WHERE FC.CODINGRESO = " & CodigoIngreso & " ORDER BY CODFORMACOBRO "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtFormaCobro)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtFormaCobro
    End Function

    ''' <summary>
    ''' Returns the lines of one quote, shaped like the order lines so the same grid code can load
    ''' either. COSTOPROMEDIO is filled from the last cost, with 0 when that is null. DESCUENTO is
    ''' renamed DESCUENTOLINEA, and the quantity column is CANTIDAD rather than CANTIDADPEDIDO.
    ''' </summary>
    Public Function RecorrerDetallePresupuesto(ByVal codPresupuesto As Long) As DataTable
        'ABRIR LA CONEXIÓN CON LA CLASE ABD SERVICIO
        ser.Abrir(sqlc)
        ' Shares dtDetalle with RecorrerDetallePedido. After an order fill, the column
        ' CANTIDADPEDIDO stays in the table, empty, beside CANTIDAD.
        dtDetalle.Rows.Clear()
        sql = ""
        sql = " select " & vbCrLf & _
              " PD.CODPRESUPUESTO, PD.CODPRODUCTO, PD.CANTIDAD, ISNULL(PD.COSTOULTIMO, 0) AS COSTOPROMEDIO, " & vbCrLf & _
              " PD.PRECIOVENTABRUTO, PD.PRECIOVENTANETO, PD.PRECIOVENTALISTA, PD.COSTOULTIMO, " & vbCrLf & _
              " PD.IVA, PD.DESCUENTO as DESCUENTOLINEA, PD.PORCENCOMI, " & vbCrLf & _
              " rtrim(P.CODIGOBARRA) as CODIGOBARRA, isnull(rtrim(P.DESPRODUCTO), '') as DESPRODUCTO, " & vbCrLf & _
              " P.CODMONEDA, P.CODIVA, I.COHEFICIENTE, PD.LINEANUMERO, I.PORCENTAJEIVA " & vbCrLf & _
              " from PRESUPUESTOVENTASDETALLE PD " & vbCrLf & _
              " inner join PRODUCTOS P on PD.CODPRODUCTO = P.CODPRODUCTO " & vbCrLf & _
              " inner join IVA I on P.CODIVA = I.CODIVA " & vbCrLf & _
              " where PD.CODPRESUPUESTO = " & codPresupuesto & vbCrLf & _
              " order by PD.LINEANUMERO " & vbCrLf
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDetalle
    End Function

    ''' <summary>
    ''' Returns the header of one quote, with most column names matching the order header. The
    ''' payment condition is derived from MODALIDADPAGO rather than joined. A value of 1 gives code
    ''' 2, 'CRE' and 'CREDITO'; any other value, e.g. 0, gives code 1, 'CON' and 'CONTADO'. The
    ''' quote number is cast to text.
    ''' </summary>
    Public Function RecorrerDescripcionPresupuesto(ByVal codPresupuesto As Long) As DataTable
        'ABRIR LA CONEXIÓN CON LA CLASE ABD SERVICIO
        ser.Abrir(sqlc)
        dtDescripcion.Rows.Clear()
        sql = ""
        sql = " select " & vbCrLf & _
              " P.CODPRESUPUESTO, P.CODCLIENTE, P.CODMONEDA, P.CODCOMPROBANTE, P.CODSUCURSAL, " & vbCrLf & _
              " convert(varchar(10), P.FECHAPRESUPUESTO, 103) as FECHAPRESUPUESTO, " & vbCrLf & _
              " P.TOTALEXENTA, P.TOTALGRAVADA, P.TOTALIVA, P.TOTALDESCUENTO, P.COTIZACION1, " & vbCrLf & _
              " P.COTIZACION2, cast(P.NUMPRESUPUESTO as varchar(10)) as NUMPRESUPUESTO, " & vbCrLf & _
              " P.FECGRA, P.TIPOVENTA, P.MODALIDADPAGO, P.CODVENDEDOR, " & vbCrLf & _
              " CASE P.MODALIDADPAGO WHEN 1 THEN 2 ELSE 1 END AS CODCONDICION, " & vbCrLf & _
              " CASE P.MODALIDADPAGO WHEN 1 THEN 'CRE' ELSE 'CON' END AS NUMCONDICION, " & vbCrLf & _
              " CASE P.MODALIDADPAGO WHEN 1 THEN 'CREDITO' ELSE 'CONTADO' END AS DESCONDICION, " & vbCrLf & _
              " rtrim(U.DESUSUARIO) as USUARIO, rtrim(VD.NUMVENDEDOR) as NUMVENDEDOR, rtrim(VD.DESVENDEDOR) as DESVENDEDOR, " & vbCrLf & _
              " rtrim(C.NUMCLIENTE) as NUMCLIENTE, rtrim(C.APELLIDO) + ', ' + rtrim(C.NOMBRE) as NOMBRECLIENTE, " & vbCrLf & _
              " rtrim(M.NUMMONEDA) as NUMMONEDA, rtrim(M.DESMONEDA) as DESMONEDA, rtrim(S.NUMSUCURSAL) as NUMSUCURSAL, " & vbCrLf & _
              " rtrim(S.DESSUCURSAL) as DESSUCURSAL, rtrim(TC.NUMTIPOCOMPRO) as NUMTIPOCOMPRO, " & vbCrLf & _
              " rtrim(TC.DESCOMPROBANTE) as DESCOMPROBANTE, P.PORCENTAJEDESCUENTO, P.ESTADO, P.TIPOPRECIO, P.DIRENVIO, " & vbCrLf & _
              " rtrim(TL.NUMLISTA) as NUMLISTA, P.CODLISTA, rtrim(TL.DESLISTA) as DESLISTA " & vbCrLf & _
              " from PRESUPUESTOVENTAS P " & vbCrLf & _
              " inner join CLIENTES C on P.CODCLIENTE = C.CODCLIENTE " & vbCrLf & _
              " inner join MONEDA M on P.CODMONEDA = M.CODMONEDA " & vbCrLf & _
              " inner join VENDEDOR VD on P.CODVENDEDOR = VD.CODVENDEDOR " & vbCrLf & _
              " inner join SUCURSAL S on P.CODSUCURSAL = S.CODSUCURSAL " & vbCrLf & _
              " inner join TIPOCOMPROBANTE TC on P.CODCOMPROBANTE = TC.CODCOMPROBANTE " & vbCrLf & _
              " inner join TIPOLISTA TL on P.CODLISTA = TL.CODLISTA " & vbCrLf & _
              " inner join USUARIO U on U.CODUSUARIO = P.CODUSUARIO " & vbCrLf & _
              " where P.CODPRESUPUESTO = " & codPresupuesto
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            ' As in the other readers, a failed query leaves dtDescripcion without rows, and the
            ' caller receives that empty table.
            da.Fill(dtDescripcion)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function

End Class
