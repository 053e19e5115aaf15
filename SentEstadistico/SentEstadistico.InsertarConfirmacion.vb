' Records the acceptance of a stock transfer between branches, and deletes a transfer by undoing
' its stock movements. Both methods share the class's connection sqlc, transaction myTrans and
' command cmd. Each opens the connection with ser.Abrir and starts a named transaction. It binds
' cmd to that transaction, does all its writes through cmd, and commits only after the last write.
' On failure it rolls back by the same name. The Finally block always closes the connection with
' ser.Cerrar.
Imports Funcion.Funcion
Imports System.Data.SqlClient
Imports System.Globalization
Imports SentAuditoria.Auditoria
Partial Public Class SentEstadistico


#Region "Transferencia"

    ''' <summary>
    ''' Returns CodTransferencia on success and 0 on any failure. Only the header row's ACEPTADO
    ''' flag and confirmation timestamp change.
    ''' </summary>
    Function Insertar_Confirmacion(ByVal CodTransferencia As Long, ByVal detalles As DataTable, ByVal sucursaldestino As Long) As Long

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarConfirmacion")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        ' The confirmation time comes from the database server's clock, not the client's, and is
        ' kept as text for the UPDATE below.
        Dim strFechaRegistro As String = funcion.ExecuteScalar("select getdate()")
        Try

            ' If the first read returned the 1900-01-01 midnight value, the server clock is read
            ' again before the value is stored.
            If strFechaRegistro = "01/01/1900 00:00:00.000" Then strFechaRegistro = funcion.ExecuteScalar("SELECT GETDATE()")
            sql = ""
            sql = "UPDATE TRANFERENCIA SET ACEPTADO = 1, FECHACONFIRMACION = '" & strFechaRegistro & "' WHERE CODTRANSFERENCIA = " & CodTransferencia
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            myTrans.Commit()
            Return CodTransferencia

        Catch ex As Exception
            ' The error is shown to the user before the rollback, so the caller only ever sees 0.
            MsgBox(ex.ToString())
            Try
                ' Only a SqlException from the rollback is caught here, and it still leads to a
                ' return of 0.
                myTrans.Rollback("InsertarConfirmacion")
            Catch ex1 As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return 0

                End If
            End Try
            Return 0

        Finally
            ser.Cerrar(sqlc)
        End Try


    End Function

    ''' <summary>
    ''' Reverses a transfer by returning each detail quantity to the origin branch and taking it out
    ''' of the destination branch. It then deletes the detail and header rows and writes an audit
    ''' entry. Returns True only if the whole transaction commits.
    ''' </summary>
    Function Eliminar(ByVal codtransferencias As Long, ByVal detalles As DataTable, ByVal sucursalorigen As Long, ByVal sucursaldestino As Long, ByVal codusuario As Long, ByVal codempresa As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal tipocomprobante As Long, ByVal codmoneda As Long, ByVal fecha As String, ByVal numero As String, ByVal importe As String) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarTransferencias")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            Dim cant As String
            Dim i As Integer
            Dim maneja As Long
            Dim valorCant As Decimal
            Try
                For i = 0 To detalles.Rows.Count - 1
                    ' Quantities arrive as text with dots as thousands separators and a comma as
                    ' the decimal mark. For example, "1.234,50" becomes "1234,50", then "1234.50",
                    ' which parses invariantly to 1234.50.
                    cant = detalles.Rows(i).Item("cantidad")
                    cant = cant.Replace(".", "")
                    cant = cant.Replace(",", ".")
                    valorCant = Decimal.Parse(cant, NumberStyles.Number, CultureInfo.InvariantCulture)
                    ' The parameters are cleared for every row so that names added on an earlier
                    ' pass are not added twice.
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@CANTIDAD", valorCant)
                    cmd.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(i).Item("CodProducto"))
                    sql = ""
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD WHERE CODSUCURSAL = " & sucursalorigen & " AND CODPRODUCTO = @CODPRODUCTO"
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                    sql = ""
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD WHERE CODSUCURSAL = " & sucursaldestino & " AND CODPRODUCTO = @CODPRODUCTO"
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                    cmd.Parameters.Clear()
                    ' The per-lot stock below is only adjusted when this lookup returns exactly 1.
                    maneja = funcion.Validar_Tabla("MANEJAVENC", "PRODUCTOS", "codproducto", detalles.Rows(i).Item("Codproducto"), codempresa & " AND PRODUCTOACTIVO = 1")
                    If maneja = 1 Then
                        cant = detalles.Rows(i).Item("cantidad")
                        cant = cant.Replace(".", "")
                        cant = cant.Replace(",", ".")
                        valorCant = Decimal.Parse(cant, NumberStyles.Number, CultureInfo.InvariantCulture)
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@CANTIDAD", valorCant)
                        cmd.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(i).Item("CodProducto"))
                        cmd.Parameters.AddWithValue("@VENCIMIENTO", detalles.Rows(i).Item("VENCIMIENTO"))
                        cmd.Parameters.AddWithValue("@LOTE", detalles.Rows(i).Item("LOTE"))
                        sql = ""
                        ' The same add-to-origin and subtract-from-destination step is applied to
                        ' the row matching this product's expiry date and lot.
                        sql = "UPDATE PRODUCTOSUCURSALVENCIMIENTO SET CANTIDAD = CANTIDAD + @CANTIDAD WHERE CODSUCURSAL = " & sucursalorigen & " AND CODPRODUCTO = @CODPRODUCTO AND FECHAVCTO = @VENCIMIENTO AND LOTE = @LOTE "

                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                        sql = ""
                        sql = "UPDATE PRODUCTOSUCURSALVENCIMIENTO SET CANTIDAD = CANTIDAD - @CANTIDAD WHERE CODSUCURSAL = " & sucursaldestino & " AND CODPRODUCTO = @CODPRODUCTO AND FECHAVCTO = @VENCIMIENTO AND LOTE = @LOTE "
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                        cmd.Parameters.Clear()
                    End If
                Next

                sql = ""
                ' The detail rows are deleted before the header, inside the same transaction.
                sql = "DELETE FROM TRANSFERENCIASDETALLE WHERE CODTRANSFERENCIA = " & codtransferencias & " "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

                sql = ""
                sql = "DELETE FROM TRANFERENCIA WHERE CODTRANSFERENCIA = " & codtransferencias & " "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

                ' The audit call receives cmd, which is still bound to the open transaction. It
                ' gets branch, voucher and currency descriptions, and the detail row count is
                ' passed as the item count.
                auditoria.InsertarMovimiento("Transferencia", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", sucursalorigen, codempresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", tipocomprobante, codempresa) & "  ", numero, funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codmoneda, codempresa), cotizacion1, cotizacion2, fecha, Now.ToShortDateString, "SUCURSAL DESTINO " & funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", sucursaldestino, codempresa), importe, detalles.Rows.Count, 0, 0, 1, codusuario, codempresa, cmd)
                myTrans.Commit()
                Return True
            Catch ex As Exception
                Try
                    myTrans.Rollback("EliminarTransferencias")
                Catch ex1 As SqlException
                    If myTrans.Connection IsNot Nothing Then
                        Return False

                    End If
                End Try
                Return False

            End Try
        Finally
            ser.Cerrar(sqlc)
        End Try


    End Function


#End Region

End Class
