' Saves, edits, deletes and reads purchase records in a SQL Server database through ADO.NET, using
' connections obtained from ser.Abrir and released with ser.Cerrar. insertar and Modificar take
' the header values as arguments and the lines, installments, purchase-order links, extra expenses
' and per-client-type percentages as DataTables, then write them all inside one named transaction,
' also updating PRODUCTOS costs and upserting sale prices in PRECIO. Eliminar removes the same
' child rows and the header in one transaction. The remaining methods run lookups:
' DsRecorrerCodigo, DsRecorrerDescripcion and Productos_Datos fill DataSets and close their
' connection, while the methods whose names start with dr hand back an open SqlDataReader. Numeric
' text from the DataTables is normalised by removing '.' and turning ',' into '.', and every
' method shares the class-level connection, command, reader and SQL fields.
Imports System.Data.SqlClient
Imports Funcion.Funcion
Imports Funcion.Cadenas
Imports BD.ABD
Imports System.Globalization

Public Class ComprasImportacion
    ''' <summary>
    ''' Shared by every method: each call overwrites sql, cmd, dr, da and cnn, so after a
    ''' reader-returning method these fields point at the reader and connection it handed out, and
    ''' any later call on the same instance replaces them.
    ''' </summary>
    Dim sql As String
    Dim cmd As SqlCommand
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    Dim cnn As SqlConnection
    ''' <summary>
    ''' insertar and the reader-returning methods assign a new instance here, while Eliminar,
    ''' Modificar, DsRecorrerCodigo, DsRecorrerDescripcion and Productos_Datos reuse whatever
    ''' instance is current; every connection in this class comes from its Abrir.
    ''' </summary>
    Dim ser As New BD.ABD
    ''' <summary>
    ''' Supplies the starting key values through MaximoMas1 in insertar and Modificar.
    ''' </summary>
    Dim max As New Funcion.Funcion
    Dim sentFuncion As New Funcion.Funcion
    Dim sentFuncion2 As New Funcion.Cadenas
    Dim codA As Long
    Dim ds As DataSet
    Dim myTrans As SqlTransaction
    Dim strFecha As String
    ''' <summary>
    ''' Used only to parse the current time in insertar and Modificar before it becomes the FECGRA
    ''' text.
    ''' </summary>
    Dim formato As New CultureInfo("es-PY", True)
    Dim fecha As Date
    ''' <summary>
    ''' Holds the parsed current time; strFecha receives its text form, which is concatenated
    ''' between single quotes into the FECGRA values.
    ''' </summary>
    Dim b As DateTime


    ''' <summary>
    ''' Per-row working values: each holds one cell read as text after the dot/comma swap, so
    ''' "1.250,75" becomes "1250.75" before being sent as a parameter. They are overwritten for
    ''' every row and keep the last row's value after the loops end.
    ''' </summary>
    Dim porcentaje As String
    Dim cantidad As String
    Dim costo As String
    Dim poriva As String
    Dim ultimocosto As String
    Dim costoBruto As String
    Dim costo_promedio As String
    Dim costoprorrateado As String
    Dim preciomayTxt As String
    Dim preciominTxt As String


    ''' <summary>
    ''' Writes a whole purchase in one transaction: header, lines with product cost shift,
    ''' installments, one payment order, purchase-order links, expenses, percentages and finally
    ''' PRECIO upserts. Returns the new CODCOMPRA on commit, or 0 after a failure and rollback.
    ''' </summary>
    Public Function insertar(ByVal codigo_moneda As Long, _
                             ByVal codigo_usuario As Long, _
                             ByVal codigo_empresa As Long, _
                             ByVal codigo_sucursal As Integer, _
                             ByVal codigo_proveedor As Long, _
                             ByVal codigo_comprobante As Long, _
                             ByVal numero_compra As String, _
                             ByVal fecha_compra As String, _
                             ByVal cotizacion1 As String, _
                             ByVal cotizacion2 As String, _
                             ByVal total_exenta As String, _
                             ByVal total_gravada As String, _
                             ByVal total_iva As String, _
                             ByVal total_compra As String, _
                             ByVal total_descuento As String, _
                             ByVal baseImponible As String, _
                             ByVal numresponsable As String, _
                             ByVal detalles As DataTable, _
                             ByVal detpaganza As DataTable, _
                             ByVal codigo_ip As String, _
                             ByVal codigo_tipogastodet As Long, _
                             ByVal codigo_centrocosto As Long, _
                             ByVal modalidadPago As Integer, _
                             ByVal detOrdenCompra As DataTable, _
                             ByVal detGastoCompra As DataTable, _
                             ByVal detPorcentajePrecio As DataTable, _
                             ByVal canDecimales As Integer, _
                             ByVal total_Prorrateo As String, _
                             ByVal afectatotalProrrateo As Boolean) As Long

        ' One command carries every statement of the purchase; its Transaction is set once, and
        ' only CommandText and Parameters change before each execution.
        Dim cmdfac As New SqlCommand
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        Dim cod_fact, cod_compra, cod_detordencompra As Long
        ' The new CODCOMPRA comes from MaximoMas1 on the open connection before the transaction
        ' starts; a result of 0 is turned into 1 so the first purchase gets key 1. This same value
        ' links every child row written below.
        cod_fact = max.MaximoMas1("CODCOMPRA", "COMPRAS", cnn)
        If cod_fact = 0 Then
            cod_fact = 1
        End If

        ' Starting key for COMPRASORDENCOMPRA rows; it grows by one after each link inserted, so
        ' three purchase orders starting at 40 get keys 40, 41 and 42.
        cod_detordencompra = max.MaximoMas1("CODDETORDEN", "COMPRASORDENCOMPRA", cnn)
        If cod_detordencompra = 0 Then
            cod_detordencompra = 1
        End If

        ' Now is converted to text, parsed back with the es-PY culture and stored in b; strFecha
        ' is b turned into text again and becomes the FECGRA of the header, lines and
        ' installments, while ORDENPAGO, COMPRASPORCENPRECIO and PRECIO use GETDATE() instead.
        b = DateTime.Parse(Now(), formato)
        strFecha = b
        Dim trans As System.Data.SqlClient.SqlTransaction
        ' The transaction is named ComprobanteCompras; the Catch below rolls back by that same
        ' name, undoing every statement attached to cmdfac.
        trans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ComprobanteCompras")
        cmdfac.Connection = cnn
        cmdfac.Transaction = trans
        Dim prorrateo As Integer
        ' The Boolean is turned into 1 or 0 because it is concatenated into the SQL text rather
        ' than passed as a parameter.
        If (afectatotalProrrateo) Then
            prorrateo = 1
        Else
            prorrateo = 0
        End If
        ' From here every statement runs inside trans; the two key lookups above ran before it
        ' began.
        Try
            sql = ""
            ' Header row: codes are concatenated as numbers, while text and amounts go as
            ' parameters; RES_CODEMPRESA receives codigo_empresa again, the value
            ' DsRecorrerDescripcion joins with RESPONSABLE.CODEMPRESA. Header amounts are sent as
            ' the strings received, without the dot/comma swap applied to DataTable cells.
            sql = "INSERT INTO COMPRAS(CODCOMPRA, CODMONEDA, CODUSUARIO, CODEMPRESA, " & _
                                      "CODSUCURSAL, CODPROVEEDOR, CODCOMPROBANTE, NUMCOMPRA, " & _
                                      "FECHACOMPRA, NUMRESPONSABLE, RES_CODEMPRESA, COTIZACION1, " & _
                                      "COTIZACION2, TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALCOMPRA," & _
                                      "TOTALDESCUENTO, BASEIMPONIBLE, FECGRA, CODTIPOGASTODET, CODCENTRO, MODALIDADPAGO, TOTALPRORRATEO, afectatotalProrrateo) " & _
                                      " VALUES (" & cod_fact & ", " & codigo_moneda & ", " & _
                                                codigo_usuario & ", " & codigo_empresa & ", " & _
                                                codigo_sucursal & ", " & codigo_proveedor & ", " & _
                                                codigo_comprobante & ", @NUMCOMPRA, @FECHACOMPRA, @NUMRESPONSABLE, " & _
                                                codigo_empresa & ", @COTIZACION1, " & _
                                                "@COTIZACION2, @TOTALEXENTA, " & _
                                                "@TOTALGRAVADA, @TOTALIVA, " & _
                                                "@TOTALCOMPRA, @TOTALDESCUENTO, " & _
                                                "@BASEIMPONIBLE, '" & strFecha & "', " & _
                                                codigo_tipogastodet & ", " & codigo_centrocosto & ", " & _
                                                modalidadPago & ", @TOTALPRORRATEO, " & prorrateo & ") "
            cmdfac.CommandText = sql
            ' If(x, "") sends an empty string when the argument is Nothing, so none of these three
            ' parameters is given Nothing as its value.
            cmdfac.Parameters.AddWithValue("@NUMCOMPRA", If(numero_compra, ""))
            cmdfac.Parameters.AddWithValue("@FECHACOMPRA", If(fecha_compra, ""))
            cmdfac.Parameters.AddWithValue("@NUMRESPONSABLE", If(numresponsable, ""))
            cmdfac.Parameters.AddWithValue("@COTIZACION1", cotizacion1)
            cmdfac.Parameters.AddWithValue("@COTIZACION2", cotizacion2)
            cmdfac.Parameters.AddWithValue("@TOTALEXENTA", total_exenta)
            cmdfac.Parameters.AddWithValue("@TOTALGRAVADA", total_gravada)
            cmdfac.Parameters.AddWithValue("@TOTALIVA", total_iva)
            cmdfac.Parameters.AddWithValue("@TOTALCOMPRA", total_compra)
            cmdfac.Parameters.AddWithValue("@TOTALDESCUENTO", total_descuento)
            cmdfac.Parameters.AddWithValue("@BASEIMPONIBLE", baseImponible)
            cmdfac.Parameters.AddWithValue("@TOTALPRORRATEO", total_Prorrateo)
            cmdfac.ExecuteNonQuery()
            ' Clearing is needed because cmdfac is reused: without it the header parameters would
            ' travel with the next statement and the names added next would appear twice.
            cmdfac.Parameters.Clear()
            Dim i As Integer
            Dim moneda As Long
            Dim decimales As Integer
            ' One pass per purchase line: cells are read as text and normalised, the line goes
            ' into COMPRASDETALLE and the product's cost history is shifted. A cell that cannot be
            ' converted to String raises an exception that reaches the outer Catch and rolls the
            ' whole purchase back; an empty detalles writes no lines.
            For i = 0 To detalles.Rows.Count - 1
                cantidad = detalles.Rows(i).Item("cantidad")
                ' Thousand dots are removed before the decimal comma becomes a dot; in the reverse
                ' order the new decimal point would be deleted too. Example: "12,5" becomes "12.5"
                ' and "1.000" becomes "1000".
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                costo_promedio = detalles.Rows(i).Item("costopromedio")
                costo_promedio = costo_promedio.Replace(".", "")
                costo_promedio = costo_promedio.Replace(",", ".")

                costoprorrateado = detalles.Rows(i).Item("costoprorrateado")
                costoprorrateado = costoprorrateado.Replace(".", "")
                costoprorrateado = costoprorrateado.Replace(",", ".")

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

                preciomayTxt = detalles.Rows(i).Item("mayorista")
                preciomayTxt = preciomayTxt.Replace(".", "")
                preciomayTxt = preciomayTxt.Replace(",", ".")

                preciominTxt = detalles.Rows(i).Item("detalle")
                preciominTxt = preciominTxt.Replace(".", "")
                preciominTxt = preciominTxt.Replace(",", ".")

                sql = ""
                ' Line insert tied to cod_fact; PRECIOMAY and PRECIOMIN store the mayorista and
                ' detalle columns, not the sugemayo and sugedeta values used for PRECIO further
                ' down.
                sql = "INSERT INTO COMPRASDETALLE(CODPRODUCTO, CODCOMPRA, COSTOBRUTO, " & _
                                                 "COSTOPROMEDIO, costoprorrateado, CANTIDADCOMPRA, IVA, COSTOUNITARIO, FECGRA, PRECIOMAY, PRECIOMIN) " & _
                                                 " VALUES (@CODPRODUCTO, " & _
                                                              cod_fact & ", " & _
                                                              "@COSTOBRUTO, " & _
                                                              "@COSTOPROMEDIO, " & _
                                                              "@COSTOPRORRATEADO, " & _
                                                              "@CANTIDAD, " & _
                                                              "@IVA, " & _
                                                              "@COSTO, " & _
                                                              "'" & strFecha & "', @PRECIOMAY, @PRECIOMIN)"
                cmdfac.CommandText = sql
                cmdfac.Parameters.Clear()
                ' Codproducto is passed with the cell's own type, unlike the amounts, which are
                ' normalised text.
                cmdfac.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(i).Item("Codproducto"))
                cmdfac.Parameters.AddWithValue("@COSTOBRUTO", costoBruto)
                cmdfac.Parameters.AddWithValue("@COSTOPROMEDIO", costo_promedio)
                cmdfac.Parameters.AddWithValue("@COSTOPRORRATEADO", costoprorrateado)
                cmdfac.Parameters.AddWithValue("@CANTIDAD", cantidad)
                cmdfac.Parameters.AddWithValue("@IVA", poriva)
                cmdfac.Parameters.AddWithValue("@COSTO", costo)
                cmdfac.Parameters.AddWithValue("@PRECIOMAY", preciomayTxt)
                cmdfac.Parameters.AddWithValue("@PRECIOMIN", preciominTxt)
                cmdfac.ExecuteNonQuery()


                sql = ""
                ' Both assignments read the row as it was before the UPDATE, so COSTOANTERIOR
                ' takes the old ULTIMOCOSTO. A product repeated in detalles is shifted again: with
                ' stored cost 100 and lines costing 120 then 130, it ends with COSTOANTERIOR 120
                ' and ULTIMOCOSTO 130.
                sql = "UPDATE PRODUCTOS SET COSTOANTERIOR = ULTIMOCOSTO, " & _
                                           "ULTIMOCOSTO = @ULTIMOCOSTO " & _
                                           " WHERE CODPRODUCTO = @CODPRODUCTO"
                cmdfac.CommandText = sql
                cmdfac.Parameters.Clear()
                cmdfac.Parameters.AddWithValue("@ULTIMOCOSTO", ultimocosto)
                cmdfac.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(i).Item("Codproducto"))
                cmdfac.ExecuteNonQuery()
            Next

            Dim importe As String
            ' One FACTURAPAGAR row per installment, with the importe cell normalised like the line
            ' values.
            For i = 0 To detpaganza.Rows.Count - 1
                importe = detpaganza.Rows(i).Item("importe")
                importe = importe.Replace(".", "")
                importe = importe.Replace(",", ".")

                sql = ""
                ' @IMPORTE fills both IMPORTECUOTA and SALDOCUOTA, so each installment starts with
                ' its balance equal to its amount.
                sql = "INSERT INTO FACTURAPAGAR(CODCOMPRA, NUMEROCUOTA, CODUSUARIO, CODEMPRESA, " & _
                                               "FECHAVCTO, IMPORTECUOTA, SALDOCUOTA, FECGRA) " & _
                                               "VALUES (" & cod_fact & ", @CUOTA, " & _
                                                         codigo_usuario & ", " & "" & codigo_empresa & ", @FECHAVCTO, " & _
                                                         "@IMPORTE, @IMPORTE, '" & strFecha & "')"
                cmdfac.CommandText = sql
                cmdfac.Parameters.Clear()
                cmdfac.Parameters.AddWithValue("@CUOTA", detpaganza.Rows(i).Item("cuota"))
                ' The vencimiento cell is prefixed with "" so it is sent as text, while the cuota
                ' cell is passed as stored.
                cmdfac.Parameters.AddWithValue("@FECHAVCTO", "" & detpaganza.Rows(i).Item("vencimiento"))
                cmdfac.Parameters.AddWithValue("@IMPORTE", importe)
                cmdfac.ExecuteNonQuery()
            Next

            Dim Maxorden, estado As Long
            Dim concepto As String
            estado = 0

            ' NROORDEN is numbered per company: the next number is that company's highest NROORDEN
            ' plus one.
            sql = "SELECT MAX(NROORDEN) AS MAXORDEN FROM ORDENPAGO WHERE CODEMPRESA = " & codigo_empresa & ""
            cmdfac.CommandText = sql
            dr = cmdfac.ExecuteReader
            ' If reading MAXORDEN or adding one fails, the empty Catch leaves Maxorden at its
            ' default 0 and Finally turns it into 1; the reader is closed either way before cmdfac
            ' runs the next statement on this connection.
            Try
                dr.Read()
                Maxorden = dr.Item("MAXORDEN") + 1
            Catch
            Finally
                dr.Close()
                If Maxorden = 0 Then
                    Maxorden = 1
                End If

            End Try

            sql = ""
            ' One payment order per purchase for the whole total_compra, dated fecha_compra, with
            ' ESTADO 0 and CODCOMPRA pointing back so Eliminar can find it. concepto has not been
            ' assigned at this point, so @CONCEPTO goes as an empty string.
            sql = "INSERT INTO ORDENPAGO (NROORDEN, CODMONEDA, CODPROVEEDOR, CODSUCURSAL, " & _
                                         "FECORDEN, CONCEPTO,  IMPORTE, CODUSUARIO, CODEMPRESA, " & _
                                         "FECGRA, COTIZACION1, COTIZACION2, ESTADO, CODCOMPRA) " & _
                                         " VALUES (" & Maxorden & ", " & codigo_moneda & ", " & codigo_proveedor & ", " & _
                                                       "" & codigo_sucursal & ", @FECORDEN, " & _
                                                       "@CONCEPTO, @IMPORTE, " & _
                                                       "" & codigo_usuario & "," & codigo_empresa & ", " & _
                                                       "getdate ()" & ", @COTIZACION1, @COTIZACION2, " & estado & ", " & cod_fact & ")"
            cmdfac.CommandText = sql
            cmdfac.Parameters.Clear()
            cmdfac.Parameters.AddWithValue("@FECORDEN", If(fecha_compra, ""))
            cmdfac.Parameters.AddWithValue("@CONCEPTO", If(concepto, ""))
            cmdfac.Parameters.AddWithValue("@IMPORTE", total_compra)
            cmdfac.Parameters.AddWithValue("@COTIZACION1", cotizacion1)
            cmdfac.Parameters.AddWithValue("@COTIZACION2", cotizacion2)
            cmdfac.ExecuteNonQuery()

            ' Links the purchase to each selected purchase order; rows must carry CODORDENCOMPRA.
            ' An empty table writes no links and leaves cod_detordencompra unchanged.
            For i = 0 To detOrdenCompra.Rows.Count - 1
                sql = ""
                sql = "INSERT INTO COMPRASORDENCOMPRA(CODDETORDEN, CODORDENCOMPRA, CODCOMPRA) " & _
                                                     "VALUES(" & cod_detordencompra & ", @CODORDENCOMPRA, " & _
                                                                 "" & cod_fact & ")"
                cmdfac.CommandText = sql
                cmdfac.Parameters.Clear()
                cmdfac.Parameters.AddWithValue("@CODORDENCOMPRA", detOrdenCompra.Rows(i).Item("CODORDENCOMPRA"))
                cmdfac.ExecuteNonQuery()
                cod_detordencompra = cod_detordencompra + 1
            Next

            Dim cot1, cot2, importegasto As String
            ' Extra expenses of the purchase, each with its own currency and exchange rates; the
            ' rate and amount cells get the same dot/comma swap.
            For i = 0 To detGastoCompra.Rows.Count - 1
                cot1 = detGastoCompra.Rows(i).Item("COTIZACION1")
                cot1 = cot1.Replace(".", "")
                cot1 = cot1.Replace(",", ".")

                cot2 = detGastoCompra.Rows(i).Item("COTIZACION2")
                cot2 = cot2.Replace(".", "")
                cot2 = cot2.Replace(",", ".")

                importegasto = detGastoCompra.Rows(i).Item("IMPORTE")
                importegasto = importegasto.Replace(".", "")
                importegasto = importegasto.Replace(",", ".")

                sql = ""
                sql = "INSERT INTO COMPRASGASTOS(CODCOMPRA, CODTIPOGASTODET, CODMONEDA, COTIZACION1, " & _
                                                "COTIZACION2, IMPORTE) " & _
                                                "VALUES(" & cod_fact & ", @CODGASTO, " & _
                                                            "@CODMONEDA, " & _
                                                            "@COTIZACION1, @COTIZACION2, @IMPORTE)"
                cmdfac.CommandText = sql
                cmdfac.Parameters.Clear()
                ' CODGASTO and CODMONEDA are passed as stored in the cells; only the rates and
                ' amount are normalised text.
                cmdfac.Parameters.AddWithValue("@CODGASTO", detGastoCompra.Rows(i).Item("CODGASTO"))
                cmdfac.Parameters.AddWithValue("@CODMONEDA", detGastoCompra.Rows(i).Item("CODMONEDA"))
                cmdfac.Parameters.AddWithValue("@COTIZACION1", cot1)
                cmdfac.Parameters.AddWithValue("@COTIZACION2", cot2)
                cmdfac.Parameters.AddWithValue("@IMPORTE", importegasto)
                cmdfac.ExecuteNonQuery()
            Next

            ' Looks up the company's currency whose NUMMONEDA is 'DL', taking its code and decimal
            ' count. When no row is read the empty Catch leaves moneda and decimales at 0, and
            ' then the conversion branch below runs whenever codigo_moneda is not 0.
            Dim num_moneda As String = "DL"
            sql = "SELECT CODMONEDA, decimales FROM MONEDA WHERE NUMMONEDA = '" & num_moneda & "' AND CODEMPRESA = " & codigo_empresa & ""
            cmdfac.CommandText = sql
            dr = cmdfac.ExecuteReader
            Try
                dr.Read()
                moneda = dr.Item("codmoneda")
                decimales = dr.Item("decimales")
            Catch
            Finally
                dr.Close()
            End Try

            ' Stores the surcharge percentage chosen for each client type; the same
            ' detPorcentajePrecio rows drive the price loop that follows.
            For i = 0 To detPorcentajePrecio.Rows.Count - 1
                porcentaje = detPorcentajePrecio.Rows(i).Item("PORCENTAJE")
                porcentaje = porcentaje.Replace(".", "")
                porcentaje = porcentaje.Replace(",", ".")

                sql = ""
                sql = "INSERT INTO COMPRASPORCENPRECIO(CODCOMPRA, CODTIPOCLIENTE, PORCENTAJERECARGO, " & _
                                                       "CODUSUARIO, CODEMPRESA, FECGRA) " & _
                                                       "VALUES(" & cod_fact & ", @CODTIPOCLIENTE, " & _
                                                                 "@PORCENTAJE, " & codigo_usuario & ", " & "" & codigo_empresa & ", GETDATE())"
                cmdfac.CommandText = sql
                cmdfac.Parameters.Clear()
                cmdfac.Parameters.AddWithValue("@CODTIPOCLIENTE", detPorcentajePrecio.Rows(i).Item("CODTIPOCLIENTE"))
                cmdfac.Parameters.AddWithValue("@PORCENTAJE", porcentaje)
                cmdfac.ExecuteNonQuery()
            Next

            ' Sale prices: every purchase line is combined with every client-type row, so 3 lines
            ' and 2 client types give up to 6 PRECIO writes. A row whose TIPOCLIENTE is neither
            ' "1" nor "2" leaves precio at "0" and is skipped.
            Dim preciomay2 As Decimal
            Dim preciomin2 As Decimal
            For i = 0 To detalles.Rows.Count - 1

                For j As Integer = 0 To detPorcentajePrecio.Rows.Count - 1

                    Dim precio As String = "0" 'variable que se cargara en la insercio
                    If detPorcentajePrecio.Rows(j).Item("TIPOCLIENTE") = "1" Then ' si es un cliente mayorista
                        precio = detalles.Rows(i).Item("sugemayo")
                        precio = precio.Replace(".", "")
                        precio = precio.Replace(",", ".")
                    End If
                    If detPorcentajePrecio.Rows(j).Item("TIPOCLIENTE") = "2" Then '' si es un cliente minoristas
                        precio = detalles.Rows(i).Item("sugedeta")
                        precio = precio.Replace(".", "")
                        precio = precio.Replace(",", ".")
                    End If

                    ' Prices are converted as value times cotizacion1 divided by cotizacion2, with
                    ' VB converting the strings to Decimal under the current culture. Example:
                    ' sugemayo 10, cotizacion1 7000 and cotizacion2 1 give 70000.
                    If moneda <> codigo_moneda Then 'si la moneda seleccionada y la moneda del sistema son diferentes
                        preciomay2 = detalles.Rows(i).Item("sugemayo")
                        preciomay2 = preciomay2 * cotizacion1
                        preciomay2 = preciomay2 / cotizacion2

                        preciomin2 = 0
                        ' Only the retail price is checked with IsNumeric; a non-numeric sugemayo
                        ' makes the assignment above throw, which sends control to the outer Catch
                        ' and rolls the purchase back.
                        If IsNumeric(detalles.Rows(i).Item("sugedeta")) Then preciomin2 = detalles.Rows(i).Item("sugedeta")
                        preciomin2 = preciomin2 * cotizacion1
                        preciomin2 = preciomin2 / cotizacion2


                        ' The decimal count of the 'DL' currency picks the rounding: 0 gives whole
                        ' numbers, so 70000.4 becomes 70000; any other value keeps 5 places, the
                        ' scale of @PRECIOVENTA NUMERIC(18,5).
                        If decimales = 0 Then ' si la moneda de venta es de guaranies
                            preciomay2 = CDec(System.Math.Round(preciomay2, 0))
                            preciomin2 = CDec(System.Math.Round(preciomin2, 0))
                        Else
                            preciomay2 = CDec(System.Math.Round(preciomay2, 5))
                            preciomin2 = CDec(System.Math.Round(preciomin2, 5))
                        End If

                        If detPorcentajePrecio.Rows(j).Item("TIPOCLIENTE") = "1" Then
                            ' The Decimal is turned into text with the current culture and then
                            ' gets the dot/comma swap, so the converted price replaces the one
                            ' read from sugemayo or sugedeta.
                            precio = preciomay2
                            precio = precio.Replace(".", "")
                            precio = precio.Replace(",", ".")
                        End If
                        If detPorcentajePrecio.Rows(j).Item("TIPOCLIENTE") = "2" Then
                            precio = preciomin2
                            precio = precio.Replace(".", "")
                            precio = precio.Replace(",", ".")
                        End If
                    End If


                    If precio <> "0" Then '' si el precio no es cero significa que no tienen un cliente con codigo "0" por ende 
                        '                  tiene un cliente mayorista o minorista y se procedera a insertar el precio prorrateada

                        sql = ""
                        ' Upsert into PRECIO keyed by client type, branch, product, currency and
                        ' company: an existing price is overwritten, otherwise a row is inserted
                        ' with the CODPRIORIDAD whose ORDEN is '1' for the company. The currency
                        ' written is moneda from the 'DL' lookup, not codigo_moneda.
                        sql = "DECLARE @CODTIPOCLIENTE AS NUMERIC(9), " & _
                              "	@CODSUCURSAL AS NUMERIC(9), " & _
                              "	@CODPRODUCTO AS NUMERIC(9), " & _
                              "	@CODMONEDA AS NUMERIC(9), " & _
                              "	@CODUSUARIO AS NUMERIC(9), " & _
                              "	@CODEMPRESA AS NUMERIC(9), " & _
                              "	@PRECIOVENTA AS NUMERIC(18,5) " & _
                              "SET	@CODTIPOCLIENTE = @TIPOCLIENTE " & _
                              "SET	@CODSUCURSAL	= " & codigo_sucursal & " " & _
                              "SET	@CODPRODUCTO	= @PRODUCTO " & _
                              "SET	@CODMONEDA	= " & moneda & "  " & _
                              "SET	@CODUSUARIO	= " & codigo_usuario & " " & _
                              "SET	@CODEMPRESA	= " & codigo_empresa & " " & _
                              "SET	@PRECIOVENTA	= @PRECIO " & _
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
                              " 		INSERT INTO PRECIO(CODTIPOCLIENTE, CODSUCURSAL, CODPRIORIDAD,  " & _
                              "		CODPRODUCTO, CODMONEDA, CODUSUARIO, CODEMPRESA, PRECIOVENTA, FECGRA) " & _
                              "		VALUES(@CODTIPOCLIENTE, @CODSUCURSAL, @CODPRIORIDAD, " & _
                              "		@CODPRODUCTO, @CODMONEDA, @CODUSUARIO, @CODEMPRESA, @PRECIOVENTA, GETDATE()) " & _
                              "	END"
                        cmdfac.CommandText = sql
                        cmdfac.Parameters.Clear()
                        cmdfac.Parameters.AddWithValue("@TIPOCLIENTE", detPorcentajePrecio.Rows(j).Item("CODTIPOCLIENTE"))
                        cmdfac.Parameters.AddWithValue("@PRODUCTO", detalles.Rows(i).Item("CODPRODUCTO"))
                        cmdfac.Parameters.AddWithValue("@PRECIO", precio)
                        cmdfac.ExecuteNonQuery()
                    End If

                Next
            Next


            ' Commit happens only after every section succeeded; the returned key is the CODCOMPRA
            ' used by all child rows.
            trans.Commit()
            cod_compra = cod_fact

            Return cod_compra

        Catch ex As Exception
            ' Any failure shows the exception text and rolls back the named transaction; if
            ' Rollback itself throws a SqlException its text is shown too. Both paths return 0, so
            ' callers can read 0 as failure.
            MsgBox(ex.ToString)
            Try
                trans.Rollback("ComprobanteCompras")
            Catch ex2 As SqlException
                MsgBox(ex2.ToString)
                If trans.Connection IsNot Nothing Then
                    Return 0
                End If
            End Try

            Return 0
        Finally
            ' Runs after the Return in Try or Catch, so the connection from ser.Abrir is handed to
            ' ser.Cerrar on success and on failure.
            ser.Cerrar(cnn)

        End Try


    End Function


    ''' <summary>
    ''' Deletes a purchase and its child rows in one named transaction, returning True on commit and
    ''' False after rollback. FACTURAPAGAR, ORDENPAGO, COMPRASORDENCOMPRA, COMPRASGASTOS,
    ''' COMPRASPORCENPRECIO and COMPRASDETALLE rows go first and the COMPRAS header last. PRODUCTOS
    ''' costs and PRECIO values written when saving are left as they are.
    ''' </summary>
    Public Function Eliminar(ByVal cod_compra As Long) As Boolean

        cnn = New SqlConnection
        cnn = ser.Abrir
        Dim cmdfac As SqlCommand
        Dim trans As System.Data.SqlClient.SqlTransaction
        ' The command is bound to the transaction before any statement runs; ADO.NET refuses to
        ' execute a command without it on a connection that has a pending local transaction.
        cmdfac = cnn.CreateCommand
        trans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ComprobanteCompras")
        cmdfac.Connection = cnn
        cmdfac.Transaction = trans

        Try
            sql = ""
            ' A CODCOMPRA with no rows makes each DELETE affect nothing, and the method still
            ' commits and returns True.
            sql = "DELETE FROM FACTURAPAGAR WHERE CODCOMPRA = " & cod_compra & ""
            cmdfac.CommandText = sql
            cmdfac.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM ORDENPAGO WHERE CODCOMPRA = " & cod_compra & ""
            cmdfac.CommandText = sql
            cmdfac.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM COMPRASORDENCOMPRA WHERE CODCOMPRA = " & cod_compra & ""
            cmdfac.CommandText = sql
            cmdfac.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM COMPRASGASTOS WHERE CODCOMPRA = " & cod_compra & ""
            cmdfac.CommandText = sql
            cmdfac.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM COMPRASPORCENPRECIO WHERE CODCOMPRA = " & cod_compra & ""
            cmdfac.CommandText = sql
            cmdfac.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM COMPRASDETALLE WHERE CODCOMPRA = " & cod_compra & ""
            cmdfac.CommandText = sql
            cmdfac.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM COMPRAS WHERE CODCOMPRA = " & cod_compra & ""
            cmdfac.CommandText = sql
            cmdfac.ExecuteNonQuery()

            trans.Commit()
            Return True

        Catch ex As Exception
            ' No message is shown on this path; the caller only sees False.
            Try
                trans.Rollback("ComprobanteCompras")
            Catch ex2 As SqlException
                If trans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try

            Return False
        Finally
            ser.Cerrar(cnn)
        End Try

    End Function

    ''' <summary>
    ''' Rewrites an existing purchase in one transaction: the header is updated in place, while
    ''' lines, installments, purchase-order links, expenses and percentages are deleted and inserted
    ''' again from the DataTables. It also shifts product costs and upserts PRECIO, here from line
    ''' cost plus percentage. Returns True on commit, False after rollback; ORDENPAGO is not
    ''' touched.
    ''' </summary>
    Public Function Modificar(ByVal cod_compra As Long, _
                              ByVal codigo_moneda As Long, _
                              ByVal codigo_usuario As Long, _
                              ByVal codigo_empresa As Long, _
                              ByVal codigo_sucursal As Integer, _
                              ByVal codigo_proveedor As Long, _
                              ByVal codigo_comprobante As Integer, _
                              ByVal numero_compra As String, _
                              ByVal fecha_compra As Date, _
                              ByVal cotizacion1 As String, _
                              ByVal cotizacion2 As String, _
                              ByVal total_exenta As String, _
                              ByVal total_gravada As String, _
                              ByVal total_iva As String, _
                              ByVal total_compra As String, _
                              ByVal total_descuento As String, _
                              ByVal baseImponible As String, _
                              ByVal numresponsable As String, _
                              ByVal detalles As DataTable, _
                              ByVal detpaganza As DataTable, _
                              ByVal tipofactura As Boolean, _
                              ByVal codigo_tipogastodet As Long, _
                              ByVal codigo_centrocosto As Long, _
                              ByVal modalidadPago As Integer, _
                              ByVal detOrdenCompra As DataTable, _
                              ByVal detGastoCompra As DataTable, _
                              ByVal detPorcentajePrecio As DataTable, _
                              ByVal canDecimales As Integer, _
                              ByVal total_Prorrateo As String, _
                              ByVal afectatotalProrrateo As Boolean) As Boolean


        cnn = New SqlConnection
        cnn = ser.Abrir
        Dim cod_detordencompra As Long
        ' Taken before the old links are deleted, so new COMPRASORDENCOMPRA keys start past every
        ' existing one, including this purchase's rows removed below; 0 becomes 1.
        cod_detordencompra = max.MaximoMas1("CODDETORDEN", "COMPRASORDENCOMPRA", cnn)
        If cod_detordencompra = 0 Then
            cod_detordencompra = 1
        End If

        Dim cmdfac As SqlCommand
        Dim trans As System.Data.SqlClient.SqlTransaction
        cmdfac = cnn.CreateCommand
        trans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ComprobanteCompras")
        cmdfac.Connection = cnn
        cmdfac.Transaction = trans

        ' Same time handling as in insertar; strFecha becomes FECGRA of the header, lines and
        ' installments.
        b = DateTime.Parse(Now(), formato)
        strFecha = b

        Try

            sql = ""
            sql = "SELECT * FROM COMPRASDETALLE WHERE CODCOMPRA = " & cod_compra & ""
            cmdfac.CommandText = sql
            dr = cmdfac.ExecuteReader
            Dim detant As New DataTable("detanterior")
            Dim linea1 As New DataColumn("Lin", GetType(Long))
            Dim tanctcod As New DataColumn("CodProducto", GetType(Long))
            Dim tanctiva As New DataColumn("Cantidad", GetType(String))
            detant.Columns.Add(linea1)
            detant.Columns.Add(tanctiva)
            detant.Columns.Add(tanctcod)
            Dim x As Integer
            Dim y As DataRow

            ' A read error only shows a message and lets the update go on; the reader is closed in
            ' Finally before cmdfac runs the DELETE on the same connection.
            Try
                While dr.Read()
                    x = detant.Rows.Count + 1

                    y = detant.NewRow
                    y("Lin") = x
                    detant.Rows.Add(y)

                    detant.Rows(x - 1).Item("Codproducto") = dr.Item("Codproducto")
                    detant.Rows(x - 1).Item("Cantidad") = dr.Item("Cantidadcompra")

                End While
            Catch ex As Exception
                MsgBox(ex.ToString)
            Finally
                dr.Close()
            End Try

            sql = ""
            ' Old lines are removed before the new inserts, so the purchase ends with exactly the
            ' rows in detalles.
            sql = "DELETE FROM COMPRASDETALLE WHERE CODCOMPRA = " & cod_compra & ""
            cmdfac.CommandText = sql
            cmdfac.ExecuteNonQuery()

            Dim prorrateo As Integer
            If (afectatotalProrrateo) Then
                prorrateo = 1
            Else
                prorrateo = 0
            End If
            sql = ""
            ' Header update: codes and the flag are concatenated, amounts and the number go as
            ' parameters, and FECHACOMPRA is the Date's default text form inside quotes.
            ' CODEMPRESA, RES_CODEMPRESA and NUMRESPONSABLE are not in the SET list, so they keep
            ' their stored values.
            sql = "UPDATE COMPRAS SET CODMONEDA = " & codigo_moneda & ", " & _
                                     "CODUSUARIO = " & codigo_usuario & ", " & _
                                     "CODSUCURSAL = " & codigo_sucursal & ", " & _
                                     "CODPROVEEDOR = " & codigo_proveedor & ", " & _
                                     "CODCOMPROBANTE = " & codigo_comprobante & ", " & _
                                     "NUMCOMPRA = @NUMCOMPRA, " & _
                                     "FECHACOMPRA = '" & fecha_compra & "', " & _
                                     "COTIZACION1 = @COTIZACION1, " & _
                                     "COTIZACION2 = @COTIZACION2, " & _
                                     "TOTALEXENTA = @TOTALEXENTA, " & _
                                     "TOTALGRAVADA = @TOTALGRAVADA, " & _
                                     "TOTALIVA = @TOTALIVA, " & _
                                     "TOTALCOMPRA = @TOTALCOMPRA, " & _
                                     "TOTALDESCUENTO = @TOTALDESCUENTO, " & _
                                     "TOTALPRORRATEO = @TOTALPRORRATEO, " & _
                                     "afectatotalProrrateo = " & prorrateo & ", " & _
                                     "BASEIMPONIBLE = @BASEIMPONIBLE, " & _
                                     "FECGRA = '" & strFecha & "', " & _
                                     "CODTIPOGASTODET = " & codigo_tipogastodet & ", " & _
                                     "CODCENTRO = " & codigo_centrocosto & ", " & _
                                     "MODALIDADPAGO = " & modalidadPago & " " & _
                                     "WHERE CODCOMPRA = " & cod_compra & " "
            cmdfac.CommandText = sql
            cmdfac.Parameters.AddWithValue("@NUMCOMPRA", If(numero_compra, ""))
            cmdfac.Parameters.AddWithValue("@COTIZACION1", cotizacion1)
            cmdfac.Parameters.AddWithValue("@COTIZACION2", cotizacion2)
            cmdfac.Parameters.AddWithValue("@TOTALEXENTA", total_exenta)
            cmdfac.Parameters.AddWithValue("@TOTALGRAVADA", total_gravada)
            cmdfac.Parameters.AddWithValue("@TOTALIVA", total_iva)
            cmdfac.Parameters.AddWithValue("@TOTALCOMPRA", total_compra)
            cmdfac.Parameters.AddWithValue("@TOTALDESCUENTO", total_descuento)
            cmdfac.Parameters.AddWithValue("@TOTALPRORRATEO", total_Prorrateo)
            cmdfac.Parameters.AddWithValue("@BASEIMPONIBLE", baseImponible)
            cmdfac.ExecuteNonQuery()
            cmdfac.Parameters.Clear()

            Dim i As Integer

            ' Same normalisation and insert as in insertar, but only COSTOBRUTO, COSTOPROMEDIO,
            ' CANTIDADCOMPRA, IVA, COSTOUNITARIO and FECGRA are written; costoprorrateado,
            ' PRECIOMAY and PRECIOMIN are not set on the new rows.
            For i = 0 To detalles.Rows.Count - 1
                cantidad = detalles.Rows(i).Item("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                costo_promedio = detalles.Rows(i).Item("costopromedio")
                costo_promedio = costo_promedio.Replace(".", "")
                costo_promedio = costo_promedio.Replace(",", ".")

                costo = detalles.Rows(i).Item("costo")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")

                costoBruto = detalles.Rows(i).Item("costoBruto")
                costoBruto = costoBruto.Replace(".", "")
                costoBruto = costoBruto.Replace(",", ".")

                poriva = detalles.Rows(i).Item("poriva")
                poriva = poriva.Replace(".", "")
                poriva = poriva.Replace(",", ".")

                sql = ""
                sql = "INSERT INTO COMPRASDETALLE(CODPRODUCTO, CODCOMPRA, COSTOBRUTO, COSTOPROMEDIO, " & _
                                                 "CANTIDADCOMPRA, IVA, COSTOUNITARIO, FECGRA) " & _
                                                 " VALUES (@CODPRODUCTO, " & _
                                                              cod_compra & ", " & _
                                                              "@COSTOBRUTO, " & _
                                                              "@COSTOPROMEDIO, " & _
                                                              "@CANTIDAD, " & _
                                                              "@IVA, " & _
                                                              "@COSTO, " & _
                                                              "'" & strFecha & "')"
                cmdfac.CommandText = sql
                cmdfac.Parameters.Clear()
                cmdfac.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(i).Item("Codproducto"))
                cmdfac.Parameters.AddWithValue("@COSTOBRUTO", costoBruto)
                cmdfac.Parameters.AddWithValue("@COSTOPROMEDIO", costo_promedio)
                cmdfac.Parameters.AddWithValue("@CANTIDAD", cantidad)
                cmdfac.Parameters.AddWithValue("@IVA", poriva)
                cmdfac.Parameters.AddWithValue("@COSTO", costo)
                cmdfac.ExecuteNonQuery()

            Next

            ' Cost history is shifted in a separate pass after all lines are inserted. Each save
            ' shifts again, so saving an unchanged purchase twice with cost 120 leaves both
            ' COSTOANTERIOR and ULTIMOCOSTO at 120.
            For i = 0 To detalles.Rows.Count - 1

                ultimocosto = detalles.Rows(i).Item("UltimoCosto")
                ultimocosto = ultimocosto.Replace(".", "")
                ultimocosto = ultimocosto.Replace(",", ".")


                sql = ""
                sql = "UPDATE PRODUCTOS SET COSTOANTERIOR = ULTIMOCOSTO, " & _
                                           "ULTIMOCOSTO = @ULTIMOCOSTO " & _
                                           "WHERE CODPRODUCTO = @CODPRODUCTO"

                cmdfac.CommandText = sql
                cmdfac.Parameters.Clear()
                cmdfac.Parameters.AddWithValue("@ULTIMOCOSTO", ultimocosto)
                cmdfac.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(i).Item("Codproducto"))
                cmdfac.ExecuteNonQuery()
            Next

            sql = ""
            ' Installments are replaced: the new rows start with SALDOCUOTA equal to IMPORTECUOTA,
            ' so any balance stored on the old rows is not carried over.
            sql = "DELETE FROM FACTURAPAGAR WHERE CODCOMPRA = " & cod_compra & ""
            cmdfac.CommandText = sql
            cmdfac.ExecuteNonQuery()

            Dim importe As String
            For i = 0 To detpaganza.Rows.Count - 1
                importe = detpaganza.Rows(i).Item("importe")
                importe = importe.Replace(".", "")
                importe = importe.Replace(",", ".")

                sql = ""
                sql = "INSERT INTO FACTURAPAGAR(CODCOMPRA, NUMEROCUOTA, CODUSUARIO, CODEMPRESA, " & _
                                               "FECHAVCTO, IMPORTECUOTA, SALDOCUOTA, FECGRA) " & _
                                               "VALUES (" & cod_compra & ", @CUOTA, " & _
                                                         codigo_usuario & ", " & "" & codigo_empresa & ", @FECHAVCTO, " & _
                                                         "@IMPORTE, @IMPORTE, '" & strFecha & "')"
                cmdfac.CommandText = sql
                cmdfac.Parameters.Clear()
                cmdfac.Parameters.AddWithValue("@CUOTA", detpaganza.Rows(i).Item("cuota"))
                cmdfac.Parameters.AddWithValue("@FECHAVCTO", "" & detpaganza.Rows(i).Item("vencimiento"))
                cmdfac.Parameters.AddWithValue("@IMPORTE", importe)
                cmdfac.ExecuteNonQuery()
            Next

            sql = ""
            ' Links are deleted and inserted again with keys continuing from cod_detordencompra.
            sql = "DELETE FROM COMPRASORDENCOMPRA WHERE CODCOMPRA = " & cod_compra & ""
            cmdfac.CommandText = sql
            cmdfac.ExecuteNonQuery()

            For i = 0 To detOrdenCompra.Rows.Count - 1
                sql = ""
                sql = "INSERT INTO COMPRASORDENCOMPRA(CODDETORDEN, CODORDENCOMPRA, CODCOMPRA) " & _
                                                     "VALUES(" & cod_detordencompra & ", @CODORDENCOMPRA, " & _
                                                                 "" & cod_compra & ")"
                cmdfac.CommandText = sql
                cmdfac.Parameters.Clear()
                cmdfac.Parameters.AddWithValue("@CODORDENCOMPRA", detOrdenCompra.Rows(i).Item("CODORDENCOMPRA"))
                cmdfac.ExecuteNonQuery()
                cod_detordencompra = cod_detordencompra + 1
            Next

            sql = ""
            ' Expenses are replaced as in insertar, with the dot/comma swap on rates and amount.
            sql = "DELETE FROM COMPRASGASTOS WHERE CODCOMPRA = " & cod_compra & ""
            cmdfac.CommandText = sql
            cmdfac.ExecuteNonQuery()

            Dim cot1, cot2, importegasto As String
            For i = 0 To detGastoCompra.Rows.Count - 1
                cot1 = detGastoCompra.Rows(i).Item("COTIZACION1")
                cot1 = cot1.Replace(".", "")
                cot1 = cot1.Replace(",", ".")

                cot2 = detGastoCompra.Rows(i).Item("COTIZACION2")
                cot2 = cot2.Replace(".", "")
                cot2 = cot2.Replace(",", ".")

                importegasto = detGastoCompra.Rows(i).Item("IMPORTE")
                importegasto = importegasto.Replace(".", "")
                importegasto = importegasto.Replace(",", ".")

                sql = ""
                sql = "INSERT INTO COMPRASGASTOS(CODCOMPRA, CODTIPOGASTODET, CODMONEDA, COTIZACION1, " & _
                                                "COTIZACION2, IMPORTE) " & _
                                                "VALUES(" & cod_compra & ", @CODGASTO, " & _
                                                            "@CODMONEDA, " & _
                                                            "@COTIZACION1, @COTIZACION2, @IMPORTE)"
                cmdfac.CommandText = sql
                cmdfac.Parameters.Clear()
                cmdfac.Parameters.AddWithValue("@CODGASTO", detGastoCompra.Rows(i).Item("CODGASTO"))
                cmdfac.Parameters.AddWithValue("@CODMONEDA", detGastoCompra.Rows(i).Item("CODMONEDA"))
                cmdfac.Parameters.AddWithValue("@COTIZACION1", cot1)
                cmdfac.Parameters.AddWithValue("@COTIZACION2", cot2)
                cmdfac.Parameters.AddWithValue("@IMPORTE", importegasto)
                cmdfac.ExecuteNonQuery()
            Next

            sql = ""
            ' Percentages are replaced before the price loop, which reads the same
            ' detPorcentajePrecio rows.
            sql = "DELETE FROM COMPRASPORCENPRECIO WHERE CODCOMPRA = " & cod_compra & ""
            cmdfac.CommandText = sql
            cmdfac.ExecuteNonQuery()

            For i = 0 To detPorcentajePrecio.Rows.Count - 1
                porcentaje = detPorcentajePrecio.Rows(i).Item("PORCENTAJE")
                porcentaje = porcentaje.Replace(".", "")
                porcentaje = porcentaje.Replace(",", ".")

                sql = ""
                sql = "INSERT INTO COMPRASPORCENPRECIO(CODCOMPRA, CODTIPOCLIENTE, PORCENTAJERECARGO, " & _
                                                       "CODUSUARIO, CODEMPRESA, FECGRA) " & _
                                                       "VALUES(" & cod_compra & ", @CODTIPOCLIENTE, " & _
                                                                 "@PORCENTAJE, " & codigo_usuario & ", " & "" & codigo_empresa & ", GETDATE())"
                cmdfac.CommandText = sql
                cmdfac.Parameters.Clear()
                cmdfac.Parameters.AddWithValue("@CODTIPOCLIENTE", detPorcentajePrecio.Rows(i).Item("CODTIPOCLIENTE"))
                cmdfac.Parameters.AddWithValue("@PORCENTAJE", porcentaje)
                cmdfac.ExecuteNonQuery()
            Next

            Dim precio As Decimal
            ' Price per line and client type is COSTO plus the percentage, rounded to 5 decimals:
            ' COSTO 1000 and PORCENTAJE 30 give 1000 + 300 = 1300. Both cells are converted to
            ' Decimal directly under the current culture, without the dot/comma swap, and every
            ' client-type row produces a write, with no TIPOCLIENTE filter.
            For i = 0 To detalles.Rows.Count - 1
                For j As Integer = 0 To detPorcentajePrecio.Rows.Count - 1

                    precio = detalles.Rows(i).Item("COSTO")
                    ' This local Decimal hides the String field porcentaje inside the loop body.
                    Dim porcentaje As Decimal = detPorcentajePrecio.Rows(j).Item("PORCENTAJE")
                    ' The sum is turned into text with the current culture and then swapped, so a
                    ' comma decimal separator reaches @PRECIO as a dot.
                    Dim preciomayino As String = precio + System.Math.Round((precio * porcentaje) / 100, 5)
                    preciomayino = preciomayino.Replace(".", "")
                    preciomayino = preciomayino.Replace(",", ".")

                    '------------ inserccion ----------------------
                    sql = ""
                    ' Same PRECIO upsert as in insertar, except the currency written is
                    ' codigo_moneda and the price carries no exchange-rate conversion.
                    sql = "DECLARE @CODTIPOCLIENTE AS NUMERIC(9), " & _
                                  "	@CODSUCURSAL AS NUMERIC(9), " & _
                                  "	@CODPRODUCTO AS NUMERIC(9), " & _
                                  "	@CODMONEDA AS NUMERIC(9), " & _
                                  "	@CODUSUARIO AS NUMERIC(9), " & _
                                  "	@CODEMPRESA AS NUMERIC(9), " & _
                                  "	@PRECIOVENTA AS NUMERIC(18,5) " & _
                                  "SET	@CODTIPOCLIENTE = @TIPOCLIENTE " & _
                                  "SET	@CODSUCURSAL	= " & codigo_sucursal & " " & _
                                  "SET	@CODPRODUCTO	= @PRODUCTO " & _
                                  "SET	@CODMONEDA	= " & codigo_moneda & "  " & _
                                  "SET	@CODUSUARIO	= " & codigo_usuario & " " & _
                                  "SET	@CODEMPRESA	= " & codigo_empresa & " " & _
                                  "SET	@PRECIOVENTA	= @PRECIO " & _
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
                                  " 		INSERT INTO PRECIO(CODTIPOCLIENTE, CODSUCURSAL, CODPRIORIDAD,  " & _
                                  "		CODPRODUCTO, CODMONEDA, CODUSUARIO, CODEMPRESA, PRECIOVENTA, FECGRA) " & _
                                  "		VALUES(@CODTIPOCLIENTE, @CODSUCURSAL, @CODPRIORIDAD, " & _
                                  "		@CODPRODUCTO, @CODMONEDA, @CODUSUARIO, @CODEMPRESA, @PRECIOVENTA, GETDATE()) " & _
                                  "	END"
                    cmdfac.CommandText = sql
                    cmdfac.Parameters.Clear()
                    cmdfac.Parameters.AddWithValue("@TIPOCLIENTE", detPorcentajePrecio.Rows(j).Item("CODTIPOCLIENTE"))
                    cmdfac.Parameters.AddWithValue("@PRODUCTO", detalles.Rows(i).Item("CODPRODUCTO"))
                    cmdfac.Parameters.AddWithValue("@PRECIO", preciomayino)
                    cmdfac.ExecuteNonQuery()
                Next

            Next

            trans.Commit()
            Return True

        Catch ex As Exception
            ' After the rollback only ex.Message is shown, and the result is False.
            Try
                trans.Rollback("ComprobanteCompras")
            Catch ex2 As SqlException
                If trans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try

            MsgBox("Error" & vbCrLf & ex.Message)
            Return False
        Finally
            ser.Cerrar(cnn)

        End Try


    End Function

    ''' <summary>
    ''' Returns a DataSet with the CODCOMPRA of each purchase of the company whose ESTADO is NULL;
    ''' the connection is closed before returning, and the DataSet stays usable because Fill copies
    ''' the rows into it.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo_empresa As Long) As DataSet

        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter
        sql = ""
        sql = "SELECT CODCOMPRA FROM COMPRAS WHERE CODEMPRESA = " & codigo_empresa & " AND ESTADO IS NULL"
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)

        ser.Cerrar(cnn)
        Return ds
    End Function

    ''' <summary>
    ''' Loads one purchase header with descriptions from eight tables joined in the WHERE clause, so
    ''' the purchase appears only if each joined table has a matching row. FECHACOMPRA comes back as
    ''' dd/mm/yyyy text through CONVERT style 103, and a NULL MODALIDADPAGO comes back as 0.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long, ByVal codigo_empresa As Long) As DataSet

        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter
        sql = ""
        sql = " SELECT C.CODCOMPRA, C.CODPROVEEDOR, C.CODMONEDA, C.CODCOMPROBANTE, C.CODSUCURSAL, " & _
              "CONVERT(VARCHAR(10), C.FECHACOMPRA, 103) AS FECHACOMPRA, " & _
              " C.TOTALEXENTA, C.TOTALGRAVADA, C.TOTALIVA, C.TOTALDESCUENTO, C.TOTALCOMPRA, C.COTIZACION1, C.BASEIMPONIBLE, " & _
              " C.COTIZACION2, C.NUMCOMPRA, C.FECGRA,C.CODCENTRO ,C.CODTIPOGASTODET,RTRIM (CC.NUMCENTRO)AS NUMCENTRO, " & _
              " RTRIM(CC.DESCENTRO) AS DESCENTRO,RTRIM (TG.NUMTIPOGASTODET) AS TIPOGASTODET,RTRIM (TG.DESTIPOGASTODET) AS DESTIPOGASTO, " & _
              " RTRIM(R.NUMRESPONSABLE) AS NUMRESPONSABLE, RTRIM(R.DESRESPONSABLE) AS DESRESPONSABLE, " & _
              " RTRIM(P.NUMPROVEEDOR) AS NUMPROVEEDOR, RTRIM(RTRIM(P.APELLIDO)+' ' + RTRIM(P.NOMBRE)) AS NOMBREPROVEEDOR, " & _
              "  RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, " & _
              " RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, " & _
              " RTRIM(TC.DESCOMPROBANTE)AS DESCOMPROBANTE, ISNULL(C.MODALIDADPAGO, 0) AS MODALIDADPAGO  " & _
              "FROM COMPRAS C, PROVEEDOR P, MONEDA M, SUCURSAL S, TIPOCOMPROBANTE TC, RESPONSABLE R ,CENTROCOSTO CC,TIPOGASTODET TG " & _
              " WHERE C.CODCOMPRA = " & codigo_de_busqueda & " And C.CODEMPRESA = " & codigo_empresa & " And C.CODPROVEEDOR = P.CODPROVEEDOR  " & _
              " AND C.CODMONEDA = M.CODMONEDA AND C.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
              " AND C.NUMRESPONSABLE = R.NUMRESPONSABLE AND C.RES_CODEMPRESA = R.CODEMPRESA AND " & _
              " C.CODSUCURSAL = S.CODSUCURSAL And C.CODCENTRO = CC.CODCENTRO And C.CODTIPOGASTODET = TG.CODTIPOGASTODET "
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)

        ser.Cerrar(cnn)
        Return ds


    End Function


    ''' <summary>
    ''' Returns an open SqlDataReader over the lines of a purchase when tipo is 0, or of a purchase
    ''' order for any other tipo, both ordered by LINEANUMERO. The connection stays open for the
    ''' caller, who must close the reader; on an error a message is shown and the function returns
    ''' Nothing.
    ''' </summary>
    Public Function drDetalle(ByVal codigo As Long, Optional ByVal tipo As Integer = 0) As SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""

        If tipo = 0 Then
            sql = "SELECT C.CODCOMPRA, C.CODPRODUCTO, C.CANTIDADCOMPRA, ISNULL(C.COSTOPROMEDIO,0) AS COSTOPROMEDIO, C.IVA, " & _
                         "C.FECGRA, C.COSTOUNITARIO, C.COSTOBRUTO, I.COHEFICIENTE, " & _
                         " RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, P.CODMONEDA, P.CODIVA " & _
                         "FROM COMPRASDETALLE C, PRODUCTOS P, IVA I WHERE C.CODCOMPRA = " & codigo & " " & _
                         "AND C.CODPRODUCTO = P.CODPRODUCTO AND I.CODIVA = P.CODIVA " & _
                         " order by C.LINEANUMERO "

        Else
            ' Order lines are shaped like purchase lines: COSTOBRUTO is COSTO plus its IVA
            ' percentage, so cost 1000 at 10 percent gives 1100, COSTOPROMEDIO comes from the
            ' product's COSTOPP, and the order's rate and currency come as COTIZACION and
            ' MONEDAORDEN.
            sql = "SELECT D.CODPRODUCTO, D.CANTIDAD AS CANTIDADCOMPRA, ISNULL(P.COSTOPP,0) AS COSTOPROMEDIO, " & _
                         "D.PORCENTAJEIVA AS IVA, D.COSTO AS COSTOUNITARIO, O.COTIZACION1 AS COTIZACION, " & _
                         "O.CODMONEDA AS MONEDAORDEN, (D.COSTO + (D.COSTO * D.PORCENTAJEIVA / 100)) AS COSTOBRUTO, " & _
                         "I.COHEFICIENTE, " & _
                         " RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, " & _
                         "P.CODMONEDA, P.CODIVA " & _
                         "FROM ORDENCOMPRA O, ORDENCOMPRADETALLE D, PRODUCTOS P, IVA I " & _
                         "WHERE O.CODORDENCOMPRA = D.CODORDENCOMPRA AND D.CODPRODUCTO = P.CODPRODUCTO " & _
                         "AND I.CODIVA = P.CODIVA " & _
                         "AND O.CODORDENCOMPRA = " & codigo & " " & _
                         "order by D.LINEANUMERO "
        End If
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            Return dr
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Lists the purchase orders linked to a purchase with their voucher type and number as an open
    ''' reader; errors show a message and return Nothing.
    ''' </summary>
    Public Function drOrdenCompra(ByVal codigoCompra As Long) As SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT C.CODORDENCOMPRA, T.CODCOMPROBANTE, RTRIM(T.NUMTIPOCOMPRO) AS COMPROBANTE, " & _
              "O.NUMORDENCOMPRA FROM COMPRASORDENCOMPRA C " & _
              "INNER JOIN ORDENCOMPRA O ON C.CODORDENCOMPRA = O.CODORDENCOMPRA " & _
              "INNER JOIN TIPOCOMPROBANTE T ON O.CODCOMPROBANTE = T.CODCOMPROBANTE " & _
              "WHERE C.CODCOMPRA = " & codigoCompra & ""

        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            Return dr
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Reads a purchase's expenses with type and currency descriptions; CODGASTO, CODMONEDA,
    ''' COTIZACION1, COTIZACION2 and IMPORTE are the column names insertar and Modificar read from
    ''' detGastoCompra.
    ''' </summary>
    Public Function drGastoCompra(ByVal codigoCompra As Long) As SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT G.CODTIPOGASTODET AS CODGASTO, RTRIM(G.NUMTIPOGASTODET) AS NUMGASTO, RTRIM(G.DESTIPOGASTODET) AS DESGASTO, " & _
              "M.CODMONEDA, RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, COTIZACION1, COTIZACION2, IMPORTE " & _
              "FROM COMPRASGASTOS C " & _
              "INNER JOIN TIPOGASTODET G ON C.CODTIPOGASTODET = G.CODTIPOGASTODET " & _
              "INNER JOIN MONEDA M ON C.CODMONEDA = M.CODMONEDA " & _
              "WHERE C.CODCOMPRA = " & codigoCompra & ""

        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            Return dr
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Reads the saved surcharge percentages per client type, with PORCENTAJERECARGO aliased as
    ''' PORCENTAJE, the name the save methods read from detPorcentajePrecio.
    ''' </summary>
    Public Function drPorcentajePrecio(ByVal codigoCompra As Long) As SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT T.CODTIPOCLIENTE, RTRIM(T.NUMTIPOCLIENTE) AS NUMTIPOCLIENTE, RTRIM(T.DESTIPOCLIENTE) AS DESTIPOCLIENTE, " & _
              "C.PORCENTAJERECARGO AS PORCENTAJE " & _
              "FROM COMPRASPORCENPRECIO C " & _
              "INNER JOIN TIPOCLIENTE T ON C.CODTIPOCLIENTE = T.CODTIPOCLIENTE " & _
              "WHERE C.CODCOMPRA = " & codigoCompra & ""

        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            Return dr
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally

        End Try
    End Function


    ''' <summary>
    ''' Reads a purchase's installments with the aliases cuota, importe and vencimiento that the
    ''' save methods read from detpaganza. With no Catch, a query error reaches the caller, and the
    ''' connection stays open for the returned reader.
    ''' </summary>
    Public Function drfacpag(ByVal codigo_compra As Long) As SqlDataReader

        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "select f.codcompra, f.numerocuota as cuota, " & _
              "f.importecuota as importe, f.fechavcto as vencimiento from facturapagar f " & _
              "where f.codcompra = " & codigo_compra & " "
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader

            Return dr
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Loads one product of a company with each related code resolved to its number, description or
    ''' percentage through a scalar subquery; a missing match yields '' for text and 0 for numbers,
    ''' while a subquery matching more than one row makes the whole query fail. The connection is
    ''' closed after Fill.
    ''' </summary>
    Public Function Productos_Datos(ByVal codigo_de_producto As Long, _
                                    ByVal codigo_empresa As Long) As DataSet

        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter
        sql = ""
        ' @empre is declared inside the batch from codigo_empresa so each subquery can filter by
        ' company without repeating the value.
        sql = "DECLARE @empre numeric(9) set @empre = " & codigo_empresa & " " & _
              "SELECT P.CODPRODUCTO, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, P.CODFAMILIA, P.CODLINEA, " & _
              "P.CODRUBRO, P.CODIVA, P.CODMEDIDA, P.CODMONEDA, P.CODESTADOPRODUCTO, " & _
              "isnull(P.CUENTAMERCADERIA,0)AS CODCUENTAMERCADERIA , isnull(P.CUENTAVENTA,0) AS CODCUENTAVENTA, " & _
              "isnull(P.CUENTACOSTO,0) as CODCUENTACOSTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, P.COSTOANTERIOR, " & _
              "isnull(P.STOCKMINIMO,0) as STOCKMINIMO, isnull(P.STOCKMAXIMO,0) AS STOCKMAXIMO , P.FECHAINGRESO, " & _
              "ISNULL(RTRIM(P.CODIGOORIGINAL),'') AS CODIGOORIGINAL, isnull(P.PORCENCOMI,0) AS PORCENCOMI," & _
              "P.ULTIMOCOSTO, P.PRODUCTOACTIVO, " & _
              " ISNULL(P.COSTOPP,0) AS COSTOPP, " & _
              "isnull(rtrim(cast((SELECT RTRIM(F.NUMFAMILIA) AS NUMFAMILIA FROM FAMILIA F WHERE P.CODFAMILIA = F.CODFAMILIA " & _
              "AND F.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMFAMILIA, " & _
              "isnull(rtrim(cast((SELECT RTRIM(F.DESFAMILIA) AS DESFAMILIA FROM FAMILIA F WHERE P.CODFAMILIA = F.CODFAMILIA " & _
              "AND F.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESFAMILIA, " & _
              "isnull(rtrim(cast((SELECT RTRIM(L.NUMLINEA) AS NUMLINEA FROM LINEA L WHERE P.CODLINEA = L.CODLINEA " & _
              "AND L.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMLINEA, " & _
              "isnull(rtrim(cast((SELECT RTRIM(L.DESLINEA) AS DESLINEA FROM LINEA L WHERE P.CODLINEA = L.CODLINEA " & _
              "AND L.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESLINEA, " & _
              "isnull(rtrim(cast((SELECT RTRIM(R.NUMRUBRO) AS NUMRUBRO FROM RUBRO R WHERE P.CODRUBRO = R.CODRUBRO " & _
              "AND R.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMRUBRO, " & _
              "isnull(rtrim(cast((SELECT RTRIM(R.DESRUBRO) AS DESRUBRO FROM RUBRO R WHERE P.CODRUBRO = R.CODRUBRO " & _
              "AND R.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESRUBRO, " & _
              "isnull(rtrim(cast((SELECT RTRIM(I.NUMIVA) AS NUMIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND " & _
              "I.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMIVA, " & _
              "isnull(rtrim(cast((SELECT RTRIM(I.DESIVA) AS DESIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND " & _
              "I.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESIVA, " & _
              "isnull((SELECT ISNULL(I.PORCENTAJEIVA,0) AS PORCENTAJEIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND " & _
              "I.CODEMPRESA = @EMPRE),0) AS PORCENTAJEIVA, " & _
              "isnull((SELECT ISNULL(I.COHEFICIENTE,0) AS COHEFICIENTEIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND " & _
              "I.CODEMPRESA = @EMPRE),0) AS COHEFICIENTEIVA, " & _
              "isnull(rtrim(cast((SELECT RTRIM(M.NUMMONEDA) AS NUMMONEDA FROM MONEDA M WHERE P.CODMONEDA = M.CODMONEDA " & _
              "AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMONEDA, " & _
              "isnull(rtrim(cast((SELECT RTRIM(M.DESMONEDA) AS DESMONEDA FROM MONEDA M WHERE P.CODMONEDA = M.CODMONEDA " & _
              "AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMONEDA, " & _
              "isnull(rtrim(cast((SELECT RTRIM(U.NUMMEDIDA) AS NUMMEDIDA FROM UNIDADMEDIDA U WHERE P.CODMEDIDA = U.CODMEDIDA " & _
              "AND U.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMEDIDA, " & _
              "isnull(rtrim(cast((SELECT RTRIM(U.DESMEDIDA) AS DESMEDIDA FROM UNIDADMEDIDA U WHERE P.CODMEDIDA = U.CODMEDIDA " & _
              "AND U.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMEDIDA, " & _
              "isnull(rtrim(cast((SELECT RTRIM(E.NUMESTADOPRODUCTO) AS NUMESTADPRODUCTO FROM ESTADOPRODUCTO E WHERE " & _
              "P.CODESTADOPRODUCTO = E.CODESTADOPRODUCTO AND E.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') " & _
              "AS NUMESTADOPRODUCTO, " & _
              "isnull(rtrim(cast((SELECT RTRIM(E.DESESTADOPRODUCTO) AS DESESTADPRODUCTO FROM ESTADOPRODUCTO E WHERE " & _
              "P.CODESTADOPRODUCTO = E.CODESTADOPRODUCTO AND E.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'')" & _
              " AS DESESTADOPRODUCTO, " & _
              "isnull(rtrim(cast((SELECT RTRIM(D.NUMDESCUENTO) AS NUMDESCUENTO FROM DESCUENTOPRODUCTO D WHERE " & _
              "P.CODDESCUENTO = D.CODDESCUENTO AND D.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMDESCUENTO, " & _
              "isnull((SELECT ISNULL(D.PORCENTAJEDESCUENTO,0) AS PORCENTAJEDESCUENTO FROM DESCUENTOPRODUCTO D " & _
              "WHERE P.CODDESCUENTO = D.CODDESCUENTO AND D.CODEMPRESA = @EMPRE),0) AS PORCENTAJEDESCUENTO, " & _
              "isnull(rtrim(cast((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA1 FROM PLANCUENTAS PLA WHERE " & _
              "P.CUENTAMERCADERIA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) as varchar(40))),'') AS NUMCTAMER, " & _
              "isnull(rtrim(cast((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA1 FROM PLANCUENTAS PLA WHERE " & _
              "P.CUENTAMERCADERIA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) as varchar(40))),'') AS DESCTAMER, " & _
              "isnull(rtrim(cast((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA2 FROM PLANCUENTAS PLA WHERE " & _
              "P.CUENTAVENTA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) as varchar(40))),'') AS NUMCTAVTA, " & _
              "isnull(rtrim(cast((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA2 FROM PLANCUENTAS PLA WHERE " & _
              "P.CUENTAVENTA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) as varchar(40))),'') AS DESCTAVTA, " & _
              "isnull(rtrim(cast((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA3 FROM PLANCUENTAS PLA WHERE " & _
              "P.CUENTACOSTO = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) as varchar(40))),'') AS NUMCTACOSTO, " & _
              "isnull(rtrim(cast((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA3 FROM PLANCUENTAS PLA WHERE " & _
              "P.CUENTACOSTO = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) as varchar(40))),'') AS DESCTACOSTO " & _
              "FROM PRODUCTOS AS P " & _
              "WHERE P.CODPRODUCTO = " & codigo_de_producto & " AND P.CODEMPRESA = " & codigo_empresa & ""
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)

        ser.Cerrar(cnn)
        Return ds


    End Function

End Class
