' Edits an existing sale and records its warranties, each within one SQL transaction, and lists
' sale codes for browsing. Modificar first puts the old detail quantities back into branch stock.
' It then rewrites the header, the detail lines and the instalment rows, and takes the new
' quantities out of stock when the state is 0. GenerarGarantia marks the sale delivered and
' replaces its warranty rows, numbering each from the table's maximum. The four DsRecorrerCodigo
' functions fill a DataSet with sale codes for a company, filtered by state, delivery flag or
' branch. All methods reuse the class fields for the connection, SQL text, reader and adapter, and
' reassign them on each call.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Math
Imports System.Globalization
Imports sentAuditoria.Auditoria
Imports sentRangoComprobanteDetalle.RangoComprobanteDetalle
Imports Funcion.Cadenas
Imports BD.ABD

Partial Public Class VentasDistribuidora

#Region "Modificar"

    ''' <summary>
    ''' Returns True only after every step has committed. Any exception rolls back the transaction
    ''' and yields False instead of propagating. Several amounts arrive as text. The cotizaciones,
    ''' promedioComision and every detail and instalment value are converted from comma-decimal form
    ''' before being sent. The header totals and porcendescuento are passed unchanged.
    ''' </summary>
    Function Modificar(cod_venta As Long, codMoneda As Long, codUsuario As Long, codEmpresa As Long, codSucursal As Integer, codCliente As Long, codComprobante As Integer, numVenta As String, fechaVenta As Date, cotizacion1 As String, cotizacion2 As String, total_exenta As String, total_gravada As String, total_iva As String, total_descuento As String, porcendescuento As String,
                        codvendedor As Integer, estado As Integer, tipoVenta As String, detalles As DataTable, detcobranza As DataTable, modalidad As String, codigo_ip As String, tipoprecio As Integer, direnvio As String, codigo_ip2 As String, codCompro As Integer, comisionprofesional As String, codClienteprofesional As String, codruta As Long, codcondicion As Long, codlista As Long, codchofer As Long, numSucursal As Integer, promedioComision As String,
                        numSucursalPertenece As String, Optional codpresupuesto As Long = 0) As Boolean
        ' cnn is a class field, so the connection opened here is the one closed in the Finally
        ' block. Every command below shares it and its transaction.
        cnn = New SqlConnection
        cnn = ser.Abrir()
        Dim cmd As SqlCommand = cnn.CreateCommand()
        ' The transaction is named Comprobanteventas so that the Catch block can roll back by that
        ' name.
        Dim transaction As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobanteventas")
        cmd.Connection = cnn
        cmd.Transaction = transaction
        ' The current time, parsed with the class-level formato, goes into strFecha. It is written
        ' as FECGRA on the header, on new stock rows and on instalments.
        b = DateTime.Parse(Now, formato)
        strFecha = b

        Try
            Dim i As Integer
            sql = ""
            ' Reads the detail lines as they stood before the edit, so that their quantities can
            ' be returned to stock before the lines are deleted.
            sql = "select * from ventasdetalle where codventa = " & cod_venta & ""
            cmd.CommandText = sql
            dr = cmd.ExecuteReader

            Dim dtAnteriorDetalle As DataTable

            Dim linea, lineamax As Integer

            ' Keeps only the line number, product and quantity of the old detail. Copying them out
            ' lets the reader be closed, because the connection cannot run the following UPDATEs
            ' while a reader is open on it.
            dtAnteriorDetalle = New DataTable("detanterior")
            Dim columna As DataColumn
            Dim columna2 As DataColumn
            Dim columna3 As DataColumn

            columna = New DataColumn("Lin", Type.GetType("System.Int64"))
            columna2 = New DataColumn("CodProducto", Type.GetType("System.Int64"))

            columna3 = New DataColumn("Cantidad", Type.GetType("System.String"))
            dtAnteriorDetalle.Columns.Add(columna)
            dtAnteriorDetalle.Columns.Add(columna3)
            dtAnteriorDetalle.Columns.Add(columna2)

            Dim fila As DataRow

            While dr.Read = True
                ' Lin is 1-based, so row index linea - 1 is the row just added.
                linea = dtAnteriorDetalle.Rows.Count + 1

                fila = dtAnteriorDetalle.NewRow
                fila("Lin") = linea
                dtAnteriorDetalle.Rows.Add(fila)
                dtAnteriorDetalle.Rows(linea - 1).Item("Codproducto") = dr("Codproducto")

                dtAnteriorDetalle.Rows(linea - 1).Item("Cantidad") = dr("Cantidadventa")


            End While
            dr.Close()
            ' Returns each old quantity to stock in the branch passed as codSucursal. Example: an
            ' old line of 3 units of a product adds 3 to that product's CANTIDAD in that branch.
            ' The stored quantity only has its decimal comma turned into a point, while the form
            ' values below also lose their thousands dots.
            lineamax = dtAnteriorDetalle.Rows.Count - 1
            For i = 0 To lineamax Step 1
                sql = ""
                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + '" & Reemplazar(dtAnteriorDetalle.Rows(i).Item("Cantidad"), ",", ".") & "' WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = " & dtAnteriorDetalle.Rows(i).Item("Codproducto") & ""
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next
            sql = ""
            ' The delete must come after the stock restore, which needs the old rows. The detail
            ' is rebuilt from detalles below.
            sql = "DELETE FROM ventasdetalle WHERE codventa = " & cod_venta & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            'ACTUALIZAMOS CABECERA
            promedioComision = promedioComision.Replace(".", "")
            ' Together with the previous line this turns comma-decimal text into point-decimal:
            ' "1.234,56" loses its dot to become "1234,56" and then becomes "1234.56".
            promedioComision = promedioComision.Replace(",", ".")
            sql = ""
            ' Codes, state, route and both dates are concatenated into the text, while strings and
            ' totals go through parameters.
            sql = "UPDATE VENTAS SET CODMONEDA = " & codMoneda & ", CODUSUARIO = " & codUsuario & ", CODSUCURSAL = " & codSucursal & ", CODCLIENTE = " & codCliente & ", " &
                  "CODCOMPROBANTE = " & codComprobante & ", NUMVENTA = @NUMVENTA, PORCENTAJEDESCUENTO = @PORCENTAJEDESCUENTO, FECHAVENTA = '" & fechaVenta & "', " &
                  "TIPOVENTA = @TIPOVENTA, COTIZACION1 = @COTIZACION1, COTIZACION2 = @COTIZACION2, " &
                  "MODALIDADPAGO = @MODALIDADPAGO, ESTADO = " & estado & ", TOTALEXENTA = @TOTALEXENTA, " &
                  "TOTALGRAVADA = @TOTALGRAVADA, TOTALIVA = @TOTALIVA, CODRUTA = " & codruta & ", " &
                  "TOTALDESCUENTO = @TOTALDESCUENTO, FECGRA = '" & strFecha & "', PROMEDIOCOMISION = @PROMEDIOCOMISION" &
                  " WHERE CODVENTA = " & cod_venta & ""
            cmd.CommandText = sql
            ' Clearing is needed because the same cmd carries its parameters over from one
            ' statement to the next.
            cmd.Parameters.Clear()
            ' If(x, "") sends an empty string instead of Nothing. A parameter added with Nothing
            ' as its value is treated as not supplied.
            cmd.Parameters.AddWithValue("@NUMVENTA", If(numVenta, ""))
            cmd.Parameters.AddWithValue("@PORCENTAJEDESCUENTO", porcendescuento)
            cmd.Parameters.AddWithValue("@TIPOVENTA", If(tipoVenta, ""))
            cmd.Parameters.AddWithValue("@COTIZACION1", If(Reemplazar(cotizacion1, ",", "."), ""))
            cmd.Parameters.AddWithValue("@COTIZACION2", If(Reemplazar(cotizacion2, ",", "."), ""))
            cmd.Parameters.AddWithValue("@MODALIDADPAGO", If(modalidad, ""))
            cmd.Parameters.AddWithValue("@TOTALEXENTA", total_exenta)
            cmd.Parameters.AddWithValue("@TOTALGRAVADA", total_gravada)
            cmd.Parameters.AddWithValue("@TOTALIVA", total_iva)
            cmd.Parameters.AddWithValue("@TOTALDESCUENTO", total_descuento)
            cmd.Parameters.AddWithValue("@PROMEDIOCOMISION", promedioComision)
            cmd.ExecuteNonQuery()


            'AGREGAMOS NUEVAMENTE EL DETALLE DE LA VENTA
            Dim precioBruto, precioNeto, precioVentaLista, costopromedio, costoiltimo As String
            Dim cantidad, porcomi As String
            Dim porIVA, porDesc As String

            Dim can_registro As Integer
            ' can_registro is the last index. An empty detalles gives -1, so nothing is inserted
            ' and the sale is left without lines. The stock loop below reuses the same bound.
            can_registro = detalles.Rows.Count - 1
            For i = 0 To can_registro Step 1
                ' Every numeric column goes through the same two replacements as promedioComision:
                ' a cantidad of "1.500,25" becomes "1500.25". A DBNull cell fails the conversion
                ' to String and sends the whole edit to the rollback.
                cantidad = detalles.Rows(i).Item("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                precioBruto = detalles.Rows(i).Item("precioventabruto")
                precioBruto = precioBruto.Replace(".", "")
                precioBruto = precioBruto.Replace(",", ".")

                precioNeto = detalles.Rows(i).Item("precioventaneto")
                precioNeto = precioNeto.Replace(".", "")
                precioNeto = precioNeto.Replace(",", ".")

                precioVentaLista = detalles.Rows(i).Item("precioventalista")
                precioVentaLista = precioVentaLista.Replace(".", "")
                precioVentaLista = precioVentaLista.Replace(",", ".")

                costopromedio = detalles.Rows(i).Item("costopromedio")
                costopromedio = costopromedio.Replace(".", "")
                costopromedio = costopromedio.Replace(",", ".")

                costoiltimo = detalles.Rows(i).Item("ultimocosto")
                costoiltimo = costoiltimo.Replace(".", "")
                costoiltimo = costoiltimo.Replace(",", ".")


                porIVA = detalles.Rows(i).Item("poriva")
                porIVA = porIVA.Replace(".", "")
                porIVA = porIVA.Replace(",", ".")

                porDesc = detalles.Rows(i).Item("pordesc")
                porDesc = porDesc.Replace(".", "")
                porDesc = porDesc.Replace(",", ".")

                porcomi = detalles.Rows(i).Item("porcencomi")
                porcomi = porcomi.Replace(".", "")
                porcomi = porcomi.Replace(",", ".")

                sql = ""
                ' SQL Server computes LINEANUMERO from the loop index, so the lines are numbered
                ' 1, 2, 3 in the order of detalles. cod_venta keeps the sale's existing key.
                sql = "INSERT INTO VENTASDETALLE(CODPRODUCTO, CODVENTA, CODMONEDA, CANTIDADVENTA, " &
                      "PRECIOVENTABRUTO, PRECIOVENTANETO, PRECIOVENTALISTA, COSTOPROMEDIO, COSTOULTIMO, " &
                      "IVA, [DESC], PORCENCOMI, LINEANUMERO) VALUES " &
                      "(@CODPRODUCTO, " & cod_venta & ", @CODMONEDA, @CANTIDADVENTA, " &
                      "@PRECIOVENTABRUTO, @PRECIOVENTANETO, @PRECIOVENTALISTA, @COSTOPROMEDIO, @COSTOULTIMO, " &
                      "@IVA, @DESC, @PORCENCOMI, " & i & " + 1) "
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(i).Item("Codproducto"))
                cmd.Parameters.AddWithValue("@CODMONEDA", detalles.Rows(i).Item("codmoneda"))
                cmd.Parameters.AddWithValue("@CANTIDADVENTA", cantidad)
                cmd.Parameters.AddWithValue("@PRECIOVENTABRUTO", precioBruto)
                cmd.Parameters.AddWithValue("@PRECIOVENTANETO", precioNeto)
                cmd.Parameters.AddWithValue("@PRECIOVENTALISTA", precioVentaLista)
                cmd.Parameters.AddWithValue("@COSTOPROMEDIO", costopromedio)
                cmd.Parameters.AddWithValue("@COSTOULTIMO", costoiltimo)
                cmd.Parameters.AddWithValue("@IVA", porIVA)
                cmd.Parameters.AddWithValue("@DESC", porDesc)
                cmd.Parameters.AddWithValue("@PORCENCOMI", porcomi)
                cmd.ExecuteNonQuery()

            Next


            'ACTUALIZAR STOCK
            'Traemos la diferencia entre la cantidad del registro anterior del detalle con la del nuevo detalle

            If estado = "0" Then
                ' Only for state 0 is the new quantity taken out of stock. For any other state the
                ' old quantities stay returned and nothing is subtracted.
                Dim existe As Integer
                For i = 0 To can_registro Step 1
                    sql = ""
                    ' isnull only guards a null column. When the branch has no row for the
                    ' product, the reader returns no row at all.
                    sql = "select isnull(codproducto,0) as existe from productosucursal where codsucursal = " & codSucursal & " and codproducto = @CODPRODUCTO"
                    cmd.CommandText = sql
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(i).Item("Codproducto"))
                    dr = cmd.ExecuteReader
                    existe = 0
                    Try
                        ' With no matching row, Read returns False and reading dr("existe")
                        ' throws. The empty Catch swallows that and leaves existe at 0, and
                        ' Finally closes the reader so that the next command can run.
                        dr.Read()
                        If dr("existe") = 0 Then
                            existe = 0
                        Else
                            existe = 1
                        End If
                    Catch ex As Exception
                    Finally
                        dr.Close()
                    End Try


                    If existe = 0 Then
                        'INSERTAMOS PRODUCTOSUCURSAL
                        sql = ""
                        ' A product new to the branch starts with a negative quantity equal to the
                        ' sale: selling 4 gives CANTIDAD -4. It also gets STOCKINICIAL 0 and the
                        ' sale date as ULTIMOINVENTARIO.
                        sql = "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, " &
                              "ULTIMOINVENTARIO, FECGRA) VALUES (@CODPRODUCTO, " & codSucursal & ", @CANTIDAD *-1, 0, '" & fechaVenta & "', '" & strFecha & "')"
                    Else
                        sql = ""
                        sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = @CODPRODUCTO"
                    End If

                    cmd.CommandText = sql
                    ' @CODPRODUCTO is still in the collection from the existence check because it
                    ' was not cleared, so both statements use it together with @CANTIDAD. The
                    ' quantity is converted the same way as the detail lines.
                    cmd.Parameters.AddWithValue("@CANTIDAD", Reemplazar(Reemplazar(detalles.Rows(i).Item("Cantidad"), ".", ""), ",", "."))
                    cmd.ExecuteNonQuery()
                Next
            End If
            ' Clearing here empties the stock parameters left by the last loop pass before the
            ' instalment statements run.
            cmd.Parameters.Clear()
            sql = ""
            ' Instalments are deleted whatever the state but rebuilt only for state 0, so a sale
            ' edited into another state keeps no receivable rows.
            sql = "DELETE FROM FACTURACOBRAR WHERE CODVENTA = " & cod_venta & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            'AGREGAMOS NUEVAMENTE EL DETALLE DE COBRANZA
            If estado = "0" Then
                Dim importeCuota As String
                ' Each row of detcobranza becomes one instalment. With an empty table the sale has
                ' none.
                For i = 0 To detcobranza.Rows.Count - 1 Step 1
                    importeCuota = detcobranza.Rows(i).Item("importe")
                    importeCuota = importeCuota.Replace(".", "")
                    importeCuota = importeCuota.Replace(",", ".")
                    sql = ""
                    ' The same @IMPORTECUOTA fills both IMPORTECUOTA and SALDOCUOTA, so each new
                    ' instalment starts with its full amount outstanding. An amount of
                    ' "250.000,00" is sent as "250000.00".
                    sql = "INSERT INTO FACTURACOBRAR(CODVENTA, CODNUMEROCUOTA, CODUSUARIO, " &
                      "CODEMPRESA, FECHAVCTO, IMPORTECUOTA, SALDOCUOTA, FECGRA) VALUES " &
                      "(" & cod_venta & ", @CODNUMEROCUOTA, " & codUsuario & ", " &
                      "" & codEmpresa & ", @FECHAVCTO, " &
                      "@IMPORTECUOTA, @IMPORTECUOTA, '" & strFecha & "')"
                    cmd.CommandText = sql
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@CODNUMEROCUOTA", detcobranza.Rows(i).Item("cuota"))
                    cmd.Parameters.AddWithValue("@FECHAVCTO", detcobranza.Rows(i).Item("vencimiento"))
                    cmd.Parameters.AddWithValue("@IMPORTECUOTA", importeCuota)
                    cmd.ExecuteNonQuery()
                Next
                cmd.Parameters.Clear()
            End If
            ' Commit is reached only after every restore, rewrite and stock step has succeeded. An
            ' exception anywhere above skips it.
            transaction.Commit()

            Return True
        Catch ex As Exception
            Try
                ' Rolling back to the transaction's name undoes everything done on it. If the
                ' rollback itself fails with a SqlException, False is returned either way.
                transaction.Rollback("Comprobanteventas")
            Catch ex2 As SqlException
                If Not transaction.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' Runs on every path, including the Returns inside Try and Catch.
            ser.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Marks the sale delivered, replaces all its warranty rows with those in dtVentaGarantia and
    ''' adds an audit entry, all in one transaction. On failure it shows a message box and returns
    ''' False.
    ''' </summary>
    Function GenerarGarantia(cod_venta As Long, codClienteFinal As String, codClienteMayorista As String, codigo_empresa As Long, codUsuario As Long, dtVentaGarantia As DataTable) As Boolean
        cnn = New SqlConnection
        cnn = ser.Abrir()
        Dim cmd As SqlCommand = cnn.CreateCommand()
        Dim transaction As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobanteventas")
        cmd.Connection = cnn
        cmd.Transaction = transaction

        ' "0" means no client. The text "NULL" serves as a marker and is turned into DBNull when
        ' the parameters are added.
        If codClienteFinal = "0" Then codClienteFinal = "NULL"
        If codClienteMayorista = "0" Then codClienteMayorista = "NULL"

        Dim fInicio As Object
        Dim fFin As Object

        Try
            sql = ""
            ' The sale is flagged ENTREGADO = 1 before the warranty rows are written, and a later
            ' failure rolls this back too.
            sql = "UPDATE VENTAS SET ENTREGADO = 1, FECGRA = GETDATE() WHERE CODVENTA = " & cod_venta & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            ' The existing warranty rows are deleted, so a repeated call replaces them rather than
            ' adding duplicates.
            sql = "DELETE FROM VENTASGARANTIA WHERE CODVENTA = " & cod_venta
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            For i As Integer = 0 To dtVentaGarantia.Rows.Count - 1 Step 1
                fInicio = dtVentaGarantia.Rows(i).Item("FECINIGARANTIA")
                fFin = dtVentaGarantia.Rows(i).Item("FECFINGARANTIA")

                ' An empty date cell is sent as DBNull, so the column is stored as NULL rather
                ' than as an empty string.
                If dtVentaGarantia.Rows(i).Item("FECINIGARANTIA") = "" Then fInicio = DBNull.Value
                If dtVentaGarantia.Rows(i).Item("FECFINGARANTIA") = "" Then fFin = DBNull.Value

                sql = ""
                ' CODVTAGARANTIA is the table maximum plus one, computed in the same batch as the
                ' insert. Each insert belongs to this transaction, so the next row sees it. With a
                ' current maximum of 41, three rows get 42, 43 and 44; an empty table starts at 1.
                sql = "DECLARE @CODVTAGARANTIA NUMERIC(18) " & vbCrLf &
                      "SET @CODVTAGARANTIA = (SELECT ISNULL(MAX(CODVTAGARANTIA), 0) + 1 FROM VENTASGARANTIA)" & vbCrLf &
                      "INSERT INTO VENTASGARANTIA(CODVTAGARANTIA, CODVENTA, CODPRODUCTO, CODEMPRESA, " & vbCrLf &
                      "SERIE, GARANTIA, TIPOGARANTIA, FECINIGARANTIA, FECFINGARANTIA, CODUSUARIO, " & vbCrLf &
                      "FECGRA, CODCLIENTEMAYORISTA, CODCLIENTEFINAL)" & vbCrLf &
                      "VALUES(@CODVTAGARANTIA, " & cod_venta & ", " & vbCrLf &
                      "@CODPRODUCTO, " & codigo_empresa & ", " & vbCrLf &
                      "@SERIE, @GARANTIA, " & vbCrLf &
                      "@TIPOGARANTIA, " & vbCrLf &
                      "@FECINIGARANTIA, " & vbCrLf &
                      "@FECFINGARANTIA, " & vbCrLf &
                      codUsuario & ", GETDATE(), " &
                      "@CODCLIENTEMAYORISTA, @CODCLIENTEFINAL)"
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODPRODUCTO", dtVentaGarantia.Rows(i).Item("CODPRODUCTO"))
                cmd.Parameters.AddWithValue("@SERIE", dtVentaGarantia.Rows(i).Item("SERIE"))
                cmd.Parameters.AddWithValue("@GARANTIA", dtVentaGarantia.Rows(i).Item("GARANTIA"))
                cmd.Parameters.AddWithValue("@TIPOGARANTIA", dtVentaGarantia.Rows(i).Item("TIPOGARANTIA"))
                cmd.Parameters.AddWithValue("@FECINIGARANTIA", fInicio)
                cmd.Parameters.AddWithValue("@FECFINGARANTIA", fFin)
                ' CObj gives both branches of If the type Object. The "NULL" marker becomes
                ' DBNull, and any other code is sent as text.
                cmd.Parameters.AddWithValue("@CODCLIENTEMAYORISTA", If(codClienteMayorista = "NULL", DBNull.Value, CObj(codClienteMayorista)))
                cmd.Parameters.AddWithValue("@CODCLIENTEFINAL", If(codClienteFinal = "NULL", DBNull.Value, CObj(codClienteFinal)))
                cmd.ExecuteNonQuery()
            Next
            cmd.Parameters.Clear()

            ' The audit entry goes through cmd, which carries this transaction, and it is written
            ' before Commit. The parameters were cleared first, so none from the last insert
            ' remain.
            auditoria.InsertarTabla("Ventas Garantía", cod_venta, "Generación de Garantía.", 1, 0, 0, codUsuario, codigo_empresa, cmd)
            transaction.Commit()

            Return True
        Catch ex As Exception
            Try
                transaction.Rollback("Comprobanteventas")
            Catch ex2 As SqlException
                If Not transaction.Connection Is Nothing Then
                    Return False
                End If
            End Try
            ' Unlike Modificar, this method shows failures to the user with the exception message
            ' before returning False.
            MsgBox("Error" & vbCrLf & ex.Message)
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function

#End Region

#Region "Recorrer codigo"
    ''' <summary>
    ''' Returns one table of codventa values for the company, newest first, leaving out sales in
    ''' state 5. The connection is closed even when Fill throws.
    ''' </summary>
    Function DsRecorrerCodigo(codigo_empresa As Long, tipoprecio As Integer, Optional con_presupuesto As String = "N") As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir()
        da = New SqlDataAdapter

        sql = ""
        sql = "select codventa from ventas V where V.codempresa = " & codigo_empresa & " and V.ESTADO <> 5  ORDER BY CODVENTA DESC"
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        Try
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds

    End Function

    ''' <summary>
    ''' The same list limited to ENTREGADO equal to entregado and excluding states 1 and 5. The rows
    ''' are not ordered.
    ''' </summary>
    Function DsRecorrerCodigoEntregado(codigo_empresa As Long, tipoprecio As Integer, entregado As Int16, Optional con_presupuesto As String = "N") As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir()
        da = New SqlDataAdapter

        sql = ""
        sql = "select codventa from ventas V where V.codempresa = " & codigo_empresa & " and V.ESTADO NOT IN(1,5) AND V.ENTREGADO = " & entregado
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        Try
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds

    End Function

    ''' <summary>
    ''' Like DsRecorrerCodigo but limited to the branch passed as a parameter. The rows are not
    ''' ordered.
    ''' </summary>
    Function DsRecorrerCodigoSursalPertenece(codigo_empresa As Long, tipoprecio As Integer, codSucPertenece As String, Optional con_presupuesto As String = "N") As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir()
        da = New SqlDataAdapter

        sql = ""
        sql = "SELECT codventa FROM ventas V WHERE V.codempresa = " & codigo_empresa &
              " AND codsucursal = @codsucursal AND V.ESTADO <> 5 "
        da = New SqlDataAdapter(sql, cnn)
        da.SelectCommand.Parameters.AddWithValue("@codsucursal", codSucPertenece)
        ds = New DataSet
        Try
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds

    End Function

    ''' <summary>
    ''' Combines the branch filter with the delivery flag and excludes states 1 and 5.
    ''' </summary>
    Function DsRecorrerCodigoSursalPerteneceEntregado(codigo_empresa As Long, tipoprecio As Integer, codSucPertenece As String, entregado As Int16, Optional con_presupuesto As String = "N") As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir()
        da = New SqlDataAdapter

        sql = ""
        sql = "SELECT codventa FROM ventas V WHERE V.codempresa = " & codigo_empresa &
              " AND codsucursal = @codsucursal AND V.ESTADO NOT IN(1,5) AND V.ENTREGADO = " & entregado
        da = New SqlDataAdapter(sql, cnn)
        da.SelectCommand.Parameters.AddWithValue("@codsucursal", codSucPertenece)
        ds = New DataSet
        Try
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds

    End Function

#End Region

End Class
