' Records the receipt of purchased goods at a branch in SQL Server. Insertar writes the reception
' header, its lines and its price-type percentages in one named transaction. It also raises branch
' stock, updates product costs and can upsert sale prices. Modificar takes the old line quantities
' back out of stock before rewriting the lines, and Eliminar subtracts stock and deletes the
' reception child rows first. The read methods return DataSets, strings or open readers, the
' readers tied to their connection through CommandBehavior.CloseConnection. Connection, SQL text
' and scratch strings live in instance fields that each call overwrites, so one instance should
' not run two methods at once.
Imports System.Data.SqlClient

Public Class ComprasRecepcion
    ''' <summary>
    ''' Holds the SQL text of the statement being built. Each method resets it before composing its
    ''' batch, so its value after a call is only that call's last statement.
    ''' </summary>
    Dim sql As String ' Objeto String
    Dim cmd As SqlCommand ' Objeto SqlCommand
    Dim dr As SqlDataReader ' Objeto SqlDataReader
    Dim da As SqlDataAdapter ' Objeto SqlDataAdapter
    ''' <summary>
    ''' Shared connection field. Each method reassigns it from ser.Abrir(), and Insertar, Modificar,
    ''' Eliminar and the DataSet readers hand it back to ser.Cerrar in Finally.
    ''' </summary>
    Dim cnn As SqlConnection ' Objeto SqlConnection
    ''' <summary>
    ''' BD.ABD object whose Abrir and Cerrar calls supply and release connections here. Several
    ''' methods replace it with a new instance before opening, so its state does not carry across
    ''' calls.
    ''' </summary>
    Dim ser As New BD.ABD() ' Instancia del objeto BD.ABD
    ''' <summary>
    ''' Funcion.Funcion object used for MaximoMas1 key lookups and TraeImporte reads of the IVA
    ''' coefficient inside Insertar and Modificar.
    ''' </summary>
    Dim max As New Funcion.Funcion ' Instancia del objeto Funcion.Funcion
    Dim sentFuncion As New Funcion.Funcion ' Instancia del objeto Funcion.Funcion
    Dim sentFuncion2 As New Funcion.Cadenas ' Instancia del objeto Funcion.Cadenas
    Dim codA As Long
    Dim costo_promedio As Decimal
    Dim ds As DataSet ' Objeto DataSet
    ''' <summary>
    ''' Insertar, Modificar and Eliminar each declare a local transaction with this same name, so
    ''' this field is shadowed inside them.
    ''' </summary>
    Dim myTrans As SqlTransaction ' Objeto SqlTransaction para realizar transacciones
    Dim strFecha As String ' Variable de tipo String
    ''' <summary>
    ''' es-PY culture object, used only to parse the current time back from text before it is quoted
    ''' into FECGRA literals.
    ''' </summary>
    Dim formato As New System.Globalization.CultureInfo("es-PY", True)
    Dim fecha, b As DateTime
    ''' <summary>
    ''' Scratch text for one quantity at a time. It is reassigned per row and normalized from
    ''' comma-decimal form before being parsed.
    ''' </summary>
    Dim cantidad As String ' Variable de tipo String
    Dim costoprorrateado As String ' Variable de tipo String
    Dim preciomay, preciomin As String ' Variable de tipo String
    Dim costoppmaestro As String

    Dim porcentaje As String ' Variable de tipo String

    ' Convierte un valor numerico con punto decimal al tipo de parametro correspondiente
    Private Function ValorNumerico(ByVal valor As String) As Object
        ' The literal text NULL is the sentinel for "no value" and maps to a database NULL; the
        ' callers set it for a purchase code of 0.
        If valor = "NULL" Then
            Return DBNull.Value
        End If
        ' Parses with the invariant culture, so the text must use '.' as the decimal mark, e.g.
        ' "1234.56" becomes 1234.56. An empty or comma-decimal string makes Decimal.Parse throw,
        ' and inside the write methods that aborts the transaction.
        Return Decimal.Parse(valor, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ' Procedimiento para insertar nuevos registros
    Public Function Insertar(ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Integer, ByVal codigo_proveedor As Long, _
                             ByVal codigo_comprobante As Long, ByVal numero_compra As String, ByVal fecha_recepcion As String, _
                             ByVal detalles As DataTable, ByVal codigo_ip As String, ByVal detPorcentajePrecio As DataTable, ByVal codigo_moneda As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, _
                             ByVal actualizaPrecioVenta As Boolean, ByVal monedaPrecio As Long, ByVal monedaCosto As Long) As Boolean
        Dim cueaux As New SqlCommand ' Instancia del objeto SqlCommand
        ser = New BD.ABD()
        cnn = New SqlConnection()
        cnn = ser.Abrir() ' Apertura de conexion
        ' The header key is taken from MaximoMas1 on COMPRASRECEPCION before the transaction
        ' begins. A 0 result is replaced by 1 so the first reception gets key 1.
        Dim maxcodigo As Long = max.MaximoMas1("CODRECEPCION", "COMPRASRECEPCION", cnn)
        If maxcodigo = 0 Then
            maxcodigo = 1
        End If
        ' Starting key for the detail lines. The detail loop increments it once per inserted row,
        ' so the lines of one reception get consecutive CODDETRECEPCION values.
        Dim maxcodpordetalle As Long = max.MaximoMas1("CODDETRECEPCION", "COMPRASRECEPCIONDETALLE", cnn)
        If maxcodpordetalle = 0 Then
            maxcodpordetalle = 1
        End If
        Dim nromov_factura As Integer
        ' The current time is written to text and parsed back with the es-PY culture. Its text
        ' form, in the next statement, is later quoted into the FECGRA column of new
        ' PRODUCTOSUCURSAL rows.
        b = Date.Parse(Now, formato)
        strFecha = b

        'agregado
        Dim myTrans As SqlTransaction = _
                    cnn.BeginTransaction(IsolationLevel.ReadCommitted, "INSERTARRECEPCION")
        ' Every statement of this method runs on this one command, bound to the connection and the
        ' named transaction. A rollback therefore undoes the header, lines, stock, cost and price
        ' changes together.
        cueaux.Connection = cnn
        cueaux.Transaction = myTrans


        Try
            sql = "" ' Inicializacion del objeto sql
            ' The batch reads DETPC.ULTIMO+1 for this company, branch, IP and voucher type, then
            ' steps upward until no COMPRASRECEPCION row has that NUMRECEPCION. For example,
            ' ULTIMO 41 tries 42, and if 42 and 43 exist it settles on 44. That number is written
            ' back to DETPC.ULTIMO. The header itself stores the caller's numero_compra as
            ' NUMRECEPCION, and the existence check is not filtered by company or branch. With no
            ' DETPC row the counter is NULL, the check finds nothing, and ULTIMO is set to NULL.
            sql = "DECLARE @EXISTE INTEGER, @CONDICION INTEGER, @NUMEROCOMPROBANTE INTEGER, @NUMORDEN INTEGER " & _
                    "SET  @CONDICION = 10 " & _
                    "SET @NUMORDEN = (SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D WHERE D.CODEMPRESA = " & codigo_empresa & " AND D.CODSUCURSAL = " & codigo_sucursal & " AND D.IP = @IP AND D.CODCOMPROBANTE = " & codigo_comprobante & ") " & _
                    "WHILE @CONDICION = 10 " & _
                    vbTab & "BEGIN " & _
                    vbTab & vbTab & "SELECT @EXISTE=ISNULL(MAX(CODRECEPCION),0) FROM COMPRASRECEPCION WHERE NUMRECEPCION =@NUMORDEN " & _
                    vbTab & vbTab & "IF @EXISTE = 0 " & _
                    vbTab & vbTab & vbTab & "BEGIN " & _
                    vbTab & vbTab & vbTab & vbTab & "SET @NUMEROCOMPROBANTE = @NUMORDEN " & _
                    vbTab & vbTab & vbTab & vbTab & "SET @CONDICION=20 " & _
                    vbTab & vbTab & vbTab & "END " & _
                    vbTab & vbTab & "ELSE " & _
                    vbTab & vbTab & vbTab & "BEGIN " & _
                    vbTab & vbTab & vbTab & vbTab & "SET @NUMORDEN=@NUMORDEN + 1 " & _
                    vbTab & vbTab & vbTab & "END " & _
                    vbTab & vbTab & "END " & _
                    "INSERT INTO COMPRASRECEPCION(CODRECEPCION, CODCOMPROBANTE, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODPROVEEDOR, NUMRECEPCION, FECHARECEPCION, codmoneda, cotizacion1, cotizacion2) " & _
                    " VALUES (" & maxcodigo & ", " & codigo_comprobante & ", " & codigo_usuario & ", " & _
                            codigo_empresa & ", " & codigo_sucursal & ", " & _
                            codigo_proveedor & ", @NUMRECEPCION, @FECHARECEPCION, " & codigo_moneda & ", @COTIZACION1, @COTIZACION2) " & _
                    "UPDATE DETPC SET ULTIMO =  @NUMEROCOMPROBANTE WHERE IP = @IP AND CODEMPRESA = " & codigo_empresa & " AND CODSUCURSAL = " & codigo_sucursal & " AND CODCOMPROBANTE = " & codigo_comprobante & ""


            cueaux.CommandText = sql
            cueaux.Parameters.Clear()
            ' A Nothing IP, number or date is sent as an empty string rather than NULL.
            cueaux.Parameters.AddWithValue("@IP", If(codigo_ip, ""))
            cueaux.Parameters.AddWithValue("@NUMRECEPCION", If(numero_compra, ""))
            cueaux.Parameters.AddWithValue("@FECHARECEPCION", If(fecha_recepcion, ""))
            ' The rate texts are also parsed separately later with the invariant culture, so they
            ' must already be dot-decimal and must not be the text NULL when a currency conversion
            ' is needed.
            cueaux.Parameters.AddWithValue("@COTIZACION1", ValorNumerico(cotizacion1))
            cueaux.Parameters.AddWithValue("@COTIZACION2", ValorNumerico(cotizacion2))
            cueaux.ExecuteNonQuery()


            Dim i As Integer
            Dim coheficiente As Decimal
            ' First pass over the lines: insert each reception line, then update that product's
            ' COSTOPP and ULTIMOCOSTO. The stock and price passes below walk the same rows again.
            For i = 0 To detalles.Rows.Count - 1
                Dim costobruto, coheficienteiva As Decimal 'AUMENTADO
                Dim costobrutodivcoheficiente As String
                ' Grid values arrive as comma-decimal text with '.' grouping. Removing the dots
                ' and then turning the comma into a dot gives invariant text, e.g. "1.234,50"
                ' becomes "1234.50" and parses to 1234.50.
                cantidad = detalles.Rows(i).Item("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                costoprorrateado = detalles.Rows(i).Item("costoprorrateado")
                costoprorrateado = costoprorrateado.Replace(".", "")
                costoprorrateado = costoprorrateado.Replace(",", ".")

                preciomay = detalles.Rows(i).Item("sugemayo")
                preciomay = preciomay.Replace(".", "")
                preciomay = preciomay.Replace(",", ".")

                preciomin = detalles.Rows(i).Item("sugedeta")
                preciomin = preciomin.Replace(".", "")
                preciomin = preciomin.Replace(",", ".")

                '************************************
                Dim sugeprecio As String
                ' COMPRA carries the source purchase code. The text "0" means no purchase and is
                ' turned into the NULL sentinel, so CODCOMPRA is stored as NULL.
                sugeprecio = detalles.Rows(i).Item("COMPRA")
                If sugeprecio = "0" Then
                    sugeprecio = "NULL"
                End If

                sql = "" ' Inicializacion del objeto sql
                ' Only the product, observation and numeric values are parameters; the generated
                ' detail and header keys are concatenated in.
                sql = "INSERT INTO COMPRASRECEPCIONDETALLE(CODDETRECEPCION, CODRECEPCION, CODPRODUCTO, CANTIDAD, OBSERVACION, CODCOMPRA, COSTOPRORRATEADO,PRECIOMAY,PRECIOMIN) " & _
                      "VALUES(" & maxcodpordetalle & ", " & maxcodigo & ", @CODPRODUCTO, @CANTIDAD, " & _
                       "@OBSERVACION, @CODCOMPRA, @COSTOPRORRATEADO, @PRECIOMAY, @PRECIOMIN) "

                cueaux.CommandText = sql
                cueaux.Parameters.Clear()
                cueaux.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(i).Item("CODPRODUCTO"))
                cueaux.Parameters.AddWithValue("@CANTIDAD", ValorNumerico(cantidad))
                cueaux.Parameters.AddWithValue("@OBSERVACION", detalles.Rows(i).Item("OBSERVACION") & "")
                cueaux.Parameters.AddWithValue("@CODCOMPRA", ValorNumerico(sugeprecio))
                cueaux.Parameters.AddWithValue("@COSTOPRORRATEADO", ValorNumerico(costoprorrateado))
                cueaux.Parameters.AddWithValue("@PRECIOMAY", ValorNumerico(preciomay))
                cueaux.Parameters.AddWithValue("@PRECIOMIN", ValorNumerico(preciomin))
                cueaux.ExecuteNonQuery()

                ' Advances the detail key so the next row does not collide with this one.
                maxcodpordetalle = maxcodpordetalle + 1

                '*********************************************************************************************************************************************************************
                coheficiente = max.TraeImporte("I.COHEFICIENTE", "IVA I, PRODUCTOS PR ", "PR.CODPRODUCTO", _
                                CLng(detalles.Rows(i).Item("CODPRODUCTO")) & " AND I.CODIVA = PR.CODIVA ", codigo_empresa)
                ' Starts from the line's gross cost. With no positive IVA coefficient this raw
                ' value, normalized to invariant text, becomes ULTIMOCOSTO.
                costobruto = detalles.Rows(i).Item("costobruto")
                costobrutodivcoheficiente = costobruto
                costobrutodivcoheficiente = costobrutodivcoheficiente.Replace(".", "")
                costobrutodivcoheficiente = costobrutodivcoheficiente.Replace(",", ".")
                ' A positive coefficient is taken as the tax factor to strip. For example, a gross
                ' 110 with coefficient 1.1 becomes 100.00000 after rounding to 5 decimals. A zero
                ' or negative coefficient skips the division.
                If coheficiente > 0 Then
                    '************************************************************************AUMENTADO
                    costobruto = detalles.Rows(i).Item("costobruto")
                    ' The cell is re-read because costobruto already holds it; the rounded result
                    ' is converted back to text and normalized, which expects the current culture
                    ' to write a comma decimal.
                    costobruto = Math.Round(costobruto / coheficiente, 5)
                    costobrutodivcoheficiente = costobruto
                    costobrutodivcoheficiente = costobrutodivcoheficiente.Replace(".", "")
                    costobrutodivcoheficiente = costobrutodivcoheficiente.Replace(",", ".")
                End If
                '************************************************************************AUMENTADO
                If codigo_moneda <> monedaCosto Then
                    ' When the reception currency differs from the cost currency, the cost is
                    ' multiplied by cotizacion1 and divided by cotizacion2, rounded to 5 decimals.
                    ' For example, 100 × 7000 / 1 gives 700000. A zero cotizacion2 throws, and the
                    ' whole reception rolls back.
                    costobruto = Math.Round(costobruto * Decimal.Parse(cotizacion1, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture) / Decimal.Parse(cotizacion2, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture), 5)
                    costobrutodivcoheficiente = costobruto
                    costobrutodivcoheficiente = costobrutodivcoheficiente.Replace(".", "")
                    costobrutodivcoheficiente = costobrutodivcoheficiente.Replace(",", ".")
                End If

                ' The average cost comes ready-made from the caller's costoppmaestro column and is
                ' only normalized here, not recomputed.
                costoppmaestro = detalles.Rows(i).Item("costoppmaestro")
                costoppmaestro = costoppmaestro.Replace(".", "")
                costoppmaestro = costoppmaestro.Replace(",", ".")

                sql = "" ' Inicializacion del objeto sql
                ' Overwrites the product master's costs for every received line, so the last line
                ' of a product in the table decides its stored cost.
                sql = "UPDATE PRODUCTOS SET COSTOPP = @COSTOPP, ULTIMOCOSTO = @ULTIMOCOSTO WHERE CODPRODUCTO = @CODPRODUCTO"

                cueaux.CommandText = sql
                cueaux.Parameters.Clear()
                cueaux.Parameters.AddWithValue("@COSTOPP", ValorNumerico(costoppmaestro))
                cueaux.Parameters.AddWithValue("@ULTIMOCOSTO", ValorNumerico(costobrutodivcoheficiente))
                cueaux.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(i).Item("Codproducto"))
                cueaux.ExecuteNonQuery()

                '*********************************************************************************************************************************************************************

            Next

            ' Second pass: raise branch stock per line. A product listed twice is added twice.
            For i = 0 To detalles.Rows.Count - 1

                sql = "" ' Inicializacion del objeto sql
                ' The query returns the product code for a matching row. No row means the loop
                ' body never runs and the flag stays 0.
                sql = "SELECT ISNULL(CODPRODUCTO,0) AS EXISTE FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = " & _
                    codigo_sucursal & " AND CODPRODUCTO = @CODPRODUCTO"

                cueaux.CommandText = sql
                cueaux.Parameters.Clear()
                cueaux.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(i).Item("CODPRODUCTO"))
                ' The reader must be closed before the next command runs on this connection, which
                ' is why the Finally below closes it on every path.
                dr = cueaux.ExecuteReader
                Dim encontro As Integer
                encontro = 0
                ' A read error is shown and swallowed. The flag keeps its value, so the code falls
                ' through to the insert branch.
                Try
                    While dr.Read()
                        ' A non-zero code marks the product as already stocked at this branch.
                        If dr("existe") = 0 Then
                            encontro = 0
                        Else
                            encontro = 1
                        End If

                    End While
                Catch ex As Exception
                    MsgBox(ex.ToString)
                Finally
                    dr.Close()

                End Try

                cantidad = detalles.Rows(i).Item("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                ' A product new to the branch gets a PRODUCTOSUCURSAL row with the received
                ' quantity and STOCKINICIAL 0. Its ULTIMOINVENTARIO takes the reception date and
                ' its FECGRA the formatted current time.
                If encontro = 0 Then
                    sql = "" ' Inicializacion del objeto sql
                    sql = "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) " & _
                            "VALUES (@CODPRODUCTO, " & codigo_sucursal & ", @CANTIDAD, 0, @FECHARECEPCION, '" & strFecha & "')"

                Else

                    sql = "" ' Inicializacion del objeto sql
                    ' An existing row gets the quantity added in SQL, so the stored total is not
                    ' read back into the client first.
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD WHERE CODSUCURSAL = " & _
                        codigo_sucursal & " AND CODPRODUCTO = @CODPRODUCTO"
                End If
                cueaux.CommandText = sql
                cueaux.Parameters.Clear()
                ' The date parameter is supplied in both branches; the UPDATE text does not
                ' reference it.
                cueaux.Parameters.AddWithValue("@FECHARECEPCION", If(fecha_recepcion, ""))
                cueaux.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(i).Item("Codproducto"))
                cueaux.Parameters.AddWithValue("@CANTIDAD", ValorNumerico(cantidad))
                cueaux.ExecuteNonQuery()

            Next

            ' Stores one percentage row per customer type for this reception. These percentages
            ' are not applied to the prices set below.
            For i = 0 To detPorcentajePrecio.Rows.Count - 1
                porcentaje = detPorcentajePrecio.Rows(i).Item("PORCENTAJE")
                porcentaje = porcentaje.Replace(".", "")
                porcentaje = porcentaje.Replace(",", ".")
                sql = "" ' Inicializacion del objeto sql
                sql = "INSERT INTO COMPRASRECEPCIONPORCENPRECIO " & _
                        "(CODRECEPCION, CODTIPOCLIENTE, PORCENTAJERECARGO, CODUSUARIO, CODEMPRESA, FECGRA) " & _
                        "VALUES(" & maxcodigo & ", @CODTIPOCLIENTE, @PORCENTAJE, " & codigo_usuario & ", " & codigo_empresa & ", GETDATE())"

                cueaux.CommandText = sql
                cueaux.Parameters.Clear()
                cueaux.Parameters.AddWithValue("@CODTIPOCLIENTE", detPorcentajePrecio.Rows(i).Item("CODTIPOCLIENTE"))
                cueaux.Parameters.AddWithValue("@PORCENTAJE", ValorNumerico(porcentaje))
                cueaux.ExecuteNonQuery()

            Next

            ' Optional price pass: for every line and every customer type, derive a sale price and
            ' upsert it into PRECIO in monedaPrecio.
            If actualizaPrecioVenta = True Then
                For i = 0 To detalles.Rows.Count - 1
                    coheficiente = max.TraeImporte("I.COHEFICIENTE", "IVA I, PRODUCTOS PR ", "PR.CODPRODUCTO", _
                                    CLng(detalles.Rows(i).Item("CODPRODUCTO")) & " AND I.CODIVA = PR.CODIVA ", codigo_empresa)
                    ' Customer type 1 takes the line's sugemayo and type 2 its sugedeta. Any other
                    ' type leaves the price at "0", and that pair is skipped.
                    Dim k As Integer
                    For k = 0 To detPorcentajePrecio.Rows.Count - 1
                        Dim precioventa As String = "0"
                        If detPorcentajePrecio.Rows(k).Item("CODTIPOCLIENTE") = 1 Then
                            precioventa = detalles.Rows(i).Item("sugemayo")
                            precioventa = precioventa.Replace(".", "")
                            precioventa = precioventa.Replace(",", ".")
                        End If
                        If detPorcentajePrecio.Rows(k).Item("CODTIPOCLIENTE") = 2 Then
                            precioventa = detalles.Rows(i).Item("sugedeta")
                            precioventa = precioventa.Replace(".", "")
                            precioventa = precioventa.Replace(",", ".")
                        End If
                        '***************************************************************************************************************************************
                        If codigo_moneda <> monedaPrecio Then
                            ' When currencies differ, the price is converted with the same
                            ' cotizacion1/cotizacion2 factor as the cost, rounded to 5 decimals,
                            ' and normalized back to invariant text.
                            Dim precioventadivcoheficiente As Decimal
                            precioventadivcoheficiente = Decimal.Parse(precioventa, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture)
                            precioventadivcoheficiente = Math.Round(precioventadivcoheficiente * Decimal.Parse(cotizacion1, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture) / Decimal.Parse(cotizacion2, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture), 5)
                            precioventa = precioventadivcoheficiente
                            precioventa = precioventa.Replace(".", "")
                            precioventa = precioventa.Replace(",", ".")
                        End If


                        ' The tax factor is removed after the currency step, the reverse of the
                        ' cost order. For example, sugedeta "11.000" becomes 11000, and with
                        ' coefficient 1.1 it becomes 10000.
                        If coheficiente > 0 Then

                            'AUMENTADO
                            Dim precioventadivcoheficiente As Decimal
                            precioventadivcoheficiente = Decimal.Parse(precioventa, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture)
                            precioventadivcoheficiente = Math.Round(precioventadivcoheficiente / coheficiente, 5)
                            precioventa = precioventadivcoheficiente
                            precioventa = precioventa.Replace(".", "")
                            precioventa = precioventa.Replace(",", ".")

                        End If
                        '***************************************************************************************************************************************
                        If precioventa <> "0" Then
                            ' The skip test compares text, so only the exact string "0" is
                            ' skipped. A grid value such as "0,00" normalizes to "0.00" and is
                            ' still written.
                            sql = "" ' Inicializacion del objeto sql
                            ' Upsert keyed on customer type, branch, product, price currency and
                            ' company. An existing row only has PRECIOVENTA replaced. A new row
                            ' takes its CODPRIORIDAD from the PRECIOPRIORIDAD entry with ORDEN '1'
                            ' for the company, which is NULL when no such entry exists.
                            sql = "DECLARE @CODTIPOCLIENTE AS NUMERIC(9), " & _
                                    vbTab & "@CODSUCURSAL AS NUMERIC(9), " & _
                                    vbTab & "@CODPRODUCTO AS NUMERIC(9), " & _
                                    vbTab & "@CODMONEDA AS NUMERIC(9), " & _
                                    vbTab & "@CODUSUARIO AS NUMERIC(9), " & _
                                    vbTab & "@CODEMPRESA AS NUMERIC(9), " & _
                                    vbTab & "@PRECIOVENTA AS NUMERIC(18,5) " & _
                                    "SET" & vbTab & "@CODTIPOCLIENTE = @VALTIPOCLIENTE " & _
                                    "SET" & vbTab & "@CODSUCURSAL" & vbTab & "= " & codigo_sucursal & " " & _
                                    "SET" & vbTab & "@CODPRODUCTO" & vbTab & "= @VALPRODUCTO " & _
                                    "SET" & vbTab & "@CODMONEDA" & vbTab & "= " & monedaPrecio & "  " & _
                                    "SET" & vbTab & "@CODUSUARIO" & vbTab & "= " & codigo_usuario & " " & _
                                    "SET" & vbTab & "@CODEMPRESA" & vbTab & "= " & codigo_empresa & " " & _
                                    "SET" & vbTab & "@PRECIOVENTA" & vbTab & "= @VALPRECIOVENTA " & _
                                    "IF EXISTS(SELECT PRECIOVENTA FROM PRECIO  " & _
                                    vbTab & vbTab & "WHERE CODTIPOCLIENTE = @CODTIPOCLIENTE " & _
                                    vbTab & vbTab & "AND CODSUCURSAL = @CODSUCURSAL " & _
                                    vbTab & vbTab & "AND CODPRODUCTO = @CODPRODUCTO " & _
                                    vbTab & vbTab & "AND CODMONEDA = @CODMONEDA " & _
                                    vbTab & vbTab & "AND CODEMPRESA = @CODEMPRESA) " & _
                                    vbTab & "BEGIN " & _
                                    vbTab & vbTab & "UPDATE PRECIO SET PRECIOVENTA = @PRECIOVENTA " & _
                                    vbTab & vbTab & "WHERE CODTIPOCLIENTE = @CODTIPOCLIENTE " & _
                                    vbTab & vbTab & "AND CODSUCURSAL = @CODSUCURSAL " & _
                                    vbTab & vbTab & "AND CODPRODUCTO = @CODPRODUCTO " & _
                                    vbTab & vbTab & "AND CODMONEDA = @CODMONEDA " & _
                                    vbTab & vbTab & "AND CODEMPRESA = @CODEMPRESA " & _
                                    vbTab & "END " & _
                                    "ELSE " & _
                                    vbTab & "BEGIN " & _
                                    vbTab & vbTab & "DECLARE @CODPRIORIDAD AS NUMERIC(9) " & _
                                    vbTab & vbTab & "SET @CODPRIORIDAD = " & _
                                    "(SELECT CODPRIORIDAD FROM PRECIOPRIORIDAD  " & _
                                    vbTab & vbTab & "WHERE ORDEN = '1' AND CODEMPRESA = @CODEMPRESA) " & _
                                    " " & _
                                    vbTab & vbTab & "INSERT INTO PRECIO(CODTIPOCLIENTE, CODSUCURSAL, CODPRIORIDAD,  " & _
                                    vbTab & vbTab & "CODPRODUCTO, CODMONEDA, CODUSUARIO, CODEMPRESA, PRECIOVENTA, FECGRA) " & _
                                    vbTab & vbTab & "VALUES(@CODTIPOCLIENTE, @CODSUCURSAL, @CODPRIORIDAD, " & _
                                    vbTab & vbTab & "@CODPRODUCTO, @CODMONEDA, @CODUSUARIO, @CODEMPRESA, @PRECIOVENTA, GETDATE()) " & _
                                    vbTab & "END"

                            cueaux.CommandText = sql
                            cueaux.Parameters.Clear()
                            cueaux.Parameters.AddWithValue("@VALTIPOCLIENTE", detPorcentajePrecio.Rows(k).Item("CODTIPOCLIENTE"))
                            cueaux.Parameters.AddWithValue("@VALPRODUCTO", detalles.Rows(i).Item("CODPRODUCTO"))
                            cueaux.Parameters.AddWithValue("@VALPRECIOVENTA", ValorNumerico(precioventa))
                            cueaux.ExecuteNonQuery()
                        End If
                    Next

                Next
            End If

            ' Reached only when every statement succeeded, so the header, lines, stock, costs and
            ' prices become visible together.
            myTrans.Commit()
            Return True
        Catch ex As Exception
            ' Any failure is shown to the user first. Then the named transaction is rolled back so
            ' no partial reception remains.
            MsgBox(ex.ToString)
            Try

                myTrans.Rollback("INSERTARRECEPCION")
            Catch exc As SqlException
                MsgBox(exc.ToString)
                ' A failed rollback is also shown, and both branches end in False; the caller
                ' learns only that the insert did not happen.
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If

            End Try
            Return False
        Finally
            ' Runs on success and on failure, so the connection is always handed back to
            ' ser.Cerrar after the commit or rollback.
            ser.Cerrar(cnn) ' Cierre de conexion
        End Try
    End Function

    ' Procedimiento para modificar registros
    Public Function Modificar(ByVal codigo_recepcion As Long, _
                              ByVal codigo_usuario As Long, _
                              ByVal codigo_empresa As Long, _
                              ByVal codigo_sucursal As Integer, _
                              ByVal fecha_recepcion As String, _
                              ByVal detalles As DataTable) As Boolean
        ' Modificar rewrites a reception's lines and keeps stock balanced. It subtracts the old
        ' quantities, deletes the old lines, updates the header, inserts the new lines and adds
        ' the new quantities back, all in one transaction. Product costs, prices and percentages
        ' are left untouched.
        cnn = New SqlConnection()
        cnn = ser.Abrir()
        ' The next detail key is read before the old lines are deleted, so the new lines get fresh
        ' keys instead of reusing the removed ones.
        Dim maxcodpordetalle As Long = max.MaximoMas1("CODDETRECEPCION", "COMPRASRECEPCIONDETALLE", cnn)
        If maxcodpordetalle = 0 Then
            maxcodpordetalle = 1
        End If

        'agregado
        Dim sugeprecio As String
        Dim cmd As SqlCommand = cnn.CreateCommand()
        ' Opened before the old lines are read, so the reading and all later changes share this
        ' transaction.
        Dim myTrans As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "ComprobanteCompras")
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        b = Date.Parse(Now, formato)
        strFecha = b

        Try
            sql = "" ' Inicializacion del objeto sql
            ' The stored lines are loaded first, because their quantities must be taken out of
            ' stock before they are deleted.
            sql = "SELECT * FROM COMPRASRECEPCIONDETALLE " & _
                    "WHERE CODRECEPCION = " & codigo_recepcion & ""

            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            ' In-memory copy of the old lines, with Lin numbered from 1, plus product and
            ' quantity. Quantity is a string column, so the database decimal becomes
            ' culture-formatted text.
            Dim tblWork As New DataTable("detanterior")
            Dim colLin As New DataColumn("Lin", GetType(System.Int64))
            Dim colCodProducto As New DataColumn("CodProducto", GetType(System.Int64))

            Dim CanRow As DataRow
            Dim col7 As New DataColumn("Cantidad", GetType(System.String))


            tblWork.Columns.Add(colLin)
            tblWork.Columns.Add(col7)
            tblWork.Columns.Add(colCodProducto)
            Dim i As Integer
            Dim larow As Integer
            Try

                While dr.Read
                    larow = tblWork.Rows.Count + 1
                    CanRow = tblWork.NewRow()
                    CanRow.Item("Lin") = larow
                    tblWork.Rows.Add(CanRow)
                    ' Lin equals the new row count, so index Lin-1 addresses the row just added.
                    tblWork.Rows(larow - 1)("CODPRODUCTO") = dr("CODPRODUCTO")
                    tblWork.Rows(larow - 1)("CANTIDAD") = dr("CANTIDAD")


                End While
            Catch ex As Exception
                ' Rethrowing sends a read error to the outer handler, which rolls back instead of
                ' rewriting lines against an incomplete old list.
                Throw
            Finally
                dr.Close()

            End Try

            ' Reverses the old reception. For example, an old line of 12,5 units lowers that
            ' branch's stock by 12.5 before the new quantities are added.
            For i = 0 To tblWork.Rows.Count - 1
                ' The database value comes back as text in the current culture, so the same
                ' dot-strip and comma-to-dot step is applied; it expects comma-decimal output.
                cantidad = tblWork.Rows(i).Item("Cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                sql = ""
                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD WHERE CODSUCURSAL = " & _
                        codigo_sucursal & " AND CODPRODUCTO = @CODPRODUCTO"
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CANTIDAD", ValorNumerico(cantidad))
                cmd.Parameters.AddWithValue("@CODPRODUCTO", tblWork.Rows(i).Item("Codproducto"))
                cmd.ExecuteNonQuery()
            Next
            sql = "" ' Inicializacion del objeto sql
            ' All old lines of the reception are removed at once; the new set replaces them rather
            ' than being merged.
            sql = "DELETE FROM COMPRASRECEPCIONDETALLE WHERE CODRECEPCION = " & codigo_recepcion & ""

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = "" ' Inicializacion del objeto sql
            ' Only the user and the reception date change on the header. Supplier, currency, rates
            ' and numbering stay as first inserted.
            sql = "UPDATE COMPRASRECEPCION SET " & _
                    "CODUSUARIO = " & codigo_usuario & ", " & _
                    "FECHARECEPCION = @FECHARECEPCION " & _
                    "WHERE CODRECEPCION = " & codigo_recepcion & " "

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@FECHARECEPCION", If(fecha_recepcion, ""))
            cmd.ExecuteNonQuery()

            ' New lines store only product, quantity, observation and purchase code. Prorated cost
            ' and the two suggested prices stay NULL on rewritten lines.
            For i = 0 To detalles.Rows.Count - 1
                cantidad = detalles.Rows(i).Item("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                sugeprecio = detalles.Rows(i).Item("COMPRA")
                If sugeprecio = "0" Then
                    sugeprecio = "NULL"
                End If

                sql = "" ' Inicializacion del objeto sql
                sql = "INSERT INTO COMPRASRECEPCIONDETALLE" + _
                        "(CODDETRECEPCION, CODRECEPCION, CODPRODUCTO, CANTIDAD, OBSERVACION, CODCOMPRA) " +
                      "VALUES(" & maxcodpordetalle & ", " & codigo_recepcion & ", @CODPRODUCTO, " & _
                      "@CANTIDAD, " & _
                       "@OBSERVACION, @CODCOMPRA)"

                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(i).Item("CODPRODUCTO"))
                cmd.Parameters.AddWithValue("@CANTIDAD", ValorNumerico(cantidad))
                cmd.Parameters.AddWithValue("@OBSERVACION", detalles.Rows(i).Item("OBSERVACION") & "")
                cmd.Parameters.AddWithValue("@CODCOMPRA", ValorNumerico(sugeprecio))
                cmd.ExecuteNonQuery()

                maxcodpordetalle = maxcodpordetalle + 1

            Next

            ' Same insert-or-add stock logic as Insertar, applied to the new quantities after the
            ' old ones were removed.
            For i = 0 To detalles.Rows.Count - 1

                sql = "" ' Inicializacion del objeto sql
                sql = "SELECT ISNULL(CODPRODUCTO,0) AS EXISTE FROM PRODUCTOSUCURSAL WHERE CODSUCURSAL = " & _
                    codigo_sucursal & " AND CODPRODUCTO = @CODPRODUCTO"


                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(i).Item("CODPRODUCTO"))
                dr = cmd.ExecuteReader
                Dim encontro As Integer
                encontro = 0
                Try
                    While dr.Read()
                        If dr("existe") = 0 Then
                            encontro = 0
                        Else
                            encontro = 1
                        End If

                    End While
                Catch ex As Exception
                    MsgBox(ex.ToString)
                Finally
                    dr.Close()

                End Try

                cantidad = detalles.Rows(i).Item("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                If encontro = 0 Then
                    sql = "" ' Inicializacion del objeto sql
                    sql = "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) " & _
                            "VALUES (@CODPRODUCTO, " & codigo_sucursal & ", @CANTIDAD, 0, @FECHARECEPCION, '" & strFecha & "')"

                Else

                    sql = "" ' Inicializacion del objeto sql
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD WHERE CODSUCURSAL = " & _
                        codigo_sucursal & " AND CODPRODUCTO = @CODPRODUCTO"

                End If
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@FECHARECEPCION", If(fecha_recepcion, ""))
                cmd.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(i).Item("Codproducto"))
                cmd.Parameters.AddWithValue("@CANTIDAD", ValorNumerico(cantidad))
                cmd.ExecuteNonQuery()

            Next

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try

                ' Rolls back the subtractions, deletes and inserts together, leaving the reception
                ' and stock as they were before the call.
                myTrans.Rollback("ComprobanteCompras")
            Catch exc As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If

            End Try

            ' The message is shown only after the rollback attempt and only when the rollback did
            ' not itself fail with a SqlException.
            MsgBox("Error" & vbCrLf & ex.Message)
            Return False
        Finally
            ser.Cerrar(cnn) ' Cierre de conexion
        End Try
    End Function

    ' Procedimiento para eliminar registros
    Public Function Eliminar(ByVal codigo As Long, ByVal codigo_sucursal As Long, ByVal detalles As DataTable) As Boolean
        ' Eliminar removes a reception and takes its quantities out of branch stock in one
        ' transaction. The quantities come from the caller's table, not from the stored lines, so
        ' they must match what was received.
        cnn = New SqlConnection()
        cnn = ser.Abrir()

        'agregado
        Dim cmd As SqlCommand = cnn.CreateCommand()
        Dim myTrans As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarRecepcion")
        cmd.Connection = cnn
        cmd.Transaction = myTrans


        Try
            Dim i As Integer
            ' Each listed line lowers stock by its quantity. A product with no PRODUCTOSUCURSAL
            ' row is simply not updated.
            For i = 0 To detalles.Rows.Count - 1
                cantidad = detalles.Rows(i).Item("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                sql = ""
                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD WHERE CODSUCURSAL = " & _
                    codigo_sucursal & " AND CODPRODUCTO = @CODPRODUCTO"

                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CANTIDAD", ValorNumerico(cantidad))
                cmd.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(i).Item("Codproducto"))
                cmd.ExecuteNonQuery()
            Next

            sql = "" ' Inicializacion del objeto sql
            ' Deletes run in child-to-header order: percentages, then lines, then the header.
            sql = "DELETE FROM COMPRASRECEPCIONPORCENPRECIO WHERE CODRECEPCION = " & codigo & ""

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = "" ' Inicializacion del objeto sql
            sql = "DELETE FROM COMPRASRECEPCIONDETALLE WHERE CODRECEPCION = " & codigo & ""

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = "" ' Inicializacion del objeto sql
            sql = "DELETE FROM COMPRASRECEPCION WHERE CODRECEPCION = " & codigo & ""

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try

                myTrans.Rollback("EliminarRecepcion")
            Catch exc As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If

            End Try
            ' Errors are not shown here; the rollback is attempted and False returned without a
            ' message.
            Return False
        Finally
            ser.Cerrar(cnn) ' Cierre de conexion
        End Try
    End Function

    ' Procedimiento para recorrer registros por codigo
    Public Function DsRecorrerCodigo(ByVal codigo_empresa As Long) As DataSet
        ' Lists the reception keys of one company, in whatever order the server returns them.
        ' Query errors are swallowed, so a caller cannot tell a failed query from a company with
        ' no receptions.
        cnn = New SqlConnection()
        cnn = ser.Abrir()
        da = New SqlDataAdapter()
        sql = "" ' Inicializacion del objeto sql
        sql = "SELECT CODRECEPCION FROM COMPRASRECEPCION WHERE CODEMPRESA = " & codigo_empresa & ""

        Try
            da = New SqlDataAdapter(sql, cnn)
            ds = New DataSet
            da.Fill(ds)

        Catch ex As Exception
        Finally
            ser.Cerrar(cnn) ' Cierre de conexion
        End Try
        Return ds
    End Function

    ' Procedimiento para recorrer registros por descomprobante
    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataSet
        cnn = New SqlConnection()
        cnn = ser.Abrir()
        da = New SqlDataAdapter()
        sql = "" ' Inicializacion del objeto sql
        ' Header view for one reception. The inner joins to voucher type, branch, supplier and
        ' currency mean a header missing any of them returns no row. Style 103 formats the date as
        ' dd/mm/yyyy.
        sql = "SELECT T.CODCOMPROBANTE, RTRIM(T.NUMTIPOCOMPRO) AS NUMCOMPROBANTE, " & _
                " RTRIM(T.DESCOMPROBANTE) AS DESCOMPROBANTE, S.CODSUCURSAL, " & _
                " RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, " & _
                " RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, P.CODPROVEEDOR, " & _
                " RTRIM(P.NUMPROVEEDOR) AS NUMPROVEEDOR, RTRIM(RTRIM(P.APELLIDO) + ' ' + RTRIM(P.NOMBRE)) AS PROVEEDOR, " & _
                "CR.NUMRECEPCION, CONVERT(VARCHAR(10), CR.FECHARECEPCION, 103) AS FECHARECEPCION , CR.CODMONEDA, " & _
                " RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, " & _
                " CR.COTIZACION1, CR.COTIZACION2 " & _
                " FROM COMPRASRECEPCION CR " & _
                "INNER JOIN TIPOCOMPROBANTE T ON CR.CODCOMPROBANTE = T.CODCOMPROBANTE " & _
                "INNER JOIN SUCURSAL S ON CR.CODSUCURSAL = S.CODSUCURSAL " & _
                "INNER JOIN PROVEEDOR P ON CR.CODPROVEEDOR = P.CODPROVEEDOR  " & _
                "INNER JOIN MONEDA M ON CR.CODMONEDA = M.CODMONEDA " & _
                "WHERE CR.CODRECEPCION = " & codigo & ""

        Try
            da = New SqlDataAdapter(sql, cnn)
            ds = New DataSet
            da.Fill(ds)

        Catch ex As Exception
        Finally
            ser.Cerrar(cnn) ' Cierre de conexion
        End Try

        ' The DataSet lives in a field, so errors are swallowed and the caller gets whatever the
        ' field then holds.
        Return ds
    End Function

    ' Procedimiento para recorrer registros por codigo
    Public Function DrRecorrerDetalle(ByVal codigo As Long) As SqlDataReader
        ser = New BD.ABD()
        cnn = ser.Abrir()
        sql = "" ' Inicializacion del objeto sql
        ' Line view of one reception. Purchase, voucher, purchase-detail and IVA joins are outer,
        ' so a line with no source purchase still appears, with 0 or '' defaults. COSTOBRUTO comes
        ' from the purchase line for the same product.
        sql = "SELECT CID.CODDETRECEPCION, P.CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " & _
              "RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, CID.CANTIDAD, I.PORCENTAJEIVA AS IVA, I.COHEFICIENTE, " & _
              "RTRIM(CID.OBSERVACION) AS OBSERVACION, ISNULL(CID.COSTOPRORRATEADO, 0) AS COSTOPRORRATEADO, " & _
              "ISNULL(CID.PRECIOMAY, 0) AS PRECIOMAY, ISNULL(CID.PRECIOMIN, 0) AS PRECIOMIN, " & _
              "ISNULL(T.CODCOMPROBANTE, 0) AS CODCOMPROBANTE, " & _
              "ISNULL(RTRIM(T.NUMTIPOCOMPRO), '') AS NUMCOMPROBANTE, " & _
              "ISNULL(RTRIM(T.DESCOMPROBANTE), '') AS DESCOMPROBANTE, " & _
              "ISNULL(C.CODCOMPRA, 0) AS CODCOMPRA, ISNULL(RTRIM(C.NUMCOMPRA), '') AS NUMCOMPRA, " & _
              "P.CODMONEDA, ISNULL(CD.COSTOBRUTO,0) AS COSTOBRUTO " & _
              "FROM COMPRASRECEPCIONDETALLE CID INNER JOIN PRODUCTOS P " & _
              "ON CID.CODPRODUCTO = P.CODPRODUCTO LEFT OUTER JOIN COMPRAS C ON CID.CODCOMPRA = C.CODCOMPRA " & _
              "LEFT OUTER JOIN COMPRASDETALLE CD ON CD.CODCOMPRA = C.CODCOMPRA AND CD.CODPRODUCTO = P.CODPRODUCTO " & _
              "LEFT OUTER JOIN TIPOCOMPROBANTE T ON C.CODCOMPROBANTE = T.CODCOMPROBANTE " & _
              "LEFT OUTER JOIN IVA I ON P.CODIVA = I.CODIVA " & _
              "WHERE CID.CODRECEPCION = " & codigo & ""

        Try
            cmd = New SqlCommand(sql, cnn)
            ' The reader closes the connection when the caller closes it, so the caller owns the
            ' reader and must close it to release the connection.
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            Return dr
        Catch ex As Exception
            ' On error the connection is closed here and the function returns Nothing, which
            ' callers must handle.
            MsgBox(ex.ToString)
            ser.Cerrar(cnn) ' Cierre de conexion
        Finally
        End Try
    End Function

    ' Function para verificar las cantidades
    Public Function VerificaCantidad(ByVal codigo_compra As Long, ByVal codigo_producto As Long, ByVal cantidad As String) As String
        ' Same comma-decimal normalization as the grid values, so "1.500,5" reaches the query as
        ' 1500.5.
        cantidad = cantidad.Replace(".", "")
        cantidad = cantidad.Replace(",", ".")
        ser = New BD.ABD()
        cnn = ser.Abrir() ' Apertura de conexion
        sql = "" ' Inicializacion del objeto sql
        ' Returns '0' when the entered quantity fits, otherwise a warning text. A purchase code of
        ' 0 compares against totals over all purchases and receptions of the product; otherwise it
        ' uses that purchase only. For example, bought 100, received 60, entering 50 gives
        ' 100-60-50 = -10 and the third message. Nothing received yet and entering 120 of 100
        ' gives the second message.
        sql = "DECLARE @CODCOMPRA AS NUMERIC(18), " & _
                vbTab & "@CODPRODUCTO AS NUMERIC(18), " & _
                vbTab & "@CANTIDADCOMPRA AS NUMERIC(18,5), " & _
                vbTab & "@CANTIDADCOMPRARECIBIDA AS NUMERIC(18,5), " & _
                vbTab & "@CANTIDADINGRESADA AS NUMERIC(18,5), " & _
                vbTab & "@MENSAJE AS VARCHAR(100) " & _
                " SET @CODCOMPRA = " & codigo_compra & _
                " SET @CODPRODUCTO = " & codigo_producto & _
                " SET @CANTIDADINGRESADA = @VALORINGRESADO" & _
                " SET @MENSAJE = '0' " & _
                " IF @CODCOMPRA = 0 " & _
                vbTab & "BEGIN " & _
                vbTab & vbTab & "SET @CANTIDADCOMPRA = " & _
                vbTab & "ISNULL((SELECT SUM(CANTIDADCOMPRA) FROM COMPRASDETALLE " & _
                vbTab & vbTab & vbTab & vbTab & vbTab & "WHERE CODPRODUCTO = @CODPRODUCTO GROUP BY CODPRODUCTO), 0) " & _
                " " & _
                vbTab & vbTab & "SET @CANTIDADCOMPRARECIBIDA = " & _
                vbTab & "ISNULL((SELECT SUM(CANTIDAD) FROM COMPRASRECEPCIONDETALLE " & _
                vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "WHERE CODPRODUCTO = @CODPRODUCTO " & _
                vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "GROUP BY CODPRODUCTO), 0) " & _
                vbTab & "END " & _
                "ELSE " & _
                vbTab & "BEGIN " & _
                vbTab & vbTab & "SET @CANTIDADCOMPRA = " & _
                vbTab & "ISNULL((SELECT CANTIDADCOMPRA FROM COMPRASDETALLE " & _
                vbTab & vbTab & vbTab & vbTab & vbTab & "WHERE CODCOMPRA = @CODCOMPRA " & _
                vbTab & vbTab & vbTab & vbTab & vbTab & "AND CODPRODUCTO = @CODPRODUCTO), 0) " & _
                " " & _
                vbTab & vbTab & "SET @CANTIDADCOMPRARECIBIDA = " & _
                vbTab & "ISNULL((SELECT SUM(CANTIDAD) FROM COMPRASRECEPCIONDETALLE " & _
                vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "WHERE CODCOMPRA = @CODCOMPRA " & _
                vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "AND CODPRODUCTO = @CODPRODUCTO " & _
                vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "GROUP BY CODCOMPRA, CODPRODUCTO), 0) " & _
                vbTab & "END " & _
                " IF @CANTIDADCOMPRA = 0 " & _
                "   BEGIN " & _
                "       SET @MENSAJE = 'Atención!!! No existen facturas de compra para el producto ingresado...' " & _
                "   END ELSE IF @CANTIDADCOMPRARECIBIDA = 0 " & _
                "   BEGIN " & _
                "       IF (@CANTIDADCOMPRA - @CANTIDADINGRESADA) < 0 " & _
                "           BEGIN " & _
                "               SET @MENSAJE = 'Atención!!! La cantidad ingresada es mayor a la cantidad comprada...' " & _
                "           END " & _
                "  END ELSE IF (@CANTIDADCOMPRA - @CANTIDADCOMPRARECIBIDA - @CANTIDADINGRESADA) < 0 " & _
                "   BEGIN " & _
                "       SET @MENSAJE = 'Atención!!! La cantidad ingresada es mayor a la cantidad comprada mas la cantidad que ya fue recibida...' " & _
                "   END " & _
                "SELECT @MENSAJE AS MENSAJE "

        Try
            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@VALORINGRESADO", ValorNumerico(cantidad))
            dr = cmd.ExecuteReader
            Dim mensaje As String
            ' Only one row is produced, so the loop leaves the single message. On an error the
            ' function returns Nothing after showing it.
            While dr.Read()
                mensaje = dr("MENSAJE")
            End While
            Return mensaje
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(cnn) ' Cierre de conexion
        End Try
    End Function
    ' Function para devolver cantidades
    Public Function DevuelveCantidad(ByVal codigo_compra As Long, ByVal codigo_producto As Long) As Decimal
        ser = New BD.ABD()
        cnn = ser.Abrir() ' Apertura de conexion
        sql = "" ' Inicializacion del objeto sql
        ' Computes the quantity still to receive with the same purchase-or-all-purchases rule as
        ' VerificaCantidad. No purchase gives 0, nothing received gives the full purchased amount,
        ' otherwise the purchased amount minus the received amount. For example, 100 bought and 60
        ' received gives 40, and over-receiving gives a negative value.
        sql = "DECLARE @CODCOMPRA AS NUMERIC(18), " & _
                vbTab & "@CODPRODUCTO AS NUMERIC(18), " & _
                vbTab & "@CANTIDADCOMPRA AS NUMERIC(18,5), " & _
                vbTab & "@CANTIDADCOMPRARECIBIDA AS NUMERIC(18,5), " & _
                vbTab & "@CANTIDAD AS NUMERIC(18,5) " & _
                " SET @CODCOMPRA = " & codigo_compra & _
                " SET @CODPRODUCTO = " & codigo_producto & "" & _
                " IF @CODCOMPRA = 0 " & _
                vbTab & "BEGIN " & _
                vbTab & vbTab & "SET @CANTIDADCOMPRA = " & _
                vbTab & "ISNULL((SELECT SUM(CANTIDADCOMPRA) FROM COMPRASDETALLE " & _
                vbTab & vbTab & vbTab & vbTab & vbTab & "WHERE CODPRODUCTO = @CODPRODUCTO GROUP BY CODPRODUCTO), 0) " & _
                " " & _
                vbTab & vbTab & "SET @CANTIDADCOMPRARECIBIDA = " & _
                vbTab & "ISNULL((SELECT SUM(CANTIDAD) FROM COMPRASRECEPCIONDETALLE " & _
                vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "WHERE CODPRODUCTO = @CODPRODUCTO " & _
                vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "GROUP BY CODPRODUCTO), 0) " & _
                vbTab & "END " & _
                "ELSE " & _
                vbTab & "BEGIN " & _
                vbTab & vbTab & "SET @CANTIDADCOMPRA = " & _
                vbTab & "ISNULL((SELECT CANTIDADCOMPRA FROM COMPRASDETALLE " & _
                vbTab & vbTab & vbTab & vbTab & vbTab & "WHERE CODCOMPRA = @CODCOMPRA " & _
                vbTab & vbTab & vbTab & vbTab & vbTab & "AND CODPRODUCTO = @CODPRODUCTO), 0) " & _
                " " & _
                vbTab & vbTab & "SET @CANTIDADCOMPRARECIBIDA = " & _
                vbTab & "ISNULL((SELECT SUM(CANTIDAD) FROM COMPRASRECEPCIONDETALLE " & _
                vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "WHERE CODCOMPRA = @CODCOMPRA " & _
                vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "AND CODPRODUCTO = @CODPRODUCTO " & _
                vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "GROUP BY CODCOMPRA, CODPRODUCTO), 0) " & _
                vbTab & "END " & _
                " IF @CANTIDADCOMPRA = 0 " & _
                "   BEGIN " & _
                "       SET @CANTIDAD = 0 " & _
                "   END ELSE IF @CANTIDADCOMPRARECIBIDA = 0 " & _
                "   BEGIN " & _
                "       SET @CANTIDAD = @CANTIDADCOMPRA " & _
                "   END ELSE " & _
                "   BEGIN " & _
                "       SET @CANTIDAD = (@CANTIDADCOMPRA - @CANTIDADCOMPRARECIBIDA) " & _
                "   END " & _
                "SELECT @CANTIDAD AS CANTIDAD "

        ' Local that shadows the class-level text field; it holds the single CANTIDAD value as a
        ' Decimal. On error the function returns 0 after the message, so 0 also means failure.
        Dim cantidad As Decimal

        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            While dr.Read()
                cantidad = dr("CANTIDAD")
            End While
            Return cantidad
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(cnn) ' Cierre de conexion
        End Try
    End Function

    ''' <summary>
    ''' Reads the cost, IVA and suggested-price data of one product on one purchase, with 0 defaults
    ''' for NULL values. The joins are implicit inner joins, so a product without a matching IVA row
    ''' returns no row. The reader owns the connection, which closes when the caller closes the
    ''' reader.
    ''' </summary>
    Public Function TraeDatosProductoFactura(ByVal codigo_compra As Long, ByVal codigo_producto As Long) As SqlDataReader
        ser = New BD.ABD()
        cnn = ser.Abrir() ' Apertura de conexion
        sql = "" ' Inicializacion del objeto sql
        sql = " SELECT isnull(cd.costoprorrateado,0) as costoprorrateado, isnull(cd.costounitario,0) as costounitario, isnull(cd.costobruto,0) as costobruto, " & _
                " isnull(i.porcentajeiva,0) as porcentajeiva, isnull(i.coheficiente,0) as coheficienteiva, " & _
                " isnull(cd.preciomay,0) as preciomay, isnull(cd.preciomin,0) as preciomin, p.codmoneda " & _
                " FROM COMPRASDETALLE cd, productos p, iva i " & _
                " WHERE cd.CODCOMPRA = " & codigo_compra & "" & _
                "  AND cd.CODPRODUCTO = " & codigo_producto & "" & _
                "  and cd.codproducto = p.codproducto and p.codiva = i.codiva "

        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            Return dr
        Catch ex As Exception
            MsgBox(ex.ToString)
            ser.Cerrar(cnn) ' Cierre de conexion
        Finally
        End Try
    End Function

    Public Function drPorcentajePrecio(ByVal codigoCompra As Long) As SqlDataReader
        'COMPRASRECEPCIONPORCENPRECIO 
        ser = New BD.ABD()
        cnn = ser.Abrir()
        sql = ""
        ' Loads the stored percentages with the customer type's number and description, filtered
        ' on CODRECEPCION by the value passed in. The caller must close the reader to release the
        ' connection.
        sql = "SELECT T.CODTIPOCLIENTE, RTRIM(T.NUMTIPOCLIENTE) AS NUMTIPOCLIENTE, " & _
                "RTRIM(T.DESTIPOCLIENTE) AS DESTIPOCLIENTE, " & _
                "C.PORCENTAJERECARGO AS PORCENTAJE " & _
                "FROM COMPRASRECEPCIONPORCENPRECIO C " & _
                "INNER JOIN TIPOCLIENTE T ON C.CODTIPOCLIENTE = T.CODTIPOCLIENTE " & _
                "WHERE C.CODRECEPCION = " & codigoCompra & ""

        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            Return dr
        Catch ex As Exception
            MsgBox(ex.ToString)
            ser.Cerrar(cnn) ' Cierre de conexion
        Finally
        End Try
    End Function

    Public Function drDetalleFactura(ByVal codigo As Long) As SqlDataReader
        ser = New BD.ABD()
        cnn = ser.Abrir()
        sql = "" ' Inicializacion del objeto sql
        ' Returns the lines of one purchase in LINEANUMERO order, with product, IVA and voucher
        ' details joined. All joins are inner, so a line whose product, IVA or voucher row is
        ' missing is left out.
        sql = "SELECT CO.CODCOMPROBANTE, T.NUMTIPOCOMPRO AS NUMCOMPROBANTE, CO.NUMCOMPRA, " & _
                "C.CANTIDADCOMPRA AS CANTIDAD, ISNULL(C.COSTOPROMEDIO,0) AS COSTOPROMEDIO, " & _
                "C.CODCOMPRA, C.CODPRODUCTO, ISNULL(C.COSTOPRORRATEADO,0) AS COSTOPRORRATEADO, " & _
                "C.IVA, C.FECGRA, C.COSTOUNITARIO, C.COSTOBRUTO, I.COHEFICIENTE, " & _
                " RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, " & _
                "P.CODMONEDA, P.CODIVA, C.PRECIOMAY, C.PRECIOMIN, C.COSTOBRUTO " & _
                "FROM COMPRASDETALLE C, COMPRAS CO, PRODUCTOS P, IVA I, TIPOCOMPROBANTE T WHERE C.CODCOMPRA = " & codigo & " " & _
                "AND C.CODPRODUCTO = P.CODPRODUCTO AND C.CODCOMPRA = CO.CODCOMPRA " & _
                "AND T.CODCOMPROBANTE = CO.CODCOMPROBANTE AND I.CODIVA = P.CODIVA  order by C.LINEANUMERO "

        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Return dr
        Catch ex As Exception
            MsgBox(ex.ToString)
            ser.Cerrar(cnn) ' Cierre de conexion
        Finally
        End Try
    End Function

    Public Function Productos_Datos(ByVal codigo_de_producto As Long, ByVal codigo_empresa As Long, ByVal CodSucursal As Long) As DataSet
        cnn = New SqlConnection()
        cnn = ser.Abrir()
        da = New SqlDataAdapter()
        sql = "" ' Inicializacion del objeto sql
        ' @EMPRE scopes every lookup subquery to the company, and each label is cast to
        ' VARCHAR(40) and defaulted to '' when the lookup finds nothing. The two price subqueries
        ' take the highest branch price. The one for types '1'/'MAY' is returned under the alias
        ' PRECIOMIN and the one for '2'/'MIN'/'DET' under PRECIOMAY, and callers read them by
        ' these aliases.
        sql = "DECLARE @empre numeric(9)" + _
                " set @empre = " & codigo_empresa & _
                " SELECT P.CODPRODUCTO, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, P.CODFAMILIA, " + _
                "P.CODLINEA, P.CODRUBRO, P.CODIVA, P.CODMEDIDA, P.CODMONEDA, " + _
                "P.CODESTADOPRODUCTO, isnull(P.CUENTAMERCADERIA,0)AS CODCUENTAMERCADERIA ," + _
                " isnull(P.CUENTAVENTA,0) AS CODCUENTAVENTA, " + _
                "isnull(P.CUENTACOSTO,0) as CODCUENTACOSTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " + _
                "P.COSTOANTERIOR, isnull(P.STOCKMINIMO,0) as STOCKMINIMO, isnull(P.STOCKMAXIMO,0) AS STOCKMAXIMO , " + _
                "P.FECHAINGRESO, ISNULL(RTRIM(P.CODIGOORIGINAL),'') AS CODIGOORIGINAL, " + _
                "isnull(P.PORCENCOMI,0) AS PORCENCOMI,P.ULTIMOCOSTO, P.PRODUCTOACTIVO, " + _
                " ISNULL(P.COSTOPP,0) AS COSTOPP, " + _
                "isnull(rtrim(cast((SELECT RTRIM(F.NUMFAMILIA) AS NUMFAMILIA " + _
                "FROM FAMILIA F " + _
                "WHERE P.CODFAMILIA = F.CODFAMILIA " + _
                "AND F.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMFAMILIA, " + _
                "isnull(rtrim(cast((SELECT RTRIM(F.DESFAMILIA) AS DESFAMILIA " + _
                "FROM FAMILIA F " + _
                "WHERE P.CODFAMILIA = F.CODFAMILIA " + _
                "AND F.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESFAMILIA, " + _
                "isnull(rtrim(cast((SELECT RTRIM(L.NUMLINEA) AS NUMLINEA " + _
                "FROM LINEA L " + _
                "WHERE P.CODLINEA = L.CODLINEA " + _
                "AND L.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMLINEA, " + _
                "isnull(rtrim(cast((SELECT RTRIM(L.DESLINEA) AS DESLINEA " + _
                "FROM LINEA L " + _
                "WHERE P.CODLINEA = L.CODLINEA " + _
                "AND L.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESLINEA, " + _
                "isnull(rtrim(cast((SELECT RTRIM(R.NUMRUBRO) AS NUMRUBRO " + _
                "FROM RUBRO R " + _
                "WHERE P.CODRUBRO = R.CODRUBRO " + _
                "AND R.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMRUBRO, " + _
                "isnull(rtrim(cast((SELECT RTRIM(R.DESRUBRO) AS DESRUBRO " + _
                "FROM RUBRO R " + _
                "WHERE P.CODRUBRO = R.CODRUBRO " + _
                "AND R.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESRUBRO, " + _
                "isnull(rtrim(cast((SELECT RTRIM(I.NUMIVA) AS NUMIVA " + _
                "FROM IVA I " + _
                "WHERE P.CODIVA = I.CODIVA " + _
                "AND I.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMIVA, " + _
                "isnull(rtrim(cast((SELECT RTRIM(I.DESIVA) AS DESIVA " + _
                "FROM IVA I " + _
                "WHERE P.CODIVA = I.CODIVA " + _
                "AND I.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESIVA, " + _
                "isnull((SELECT ISNULL(I.PORCENTAJEIVA,0) AS PORCENTAJEIVA " + _
                "FROM IVA I " + _
                "WHERE P.CODIVA = I.CODIVA " + _
                "AND I.CODEMPRESA = @EMPRE),0) AS PORCENTAJEIVA, " + _
                 "isnull((SELECT ISNULL(I.COHEFICIENTE,0) AS COHEFICIENTEIVA " + _
                "FROM IVA I " + _
                "WHERE P.CODIVA = I.CODIVA " + _
                "AND I.CODEMPRESA = @EMPRE),0) AS COHEFICIENTEIVA, " + _
                "isnull(rtrim(cast((SELECT RTRIM(M.NUMMONEDA) AS NUMMONEDA " + _
                "FROM MONEDA M " + _
                "WHERE P.CODMONEDA = M.CODMONEDA " + _
                "AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMONEDA, " + _
                "isnull(rtrim(cast((SELECT RTRIM(M.DESMONEDA) AS DESMONEDA " + _
                "FROM MONEDA M " + _
                "WHERE P.CODMONEDA = M.CODMONEDA " + _
                "AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMONEDA, " + _
                "isnull(rtrim(cast((SELECT RTRIM(U.NUMMEDIDA) AS NUMMEDIDA " + _
                "FROM UNIDADMEDIDA U " + _
                "WHERE P.CODMEDIDA = U.CODMEDIDA " + _
                "AND U.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMEDIDA, " + _
                "isnull(rtrim(cast((SELECT RTRIM(U.DESMEDIDA) AS DESMEDIDA " + _
                "FROM UNIDADMEDIDA U " + _
                "WHERE P.CODMEDIDA = U.CODMEDIDA " + _
                "AND U.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMEDIDA, " + _
                "isnull(rtrim(cast((SELECT RTRIM(E.NUMESTADOPRODUCTO) AS NUMESTADPRODUCTO " + _
                "FROM ESTADOPRODUCTO E " + _
                "WHERE P.CODESTADOPRODUCTO = E.CODESTADOPRODUCTO " + _
                "AND E.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMESTADOPRODUCTO, " + _
                "isnull(rtrim(cast((SELECT RTRIM(E.DESESTADOPRODUCTO) AS DESESTADPRODUCTO " + _
                "FROM ESTADOPRODUCTO E " + _
                "WHERE P.CODESTADOPRODUCTO = E.CODESTADOPRODUCTO " + _
                "AND E.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESESTADOPRODUCTO, " + _
                "isnull(rtrim(cast((SELECT RTRIM(D.NUMDESCUENTO) AS NUMDESCUENTO " + _
                "FROM DESCUENTOPRODUCTO D " + _
                "WHERE P.CODDESCUENTO = D.CODDESCUENTO " + _
                "AND D.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMDESCUENTO, " + _
                "isnull((SELECT ISNULL(D.PORCENTAJEDESCUENTO,0) AS PORCENTAJEDESCUENTO " + _
                "FROM DESCUENTOPRODUCTO D " + _
                "WHERE P.CODDESCUENTO = D.CODDESCUENTO " + _
                "AND D.CODEMPRESA = @EMPRE),0) AS PORCENTAJEDESCUENTO, " + _
                 "isnull(rtrim(cast((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA1 " + _
                "FROM PLANCUENTAS PLA " + _
                "WHERE P.CUENTAMERCADERIA = PLA.CODPLANCUENTA " + _
                "AND PLA.CODEMPRESA = @EMPRE) as varchar(40))),'') AS NUMCTAMER, " + _
                "isnull(rtrim(cast((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA1 " + _
                "FROM PLANCUENTAS PLA " + _
                "WHERE P.CUENTAMERCADERIA = PLA.CODPLANCUENTA " + _
                "AND PLA.CODEMPRESA = @EMPRE) as varchar(40))),'') AS DESCTAMER, " + _
                "isnull(rtrim(cast((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA2 " + _
                "FROM PLANCUENTAS PLA " + _
                "WHERE P.CUENTAVENTA = PLA.CODPLANCUENTA " + _
                "AND PLA.CODEMPRESA = @EMPRE) as varchar(40))),'') AS NUMCTAVTA, " + _
                "isnull(rtrim(cast((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA2 " + _
                "FROM PLANCUENTAS PLA " + _
                "WHERE P.CUENTAVENTA = PLA.CODPLANCUENTA " + _
                "AND PLA.CODEMPRESA = @EMPRE) as varchar(40))),'') AS DESCTAVTA, " + _
                "isnull(rtrim(cast((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA3 " + _
                "FROM PLANCUENTAS PLA " + _
                "WHERE P.CUENTACOSTO = PLA.CODPLANCUENTA " + _
                "AND PLA.CODEMPRESA = @EMPRE) as varchar(40))),'') AS NUMCTACOSTO, " + _
                "isnull(rtrim(cast((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA3 " + _
                "FROM PLANCUENTAS PLA " + _
                "WHERE P.CUENTACOSTO = PLA.CODPLANCUENTA " + _
                "AND PLA.CODEMPRESA = @EMPRE) as varchar(40))),'') AS DESCTACOSTO, " + _
                "ISNULL((SELECT MAX(PR.PRECIOVENTA) FROM PRECIO PR, TIPOCLIENTE T, SUCURSAL S WHERE " & _
                "PR.CODSUCURSAL = S.CODSUCURSAL AND " & _
                "PR.CODTIPOCLIENTE = T.CODTIPOCLIENTE AND PR.CODPRODUCTO = P.CODPRODUCTO AND " & _
                "PR.CODEMPRESA =" & codigo_empresa & " AND " & _
                "(T.NUMTIPOCLIENTE = '1' OR UPPER(T.NUMTIPOCLIENTE) = UPPER('MAY')) AND " & _
                "S.CODSUCURSAL =" & CodSucursal & " GROUP BY P.CODPRODUCTO),0) AS PRECIOMIN, " & _
                "ISNULL((SELECT MAX(PR.PRECIOVENTA) FROM PRECIO PR, TIPOCLIENTE T, SUCURSAL S WHERE " & _
                "PR.CODSUCURSAL = S.CODSUCURSAL AND " & _
                "PR.CODTIPOCLIENTE = T.CODTIPOCLIENTE AND PR.CODPRODUCTO = P.CODPRODUCTO AND " & _
                "PR.CODEMPRESA =" & codigo_empresa & " AND " & _
                "(T.NUMTIPOCLIENTE = '2' OR UPPER(T.NUMTIPOCLIENTE) = UPPER('MIN') OR UPPER(T.NUMTIPOCLIENTE) = UPPER('DET')) AND " & _
                "S.CODSUCURSAL =" & CodSucursal & " GROUP BY P.CODPRODUCTO),0) AS PRECIOMAY " & _
                "FROM PRODUCTOS AS P " & _
                "WHERE P.CODPRODUCTO = " & codigo_de_producto & " AND P.CODEMPRESA = " & codigo_empresa & ""

        ' A query error propagates to the caller.
        Try
            da = New SqlDataAdapter(sql, cnn)
            ds = New DataSet
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn) ' Cierre de conexion
        End Try
        ' Returned only after a successful Fill, since errors leave the method before this line.
        Return ds
    End Function

End Class
