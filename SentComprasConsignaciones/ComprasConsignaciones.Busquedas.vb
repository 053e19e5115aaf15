' Loads purchase data for the ComprasConsignaciones class from SQL Server and records production
' batches built from purchase lines. Produccion runs inside one transaction on the shared
' connection. It can open a new PRODUCCIONPOLLO batch from the lines of product CODPOLLITO, add
' lines and a cost increment to the open batch, or do both in that order. Each DsRecorrer method
' clears a class-level DataTable, fills it from one query built by string concatenation and
' returns that same instance, so a later call replaces rows a caller already holds. Every method
' opens sqlc through ser.Abrir, closes it through ser.Cerrar in Finally, and reuses the same cmd,
' sql and da fields, so calls must not overlap.
Imports System.Data.SqlClient

Partial Public Class ComprasConsignaciones

#Region "VARIABLES"

#End Region

    ''' <summary>
    ''' Returns True only when every statement ran and the transaction committed; any exception
    ''' shows a message box, rolls back and returns False. detalles must carry CodProducto, Cantidad
    ''' and Costo columns. When both flags are set, the new batch is written before the update
    ''' branch runs, in the same transaction.
    ''' </summary>
    Public Function Produccion(ByVal codCompra As Long, ByVal codMoneda As Long,
                               ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Integer,
                               ByVal fecha As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String,
                               ByVal detalles As DataTable, ByVal iniciarProduccion As Boolean,
                               ByVal actualizarProduccion As Boolean, ByVal CODPOLLITO As Long) As Boolean
        '==================================================================
        ser.Abrir(sqlc)

        ' BeginTransaction needs an open connection, and the name given here is the one passed to
        ' Rollback in the Catch block.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "Producción")

        cmd.Connection = sqlc
        ' The shared command must be bound to this transaction before any ExecuteNonQuery, because
        ' ADO.NET rejects a command without one on a connection that has a pending local
        ' transaction.
        cmd.Transaction = myTrans
        ' Drops parameters left by an earlier call; the three added below stay on the command for
        ' every statement that either branch runs.
        cmd.Parameters.Clear()
        Try
            ' Nothing is replaced by an empty string so each parameter always carries a value.
            cmd.Parameters.AddWithValue("@FECHA", If(fecha, ""))
            cmd.Parameters.AddWithValue("@COTIZACION1", If(cotizacion1, ""))
            cmd.Parameters.AddWithValue("@COTIZACION2", If(cotizacion2, ""))
            '---------------------------------------------------------------
            '---------------------------------------------------------------
            If iniciarProduccion = True Then
                Dim n, f As Integer
                Dim c, cpp As Decimal
                '-----------------------------------------------------------
                n = 0 : c = 0 : cpp = 0
                '-----------------------------------------------------------
                sql = "" : sql = " DECLARE @CODPRODUCCION AS NUMERIC(9), " & vbCrLf &
               "               @NUMPRODUCCION AS NUMERIC(9) " & vbCrLf &
               "       SET @CODPRODUCCION = ISNULL((SELECT MAX(CODPRODUCCION) " & vbCrLf &
               "       FROM PRODUCCIONPOLLO WHERE CODEMPRESA = " & codEmpresa & "), 0) + 1 " & vbCrLf &
               "       SET @NUMPRODUCCION = ISNULL((SELECT MAX(NUMPRODUCCION) " & vbCrLf &
               "       FROM PRODUCCIONPOLLO WHERE CODEMPRESA = " & codEmpresa & "), 0) + 1 " & vbCrLf
                '-----------------------------------------------------------
                For f = 0 To detalles.Rows.Count - 1
                    ' Only rows of product CODPOLLITO count toward the new batch: n counts them, c
                    ' sums Cantidad and cpp sums Costo. Example: rows (CODPOLLITO, 50, 100),
                    ' (other, 10, 9) and (CODPOLLITO, 30, 120) give n = 2, c = 80 and cpp = 220.
                    If detalles.Rows(f).Item("CodProducto") = CODPOLLITO Then
                        n = n + 1
                        c = c + detalles.Rows(f).Item("Cantidad")
                        cpp = cpp + detalles.Rows(f).Item("Costo")
                    End If
                Next f
                ' cpp becomes the plain mean of the matching rows' Costo, not weighted by
                ' Cantidad: 220 / 2 = 110 in the example above.
                cpp = cpp / n
                '-----------------------------------------------------------
                Dim varCantidadTotal As String = Math.Round(c, 5).ToString
                ' Turns the culture-formatted Decimal into a SQL numeric literal. Dots are removed
                ' first, then a comma becomes the decimal point, so "80,5" becomes "80.5".
                ' Swapping the two Replace calls would delete the decimal point.
                varCantidadTotal = varCantidadTotal.Replace(".", "")
                varCantidadTotal = varCantidadTotal.Replace(",", ".")
                Dim varCPP As String = Math.Round(cpp, 5).ToString
                varCPP = varCPP.Replace(".", "")
                varCPP = varCPP.Replace(",", ".")
                '-----------------------------------------------------------
                sql = sql & "   INSERT INTO PRODUCCIONPOLLO(CODPRODUCCION, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODPRODUCTO, " & vbCrLf &
                "               NUMPRODUCCION, FECHAINICIO, FECHAFIN, CANTIDADCOMPRADA, CANTIDADMUERTA, CANTIDADTRANSFERIDA, " & vbCrLf &
                "               CANTIDADACTUAL, COSTOACTUAL, FECGRA, CODMONEDA, COTIZACION1, COTIZACION2, COSTOINICIAL) " & vbCrLf &
                "               VALUES(@CODPRODUCCION, " & codUsuario & ", " & codEmpresa & ", " & codSucursal & ", " & CODPOLLITO & ", " & vbCrLf &
                "               @NUMPRODUCCION, @FECHA, NULL, " & varCantidadTotal & ", 0, 0, " & varCantidadTotal & ", " & varCPP & ", GETDATE(), " &
                             "               " & codMoneda & ", @COTIZACION1, @COTIZACION2, " & varCPP & ") " & vbCrLf &
                "               INSERT INTO PRODUCCIONPOLLODETALLE(CODPRODUCCION, LINEANUMERO, CODCOMPRA, " &
                             "               CODTRANSFERENCIA, CODAJUSTE, " & vbCrLf &
                "               FECHA, CANTIDAD, COSTO, CODMONEDA, COTIZACION1, COTIZACION2, CODPRODUCTO, CANTIDADFECHA) " & vbCrLf &
                "               VALUES(@CODPRODUCCION, 1, " & codCompra & ", NULL, NULL, " & vbCrLf &
                "               @FECHA, " & varCantidadTotal & ", " & varCPP & ", " & vbCrLf &
                "               " & codMoneda & ", @COTIZACION1, @COTIZACION2, " & CODPOLLITO & ", " & varCantidadTotal & ") " & vbCrLf &
                "               UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = " & varCPP &
                             "               WHERE CODPRODUCTO = " & CODPOLLITO &
                             "               AND CODSUCURSAL = " & codSucursal
                '-----------------------------------------------------------
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
                '-----------------------------------------------------------
            End If
            '---------------------------------------------------------------
            '---------------------------------------------------------------
            If actualizarProduccion = True Then

                ' The next three lookups all take varCodProduccion as input, so this one must run
                ' first. Its condition includes FECHAFIN IS NULL for codSucursal, the state in
                ' which the start branch leaves a new header.
                Dim varCodProduccion As Long = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONPOLLO", "FECHAFIN IS NULL AND CODSUCURSAL", codSucursal, codEmpresa)
                Dim varMaxLineaNumero As Integer = funcion.Validar_Tabla("LINEANUMERO + 1", "PRODUCCIONPOLLODETALLE", "CODPRODUCCION = " & varCodProduccion & " ---", varCodProduccion, codEmpresa)
                Dim varCodmonedaProduccion As Long = funcion.Validar_Tabla("CODMONEDA", "PRODUCCIONPOLLO", "CODPRODUCCION", varCodProduccion, codEmpresa)
                Dim varCantidadActual As Decimal = funcion.Descripcion_Tabla("''), (CANTIDADACTUAL", "PRODUCCIONPOLLO", "CODPRODUCCION", varCodProduccion, codEmpresa)

                Dim f As Integer
                Dim c1, cpp1, d As Decimal
                Dim varCPP1, varCPP2 As String
                Dim varCantidadCosto As String
                '-----------------------------------------------------------
                For f = 0 To detalles.Rows.Count - 1
                    ' Unlike the start branch, every row of detalles is added here, whatever its
                    ' CodProducto. Each row's quantity and cost go through the same dot and comma
                    ' conversion used above.
                    c1 = detalles.Rows(f).Item("Cantidad")
                    varCantidadCosto = Math.Round(c1, 5).ToString
                    varCantidadCosto = varCantidadCosto.Replace(".", "")
                    varCantidadCosto = varCantidadCosto.Replace(",", ".")
                    '-------------------------------------------------------
                    cpp1 = detalles.Rows(f).Item("Costo")
                    varCPP1 = Math.Round(cpp1, 5).ToString
                    varCPP1 = varCPP1.Replace(".", "")
                    varCPP1 = varCPP1.Replace(",", ".")
                    '-------------------------------------------------------
                    varCPP2 = Math.Round(varCantidadActual, 5).ToString
                    varCPP2 = varCPP2.Replace(".", "")
                    varCPP2 = varCPP2.Replace(",", ".")
                    '-------------------------------------------------------
                    'Guarda la produccion
                    sql = "" : sql = " INSERT INTO PRODUCCIONPOLLODETALLE(CODPRODUCCION, LINEANUMERO, CODCOMPRA, " &
                    "       CODTRANSFERENCIA, CODAJUSTE, " & vbCrLf &
                    "       FECHA, CANTIDAD, COSTO, CODMONEDA, COTIZACION1, COTIZACION2, CODPRODUCTO, CANTIDADFECHA) " & vbCrLf &
                    "       VALUES(" & varCodProduccion & ", " & varMaxLineaNumero & ", " & codCompra & ", NULL, NULL, " & vbCrLf &
                    "       @FECHA, " & varCantidadCosto & ", " & varCPP1 & ", " & vbCrLf &
                    "       " & codMoneda & ", @COTIZACION1, @COTIZACION2,        " & detalles.Rows(f).Item("CodProducto") & ", " & "" & varCPP2 & ") "

                    ' Each line is a separate statement on the shared command, and it reuses the
                    ' @FECHA, @COTIZACION1 and @COTIZACION2 parameters added at the start.
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()

                    ' d sums Cantidad × Costo in the purchase currency: rows (10, 5) and (20, 4)
                    ' give 50 + 80 = 130.
                    d = d + (c1 * cpp1)
                Next f

                ' When the purchase currency differs from the batch's, the total is scaled by the
                ' purchase's cotizacion1, which is implicitly converted from String, over the
                ' batch's stored COTIZACION1: 130 × 2 / 4 = 65.
                If codMoneda <> varCodmonedaProduccion Then
                    Dim varCotizacionProduccion As Decimal = funcion.Descripcion_Tabla("''), (COTIZACION1", "PRODUCCIONPOLLO", "CODPRODUCCION", varCodProduccion, codEmpresa)
                    d = (d * cotizacion1) / varCotizacionProduccion
                End If

                ' Spreads the added cost over the batch's current quantity to get a per-unit
                ' increment: 65 / 100 = 0.65.
                d = d / varCantidadActual
                Dim varDC As String = Math.Round(d, 5).ToString
                varDC = varDC.Replace(".", "")
                varDC = varDC.Replace(",", ".")

                ' Adds that same increment to the batch's COSTOACTUAL and to the branch's
                ' COSTOPPALCIERRE for CODPOLLITO, so both rise by the same amount.
                sql = "" : sql = " UPDATE PRODUCCIONPOLLO SET COSTOACTUAL = COSTOACTUAL + " & varDC & " WHERE CODPRODUCCION = " & varCodProduccion &
                                 vbCrLf &
                                 " UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE + " & varDC &
                                 " WHERE CODPRODUCTO = " & CODPOLLITO &
                                 " AND CODSUCURSAL = " & codSucursal

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

            End If

            ' Commit is the last step of Try, so the writes of both branches are kept together or
            ' none of them are.
            myTrans.Commit()
            Produccion = True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                ' Rolls back by the name given to BeginTransaction. If the rollback itself fails,
                ' a second message box appears and the result is still False.
                myTrans.Rollback("Producción")
            Catch ex2 As Exception
                MsgBox(ex2.ToString)
                If myTrans.Connection IsNot Nothing Then
                    Produccion = False
                End If
            End Try
            Produccion = False
        Finally
            ' Runs on success and on failure, so the next method finds the shared command without
            ' parameters and the connection closed.
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Returns the CODCOMPRA of the company's purchases that have ESTADO = 3 and IMPORTACION = 0.
    ''' Errors are swallowed, so a failed query returns an empty table instead of raising.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo_empresa As Long) As DataTable
        ' Only rows are cleared; columns from earlier fills stay, and the caller receives the
        ' field itself.
        dtCodigo.Rows.Clear()

        ser.Abrir(sqlc)

        sql = ""
        sql = "SELECT CODCOMPRA FROM COMPRAS WHERE " &
              "CODEMPRESA = " & codigo_empresa & " AND ESTADO = 3 " &
              "AND IMPORTACION = 0 "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql

            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtCodigo
    End Function

    ''' <summary>
    ''' Returns the header of one purchase joined to supplier, currency, branch, voucher type,
    ''' responsible, cost center, expense type and payment order. All joins are inner, so a purchase
    ''' missing any of those rows returns nothing, and several ORDENPAGO rows for it return one row
    ''' each.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long) As DataTable
        dtDescripcion.Rows.Clear()

        ser.Abrir(sqlc)

        sql = ""

        ' FECHACOMPRA comes back as dd/mm/yyyy text through style 103. NOMBREPROVEEDOR joins the
        ' trimmed surname and name with a space, treating NULL as empty. SUBTOTAL is TOTALEXENTA
        ' plus TOTALGRAVADA.
        sql = " SELECT C.CODCOMPRA, C.CODPROVEEDOR, C.CODMONEDA, C.CODCOMPROBANTE, C.CODSUCURSAL, CONVERT(VARCHAR(10), C.FECHACOMPRA, 103) AS FECHACOMPRA, " &
              " C.TOTALEXENTA, C.TOTALGRAVADA, C.TOTALIVA, C.TOTALDESCUENTO, C.TOTALCOMPRA, (C.TOTALEXENTA + C.TOTALGRAVADA) AS SUBTOTAL, C.COTIZACION1, C.BASEIMPONIBLE, " &
              " C.COTIZACION2, C.NUMCOMPRA, C.FECGRA,C.CODCENTRO ,C.CODTIPOGASTODET,RTRIM (CC.NUMCENTRO)AS NUMCENTRO, " &
              " RTRIM(CC.DESCENTRO) AS DESCENTRO,RTRIM (TG.NUMTIPOGASTODET) AS TIPOGASTODET," &
              "RTRIM (TG.DESTIPOGASTODET) AS DESTIPOGASTO, " &
              " RTRIM(R.NUMRESPONSABLE) AS NUMRESPONSABLE, RTRIM(R.DESRESPONSABLE) AS DESRESPONSABLE, " &
              " RTRIM(P.NUMPROVEEDOR) AS NUMPROVEEDOR, ltrim(rtrim(isnull(P.APELLIDO, ''))+ ' ' + rtrim(isnull(P.NOMBRE, ''))) AS NOMBREPROVEEDOR,  " &
              " RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, " &
              " RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, " &
              " ISNULL(C.IMPORTERETENCION, 0) AS IMPORTERETENCION, ISNULL(RTRIM(C.NROTIMBRADO),'') AS NROTIMBRADO,  " &
              " RTRIM(TC.DESCOMPROBANTE)AS DESCOMPROBANTE, ISNULL(C.MODALIDADPAGO, 0) AS MODALIDADPAGO, " &
              " OP.NROORDEN, OP.IMPORTE " &
              " FROM COMPRAS C INNER JOIN PROVEEDOR P ON C.CODPROVEEDOR = P.CODPROVEEDOR " &
              " INNER JOIN MONEDA M ON C.CODMONEDA = M.CODMONEDA " &
              " INNER JOIN SUCURSAL S ON C.CODSUCURSAL = S.CODSUCURSAL " &
              " INNER JOIN TIPOCOMPROBANTE TC ON C.CODCOMPROBANTE = TC.CODCOMPROBANTE " &
              " INNER JOIN RESPONSABLE R ON C.NUMRESPONSABLE = R.NUMRESPONSABLE AND C.RES_CODEMPRESA = R.CODEMPRESA " &
              " INNER JOIN CENTROCOSTO CC ON C.CODCENTRO = CC.CODCENTRO " &
              " INNER JOIN TIPOGASTODET TG ON C.CODTIPOGASTODET = TG.CODTIPOGASTODET " &
              " INNER JOIN ORDENPAGO OP ON C.CODCOMPRA = OP.CODCOMPRA " &
              " WHERE C.CODCOMPRA = " & codigo_de_busqueda & " "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql

            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtDescripcion
    End Function

    ''' <summary>
    ''' tipo 0 reads the lines of purchase codigo. Any other value treats codigo as a CODORDENCOMPRA
    ''' and reads that order's lines under the purchase column names. The order query adds
    ''' COTIZACION and MONEDAORDEN and lacks CODCOMPRA, FECGRA, PRECIOMAY, PRECIOMIN and
    ''' ACTUALIZARSTOCK.
    ''' </summary>
    Public Function DsRecorrerDetalle(ByVal codigo As Long, Optional ByVal tipo As Integer = 0) As DataTable
        ser.Abrir(sqlc)

        ' Rows are cleared but columns are not. Because Fill adds missing columns, after calls
        ' with both tipo values the table holds both column sets, and the columns a query does not
        ' return are DBNull.
        dtDetalle.Rows.Clear()

        sql = ""

        If tipo = 0 Then

            sql = " select C.CODCOMPRA, C.CODPRODUCTO, C.FECGRA, " & vbCrLf &
                  " C.CANTIDADCOMPRA, isnull(C.COSTOPROMEDIO,0) as COSTOPROMEDIO, " & vbCrLf &
                  " C.IVA, isnull(C.[DESC], 0) as [DESC], " & vbCrLf &
                  " C.COSTOUNITARIO, C.COSTOBRUTO, I.COHEFICIENTE, " & vbCrLf &
                  " isnull(C.COSTOPROMEDIOMAESTRO,0) as COSTOPROMEDIOMAESTRO, " & vbCrLf &
                  " rtrim(P.CODIGOBARRA) as CODIGOBARRA, " & vbCrLf &
                  " isnull(rtrim(P.DESPRODUCTO), '') as DESPRODUCTO, " & vbCrLf &
                  " P.CODMONEDA, P.CODIVA, P.CODLINEA, isnull(C.PRECIOMAY, 0) as PRECIOMAY, " & vbCrLf &
                  " isnull(C.PRECIOMIN, 0) as PRECIOMIN, C.ACTUALIZARSTOCK " & vbCrLf &
                  " from COMPRASDETALLE C " & vbCrLf &
                  " inner join PRODUCTOS P on C.CODPRODUCTO = P.CODPRODUCTO " & vbCrLf &
                  " inner join IVA I on P.CODIVA = I.CODIVA " & vbCrLf &
                  " where C.CODCOMPRA = " & codigo & vbCrLf &
                  " order by C.LINEANUMERO " & vbCrLf

        Else

            ' In the order branch, COSTOPROMEDIO and COSTOPROMEDIOMAESTRO both come from the
            ' product's COSTOPP, with NULL as 0. COSTOUNITARIO and COSTOBRUTO both come from the
            ' order line's COSTO.
            sql = " select D.CODPRODUCTO, D.CANTIDAD as CANTIDADCOMPRA, " & vbCrLf &
                  " isnull(P.COSTOPP,0) as COSTOPROMEDIO, D.PORCENTAJEIVA as IVA, " & vbCrLf &
                  " 0 as [DESC], D.COSTO as COSTOUNITARIO, O.COTIZACION1 as COTIZACION, " & vbCrLf &
                  " O.CODMONEDA as MONEDAORDEN, D.COSTO as COSTOBRUTO, I.COHEFICIENTE, " & vbCrLf &
                  " rtrim(P.CODIGOBARRA) as CODIGOBARRA, isnull(rtrim(P.DESPRODUCTO), '') as DESPRODUCTO, " & vbCrLf &
                  " P.CODMONEDA, P.CODIVA, P.CODLINEA, isnull(P.COSTOPP, 0) as COSTOPROMEDIOMAESTRO " & vbCrLf &
                  " from ORDENCOMPRA O " & vbCrLf &
                  " inner join ORDENCOMPRADETALLE D on O.CODORDENCOMPRA = D.CODORDENCOMPRA " & vbCrLf &
                  " inner join PRODUCTOS P on D.CODPRODUCTO = P.CODPRODUCTO " & vbCrLf &
                  " inner join IVA I on P.CODIVA = I.CODIVA " & vbCrLf &
                  " where O.CODORDENCOMPRA = " & codigo & vbCrLf &
                  " order by D.LINEANUMERO " & vbCrLf

        End If

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql

            da = New SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc)
        End Try

        ' Failures are swallowed, so an error returns the table with its rows already cleared.
        Return dtDetalle
    End Function

    ''' <summary>
    ''' Lists the purchase orders linked to the purchase through COMPRASORDENCOMPRA, with each
    ''' order's voucher type code and number.
    ''' </summary>
    Public Function DsRecorrerOrdenCompra(ByVal codigoCompra As Long) As DataTable
        ser.Abrir(sqlc)

        dtOrdenCompra.Rows.Clear()

        sql = ""

        sql = "SELECT C.CODORDENCOMPRA, T.CODCOMPROBANTE, RTRIM(T.NUMTIPOCOMPRO) AS COMPROBANTE, O.NUMORDENCOMPRA FROM COMPRASORDENCOMPRA C " &
              "INNER JOIN ORDENCOMPRA O ON C.CODORDENCOMPRA = O.CODORDENCOMPRA " &
              "INNER JOIN TIPOCOMPROBANTE T ON O.CODCOMPROBANTE = T.CODCOMPROBANTE " &
              "WHERE C.CODCOMPRA = " & codigoCompra & ""

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql

            da = New SqlDataAdapter(cmd)
            da.Fill(dtOrdenCompra)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtOrdenCompra
    End Function

    ''' <summary>
    ''' Lists the expenses charged to the purchase with their currency and quotes. An error shows a
    ''' message box and returns the cleared table.
    ''' </summary>
    Public Function DsRecorrerGastoCompra(ByVal codigoCompra As Long) As DataTable
        ser.Abrir(sqlc)

        dtGastoCompra.Rows.Clear()

        sql = ""

        sql = "SELECT G.CODGASTO, RTRIM(G.NUMGASTO) AS NUMGASTO, RTRIM(G.DESGASTO) AS DESGASTO, M.CODMONEDA, RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, COTIZACION1, COTIZACION2, IMPORTE " &
              "FROM COMPRASGASTOS C INNER JOIN GASTOCOMPRA G ON C.CODGASTO = G.CODGASTO INNER JOIN MONEDA M ON C.CODMONEDA = M.CODMONEDA " &
              "WHERE C.CODCOMPRA = " & codigoCompra & ""

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql

            da = New SqlDataAdapter(cmd)
            da.Fill(dtGastoCompra)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtGastoCompra
    End Function

    ''' <summary>
    ''' Lists the price markup percentage stored for each customer type on this purchase.
    ''' </summary>
    Public Function DsRecorrerPorcentajePrecio(ByVal codigoCompra As Long) As DataTable
        ser.Abrir(sqlc)

        dtPorcentajePrecio.Rows.Clear()

        sql = ""

        sql = "SELECT T.CODTIPOCLIENTE, RTRIM(T.NUMTIPOCLIENTE) AS NUMTIPOCLIENTE, RTRIM(T.DESTIPOCLIENTE) AS DESTIPOCLIENTE, C.PORCENTAJERECARGO AS PORCENTAJE " &
              "FROM COMPRASPORCENPRECIO C INNER JOIN TIPOCLIENTE T ON C.CODTIPOCLIENTE = T.CODTIPOCLIENTE " &
              "WHERE C.CODCOMPRA = " & codigoCompra & ""

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql

            da = New SqlDataAdapter(cmd)
            da.Fill(dtPorcentajePrecio)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtPorcentajePrecio
    End Function

    ''' <summary>
    ''' Lists the installments in FACTURAPAGAR for the purchase, with the due date as dd/mm/yyyy
    ''' text; errors are swallowed.
    ''' </summary>
    Public Function DsRecorrerCuotas(ByVal compra As Long) As DataTable
        ser.Abrir(sqlc)

        dtCuotas.Rows.Clear()

        sql = ""

        sql = "SELECT F.CODCOMPRA, F.NUMEROCUOTA AS CUOTA, F.IMPORTECUOTA AS IMPORTE, CONVERT(VARCHAR(10), F.FECHAVCTO, 103) AS VENCIMIENTO " &
                "FROM FACTURAPAGAR F " &
                "WHERE F.CODCOMPRA = " & compra & " "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql

            da = New SqlDataAdapter(cmd)
            da.Fill(dtCuotas)
        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtCuotas
    End Function

    ''' <summary>
    ''' Returns the product's description, currency, costs and VAT data. A NULL COSTOPP comes back
    ''' as 0, and an unknown code gives an empty table.
    ''' </summary>
    Public Function ProductoDatos(ByVal codigoProducto As Long) As DataTable
        ser.Abrir(sqlc)

        dtProducto.Rows.Clear()

        sql = ""

        sql = "SELECT RTRIM(DESPRODUCTO) AS DESPRODUCTO, CODMONEDA, COSTOANTERIOR, ULTIMOCOSTO, ISNULL(COSTOPP, 0) AS COSTOPP, " &
              "I.PORCENTAJEIVA, I.COHEFICIENTE, ACTUALIZARSTOCK FROM PRODUCTOS P INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE CODPRODUCTO = " & codigoProducto & " "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql

            da = New SqlDataAdapter(cmd)
            da.Fill(dtProducto)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtProducto
    End Function

    ''' <summary>
    ''' Returns the product's stock quantity in the branch, or 0 when there is no row or the query
    ''' fails.
    ''' </summary>
    Public Function ProductoSucursal(ByVal codigoProducto As Long, ByVal codigoSucursal As Long) As Decimal
        Dim result As Decimal
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT PS.CANTIDAD FROM PRODUCTOSUCURSAL PS WHERE PS.CODPRODUCTO = " & codigoProducto & " AND PS.CODSUCURSAL = " & codigoSucursal & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            If dr.HasRows = True Then
                ' When several rows match, only the first one is read.
                dr.Read()
                result = dr.Item("CANTIDAD")
            Else
                result = 0
            End If
        Catch ex As Exception
            result = 0
        Finally
            ' Closes the reader before the connection in every case, since the shared connection
            ' cannot run another command while a reader is open.
            dr.Close()
            ser.Cerrar(sqlc)
        End Try
        Return result
    End Function


    ''' <summary>
    ''' Lists the purchase's payment forms ordered by CODPAGO, with trimmed payment type and
    ''' currency codes; errors are swallowed.
    ''' </summary>
    Public Function DsRecorrerFormasPagoORIGINAL(ByVal CodigoCompra As Long) As DataTable
        ser.Abrir(sqlc)
        dtFormaPago.Rows.Clear()
        sql = ""
        sql = " SELECT CFP.CODPAGO AS CODPAGO, CFP.CODTIPOPAGO AS CODTIPOPAGO, " &
              " RTRIM(TP.NUMTIPOPAGO) AS NUMTIPOPAGO, " &
              " CFP.CODMONEDA AS CODMONEDA, RTRIM(M.NUMMONEDA) AS MONEDA, " &
              " CFP.IMPORTE AS IMPORTE, COTIZACION1 AS COTIZACION1, COTIZACION2 AS COTIZACION2 " &
              " FROM COMPRASFORMAPAGO CFP INNER JOIN TIPOPAGO TP ON CFP.CODTIPOPAGO = TP.CODTIPOPAGO " &
              " INNER JOIN MONEDA M ON CFP.CODMONEDA = M.CODMONEDA " &
              " WHERE CFP.CODCOMPRA = " & CodigoCompra & " ORDER BY CODPAGO "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtFormaPago)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtFormaPago
    End Function

End Class
