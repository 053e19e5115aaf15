' Saves edits to a sale and its warranty rows, and lists sale codes for browsing. Modificar works
' in one transaction: it returns the old line quantities to branch stock and swaps the detail
' lines. It then rewrites the header, and when the state is 0 it takes the new quantities out of
' stock and rebuilds the installments. GenerarGarantia marks a sale delivered and replaces its
' warranty rows, writing an audit entry inside its own transaction. The four DsRecorrer functions
' return codventa values filtered by company, state, branch and delivery flag. All of them
' reassign the form-level cnn, sql, dr, da and ds, so a call made before another returns would
' replace that call's connection.
Imports System.Data.SqlClient

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' MODIFICAR UNA VENTAS.
    ''' </summary>
    ''' <param name="cod_venta">código de la venta que se desea modificar.</param>
    ''' <param name="codCliente">código de cliente.</param>
    ''' <param name="tipoprecio">tipo de precio.</param>
    ''' <returns>True or False.</returns>
    Public Function Modificar(cod_venta As Long, codMoneda As Long, codUsuario As Long, codEmpresa As Long, codSucursal As Integer, codCliente As Long, codComprobante As Integer, numVenta As String, fechaVenta As Date, cotizacion1 As String, cotizacion2 As String, total_exenta As String, total_gravada As String, total_iva As String, total_descuento As String, porcendescuento As String, codvendedor As Integer, estado As Integer, tipoVenta As String, detalles As DataTable, detcobranza As DataTable, modalidad As String, codigo_ip As String, tipoprecio As Integer, direnvio As String, codigo_ip2 As String, codCompro As Integer, comisionprofesional As String, codClienteprofesional As String, codruta As Long, codcondicion As Long, codlista As Long, codchofer As Long, numSucursal As Integer, promedioComision As String, numSucursalPertenece As String, Optional codpresupuesto As Long = 0) As Boolean
        ' Returns True only after the transaction commits. Any exception rolls back every step,
        ' stock changes included, and returns False.
        Dim resultado As Boolean
        Dim com As SqlCommand
        Dim trans As SqlTransaction
        Dim precioventabruto As String
        Dim precioventaneto As String
        Dim precioventalista As String
        Dim cantven As String
        Dim costopromedio As String
        Dim ultimocosto As String
        Dim porcentaje_iva As String
        Dim porcentaje_desc As String
        Dim porcencomi As String

        cnn = New SqlConnection
        ' The connection from ser.Abrir is used for BeginTransaction right away, so Abrir must
        ' hand it back already open.
        cnn = ser.Abrir

        com = cnn.CreateCommand
        ' The name given here is the one passed to Rollback in the Catch block, so the two must
        ' match.
        trans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobanteventas")
        com.Connection = cnn
        ' Every command on this connection must carry the transaction. The single com object is
        ' reused for every statement below, so the assignment is made only once.
        com.Transaction = trans

        ' strFecha is this moment parsed with formato. It is the FECGRA stamp written to VENTAS,
        ' to new PRODUCTOSUCURSAL rows and to FACTURACOBRAR.
        b = DateTime.Parse(CStr(Now()), formato)
        strFecha = b

        Try

            Dim Lin As Integer

            sql = ""
            ' The old detail lines are read before they are deleted, so their quantities can be
            ' put back into stock first.
            sql = "select * from ventasdetalle where codventa = " & cod_venta & ""
            com.CommandText = sql

            dr = com.ExecuteReader
            ' The old lines are copied into memory because the reader must be closed before
            ' another command can run on this connection.
            Dim tbl As New DataTable("detanterior")
            Dim dtclum2 As New DataColumn("Lin", GetType(Long))
            Dim dtclum3 As New DataColumn("CodProducto", GetType(Long))
            Dim dtclum5 As New DataColumn("Cantidad", GetType(String))

            tbl.Columns.Add(dtclum2)
            tbl.Columns.Add(dtclum5)
            tbl.Columns.Add(dtclum3)

            Do While (dr.Read())
                ' Lin is the 1-based position of the row being added, and the new row is filled
                ' through index Lin - 1. For example, the third line read gets Lin 3 and fills
                ' Rows(2).
                Lin = tbl.Rows.Count + 1
                Dim dtrow As DataRow
                dtrow = tbl.NewRow
                dtrow("Lin") = Lin
                tbl.Rows.Add(dtrow)
                ' DataTable column lookup ignores case, so "Codproducto" finds the CodProducto
                ' column.
                tbl.Rows(Lin - 1).Item("Codproducto") = dr("Codproducto")
                tbl.Rows(Lin - 1).Item("Cantidad") = dr("Cantidadventa")
            Loop
            dr.Close()

            'RECORREMOS LOS DETALLES QUE HABÍA Y GUARDAMOS LOS PRODUCTOS PARA SU ACTUALIZACIÓN
            For i As Integer = 0 To tbl.Rows.Count - 1

                sql = ""
                ' Adds each old quantity back to the sale's branch. Only a comma is turned into a
                ' dot here, so "2,5" becomes 2.5; no dots are removed.
                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = @CODPRODUCTO"
                com.CommandText = sql
                com.Parameters.Clear()
                com.Parameters.AddWithValue("@CANTIDAD", "" & Funcion.Cadenas.Reemplazar(tbl.Rows(i).Item("Cantidad"), ",", "."))
                com.Parameters.AddWithValue("@CODPRODUCTO", tbl.Rows(i).Item("Codproducto"))
                com.ExecuteNonQuery()
                com.Parameters.Clear()

            Next

            sql = ""
            ' The old lines are deleted only after their stock has been restored, and the rebuilt
            ' lines are inserted further down.
            sql = "DELETE FROM ventasdetalle WHERE codventa = " & cod_venta & ""
            com.CommandText = sql
            com.ExecuteNonQuery()

            'MODIFICACIÓN PARA SOLUCION DE ERROR DEL PROMEDIO DE COMISION
            promedioComision = promedioComision.Replace(".", "")
            promedioComision = promedioComision.Replace(",", ".")

            sql = ""
            ' fechaVenta and strFecha are joined into the SQL as quoted text, so their string form
            ' must be a date SQL Server can read.
            sql = "UPDATE VENTAS SET CODMONEDA = " & codMoneda & ", CODUSUARIO = " & codUsuario & ", CODSUCURSAL = " & codSucursal & ", CODCLIENTE = " & codCliente & ", CODCOMPROBANTE = " & codComprobante & ", NUMVENTA = @NUMVENTA, PORCENTAJEDESCUENTO = @PORCENTAJEDESCUENTO, FECHAVENTA = '" & fechaVenta & "', TIPOVENTA = @TIPOVENTA, COTIZACION1 = @COTIZACION1, COTIZACION2 = @COTIZACION2, MODALIDADPAGO = @MODALIDADPAGO, ESTADO = " & estado & ", TOTALEXENTA = @TOTALEXENTA, TOTALGRAVADA = @TOTALGRAVADA, TOTALIVA = @TOTALIVA, CODRUTA = " & codruta & ", TOTALDESCUENTO = @TOTALDESCUENTO, FECGRA = '" & strFecha & "', PROMEDIOCOMISION = @PROMEDIOCOMISION WHERE CODVENTA = " & cod_venta & ""
            com.CommandText = sql
            ' If(x, "") turns Nothing into an empty string, so these parameters always get a
            ' value.
            com.Parameters.AddWithValue("@NUMVENTA", If(numVenta, ""))
            com.Parameters.AddWithValue("@TIPOVENTA", If(tipoVenta, ""))
            com.Parameters.AddWithValue("@MODALIDADPAGO", If(modalidad, ""))
            ' Joining with "" likewise turns Nothing into an empty string.
            com.Parameters.AddWithValue("@PORCENTAJEDESCUENTO", "" & porcendescuento)
            com.Parameters.AddWithValue("@COTIZACION1", "" & Funcion.Cadenas.Reemplazar(cotizacion1, ",", "."))
            com.Parameters.AddWithValue("@COTIZACION2", "" & Funcion.Cadenas.Reemplazar(cotizacion2, ",", "."))
            com.Parameters.AddWithValue("@TOTALEXENTA", "" & total_exenta)
            com.Parameters.AddWithValue("@TOTALGRAVADA", "" & total_gravada)
            com.Parameters.AddWithValue("@TOTALIVA", "" & total_iva)
            com.Parameters.AddWithValue("@TOTALDESCUENTO", "" & total_descuento)
            com.Parameters.AddWithValue("@PROMEDIOCOMISION", "" & promedioComision)
            com.ExecuteNonQuery()
            com.Parameters.Clear()

            ' Each new line is inserted with its numbers changed from "1.234,5" form to "1234.5".
            ' The same two Replace calls are used for every field.
            For i As Integer = 0 To detalles.Rows.Count - 1

                cantven = detalles.Rows(i).Item("cantidad")
                cantven = cantven.Replace(".", "")
                cantven = cantven.Replace(",", ".")

                precioventabruto = detalles.Rows(i).Item("precioventabruto")
                precioventabruto = precioventabruto.Replace(".", "")
                precioventabruto = precioventabruto.Replace(",", ".")

                precioventaneto = detalles.Rows(i).Item("precioventaneto")
                precioventaneto = precioventaneto.Replace(".", "")
                precioventaneto = precioventaneto.Replace(",", ".")

                precioventalista = detalles.Rows(i).Item("precioventalista")
                precioventalista = precioventalista.Replace(".", "")
                precioventalista = precioventalista.Replace(",", ".")

                costopromedio = detalles.Rows(i).Item("costopromedio")
                ' When the average cost is not above zero, the last cost is stored as
                ' COSTOPROMEDIO. For example, costopromedio 0 and ultimocosto "1.500" store 1500.
                If costopromedio > 0 Then
                    costopromedio = detalles.Rows(i).Item("costopromedio")
                Else
                    costopromedio = detalles.Rows(i).Item("ultimocosto")
                End If
                costopromedio = costopromedio.Replace(".", "")
                costopromedio = costopromedio.Replace(",", ".")

                ultimocosto = detalles.Rows(i).Item("ultimocosto")
                ultimocosto = ultimocosto.Replace(".", "")
                ultimocosto = ultimocosto.Replace(",", ".")

                porcentaje_iva = detalles.Rows(i).Item("poriva")
                porcentaje_iva = porcentaje_iva.Replace(".", "")
                porcentaje_iva = porcentaje_iva.Replace(",", ".")

                porcentaje_desc = detalles.Rows(i).Item("pordesc")
                porcentaje_desc = porcentaje_desc.Replace(".", "")
                porcentaje_desc = porcentaje_desc.Replace(",", ".")

                porcencomi = detalles.Rows(i).Item("porcencomi")
                porcencomi = porcencomi.Replace(".", "")
                porcencomi = porcencomi.Replace(",", ".")

                sql = ""
                ' LINEANUMERO is i + 1, computed in SQL, so lines are numbered 1, 2, 3… in the
                ' order of the detalles rows.
                sql = "INSERT INTO VENTASDETALLE(CODPRODUCTO, CODVENTA, CODMONEDA, CANTIDADVENTA, PRECIOVENTABRUTO, PRECIOVENTANETO, PRECIOVENTALISTA, COSTOPROMEDIO, COSTOULTIMO, IVA, [DESC], PORCENCOMI, LINEANUMERO) VALUES (@CODPRODUCTO, " & cod_venta & ", @CODMONEDA, @CANTIDADVENTA, @PRECIOVENTABRUTO, @PRECIOVENTANETO, @PRECIOVENTALISTA, @COSTOPROMEDIO, @COSTOULTIMO, @IVA, @DESC, @PORCENCOMI, " & i & " + 1) "
                com.CommandText = sql
                com.Parameters.Clear()
                com.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(i).Item("Codproducto"))
                com.Parameters.AddWithValue("@CODMONEDA", detalles.Rows(i).Item("codmoneda"))
                com.Parameters.AddWithValue("@CANTIDADVENTA", cantven)
                com.Parameters.AddWithValue("@PRECIOVENTABRUTO", precioventabruto)
                com.Parameters.AddWithValue("@PRECIOVENTANETO", precioventaneto)
                com.Parameters.AddWithValue("@PRECIOVENTALISTA", precioventalista)
                com.Parameters.AddWithValue("@COSTOPROMEDIO", costopromedio)
                com.Parameters.AddWithValue("@COSTOULTIMO", ultimocosto)
                com.Parameters.AddWithValue("@IVA", porcentaje_iva)
                com.Parameters.AddWithValue("@DESC", porcentaje_desc)
                com.Parameters.AddWithValue("@PORCENCOMI", porcencomi)
                com.ExecuteNonQuery()
                com.Parameters.Clear()
            Next

            ' Only state 0 takes the new quantities out of stock. In any other state the
            ' quantities restored above stay restored.
            If estado = "0" Then
                For i As Integer = 0 To detalles.Rows.Count - 1

                    sql = ""
                    ' Checks whether the product already has a stock row in this branch.
                    sql = "select isnull(codproducto,0) as existe from productosucursal where codsucursal = " & codSucursal & " and codproducto = @CODPRODUCTO"
                    com.CommandText = sql
                    com.Parameters.Clear()
                    com.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(i).Item("Codproducto"))
                    dr = com.ExecuteReader

                    Dim existe As Integer = 0

                    Try
                        ' When there is no row, Read returns False and reading "existe" throws.
                        ' The empty Catch then leaves existe at 0, and a product code of 0 also
                        ' gives 0.
                        dr.Read()

                        If dr("existe") = 0 Then
                            existe = 0
                        Else
                            existe = 1
                        End If
                    Catch

                    Finally
                        ' The reader is closed in every case before the INSERT or UPDATE runs on
                        ' the same connection.
                        dr.Close()
                    End Try

                    If existe = 0 Then

                        sql = ""
                        ' A missing branch row is created holding the negated quantity, with
                        ' STOCKINICIAL 0 and ULTIMOINVENTARIO set to the sale date. For example,
                        ' selling 3 stores CANTIDAD -3.
                        sql = "INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) VALUES (@CODPRODUCTO, " & codSucursal & ", @CANTIDAD *-1, 0, '" & fechaVenta & "', '" & strFecha & "')"

                    Else

                        sql = ""
                        sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = @CODPRODUCTO"

                    End If

                    com.CommandText = sql
                    ' @CODPRODUCTO is still in the collection from the existence check, since it
                    ' was not cleared, and the statement relies on it. The quantity is normalized
                    ' inline, so "1.234,5" becomes 1234.5.
                    com.Parameters.AddWithValue("@CANTIDAD", "" & Funcion.Cadenas.Reemplazar(Funcion.Cadenas.Reemplazar(detalles.Rows(i).Item("Cantidad"), ".", ""), ",", "."))
                    com.ExecuteNonQuery()
                    com.Parameters.Clear()

                Next
            End If

            'Estado: 0-Vigente | 1-Facturado | 2-Anulado | 3-Reservado | 4-Recibo | 5-Presupuesto

            sql = ""
            ' Installment rows are always deleted, whatever the state, but are recreated only when
            ' the state is 0.
            sql = "DELETE FROM FACTURACOBRAR WHERE CODVENTA = " & cod_venta & ""
            com.CommandText = sql
            com.ExecuteNonQuery()

            'Estado: 0-Vigente | 1-Facturado | 2-Anulado | 3-Reservado | 4-Recibo | 5-Presupuesto
            If estado = "0" Then
                For i As Integer = 0 To detcobranza.Rows.Count - 1
                    Dim importe As String = detcobranza.Rows(i).Item("importe")
                    importe = importe.Replace(".", "")
                    importe = importe.Replace(",", ".")
                    sql = ""
                    ' IMPORTECUOTA and SALDOCUOTA both take @IMPORTE, so each installment starts
                    ' with its whole amount still owed.
                    sql = "INSERT INTO FACTURACOBRAR(CODVENTA, CODNUMEROCUOTA, CODUSUARIO, CODEMPRESA, FECHAVCTO, IMPORTECUOTA, SALDOCUOTA, FECGRA) VALUES (" & cod_venta & ", @CUOTA, " & codUsuario & ", " & codEmpresa & ", @FECHAVCTO, @IMPORTE, @IMPORTE, '" & strFecha & "')"
                    com.CommandText = sql
                    com.Parameters.Clear()
                    com.Parameters.AddWithValue("@CUOTA", detcobranza.Rows(i).Item("cuota"))
                    ' The due date is passed as text. Joining with "" turns DBNull or Nothing into
                    ' an empty string.
                    com.Parameters.AddWithValue("@FECHAVCTO", "" & detcobranza.Rows(i).Item("vencimiento"))
                    com.Parameters.AddWithValue("@IMPORTE", importe)
                    com.ExecuteNonQuery()
                    com.Parameters.Clear()

                Next
            End If

            ' The commit comes only after stock, header, lines and installments have all
            ' succeeded.
            trans.Commit()
            resultado = True
        Catch ex As Exception
            Try
                ' A SqlException from the rollback itself is swallowed. Any other exception from
                ' it leaves this Catch unhandled.
                trans.Rollback("Comprobanteventas")
            Catch exRollback As SqlException
                If Not (trans.Connection Is Nothing) Then
                    resultado = False
                End If
            End Try

            resultado = False
        Finally
            ' The connection is closed through ser.Cerrar on both success and failure.
            ser.Cerrar(cnn)
        End Try
        Return resultado
    End Function

    ''' <summary>
    ''' Marks the sale as delivered and replaces all its warranty rows with those in
    ''' dtVentaGarantia, adding an audit entry in the same transaction. Returns True after the
    ''' commit; on error it shows a message box and returns False.
    ''' </summary>
    Public Function GenerarGarantia(cod_venta As Long, codClienteFinal As String, codClienteMayorista As String, codigo_empresa As Long, codUsuario As Long, dtVentaGarantia As DataTable) As Boolean
        Dim resultado As Boolean
        Dim com As SqlCommand
        Dim trans As SqlTransaction
        Dim fechaInicio As String, fecFinGarantia As String

        cnn = New SqlConnection
        cnn = ser.Abrir

        com = cnn.CreateCommand
        trans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobanteventas")
        com.Connection = cnn
        com.Transaction = trans

        ' "0" means no client. It becomes the marker "NULL", which is sent as DBNull further down.
        If codClienteFinal = "0" Then
            codClienteFinal = "NULL"
        End If

        If codClienteMayorista = "0" Then
            codClienteMayorista = "NULL"
        End If

        Try

            sql = ""
            sql = "UPDATE VENTAS SET ENTREGADO = 1 WHERE CODVENTA = " & cod_venta & ""
            com.CommandText = sql
            com.ExecuteNonQuery()

            sql = ""
            ' All earlier warranty rows for the sale are removed, so the table ends up holding
            ' exactly the rows passed in.
            sql = "DELETE FROM VENTASGARANTIA WHERE CODVENTA = " & cod_venta
            com.CommandText = sql
            com.ExecuteNonQuery()

            For f As Integer = 0 To dtVentaGarantia.Rows.Count - 1

                ' Joining with "" turns DBNull into an empty string. An empty date then becomes
                ' Nothing and is sent as DBNull.
                fechaInicio = "" & dtVentaGarantia.Rows(f).Item("FECINIGARANTIA")
                fecFinGarantia = "" & dtVentaGarantia.Rows(f).Item("FECFINGARANTIA")

                If fechaInicio = "" Then
                    fechaInicio = Nothing
                End If

                If fecFinGarantia = "" Then
                    fecFinGarantia = Nothing
                End If

                sql = ""
                ' The new key is one above the current maximum, computed in the same batch as the
                ' insert. For example, a maximum of 41 gives 42, and an empty table gives 1. Keys
                ' of the rows deleted above no longer count toward that maximum.
                sql = "DECLARE @CODVTAGARANTIA NUMERIC(18) " & vbCrLf &
                "SET @CODVTAGARANTIA = (SELECT ISNULL(MAX(CODVTAGARANTIA), 0) + 1 FROM VENTASGARANTIA)" & vbCrLf &
                "INSERT INTO VENTASGARANTIA(CODVTAGARANTIA, CODVENTA, CODPRODUCTO, CODEMPRESA, " & vbCrLf &
                "SERIE, GARANTIA, TIPOGARANTIA, FECINIGARANTIA, FECFINGARANTIA, CODUSUARIO, " & vbCrLf &
                "FECGRA, CODCLIENTEMAYORISTA, CODCLIENTEFINAL)" & vbCrLf &
                "VALUES(@CODVTAGARANTIA, " & cod_venta & ", " & vbCrLf & "" &
                "@CODPRODUCTO, " & codigo_empresa & ", " & vbCrLf &
                "" & "@SERIE, @GARANTIA, " & vbCrLf &
                "" & "@TIPOGARANTIA, " & vbCrLf &
                "" & "@FECINIGARANTIA, " & vbCrLf & "@FECFINGARANTIA, " & vbCrLf & codUsuario & ", GETDATE(), @CODCLIENTEMAYORISTA, @CODCLIENTEFINAL)"
                com.CommandText = sql
                com.Parameters.Clear()
                com.Parameters.AddWithValue("@CODPRODUCTO", dtVentaGarantia.Rows(f).Item("CODPRODUCTO"))
                com.Parameters.AddWithValue("@SERIE", "" & dtVentaGarantia.Rows(f).Item("SERIE"))
                com.Parameters.AddWithValue("@GARANTIA", dtVentaGarantia.Rows(f).Item("GARANTIA"))
                com.Parameters.AddWithValue("@TIPOGARANTIA", "" & dtVentaGarantia.Rows(f).Item("TIPOGARANTIA"))
                com.Parameters.AddWithValue("@FECINIGARANTIA", If(fechaInicio Is Nothing, DBNull.Value, CObj(fechaInicio)))
                com.Parameters.AddWithValue("@FECFINGARANTIA", If(fecFinGarantia Is Nothing, DBNull.Value, CObj(fecFinGarantia)))
                ' A client still equal to the "NULL" marker is sent as DBNull; any other value is
                ' sent as given.
                com.Parameters.AddWithValue("@CODCLIENTEMAYORISTA", If(codClienteMayorista = "NULL", DBNull.Value, CObj(codClienteMayorista)))
                com.Parameters.AddWithValue("@CODCLIENTEFINAL", If(codClienteFinal = "NULL", DBNull.Value, CObj(codClienteFinal)))

                com.ExecuteNonQuery()
                com.Parameters.Clear()

            Next

            ' The audit entry is given com, which carries the open transaction, and it is written
            ' before the commit.
            Call auditoria.InsertarTabla("Ventas Garantía", cod_venta, "Generación de Garantía.", 1, 0, 0, codUsuario, codigo_empresa, com)

            trans.Commit()
            resultado = True
        Catch ex As Exception
            Try
                trans.Rollback("Comprobanteventas")
            Catch exRollback As SqlException
                ' If the rollback throws a SqlException while the connection is still set, the
                ' method returns False at once with no message box. The Finally block still closes
                ' the connection.
                If Not (trans.Connection Is Nothing) Then
                    resultado = False
                    Return resultado
                End If
            End Try
            ' Every other failure reports the exception message to the user before returning
            ' False.
            MsgBox("Error" & vbCrLf & ex.Message)
            resultado = False
        Finally
            ser.Cerrar(cnn)

        End Try
        Return resultado
    End Function

    ''' <summary>
    ''' Fills a DataSet whose first table holds the codventa of every sale of the company except
    ''' state 5. There is no ORDER BY, so row order is whatever the server returns.
    ''' </summary>
    Public Function DsRecorrerCodigo(codigo_empresa As Long, tipoprecio As Integer, Optional con_presupuesto As String = "N") As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir

        da = New SqlDataAdapter

        sql = ""
        ' The company code is a Long, joined into the SQL as a number.
        sql = "select codventa from ventas V where V.codempresa = " & codigo_empresa & " and V.ESTADO <> 5 "


        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)
        ser.Cerrar(cnn)
        Return ds
    End Function

    ''' <summary>
    ''' Like DsRecorrerCodigo, but it also leaves out state 1 and keeps only rows whose ENTREGADO
    ''' equals the argument. Passing 1 lists sales that GenerarGarantia has already marked.
    ''' </summary>
    Public Function DsRecorrerCodigoEntregado(codigo_empresa As Long, tipoprecio As Integer, entregado As Int16, Optional con_presupuesto As String = "N") As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir

        da = New SqlDataAdapter

        sql = ""
        ' The entregado value is joined into the SQL as a number.
        sql = "select codventa from ventas V where V.codempresa = " & codigo_empresa & " and V.ESTADO NOT IN(1,5) AND V.ENTREGADO = " & entregado

        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)

        ser.Cerrar(cnn)

        Return ds
    End Function

    ''' <summary>
    ''' Like DsRecorrerCodigo, but limited to one branch, whose code is sent as a text parameter.
    ''' </summary>
    Public Function DsRecorrerCodigoSursalPertenece(codigo_empresa As Long, tipoprecio As Integer, codSucPertenece As String, Optional con_presupuesto As String = "N") As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir

        da = New SqlDataAdapter

        sql = ""
        sql = "SELECT codventa FROM ventas V WHERE V.codempresa = " & codigo_empresa & " AND codsucursal = @CODSUCURSAL AND V.ESTADO <> 5 "


        da = New SqlDataAdapter(sql, cnn)
        ' Joining with "" turns a Nothing branch code into an empty string.
        da.SelectCommand.Parameters.AddWithValue("@CODSUCURSAL", "" & codSucPertenece)
        ds = New DataSet
        da.Fill(ds)
        ser.Cerrar(cnn)
        Return ds
    End Function

    ''' <summary>
    ''' Combines the branch filter with the state 1 and 5 exclusion and the ENTREGADO filter.
    ''' </summary>
    Public Function DsRecorrerCodigoSursalPerteneceEntregado(codigo_empresa As Long, tipoprecio As Integer, codSucPertenece As String, entregado As Int16, Optional con_presupuesto As String = "N") As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir

        da = New SqlDataAdapter

        sql = ""
        sql = "SELECT codventa FROM ventas V WHERE V.codempresa = " & codigo_empresa & " AND codsucursal = @CODSUCURSAL AND V.ESTADO NOT IN(1,5) AND V.ENTREGADO = " & entregado

        da = New SqlDataAdapter(sql, cnn)
        da.SelectCommand.Parameters.AddWithValue("@CODSUCURSAL", "" & codSucPertenece)
        ds = New DataSet
        da.Fill(ds)
        ' The connection is closed before the filled DataSet is returned.
        ser.Cerrar(cnn)
        Return ds
    End Function

End Class
