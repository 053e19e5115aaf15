' Keeps a sale's stock, lines, installments and warranty records in step with edits made to it.
' All of this runs through the shared connection, SQL text and reader fields of the Ventas class,
' and each method opens its own connection with ser.Abrir and closes it with ser.Cerrar. Modificar
' runs in one transaction: it puts the old line quantities back into branch stock and deletes
' those lines, then rewrites the header and inserts the new lines. When estado is 0 it also takes
' the new quantities out of stock and rebuilds the installments. GenerarGarantia replaces a sale's
' warranty rows and audits the change, and the two query methods list sale codes for a company.
Imports Funcion.Cadenas
Imports System.Data.SqlClient
Imports BD
Imports SentAuditoria

Partial Public Class Ventas

    ''' <summary>
    ''' Returns True only after every statement has been committed, and False after any exception,
    ''' once the rollback has been tried. Amount parameters arrive as text with "." for thousands
    ''' and "," for decimals, and each one is turned into invariant form before it is stored.
    ''' </summary>
    Public Function Modificar(ByVal cod_venta As Int64, ByVal codMoneda As Int64, ByVal codUsuario As Int64, ByVal codEmpresa As Int64, ByVal codSucursal As Integer, ByVal codCliente As Int64, ByVal codComprobante As Integer, ByVal numVenta As String, ByVal fechaVenta As Date, ByVal cotizacion1 As String,
                              ByVal cotizacion2 As String, ByVal total_exenta As String, ByVal total_gravada As String, ByVal total_iva As String, ByVal total_descuento As String, ByVal porcendescuento As String, ByVal codvendedor As Integer, ByVal estado As Integer, ByVal tipoVenta As String, ByVal detalles As DataTable, ByVal detcobranza As DataTable,
                              ByVal modalidad As String, ByVal codigo_ip As String, ByVal tipoprecio As Integer, ByVal direnvio As String, ByVal codigo_ip2 As String, ByVal codCompro As Integer, ByVal comisionprofesional As String, ByVal codClienteprofesional As String, ByVal codruta As Int64, ByVal codcondicion As Int64, ByVal codlista As Int64, ByVal codchofer As Int64, ByVal numSucursal As Integer,
                              ByVal promedioComision As String, ByVal numSucursalPertenece As String,
                              Optional ByVal _NroTimbrado As String = "", Optional ByVal codpresupuesto As Int64 = 0) As Boolean

        cnn = New SqlConnection()
        ' ser.Abrir supplies the open connection that this method's command, reader and
        ' transaction all use.
        cnn = ser.Abrir()

        Dim cmd As SqlCommand = cnn.CreateCommand()
        ' The same transaction name is used for the rollback in the Catch block. A failure at any
        ' step undoes the stock returns, the deletes and the inserts together.
        Dim transaction As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobanteventas")
        ' This one timestamp goes into FECGRA on the header, on new branch stock rows and on the
        ' installments.
        b = DateTime.Parse(Now, formato)
        cmd.Connection = cnn
        cmd.Transaction = transaction
        strFecha = b

        Try
            Dim indice As Integer
            Dim precioventabruto As String
            Dim precioventaneto As String
            Dim precioventalista As String
            Dim costopromedio As String
            Dim ultimocosto As String
            Dim iva As String
            Dim porcendesc As String
            Dim porcencomi As String
            Dim cantidad As String
            Dim existe As Integer

            Dim dtc As DataColumn
            Dim dtcprod As DataColumn
            Dim dtcant As DataColumn
            Dim dts As DataTable
            Dim fila As DataRow

            ' Parses with the invariant culture, so "." must be the decimal point and no thousands
            ' separator may remain. For example "1.234,5" is normalized to "1234.5" before this
            ' call and becomes 1234.5. An empty or unnormalized string throws, which rolls back
            ' the whole edit.
            Dim numero = Function(valor As String) Decimal.Parse(valor, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture)

            'Volver Stock de productos
            'Trabajar sobre la Venta que se modificará
            sql = ""
            ' The old lines are read before they are deleted so that their quantities can be added
            ' back to stock.
            sql = "select * from ventasdetalle where codventa = " & cod_venta & ""
            cmd.CommandText = sql
            dr = cmd.ExecuteReader()

            Dim cantdet As Integer
            Dim cantdetrow As Integer
            ' The reader is copied into this table and closed before any UPDATE runs, because the
            ' loops below reuse the same connection and command.
            dts = New DataTable("detanterior")
            dtc = New DataColumn("Lin", GetType(Int64))
            dtcprod = New DataColumn("CodProducto", GetType(Int64))
            dtcant = New DataColumn("Cantidad", GetType(String))
            dts.Columns.Add(dtc)
            dts.Columns.Add(dtcant)
            dts.Columns.Add(dtcprod)

            While dr.Read()

                ' Lines are numbered from 1. The row is added first and then filled through index
                ' cantdet - 1, which is the row just added.
                cantdet = dts.Rows.Count + 1

                fila = dts.NewRow()
                fila("Lin") = cantdet
                dts.Rows.Add(fila)

                dts.Rows(cantdet - 1)("Codproducto") = dr("Codproducto")
                dts.Rows(cantdet - 1)("Cantidad") = dr("Cantidadventa")

            End While
            dr.Close()

            ' If the sale had no old lines, cantdetrow is -1 and the loop below does not run.
            cantdetrow = dts.Rows.Count - 1
            indice = 0

            While indice <= cantdetrow

                sql = ""
                ' Adds the old quantity back to the branch given in codSucursal. The quantity is
                ' quoted text with "," swapped for ".", so SQL Server converts it. If no
                ' PRODUCTOSUCURSAL row exists, nothing is updated.
                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + '" & reemplazar(dts.Rows(indice)("Cantidad"), ",", ".") & "' WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = " & dts.Rows(indice)("Codproducto") & ""
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

                indice = indice + 1

            End While

            sql = ""
            ' Clears the old lines so that the inserts below rebuild the detail from detalles
            ' alone.
            sql = "DELETE FROM ventasdetalle WHERE codventa = " & cod_venta & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            '---------------------------

            promedioComision = promedioComision.Replace(".", "")
            promedioComision = promedioComision.Replace(",", ".")

            sql = ""
            ' Codes and estado are concatenated as numbers, while text, dates and amounts are sent
            ' as parameters.
            sql = "UPDATE VENTAS SET CODMONEDA = " & codMoneda & ", CODUSUARIO = " & codUsuario & ", CODSUCURSAL = " & codSucursal & ", CODCLIENTE = " & codCliente & ", "
            sql = sql & "CODCOMPROBANTE = " & codComprobante & ", NUMVENTA = @NUMVENTA, PORCENTAJEDESCUENTO = @PORCENTAJEDESCUENTO, FECHAVENTA = @FECHAVENTA, TIPOVENTA = @TIPOVENTA, COTIZACION1 = @COTIZACION1, COTIZACION2 = @COTIZACION2, MODALIDADPAGO = @MODALIDADPAGO, "
            sql = sql & "ESTADO = " & estado & ", TOTALEXENTA = @TOTALEXENTA, TOTALGRAVADA = @TOTALGRAVADA, TOTALIVA = @TOTALIVA, CODRUTA = " & codruta & ", "
            sql = sql & "TOTALDESCUENTO = @TOTALDESCUENTO, FECGRA = @FECGRA, PROMEDIOCOMISION = @PROMEDIOCOMISION, "
            sql = sql & "NROTIMBRADO = @NROTIMBRADO "
            sql = sql & "WHERE CODVENTA = " & cod_venta & ""
            sql = sql & ""
            sql = sql & ""

            cmd.CommandText = sql
            ' The command is reused, so its parameters are cleared before each statement and none
            ' are left over from the previous one.
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@NUMVENTA", "" & numVenta)
            cmd.Parameters.AddWithValue("@PORCENTAJEDESCUENTO", numero(porcendescuento))
            ' CStr formats the date with the current culture, and the result is sent as text.
            cmd.Parameters.AddWithValue("@FECHAVENTA", CStr(fechaVenta))
            cmd.Parameters.AddWithValue("@TIPOVENTA", "" & tipoVenta)
            cmd.Parameters.AddWithValue("@COTIZACION1", "" & reemplazar(cotizacion1, ",", "."))
            cmd.Parameters.AddWithValue("@COTIZACION2", "" & reemplazar(cotizacion2, ",", "."))
            cmd.Parameters.AddWithValue("@MODALIDADPAGO", "" & modalidad)
            cmd.Parameters.AddWithValue("@TOTALEXENTA", numero(total_exenta))
            cmd.Parameters.AddWithValue("@TOTALGRAVADA", numero(total_gravada))
            cmd.Parameters.AddWithValue("@TOTALIVA", numero(total_iva))
            cmd.Parameters.AddWithValue("@TOTALDESCUENTO", numero(total_descuento))
            cmd.Parameters.AddWithValue("@FECGRA", strFecha)
            cmd.Parameters.AddWithValue("@PROMEDIOCOMISION", numero(promedioComision))
            cmd.Parameters.AddWithValue("@NROTIMBRADO", "" & _NroTimbrado)
            cmd.ExecuteNonQuery()

            indice = 0

            Dim numLinea As Integer

            ' detalles must contain the columns read below. With zero rows, numLinea is -1 and no
            ' lines are inserted.
            numLinea = detalles.Rows.Count - 1
            While indice <= numLinea

                ' Every "." is treated as a thousands separator. So "2,5" becomes "2.5" (2.5), but
                ' a value already written as "2.5" would become "25".
                cantidad = detalles.Rows(indice)("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                precioventabruto = detalles.Rows(indice)("precioventabruto")
                precioventabruto = precioventabruto.Replace(".", "")
                precioventabruto = precioventabruto.Replace(",", ".")

                precioventaneto = detalles.Rows(indice)("precioventaneto")
                precioventaneto = precioventaneto.Replace(".", "")
                precioventaneto = precioventaneto.Replace(",", ".")

                precioventalista = detalles.Rows(indice)("precioventalista")
                precioventalista = precioventalista.Replace(".", "")
                precioventalista = precioventalista.Replace(",", ".")

                costopromedio = detalles.Rows(indice)("costopromedio")
                costopromedio = costopromedio.Replace(".", "")
                costopromedio = costopromedio.Replace(",", ".")

                ultimocosto = detalles.Rows(indice)("ultimocosto")
                ultimocosto = ultimocosto.Replace(".", "")
                ultimocosto = ultimocosto.Replace(",", ".")

                iva = detalles.Rows(indice)("poriva")
                iva = iva.Replace(".", "")
                iva = iva.Replace(",", ".")

                porcendesc = detalles.Rows(indice)("pordesc")
                porcendesc = porcendesc.Replace(".", "")
                porcendesc = porcendesc.Replace(",", ".")

                porcencomi = detalles.Rows(indice)("porcencomi")
                porcencomi = porcencomi.Replace(".", "")
                porcencomi = porcencomi.Replace(",", ".")


                sql = ""
                ' LINEANUMERO is computed in SQL as indice + 1, so the new lines are numbered 1 to
                ' n in the order of detalles.
                sql = "INSERT INTO VENTASDETALLE(CODPRODUCTO, CODVENTA, CODMONEDA, CANTIDADVENTA, PRECIOVENTABRUTO, PRECIOVENTANETO, PRECIOVENTALISTA, COSTOPROMEDIO, COSTOULTIMO, IVA, [DESC], PORCENCOMI, LINEANUMERO) " &
                "VALUES (@CODPRODUCTO, " & cod_venta & ", @CODMONEDA, @CANTIDADVENTA, @PRECIOVENTABRUTO, @PRECIOVENTANETO, @PRECIOVENTALISTA, @COSTOPROMEDIO, @COSTOULTIMO, @IVA, @DESC, @PORCENCOMI, " & indice & " + 1) "
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(indice)("Codproducto"))
                cmd.Parameters.AddWithValue("@CODMONEDA", detalles.Rows(indice)("codmoneda"))
                cmd.Parameters.AddWithValue("@CANTIDADVENTA", numero(cantidad))
                cmd.Parameters.AddWithValue("@PRECIOVENTABRUTO", numero(precioventabruto))
                cmd.Parameters.AddWithValue("@PRECIOVENTANETO", numero(precioventaneto))
                cmd.Parameters.AddWithValue("@PRECIOVENTALISTA", numero(precioventalista))
                cmd.Parameters.AddWithValue("@COSTOPROMEDIO", numero(costopromedio))
                cmd.Parameters.AddWithValue("@COSTOULTIMO", numero(ultimocosto))
                cmd.Parameters.AddWithValue("@IVA", numero(iva))
                cmd.Parameters.AddWithValue("@DESC", numero(porcendesc))
                cmd.Parameters.AddWithValue("@PORCENCOMI", numero(porcencomi))
                cmd.ExecuteNonQuery()

                indice = indice + 1

            End While

            If estado = "0" Then 'Si la venta se recae
                numLinea = detalles.Rows.Count - 1
                indice = 0
                While indice <= numLinea

                    sql = ""
                    ' If the product has no row at this branch, the reader returns nothing.
                    ' dr.Read() is then False, reading dr("existe") throws, the empty Catch
                    ' swallows the error, and existe stays 0.
                    sql = "select isnull(codproducto,0) as existe from productosucursal where codsucursal = " & codSucursal & " and codproducto = @CODPRODUCTO"
                    cmd.CommandText = sql
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(indice)("Codproducto"))
                    dr = cmd.ExecuteReader()
                    existe = 0
                    Try
                        dr.Read()
                        If dr("existe") = 0 Then
                            existe = 0
                        Else
                            existe = 1
                        End If
                    Catch

                    Finally
                        ' The reader must be closed before the INSERT or UPDATE below can run on
                        ' the same connection.
                        dr.Close()
                    End Try


                    If existe = 0 Then
                        sql = ""
                        ' A product missing at this branch gets a row with the sold quantity made
                        ' negative. For example, selling 3 creates CANTIDAD -3 with STOCKINICIAL
                        ' 0, and ULTIMOINVENTARIO is set to the sale date.
                        sql = "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) VALUES (@CODPRODUCTO, " & codSucursal & ", @CANTIDAD *-1, 0, @FECHAVENTA, @FECGRA)"
                    Else

                        sql = ""
                        sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = @CODPRODUCTO"
                    End If

                    cmd.CommandText = sql
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(indice)("Codproducto"))
                    ' Normalized like numero's input but sent as text, so "1.250,5" is sent as
                    ' "1250.5" and converted by SQL Server.
                    cmd.Parameters.AddWithValue("@CANTIDAD", "" & reemplazar(reemplazar(detalles.Rows(indice)("Cantidad"), ".", ""), ",", "."))
                    cmd.Parameters.AddWithValue("@FECHAVENTA", CStr(fechaVenta))
                    cmd.Parameters.AddWithValue("@FECGRA", strFecha)
                    cmd.ExecuteNonQuery()

                    indice = indice + 1

                End While

            End If

            sql = ""
            ' Installments are deleted whatever the value of estado. They are rebuilt only when
            ' estado is 0, so a sale in any other state ends up with no FACTURACOBRAR rows.
            sql = "DELETE FROM FACTURACOBRAR WHERE CODVENTA = " & cod_venta & ""
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.ExecuteNonQuery()

            If estado = "0" Then
                Dim importecuota As String
                Dim cantcuotasrow As Integer
                cantcuotasrow = detcobranza.Rows.Count - 1
                indice = 0

                While indice <= cantcuotasrow

                    importecuota = detcobranza.Rows(indice)("importe")
                    importecuota = importecuota.Replace(".", "")
                    importecuota = importecuota.Replace(",", ".")

                    sql = ""
                    ' @IMPORTECUOTA fills both the amount and the balance, so each installment
                    ' starts fully unpaid.
                    sql = "INSERT INTO FACTURACOBRAR(CODVENTA, CODNUMEROCUOTA, CODUSUARIO, CODEMPRESA, FECHAVCTO, IMPORTECUOTA, SALDOCUOTA, FECGRA) VALUES (" & cod_venta & ", @CODNUMEROCUOTA, " & codUsuario & ", " & codEmpresa & ", @FECHAVCTO, @IMPORTECUOTA, @IMPORTECUOTA, @FECGRA)"
                    cmd.CommandText = sql
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@CODNUMEROCUOTA", detcobranza.Rows(indice)("cuota"))
                    ' The due date is sent as text, and an empty cell becomes an empty string.
                    cmd.Parameters.AddWithValue("@FECHAVCTO", "" & detcobranza.Rows(indice)("vencimiento"))
                    cmd.Parameters.AddWithValue("@IMPORTECUOTA", numero(importecuota))
                    cmd.Parameters.AddWithValue("@FECGRA", strFecha)
                    cmd.ExecuteNonQuery()

                    indice = indice + 1

                End While

            End If


            ' Nothing becomes visible to other connections until this commit.
            transaction.Commit()
            Modificar = True

        Catch ex As Exception

            ' Both paths here end in False. The Finally block still closes the connection.
            Try
                transaction.Rollback("Comprobanteventas")
            Catch exRollback As SqlException
                If transaction.Connection IsNot Nothing Then
                    Return False
                End If
            End Try

            Modificar = False

        Finally
            ' Runs on success and on failure, so the connection from ser.Abrir is always handed
            ' back to ser.Cerrar.
            ser.Cerrar(cnn)
        End Try

    End Function

    ''' <summary>
    ''' Marks the sale delivered, replaces all of its warranty rows with those in dtVentaGarantia
    ''' and writes an audit entry, all in one transaction. On failure it shows the error message and
    ''' returns False.
    ''' </summary>
    Public Function GenerarGarantia(ByVal cod_venta As Int64, ByVal codClienteFinal As String, ByVal codClienteMayorista As String, ByVal codigo_empresa As Int64, ByVal codUsuario As Int64, ByVal dtVentaGarantia As DataTable) As Boolean

        cnn = New SqlConnection()
        cnn = ser.Abrir()

        Dim cmd As SqlCommand = cnn.CreateCommand()
        Dim transaction As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobanteventas")
        cmd.Connection = cnn
        cmd.Transaction = transaction
        ' A client code of "0" means no client. It is turned into the "NULL" marker here, and into
        ' DBNull when the parameters are built.
        If codClienteFinal = "0" Then codClienteFinal = "NULL"
        If codClienteMayorista = "0" Then codClienteMayorista = "NULL"

        Try

            sql = ""
            ' FECGRA takes the server's GETDATE() here, not a timestamp built on the client.
            sql = "UPDATE VENTAS SET ENTREGADO = 1, FECGRA = GETDATE() WHERE CODVENTA = " & cod_venta & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            ' Existing warranty rows are removed first, so running the method again replaces them
            ' instead of adding duplicates.
            sql = "DELETE FROM VENTASGARANTIA WHERE CODVENTA = " & cod_venta
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            Dim i As Integer
            Dim fecIniG, fecFinG As Object
            For i = 0 To dtVentaGarantia.Rows.Count - 1
                fecIniG = "" & dtVentaGarantia.Rows(i)("FECINIGARANTIA")
                fecFinG = "" & dtVentaGarantia.Rows(i)("FECFINGARANTIA")
                ' A cell that equals an empty string is stored as NULL. Any other value is sent as
                ' text.
                If dtVentaGarantia.Rows(i)("FECINIGARANTIA") = "" Then fecIniG = DBNull.Value
                If dtVentaGarantia.Rows(i)("FECFINGARANTIA") = "" Then fecFinG = DBNull.Value
                sql = ""
                ' The new key is MAX + 1 computed inside the same batch and transaction, so the
                ' first row in an empty table gets 1.
                sql = "DECLARE @CODVTAGARANTIA NUMERIC(18) " &
                    vbCrLf & "SET @CODVTAGARANTIA = (SELECT ISNULL(MAX(CODVTAGARANTIA), 0) + 1 FROM VENTASGARANTIA)" &
                    vbCrLf & "INSERT INTO VENTASGARANTIA(CODVTAGARANTIA, CODVENTA, CODPRODUCTO, CODEMPRESA, " &
                    vbCrLf & "SERIE, GARANTIA, TIPOGARANTIA, FECINIGARANTIA, FECFINGARANTIA, CODUSUARIO, " &
                    vbCrLf & "FECGRA, CODCLIENTEMAYORISTA, CODCLIENTEFINAL)" &
                    vbCrLf & "VALUES(@CODVTAGARANTIA, " & cod_venta & ", " &
                    vbCrLf & "@CODPRODUCTO, " & codigo_empresa & ", " &
                    vbCrLf & "@SERIE, @GARANTIA, " &
                    vbCrLf & "@TIPOGARANTIA, " &
                    vbCrLf & "@FECINIGARANTIA, " &
                    vbCrLf & "@FECFINGARANTIA, " &
                    vbCrLf & codUsuario & ", GETDATE(), @CODCLIENTEMAYORISTA, @CODCLIENTEFINAL)"

                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CODPRODUCTO", dtVentaGarantia.Rows(i)("CODPRODUCTO"))
                cmd.Parameters.AddWithValue("@SERIE", "" & dtVentaGarantia.Rows(i)("SERIE"))
                cmd.Parameters.AddWithValue("@GARANTIA", dtVentaGarantia.Rows(i)("GARANTIA"))
                cmd.Parameters.AddWithValue("@TIPOGARANTIA", "" & dtVentaGarantia.Rows(i)("TIPOGARANTIA"))
                cmd.Parameters.AddWithValue("@FECINIGARANTIA", fecIniG)
                cmd.Parameters.AddWithValue("@FECFINGARANTIA", fecFinG)
                cmd.Parameters.AddWithValue("@CODCLIENTEMAYORISTA", If(codClienteMayorista = "NULL", DBNull.Value, CObj(codClienteMayorista)))
                cmd.Parameters.AddWithValue("@CODCLIENTEFINAL", If(codClienteFinal = "NULL", DBNull.Value, CObj(codClienteFinal)))
                cmd.ExecuteNonQuery()

            Next

            ' Clears the last insert's parameters before the command is handed to the audit call.
            cmd.Parameters.Clear()
            ' Passes the command that carries this transaction, so the audit call receives the
            ' same connection and transaction.
            auditoria.InsertarTabla("Ventas Garantía", CStr(cod_venta), "Generación de Garantía.", 1, 0, 0, codUsuario, codigo_empresa, cmd)

            transaction.Commit()
            GenerarGarantia = True

        Catch ex As Exception

            Try
                transaction.Rollback("Comprobanteventas")
            Catch exRollback As SqlException
                If transaction.Connection IsNot Nothing Then
                    Return False
                End If
            End Try

            MsgBox("Error" & vbCrLf & ex.Message)
            GenerarGarantia = False

        Finally
            ser.Cerrar(cnn)
        End Try

    End Function

    ''' <summary>
    ''' Returns a DataSet with one table holding codventa for every sale of the company whose ESTADO
    ''' is not 5.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo_empresa As Int64, ByVal tipoprecio As Integer, Optional ByVal con_presupuesto As String = "N") As DataSet

        cnn = New SqlConnection()
        cnn = ser.Abrir()

        da = New SqlDataAdapter
        sql = ""
        ' Rows with a NULL ESTADO are also left out, because a comparison with NULL is never true
        ' in SQL.
        sql = "select codventa from ventas V where V.codempresa = " & codigo_empresa & " and V.ESTADO <> 5 "
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        ' Fill leaves an already open connection open, so it is closed explicitly on the next
        ' line.
        da.Fill(ds)
        ser.Cerrar(cnn)
        Return ds

    End Function

    ''' <summary>
    ''' Like DsRecorrerCodigo, but it also leaves out estado 1 and keeps only sales whose ENTREGADO
    ''' flag matches entregado.
    ''' </summary>
    Public Function DsRecorrerCodigoEntregado(ByVal codigo_empresa As Int64, ByVal tipoprecio As Integer, ByVal entregado As Int16, Optional ByVal con_presupuesto As String = "N") As DataSet

        cnn = New SqlConnection()
        cnn = ser.Abrir()

        da = New SqlDataAdapter
        sql = ""
        ' For example, entregado = 0 lists the sales that GenerarGarantia has not yet marked with
        ' ENTREGADO = 1.
        sql = "select codventa from ventas V where V.codempresa = " & codigo_empresa & " and V.ESTADO NOT IN(1,5) AND V.ENTREGADO = " & entregado
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)
        ser.Cerrar(cnn)
        Return ds

    End Function

End Class
