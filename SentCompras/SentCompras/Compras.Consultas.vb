' Reads purchase data and writes production batches (PRODUCCIONPOLLO and PRODUCCIONPOLLODETALLE)
' on one shared connection. Produccion runs inside one transaction: it can create a new batch from
' the purchase rows for product CODPOLLITO, append every purchase row to the open batch and raise
' its cost, or do both in that order. The other methods each open the connection, clear a
' DataTable field, fill it from a query built by string concatenation, close the connection and
' return that same table object. A later call therefore empties the table an earlier caller still
' holds. All methods share the fields sql, cmd, da, dr and sqlc, so calls must not overlap.
Option Strict Off
Imports System.Data.SqlClient
Namespace SentCompras
Partial Public Class Compras



    ''' <summary>
    ''' Returns True only after Commit. Any exception shows a message box, rolls the transaction
    ''' back and returns False, so a failure in the second branch also undoes a batch created in the
    ''' first branch.
    ''' </summary>
    Public Function Produccion(ByVal codCompra As Long, ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Integer, ByVal fecha As String,
                              ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal detalles As DataTable, ByVal iniciarProduccion As Boolean, ByVal actualizarProduccion As Boolean, _
                              ByVal CODPOLLITO As Long) As Boolean
        ser.Abrir(sqlc)
        ' The transaction is named so the Catch block can roll back by the same name. Every
        ' command below runs through cmd under this transaction.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "Producción")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        ' The three parameters are added once and reused by every command in both branches. The
        ' Finally block clears them again.
        cmd.Parameters.Clear()
        ' If(x, "") replaces Nothing with an empty string, so AddWithValue never receives Nothing.
        cmd.Parameters.AddWithValue("@FECHA", If(fecha, ""))
        cmd.Parameters.AddWithValue("@COTIZACION1", If(cotizacion1, ""))
        cmd.Parameters.AddWithValue("@COTIZACION2", If(cotizacion2, ""))
        Dim i As Integer
        Dim cantidadDetalle As Integer
        Dim costoTotal As Decimal
        Try
            ''''''''''''''''''''''''''''''''''''''CREACION DE PRODUCCION'''''''''''''''''''''''''''''''
            If iniciarProduccion = True Then
                ' cantidadDetalle is reused here as a count of matching rows, not as a line
                ' number.
                cantidadDetalle = 0
                Dim cantidad As Decimal = 0
                Dim costo As Decimal = 0
                Dim cantidadFinal As String
                Dim costoInicial As String
                sql = ""
                ' The batch code and the batch number are each the company's current maximum plus
                ' one, starting at 1 when the company has none. They are declared inside the same
                ' SQL batch so the header and the detail line below share @CODPRODUCCION.
                sql = " DECLARE @CODPRODUCCION AS NUMERIC(9), " & vbCrLf & _
                      "               @NUMPRODUCCION AS NUMERIC(9) " & vbCrLf & _
                      "       SET @CODPRODUCCION = ISNULL((SELECT MAX(CODPRODUCCION) " & vbCrLf & _
                      "       FROM PRODUCCIONPOLLO WHERE CODEMPRESA = " & codEmpresa & "), 0) + 1 " & vbCrLf & _
                      "       SET @NUMPRODUCCION = ISNULL((SELECT MAX(NUMPRODUCCION) " & vbCrLf & _
                      "       FROM PRODUCCIONPOLLO WHERE CODEMPRESA = " & codEmpresa & "), 0) + 1 " & vbCrLf
                For i = 0 To detalles.Rows.Count - 1
                    ' Only rows whose CodProducto equals CODPOLLITO feed the new batch. With
                    ' Option Strict Off, the Object cell is compared to the Long at run time.
                    If detalles.Rows.Item(i).Item("CodProducto") = CODPOLLITO Then
                        cantidadDetalle += 1
                        cantidad += CDec(detalles.Rows.Item(i).Item("Cantidad"))
                        costo += CDec(detalles.Rows.Item(i).Item("Costo"))
                    End If
                Next
                ' The cost is a plain average of the matching rows' unit costs, not weighted by
                ' quantity. For example, costs 100 and 120 give 110. If no row matches, the
                ' divisor is zero, the decimal division throws, and the Catch block rolls back.
                costo = costo / cantidadDetalle
                ' The rounded number is converted to text with the current culture, and then the
                ' separators are swapped so SQL gets a dot decimal point. For example,
                ' "1234,56789" becomes "1234.56789". The same conversion is used for every literal
                ' in this method.
                cantidadFinal = Math.Round(cantidad, 5).ToString
                cantidadFinal = cantidadFinal.Replace(".", "")
                cantidadFinal = cantidadFinal.Replace(",", ".")
                costoInicial = Math.Round(costo, 5).ToString
                costoInicial = costoInicial.Replace(".", "")
                costoInicial = costoInicial.Replace(",", ".")
                ' The new batch starts with both the bought quantity and the current quantity
                ' equal to the total, dead and transferred at 0, and FECHAFIN NULL. Both
                ' COSTOACTUAL and COSTOINICIAL hold the averaged cost.
                sql = sql & "   INSERT INTO PRODUCCIONPOLLO(CODPRODUCCION, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODPRODUCTO, " & vbCrLf & _
                      "               NUMPRODUCCION, FECHAINICIO, FECHAFIN, CANTIDADCOMPRADA, CANTIDADMUERTA, CANTIDADTRANSFERIDA, " & vbCrLf & _
                      "               CANTIDADACTUAL, COSTOACTUAL, FECGRA, CODMONEDA, COTIZACION1, COTIZACION2, COSTOINICIAL) " & vbCrLf & _
                      "               VALUES(@CODPRODUCCION, " & codUsuario & ", " & codEmpresa & ", " & codSucursal & ", " & CODPOLLITO & ", " & vbCrLf & _
                      "               @NUMPRODUCCION, @FECHA, NULL, " & cantidadFinal & ", 0, 0, " & cantidadFinal & ", " & _
                      costoInicial & ", GETDATE(),  " & _
                      "              " & codMoneda & ", @COTIZACION1, @COTIZACION2, " & costoInicial & ") " & vbCrLf
                'detalle
                sql = sql & "               INSERT INTO PRODUCCIONPOLLODETALLE(CODPRODUCCION, LINEANUMERO, CODCOMPRA, " & _
                            "               CODTRANSFERENCIA, CODAJUSTE, " & vbCrLf & _
                          "               FECHA, CANTIDAD, COSTO, CODMONEDA, COTIZACION1, COTIZACION2, CODPRODUCTO, CANTIDADFECHA) " & vbCrLf & _
                          "               VALUES(@CODPRODUCCION, 1, " & codCompra & ", NULL, NULL, " & vbCrLf & _
                          "               @FECHA, " & cantidadFinal & ", " & costoInicial & ", " & vbCrLf & _
                          "               " & codMoneda & ", @COTIZACION1, @COTIZACION2, " & CODPOLLITO & ", " & cantidadFinal & ") " & vbCrLf

                'aqui se actualiza el costo promedio del pollito
                sql = sql & "               UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = " & costoInicial & _
                            "               WHERE CODPRODUCTO = " & CODPOLLITO & _
                            "               AND CODSUCURSAL = " & codSucursal
                ' The header insert, the single detail line (LINEANUMERO 1) and the branch cost
                ' update go to the server as one batch.
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If
            ''''''''''''''''''''''''''''''''''''''INGRESO DE MERCADERIA A PRODUCCION ACTIVA'''''''''''''''''
            If actualizarProduccion = True Then
                ''''''''''''''''''''''''''''''''''''INGRESOS'''''''''''''''''''''''''''''''''''''''''''''''
                Dim CODPRODUCCION As Long
                ' The lookup passes a FECHAFIN IS NULL condition together with the branch, which
                ' ties this entry to a batch that has not been closed for codSucursal.
                CODPRODUCCION = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONPOLLO", "FECHAFIN IS NULL AND CODSUCURSAL", codSucursal, codEmpresa)
                ' cantidadDetalle starts one past the batch's highest LINEANUMERO and is incremented
                ' for each row written.
                cantidadDetalle = funcion.Validar_Tabla("LINEANUMERO + 1", "PRODUCCIONPOLLODETALLE", "CODPRODUCCION = " & CODPRODUCCION & " ---", CODPRODUCCION, codEmpresa)
                ' This is the batch's own currency. It decides below whether the added cost must
                ' be converted.
                Dim CODMONEDACOSTO As Long = funcion.Validar_Tabla("CODMONEDA", "PRODUCCIONPOLLO", "CODPRODUCCION", CODPRODUCCION, codEmpresa)
                ' The batch's current quantity is read once before the loop. The same value is
                ' written as CANTIDADFECHA on every row and later used as the divisor for the cost
                ' increase.
                Dim cantidadTotal As Decimal = funcion.Descripcion_Tabla("''), (CANTIDADACTUAL", "PRODUCCIONPOLLO", "CODPRODUCCION", CODPRODUCCION, codEmpresa)
                Dim cantidad As Decimal
                Dim costo As Decimal
                Dim cotiACT As Decimal
                Dim cantidadFinal As String
                Dim costoInicial As String
                Dim cantidadTotalInicial As String
                ' Unlike the creation branch, this loop inserts every row of detalles whatever its
                ' product, and it executes one INSERT per row.
                For i = 0 To detalles.Rows.Count - 1
                    cantidad = detalles.Rows.Item(i).Item("Cantidad")
                    cantidadFinal = Math.Round(cantidad, 5).ToString
                    cantidadFinal = cantidadFinal.Replace(".", "")
                    cantidadFinal = cantidadFinal.Replace(",", ".")
                    costo = detalles.Rows.Item(i).Item("Costo")
                    costoInicial = Math.Round(costo, 5).ToString
                    costoInicial = costoInicial.Replace(".", "")
                    costoInicial = costoInicial.Replace(",", ".")
                    cantidadTotalInicial = Math.Round(cantidadTotal, 5).ToString
                    cantidadTotalInicial = cantidadTotalInicial.Replace(".", "")
                    cantidadTotalInicial = cantidadTotalInicial.Replace(",", ".")
                    sql = ""
                    sql = " INSERT INTO PRODUCCIONPOLLODETALLE(CODPRODUCCION, LINEANUMERO, CODCOMPRA, " & _
                            "       CODTRANSFERENCIA, CODAJUSTE, " & vbCrLf & _
                          "       FECHA, CANTIDAD, COSTO, CODMONEDA, COTIZACION1, COTIZACION2, CODPRODUCTO, CANTIDADFECHA) " & vbCrLf & _
                          "       VALUES(" & CODPRODUCCION & ", " & cantidadDetalle & ", " & codCompra & ", NULL, NULL, " & vbCrLf & _
                          "       @FECHA, " & cantidadFinal & ", " & costoInicial & ", " & vbCrLf & _
                          "       " & codMoneda & ", @COTIZACION1, @COTIZACION2,        " & detalles.Rows.Item(i).Item("CodProducto") & ", " & _
                          cantidadTotalInicial & ") "
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                    cantidadDetalle += 1
                    ' The accumulated total is quantity times unit cost, in the purchase currency.
                    ' For example, 10 at 5 plus 20 at 2 gives 90.
                    costoTotal += (cantidad * costo)
                Next
                ' When the currencies differ, the total is scaled by the purchase's cotizacion1
                ' (converted from String at run time under Option Strict Off) and divided by the
                ' batch's COTIZACION1.
                If Not codMoneda = CODMONEDACOSTO Then
                    cotiACT = funcion.Descripcion_Tabla("''), (COTIZACION1", "PRODUCCIONPOLLO", "CODPRODUCCION", CODPRODUCCION, codEmpresa)
                    costoTotal = ((costoTotal * cotizacion1) / cotiACT)
                End If
                ' Spreading the cost over the batch's current quantity gives a per-unit increase.
                ' For example, 90 over 300 units adds 0.3.
                costoTotal = costoTotal / cantidadTotal
                Dim costoFinal As String
                costoFinal = Math.Round(costoTotal, 5).ToString
                costoFinal = costoFinal.Replace(".", "")
                costoFinal = costoFinal.Replace(",", ".")
                sql = ""
                ' Both statements add the same per-unit increase, one to the batch's COSTOACTUAL
                ' and one to COSTOPPALCIERRE for CODPOLLITO in this branch.
                sql = " UPDATE PRODUCCIONPOLLO SET COSTOACTUAL = COSTOACTUAL + " & costoFinal & " WHERE CODPRODUCCION = " & CODPRODUCCION & vbCrLf & _
                      " UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE + " & costoFinal & " WHERE CODPRODUCTO = " & CODPOLLITO & " AND CODSUCURSAL = " & codSucursal
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If
            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString())
            Try
                ' The rollback uses the transaction name given at BeginTransaction. If the
                ' rollback itself throws a SqlException, its message is shown and False is still
                ' returned on both paths.
                myTrans.Rollback("Producción")
            Catch ex2 As SqlException
                MsgBox(ex2.ToString())
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' The parameters are cleared and the connection is closed on success and on failure
            ' alike.
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Returns the codes of the company's purchases whose ESTADO is NULL and whose IMPORTACION is
    ''' 0. Errors are swallowed silently, leaving the cleared table empty.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo_empresa As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODCOMPRA FROM COMPRAS WHERE CODEMPRESA = " & codigo_empresa & " AND ESTADO IS NULL AND IMPORTACION = 0 "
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
    ''' Returns one purchase header joined to its lookup tables. Because every join is INNER, a
    ''' purchase missing any joined row, including ORDENPAGO, yields no rows. Several ORDENPAGO rows
    ''' yield one row each.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        ' CONVERT style 103 returns the date as dd/mm/yyyy text. SUBTOTAL is computed as exempt
        ' plus taxed totals.
        sql = " SELECT C.CODCOMPRA, C.CODPROVEEDOR, C.CODMONEDA, C.CODCOMPROBANTE, C.CODSUCURSAL, CONVERT(VARCHAR(10), C.FECHACOMPRA, 103) AS FECHACOMPRA, " & _
              " C.TOTALEXENTA, C.TOTALGRAVADA, C.TOTALIVA, C.TOTALDESCUENTO, C.TOTALCOMPRA, (C.TOTALEXENTA + C.TOTALGRAVADA) AS SUBTOTAL, C.COTIZACION1, C.BASEIMPONIBLE, " & _
              " C.COTIZACION2, C.NUMCOMPRA, C.FECGRA,C.CODCENTRO ,C.CODTIPOGASTODET,RTRIM (CC.NUMCENTRO)AS NUMCENTRO, " & _
              " RTRIM(CC.DESCENTRO) AS DESCENTRO,RTRIM (TG.NUMTIPOGASTODET) AS TIPOGASTODET,RTRIM (TG.DESTIPOGASTODET) AS DESTIPOGASTO, " & _
              " RTRIM(R.NUMRESPONSABLE) AS NUMRESPONSABLE, RTRIM(R.DESRESPONSABLE) AS DESRESPONSABLE, " & _
              " RTRIM(P.NUMPROVEEDOR) AS NUMPROVEEDOR, RTRIM(RTRIM(P.APELLIDO)+' ' + RTRIM(P.NOMBRE)) AS NOMBREPROVEEDOR, " & _
              "  RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, " & _
              " RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, " & _
              " ISNULL(C.IMPORTERETENCION, 0) AS IMPORTERETENCION, ISNULL(RTRIM(C.NROTIMBRADO),'') AS NROTIMBRADO, " & _
              "  RTRIM(TC.DESCOMPROBANTE)AS DESCOMPROBANTE, ISNULL(C.MODALIDADPAGO, 0) AS MODALIDADPAGO, " & _
              " OP.NROORDEN, OP.IMPORTE " & _
              " FROM COMPRAS C INNER JOIN PROVEEDOR P ON C.CODPROVEEDOR = P.CODPROVEEDOR " & _
              " INNER JOIN MONEDA M ON C.CODMONEDA = M.CODMONEDA " & _
              " INNER JOIN SUCURSAL S ON C.CODSUCURSAL = S.CODSUCURSAL " & _
              " INNER JOIN TIPOCOMPROBANTE TC ON C.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
              " INNER JOIN RESPONSABLE R ON C.NUMRESPONSABLE = R.NUMRESPONSABLE AND C.RES_CODEMPRESA = R.CODEMPRESA " & _
              " INNER JOIN CENTROCOSTO CC ON C.CODCENTRO = CC.CODCENTRO " & _
              " INNER JOIN TIPOGASTODET TG ON C.CODTIPOGASTODET = TG.CODTIPOGASTODET " & _
              " INNER JOIN ORDENPAGO OP ON C.CODCOMPRA = OP.CODCOMPRA " & _
              " WHERE C.CODCOMPRA = " & codigo_de_busqueda & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
            MsgBox(ex.ToString())
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function

    ''' <summary>
    ''' tipo 0 reads a purchase's detail lines. Any other value reads a purchase order's lines,
    ''' aliased to the same column names so callers can consume both alike.
    ''' </summary>
    Public Function DsRecorrerDetalle(ByVal codigo As Long, Optional ByVal tipo As Integer = 0) As DataTable
        ser.Abrir(sqlc)
        ' Only the rows are cleared. Fill adds any missing columns, so after calls with both tipo
        ' values the table carries the union of both column sets, with DBNull in the columns the
        ' current query does not return.
        dtDetalle.Rows.Clear()
        sql = ""
        If tipo = 0 Then
            sql = "SELECT C.CODCOMPRA, C.CODPRODUCTO, C.CANTIDADCOMPRA, ISNULL(C.COSTOPROMEDIO,0) AS COSTOPROMEDIO, C.IVA, C.FECGRA, C.COSTOUNITARIO, C.COSTOBRUTO, I.COHEFICIENTE, " & _
                  "ISNULL(C.COSTOPROMEDIOMAESTRO,0) AS COSTOPROMEDIOMAESTRO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, " & _
                  "P.CODMONEDA, P.CODIVA, P.CODLINEA, ISNULL(C.PRECIOMAY, 0) AS PRECIOMAY, ISNULL(C.PRECIOMIN, 0) AS PRECIOMIN, C.ACTUALIZARSTOCK " & _
                  " FROM COMPRASDETALLE C INNER JOIN PRODUCTOS P ON C.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA " & _
                  "WHERE C.CODCOMPRA = " & codigo & " ORDER BY C.LINEANUMERO "
        Else
            ' For orders, the master COSTOPP stands in for both average-cost columns, and D.COSTO
            ' fills both the unit and the gross cost. The order's exchange rate and currency are
            ' added as COTIZACION and MONEDAORDEN.
            sql = "SELECT D.CODPRODUCTO, D.CANTIDAD AS CANTIDADCOMPRA, ISNULL(P.COSTOPP,0) AS COSTOPROMEDIO, D.PORCENTAJEIVA AS IVA, D.COSTO AS COSTOUNITARIO, " & _
                  "O.COTIZACION1 AS COTIZACION, O.CODMONEDA AS MONEDAORDEN, D.COSTO AS COSTOBRUTO, I.COHEFICIENTE, " & _
                  " RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, P.CODMONEDA, P.CODIVA, P.CODLINEA, " & _
                  "ISNULL(P.COSTOPP,0) AS COSTOPROMEDIOMAESTRO FROM ORDENCOMPRA O INNER JOIN ORDENCOMPRADETALLE D ON O.CODORDENCOMPRA = D.CODORDENCOMPRA " & _
                  "INNER JOIN PRODUCTOS P ON D.CODPRODUCTO = P.CODPRODUCTO INNER JOIN IVA I ON P.CODIVA = I.CODIVA " & _
                  "WHERE O.CODORDENCOMPRA = " & codigo & " ORDER BY D.LINEANUMERO "
        End If
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As Exception
            MsgBox(ex.ToString())
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDetalle
    End Function

    ''' <summary>
    ''' Lists the purchase orders linked to a purchase through COMPRASORDENCOMPRA, with the voucher
    ''' type code and abbreviation.
    ''' </summary>
    Public Function DsRecorrerOrdenCompra(ByVal codigoCompra As Long) As DataTable
        ser.Abrir(sqlc)
        dtOrdenCompra.Rows.Clear()
        sql = ""
        sql = "SELECT C.CODORDENCOMPRA, T.CODCOMPROBANTE, RTRIM(T.NUMTIPOCOMPRO) AS COMPROBANTE, O.NUMORDENCOMPRA " & _
              "FROM COMPRASORDENCOMPRA C INNER JOIN ORDENCOMPRA O ON C.CODORDENCOMPRA = O.CODORDENCOMPRA " & _
              "INNER JOIN TIPOCOMPROBANTE T ON O.CODCOMPROBANTE = T.CODCOMPROBANTE " & _
              "WHERE C.CODCOMPRA = " & codigoCompra & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtOrdenCompra)
        Catch ex As Exception
            MsgBox(ex.ToString())
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtOrdenCompra
    End Function

    ''' <summary>
    ''' Lists the expenses attached to a purchase, each with its own currency and exchange rates.
    ''' </summary>
    Public Function DsRecorrerGastoCompra(ByVal codigoCompra As Long) As DataTable
        ser.Abrir(sqlc)
        dtGastoCompra.Rows.Clear()
        sql = ""
        sql = "SELECT G.CODGASTO, RTRIM(G.NUMGASTO) AS NUMGASTO, RTRIM(G.DESGASTO) AS DESGASTO, M.CODMONEDA, RTRIM(M.NUMMONEDA) AS NUMMONEDA, " & _
              "RTRIM(M.DESMONEDA) AS DESMONEDA, COTIZACION1, COTIZACION2, IMPORTE " & _
              "FROM COMPRASGASTOS C INNER JOIN GASTOCOMPRA G ON C.CODGASTO = G.CODGASTO " & _
              "INNER JOIN MONEDA M ON C.CODMONEDA = M.CODMONEDA " & _
              "WHERE C.CODCOMPRA = " & codigoCompra & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtGastoCompra)
        Catch ex As Exception
            MsgBox(ex.ToString())
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtGastoCompra
    End Function

    ''' <summary>
    ''' Lists the markup percentage stored for each customer type on a purchase.
    ''' </summary>
    Public Function DsRecorrerPorcentajePrecio(ByVal codigoCompra As Long) As DataTable
        ser.Abrir(sqlc)
        dtPorcentajePrecio.Rows.Clear()
        sql = ""
        sql = "SELECT T.CODTIPOCLIENTE, RTRIM(T.NUMTIPOCLIENTE) AS NUMTIPOCLIENTE, RTRIM(T.DESTIPOCLIENTE) AS DESTIPOCLIENTE, " & _
              "C.PORCENTAJERECARGO AS PORCENTAJE FROM COMPRASPORCENPRECIO C " & _
              "INNER JOIN TIPOCLIENTE T ON C.CODTIPOCLIENTE = T.CODTIPOCLIENTE " & _
              "WHERE C.CODCOMPRA = " & codigoCompra & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtPorcentajePrecio)
        Catch ex As Exception
            MsgBox(ex.ToString())
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtPorcentajePrecio
    End Function

    ''' <summary>
    ''' Lists the purchase's instalments, with the due date as dd/mm/yyyy text.
    ''' </summary>
    Public Function DsRecorrerCuotas(ByVal compra As Long) As DataTable
        ser.Abrir(sqlc)
        dtCuotas.Rows.Clear()
        sql = ""
        sql = "SELECT F.CODCOMPRA, F.NUMEROCUOTA AS CUOTA, F.IMPORTECUOTA AS IMPORTE, CONVERT(VARCHAR(10), F.FECHAVCTO, 103) AS VENCIMIENTO " & _
              "FROM FACTURAPAGAR F WHERE F.CODCOMPRA = " & compra & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCuotas)
        Catch ex As Exception
            MsgBox(ex.ToString())
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCuotas
    End Function

    ''' <summary>
    ''' Returns the product's description, costs and VAT data. COSTOPP is NULL-mapped to 0.
    ''' </summary>
    Public Function ProductoDatos(ByVal codigoProducto As Long) As DataTable
        ser.Abrir(sqlc)
        dtProducto.Rows.Clear()
        sql = ""
        sql = "SELECT RTRIM(DESPRODUCTO) AS DESPRODUCTO, CODMONEDA, COSTOANTERIOR, ULTIMOCOSTO, ISNULL(COSTOPP, 0) AS COSTOPP, " & _
              "I.PORCENTAJEIVA, I.COHEFICIENTE, ACTUALIZARSTOCK FROM PRODUCTOS P INNER JOIN IVA I ON P.CODIVA = I.CODIVA " & _
              "WHERE CODPRODUCTO = " & codigoProducto & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtProducto)
        Catch ex As Exception
            MsgBox(ex.ToString())
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtProducto
    End Function

    ''' <summary>
    ''' Returns the stock quantity of one product in one branch. No row, a NULL quantity that fails
    ''' the Decimal conversion, or any other error all return 0.
    ''' </summary>
    Public Function ProductoSucursal(ByVal codigoProducto As Long, ByVal codigoSucursal As Long) As Decimal
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT PS.CANTIDAD FROM PRODUCTOSUCURSAL PS WHERE PS.CODPRODUCTO = " & codigoProducto & " AND PS.CODSUCURSAL = " & codigoSucursal & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            dr = cmd.ExecuteReader()
            If dr.HasRows Then
                dr.Read()
                ' Only the first row is read. The Finally block still runs after this Return,
                ' closing the reader and the connection.
                Return dr("CANTIDAD")
            End If
            Return 0
        Catch
            Return 0
        Finally
            ' dr is a class field, so it may hold a reader from an earlier call. Closing a reader
            ' that is already closed has no effect.
            If dr IsNot Nothing Then dr.Close()
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Returns the purchase's payment lines with payment type and currency abbreviations, ordered
    ''' by CODPAGO.
    ''' </summary>
    Public Function DsRecorrerFormasPagoORIGINAL(ByVal CodigoCompra As Long) As DataTable
        ser.Abrir(sqlc)
        dtFormaPago.Rows.Clear()
        sql = ""
        sql = " SELECT CFP.CODPAGO AS CODPAGO, CFP.CODTIPOPAGO AS CODTIPOPAGO, " & _
              " RTRIM(TP.NUMTIPOPAGO) AS NUMTIPOPAGO, " & _
              " CFP.CODMONEDA AS CODMONEDA, RTRIM(M.NUMMONEDA) AS MONEDA, " & _
              " CFP.IMPORTE AS IMPORTE, COTIZACION1 AS COTIZACION1, COTIZACION2 AS COTIZACION2 " & _
              " FROM COMPRASFORMAPAGO CFP INNER JOIN TIPOPAGO TP ON CFP.CODTIPOPAGO = TP.CODTIPOPAGO " & _
              " INNER JOIN MONEDA M ON CFP.CODMONEDA = M.CODMONEDA " & _
              " WHERE CFP.CODCOMPRA = " & CodigoCompra & " ORDER BY CODPAGO "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtFormaPago)
        Catch ex As Exception
            MsgBox(ex.ToString())
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtFormaPago
    End Function
End Class
End Namespace
