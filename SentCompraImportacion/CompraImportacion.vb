''' <summary>
''' Records, changes, deletes and reads back import purchases together with their lines,
''' installments, payment order, payment methods, cheques, cards, credit notes, purchase orders,
''' expenses and price percentages. Insertar, Eliminar and Modificar each open the shared connection
''' and bind the shared command to a named transaction. Every statement runs through that command;
''' the method then commits, or on any exception rolls back and returns a failure value.
''' Comma-decimal text is normalized and passed through LiteralNumerico before being spliced into
''' SQL, while free text and dates go in as parameters. The readers clear and refill class-level
''' DataTables, so each call returns the same object, and one instance runs one method at a time.
''' </summary>
Public Class CompraImportacion
    ''' <summary>
    ''' Helper whose Descripcion_Tabla, Validar_Tabla and Maximo lookups supply the audit
    ''' descriptions, the cheque printing flag, the credit-note voucher code and the starting number
    ''' for purchase-order links.
    ''' </summary>
    Dim funcion As New Funcion.Funcion
    ''' <summary>
    ''' Receives the movement written at the end of Insertar and Eliminar, together with the command
    ''' that still carries the open transaction.
    ''' </summary>
    Dim auditoria As New SentAuditoria.Auditoria
    ''' <summary>
    ''' Supplies Abrir and Cerrar for the shared connection; every public method calls Abrir first
    ''' and Cerrar in its Finally block.
    ''' </summary>
    Dim ser As New BD.ABD
    ''' <summary>
    ''' Connection, command, transaction, reader and adapter are shared by all methods. The writers
    ''' point cmd at myTrans, and each reader is closed before the next statement runs on the same
    ''' connection, which SqlClient requires for a single open reader.
    ''' </summary>
    Dim sqlc As SqlClient.SqlConnection
    Dim cmd As SqlClient.SqlCommand
    Dim myTrans As SqlClient.SqlTransaction
    ''' <summary>
    ''' Text of the statement being built; in several places many statements are appended here and
    ''' sent as one batch.
    ''' </summary>
    Dim sql As String
    Dim dr As SqlClient.SqlDataReader
    Dim da As SqlClient.SqlDataAdapter
    ''' <summary>
    ''' Result tables of the reader methods. Each call clears only the rows and refills them, so
    ''' columns from earlier fills remain and a caller holding a returned table sees it change on
    ''' the next call.
    ''' </summary>
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dtProducto As New DataTable("PRODUCTO")
    Dim dtDetalle As New DataTable("DETALLE")
    Dim dtCuotas As New DataTable("CUOTAS")
    Dim dtOrdenCompra As New DataTable("ORDENCOMPRA")
    Dim dtGastoCompra As New DataTable("GASTOCOMPRA")
    Dim dtGastoProductos As New DataTable("GASTOPRODUCTOS")
    Dim dtPorcentajePrecio As New DataTable("PORCENTAJEPRECIO")
    Dim dtFormaPago As New DataTable("FORMAPAGO")
    Dim dtCheque As New DataTable("CHEQUE")
    Dim dtTarjeta As New DataTable("TARJETA")
    Dim dtNotaCredito As New DataTable("NOTACREDITO")

    ''' <summary>
    ''' Scratch strings for values taken from detail rows, overwritten on every row; after the
    ''' Replace pairs they hold dot-decimal text ready for LiteralNumerico.
    ''' </summary>
    Dim costo_promedio As String
    Dim porcentaje As String
    Dim cantidad As String
    Dim costo As String
    Dim poriva As String
    Dim ultimocosto As String
    Dim costoBruto As String
    Dim costopp As String
    Dim costoppmaestro As String
    Dim costopp1 As String
    Dim mayorista As String
    Dim detalle As String
    Dim costoImportacion As String

    ''' <summary>
    ''' Creates the command and connection objects once per instance; ser opens and closes the
    ''' connection around every method call.
    ''' </summary>
    Public Sub New()
        cmd = New SqlClient.SqlCommand
        sqlc = New SqlClient.SqlConnection
    End Sub

    ''' <summary>
    ''' Turns a value into a culture-independent decimal literal for SQL text. The text is parsed
    ''' with the invariant culture, so only a dot counts as decimal mark and no thousands separator
    ''' is accepted, then printed back the same way. Example: the cell 1.234,50 becomes 1234.50
    ''' after the callers' Replace pair and returns as 1234.50. Anything that is not a number, an
    ''' empty string included, throws FormatException, which aborts the enclosing transaction.
    ''' </summary>
    Private Function LiteralNumerico(ByVal valor As Object) As String
        Return Decimal.Parse(CStr(valor), System.Globalization.NumberStyles.Float, _
                             System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Creates one import purchase and everything hanging from it in a single transaction,
    ''' returning the new CODCOMPRA or 0 after a rollback. Statements run in a fixed order: header,
    ''' lines with cost and stock, installments, payment order, payment methods, cheques, cards,
    ''' credit notes, purchase-order links, expenses, expense splits, price percentages, sale prices
    ''' and audit. The header code is needed first because every later row carries it, and the
    ''' payment order number must be known before cheques are linked to it. detFormaPago must have a
    ''' primary key matching the linea values, since Rows.Find depends on it.
    ''' </summary>
    Public Function Insertar(ByVal codigo_moneda As Long, ByVal codigo_usuario As Long, _
                             ByVal codigo_empresa As Long, ByVal codigo_sucursal As Integer, _
                             ByVal codigo_proveedor As Long, ByVal codigo_comprobante As Long, _
                             ByVal numero_compra As String, ByVal fecha_compra As String, _
                             ByVal cotizacion1 As String, ByVal cotizacion2 As String, _
                             ByVal total_exenta As String, ByVal total_gravada As String, _
                             ByVal total_iva As String, ByVal total_compra As String, _
                             ByVal total_descuento As String, ByVal baseImponible As String, ByVal numresponsable As String, _
                             ByVal detalles As DataTable, ByVal detpaganza As DataTable, _
                             ByVal codigo_ip As String, ByVal codigo_tipogastodet As Long, _
                             ByVal codigo_centrocosto As Long, ByVal modalidadPago As Integer, _
                             ByVal detOrdenCompra As DataTable, ByVal detGastoCompra As DataTable, _
                             ByVal detPorcentajePrecio As DataTable, ByVal detFormaPago As DataTable, _
                             ByVal detCheque As DataTable, ByVal detTarjeta As DataTable, _
                             ByVal detNotaCredito As DataTable, ByVal canDecimales As Integer, _
                             ByVal detGastosProductos As DataTable, Optional ByVal nroordenpago As String = "") As Long

        Dim codigo_compra As Long
        Dim codigo_debito As Long
        Dim codigo_debitoafectado As Long
        Dim codigo_ordencompra As Long
        Dim codigo_gastocompra As Long
        Dim codigo_sucursal2 As Long
        Dim codigo_promedio As Long
        Dim codigo_producto As Long
        Dim codigo_proveedor2 As Long
        Dim codigo_afectada As Long
        Dim codigo_pago As Integer
        Dim cantidad_cuotas As Integer
        Dim porcentajePrecio As Integer
        Dim canregistros As Integer
        Dim canregistros2 As Integer
        Dim codigo_gasto As Integer
        Dim codigo_tipocliente As Integer
        Dim codigogasto As Integer
        Dim codigotipocliente As Integer
        Dim codigoproducto As Integer
        Dim Linea As Integer
        Dim canRegistros_Cuota As Integer

        Dim cotizacion1_forma As String
        Dim cotizacion2_forma As String
        Dim importe_forma As String
        Dim cotizacion1_movimiento_forma As String
        Dim cotizacion2_movimiento_forma As String
        Dim costopromedio_producto As String
        Dim importe_cuota As String
        Dim afectacosto_gastos As String
        Dim cotizacion1_gastos As String
        Dim cotizacion2_gastos As String
        Dim importe_montogastos As String
        Dim importe_pagos As String
        Dim cheque_vigente As Byte
        Dim cheque_imprime As Byte
        Dim porcentaje_producto As String
        Dim codigo_NC As Long
        Dim codigoAfectada As Long

        Dim cotizacion1_temp As String
        Dim cotizacion2_temp As String
        Dim importe_temp As String
        Dim cantidad_temp As String
        Dim afectacosto_temp As String


        ' Opens the shared connection; the transaction name given next is the one passed to
        ' Rollback in the Catch block, and cmd is bound to it so every statement below joins it.
        ser.Abrir(sqlc)

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarCompraImport")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try

            sql = ""
            ' Computes the next CODCOMPRA as MAX+1 and inserts the header in the same batch.
            ' UPDLOCK with HOLDLOCK keeps the range locked until commit, so a concurrent insert
            ' waits instead of reading the same maximum. IMPORTACION is set to 1, which
            ' DsRecorrerCodigo filters on, and RES_CODEMPRESA repeats the company so the
            ' responsible join in DsRecorrerDescripcion matches. The trailing SELECT returns the
            ' new code to the client.
            sql = "DECLARE @CODCOMPRA NUMERIC(18,5)" & _
                    " SET @CODCOMPRA = (SELECT ISNULL(MAX(CODCOMPRA),0) + 1 FROM COMPRAS WITH (UPDLOCK, HOLDLOCK) )" & _
                    "INSERT INTO COMPRAS(CODCOMPRA, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODPROVEEDOR, CODCOMPROBANTE," & _
                    " NUMCOMPRA, FECHACOMPRA, NUMRESPONSABLE, RES_CODEMPRESA, COTIZACION1, COTIZACION2, TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALCOMPRA," & _
                            "TOTALDESCUENTO, BASEIMPONIBLE, FECGRA, CODTIPOGASTODET, CODCENTRO, MODALIDADPAGO,IMPORTACION ) " & _
                            " VALUES (@CODCOMPRA," & codigo_moneda & ", " & codigo_usuario & ", " & codigo_empresa & ", " & _
                            codigo_sucursal & ", " & codigo_proveedor & ", " & codigo_comprobante & ", @P_NUMCOMPRA, @P_FECHACOMPRA, " & _
                            "@P_NUMRESPONSABLE, " & codigo_empresa & ", " & LiteralNumerico(cotizacion1) & ", " & LiteralNumerico(cotizacion2) & ", " & LiteralNumerico(total_exenta) & ", " & LiteralNumerico(total_gravada) & ", " & LiteralNumerico(total_iva) & ", " & LiteralNumerico(total_compra) & ", " & LiteralNumerico(total_descuento) & ", " & LiteralNumerico(baseImponible) & ", GETDATE(), " & codigo_tipogastodet & ", " & codigo_centrocosto & ", " & modalidadPago & ", 1) " & _
                            "SELECT @CODCOMPRA AS CODCOMPRA "

            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@P_NUMCOMPRA", numero_compra)
            cmd.Parameters.AddWithValue("@P_FECHACOMPRA", fecha_compra)
            cmd.Parameters.AddWithValue("@P_NUMRESPONSABLE", numresponsable)
            cmd.CommandText = sql

            ' The batch yields a single row with the new code; the reader is closed before
            ' anything else runs because the connection allows only one open reader.
            dr = cmd.ExecuteReader
            While dr.Read
                codigo_compra = dr.Item("CODCOMPRA")
            End While
            dr.Close()
            cmd.Parameters.Clear()

            sql = ""
            ' Starts one batch that will carry every line. The four variables are declared once
            ' here and only reassigned per line, since T-SQL rejects a second DECLARE of the same
            ' name within a batch.
            sql = " DECLARE @CODPRODUCTO NUMERIC(18) " & _
                  "DECLARE @CODSUCURSAL NUMERIC(18) " & _
                  "DECLARE @FECHA VARCHAR(10) " & _
                  "DECLARE @CANTIDAD NUMERIC(18,5) " & vbCrLf


            canRegistros = detalles.Rows.Count() - 1
            For i As Integer = 0 To canRegistros
                ' Every amount of a line arrives as comma-decimal text and gets the same rewrite:
                ' dots, taken as thousands separators, are dropped and the comma becomes the
                ' decimal point, e.g. 12.345,678 turns into 12345.678.
                cantidad = detalles.Rows(i).Item("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                costo = detalles.Rows(i).Item("costo")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")
                costoBruto = detalles.Rows(i).Item("costoBruto")
                costoBruto = costoBruto.Replace(".", "")
                costoBruto = costoBruto.Replace(",", ".")
                ultimocosto = detalles.Rows(i).Item("UltimoCosto")
                ultimocosto = ultimocosto.Replace(".", "")
                ultimocosto = ultimocosto.Replace(",", ".")
                poriva = detalles.Rows(i).Item("poriva")
                poriva = poriva.Replace(".", "")
                poriva = poriva.Replace(",", ".")

                costo_promedio = detalles.Rows(i).Item("FactorPromedio")
                costo_promedio = costo_promedio.Replace(".", "")
                costo_promedio = costo_promedio.Replace(",", ".")
                costoppmaestro = detalles.Rows(i).Item("CostoPPMaestro")
                costoppmaestro = costoppmaestro.Replace(".", "")
                costoppmaestro = costoppmaestro.Replace(",", ".")
                costopp1 = detalles.Rows(i).Item("Costopp")
                costopp1 = costopp1.Replace(".", "")
                costopp1 = costopp1.Replace(",", ".")
                ' The suggested wholesale and retail prices may be blank; they default to 0 so
                ' LiteralNumerico does not throw on an empty string. The other fields have no such
                ' default and must always hold a number.
                mayorista = detalles.Rows(i).Item("sugemayo")
                mayorista = mayorista.Replace(".", "")
                mayorista = mayorista.Replace(",", ".")
                If mayorista = "" Then
                    mayorista = "0"
                End If
                detalle = detalles.Rows(i).Item("sugedeta")
                detalle = detalle.Replace(".", "")
                detalle = detalle.Replace(",", ".")
                If detalle = "" Then
                    detalle = "0"
                End If

                costoImportacion = detalles.Rows(i).Item("CostoImportacion")
                costoImportacion = costoImportacion.Replace(".", "")
                costoImportacion = costoImportacion.Replace(",", ".")

                ' LINEANUMERO takes the zero-based loop index, which DsRecorrerDetalle orders by,
                ' and FACTORPROMEDIO receives the import cost value of the line rather than the
                ' factor column.
                sql = sql & " INSERT INTO COMPRASDETALLE(CODPRODUCTO, CODCOMPRA, COSTOBRUTO, COSTOPROMEDIO, COSTOPROMEDIOMAESTRO, CANTIDADCOMPRA, IVA, COSTOUNITARIO, FECGRA, PRECIOMAY, PRECIOMIN, LINEANUMERO, ACTUALIZARSTOCK, FACTORPROMEDIO) " & _
                            "VALUES (" & _
                            LiteralNumerico(detalles.Rows(i).Item("Codproducto")) & ", " & _
                            codigo_compra & ", " & _
                            "" & LiteralNumerico(costoBruto) & ", " & _
                            LiteralNumerico(costo_promedio) & ", " & _
                            LiteralNumerico(costoppmaestro) & "," & _
                            "" & LiteralNumerico(cantidad) & ", " & _
                            "" & LiteralNumerico(poriva) & ", " & _
                            "" & LiteralNumerico(costo) & ",GETDATE(), " & _
                            "" & LiteralNumerico(mayorista) & ", " & _
                            LiteralNumerico(detalle) & ", " & _
                            i & ", " & _
                            LiteralNumerico(detalles.Rows(i).Item("ActualizarStock")) & ", " & _
                            "" & LiteralNumerico(costoImportacion) & " ) " & vbCrLf

                ' In a single UPDATE every right-hand side sees the old row, so COSTOANTERIOR
                ' receives the previous ULTIMOCOSTO before it is overwritten with this line's last
                ' cost; COSTOPP takes the line's Costopp value. A product listed on two lines is
                ' updated twice, and the second line wins.
                sql = sql & " UPDATE PRODUCTOS SET COSTOANTERIOR = ULTIMOCOSTO, ULTIMOCOSTO = " & LiteralNumerico(ultimocosto) & ", COSTOPP = " & LiteralNumerico(costopp1) & " WHERE CODPRODUCTO = " & LiteralNumerico(detalles.Rows(i).Item("Codproducto")) & " " & vbCrLf

                ' Only lines flagged 1 touch branch stock. A missing PRODUCTOSUCURSAL row is
                ' created with zero initial stock, the purchase date as last inventory and zero
                ' closing cost. Example: a branch holding 10 units that receives a line of 4 ends
                ' at 14.
                If detalles.Rows(i).Item("ActualizarStock") = "1" Then
                    'SUMAR CANTIDADES DE PRODUCTO EXISTENTE EN SU SUCURSAL 
                    '(SUMA TANTO PARA UPDATE COMO PARA INSERT)
                    sql = sql & " SET @CODPRODUCTO = " & LiteralNumerico(detalles.Rows(i).Item("Codproducto")) & " " & _
                      "SET @CODSUCURSAL = " & codigo_sucursal & " " & _
                      "SET @FECHA = @P_FECHACOMPRA " & _
                      "SET @CANTIDAD  = " & LiteralNumerico(cantidad) & " " & _
                      "IF EXISTS(SELECT CODPRODUCTO " & _
                      "         FROM PRODUCTOSUCURSAL " & _
                      "         WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL) " & _
                      "BEGIN " & _
                      "	        UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD " & _
                      "	        WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL " & _
                      "END " & _
                      "ELSE " & _
                      "BEGIN " & _
                      "	        INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL, " & _
                      "           ULTIMOINVENTARIO,UBICACION,FECGRA,COSTOPPALCIERRE,CANTIDADLIMITE) " & _
                      "	        VALUES(@CODPRODUCTO,@CODSUCURSAL,@CANTIDAD,0,@FECHA,NULL,GETDATE(),0,NULL)  " & _
                      "END " & vbCrLf
                End If

            Next

            ' The whole line batch runs once; @P_FECHACOMPRA is the only parameter it uses, for
            ' the last inventory date of new stock rows. Any failing line aborts the batch and the
            ' later rollback discards the header as well.
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@P_FECHACOMPRA", fecha_compra)
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            ' One payable installment per payment-plan row, numbered by its cuota cell. SALDOCUOTA
            ' starts equal to IMPORTECUOTA, meaning nothing paid, and the due date is passed as a
            ' parameter with whatever type the cell holds.
            canRegistros = detpaganza.Rows.Count - 1
            For i As Integer = 0 To canRegistros
                importe_cuota = detpaganza.Rows(i).Item("importe")
                importe_cuota = importe_cuota.Replace(".", "")
                importe_cuota = importe_cuota.Replace(",", ".")
                sql = ""
                sql = "INSERT INTO FACTURAPAGAR(CODCOMPRA, NUMEROCUOTA, CODUSUARIO, CODEMPRESA, FECHAVCTO, IMPORTECUOTA, SALDOCUOTA, FECGRA)" & _
                      " VALUES (" & codigo_compra & ", " & LiteralNumerico(detpaganza.Rows(i).Item("cuota")) & ", " & _
                      codigo_usuario & ", " & codigo_empresa & ", @P_VENCIMIENTO, " & _
                      "" & LiteralNumerico(importe_cuota) & ", " & LiteralNumerico(importe_cuota) & ",GETDATE())"
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@P_VENCIMIENTO", detpaganza.Rows(i).Item("vencimiento"))
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()
            Next

            sql = ""

            ' With an order number supplied, that payment order of the same company is pointed at
            ' the new purchase; with none, a new order is created and its number kept.
            If nroordenpago.Trim <> "" Then
                sql = "UPDATE ORDENPAGO SET CODCOMPRA = " & codigo_compra & " WHERE NROORDEN = @P_NROORDEN AND " & _
                      "CODEMPRESA = " & codigo_empresa & " "
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@P_NROORDEN", nroordenpago)
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()
            Else

                ' NROORDEN is MAX+1 within the company, so numbering is per company: orders 1 to
                ' 41 in one company make the next one 42. The order carries the full purchase
                ' total, an empty concept, state 0 and the purchase code, and its number is read
                ' back into nroordenpago for the cheque links below.
                sql = "DECLARE @NUMERO AS NUMERIC(18)  " & _
                      "SET @NUMERO = (SELECT ISNULL(MAX(NROORDEN), 0) + 1 FROM ORDENPAGO WHERE CODEMPRESA = " & codigo_empresa & " ) " & _
                      "INSERT INTO ORDENPAGO (NROORDEN, CODMONEDA, CODPROVEEDOR, CODSUCURSAL, " & _
                      "FECORDEN, CONCEPTO,  IMPORTE, CODUSUARIO, CODEMPRESA, FECGRA, COTIZACION1, " & _
                      "COTIZACION2, ESTADO, CODCOMPRA) " & _
                      " VALUES (@NUMERO, " & codigo_moneda & ", " & codigo_proveedor & ", " & codigo_sucursal & ", " & _
                      " @P_FECHACOMPRA, '', " & LiteralNumerico(total_compra) & ", " & codigo_usuario & "," & codigo_empresa & ", GETDATE(), " & LiteralNumerico(cotizacion1) & ", " & LiteralNumerico(cotizacion2) & ", 0, " & _
                      codigo_compra & ") " & _
                      "SELECT @NUMERO AS NUMERO "

                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@P_FECHACOMPRA", fecha_compra)
                cmd.CommandText = sql

                dr = cmd.ExecuteReader
                While dr.Read
                    nroordenpago = dr.Item("NUMERO")
                End While
                dr.Close()
                cmd.Parameters.Clear()
            End If
            
            sql = ""

            ' Each payment-method row is stored with its LIN value as CODPAGO; cheque, card and
            ' credit-note rows point back to it through their linea column, which is the key used
            ' with Rows.Find.
            canRegistros = detFormaPago.Rows.Count - 1

            For i As Integer = 0 To canRegistros

                cotizacion1_forma = detFormaPago.Rows(i).Item("cotizacion1")
                cotizacion2_forma = detFormaPago.Rows(i).Item("cotizacion2")
                importe_forma = detFormaPago.Rows(i).Item("importe")
                cotizacion1_forma = cotizacion1_forma.Replace(".", "")
                cotizacion1_forma = cotizacion1_forma.Replace(",", ".")
                cotizacion2_forma = cotizacion2_forma.Replace(".", "")
                cotizacion2_forma = cotizacion2_forma.Replace(",", ".")
                importe_forma = importe_forma.Replace(".", "")
                importe_forma = importe_forma.Replace(",", ".")
                sql = ""
                sql = "INSERT INTO COMPRASFORMAPAGO(CODPAGO, CODCOMPRA, CODTIPOPAGO, " & _
                      "CODMONEDA, COTIZACION1, COTIZACION2, IMPORTE) " & _
                      "VALUES(" & LiteralNumerico(detFormaPago.Rows(i).Item("LIN")) & ", " & codigo_compra & ", " & _
                      "" & LiteralNumerico(detFormaPago.Rows(i).Item("CODTIPOPAGO")) & ", " & _
                      "" & LiteralNumerico(detFormaPago.Rows(i).Item("CODMONEDA")) & ", " & _
                      "" & LiteralNumerico(cotizacion1_forma) & ", " & LiteralNumerico(cotizacion2_forma) & ", " & _
                      "" & LiteralNumerico(importe_forma) & ") "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

            Next

            sql = ""
            ' For each cheque row the matching payment row supplies currency, rates and amount. A
            ' linea with no payment row makes Find return Nothing, the next line throws and the
            ' whole purchase rolls back.
            canRegistros = detCheque.Rows.Count - 1
            For i As Integer = 0 To canRegistros

                codigo_pago = detCheque.Rows(i).Item("linea")
                'obtenemos cotizaciones, y monto segun el codigo de pago de la forma de pago
                Dim filas_forma As DataRow
                filas_forma = detFormaPago.Rows.Find(codigo_pago)
                cotizacion1_forma = filas_forma.Item("cotizacion1")
                cotizacion2_forma = filas_forma.Item("cotizacion2")
                importe_forma = filas_forma.Item("importe")
                cotizacion1_forma = cotizacion1_forma.Replace(".", "")
                cotizacion1_forma = cotizacion1_forma.Replace(",", ".")
                cotizacion2_forma = cotizacion2_forma.Replace(".", "")
                cotizacion2_forma = cotizacion2_forma.Replace(",", ".")
                importe_forma = importe_forma.Replace(".", "")
                importe_forma = importe_forma.Replace(",", ".")

                codigo_debito = detCheque.Rows(i).Item("CodDebito")

                ' Both dates are converted with CDate under the current culture. A cheque due
                ' after the purchase date is stored with DEBITADO = 1, one due on or before it
                ' with 0; e.g. due on the 15th for a purchase on the 10th gives 1.
                If CDate(detCheque.Rows(i).Item("VENCIMIENTO")) > CDate(fecha_compra) Then
                    cheque_vigente = 1
                Else
                    cheque_vigente = 0
                End If
                ' Reads IMPRIMECHEQUE for the cheque's debit type; only a value of 1 makes the
                ' new-cheque batch also advance the chequebook's last number.
                cheque_imprime = funcion.Descripcion_Tabla("IMPRIMECHEQUE", "TIPODEBITO", "CODTIPODEBITO", detCheque.Rows(i).Item("CODTIPODEBITO"), codigo_empresa)
                ' CodDebito 0 marks a new cheque that needs its own DEBITOS row; any other value
                ' names an existing debit whose amount grows by this payment.
                If codigo_debito = 0 Then

                    ''INSERTAR DEBITOS (DEUDA)
                    sql = " DECLARE @CODIGODEBITO AS NUMERIC(25), @CONDICION INTEGER, @NUMEROCOMPROBANTE INTEGER, @NUMORDEN INTEGER, @EXISTE NUMERIC(18) " & _
                          "SET @CODIGODEBITO = (SELECT ISNULL(MAX(CODDEBITO), 0) + 1 FROM DEBITOS) " & _
                          "SET @CONDICION = 10 " & _
                          "SET @NUMORDEN = " & LiteralNumerico(detCheque.Rows(i).Item("NUMERO")) & " " & _
                          "WHILE @CONDICION = 10 " & _
                          "	BEGIN " & _
                          "		SELECT @EXISTE=ISNULL(MAX(CODDEBITO),0) FROM DEBITOS " & _
                          "       WHERE NUMBOLETA = @NUMORDEN " & _
                          "       AND CODTIPOCHEQUE = " & LiteralNumerico(detCheque.Rows(i).Item("CODTIPOCHEQUE")) & "  " & _
                          "AND NUMCUENTA = @P_CUENTA " & _
                          "       AND CODBANCO = " & LiteralNumerico(detCheque.Rows(i).Item("CODBANCO")) & "  " & _
                          "AND CODEMPRESA = " & codigo_empresa & " " & _
                          "		IF @EXISTE = 0 " & _
                          "			BEGIN " & _
                          "				SET @NUMEROCOMPROBANTE = @NUMORDEN " & _
                          "				SET @CONDICION=20 " & _
                          "			END " & _
                          "		ELSE " & _
                          "			BEGIN " & _
                          "				SET @NUMORDEN=@NUMORDEN + 1 " & _
                          "			END " & _
                          "		END " & _
                          "INSERT INTO DEBITOS (CODDEBITO, NUMCUENTA, CODBANCO, CODTIPODEBITO, NUMBOLETA, FECHA, IMPORTE, NUMCEDULA, " & _
                          "NOMBRE, APELLIDO, AUTORIZADO, CIAUTORIZADO, " & _
                          " NOMBREBENE, COTIZACION1, COTIZACION2, CODUSUARIO, CODEMPRESA, " & _
                          "FECGRA, CODTIPOCHEQUE, FECHAVENCIMIENTO, DEBITADO, ANULADO) " & _
                          " VALUES ( @CODIGODEBITO, @P_CUENTA, " & LiteralNumerico(detCheque.Rows(i).Item("CODBANCO")) & " , " & LiteralNumerico(detCheque.Rows(i).Item("CODTIPODEBITO")) & " , " & _
                          "@NUMEROCOMPROBANTE, @P_FECHACOMPRA, " & LiteralNumerico(importe_forma) & ", '', '', '', '', '', " & _
                          "@P_BENEFICIARIO, " & _
                          " " & LiteralNumerico(cotizacion1_forma) & ", " & LiteralNumerico(cotizacion2_forma) & ", " & _
                          "" & codigo_usuario & ", " & codigo_empresa & ", GETDATE (), " & _
                          "" & LiteralNumerico(detCheque.Rows(i).Item("CODTIPOCHEQUE")) & ",  " & _
                          " @P_VENCIMIENTO, " & cheque_vigente & ", 0)"

                    ' For printable debit types the chequebook of that cheque type, account and
                    ' bank records the number actually used, which may be above the one requested.
                    If cheque_imprime = 1 Then
                        sql = sql & "UPDATE CHEQUERA SET ULTIMONUMERO =  @NUMEROCOMPROBANTE WHERE CODTIPOCHEQUE = " & LiteralNumerico(detCheque.Rows(i).Item("CODTIPOCHEQUE")) & " AND CODEMPRESA = " & codigo_empresa & " " & _
                                      "AND NUMCUENTA = @P_CUENTA AND CODBANCO = " & LiteralNumerico(detCheque.Rows(i).Item("CODBANCO")) & ""
                    End If

                    ' The batch ends by returning the new debit code; the reader loop keeps it for
                    ' the order link and the issued-cheque row written after this branch.
                    sql = sql & " SELECT @CODIGODEBITO AS CODIGODEBITO "
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@P_CUENTA", detCheque.Rows(i).Item("CUENTA"))
                    cmd.Parameters.AddWithValue("@P_FECHACOMPRA", fecha_compra)
                    cmd.Parameters.AddWithValue("@P_BENEFICIARIO", detCheque.Rows(i).Item("BENEFICIARIO"))
                    cmd.Parameters.AddWithValue("@P_VENCIMIENTO", detCheque.Rows(i).Item("VENCIMIENTO"))
                    cmd.CommandText = sql

                    dr = cmd.ExecuteReader
                    While dr.Read
                        codigo_debitoafectado = dr.Item("CODIGODEBITO")
                    End While
                    dr.Close()
                    cmd.Parameters.Clear()

                Else
                    ''ACTUALIZAMOS EL IMPORTE DEL DEBITO YA QUE YA EXISTIA, ESTO PASA POR
                    '1- NO SE HA COMPLETADO TODO EL PAGO EN CHEQUE PROPIO DE LA EMPRESA(NO EXISTE EN OTRO LADO)

                    sql = " UPDATE DEBITOS SET IMPORTE = IMPORTE + " & LiteralNumerico(importe_forma) & " WHERE CODDEBITO = " & codigo_debito & "  "
                    ' The existing debit keeps its code and its IMPORTE rises by this payment,
                    ' e.g. 300 plus 200 gives 500; Eliminar later subtracts this order's share
                    ' again.
                    codigo_debitoafectado = codigo_debito
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                End If
                sql = ""
                ' Links the debit to the payment order with CODAFECTADA as MAX+1; IMPORTE and
                ' IMPORTEPAGO both receive the full payment amount. @P_NROORDEN is nroordenpago,
                ' either the number passed in or the one created above.
                sql = "DECLARE @CODAFECTADA NUMERIC(18) " & _
                        "SET @CODAFECTADA = (SELECT ISNULL(MAX(CODAFECTADA),0) + 1 FROM ORDENPAGOCHEQUE) " & _
                        "INSERT INTO ORDENPAGOCHEQUE(CODAFECTADA, CODDEBITO, NROORDEN, CODEMPRESA, CODMONEDA, COTIZACION1, COTIZACION2, IMPORTE, IMPORTEPAGO) " & _
                        "VALUES (@CODAFECTADA, " & codigo_debitoafectado & ", @P_NROORDEN, " & codigo_empresa & ", " & LiteralNumerico(filas_forma.Item("CODMONEDA")) & ", " & _
                        "" & LiteralNumerico(cotizacion1_forma) & ", " & LiteralNumerico(cotizacion2_forma) & ", " & _
                        "" & LiteralNumerico(importe_forma) & ", " & "" & LiteralNumerico(importe_forma) & ")"

                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@P_NROORDEN", nroordenpago)
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()

                ''INSERTAMOS EL DETALLE PARA IDENTIFACR LOS CHEQUES ASOCIADOS A LOS PAGOS 
                ''LEUGO SI ANULAMOS O ELMINAMOS LA COMPRA, BORRAMOS EL CHEQUE (EL QUE COINCIDE
                ''CON ESTE RESGISTRO) ASI COMO EN LA DEUDA, DEJARLO SIN SALDO

                sql = ""
                ' This row is what Eliminar reads to find the debits to reverse; CODPAGO ties it
                ' to the payment line and CODDEBITO to the new or enlarged debit.
                sql = "INSERT INTO COMPRASCHEQUESEMITIDOS(CODPAGO, CODCOMPRA, CODDEBITO, CODMONEDA, IMPORTE, COTIZACION1, COTIZACION2) " & _
                      "VALUES(" & codigo_pago & ", " & codigo_compra & ", " & codigo_debitoafectado & ", " & LiteralNumerico(filas_forma.Item("CODMONEDA")) & ", " & _
                      LiteralNumerico(importe_forma) & ", " & LiteralNumerico(cotizacion1_forma) & ", " & LiteralNumerico(cotizacion2_forma) & ") "


                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

            Next


            sql = ""
            ' Card payments take currency, rates and amount from their payment row. The card
            ' number goes through LiteralNumerico, so it has to be plain numeric text or the
            ' purchase rolls back.
            canRegistros = detTarjeta.Rows.Count - 1
            For i As Integer = 0 To canRegistros

                codigo_pago = detTarjeta.Rows(i).Item("linea")
                'obtenemos cotizaciones, y monto segun el codigo de pago de la forma de pago
                Dim filas_forma As DataRow
                filas_forma = detFormaPago.Rows.Find(codigo_pago)
                cotizacion1_forma = filas_forma.Item("cotizacion1")
                cotizacion2_forma = filas_forma.Item("cotizacion2")
                importe_forma = filas_forma.Item("importe")
                cotizacion1_forma = cotizacion1_forma.Replace(".", "")
                cotizacion1_forma = cotizacion1_forma.Replace(",", ".")
                cotizacion2_forma = cotizacion2_forma.Replace(".", "")
                cotizacion2_forma = cotizacion2_forma.Replace(",", ".")
                importe_forma = importe_forma.Replace(".", "")
                importe_forma = importe_forma.Replace(",", ".")

                sql = " "
                sql = "INSERT COMPRASTARJETAS(CODPAGO, CODCOMPRA, CODTARJETA, NUMTARJETA, " & _
                      "IMPORTE, CODMONEDA, COTIZACION1, COTIZACION2) VALUES(" & codigo_pago & ", " & _
                      "" & codigo_compra & ", " & LiteralNumerico(detTarjeta.Rows(i).Item("CODTARJETA")) & ", " & _
                      "" & LiteralNumerico(detTarjeta.Rows(i).Item("NUMERO")) & ", " & LiteralNumerico(importe_forma) & ", " & LiteralNumerico(filas_forma.Item("CODMONEDA")) & "," & _
                      " " & LiteralNumerico(cotizacion1_forma) & ", " & LiteralNumerico(cotizacion2_forma) & ") "

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

            Next

            ' The credit-note voucher code is looked up once and reused for every credit-note
            ' payment row.
            codigo_NC = funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NCREDITO", 1, codigo_empresa)

            sql = ""
            ' Each credit-note payment stores the note number, which must be numeric text, with
            ' the amount, currency and rates of its payment row.
            canRegistros = detNotaCredito.Rows.Count - 1
            For i As Integer = 0 To canRegistros

                codigo_pago = detNotaCredito.Rows(i).Item("linea")
                'obtenemos cotizaciones, y monto segun el codigo de pago de la forma de pago
                Dim filas_forma As DataRow
                filas_forma = detFormaPago.Rows.Find(codigo_pago)
                cotizacion1_forma = filas_forma.Item("cotizacion1")
                cotizacion2_forma = filas_forma.Item("cotizacion2")
                importe_forma = filas_forma.Item("importe")
                cotizacion1_forma = cotizacion1_forma.Replace(".", "")
                cotizacion1_forma = cotizacion1_forma.Replace(",", ".")
                cotizacion2_forma = cotizacion2_forma.Replace(".", "")
                cotizacion2_forma = cotizacion2_forma.Replace(",", ".")
                importe_forma = importe_forma.Replace(".", "")
                importe_forma = importe_forma.Replace(",", ".")

                sql = ""
                sql = "INSERT COMPRASNOTACREDITO(CODPAGO, CODCOMPRA, CODCOMPROBANTE, NUMNOTACREDITO, " & _
                      "IMPORTE, CODMONEDA, COTIZACION1, COTIZACION2) VALUES(" & codigo_pago & ", " & _
                      "" & codigo_compra & ", " & codigo_NC & ", " & _
                      "" & LiteralNumerico(detNotaCredito.Rows(i).Item("NUMERO")) & ", " & LiteralNumerico(importe_forma) & ", " & LiteralNumerico(filas_forma.Item("CODMONEDA")) & "," & _
                      " " & LiteralNumerico(cotizacion1_forma) & ", " & LiteralNumerico(cotizacion2_forma) & ") "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

            Next

            ' Link codes continue from the table's current maximum and rise by one per linked
            ' purchase order; a maximum of 57 gives 58 and 59 for two orders, and an empty table
            ' starts at 1.
            codigo_ordencompra = funcion.Maximo("CODDETORDEN", "COMPRASORDENCOMPRA")

            If codigo_ordencompra = 0 Then
                codigo_ordencompra = 1
            Else
                codigo_ordencompra = codigo_ordencompra + 1
            End If

            canRegistros = detOrdenCompra.Rows.Count - 1

            For i As Integer = 0 To canRegistros

                sql = ""
                sql = "INSERT INTO COMPRASORDENCOMPRA(CODDETORDEN, " & _
                      "CODORDENCOMPRA, CODCOMPRA) VALUES(" & codigo_ordencompra & ", " & _
                      "" & LiteralNumerico(detOrdenCompra.Rows(i).Item("CODORDENCOMPRA")) & ", " & _
                      "" & codigo_compra & ")"

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

                codigo_ordencompra = codigo_ordencompra + 1

            Next

            ' Expense rows are copied with their currency, rates and amount; AfectaCosto True is
            ' written as 1 and anything else as 0.
            canRegistros = detGastoCompra.Rows.Count - 1

            For i As Integer = 0 To canRegistros

                cotizacion1_gastos = detGastoCompra.Rows(i).Item("COTIZACION1")
                cotizacion1_gastos = cotizacion1_gastos.Replace(".", "")
                cotizacion1_gastos = cotizacion1_gastos.Replace(",", ".")
                cotizacion2_gastos = detGastoCompra.Rows(i).Item("COTIZACION2")
                cotizacion2_gastos = cotizacion2_gastos.Replace(".", "")
                cotizacion2_gastos = cotizacion2_gastos.Replace(",", ".")
                importe_montogastos = detGastoCompra.Rows(i).Item("IMPORTE")
                importe_montogastos = importe_montogastos.Replace(".", "")
                importe_montogastos = importe_montogastos.Replace(",", ".")

                If detGastoCompra.Rows(i).Item("AfectaCosto") = True Then
                    afectacosto_gastos = 1
                Else
                    afectacosto_gastos = 0
                End If
                sql = ""
                sql = "INSERT INTO COMPRASGASTOS(CODCOMPRA, CODGASTO, CODMONEDA, COTIZACION1, COTIZACION2, IMPORTE, AFECTACOSTO) " & _
                      "VALUES(" & codigo_compra & ", " & LiteralNumerico(detGastoCompra.Rows(i).Item("CODGASTO")) & ", " & _
                      "" & LiteralNumerico(detGastoCompra.Rows(i).Item("CODMONEDA")) & ", " & _
                      "" & LiteralNumerico(cotizacion1_gastos) & ", " & LiteralNumerico(cotizacion2_gastos) & ", " & _
                      "" & LiteralNumerico(importe_montogastos) & ", " & afectacosto_gastos & ")"
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

            Next

            ' Each product's share of an expense is stored as a percentage, normalized like the
            ' other amounts.
            canRegistros = detGastosProductos.Rows.Count - 1

            For i As Integer = 0 To canRegistros

                porcentaje_producto = detGastosProductos.Rows(i).Item("PORCENTAJE")
                porcentaje_producto = porcentaje_producto.Replace(".", "")
                porcentaje_producto = porcentaje_producto.Replace(",", ".")
                sql = ""
                sql = "INSERT INTO COMPRASGASTOSPRODUCTOS(CODCOMPRA, CODGASTO, CODPRODUCTO, PORCENTAJE) " & _
                      "VALUES(" & codigo_compra & ", " & LiteralNumerico(detGastosProductos.Rows(i).Item("CODGASTO")) & ", " & _
                      "" & LiteralNumerico(detGastosProductos.Rows(i).Item("CODPRODUCTO")) & ", " & _
                      "" & LiteralNumerico(porcentaje_producto) & ")"
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

            Next

            ' The markup percentage per customer type is stored with the purchase; the same rows
            ' decide which price rows the following loop writes.
            canRegistros = detPorcentajePrecio.Rows.Count - 1

            For i As Integer = 0 To canRegistros

                porcentaje = detPorcentajePrecio.Rows(i).Item("PORCENTAJE")
                porcentaje = porcentaje.Replace(".", "")
                porcentaje = porcentaje.Replace(",", ".")
                sql = ""
                sql = "INSERT INTO COMPRASPORCENPRECIO(CODCOMPRA, CODTIPOCLIENTE, PORCENTAJERECARGO, " & _
                      "CODUSUARIO, CODEMPRESA, FECGRA) VALUES(" & codigo_compra & ", " & _
                      "" & LiteralNumerico(detPorcentajePrecio.Rows(i).Item("CODTIPOCLIENTE")) & ", " & _
                      "" & LiteralNumerico(porcentaje) & ", " & codigo_usuario & ", " & _
                      "" & codigo_empresa & ", GETDATE())"
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

            Next

            Dim precio_venta As String
            Dim precio_mayorista As String
            Dim cotizacionproducto As String
            Dim coheficiente As String

            'ACTUALIZACION/INSERT DE PRECIO DE VENTA SEGUN % POR TIPO DE CLIENTE
            canRegistros = detalles.Rows.Count - 1
            ' Prices are written for every line crossed with every customer type present, but only
            ' types 1 and 2 have a source: type 1 takes the suggested wholesale price, type 2 the
            ' suggested retail price, and any other type keeps 0 and is skipped. The percentage
            ' value itself plays no part here.
            For i As Integer = 0 To canRegistros
                canregistros2 = detPorcentajePrecio.Rows.Count - 1
                For ii As Integer = 0 To canregistros2
                    precio_mayorista = "0"

                    If detPorcentajePrecio.Rows(ii).Item("CODTIPOCLIENTE") = 1 Then
                        precio_mayorista = detalles.Rows(i).Item("sugemayo")
                        precio_mayorista = precio_mayorista.Replace(".", "")
                        precio_mayorista = precio_mayorista.Replace(",", ".")
                    End If
                    If detPorcentajePrecio.Rows(ii).Item("CODTIPOCLIENTE") = 2 Then
                        precio_mayorista = detalles.Rows(i).Item("sugedeta")
                        precio_mayorista = precio_mayorista.Replace(".", "")
                        precio_mayorista = precio_mayorista.Replace(",", ".")
                    End If

                    cotizacionproducto = detalles.Rows(i).Item("COTIZACION")
                    cotizacionproducto = cotizacionproducto.Replace(".", "")
                    cotizacionproducto = cotizacionproducto.Replace(",", ".")

                    coheficiente = detalles.Rows(i).Item("COHEFICIENTE")
                    coheficiente = coheficiente.Replace(".", "")
                    coheficiente = coheficiente.Replace(",", ".")

                    ' Price is the suggested price divided by COHEFICIENTE, then scaled by the
                    ' purchase rate over the line's rate. Example: suggested 1.100,00, coefficient
                    ' 1.1 and rate 7000 on both sides give 1000. An existing PRECIO row for type,
                    ' branch, product and company is updated with 5 decimals; otherwise one is
                    ' inserted in the product's own currency, with the priority whose ORDEN is 1
                    ' and canDecimales decimals. A coefficient of 0 raises a division error that
                    ' rolls everything back.
                    If precio_mayorista <> "0" Then
                        sql = ""
                        sql = "DECLARE @CODTIPOCLIENTE AS NUMERIC(9), @CODSUCURSAL AS NUMERIC(9), @CODPRODUCTO AS NUMERIC(9), " & _
                        "@CODUSUARIO AS NUMERIC(9), @CODEMPRESA AS NUMERIC(9), @MONEDAPRODUCTO AS NUMERIC(9), @PRECIOVENTA AS NUMERIC(18,5), " & _
                        "@COTIZACION AS NUMERIC(18,5)" & _
                        " SET @CODTIPOCLIENTE = " & LiteralNumerico(detPorcentajePrecio.Rows(ii).Item("CODTIPOCLIENTE")) & " " & _
                        "SET @CODSUCURSAL	= " & codigo_sucursal & " " & _
                        "SET @CODPRODUCTO	= " & LiteralNumerico(detalles.Rows(i).Item("CODPRODUCTO")) & " " & _
                        "SET @CODUSUARIO	= " & codigo_usuario & " " & _
                        "SET @CODEMPRESA	= " & codigo_empresa & " " & _
                        "SET @MONEDAPRODUCTO	= (SELECT CODMONEDA FROM PRODUCTOS WHERE CODPRODUCTO = " & LiteralNumerico(detalles.Rows(i).Item("CODPRODUCTO")) & ") " & _
                        "SET @PRECIOVENTA	= (" & LiteralNumerico(precio_mayorista) & " / " & LiteralNumerico(coheficiente) & ") " & _
                        "SET @COTIZACION	= " & LiteralNumerico(cotizacionproducto) & " " & _
                        "IF EXISTS(SELECT PRECIOVENTA FROM PRECIO  " & _
                        "		WHERE CODTIPOCLIENTE = @CODTIPOCLIENTE " & _
                        "		AND CODSUCURSAL = @CODSUCURSAL " & _
                        "		AND CODPRODUCTO = @CODPRODUCTO " & _
                        "		AND CODEMPRESA = @CODEMPRESA) " & _
                        "	BEGIN " & _
                        "		UPDATE PRECIO SET PRECIOVENTA = ROUND(@PRECIOVENTA * " & LiteralNumerico(cotizacion1) & " / @COTIZACION, 5) " & _
                        "		WHERE CODTIPOCLIENTE = @CODTIPOCLIENTE " & _
                        "		AND CODSUCURSAL = @CODSUCURSAL " & _
                        "		AND CODPRODUCTO = @CODPRODUCTO " & _
                        "		AND CODEMPRESA = @CODEMPRESA " & _
                        "	END " & _
                        "ELSE " & _
                        "	BEGIN " & _
                        "		DECLARE @CODPRIORIDAD AS NUMERIC(9) " & _
                        "		SET @CODPRIORIDAD = (SELECT CODPRIORIDAD FROM PRECIOPRIORIDAD  " & _
                        "		WHERE ORDEN = '1' AND CODEMPRESA = @CODEMPRESA) " & _
                        " " & _
                        "		INSERT INTO PRECIO(CODTIPOCLIENTE, CODSUCURSAL, CODPRIORIDAD,  " & _
                        "		CODPRODUCTO, CODMONEDA, CODUSUARIO, CODEMPRESA, PRECIOVENTA, FECGRA) " & _
                        "		VALUES(@CODTIPOCLIENTE, @CODSUCURSAL, @CODPRIORIDAD, " & _
                        "		@CODPRODUCTO, @MONEDAPRODUCTO, @CODUSUARIO, @CODEMPRESA, ROUND(@PRECIOVENTA * " & LiteralNumerico(cotizacion1) & " / @COTIZACION, " & canDecimales & "), " & _
                        "GETDATE()) " & _
                        "	END"
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                    End If
                Next
            Next

           
            ' Written through cmd, which still carries the open transaction, so the audit entry
            ' commits or rolls back with the purchase; branch, voucher and currency are passed as
            ' descriptions, and the flags 1, 0, 0 here differ from 0, 0, 1 in Eliminar.
            auditoria.InsertarMovimiento("Compras", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigo_sucursal, codigo_empresa), _
                                          funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codigo_comprobante, codigo_empresa) & " ", _
                                          numero_compra & " ", _
                                          funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codigo_moneda, codigo_empresa), _
                                          cotizacion1, cotizacion2, fecha_compra, Now.ToShortDateString, _
                                          "", total_compra, detalles.Rows.Count, 1, 0, 0, _
                                          codigo_usuario, codigo_empresa, cmd)


            ' Commit comes only after the audit, so a failure anywhere leaves no part of the
            ' purchase behind.
            myTrans.Commit()

            Insertar = codigo_compra

        Catch ex As Exception
            ' Any failure shows the exception and rolls back by name; a failing rollback shows its
            ' own SqlException. Either path returns 0, which cannot be a real code because codes
            ' start at 1.
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("InsertarCompraImport")
            Catch ex2 As SqlClient.SqlException
                MsgBox(ex2.ToString)
                If myTrans.Connection IsNot Nothing Then
                    Insertar = 0
                End If

            End Try
            Insertar = 0
        Finally
            ' The connection is closed whether the transaction committed or rolled back.
            ser.Cerrar(sqlc)
        End Try

    End Function

    ''' <summary>
    ''' Deletes an import purchase and its dependent rows in one transaction, undoing cheque debits
    ''' and branch stock, and returns True on commit or False after rollback. detdetalle must hold
    ''' the purchase's lines with cantidad, CodProducto and ActualizarStock, because stock is
    ''' reversed from it and not from the stored lines. The other parameters only feed the audit
    ''' entry.
    ''' </summary>
    Public Function Eliminar(ByVal cod_compra As Long, ByVal detdetalle As DataTable, ByVal codsucursal As Long, ByVal codempresa As Long, ByVal codigo_comprobante As Long, ByVal codigo_usuario As Long, ByVal codigo_moneda As Long, ByVal totalcompra As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal fecha_compra As String, ByVal numero As String) As Boolean

        Dim i As Long
        Dim j As Long
        Dim canregistros As Long
        ' Holds the debit codes of the purchase's cheques in 10000 slots; more cheque rows than
        ' that raise an exception and the deletion rolls back.
        Dim vector(9999) As Long

        canregistros = 0
        ser.Abrir(sqlc)

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarCompraImport")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try

            sql = ""
            ' Debit codes are read before the issued-cheque rows are deleted, because those rows
            ' are the only link from the purchase to its debits.
            sql = "SELECT CODDEBITO AS CODDEBITO FROM COMPRASCHEQUESEMITIDOS" & _
                  " WHERE CODCOMPRA = " & cod_compra & ""

            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            While dr.Read
                vector(canregistros) = dr.Item("CODDEBITO")
                canregistros = canregistros + 1
            End While
            dr.Close()
            sql = ""
            sql = "DELETE FROM COMPRASCHEQUESEMITIDOS WHERE CODCOMPRA = " & cod_compra & ""

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' For each debit, the part paid through this purchase's payment order is removed: if
            ' the debit covered more than that share, IMPORTE drops to the remainder and only the
            ' order link is deleted; otherwise link and debit both go. Example: a debit of 500
            ' with 200 on this order ends at 300, while one of 200 with 200 is deleted.
            If canregistros >= 1 Then
                For j = 0 To canregistros - 1

                    sql = ""
                    ' The order number is found through ORDENPAGO by purchase code, so this batch
                    ' has to run while the payment order still exists.
                    sql = " DECLARE @DIFERENCIA NUMERIC(18,5) " & _
                          " IF ((SELECT IMPORTE FROM DEBITOS WHERE CODDEBITO = " & vector(j) & ") - " & _
                          "(SELECT IMPORTE FROM ORDENPAGOCHEQUE WHERE CODDEBITO = " & vector(j) & " AND " & _
                          "NROORDEN = (SELECT NROORDEN FROM ORDENPAGO WHERE CODCOMPRA = " & cod_compra & "))" & _
                          ")  > 0 " & _
                          " BEGIN " & _
                          " SET @DIFERENCIA = (SELECT IMPORTE FROM DEBITOS WHERE CODDEBITO = " & vector(j) & ") - (SELECT IMPORTE " & _
                          "FROM ORDENPAGOCHEQUE WHERE CODDEBITO = " & vector(j) & " AND NROORDEN = " & _
                          "(SELECT NROORDEN FROM ORDENPAGO WHERE CODCOMPRA = " & cod_compra & ")) " & _
                          " UPDATE DEBITOS SET IMPORTE = @DIFERENCIA WHERE CODDEBITO = " & vector(j) & " " & _
                          " DELETE FROM ORDENPAGOCHEQUE WHERE CODDEBITO =  " & vector(j) & _
                          " AND NROORDEN = (SELECT NROORDEN FROM ORDENPAGO WHERE CODCOMPRA = " & cod_compra & ") " & _
                          " END " & _
                          " ELSE " & _
                          " BEGIN " & _
                          " DELETE FROM ORDENPAGOCHEQUE WHERE CODDEBITO =  " & vector(j) & _
                            " AND NROORDEN = (SELECT NROORDEN FROM ORDENPAGO WHERE CODCOMPRA = " & cod_compra & ") " & _
                            " DELETE FROM DEBITOS WHERE CODDEBITO = " & vector(j) & " " & _
                            " END "

                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()

                Next
            End If
            ' Dependent tables are cleared before COMPRAS, which is deleted last among the
            ' purchase tables.
            sql = ""
            sql = "DELETE FROM COMPRASNOTACREDITO WHERE CODCOMPRA = " & cod_compra & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM COMPRASTARJETAS WHERE CODCOMPRA = " & cod_compra & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM COMPRASFORMAPAGO WHERE CODCOMPRA = " & cod_compra & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM FACTURAPAGAR WHERE CODCOMPRA = " & cod_compra & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            ' Deleting the payment order here is what forces the cheque loop above to run first.
            sql = "DELETE FROM ORDENPAGO WHERE CODCOMPRA = " & cod_compra & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM COMPRASORDENCOMPRA WHERE CODCOMPRA = " & cod_compra & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM COMPRASGASTOSPRODUCTOS WHERE CODCOMPRA = " & cod_compra & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM COMPRASGASTOS WHERE CODCOMPRA = " & cod_compra & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM COMPRASPORCENPRECIO WHERE CODCOMPRA = " & cod_compra & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM COMPRASDETALLE WHERE CODCOMPRA = " & cod_compra & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM COMPRAS WHERE CODCOMPRA = " & cod_compra & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""

            ' Stock is subtracted only for lines flagged 1, mirroring the addition made by
            ' Insertar, and all updates are collected into one batch; 14 units in stock minus a
            ' line of 4 leaves 10. A product with no PRODUCTOSUCURSAL row in that branch matches
            ' nothing and is left as is.
            For i = 0 To detdetalle.Rows.Count() - 1
                If detdetalle.Rows(i).Item("ActualizarStock") = "1" Then
                    cantidad = detdetalle.Rows(i).Item("cantidad")
                    cantidad = cantidad.Replace(".", "")
                    cantidad = cantidad.Replace(",", ".")
                    costopp = detdetalle.Rows(i).Item("CostoPPMaestro")
                    costopp = costopp.Replace(".", "")
                    costopp = costopp.Replace(",", ".")
                    sql = sql & "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & LiteralNumerico(cantidad) & " " & _
                                "WHERE CODPRODUCTO = " & LiteralNumerico(detdetalle.Rows(i).Item("CodProducto")) & " " & _
                                "AND CODSUCURSAL = " & codsucursal
                End If
            Next

            ' With no stock lines the batch stays empty and nothing is sent.
            If sql <> "" Then
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If

            ' The audit entry goes through the transactional command with the flags 0, 0, 1 and
            ' the number of lines passed in.
            auditoria.InsertarMovimiento("Compras", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codsucursal, codempresa), _
                                         funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codigo_comprobante, codempresa) & " ", _
                                         numero & " ", _
                                         funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codigo_moneda, codempresa), _
                                         cotizacion1, cotizacion2, fecha_compra, Now.ToShortDateString, _
                                         "", totalcompra, detdetalle.Rows.Count, 0, 0, 1, _
                                         codigo_usuario, codempresa, cmd)
            
            ' Commit follows the audit, so the deletion and its record succeed or fail together.
            myTrans.Commit()

            Eliminar = True
        Catch ex As Exception
            ' Shows the exception, rolls back by name and returns False; a failing rollback is not
            ' reported.
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("EliminarCompraImport")
            Catch ex2 As SqlClient.SqlException
                If myTrans.Connection IsNot Nothing Then
                    Eliminar = False
                End If
            End Try
            Eliminar = False
        Finally
            ser.Cerrar(sqlc)
        End Try

    End Function


    ''' <summary>
    ''' Rewrites an import purchase in one transaction. Header fields are updated in place, while
    ''' lines, TPY rows, installments, purchase-order links, expenses and price percentages are
    ''' deleted and inserted again from the tables passed in, and product costs and sale prices are
    ''' refreshed. Payment methods, cheques, credit notes, the payment order and branch stock are
    ''' not touched. Returns True on commit and False after rollback.
    ''' </summary>
    Public Function Modificar(ByVal cod_compra As Long, ByVal codigo_moneda As Long, _
                             ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, _
                             ByVal codigo_sucursal As Integer, ByVal codigo_proveedor As Long, _
                             ByVal codigo_comprobante As Integer, ByVal numero_compra As String, _
                             ByVal fecha_compra As Date, ByVal cotizacion1 As String, _
                             ByVal cotizacion2 As String, ByVal total_exenta As String, _
                             ByVal total_gravada As String, ByVal total_iva As String, _
                             ByVal total_compra As String, ByVal total_descuento As String, ByVal baseImponible As String, ByVal numresponsable As String, _
                             ByVal detalles As DataTable, ByVal detpaganza As DataTable, _
                             ByVal tipofactura As Boolean, ByVal codigo_tipogastodet As Long, _
                             ByVal codigo_centrocosto As Long, ByVal modalidadPago As Integer, _
                             ByVal detOrdenCompra As DataTable, ByVal detGastoCompra As DataTable, _
                             ByVal detPorcentajePrecio As DataTable, ByVal canDecimales As Integer, ByVal detTarjeta As DataTable) As Boolean

        Dim i As Integer
        Dim j As Integer
        Dim codigo_compra As Long
        Dim codigo_debito2 As Long
        Dim debito As Long
        Dim codigo_ordencompra As Long
        Dim codigo_gastocompra As Long
        Dim codigo_sucursal2 As Long
        Dim cantidad_productos As Long
        Dim codigo_pago As Long
        Dim detinterno As DataTable
        Dim codigo_producto2 As Long
        Dim codigo_proveedor2 As Long
        Dim codigo_afectada As Long
        Dim cantidad_form As Integer
        Dim cantidad_chequ As Integer
        Dim cantidad_tarj As Integer
        Dim cantidad_cuota As Integer
        Dim cantidad_ordenc As Integer
        Dim cantidad_gastoc As Integer
        Dim cantidad_porce As Integer
        Dim porcentajePrecio As Integer

        Dim detpagochequeanterior As DataTable
        Dim dlinea As Integer
        Dim descrip As String
        Dim canregistrostpy As Integer
        Dim Linea As Integer
        Dim varimporte As String
        Dim codlogeo As Long
        Dim codsucursal As Long
        Dim canregistros As Integer
        Dim prod As Long
        Dim cant As Decimal
        Dim totcompra As Decimal
        Dim pdifer As Decimal
        Dim igualtot As Integer
        Dim vector(9999) As Long
        Dim respuesta As String
        Dim codigo_ip As String
        Dim numero_orden As Long
        Dim saldo_factura As Decimal
        Dim codigo_detalle As Integer

        Dim codigo_NC As Long


        Dim cotizacion1_temp As String
        Dim cotizacion2_temp As String
        Dim importe_temp As String
        Dim cantidad_temp As String
        Dim afectacosto_temp As String
        Dim iva_temp As String
        Dim costo_temp As String
        Dim CantidadPP_temp As String
        Dim codigo_factura As Long
        Dim cotizacion1_factura As String
        Dim cotizacion2_factura As String
        Dim cotizacion1_cuota As String
        Dim cotizacion2_cuota As String
        Dim importe_cuota As String
        Dim numero_cuota As Integer
        Dim cotizacion1_movimiento_forma As String
        Dim cotizacion2_movimiento_forma As String
        Dim codigo_planpaga As Integer
        Dim numero_cheque As String
        Dim numero_tarjeta As String

        Dim codigo_DETORDEN As Long

        canregistros = 0

        ' The first link code is taken from funcion.Maximo before the transaction opens and then
        ' rises by one per inserted link.
        codigo_DETORDEN = funcion.Maximo("CODDETORDEN", "COMPRASORDENCOMPRA")
        If codigo_DETORDEN = 0 Then
            codigo_DETORDEN = 1
        Else
            codigo_DETORDEN = codigo_DETORDEN + 1
        End If

        ser.Abrir(sqlc)
        ' The transaction name is the one Rollback uses in the Catch block; cmd is bound to it for
        ' every statement below.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarCompras")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try

            'CAPUTRAR DETALLES ORIGINALES DE COMPRA//////////////////////////////////
            Dim canregistros2 As Long
            ' Copies product and quantity of the stored lines into a local table numbered from 1.
            ' A read error is shown and ignored, and the reader is closed in Finally so the
            ' following statements can run on the connection.
            sql = ""
            sql = "SELECT * FROM COMPRASDETALLE WHERE CODCOMPRA = " & cod_compra & ""
            Dim detalienterno As New DataTable("detanterior")
            cmd.CommandText = sql
            dr = cmd.ExecuteReader()
            Dim rowsorig As DataRow
            Dim Lin As New DataColumn("Lin", GetType(Long))
            Dim Codigoproduct As New DataColumn("CodProducto", GetType(Long))
            Dim cantidadprod As New DataColumn("Cantidad", GetType(String))
            detalienterno.Columns.Add(Lin)
            detalienterno.Columns.Add(cantidadprod)
            detalienterno.Columns.Add(Codigoproduct)

            Try
                While dr.Read
                    ' Each row is appended first and then filled by index Linea - 1, which is its
                    ' position because rows are only ever appended.
                    Linea = detalienterno.Rows.Count + 1
                    rowsorig = detalienterno.NewRow
                    rowsorig.Item("Lin") = Linea
                    detalienterno.Rows.Add(rowsorig)
                    detalienterno.Rows(Linea - 1).Item("Codproducto") = dr.Item("Codproducto")
                    detalienterno.Rows(Linea - 1).Item("Cantidad") = dr.Item("Cantidadcompra")
                End While
            Catch ex As Exception
                MsgBox(ex.ToString)
            Finally
                dr.Close()
            End Try
            ''TERMINA CAPUTRAR DETALLES ORIGINALES DE COMPRA/////////////////////////////////////////////////

            sql = ""
            ' TPY rows of the purchase are cleared and rebuilt from detTarjeta below; the old
            ' lines are likewise deleted before the new ones go in, so an edit never leaves both
            ' sets.
            sql = "DELETE FROM TPY WHERE CODCOMPRA =" & cod_compra & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM COMPRASDETALLE WHERE CODCOMPRA = " & cod_compra & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            ' The header update passes number and date as parameters, the date as the string CStr
            ' produces from it under the current culture.
            sql = "UPDATE COMPRAS SET CODMONEDA = " & codigo_moneda & ", " & _
                            "CODUSUARIO = " & codigo_usuario & ", " & _
                            "CODSUCURSAL = " & codigo_sucursal & ", " & _
                            "CODPROVEEDOR = " & codigo_proveedor & ", " & _
                            "CODCOMPROBANTE = " & codigo_comprobante & ", " & _
                            "NUMCOMPRA = @P_NUMCOMPRA, " & _
                            "FECHACOMPRA = @P_FECHACOMPRA, " & _
                            "COTIZACION1 = " & LiteralNumerico(cotizacion1) & ", " & _
                            "COTIZACION2 = " & LiteralNumerico(cotizacion2) & ", " & _
                            "TOTALEXENTA = " & LiteralNumerico(total_exenta) & ", " & _
                            "TOTALGRAVADA = " & LiteralNumerico(total_gravada) & ", " & _
                            "TOTALIVA = " & LiteralNumerico(total_iva) & ", " & _
                            "TOTALCOMPRA = " & LiteralNumerico(total_compra) & ", " & _
                            "TOTALDESCUENTO = " & LiteralNumerico(total_descuento) & ", " & _
                            "BASEIMPONIBLE = " & LiteralNumerico(baseImponible) & ", " & _
                            "FECGRA = GETDATE(), " & _
                            "CODTIPOGASTODET = " & codigo_tipogastodet & ", " & _
                            "CODCENTRO = " & codigo_centrocosto & ", " & _
                            "MODALIDADPAGO = " & modalidadPago & " " & _
                    "WHERE CODCOMPRA = " & cod_compra & " "

            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@P_NUMCOMPRA", numero_compra)
            cmd.Parameters.AddWithValue("@P_FECHACOMPRA", CStr(fecha_compra))
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            canRegistros = detalles.Rows.Count - 1
            ' The new lines carry only product, costs, quantity, VAT and date; price and factor
            ' columns stay null, and DsRecorrerDetalle reads them back as 0 through its ISNULL
            ' defaults.
            For i = 0 To canRegistros
                cantidad = detalles.Rows(i).Item("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                costo = detalles.Rows(i).Item("costo")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")
                costoBruto = detalles.Rows(i).Item("costoBruto")
                costoBruto = costoBruto.Replace(".", "")
                costoBruto = costoBruto.Replace(",", ".")
                poriva = detalles.Rows(i).Item("poriva")
                poriva = poriva.Replace(".", "")
                poriva = poriva.Replace(",", ".")
                costo_promedio = detalles.Rows(i).Item("FactorPromedio")
                costo_promedio = costo_promedio.Replace(".", "")
                costo_promedio = costo_promedio.Replace(",", ".")
                sql = ""
                sql = "INSERT INTO COMPRASDETALLE(CODPRODUCTO, CODCOMPRA, COSTOBRUTO, COSTOPROMEDIO, CANTIDADCOMPRA, IVA, COSTOUNITARIO, FECGRA) " & _
                        " VALUES (" & LiteralNumerico(detalles.Rows(i).Item("Codproducto")) & ", " & _
                        cod_compra & ", " & _
                        "" & LiteralNumerico(costoBruto) & ", " & _
                        LiteralNumerico(costo_promedio) & ", " & _
                        "" & LiteralNumerico(cantidad) & ", " & _
                        "" & LiteralNumerico(poriva) & ", " & _
                        "" & LiteralNumerico(costo) & ", " & _
                        "GETDATE())"
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

            Next

            sql = ""
            canRegistros = detTarjeta.Rows.Count - 1

            ' Each detTarjeta row, read through its Cantidad, CodProducto and NumTpy columns,
            ' becomes a TPY row with CODTPY as MAX+1, state 0 and the purchase date.
            For i = 0 To canRegistros
                cantidad = detTarjeta.Rows(i).Item("Cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                sql = "DECLARE @CODIGO NUMERIC(25) " & vbCrLf
                sql = sql & "SET @CODIGO = (SELECT ISNULL(MAX(CODTPY),0) + 1 FROM TPY ) " & _
                      "INSERT INTO TPY(CODTPY, CODCOMPRA, CODSUCURSAL,CODPRODUCTO,NUMTPY, CANTIDAD," & _
                                        "FECGRA,CODUSUARIO,CODEMPRESA,ESTADO,FECHACOMPRA) " & _
                      "VALUES(@CODIGO," & cod_compra & ", " & codigo_sucursal & ", " & LiteralNumerico(detTarjeta.Rows(i).Item("CodProducto")) & ", " & _
                                        "@P_NUMTPY," & "" & LiteralNumerico(cantidad) & "," & _
                                        "GETDATE()," & codigo_usuario & ", " & "" & codigo_empresa & ",0,@P_FECHACOMPRA)"
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@P_NUMTPY", detTarjeta.Rows(i).Item("NumTpy"))
                cmd.Parameters.AddWithValue("@P_FECHACOMPRA", CStr(fecha_compra))
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()
            Next


            canRegistros = detalles.Rows.Count - 1

            ' Same cost shift as in Insertar, with COSTOANTERIOR taking the old ULTIMOCOSTO, but
            ' COSTOPP is left as it is.
            For i = 0 To canRegistros
                ultimocosto = detalles.Rows(i).Item("UltimoCosto")
                ultimocosto = ultimocosto.Replace(".", "")
                ultimocosto = ultimocosto.Replace(",", ".")
                sql = ""
                sql = "UPDATE PRODUCTOS SET COSTOANTERIOR = ULTIMOCOSTO, ULTIMOCOSTO = " & LiteralNumerico(ultimocosto) & " WHERE CODPRODUCTO = " & LiteralNumerico(detalles.Rows(i).Item("Codproducto")) & ""
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next

            sql = ""
            ' Installments are rebuilt from scratch, each with its balance reset to its full
            ' amount, so any paid balance recorded on the old rows is replaced.
            sql = "DELETE FROM FACTURAPAGAR WHERE CODCOMPRA = " & cod_compra & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            canRegistros = detpaganza.Rows.Count - 1
            For i = 0 To canRegistros
                importe_cuota = detpaganza.Rows(i).Item("importe")
                importe_cuota = importe_cuota.Replace(".", "")
                importe_cuota = importe_cuota.Replace(",", ".")
                sql = ""
                sql = "INSERT INTO FACTURAPAGAR(CODCOMPRA, NUMEROCUOTA, CODUSUARIO, CODEMPRESA, FECHAVCTO, IMPORTECUOTA, SALDOCUOTA, FECGRA)" & _
                      " VALUES (" & cod_compra & ", " & LiteralNumerico(detpaganza.Rows(i).Item("cuota")) & ", " & _
                      codigo_usuario & ", " & codigo_empresa & ", @P_VENCIMIENTO, " & _
                      "" & LiteralNumerico(importe_cuota) & ", " & LiteralNumerico(importe_cuota) & ",GETDATE())"

                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@P_VENCIMIENTO", detpaganza.Rows(i).Item("vencimiento"))
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()
            Next

            ''ORDENES DE COMPRAS
            sql = ""
            ' Purchase-order links are rebuilt with codes continuing from the value computed
            ' before the transaction.
            sql = "DELETE FROM COMPRASORDENCOMPRA WHERE CODCOMPRA = " & cod_compra & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            canRegistros = detOrdenCompra.Rows.Count - 1


            For i = 0 To canRegistros
                sql = ""
                sql = "INSERT INTO COMPRASORDENCOMPRA(CODDETORDEN, " & _
                    "CODORDENCOMPRA, CODCOMPRA) VALUES(" & codigo_DETORDEN & ", " & _
                    "" & LiteralNumerico(detOrdenCompra.Rows(i).Item("CODORDENCOMPRA")) & ", " & _
                    "" & cod_compra & ")"
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
                codigo_DETORDEN += 1
            Next

            ''GASTOS DE COMPRAS
            sql = ""
            ' Expenses are rebuilt with currency, rates and amount; this insert does not set
            ' AFECTACOSTO.
            sql = "DELETE FROM COMPRASGASTOS WHERE CODCOMPRA = " & cod_compra & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            canRegistros = detGastoCompra.Rows.Count - 1
            Dim cotizacion1_gastos As String
            Dim cotizacion2_gastos As String
            Dim importe_montogastos As String

            For i = 0 To canRegistros
                cotizacion1_gastos = detGastoCompra.Rows(i).Item("COTIZACION1")
                cotizacion1_gastos = cotizacion1_gastos.Replace(".", "")
                cotizacion1_gastos = cotizacion1_gastos.Replace(",", ".")
                cotizacion2_gastos = detGastoCompra.Rows(i).Item("COTIZACION2")
                cotizacion2_gastos = cotizacion2_gastos.Replace(".", "")
                cotizacion2_gastos = cotizacion2_gastos.Replace(",", ".")
                importe_montogastos = detGastoCompra.Rows(i).Item("IMPORTE")
                importe_montogastos = importe_montogastos.Replace(".", "")
                importe_montogastos = importe_montogastos.Replace(",", ".")
                sql = ""
                sql = "INSERT INTO COMPRASGASTOS(CODCOMPRA, CODGASTO, CODMONEDA, COTIZACION1, COTIZACION2, IMPORTE) " & _
                      "VALUES(" & cod_compra & ", " & LiteralNumerico(detGastoCompra.Rows(i).Item("CODGASTO")) & ", " & _
                      "" & LiteralNumerico(detGastoCompra.Rows(i).Item("CODMONEDA")) & ", " & _
                      "" & LiteralNumerico(cotizacion1_gastos) & ", " & LiteralNumerico(cotizacion2_gastos) & ", " & _
                      "" & LiteralNumerico(importe_montogastos) & ")"
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next

            ''PORCENTAJES DE GANANCIA
            sql = ""
            ' Markup percentages are rebuilt and then reused by the price loop that follows.
            sql = "DELETE FROM COMPRASPORCENPRECIO WHERE CODCOMPRA = " & cod_compra & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            canRegistros = detPorcentajePrecio.Rows.Count - 1

            For i = 0 To canRegistros

                porcentaje = detPorcentajePrecio.Rows(i).Item("PORCENTAJE")
                porcentaje = porcentaje.Replace(".", "")
                porcentaje = porcentaje.Replace(",", ".")
                sql = ""
                sql = "INSERT INTO COMPRASPORCENPRECIO(CODCOMPRA, CODTIPOCLIENTE, PORCENTAJERECARGO, " & _
                      "CODUSUARIO, CODEMPRESA, FECGRA) VALUES(" & cod_compra & ", " & _
                      "" & LiteralNumerico(detPorcentajePrecio.Rows(i).Item("CODTIPOCLIENTE")) & ", " & _
                      "" & LiteralNumerico(porcentaje) & ", " & codigo_usuario & ", " & _
                      "" & codigo_empresa & ", GETDATE())"
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next

            canRegistros = detalles.Rows.Count - 1

            ' Here the price is cost plus markup: COSTO plus COSTO times PORCENTAJE over 100, the
            ' markup rounded to 5 decimals, for every customer type in the table. Example: cost
            ' 1000 at 30 percent gives 1300. The Decimal becomes text under the current culture
            ' and is then normalized with the same Replace pair as the other amounts.
            For i = 0 To canRegistros


                For ii As Integer = 0 To detPorcentajePrecio.Rows.Count - 1
                    Dim aaa As Decimal = detalles.Rows(i).Item("COSTO")
                    Dim bbb As Decimal = detPorcentajePrecio.Rows(ii).Item("PORCENTAJE")
                    Dim resultado As Decimal = aaa + Math.Round((aaa * bbb) / 100, 5)
                    Dim precio_venta As String = resultado
                    precio_venta = precio_venta.Replace(".", "")
                    precio_venta = precio_venta.Replace(",", ".")

                    sql = ""
                    ' The upsert is keyed by customer type, branch, product, company and the
                    ' purchase currency, unlike Insertar, which ignores currency; a new row gets
                    ' the priority whose ORDEN is 1 and the price computed above.
                    sql = "DECLARE @CODTIPOCLIENTE AS NUMERIC(9), " & _
                    "	@CODSUCURSAL AS NUMERIC(9), " & _
                    "	@CODPRODUCTO AS NUMERIC(9), " & _
                    "	@CODMONEDA AS NUMERIC(9), " & _
                    "	@CODUSUARIO AS NUMERIC(9), " & _
                    "	@CODEMPRESA AS NUMERIC(9), " & _
                    "	@PRECIOVENTA AS NUMERIC(18,5) " & _
                    "SET	@CODTIPOCLIENTE = " & LiteralNumerico(detPorcentajePrecio.Rows(ii).Item("CODTIPOCLIENTE")) & " " & _
                    "SET	@CODSUCURSAL	= " & codigo_sucursal & " " & _
                    "SET	@CODPRODUCTO	= " & LiteralNumerico(detalles.Rows(i).Item("CODPRODUCTO")) & " " & _
                    "SET	@CODMONEDA	= " & codigo_moneda & "  " & _
                    "SET	@CODUSUARIO	= " & codigo_usuario & " " & _
                    "SET	@CODEMPRESA	= " & codigo_empresa & " " & _
                    "SET	@PRECIOVENTA	= " & LiteralNumerico(precio_venta) & " " & _
                    "IF EXISTS(SELECT PRECIOVENTA FROM PRECIO  " & _
                    "		WHERE CODTIPOCLIENTE = @CODTIPOCLIENTE " & _
                    "		AND CODSUCURSAL = @CODSUCURSAL " & _
                    "		AND CODPRODUCTO = @CODPRODUCTO " & _
                    "		AND CODMONEDA = @CODMONEDA " & _
                    "		AND CODEMPRESA = @CODEMPRESA) " & _
                    "	BEGIN " & _
                    "		UPDATE PRECIO SET PRECIOVENTA = @PRECIOVENTA " & _
                    "		WHERE CODTIPOCLIENTE = @CODTIPOCLIENTE " & _
                    "		AND CODSUCURSAL = @CODSUCURSAL " & _
                    "		AND CODPRODUCTO = @CODPRODUCTO " & _
                    "		AND CODMONEDA = @CODMONEDA " & _
                    "		AND CODEMPRESA = @CODEMPRESA " & _
                    "	END " & _
                    "ELSE " & _
                    "	BEGIN " & _
                    "		DECLARE @CODPRIORIDAD AS NUMERIC(9) " & _
                    "		SET @CODPRIORIDAD = (SELECT CODPRIORIDAD FROM PRECIOPRIORIDAD  " & _
                    "		WHERE ORDEN = '1' AND CODEMPRESA = @CODEMPRESA) " & _
                    " " & _
                    "		INSERT INTO PRECIO(CODTIPOCLIENTE, CODSUCURSAL, CODPRIORIDAD,  " & _
                    "		CODPRODUCTO, CODMONEDA, CODUSUARIO, CODEMPRESA, PRECIOVENTA, FECGRA) " & _
                    "		VALUES(@CODTIPOCLIENTE, @CODSUCURSAL, @CODPRIORIDAD, " & _
                    "		@CODPRODUCTO, @CODMONEDA, @CODUSUARIO, @CODEMPRESA, @PRECIOVENTA, GETDATE()) " & _
                    "	END"
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()

                Next
            Next


            ' Commit only after every rebuilt table and price, so a partial edit never persists.
            myTrans.Commit()
           
            Modificar = True
        Catch ex As Exception
            ' The rollback runs first. If it throws SqlException the function returns False at
            ' once without a message; otherwise the error text is shown and False returned.
            ' Finally closes the connection on both paths.
            Try
                myTrans.Rollback("ModificarCompras")
            Catch ex2 As SqlClient.SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try

            MsgBox("Error" & vbCrLf & ex.Message)
            Modificar = False
        Finally
            ser.Cerrar(sqlc)
        End Try

    End Function


    ''' <summary>
    ''' Lists the codes of a company's import purchases whose ESTADO is null; Insertar sets
    ''' IMPORTACION to 1 and does not write ESTADO. Errors are swallowed and the table comes back
    ''' empty.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo_empresa As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT CODCOMPRA FROM COMPRAS WHERE CODEMPRESA = " & codigo_empresa & " AND ESTADO IS NULL AND IMPORTACION = 1 "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function
    ''' <summary>
    ''' Header of one purchase with descriptions for provider, currency, branch, voucher,
    ''' responsible, cost centre, expense type and payment order. Every join is inner, so a purchase
    ''' missing any of them, its payment order included, returns no row. Dates come as dd/mm/yyyy
    ''' through style 103, and SUBTOTAL is exempt plus taxed, e.g. 200 and 800 give 1000.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long) As DataTable

        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""
        sql = " SELECT C.CODCOMPRA, C.CODPROVEEDOR, C.CODMONEDA, C.CODCOMPROBANTE, C.CODSUCURSAL, " & _
                "CONVERT(VARCHAR(10), C.FECHACOMPRA, 103) AS FECHACOMPRA, " & _
                " C.TOTALEXENTA, C.TOTALGRAVADA, C.TOTALIVA, C.TOTALDESCUENTO, C.TOTALCOMPRA, " & _
                "(C.TOTALEXENTA + C.TOTALGRAVADA) AS SUBTOTAL, C.COTIZACION1, C.BASEIMPONIBLE, " & _
                " C.COTIZACION2, C.NUMCOMPRA, C.FECGRA," & _
                "C.CODCENTRO ,C.CODTIPOGASTODET,RTRIM (CC.NUMCENTRO)AS NUMCENTRO, " & _
                " RTRIM(CC.DESCENTRO) AS DESCENTRO,RTRIM (TG.NUMTIPOGASTODET) AS TIPOGASTODET," & _
                "RTRIM (TG.DESTIPOGASTODET) AS DESTIPOGASTO, " & _
                " RTRIM(R.NUMRESPONSABLE) AS NUMRESPONSABLE, RTRIM(R.DESRESPONSABLE) AS DESRESPONSABLE, " & _
                " RTRIM(P.NUMPROVEEDOR) AS NUMPROVEEDOR, " & _
                "RTRIM(RTRIM(P.APELLIDO)+' ' + RTRIM(P.NOMBRE)) AS NOMBREPROVEEDOR,  " & _
                " RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, " & _
                " RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, " & _
                " RTRIM(TC.DESCOMPROBANTE)AS DESCOMPROBANTE, ISNULL(C.MODALIDADPAGO, 0) AS MODALIDADPAGO, " & _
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
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function
    ''' <summary>
    ''' tipo 0 reads the stored lines of a purchase in LINEANUMERO order with null costs and prices
    ''' shown as 0. Any other tipo reads the lines of a purchase order instead, using the product's
    ''' COSTOPP for both average costs and deriving COSTOBRUTO as cost plus VAT, e.g. 100 at 10
    ''' percent gives 110. Only rows are cleared, so after calls of both kinds the table holds both
    ''' column sets, with nulls where a query does not supply a column.
    ''' </summary>
    Public Function DsRecorrerDetalle(ByVal codigo As Long, Optional ByVal tipo As Integer = 0) As DataTable
        ser.Abrir(sqlc)
        dtDetalle.Rows.Clear()
        sql = ""

        If tipo = 0 Then

            sql = "SELECT C.CODCOMPRA, C.CODPRODUCTO, C.CANTIDADCOMPRA, " & _
                  "ISNULL(C.COSTOPROMEDIO,0) AS COSTOPROMEDIO, " & _
                  "C.IVA, C.FECGRA, C.COSTOUNITARIO, C.COSTOBRUTO, I.COHEFICIENTE, " & _
                  "ISNULL(C.COSTOPROMEDIOMAESTRO,0) AS COSTOPROMEDIOMAESTRO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, P.CODMONEDA, P.CODIVA, P.CODLINEA, " & _
                  "ISNULL(C.PRECIOMAY, 0) AS PRECIOMAY, ISNULL(C.PRECIOMIN, 0) AS PRECIOMIN, " & _
                  "C.ACTUALIZARSTOCK, ISNULL(C.FACTORPROMEDIO, 0) AS FACTORPROMEDIO FROM COMPRASDETALLE " & _
                  "C INNER JOIN PRODUCTOS P ON C.CODPRODUCTO = P.CODPRODUCTO " & _
                  "INNER JOIN IVA I ON P.CODIVA = I.CODIVA WHERE C.CODCOMPRA = " & codigo & " ORDER BY C.LINEANUMERO "

        Else

            sql = "SELECT D.CODPRODUCTO, D.CANTIDAD AS CANTIDADCOMPRA, " & _
                  "ISNULL(P.COSTOPP,0) AS COSTOPROMEDIO, " & _
                  "D.PORCENTAJEIVA AS IVA, D.COSTO AS COSTOUNITARIO, O.COTIZACION1 AS COTIZACION, O.CODMONEDA AS MONEDAORDEN, " & _
                  "(D.COSTO + (D.COSTO * D.PORCENTAJEIVA / 100)) AS COSTOBRUTO, I.COHEFICIENTE, " & _
                  " RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, P.CODMONEDA, P.CODIVA, P.CODLINEA, " & _
                  "ISNULL(P.COSTOPP,0) AS COSTOPROMEDIOMAESTRO FROM " & _
                 "ORDENCOMPRA O INNER JOIN ORDENCOMPRADETALLE D ON O.CODORDENCOMPRA = D.CODORDENCOMPRA " & _
                 "INNER JOIN PRODUCTOS P ON D.CODPRODUCTO = P.CODPRODUCTO " & _
                 "INNER JOIN IVA I ON P.CODIVA = I.CODIVA " & _
                 "WHERE O.CODORDENCOMPRA = " & codigo & " ORDER BY D.LINEANUMERO "

        End If

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDetalle
    End Function

    ''' <summary>
    ''' Purchase orders linked to a purchase, with their voucher abbreviation and order number.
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
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtOrdenCompra)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtOrdenCompra
    End Function
    ''' <summary>
    ''' Expenses of a purchase with their descriptions, currency, rates, amount and cost flag.
    ''' </summary>
    Public Function DsRecorrerGastoCompra(ByVal codigoCompra As Long) As DataTable
        ser.Abrir(sqlc)
        dtGastoCompra.Rows.Clear()
        sql = ""
        sql = "SELECT G.CODGASTO, RTRIM(G.NUMGASTO) AS NUMGASTO, " & _
              "RTRIM(G.DESGASTO) AS DESGASTO, M.CODMONEDA, RTRIM(M.NUMMONEDA) AS NUMMONEDA, " & _
              "RTRIM(M.DESMONEDA) AS DESMONEDA, COTIZACION1, COTIZACION2, IMPORTE, AFECTACOSTO " & _
              "FROM COMPRASGASTOS C INNER JOIN GASTOCOMPRA G ON C.CODGASTO = G.CODGASTO " & _
              "INNER JOIN MONEDA M ON C.CODMONEDA = M.CODMONEDA " & _
              "WHERE C.CODCOMPRA = " & codigoCompra & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtGastoCompra)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtGastoCompra

    End Function
    ''' <summary>
    ''' Markup percentages of a purchase; PORCENTAJERECARGO is aliased to PORCENTAJE, the name
    ''' Insertar and Modificar read when the table is sent back.
    ''' </summary>
    Public Function DsRecorrerPorcentajePrecio(ByVal codigoCompra As Long) As DataTable
        ser.Abrir(sqlc)
        dtPorcentajePrecio.Rows.Clear()
        sql = ""
        sql = "SELECT T.CODTIPOCLIENTE, RTRIM(T.NUMTIPOCLIENTE) AS NUMTIPOCLIENTE, " & _
              "RTRIM(T.DESTIPOCLIENTE) AS DESTIPOCLIENTE, C.PORCENTAJERECARGO AS PORCENTAJE " & _
              "FROM COMPRASPORCENPRECIO C INNER JOIN TIPOCLIENTE T " & _
              "ON C.CODTIPOCLIENTE = T.CODTIPOCLIENTE " & _
              "WHERE C.CODCOMPRA = " & codigoCompra & ""
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtPorcentajePrecio)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtPorcentajePrecio
    End Function
    ''' <summary>
    ''' Installments of a purchase; the aliases CUOTA, IMPORTE and VENCIMIENTO match the columns
    ''' Insertar and Modificar read, and the due date comes as dd/mm/yyyy.
    ''' </summary>
    Public Function DsRecorrerCuotas(ByVal compra As Long) As DataTable
        ser.Abrir(sqlc)
        dtCuotas.Rows.Clear()
        sql = ""
        sql = "SELECT F.CODCOMPRA, F.NUMEROCUOTA AS CUOTA, F.IMPORTECUOTA AS IMPORTE, " & _
                "CONVERT(VARCHAR(10), F.FECHAVCTO, 103) AS VENCIMIENTO " & _
                "FROM FACTURAPAGAR F " & _
                "WHERE F.CODCOMPRA = " & compra & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtCuotas)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCuotas
    End Function

    ''' <summary>
    ''' Name, currency, costs, VAT percentage, coefficient and stock flag of one product; errors
    ''' leave the table empty.
    ''' </summary>
    Public Function ProductoDatos(ByVal codigoProducto As Long) As DataTable
        ser.Abrir(sqlc)
        dtProducto.Rows.Clear()
        sql = ""
        sql = "SELECT RTRIM(DESPRODUCTO) AS DESPRODUCTO," & _
               " CODMONEDA, COSTOANTERIOR, " & _
               "ULTIMOCOSTO, ISNULL(COSTOPP, 0) AS COSTOPP, I.PORCENTAJEIVA, I.COHEFICIENTE, ACTUALIZARSTOCK FROM PRODUCTOS P " & _
               "INNER JOIN IVA I ON P.CODIVA = I.CODIVA " & _
               "WHERE CODPRODUCTO = " & codigoProducto & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtProducto)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtProducto
    End Function
    ''' <summary>
    ''' Returns a product's quantity in one branch, or 0 when no row exists or the query fails; the
    ''' reader is closed in Finally before the connection, even after an early Return.
    ''' </summary>
    Public Function ProductoSucursal(ByVal codigoProducto As Long, ByVal codigoSucursal As Long) As Decimal
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT PS.CANTIDAD FROM PRODUCTOSUCURSAL PS WHERE PS.CODPRODUCTO = " & codigoProducto & " " & _
               "AND PS.CODSUCURSAL = " & codigoSucursal & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                dr.Read()
                Return dr.Item("CANTIDAD")
            Else
                Return 0
            End If
        Catch ex As Exception
            Return 0
        Finally
            dr.Close()
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Payment methods of a purchase in CODPAGO order, the same numbering that cheque, card and
    ''' credit-note rows refer to.
    ''' </summary>
    Public Function DsRecorrerFormasPago(ByVal CodigoCompra As Long) As DataTable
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
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtFormaPago)

        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtFormaPago
    End Function
    ''' <summary>
    ''' Cheques issued for a purchase with bank, account, debit type, cheque type, beneficiary and
    ''' due date as dd/mm/yyyy. CODDEBITO is included; Insertar reads a column of that name to
    ''' choose between a new debit and adding to an existing one.
    ''' </summary>
    Public Function DsRecorrerCheque(ByVal CodigoCompra As Long) As DataTable

        ser.Abrir(sqlc)
        dtCheque.Rows.Clear()
        sql = ""

        sql = "SELECT C.CODPAGO AS CODPAGO, D.CODBANCO AS CODBANCO, RTRIM(B.NUMBANCO) AS NUMBANCO, " & _
              "RTRIM(B.DESBANCO) AS DESBANCO, RTRIM(D.NUMBOLETA) AS NUMCHEQUE, RTRIM(D.NUMCUENTA) AS NUMCUENTA, " & _
              "TD.CODTIPODEBITO AS CODTIPODEBITO, RTRIM(TD.NUMTIPODEBITO) AS NUMTIPODEBITO, RTRIM(TD.DESTIPODEBITO) AS DESTIPODEBITO, " & _
              "TC.CODTIPOCHEQUE AS CODTIPOCHEQUE, RTRIM(TC.NUMTIPOCHEQUE) AS NUMTIPOCHEQUE, RTRIM(TC.DESTIPOCHEQUE) AS DESTIPOCHEQUE, " & _
              "RTRIM(D.NOMBREBENE) AS BENEFICIARIO, CONVERT(VARCHAR(10), D.FECHAVENCIMIENTO, 103) AS VENCIMIENTO, D.CODDEBITO " & _
              "FROM COMPRASCHEQUESEMITIDOS C INNER JOIN DEBITOS D ON C.CODDEBITO = D.CODDEBITO " & _
              "INNER JOIN BANCO B ON D.CODBANCO = B.CODBANCO " & _
              "INNER JOIN TIPODEBITO TD ON D.CODTIPODEBITO = TD.CODTIPODEBITO " & _
              "INNER JOIN TIPOCHEQUE TC ON D.CODTIPOCHEQUE = TC.CODTIPOCHEQUE " & _
              "WHERE C.CODCOMPRA = " & CodigoCompra & " ORDER BY CODPAGO "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtCheque)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCheque
    End Function
    ''' <summary>
    ''' Card payments of a purchase with the card type description, in CODPAGO order.
    ''' </summary>
    Public Function DsRecorrerTarjeta(ByVal CodigoCompra As Long) As DataTable

        ser.Abrir(sqlc)
        dtTarjeta.Rows.Clear()
        sql = ""
        sql = "SELECT CT.CODPAGO AS CODPAGO, CT.CODTARJETA AS CODTARJETA, " & _
              "RTRIM(T.DESTARJETA) AS DESTARJETA, RTRIM(CT.NUMTARJETA) AS NUMTARJETA " & _
              "FROM COMPRASTARJETAS CT INNER JOIN TIPOTARJETA T ON CT.CODTARJETA = T.CODTARJETA " & _
              "WHERE CT.CODCOMPRA = " & CodigoCompra & " ORDER BY CODPAGO "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtTarjeta)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtTarjeta
    End Function
    ''' <summary>
    ''' Credit-note payments of a purchase with their note numbers, in CODPAGO order.
    ''' </summary>
    Public Function DsRecorrerNotaCredito(ByVal CodigoCompra As Long) As DataTable

        ser.Abrir(sqlc)
        dtNotaCredito.Rows.Clear()
        sql = ""
        sql = "SELECT NC.CODPAGO, NC.NUMNOTACREDITO FROM COMPRASNOTACREDITO NC " & _
              "WHERE NC.CODCOMPRA = " & CodigoCompra & " ORDER BY CODPAGO"
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtNotaCredito)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtNotaCredito
    End Function

    ''' <summary>
    ''' Per-product expense shares of a purchase with barcode and product name.
    ''' </summary>
    Public Function DsRecorrerGastoProductos(ByVal codigoCompra As Long) As DataTable
        ser.Abrir(sqlc)
        dtGastoProductos.Rows.Clear()
        sql = ""
        sql = " SELECT GP.CODGASTO AS CODGASTO, GP.CODPRODUCTO AS CODPRODUCTO, " & _
                " RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, " & _
                " GP.PORCENTAJE " & _
                " FROM COMPRASGASTOSPRODUCTOS GP " & _
                " INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = GP.CODPRODUCTO " & _
                " WHERE GP.CODCOMPRA = " & codigoCompra & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtGastoProductos)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtGastoProductos
    End Function


End Class
