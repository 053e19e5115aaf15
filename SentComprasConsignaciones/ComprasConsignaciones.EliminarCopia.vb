' Deletes one purchase and every record that hangs off it inside a single SQL transaction, then
' subtracts its quantities from branch stock and writes an audit entry before committing. Every
' statement runs through the shared command, connection and transaction fields, so the child
' tables are cleared before the parent COMPRAS row. Codes that later steps need, the debit codes
' and the retention codes, are read before the rows holding them are deleted. Any exception rolls
' the whole set back and makes the function return False.
Imports System.Data
Imports System.Data.SqlClient

Partial Public Class ComprasConsignaciones

    Public Function Eliminarcopia(ByVal cod_compra As Long, ByVal detdetalle As DataTable,  _
                                 ByVal codsucursal As Long, ByVal codempresa As Long, _
                                 ByVal codigo_comprobante As Long, _
                                 ByVal codigo_usuario As Long, ByVal codigo_moneda As Long, ByVal totalcompra As String, _
                                 ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal fecha_compra As String _
                                , ByVal numero As String _
                                 ) As Boolean
        Dim i2 As Long
        Dim i As Long
        ' Buffer for the debit codes found on the purchase's issued cheques; it has room for 10000
        ' codes, and more would throw, which rolls everything back.
        Dim d(9999) As Long
        Dim Dt As New DataTable("RETENCIONES")
        i2 = 0

        ser.Abrir(sqlc)
        ' The transaction is named so the rollback below can refer to it by the same name.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarCompras")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try

            '*************** ELIMINAR PRECIO DE COSTO EN MAESTRO DE PRODUCTOS*************************
            sql = ""
            sql = "update PRODUCTOS set COSTOPP = 0 " & vbCrLf & _
            "where CODPRODUCTO in(select CODPRODUCTO from COMPRAS where CODCOMPRA = " & cod_compra & ") "
            sql = ""
            ' The debit codes must be collected before the COMPRASCHEQUESEMITIDOS rows are
            ' deleted, because afterwards nothing links them to this purchase.
            sql = "SELECT CODDEBITO AS CODDEBITO FROM COMPRASCHEQUESEMITIDOS WHERE CODCOMPRA = " & CStr(cod_compra) & ""
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            Do While dr.Read
                d(i2) = CLng(dr("CODDEBITO"))
                i2 = i2 + 1
            Loop
            dr.Close()

            'eliminar los cheques emitidos
            sql = ""
            sql = "DELETE FROM COMPRASCHEQUESEMITIDOS WHERE CODCOMPRA = " & CStr(cod_compra) & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            If i2 >= 1 Then
                For i = 0 To i2 - 1
                    sql = ""
                    ' For each debit, compares its amount with the cheque amount recorded on this
                    ' purchase's payment order. A positive remainder means the debit is still
                    ' partly used, so it is reduced, for example 1000 - 400 leaves 600. Otherwise
                    ' (0, negative, or NULL when a row is missing) the debit is deleted outright.
                    ' The NROORDEN subquery needs ORDENPAGO to exist, so this runs before that
                    ' table is cleared.
                    sql = " DECLARE @DIFERENCIA NUMERIC(18,5) " & _
                    " IF ((SELECT IMPORTE FROM DEBITOS WHERE CODDEBITO = " & d(i) & ") - " & _
                    "(SELECT IMPORTE FROM ORDENPAGOCHEQUE WHERE CODDEBITO = " & d(i) & " AND " & _
                    "NROORDEN = (SELECT NROORDEN FROM ORDENPAGO WHERE CODCOMPRA = " & cod_compra & ")))  > 0 " & _
                    " BEGIN " & _
                    " SET @DIFERENCIA = (SELECT IMPORTE FROM DEBITOS WHERE CODDEBITO = " & d(i) & ") - " & _
                    "(SELECT IMPORTE FROM ORDENPAGOCHEQUE WHERE CODDEBITO = " & d(i) & " AND " & _
                    "NROORDEN = (SELECT NROORDEN FROM ORDENPAGO WHERE CODCOMPRA = " & cod_compra & ")) " & _
                    " UPDATE DEBITOS SET IMPORTE = @DIFERENCIA WHERE CODDEBITO = " & d(i) & " " & _
                    " DELETE FROM ORDENPAGOCHEQUE WHERE CODDEBITO =  " & d(i) & " AND NROORDEN = (SELECT NROORDEN FROM ORDENPAGO WHERE CODCOMPRA = " & cod_compra & ")" & _
                    " END " & _
                    " ELSE " & _
                    " BEGIN " & _
                    " DELETE FROM ORDENPAGOCHEQUE WHERE CODDEBITO =  " & d(i) & " AND NROORDEN = (SELECT NROORDEN FROM ORDENPAGO WHERE CODCOMPRA = " & cod_compra & ") " & _
                    " DELETE FROM DEBITOS WHERE CODDEBITO = " & d(i) & " " & _
                    " END "
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                Next i
            End If

            'eliminar las notas de credito
            sql = ""
            sql = "DELETE FROM COMPRASNOTACREDITO WHERE CODCOMPRA = " & CStr(cod_compra) & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            'eliminar las deducciones por transferencias
            sql = ""
            sql = "DELETE FROM COMPRASTARJETAS WHERE CODCOMPRA = " & CStr(cod_compra) & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            'eliminar las retenciones
            Dt.Rows.Clear()
            sql = ""
            ' Retention codes are loaded into Dt first so their payment rows can still be found
            ' after COMPRASRETENCION is emptied. The adapter reuses cmd, so the read stays inside
            ' the open transaction.
            sql = "SELECT CODRETEN FROM COMPRASRETENCION WHERE CODCOMPRA = " & cod_compra & " "
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(Dt)

            sql = ""
            sql = "DELETE FROM COMPRASRETENCION WHERE CODCOMPRA = " & CStr(cod_compra) & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            'eliminar las retenciones pagadas
            sql = ""
            sql = "DELETE FROM COMPRASFORMAPAGO WHERE CODCOMPRA = " & CStr(cod_compra) & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            For i = 0 To (Dt.Rows.Count - 1)
                sql = ""
                ' Two deletes are sent as one batch for each retention code taken from the list
                ' collected above.
                sql = "DELETE FROM PAGORETENFACTURA WHERE CODRETEN = " & Dt.Rows(i).Item("CODRETEN") & " " & vbCrLf & _
                " DELETE FROM PAGORETENCION WHERE CODRETEN = " & Dt.Rows(i).Item("CODRETEN") & " "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next i

            'ELIMINAR LA FACTURA APAGAR
            sql = ""
            sql = "DELETE FROM FACTURAPAGAR WHERE CODCOMPRA = " & CStr(cod_compra) & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            'eliminir la orden de pago
            sql = ""
            sql = "DELETE FROM ORDENPAGO WHERE CODCOMPRA = " & CStr(cod_compra) & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            'eliminar las ordenes de compras
            sql = ""
            sql = "DELETE FROM COMPRASORDENCOMPRA WHERE CODCOMPRA = " & CStr(cod_compra) & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            'eliminar lo gastos
            sql = ""
            sql = "DELETE FROM COMPRASGASTOS WHERE CODCOMPRA = " & CStr(cod_compra) & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            'eliminar el porcentaje de precios
            sql = ""
            sql = "DELETE FROM COMPRASPORCENPRECIO WHERE CODCOMPRA = " & CStr(cod_compra) & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            'eliminar el detalle, stock
            sql = ""
            sql = "DELETE FROM COMPRASDETALLE WHERE CODCOMPRA = " & CStr(cod_compra) & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            'finalmente eliminamos la compra 
            sql = ""
            ' The purchase header goes last, once none of the dependent tables above still refer
            ' to it.
            sql = "DELETE FROM COMPRAS WHERE CODCOMPRA = " & CStr(cod_compra) & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            'actualizar el stock en productosucursal...
            sql = ""
            ' Parameters are cleared so the stock batch starts with no leftover parameters.
            cmd.Parameters.Clear()
            ' i2 is reused as the row index. One batch of UPDATEs is built with a numbered
            ' parameter per row (@cantidad0, @codproducto0, ...) so the names never clash. Only
            ' rows whose ActualizarStock is "1" are included.
            For i2 = 0 To (detdetalle.Rows.Count - 1)
                If detdetalle.Rows(i2).Item("ActualizarStock") = "1" Then
                    cantidad = detdetalle.Rows(i2).Item("cantidad")
                    ' Turns a number written as "1.234,50" into "1234.50" by dropping thousands
                    ' dots and then turning the decimal comma into a dot; the result is still
                    ' passed as a string.
                    cantidad = cantidad.Replace(".", "")
                    cantidad = cantidad.Replace(",", ".")
                    costopp = detdetalle.Rows(i2).Item("CostoPPMaestro")
                    costopp = costopp.Replace(".", "")
                    costopp = costopp.Replace(",", ".")
                    sql = sql & "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @cantidad" & i2 & " " & _
                    "WHERE CODPRODUCTO = @codproducto" & i2 & " " & _
                    "AND CODSUCURSAL = " & codsucursal & ""
                    cmd.Parameters.AddWithValue("@cantidad" & i2, cantidad)
                    cmd.Parameters.AddWithValue("@codproducto" & i2, detdetalle.Rows(i2).Item("CodProducto"))
                End If
            Next

            ' When no row asked for a stock update the batch is empty and nothing is executed.
            If sql <> "" Then
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
                ' Parameters are cleared again before cmd, still bound to the open transaction, is
                ' handed to the audit call.
                cmd.Parameters.Clear()
            End If
            'insertar auditoria
            auditoria.InsertarMovimiento("Compras", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", _
                                         "CODSUCURSAL", CStr(codsucursal), codempresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", _
                                         "TIPOCOMPROBANTE", "CODCOMPROBANTE", CStr(codigo_comprobante), codempresa) & " ", _
                                         numero & " ", funcion.Descripcion_Tabla("DESMONEDA", "MONEDA" _
                                         , "CODMONEDA", CStr(codigo_moneda), codempresa), cotizacion1, _
                                         cotizacion2, fecha_compra, Now.ToShortDateString, "", totalcompra, _
                                         CStr(detdetalle.Rows.Count), 0, 0, 1, _
                                         codigo_usuario, codempresa, cmd)
            ' The commit happens only after the stock update and the audit call have both
            ' succeeded.
            myTrans.Commit()

            ' True is returned only on this successful path.
            Eliminarcopia = True
        Catch ex As Exception
            ' The full exception text is shown to the user before the rollback is attempted.
            MsgBox(ex.ToString)
            Try
                ' The rollback may itself fail, for example when the connection is already gone,
                ' and that error is swallowed here.
                myTrans.Rollback("EliminarCompras")
            Catch exi As Exception
                If Not myTrans.Connection Is Nothing Then
                    Eliminarcopia = False
                End If
            End Try
            ' Whatever the rollback did, any failure ends with False.
            Eliminarcopia = False
        Finally
            ' The connection is closed on every path, success or failure.
            ser.Cerrar(sqlc)
        End Try

    End Function

End Class
