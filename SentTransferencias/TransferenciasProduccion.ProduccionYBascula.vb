' Posts the cost of a received transfer into an open chicken or hen production batch, and stores
' and reads back scale tickets and weighed transfer lines. Produccion and ProduccionGallina follow
' the same path inside one transaction. They find the batch for the branch and lot, add one detail
' row per transfer line and sum quantity times average cost. That sum is converted to the batch
' currency, spread over the batch's current quantity and added to the batch and branch-product
' costs. InsertarBascula writes one ticket row with ESTADO 0 and returns its code, and
' DsRecorrerBascula reads back tickets still at ESTADO 0. Every method uses the same class-level
' sqlc connection and cmd command, and the writers also share myTrans, so calls must not overlap;
' both reading methods refill and return the same dtDetalle table.
Imports System.Data.SqlClient


Partial Public Class TransferenciasProduccion
    ''' <summary>
    ''' Returns True after commit and False after any error, which is shown in a message box and
    ''' rolled back. Nothing is written unless actualizarProduccionBalanceado is True.
    ''' </summary>
    Public Function Produccion(ByVal codTransferencias As Long, _
                              ByVal codMoneda As Long, _
                              ByVal codUsuario As Long, _
                              ByVal codEmpresa As Long, _
                              ByVal codSucursal As Integer, _
                              ByVal CodLote As String, _
                              ByVal fecha As String, _
                              ByVal cotizacion1 As String, _
                              ByVal cotizacion2 As String, _
                              ByVal detalles As DataTable, _
                              ByVal actualizarProduccionBalanceado As Boolean, _
                              ByVal actualizarProduccionProducto As Boolean, _
                              ByVal CODPOLLITO As Long) As Boolean   'Recibe el detalle de la transferencia

        Dim CODPRODUCCION As Long
        Dim LINEANUMERO As Integer
        Dim CODCOMPRARELACION As Long
        Dim codMonedaProduccion As Long
        Dim COSTOMEDIO As Decimal      'Mantiene el costo del pollito
        Dim COSTOTOTAL As Decimal       'Mantiene el costo de la transferencia que se esta recibiendo
        Dim COSTOCOMPRA As Decimal      'Mantiene el costo de la compra
        Dim COSTOCOMPRACONVERSION As Decimal       'Mantiene las conversiones
        Dim COTIZACIONPRODUCCION As Decimal      'Mantiene mos las cotizaciones para la produccion
        Dim SOLOCOSTO As Decimal      'Mantiene solo el costo del detalle2producido
        Dim CANTIDADACTUAL As Decimal        'Mantiene la cantidad actual del detalle2
        Dim sCANTIDADACTUAL As String        'Mantiene la cantidad actual del detalle2 para la actualizacion del detalle2
        Dim COSTODETALLE As Decimal  'Mantiene el costo4 que lleva el detalle2=
        Dim sCOSTODETALLE As String  'Mantiene el costo del detalle2 para la actualizacion del detalle2
        Dim COSTOACTUAL As Decimal   'Mantiene el costo + del detalle2
        Dim CANTIDAD As Decimal
        Dim sCANTIDAD As String        'Mantiene la cantidad para el detalle2
        Dim COSTOTRANSFERENCIA As Decimal    'Mantiene el costo actualizado
        Dim sCOSTOTRANSFERENCIA As String    'Mantiene la cantidad para la actualizacion del detalle2 en COSTOACTUAL
        Dim sCOSTO As String
        Dim COSTO As Decimal

        ' Opens the shared connection that the transaction and every command below run on; the
        ' Finally block closes it whether the method commits, rolls back or leaves early.
        ser.Abrir(sqlc)

        ' The transaction name is passed again to Rollback in the Catch block, so every insert and
        ' update below is undone together if any step fails.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "Produccion")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            If actualizarProduccionBalanceado = True Then
                Dim i As Integer

                ' The literal text "NULL" selects the batch with no lot through the IS NULL
                ' filter. Any other value must parse as a Long: Nothing or non-numeric text makes
                ' Long.Parse throw, which rolls back and returns False.
                If CodLote <> "NULL" Then
                    ' Only a batch row whose FECHAFIN is NULL is looked up for this lot and
                    ' branch.
                    CODPRODUCCION = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONPOLLO", "FECHAFIN IS NULL AND CODSUCLOTE = " & Long.Parse(CodLote).ToString() & " AND CODSUCURSAL", codSucursal, codEmpresa)
                Else
                    CODPRODUCCION = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONPOLLO", "FECHAFIN IS NULL AND CODSUCLOTE IS NULL AND CODSUCURSAL", codSucursal, codEmpresa)
                End If

                '------------------------------------------------ detalle2 detalle
                LINEANUMERO = funcion.Validar_Tabla("LINEANUMERO + 1", "PRODUCCIONPOLLODETALLE", "CODPRODUCCION = " & CODPRODUCCION & " ---", CODPRODUCCION, codEmpresa)

                '' ' Tomamos la moneda de la producion
                codMonedaProduccion = funcion.Validar_Tabla("CODMONEDA", "PRODUCCIONPOLLO", "CODPRODUCCION", CODPRODUCCION, codEmpresa)

                '----- Tomamos el COSTO DEL pollito mas el costo del detalle2
                CANTIDADACTUAL = funcion.Descripcion_Tabla("''), (CANTIDADACTUAL", "PRODUCCIONPOLLO", "CODPRODUCCION", CODPRODUCCION, codEmpresa)

                ' -------------------------------------------  Tomamos las unidades de Produccion de la coMoneda1
                For i = 0 To detalles.Rows.Count - 1
                    '============================================ Actualizamos el detalle2 de produccdion

                    CANTIDAD = CDec(detalles.Rows(i)("Cantidad"))
                    ' Rounds to 5 decimals, then turns the culture-formatted text into a SQL
                    ' literal by dropping dots and turning the decimal comma into a dot, e.g.
                    ' 12,345678 rounds to 12,34568 and becomes 12.34568. This relies on the
                    ' current culture writing a comma as decimal separator.
                    sCANTIDAD = Math.Round(CANTIDAD, 5).ToString
                    sCANTIDAD = sCANTIDAD.Replace(".", "")
                    sCANTIDAD = sCANTIDAD.Replace(",", ".")

                    ' Same conversion for the line's average cost, which fills the COSTO column.
                    COSTODETALLE = CDec(detalles.Rows(i)("CostoPromedio"))
                    sCOSTODETALLE = Math.Round(COSTODETALLE, 5).ToString
                    sCOSTODETALLE = sCOSTODETALLE.Replace(".", "")
                    sCOSTODETALLE = sCOSTODETALLE.Replace(",", ".")

                    ' CANTIDADACTUAL does not change inside the loop, so this yields the same text
                    ' on every pass.
                    sCANTIDADACTUAL = Math.Round(CDec(CANTIDADACTUAL), 5).ToString
                    sCANTIDADACTUAL = sCANTIDADACTUAL.Replace(".", "")
                    sCANTIDADACTUAL = sCANTIDADACTUAL.Replace(",", ".")

                    '-----------------------PARA ACTUALIZAR EL MONTO DE LA PRODUCCION--------------------
                    sql = ""
                    ' Quantity, cost, currency, product and CANTIDADFECHA are spliced in as text,
                    ' while the date and both rates travel as parameters. CODCOMPRA and CODAJUSTE
                    ' are NULL, so of the three source columns only CODTRANSFERENCIA is filled.
                    sql = " INSERT INTO PRODUCCIONPOLLODETALLE(CODPRODUCCION, LINEANUMERO, CODCOMPRA, " & _
                    "       CODTRANSFERENCIA, CODAJUSTE, " & vbCrLf & _
                    "       FECHA, CANTIDAD, COSTO, CODMONEDA, COTIZACION1, COTIZACION2, CODPRODUCTO, CANTIDADFECHA) " & vbCrLf & _
                    "       VALUES(" & CODPRODUCCION & ", " & LINEANUMERO & ", NULL, " & codTransferencias & ", NULL, " & vbCrLf & _
                    "       @FECHA, " & sCANTIDAD & ", " & sCOSTODETALLE & ", " & vbCrLf & _
                    "       " & codMoneda & ", @COTIZACION1, @COTIZACION2, " & _
                    "       " & detalles.Rows(i)("CodProducto") & ", " & sCANTIDADACTUAL & ") " & vbCrLf
                    cmd.CommandText = sql
                    cmd.Parameters.Clear()
                    ' A Nothing date becomes an empty string; ValorCotizacion turns a Nothing or
                    ' "NULL" rate into a database NULL.
                    cmd.Parameters.AddWithValue("@FECHA", If(fecha, ""))
                    cmd.Parameters.AddWithValue("@COTIZACION1", ValorCotizacion(cotizacion1))
                    cmd.Parameters.AddWithValue("@COTIZACION2", ValorCotizacion(cotizacion2))
                    ' Runs inside myTrans, so a failure on a later row also undoes the rows
                    ' already inserted.
                    cmd.ExecuteNonQuery()
                    cmd.Parameters.Clear()

                    ' COSTOTOTAL starts at zero and sums quantity × average cost in the transfer
                    ' currency, e.g. rows 10 × 2 and 5 × 4 give 40.
                    COSTOTOTAL = COSTOTOTAL + (CANTIDAD * COSTODETALLE)
                    If i < detalles.Rows.Count Then

                        ' Each inserted row moves the line number on by one, so the rows of one
                        ' call get consecutive numbers.
                        LINEANUMERO = LINEANUMERO + 1

                    End If
                Next

                'Tomamos la cotizacion de la moneda
                If codMoneda <> codMonedaProduccion Then
                    ' The batch rate is read through funcion.Descripcion_Tabla only when the
                    ' currencies differ; with equal currencies the total stays unconverted.
                    COTIZACIONPRODUCCION = funcion.Descripcion_Tabla("''), (COTIZACION1", "PRODUCCIONPOLLO", "CODPRODUCCION", CODPRODUCCION, codEmpresa)
                    ' Converts the accumulated cost from the transfer's currency into the batch's
                    ' as total × transfer rate ÷ batch COTIZACION1, e.g. 500 × 7000 ÷ 1 = 3500000.
                    ' The rate string is read as the invariant literal it is. A "NULL" rate or a
                    ' zero batch rate throws, which rolls everything back and returns False.
                    COSTOTOTAL = CDec(COSTOTOTAL) * Decimal.Parse(cotizacion1, Globalization.CultureInfo.InvariantCulture) / CDec(COTIZACIONPRODUCCION)

                End If

                ' Turns the total into a per-unit increment over the batch's current quantity,
                ' e.g. 40 ÷ 20 = 2. With a quantity of zero or less, the whole total is added
                ' instead.
                If CANTIDADACTUAL > 0 Then
                    COSTOTOTAL = COSTOTOTAL / CANTIDADACTUAL
                End If

                Dim sCOSTIOTOTAL As String
                ' Same comma-to-dot conversion as the detail values, so the increment can be
                ' spliced into the UPDATE text.
                sCOSTIOTOTAL = Math.Round(CDec(COSTOTOTAL), 5).ToString
                sCOSTIOTOTAL = sCOSTIOTOTAL.Replace(".", "")
                sCOSTIOTOTAL = sCOSTIOTOTAL.Replace(",", ".")
                If CodLote <> "NULL" Then
                    '-----------------------PARA ACTUALIZAR EL MONTO DE LA PRODUCCION--------------------
                    sql = ""
                    ' Adds the increment to the batch cost. With a lot, the CODPOLLITO
                    ' branch-product row for that lot also gets it, but only when the current
                    ' quantity was positive. Both statements run as one batch in a single
                    ' ExecuteNonQuery.
                    sql = " UPDATE PRODUCCIONPOLLO SET COSTOACTUAL = COSTOACTUAL + " & sCOSTIOTOTAL & " WHERE CODPRODUCCION = " & CODPRODUCCION
                    If CANTIDADACTUAL > 0 Then
                        sql = sql + "  UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE + " & sCOSTIOTOTAL & " WHERE CODPRODUCTO = " & CODPOLLITO & " AND CODSUCURSAL = " & codSucursal & " AND CODSUCLOTE = @CODLOTE"
                    End If
                Else
                    '-----------------------PARA ACTUALIZAR EL MONTO DE LA PRODUCCION--------------------
                    sql = ""
                    ' Without a lot, both updates run unconditionally; the product row matched is
                    ' the one whose CODSUCLOTE is NULL.
                    sql = " UPDATE PRODUCCIONPOLLO SET COSTOACTUAL = COSTOACTUAL + " & sCOSTIOTOTAL & " WHERE CODPRODUCCION = " & CODPRODUCCION & vbCrLf & _
                          "  UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE + " & sCOSTIOTOTAL & " WHERE CODPRODUCTO = " & CODPOLLITO & " AND CODSUCLOTE IS NULL AND CODSUCURSAL = " & codSucursal
                End If
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                ' @CODLOTE is supplied in both branches, but only the lot branch's text references
                ' it. It carries CodLote as the original string.
                cmd.Parameters.AddWithValue("@CODLOTE", If(CodLote, ""))
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()
            End If
            ' Also reached when actualizarProduccionBalanceado is False, which commits an empty
            ' transaction and returns True.
            myTrans.Commit()
            Produccion = True
        Catch ex As Exception
            MsgBox(ex.ToString)
            ' If the rollback itself fails with a SqlException while the transaction still has a
            ' connection, the method leaves with False at once; otherwise it falls through to the
            ' False below. Finally still closes the connection on Exit Function.
            Try
                myTrans.Rollback("Produccion")
            Catch ex2 As SqlException
                MsgBox(ex2.ToString)
                If Not myTrans.Connection Is Nothing Then
                    Produccion = False
                    Exit Function
                End If
            End Try
            Produccion = False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function
    ''' <summary>
    ''' Same flow as Produccion over PRODUCCIONGALLINA and PRODUCCIONGALLINADETALLE, except that the
    ''' branch-product cost increment goes to the CODPOLLO product instead of CODPOLLITO.
    ''' </summary>
    Public Function ProduccionGallina(ByVal codTransferencias As Long, _
                              ByVal codMoneda As Long, _
                              ByVal codUsuario As Long, _
                              ByVal codEmpresa As Long, _
                              ByVal codSucursal As Integer, _
                              ByVal CodLote As String, _
                              ByVal fecha As String, _
                              ByVal cotizacion1 As String, _
                              ByVal cotizacion2 As String, _
                              ByVal detalles As DataTable, _
                              ByVal actualizarProduccionBalanceado As Boolean, _
                              ByVal actualizarProduccionProducto As Boolean, _
                              ByVal CODPOLLITO As Long, _
                              ByVal CODPOLLO As Long) As Boolean   'Recibe el detalle de la transferencia

        Dim CODPRODUCCION As Long
        Dim LINEANUMERO As Integer
        Dim codMonedaProduccion As Long
        Dim COSTOTOTAL As Decimal       'Mantiene el costo de la transferencia que se esta recibiendo
        Dim COTIZACIONPRODUCCION As Decimal      'Mantiene las cotizaciones para la produccion
        Dim CANTIDADACTUAL As Decimal        'Mantiene la cantidad actual de la produccion
        Dim sCANTIDADACTUAL As String
        Dim COSTODETALLE As Decimal
        Dim sCOSTODETALLE As String
        Dim CANTIDAD As Decimal
        Dim sCANTIDAD As String

        ser.Abrir(sqlc)

        ' The Catch block rolls back under this same transaction name.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ProduccionGallina")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            If actualizarProduccionBalanceado = True Then
                Dim i As Integer

                ' As in Produccion, "NULL" selects the batch with no lot. Any other value must
                ' parse as a Long, or the whole call rolls back and returns False.
                If CodLote <> "NULL" Then
                    CODPRODUCCION = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONGALLINA", "FECHAFIN IS NULL AND CODSUCLOTE = " & Long.Parse(CodLote).ToString() & " AND CODSUCURSAL", codSucursal, codEmpresa)
                Else
                    CODPRODUCCION = funcion.Validar_Tabla("CODPRODUCCION", "PRODUCCIONGALLINA", "FECHAFIN IS NULL AND CODSUCLOTE IS NULL AND CODSUCURSAL", codSucursal, codEmpresa)
                End If

                ' The starting line number comes from funcion.Validar_Tabla for this batch and is
                ' then raised by one per inserted row.
                LINEANUMERO = funcion.Validar_Tabla("LINEANUMERO + 1", "PRODUCCIONGALLINADETALLE", "CODPRODUCCION = " & CODPRODUCCION & " ---", CODPRODUCCION, codEmpresa)

                ' Tomamos la moneda de la produccion
                codMonedaProduccion = funcion.Validar_Tabla("CODMONEDA", "PRODUCCIONGALLINA", "CODPRODUCCION", CODPRODUCCION, codEmpresa)

                ' Read once; it is written into CANTIDADFECHA of each row and used as the divisor
                ' after the loop.
                CANTIDADACTUAL = funcion.Descripcion_Tabla("''), (CANTIDADACTUAL", "PRODUCCIONGALLINA", "CODPRODUCCION", CODPRODUCCION, codEmpresa)

                For i = 0 To detalles.Rows.Count - 1

                    CANTIDAD = CDec(detalles.Rows(i)("Cantidad"))
                    ' Culture comma-to-dot conversion, e.g. 3,5 becomes 3.5 in the INSERT text;
                    ' the cost and current quantity below get the same treatment.
                    sCANTIDAD = Math.Round(CANTIDAD, 5).ToString
                    sCANTIDAD = sCANTIDAD.Replace(".", "")
                    sCANTIDAD = sCANTIDAD.Replace(",", ".")

                    COSTODETALLE = CDec(detalles.Rows(i)("CostoPromedio"))
                    sCOSTODETALLE = Math.Round(COSTODETALLE, 5).ToString
                    sCOSTODETALLE = sCOSTODETALLE.Replace(".", "")
                    sCOSTODETALLE = sCOSTODETALLE.Replace(",", ".")

                    sCANTIDADACTUAL = Math.Round(CANTIDADACTUAL, 5).ToString
                    sCANTIDADACTUAL = sCANTIDADACTUAL.Replace(".", "")
                    sCANTIDADACTUAL = sCANTIDADACTUAL.Replace(",", ".")

                    sql = ""
                    sql = " INSERT INTO PRODUCCIONGALLINADETALLE(CODPRODUCCION, LINEANUMERO, CODCOMPRA, " & _
                    "       CODTRANSFERENCIA, CODAJUSTE, " & vbCrLf & _
                    "       FECHA, CANTIDAD, COSTO, CODMONEDA, COTIZACION1, COTIZACION2, CODPRODUCTO, CANTIDADFECHA) " & vbCrLf & _
                    "       VALUES(" & CODPRODUCCION & ", " & LINEANUMERO & ", NULL, " & codTransferencias & ", NULL, " & vbCrLf & _
                    "       @FECHA, " & sCANTIDAD & ", " & sCOSTODETALLE & ", " & vbCrLf & _
                    "       " & codMoneda & ", @COTIZACION1, @COTIZACION2, " & _
                    "       " & detalles.Rows(i)("CodProducto") & ", " & sCANTIDADACTUAL & ") " & vbCrLf
                    cmd.CommandText = sql
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@FECHA", If(fecha, ""))
                    cmd.Parameters.AddWithValue("@COTIZACION1", ValorCotizacion(cotizacion1))
                    cmd.Parameters.AddWithValue("@COTIZACION2", ValorCotizacion(cotizacion2))
                    cmd.ExecuteNonQuery()
                    cmd.Parameters.Clear()

                    ' Running total in the transfer currency, e.g. 100 × 1.5 + 50 × 2 = 250.
                    COSTOTOTAL = COSTOTOTAL + (CANTIDAD * COSTODETALLE)
                    If i < detalles.Rows.Count Then

                        LINEANUMERO = LINEANUMERO + 1

                    End If
                Next

                'Tomamos la cotizacion de la moneda
                If codMoneda <> codMonedaProduccion Then
                    COTIZACIONPRODUCCION = funcion.Descripcion_Tabla("''), (COTIZACION1", "PRODUCCIONGALLINA", "CODPRODUCCION", CODPRODUCCION, codEmpresa)
                    ' Converted as total × transfer COTIZACION1 ÷ batch rate, e.g. 250 × 7000 ÷
                    ' 7000 = 250 when both rates match. A "NULL" rate text or a zero batch rate
                    ' throws, and the call returns False.
                    COSTOTOTAL = COSTOTOTAL * Decimal.Parse(cotizacion1, Globalization.CultureInfo.InvariantCulture) / COTIZACIONPRODUCCION

                End If

                ' Spread over the batch's current quantity when that is positive, e.g. 250 ÷ 125 =
                ' 2 added per unit; otherwise the whole total is added.
                If CANTIDADACTUAL > 0 Then
                    COSTOTOTAL = COSTOTOTAL / CANTIDADACTUAL
                End If

                Dim sCOSTIOTOTAL As String
                sCOSTIOTOTAL = Math.Round(COSTOTOTAL, 5).ToString
                sCOSTIOTOTAL = sCOSTIOTOTAL.Replace(".", "")
                sCOSTIOTOTAL = sCOSTIOTOTAL.Replace(",", ".")
                If CodLote <> "NULL" Then
                    sql = ""
                    ' The batch cost grows in every case; the lot's CODPOLLO branch row grows only
                    ' when the current quantity was positive.
                    sql = " UPDATE PRODUCCIONGALLINA SET COSTOACTUAL = COSTOACTUAL + " & sCOSTIOTOTAL & " WHERE CODPRODUCCION = " & CODPRODUCCION
                    If CANTIDADACTUAL > 0 Then
                        sql = sql + "  UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE + " & sCOSTIOTOTAL & " WHERE CODPRODUCTO = " & CODPOLLO & " AND CODSUCURSAL = " & codSucursal & " AND CODSUCLOTE = @CODLOTE"
                    End If
                Else
                    sql = ""
                    ' Without a lot, the CODPOLLO row with a NULL CODSUCLOTE is updated in the
                    ' same batch, whatever the current quantity.
                    sql = " UPDATE PRODUCCIONGALLINA SET COSTOACTUAL = COSTOACTUAL + " & sCOSTIOTOTAL & " WHERE CODPRODUCCION = " & CODPRODUCCION & vbCrLf & _
                          "  UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = COSTOPPALCIERRE + " & sCOSTIOTOTAL & " WHERE CODPRODUCTO = " & CODPOLLO & " AND CODSUCLOTE IS NULL AND CODSUCURSAL = " & codSucursal
                End If
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                ' @CODLOTE is supplied in both branches; only the lot branch's text uses it.
                cmd.Parameters.AddWithValue("@CODLOTE", If(CodLote, ""))
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()
            End If
            myTrans.Commit()
            ProduccionGallina = True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("ProduccionGallina")
            Catch ex2 As SqlException
                MsgBox(ex2.ToString)
                If Not myTrans.Connection Is Nothing Then
                    ProduccionGallina = False
                    Exit Function
                End If
            End Try
            ProduccionGallina = False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function
    ''' <summary>
    ''' Maps Nothing or the text "NULL", trimmed and in any letter case, to DBNull so the rate
    ''' column gets a database NULL. Any other text, surrounding blanks included, is passed on
    ''' unchanged as a string parameter.
    ''' </summary>
    Private Shared Function ValorCotizacion(ByVal valor As String) As Object
        If valor Is Nothing OrElse String.Equals(valor.Trim(), "NULL", StringComparison.OrdinalIgnoreCase) Then
            Return DBNull.Value
        End If
        Return valor
    End Function
    'PARA LOS CAMPOS DE BALANZA
    Function InsertarBascula(ByVal NUMBASCULA As String, ByVal NUMTICKETBAL As String, ByVal FECHA As String, ByVal EMPORINGEN As String _
                             , ByVal EMPDESTINO As String _
                             , ByVal NUMREMISION As String _
                             , ByVal CHOFER As String _
                             , ByVal CICHOFER As String _
                             , ByVal CHAPA As String _
                             , ByVal NUMPRODUCTO As String _
                             , ByVal PESONETO As String _
                             , ByVal PRECINTAN1 As String _
                             , ByVal PRECINTAN2 As String _
                             , ByVal PRECINTAN3 As String _
                             , ByVal PRECINTAN4 As String _
                             , ByVal PRECINTAN5 As String _
                             , ByVal PRECINTAN6 As String _
                             , ByVal PRECINTAN7 As String _
                             , ByVal UsuCodigo As String, _
                             ByVal EmpCodigo As String) As Long

        ' Stays 0 on any failure, and 0 is what callers receive as the failure result.
        Dim CODTICKETBAL As Long = 0

        Try
            ' Opening the connection and starting the transaction sit inside the outer Try, so a
            ' failure there returns 0 without a message.
            ser.Abrir(sqlc)

            myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "insertarBascula")
            cmd.Connection = sqlc
            cmd.Transaction = myTrans

            Try
                sql = ""
                ' Reuses the code of an existing row with the same ticket, date and scale;
                ' otherwise it takes the table's highest code plus one, e.g. 42 when the highest
                ' is 41. It then inserts the ticket with ESTADO 0 and server time in FECGRA, and
                ' selects the code as CODIGO. A repeated ticket thus adds a second row under the
                ' same code.
                sql = " DECLARE @CODTICKETBAL AS NUMERIC(9) " + _
                      "  SET @CODTICKETBAL = ISNULL((SELECT ISNULL(MAX(CODTICKETBAL),0) FROM TRANSFERENCIABALANCEADO " + _
                      " WHERE NUMTICKETBAL = @NUMTICKETBAL AND FECHA =  @FECHA AND NUMBASCULA =  @NUMBASCULA), 0) " + _
                      "  IF  @CODTICKETBAL = 0 " & _
                      "	BEGIN " & _
                      " SET @CODTICKETBAL = (SELECT ISNULL(MAX(CODTICKETBAL), 0) + 1 FROM TRANSFERENCIABALANCEADO) " & _
                      "	END " & _
                      " INSERT INTO TRANSFERENCIABALANCEADO (CODTICKETBAL, NUMBASCULA, NUMTICKETBAL, EMPRESAORIGEN, EMPRESADESTINO,   " + _
                      "NUMREMISION, CHOFER, CICHOFER, CHAPA, NUMPRODUCTO, PESONETO, PRECINTAN1, PRECINTAN2, PRECINTAN3, PRECINTAN4,    " + _
                      "PRECINTAN5, PRECINTAN6, PRECINTAN7,  FECHA, ESTADO, CODUSUARIO, CODEMPRESA, FECGRA) " + _
                      " VALUES (@CODTICKETBAL, @BASCULA, @TICKET , @ORIGEN, @DESTINO , @REMISION , " + _
                      "@CHOFER , @CICHOFER, @CHAPA, @PRODUCTO, @PESONETO,  " + _
                      "@PRECINTAN1 , @PRECINTAN2 , @PRECINTAN3 , @PRECINTAN4 , @PRECINTAN5 , @PRECINTAN6 , @PRECINTAN7 ,  " + _
                      "@FECHA, 0 , @USUARIO, @EMPRESA, GETDATE())" + _
                      " SELECT @CODTICKETBAL AS CODIGO "

                cmd.CommandText = sql
                cmd.Parameters.Clear()
                ' Ticket and scale numbers are sent twice, once for the lookup and once for the
                ' insert. Every text except FECHA, PESONETO, user and company is trimmed, so a
                ' Nothing there throws and is caught below.
                cmd.Parameters.AddWithValue("@NUMTICKETBAL", NUMTICKETBAL.Trim)
                cmd.Parameters.AddWithValue("@FECHA", If(FECHA, ""))
                cmd.Parameters.AddWithValue("@NUMBASCULA", NUMBASCULA.Trim)
                cmd.Parameters.AddWithValue("@BASCULA", NUMBASCULA.Trim)
                cmd.Parameters.AddWithValue("@TICKET", NUMTICKETBAL.Trim)
                cmd.Parameters.AddWithValue("@ORIGEN", EMPORINGEN.Trim)
                cmd.Parameters.AddWithValue("@DESTINO", EMPDESTINO.Trim)
                cmd.Parameters.AddWithValue("@REMISION", NUMREMISION.Trim)
                cmd.Parameters.AddWithValue("@CHOFER", CHOFER.Trim)
                cmd.Parameters.AddWithValue("@CICHOFER", CICHOFER.Trim)
                cmd.Parameters.AddWithValue("@CHAPA", CHAPA.Trim)
                cmd.Parameters.AddWithValue("@PRODUCTO", NUMPRODUCTO.Trim)
                cmd.Parameters.AddWithValue("@PESONETO", PESONETO)
                cmd.Parameters.AddWithValue("@PRECINTAN1", PRECINTAN1.Trim)
                cmd.Parameters.AddWithValue("@PRECINTAN2", PRECINTAN2.Trim)
                cmd.Parameters.AddWithValue("@PRECINTAN3", PRECINTAN3.Trim)
                cmd.Parameters.AddWithValue("@PRECINTAN4", PRECINTAN4.Trim)
                cmd.Parameters.AddWithValue("@PRECINTAN5", PRECINTAN5.Trim)
                cmd.Parameters.AddWithValue("@PRECINTAN6", PRECINTAN6.Trim)
                cmd.Parameters.AddWithValue("@PRECINTAN7", PRECINTAN7.Trim)
                cmd.Parameters.AddWithValue("@USUARIO", UsuCodigo)
                cmd.Parameters.AddWithValue("@EMPRESA", EmpCodigo)
                dr = cmd.ExecuteReader
                ' The batch ends with the SELECT, so the reader holds that single CODIGO row.
                If dr.HasRows Then
                    dr.Read()
                    CODTICKETBAL = CLng(dr("CODIGO"))
                    dr.Close()
                End If
                cmd.Parameters.Clear()
                ' The audit entry is written before Commit and is handed cmd, whose Transaction is
                ' myTrans.
                auditoria.InsertarTabla("VentasBalanza", NUMTICKETBAL, "Bascula: " & NUMBASCULA & " Tiket Salida:" & NUMTICKETBAL & " del: " & FECHA, 1, 0, 0, UsuCodigo, EmpCodigo, cmd)
                myTrans.Commit()

            Catch ex As Exception
                MsgBox(ex.ToString)
                ' Reset so that a failed call returns 0 even if the code was already read.
                CODTICKETBAL = 0
                Try
                    myTrans.Rollback("insertarBascula")
                Catch ex2 As SqlException
                    If Not myTrans.Connection Is Nothing Then
                        InsertarBascula = 0
                        Exit Function
                    End If
                End Try
            End Try
        Catch ex As Exception
            InsertarBascula = 0
            Exit Function
        Finally
            ' Clears parameters and closes the connection on every exit, including the Exit
            ' Function paths.
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try

        ' Returns the ticket code, or 0 when the insert block failed.
        InsertarBascula = CODTICKETBAL
    End Function
    ''' <summary>
    ''' Reloads the shared dtDetalle with the company's ESTADO 0 rows for one ticket, scale and
    ''' date. The returned object is the same instance on every call, so a table returned earlier is
    ''' refilled too.
    ''' </summary>
    Function DsRecorrerBascula(ByVal nroTicket As String, ByVal NroBascula As String, ByVal fecha As String, ByVal codempresa As Long) As DataTable
        ser.Abrir(sqlc)

        ' Cleared before the query, so on error the caller gets an empty table rather than the
        ' previous result.
        dtDetalle.Rows.Clear()

        sql = ""
        ' FECHA is formatted with SQL Server style 103 (dd/mm/yyyy), and a missing NUMREMISION
        ' becomes 0. The inner join on CODIGOBARRA = NUMPRODUCTO means a ticket whose product text
        ' matches no barcode yields no row.
        sql = " SELECT TB.CODTICKETBAL, P.CODPRODUCTO, LTRIM(RTRIM(P.CODIGOBARRA)) AS CODIGOBARRA, LTRIM(RTRIM(P.DESPRODUCTO)) AS DESPRODUCTO , " + _
               " TB.PESONETO, TB.EMPRESAORIGEN AS ORIGEN, TB.EMPRESADESTINO AS DESTINO, " + _
               " CONVERT(VARCHAR(10), FECHA, 103) AS FECHA, ISNULL(TB.NUMREMISION, 0 ) AS NUMREMISION  " + _
               " FROM TRANSFERENCIABALANCEADO TB " + _
               " INNER JOIN PRODUCTOS P ON P.CODIGOBARRA = TB.NUMPRODUCTO " + _
               " WHERE TB.FECHA = @FECHA " + _
               " AND TB.NUMBASCULA = @NUMBASCULA " + _
               " AND TB.NUMTICKETBAL = @NUMTICKETBAL " + _
               " AND TB.ESTADO = 0 AND TB.CODEMPRESA = " & codempresa
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' Nothing filter values become empty strings.
            cmd.Parameters.AddWithValue("@FECHA", If(fecha, ""))
            cmd.Parameters.AddWithValue("@NUMBASCULA", If(NroBascula, ""))
            cmd.Parameters.AddWithValue("@NUMTICKETBAL", If(nroTicket, ""))
            da = New SqlDataAdapter(cmd)
            ' Any error is swallowed; Finally still clears the parameters and closes the
            ' connection.
            da.Fill(dtDetalle)
        Catch ex As Exception

        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try


        DsRecorrerBascula = dtDetalle
    End Function
    ''' <summary>
    ''' Reloads the shared dtDetalle with one row per product and container of transfer codigo.
    ''' Quantities are summed per group, and each text column takes its highest value in the group.
    ''' </summary>
    Function DsRecorrerDetalle2(ByVal codigo As Long) As DataTable

        dtDetalle.Rows.Clear()
        ser.Abrir(sqlc)
        cmd.Connection = sqlc


        sql = ""
        ' Because TE.CONTROLARPESO = 1 sits in WHERE, only lines that have a TRANSFERENCIAENVASE
        ' row with that flag set are returned.
        sql = " SELECT  ISNULL(MAX(T.NUMTRANSFERENCIA),'') AS NUMERO, ISNULL(MAX(S.DESSUCURSAL),'') AS SUCORIGEN, TD.CODPRODUCTO AS CODIGO, " + _
              " ISNULL(SUM( TD.CANTIDADTRANFERENCIA),0) AS CANTIDAD, " + _
              " ISNULL(SUM( TD.CANTIDADENVASE),0) CANTIDADENVASE, " + _
              " ISNULL(MAX(TE.LOTE),'') LOTE, " + _
              " ISNULL(RTRIM(MAX(P.DESPRODUCTO)),'') AS DESCRIPCION, " + _
              " ISNULL(MAX( E.DESENVASE),'') AS DESENVASE, " + _
              " ISNULL( SUM(TE.CANTIDAD),0) AS CANTENVASE " + _
              " FROM TRANFERENCIA T " + _
              " INNER JOIN SUCURSAL S ON S.CODSUCURSAL = T.CODSUCURSAL " + _
              " INNER JOIN TRANSFERENCIASDETALLE TD on T.CODTRANSFERENCIA = TD.CODTRANSFERENCIA " + _
              " INNER JOIN PRODUCTOS P ON TD.CODPRODUCTO = P.CODPRODUCTO " + _
              " LEFT OUTER JOIN TRANSFERENCIAENVASE TE ON TE.CODTRANSFERENCIA = TD.CODTRANSFERENCIA " + _
              " AND TD.CODPRODUCTO = TE.CODPRODUCTO AND TD.LINEANUMERO = TE.LINEANUMERO " + _
              " LEFT OUTER JOIN ENVASE E ON E.CODENVASE = TE.CODENVASE " + _
              " WHERE  TE.CONTROLARPESO = 1 " + _
              " AND T.CODTRANSFERENCIA  = " & codigo & " " + _
              " GROUP BY TD.CODPRODUCTO , TE.CODENVASE " + _
              " ORDER BY MAX(P.DESPRODUCTO), MAX(E.DESENVASE) "

        Try
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            ' Errors are swallowed, leaving dtDetalle empty from the earlier Clear; the connection
            ' is closed in Finally.
            da.Fill(dtDetalle)
        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc)
        End Try

        DsRecorrerDetalle2 = dtDetalle
    End Function
End Class
