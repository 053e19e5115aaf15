' Edits stored sales and their related rows in SQL Server and lists sale codes for browsing.
' Modificar and GenerarGarantia each open a connection and a transaction named
' "Comprobanteventas", send every statement through one command bound to that transaction, and
' commit only at the end. On any error they roll back by that name and return False, and in every
' case they close the connection in Finally. The DsRecorrer functions each fill a fresh DataSet
' with one query of codventa values, filtered by company and state plus a branch, delivered or
' electronic condition.
Imports Funcion.Cadenas

Partial Public Class Ventas

    Function Modificar(ByVal cod_venta As Long, ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codSucursal As Integer, ByVal codCliente As Long, ByVal codComprobante As Integer,
                       ByVal numVenta As String, ByVal fechaVenta As Date, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal total_exenta As String, ByVal total_gravada As String, ByVal total_iva As String, ByVal total_descuento As String,
                       ByVal porcendescuento As String, ByVal codvendedor As Integer, ByVal estado As Integer, ByVal tipoVenta As String, ByVal detalles As DataTable, ByVal detcobranza As DataTable, ByVal modalidad As String,
                       ByVal codigo_ip As String, ByVal tipoprecio As Integer, ByVal direnvio As String, ByVal codigo_ip2 As String, ByVal codCompro As Integer, ByVal comisionprofesional As String,
                       ByVal codClienteprofesional As String, ByVal codruta As Long, ByVal codcondicion As Long, ByVal codlista As Long, ByVal codchofer As Long, ByVal numSucursal As Integer, ByVal promedioComision As String,
                       ByVal numSucursalPertenece As String, ByVal Timbrado As String, Optional ByVal codpresupuesto As Long = 0) As Boolean

        ' Each call replaces the shared connection, so the transaction, reader and command below
        ' all belong to this call's connection until Finally closes it.
        cnn = New SqlClient.SqlConnection()
        cnn = ser.Abrir


        Dim cmd As SqlClient.SqlCommand = cnn.CreateCommand()
        ' The name given here is the one passed to Rollback in the Catch; if either name changes,
        ' the other must change with it.
        Dim t As SqlClient.SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobanteventas")

        cmd.Connection = cnn
        cmd.Transaction = t

        ' The current moment is parsed with the shared format and kept as text, so every FECGRA
        ' written by this call carries the same timestamp.
        b = Date.Parse(Now, formato)
        strFecha = b

        Try
            sql = ""
            ' The previous detail lines are read before they are deleted, because the stock they
            ' took must be put back before the new lines are applied.
            sql = "select * from ventasdetalle where codventa = " & cod_venta & ""
            cmd.CommandText = sql
            dr = cmd.ExecuteReader

            Dim dtventaanterior As New DataTable("detanterior")
            Dim linventaanterior As DataColumn
            Dim codproductoanterior As DataColumn
            Dim cantiventaanterior As DataColumn

            linventaanterior = New DataColumn("Lin")
            linventaanterior.DataType = System.Type.GetType("System.Int64")

            codproductoanterior = New DataColumn("CodProducto")
            codproductoanterior.DataType = System.Type.GetType("System.Int64")

            cantiventaanterior = New DataColumn("Cantidad")
            cantiventaanterior.DataType = System.Type.GetType("System.String")

            dtventaanterior.Columns.Add(linventaanterior)
            dtventaanterior.Columns.Add(cantiventaanterior)
            dtventaanterior.Columns.Add(codproductoanterior)

            Dim f As DataRow

            ' iventaanterior and totalanterior start at zero; Nothing means zero for Int32.
            Dim iventaanterior As Int32 = Nothing
            Dim nextventaanterior As Int32
            Dim totalanterior As Int32 = Nothing

            Do While dr.Read

                ' Lin numbers the copied rows from 1, so row Lin - 1 is the row just added; for
                ' example the third reader row gets Lin 3 and is stored at index 2.
                iventaanterior = dtventaanterior.Rows.Count + 1

                f = dtventaanterior.NewRow
                f.Item("Lin") = iventaanterior
                dtventaanterior.Rows.Add(f)

                dtventaanterior.Rows(iventaanterior - 1).Item("Codproducto") = dr.Item("Codproducto")
                dtventaanterior.Rows(iventaanterior - 1).Item("Cantidad") = dr.Item("Cantidadventa")

            Loop

            ' The reader must be closed before the command runs another statement on the same
            ' connection.
            dr.Close()

            ' With no previous detail rows this gives -1, so the restore loop below does not run
            ' at all.
            totalanterior = dtventaanterior.Rows.Count - 1

            ' This restore runs for every estado, while the new quantities are taken off stock
            ' further down only when estado is 0.
            For nextventaanterior = 0 To totalanterior
                sql = ""
                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @cantidad" &
                    " WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = @codproducto" 'AGREGAR EN EL PRODUCTO SIENDO NEGATIVO PORQUE ESTA MODIFICANDO
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                ' Here the stored quantity goes through Reemplazar with comma to dot only, unlike
                ' the new detail quantities, which also lose their dots before the comma is
                ' swapped.
                cmd.Parameters.AddWithValue("@cantidad", Reemplazar(dtventaanterior.Rows(nextventaanterior).Item("Cantidad"), ",", "."))
                cmd.Parameters.AddWithValue("@codproducto", dtventaanterior.Rows(nextventaanterior).Item("Codproducto"))
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()
            Next

            sql = ""
            ' All old detail rows are dropped and rebuilt from the detalles table, so a line
            ' missing from detalles is removed from the sale.
            sql = "DELETE FROM ventasdetalle WHERE codventa = " & cod_venta & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' The amount arrives with dots as thousands separators and a comma for decimals; for
            ' example "1.234,5" becomes "1234,5" and then "1234.5".
            promedioComision = promedioComision.Replace(".", "")
            promedioComision = promedioComision.Replace(",", ".")

            sql = ""
            ' Numeric codes, the sale date and the timestamp are joined into the SQL text, while
            ' the totals, percentages, rates and text fields go in as parameters.
            sql = "UPDATE VENTAS SET CODMONEDA = " & codMoneda & ", CODUSUARIO = " & codUsuario & ", CODSUCURSAL = " & codSucursal & ", CODCLIENTE = " & codCliente & ", CODCOMPROBANTE = " & codComprobante & ", NUMVENTA = @numventa," &
            " PORCENTAJEDESCUENTO = @porcendescuento, FECHAVENTA = '" & fechaVenta & "', TIPOVENTA = @tipoventa, COTIZACION1 = @cotizacion1, COTIZACION2 = @cotizacion2," &
            " MODALIDADPAGO = @modalidad, ESTADO = " & estado & ", TOTALEXENTA = @totalexenta, TOTALGRAVADA = @totalgravada, TOTALIVA = @totaliva, CODRUTA = " & codruta & ", TOTALDESCUENTO = @totaldescuento," &
            " FECGRA = '" & strFecha & "', PROMEDIOCOMISION = @promediocomision, NROTIMBRADO = @timbrado, CODSUCCOBRADOR = " & codvendedor & " WHERE CODVENTA = " & cod_venta & ""
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@porcendescuento", porcendescuento)
            cmd.Parameters.AddWithValue("@totalexenta", total_exenta)
            cmd.Parameters.AddWithValue("@totalgravada", total_gravada)
            cmd.Parameters.AddWithValue("@totaliva", total_iva)
            cmd.Parameters.AddWithValue("@totaldescuento", total_descuento)
            cmd.Parameters.AddWithValue("@promediocomision", promedioComision)
            ' If() gives an empty string in place of Nothing, so these parameters always carry a
            ' value.
            cmd.Parameters.AddWithValue("@numventa", If(numVenta, ""))
            cmd.Parameters.AddWithValue("@tipoventa", If(tipoVenta, ""))
            cmd.Parameters.AddWithValue("@cotizacion1", If(Reemplazar(cotizacion1, ",", "."), ""))
            cmd.Parameters.AddWithValue("@cotizacion2", If(Reemplazar(cotizacion2, ",", "."), ""))
            cmd.Parameters.AddWithValue("@modalidad", If(modalidad, ""))
            cmd.Parameters.AddWithValue("@timbrado", If(Timbrado, ""))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            Dim z As Int32

            ' Each row of detalles becomes one detail row, and LINEANUMERO is z + 1, so lines are
            ' numbered from 1 in the table's row order.
            For z = 0 To detalles.Rows.Count - 1

                ' The same dot removal and comma-to-dot swap is applied to each amount column
                ' below; for example a quantity of "2,5" is sent as "2.5" and "1.000" as "1000".
                Dim x As String = detalles.Rows(z).Item("cantidad")
                x = x.Replace(".", "")
                x = x.Replace(",", ".")

                Dim w As String = detalles.Rows(z).Item("precioventabruto")
                w = w.Replace(".", "")
                w = w.Replace(",", ".")

                Dim q As String = detalles.Rows(z).Item("precioventaneto")
                q = q.Replace(".", "")
                q = q.Replace(",", ".")

                Dim p As String = detalles.Rows(z).Item("precioventalista")
                p = p.Replace(".", "")
                p = p.Replace(",", ".")

                Dim v As String = detalles.Rows(z).Item("costopromedio")
                v = v.Replace(".", "")
                v = v.Replace(",", ".")

                Dim costoultimo As String = detalles.Rows(z).Item("ultimocosto")
                costoultimo = costoultimo.Replace(".", "")
                costoultimo = costoultimo.Replace(",", ".")


                Dim porciva As String = detalles.Rows(z).Item("poriva")
                porciva = porciva.Replace(".", "")
                porciva = porciva.Replace(",", ".")

                Dim pordesc As String = detalles.Rows(z).Item("pordesc")
                pordesc = pordesc.Replace(".", "")
                pordesc = pordesc.Replace(",", ".")

                Dim porcencomi As String = detalles.Rows(z).Item("porcencomi")
                porcencomi = porcencomi.Replace(".", "")
                porcencomi = porcencomi.Replace(",", ".")

                sql = ""
                sql = "INSERT INTO VENTASDETALLE(CODPRODUCTO, CODVENTA, CODMONEDA, CANTIDADVENTA, PRECIOVENTABRUTO, PRECIOVENTANETO, PRECIOVENTALISTA, COSTOPROMEDIO, COSTOULTIMO, IVA, [DESC], PORCENCOMI, LINEANUMERO)" &
                " VALUES (@codproducto, " & cod_venta & ", @codmoneda, @cantidad, @brutoventa, @netoventa, @listaventa, @costopromedio, @costoultimo, @iva, @desc, @porcencomi, " & z & " + 1) "
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@codproducto", detalles.Rows(z).Item("Codproducto"))
                cmd.Parameters.AddWithValue("@codmoneda", detalles.Rows(z).Item("codmoneda"))
                cmd.Parameters.AddWithValue("@cantidad", x)
                cmd.Parameters.AddWithValue("@brutoventa", w)
                cmd.Parameters.AddWithValue("@netoventa", q)
                cmd.Parameters.AddWithValue("@listaventa", p)
                cmd.Parameters.AddWithValue("@costopromedio", v)
                cmd.Parameters.AddWithValue("@costoultimo", costoultimo)
                cmd.Parameters.AddWithValue("@iva", porciva)
                cmd.Parameters.AddWithValue("@desc", pordesc)
                cmd.Parameters.AddWithValue("@porcencomi", porcencomi)
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()
            Next

            ' estado is an Integer, so comparing it with "0" tests for zero; only in that state
            ' are the new quantities taken off branch stock and the installments rebuilt.
            If estado = "0" Then

                Dim i As Int32

                For i = 0 To detalles.Rows.Count - 1

                    sql = ""
                    ' When the product has no row in this branch the query returns no rows.
                    sql = "select isnull(codproducto,0) as existe" & " from productosucursal where codsucursal = " & codSucursal & " and codproducto = @codproducto"
                    cmd.CommandText = sql
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@codproducto", detalles.Rows(i).Item("Codproducto"))
                    dr = cmd.ExecuteReader

                    ' existe starts at zero.
                    Dim existe As Integer = Nothing

                    Try
                        ' If Read finds no row, reading the column throws, the empty Catch
                        ' swallows it, and existe stays 0, which sends the product to the insert
                        ' branch.
                        dr.Read()

                        If dr.Item("existe") = 0 Then

                            existe = 0

                        Else

                            existe = 1

                        End If

                    Catch

                    Finally

                        ' The reader is closed in Finally so the next statement can run on the
                        ' same connection whether or not the read failed.
                        dr.Close()

                    End Try

                    If existe = 0 Then

                        sql = ""
                        ' A new branch row starts with the sold quantity as negative stock; for
                        ' example selling 3 of a product the branch never stocked leaves CANTIDAD
                        ' at -3.
                        sql = "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA)" &
                        " VALUES (@codproducto, " & codSucursal & ", @cantidad *-1, 0, '" & fechaVenta & "', '" & strFecha & "')"

                    Else

                        sql = ""
                        sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @cantidad" &
                            " WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = @codproducto"

                    End If

                    cmd.CommandText = sql
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@codproducto", detalles.Rows(i).Item("Codproducto"))
                    ' Dots are removed before the comma is swapped, the same way as in the detail
                    ' insert above.
                    cmd.Parameters.AddWithValue("@cantidad", Reemplazar(Reemplazar(detalles.Rows(i).Item("Cantidad"), ".", ""), ",", "."))
                    cmd.ExecuteNonQuery()
                    cmd.Parameters.Clear()

                Next

            End If


            sql = ""
            ' Installment rows are always deleted, but they are written again only when estado is
            ' 0, so any other state leaves the sale with none.
            sql = "DELETE FROM FACTURACOBRAR WHERE CODVENTA = " & cod_venta & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            If estado = "0" Then

                Dim g As Int32

                For g = 0 To detcobranza.Rows.Count - 1

                    Dim y As String = detcobranza.Rows(g).Item("importe")
                    y = y.Replace(".", "")
                    y = y.Replace(",", ".")

                    sql = ""
                    ' The cleaned amount fills both IMPORTECUOTA and SALDOCUOTA, so each
                    ' installment starts with its balance equal to its amount.
                    sql = "INSERT INTO FACTURACOBRAR(CODVENTA, CODNUMEROCUOTA, CODUSUARIO, CODEMPRESA, FECHAVCTO, IMPORTECUOTA, SALDOCUOTA, FECGRA)" &
                    " VALUES (" & cod_venta & ", @cuota, " & codUsuario & ", " & codEmpresa & ", @vencimiento, @importe, @importe, '" & strFecha & "')"
                    cmd.CommandText = sql
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@cuota", detcobranza.Rows(g).Item("cuota"))
                    cmd.Parameters.AddWithValue("@vencimiento", detcobranza.Rows(g).Item("vencimiento"))
                    cmd.Parameters.AddWithValue("@importe", y)
                    cmd.ExecuteNonQuery()
                    cmd.Parameters.Clear()

                Next

            End If

            ' Commit comes only after all statements have succeeded, so stock, detail, header and
            ' installments change together or not at all.
            t.Commit()
            Return True

        Catch ex As Exception

            Try
                ' Rollback uses the name given to BeginTransaction above.
                t.Rollback("Comprobanteventas")
            Catch excon As SqlClient.SqlException
                ' Both paths of this Catch end by returning False; the caller sees only that value
                ' and never the exception text.
                If Not t.Connection Is Nothing Then 'EN BASE DE DATOS EL ROLLBACK SE EJECUTA SOLO

                    Return False

                End If
            End Try

            Return False

        Finally

            ' Finally runs after either Return, so the connection is closed on success and on
            ' failure.
            ser.Cerrar(cnn)

        End Try

    End Function

    ''' <summary>
    ''' Marks a sale as delivered and replaces its warranty rows, one per row of dtVentaGarantia,
    ''' together with an audit record, all in one transaction; a client code of "0" or a blank
    ''' warranty date is stored as NULL, and on error the message is shown in a box and False is
    ''' returned.
    ''' </summary>
    Public Function GenerarGarantia(
        ByVal cod_venta As Long, ByVal codClienteFinal As String, ByVal codClienteMayorista As String, ByVal codigo_empresa As Long, ByVal codUsuario As Long, dtVentaGarantia As DataTable) As Boolean

        cnn = New SqlClient.SqlConnection()
        cnn = ser.Abrir
        Dim cmd As SqlClient.SqlCommand = cnn.CreateCommand()
        Dim t As SqlClient.SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobanteventas")
        Dim fecInicio, fecFin As String

        cmd.Connection = cnn
        cmd.Transaction = t

        Dim valorClienteFinal As Object = codClienteFinal
        Dim valorClienteMayorista As Object = codClienteMayorista

        If codClienteFinal = "0" Then
            valorClienteFinal = DBNull.Value
        End If

        If codClienteMayorista = "0" Then
            valorClienteMayorista = DBNull.Value
        End If

        Try
            sql = ""
            ' The delivered flag and FECGRA are set before the warranty rows are rebuilt, and both
            ' steps commit or roll back together.
            sql = "UPDATE VENTAS SET ENTREGADO = 1, FECGRA = GETDATE() WHERE CODVENTA = " & cod_venta & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            ' Deleting first makes a repeat call replace the sale's warranties instead of adding
            ' duplicates.
            sql = "DELETE FROM VENTASGARANTIA WHERE CODVENTA = " & cod_venta
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            Dim i As Integer

            For i = 0 To dtVentaGarantia.Rows.Count - 1

                ' Appending "" turns DBNull into an empty string, which the checks below then turn
                ' back into DBNull for the insert.
                fecInicio = dtVentaGarantia.Rows(i)("FECINIGARANTIA") & ""
                fecFin = dtVentaGarantia.Rows(i)("FECFINGARANTIA") & ""

                Dim valorInicio As Object = fecInicio
                Dim valorFin As Object = fecFin

                If fecInicio = "" Then
                    valorInicio = DBNull.Value
                End If

                If fecFin = "" Then
                    valorFin = DBNull.Value
                End If

                sql = ""
                ' The key is MAX + 1 read under UPDLOCK and HOLDLOCK, whose locks are held until
                ' commit, so a second transaction waits here instead of reading the same maximum;
                ' for example a current maximum of 41 gives 42, and an empty table gives 0 + 1 =
                ' 1.
                sql = "DECLARE @CODVTAGARANTIA NUMERIC(18) " &
                    vbCrLf & "SET @CODVTAGARANTIA = (SELECT ISNULL(MAX(CODVTAGARANTIA), 0) + 1 FROM VENTASGARANTIA WITH (UPDLOCK, HOLDLOCK))" &
                    vbCrLf & "INSERT INTO VENTASGARANTIA(CODVTAGARANTIA, CODVENTA, CODPRODUCTO, CODEMPRESA, " &
                    vbCrLf & "SERIE, GARANTIA, TIPOGARANTIA, FECINIGARANTIA, FECFINGARANTIA, CODUSUARIO, " &
                    vbCrLf & "FECGRA, CODCLIENTEMAYORISTA, CODCLIENTEFINAL)" &
                    vbCrLf & "VALUES(@CODVTAGARANTIA, " & cod_venta & ", " &
                    vbCrLf & "@CODPRODUCTO, " & codigo_empresa & ", " &
                    vbCrLf & "@SERIE, @GARANTIA, " &
                    vbCrLf & "@TIPOGARANTIA, " &
                    vbCrLf & "@FECINIGARANTIA, " & vbCrLf & "@FECFINGARANTIA, " &
                    vbCrLf & "" & codUsuario & ", GETDATE(), @CODCLIENTEMAYORISTA, @CODCLIENTEFINAL)"
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODPRODUCTO", dtVentaGarantia.Rows(i)("CODPRODUCTO"))
                cmd.Parameters.AddWithValue("@SERIE", dtVentaGarantia.Rows(i)("SERIE") & "")
                cmd.Parameters.AddWithValue("@GARANTIA", dtVentaGarantia.Rows(i)("GARANTIA"))
                cmd.Parameters.AddWithValue("@TIPOGARANTIA", dtVentaGarantia.Rows(i)("TIPOGARANTIA") & "")
                cmd.Parameters.AddWithValue("@FECINIGARANTIA", valorInicio)
                cmd.Parameters.AddWithValue("@FECFINGARANTIA", valorFin)
                cmd.Parameters.AddWithValue("@CODCLIENTEMAYORISTA", valorClienteMayorista)
                cmd.Parameters.AddWithValue("@CODCLIENTEFINAL", valorClienteFinal)
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()

            Next

            ' The audit call receives the same command, so the audit record is written inside this
            ' transaction and rolls back with the warranties.
            auditoria.InsertarTabla(
                "Ventas Garantía",
                CStr(cod_venta),
                "Generación de Garantía.",
                CByte(1),
                CByte(0),
                CByte(0),
                codUsuario,
                codigo_empresa,
                cmd)

            t.Commit()
            Return True

        Catch exGeneracion As Exception

            Try
                t.Rollback("Comprobanteventas")
            Catch excon As SqlClient.SqlException
                If Not t.Connection Is Nothing Then 'EN BASE DE DATOS EL ROLLBACK SE EJECUTA SOLO
                    Return False
                End If
            End Try

            ' Unlike Modificar, the error message is shown to the user before False is returned.
            MsgBox("Error" & vbCrLf & exGeneracion.Message)
            Return False

        Finally
            ser.Cerrar(cnn)
        End Try

    End Function

    ''' <summary>
    ''' Lists the codventa of every sale of the company whose ESTADO is not 5, in no set order;
    ''' tipoprecio and con_presupuesto play no part in the query.
    ''' </summary>
    Function DsRecorrerCodigo(ByVal codigo_empresa As Long, Optional tipoprecio As Integer = 1, Optional con_presupuesto As String = "N") As DataSet

        cnn = New SqlClient.SqlConnection()
        cnn = ser.Abrir
        da = New SqlClient.SqlDataAdapter

        sql = ""
        sql = "select codventa" & " from ventas V where V.codempresa = " & codigo_empresa & " and V.ESTADO <> 5 " 'V.ESTADO NO SEA IGUAL A ANULADO

        ' There is no Catch, so a failed Fill reaches the caller after Finally closes the
        ' connection.
        Try
            da = New SqlClient.SqlDataAdapter(sql, cnn)
            ds = New DataSet()
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try

        Return ds

    End Function

    ''' <summary>
    ''' Lists the codventa of company sales that are not in state 5 and whose document type has
    ''' ELECTRONICO set to 1, newest code first.
    ''' </summary>
    Function DsRecorrerCodigoElectronico(ByVal codigo_empresa As Long, Optional tipoprecio As Integer = 1, Optional con_presupuesto As String = "N") As DataSet

        cnn = New SqlClient.SqlConnection()
        cnn = ser.Abrir
        da = New SqlClient.SqlDataAdapter

        sql = ""
        ' ISNULL counts a document type with a NULL ELECTRONICO as not electronic, so it is left
        ' out.
        sql = "select codventa from ventas V JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = V.CODCOMPROBANTE" &
            " where V.codempresa = " & codigo_empresa & " and V.ESTADO <> 5  AND ISNULL(TC.ELECTRONICO,0) = 1" &
            " ORDER BY CODVENTA DESC " 'V.ESTADO NO SEA IGUAL A ANULADO

        Try
            da = New SqlClient.SqlDataAdapter(sql, cnn)
            ds = New DataSet()
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try

        Return ds

    End Function

    ''' <summary>
    ''' Lists sale codes for the company with ESTADO neither 1 nor 5 and ENTREGADO equal to the
    ''' given flag, for example 0 for sales not yet delivered.
    ''' </summary>
    Function DsRecorrerCodigoEntregado(ByVal codigo_empresa As Long, ByVal tipoprecio As Integer, ByVal entregado As Short, Optional con_presupuesto As String = "N") As DataSet

        cnn = New SqlClient.SqlConnection()
        cnn = ser.Abrir
        da = New SqlClient.SqlDataAdapter

        sql = ""
        sql = "select codventa" & " from ventas V where V.codempresa = " & codigo_empresa & " and V.ESTADO NOT IN(1,5) AND V.ENTREGADO = " & entregado

        Try
            da = New SqlClient.SqlDataAdapter(sql, cnn)
            ds = New DataSet()
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try

        Return ds

    End Function

    ''' <summary>
    ''' Lists the company's sale codes for one branch, leaving out state 5; a branch value of
    ''' Nothing is sent as an empty string.
    ''' </summary>
    Function DsRecorrerCodigoSursalPertenece(ByVal codigo_empresa As Long, ByVal codSucPertenece As String, Optional tipoprecio As Integer = 1, Optional con_presupuesto As String = "N") As DataSet

        cnn = New SqlClient.SqlConnection()
        cnn = ser.Abrir
        da = New SqlClient.SqlDataAdapter

        sql = ""
        sql = "SELECT codventa FROM ventas V WHERE V.codempresa = " & codigo_empresa & " AND codsucursal = @codsucpertenece AND V.ESTADO <> 5 " 'V.ESTADO NO SEA IGUAL A ANULADO

        da = New SqlClient.SqlDataAdapter(sql, cnn)
        ' Unlike the overload below, which puts tipoprecio before the branch, this version turns
        ' Nothing into an empty string before binding.
        da.SelectCommand.Parameters.AddWithValue("@codsucpertenece", If(codSucPertenece, ""))
        ds = New DataSet()
        Try
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try

        Return ds

    End Function

    ''' <summary>
    ''' Same query as the overload above; the branch value goes to the parameter unchanged, and the
    ''' two overloads differ only in parameter order and types.
    ''' </summary>
    Public Function DsRecorrerCodigoSursalPertenece(ByVal codigo_empresa As Int64, ByVal tipoprecio As Integer, ByVal codSucPertenece As String, Optional ByVal con_presupuesto As String = "N") As DataSet

        cnn = New SqlConnection()
        cnn = ser.Abrir()

        da = New SqlDataAdapter
        sql = ""
        sql = "SELECT codventa FROM ventas V WHERE V.codempresa = " & codigo_empresa & " AND codsucursal = @CODSUCURSAL AND V.ESTADO <> 5 "
        da = New SqlDataAdapter(sql, cnn)
        da.SelectCommand.Parameters.AddWithValue("@CODSUCURSAL", codSucPertenece)
        ds = New DataSet
        Try
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds

    End Function

    ''' <summary>
    ''' Combines the branch filter with the delivered filter, so it returns the company's sale codes
    ''' for one branch whose ESTADO is neither 1 nor 5 and whose ENTREGADO matches the given flag.
    ''' </summary>
    Public Function DsRecorrerCodigoSursalPerteneceEntregado(ByVal codigo_empresa As Int64, ByVal tipoprecio As Integer, ByVal codSucPertenece As String, ByVal entregado As Int16, Optional ByVal con_presupuesto As String = "N") As DataSet

        cnn = New SqlConnection()
        cnn = ser.Abrir()

        da = New SqlDataAdapter
        sql = ""
        ' The company code and the delivered flag are joined into the SQL text, and only the
        ' branch value goes in as a parameter.
        sql = "SELECT codventa FROM ventas V WHERE V.codempresa = " & codigo_empresa & " AND codsucursal = @CODSUCURSAL AND V.ESTADO NOT IN(1,5) AND V.ENTREGADO = " & entregado
        da = New SqlDataAdapter(sql, cnn)
        da.SelectCommand.Parameters.AddWithValue("@CODSUCURSAL", codSucPertenece)
        ds = New DataSet
        Try
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds

    End Function

End Class
