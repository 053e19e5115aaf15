' Deletes a purchase and the records tied to it inside one SQL transaction, then takes back the
' stock it added and writes an audit entry. Eliminarcopia opens the connection, starts a
' ReadCommitted transaction named "EliminarCompras" and binds the shared command to it, so each
' statement runs in that transaction and commits or rolls back with the rest. Debit codes and
' retention codes are read before their link rows are deleted, because later steps need them. It
' returns True after commit and False after any exception, and the connection is closed in both
' cases.
Imports System.Data.SqlClient
Namespace SentCompras
Partial Public Class Compras

    Public Function Eliminarcopia(ByVal cod_compra As Long,
     ByVal detdetalle As DataTable, ByVal codsucursal As Long,
     ByVal codempresa As Long, ByVal codigo_comprobante As Long,
     ByVal codigo_usuario As Long,
     ByVal codigo_moneda As Long, ByVal totalcompra As String, ByVal cotizacion1 As String,
     ByVal cotizacion2 As String, ByVal fecha_compra As String, ByVal numero As String) As Boolean
        ' Holds the debit codes of the cheques issued for this purchase; i counts how many were
        ' read, so only indexes 0 to i-1 are used below.
        Dim coddebito(9999) As Long
        Dim c As Long
        ' Receives the retention codes so their payment rows can still be found after the
        ' COMPRASRETENCION link rows are deleted.
        Dim r As New DataTable("RETENCIONES")

        Dim i As Long
        i = 0
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarCompras")
        cmd.Connection = sqlc
        ' A command on a connection with a pending transaction must carry that transaction, or
        ' ADO.NET refuses to execute it.
        cmd.Transaction = myTrans

        Try

            'eliminar cheque emitido y debitos
            sql = "" : sql = "SELECT CODDEBITO AS CODDEBITO FROM COMPRASCHEQUESEMITIDOS WHERE CODCOMPRA = " & cod_compra & "" & ""
            cmd.CommandText = sql


            dr = cmd.ExecuteReader
            While dr.Read
                coddebito(i) = dr("CODDEBITO")
                i = i + 1
            End While
            ' The reader is closed before the next command runs on the same connection.
            dr.Close()

            sql = "" : sql = "DELETE FROM COMPRASCHEQUESEMITIDOS WHERE CODCOMPRA = " & cod_compra & "" & ""
            cmd.CommandText = sql : cmd.ExecuteNonQuery()

            ' This runs before ORDENPAGO is deleted further down, because each statement finds the
            ' order number through ORDENPAGO's CODCOMPRA.
            If i >= 1 Then
                For c = 0 To i - 1
                    ' If the debit is larger than this order's cheque amount, the debit keeps only
                    ' the difference and the order's cheque row is removed. Example: 1000 and 400
                    ' leave a debit of 600. Otherwise both rows go; for example, 400 and 400 give
                    ' 0. If either subquery is NULL, the test is unknown and the ELSE branch runs.
                    sql = "" : sql = " DECLARE @DIFERENCIA NUMERIC(18,5) " & _
                    " IF ((SELECT IMPORTE FROM DEBITOS WHERE CODDEBITO = " & coddebito(c) & ") - (SELECT IMPORTE FROM ORDENPAGOCHEQUE WHERE CODDEBITO = " & coddebito(c) & " AND NROORDEN = (SELECT NROORDEN FROM ORDENPAGO WHERE CODCOMPRA = " & cod_compra & ")))  > 0 " & _
                    " BEGIN " & _
                    " SET @DIFERENCIA = (SELECT IMPORTE FROM DEBITOS WHERE CODDEBITO = " & coddebito(c) & ") - (SELECT IMPORTE FROM ORDENPAGOCHEQUE WHERE CODDEBITO = " & coddebito(c) & " AND NROORDEN = (SELECT NROORDEN FROM ORDENPAGO WHERE CODCOMPRA = " & cod_compra & "))  UPDATE DEBITOS SET IMPORTE = @DIFERENCIA WHERE CODDEBITO = " & coddebito(c) & "  DELETE FROM ORDENPAGOCHEQUE WHERE CODDEBITO =  " & coddebito(c) & " AND NROORDEN = (SELECT NROORDEN FROM ORDENPAGO WHERE CODCOMPRA = " & cod_compra & ") " & _
                    " END " & _
                    " ELSE " & _
                    " BEGIN " & _
                    " DELETE FROM ORDENPAGOCHEQUE WHERE CODDEBITO =  " & coddebito(c) & " AND NROORDEN = (SELECT NROORDEN FROM ORDENPAGO WHERE CODCOMPRA = " & cod_compra & ") " & _
                    " DELETE FROM DEBITOS WHERE CODDEBITO = " & coddebito(c) & " " & _
                    " END "

                    cmd.CommandText = sql : cmd.ExecuteNonQuery()
                Next
            End If

            'Eliminar la relacion de compra con la nota de credito
            sql = "" : sql = "DELETE FROM COMPRASNOTACREDITO WHERE CODCOMPRA = " & cod_compra & "" & ""
            cmd.CommandText = sql : cmd.ExecuteNonQuery()

            'Eliminar la relacion de compra con lastarjetas
            sql = "" : sql = "DELETE FROM COMPRASTARJETAS WHERE CODCOMPRA = " & cod_compra & "" & ""
            cmd.CommandText = sql : cmd.ExecuteNonQuery()


            'Eliminar las retenciones asociadas 
            r.Rows.Clear()
            sql = "" : sql = "SELECT CODRETEN FROM COMPRASRETENCION WHERE CODCOMPRA = " & cod_compra & " "
            cmd.CommandText = sql
            ' The adapter uses the same command, so the SELECT runs inside the open transaction.
            da = New SqlDataAdapter(cmd)
            da.Fill(r)
            sql = "" : sql = "DELETE FROM COMPRASRETENCION WHERE CODCOMPRA = " & cod_compra & "" & ""
            cmd.CommandText = sql : cmd.ExecuteNonQuery()
            sql = "" : sql = "DELETE FROM COMPRASFORMAPAGO WHERE CODCOMPRA = " & cod_compra & "" & ""
            cmd.CommandText = sql : cmd.ExecuteNonQuery()
            ' For each retention, its invoice links are deleted before the retention payment
            ' itself, sent as one two-statement batch.
            For f = 0 To r.Rows.Count - 1
                sql = "" : sql = "DELETE FROM PAGORETENFACTURA WHERE CODRETEN = " & r.Rows(f).Item("CODRETEN") & " " & ControlChars.NewLine & _
                " DELETE FROM PAGORETENCION WHERE CODRETEN = " & r.Rows(f).Item("CODRETEN") & " "
                cmd.CommandText = sql : cmd.ExecuteNonQuery()
            Next

            'Eliminar las facturas a pagar asociadas 
            sql = "" : sql = "DELETE FROM FACTURAPAGAR WHERE CODCOMPRA = " & cod_compra & "" & ""
            cmd.CommandText = sql : cmd.ExecuteNonQuery()

            'Eliminar el registro de compras
            sql = "" : sql = "DELETE FROM ORDENPAGO WHERE CODCOMPRA = " & cod_compra & "" & ""
            cmd.CommandText = sql : cmd.ExecuteNonQuery()

            'Ordenes de compra
            sql = "" : sql = "DELETE FROM COMPRASORDENCOMPRA WHERE CODCOMPRA = " & cod_compra & "" & ""
            cmd.CommandText = sql : cmd.ExecuteNonQuery()

            sql = "" : sql = "DELETE FROM COMPRASGASTOS WHERE CODCOMPRA = " & cod_compra & "" & ""
            cmd.CommandText = sql : cmd.ExecuteNonQuery()

            sql = "" : sql = "DELETE FROM COMPRASPORCENPRECIO WHERE CODCOMPRA = " & cod_compra & "" & ""
            cmd.CommandText = sql : cmd.ExecuteNonQuery()

            sql = "" : sql = "DELETE FROM COMPRASDETALLE WHERE CODCOMPRA = " & cod_compra & "" & ""
            cmd.CommandText = sql : cmd.ExecuteNonQuery()

            ' The COMPRAS row is deleted last, after every table keyed by CODCOMPRA above.
            sql = "" : sql = "DELETE FROM COMPRAS WHERE CODCOMPRA = " & cod_compra & "" & ""
            cmd.CommandText = sql : cmd.ExecuteNonQuery()

            sql = ""
            For k As Long = 0 To detdetalle.Rows.Count - 1

                ' Only rows flagged "1" changed stock when the purchase was recorded, so only
                ' those are reversed.
                If detdetalle.Rows(k).Item("ActualizarStock") = "1" Then
                    ' Quantities come as text with "." for thousands and "," for decimals.
                    ' "1.234,5" becomes "1234.5", which the invariant culture parses as 1234.5.
                    cantidad = detdetalle.Rows(k).Item("cantidad") : cantidad = cantidad.Replace(".", "") : cantidad = cantidad.Replace(",", ".")
                    costopp = detdetalle.Rows(k).Item("CostoPPMaestro") : costopp = costopp.Replace(".", "") : costopp = costopp.Replace(",", ".")

                    ' One batch is built with parameter names suffixed by the row index, such as
                    ' @cantidad0 and @codproducto0, so rows do not share parameters. Subtracting
                    ' takes back the stock the purchase added.
                    sql = sql & "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @cantidad" & k &
                    " WHERE CODPRODUCTO = @codproducto" & k & " " &
                    "AND CODSUCURSAL = " & codsucursal
                    cmd.Parameters.AddWithValue("@cantidad" & k, Decimal.Parse(cantidad, Globalization.CultureInfo.InvariantCulture))
                    cmd.Parameters.AddWithValue("@codproducto" & k, detdetalle.Rows(k).Item("CodProducto"))
                End If
            Next

            If Not sql = "" Then
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
                ' Clears the parameters so the shared command carries none into the audit call
                ' that follows.
                cmd.Parameters.Clear()
            End If


            ' The audit receives the shared command, which still holds the open transaction.
            ' Branch, voucher type and currency descriptions are looked up per company for the
            ' entry.
            Call auditoria.InsertarMovimiento(
                "Compras",
                funcion.Descripcion_Tabla(
                "DESSUCURSAL", "SUCURSAL", "CODSUCURSAL",
                codsucursal, codempresa),
                funcion.Descripcion_Tabla(
                "DESCOMPROBANTE",
                "TIPOCOMPROBANTE", "CODCOMPROBANTE",
                codigo_comprobante, codempresa) & " " _
                , numero & " " _
                , funcion.Descripcion_Tabla(
                "DESMONEDA", "MONEDA", "CODMONEDA",
                codigo_moneda, codempresa) _
                , cotizacion1,
                cotizacion2, fecha_compra,
                Now.ToShortDateString, "",
                totalcompra, detdetalle.Rows.Count,
                0, 0, 1, codigo_usuario,
                codempresa, cmd
                )

            ' Commit happens only after the deletes, the stock update and the audit have all run
            ' without error.
            myTrans.Commit()
            Eliminarcopia = True

        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                ' The rollback uses the transaction's name. A SqlException raised here is caught,
                ' and the result is False either way.
                myTrans.Rollback("EliminarCompras")
            Catch ex1 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Eliminarcopia = False
                End If
            End Try
            Eliminarcopia = False
        Finally
            ' Runs on both success and failure, so the connection opened at the start is always
            ' closed.
            ser.Cerrar(sqlc)
        End Try
    End Function

End Class
End Namespace
