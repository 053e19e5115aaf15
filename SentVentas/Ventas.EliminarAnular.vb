' Two ways of undoing a sale, each run inside one named SQL Server transaction: eliminar deletes
' the sale, its details and its quote link, while Anular keeps the sale row but marks it ESTADO =
' 1 after removing the cash receipt that paid it. Both put the sold quantities back into branch
' stock, reverse promotion usage for each detail line that has a promotion, remove the receivable
' when detcobranza has rows, and then write an audit movement through the same command before
' committing. Amount and quantity strings arrive with "." as the thousands separator and "," as
' the decimal mark, and are turned into "."-decimal text before use. Both work through shared
' members (sql, cmd, ser and the connection fields) rather than locals, so two calls on one
' instance at the same time would overwrite each other's command text and parameters. On any
' exception the error is shown, the transaction is rolled back and False is returned, and the
' connection is closed in Finally on every path.
Imports System.Data.SqlClient
Partial Public Class Ventas

    ''' <summary>
    ''' Returns True only after commit. With anulado = 0 it also restores stock, runs the promotion
    ''' procedure and deletes the receivable; with any other value those steps are skipped, and only
    ''' the promotion loop and the deletes below run.
    ''' </summary>
    Function eliminar(ByVal cod_venta As Int64, ByVal codigo_sucursal As Int64, ByVal detalles As DataTable,
                      ByVal detcobranza As DataTable, ByVal Usucodigo As Int64, ByVal codempresa As Int64, ByVal numero As String, ByVal codcomprobante As Int64,
                       ByVal codmoneda As Int64, ByVal codcliente As Int64, ByVal importes As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String,
                       ByVal anulado As Int64, ByVal fechaventa As String) As Boolean

        ' Worked example: "1.234,50" becomes "1234,50" and then "1234.50". The result is used only
        ' in the audit record.
        importes = importes.Replace(".", "")
        importes = importes.Replace(",", ".")
        ser = New BD.ABD

        cnn = New SqlConnection
        cmd = New SqlCommand

        ' The connection comes back already open from ser.Abrir, which is required before
        ' BeginTransaction can be called on it.
        cnn = ser.Abrir()

        Dim thisTrans As SqlClient.SqlTransaction
        ' The name "Comprobanteventas" is the one passed to Rollback in the Catch block. Every
        ' command must carry this transaction, because SqlClient rejects commands on a connection
        ' that has a pending local transaction unless the command is assigned to it.
        thisTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobanteventas")
        cmd.Connection = cnn
        cmd.Transaction = thisTrans
        Try
            Dim j As Integer
            Dim precio As String
            Dim cantidad As String
            Dim promocion As Long

            Dim I As Integer

            If anulado = 0 Then

                j = detalles.Rows.Count - 1
                For I = 0 To j

                    ' The cell is read as text and normalised the same way as importes, so "2,5"
                    ' becomes "2.5" and the stock grows by 2.5 units.
                    cantidad = detalles.Rows(I).Item("cantidad")
                    cantidad = cantidad.Replace(".", "")
                    cantidad = cantidad.Replace(",", ".")

                    promocion = detalles.Rows(I).Item("CODPROMOCION")
                    precio = detalles.Rows(I).Item("importe")
                    precio = precio.Replace(".", "")
                    precio = precio.Replace(",", ".")
                    sql = ""

                    ' The branch code is concatenated in as an Int64, so it is plain digits.
                    ' Quantity and product go in as parameters, and parameters are cleared every
                    ' iteration because the same names are reused.
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @cantidad WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = @codproducto"
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@cantidad", cantidad)
                    cmd.Parameters.AddWithValue("@codproducto", detalles.Rows(I).Item("Codproducto"))
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()

                    ' The procedure receives the promotion code, the line amount and the sale
                    ' code. Lines with promotion code 0 never call it.
                    If detalles.Rows(I).Item("CODPROMOCION") <> 0 Then
                        sql = ""
                        sql = "EXEC P_ELIMINAR_DET " & promocion & ", @precio, " & cod_venta & " "
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@precio", precio)
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                    End If
                Next

                ' Only the row count of detcobranza matters here; the receivable rows are removed
                ' by sale code, not row by row.
                If detcobranza.Rows.Count > 0 Then
                    sql = ""
                    sql = "DELETE FROM FACTURACOBRAR WHERE CODVENTA = " & cod_venta & ""
                    sql = sql & ""
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                End If
            End If


            ' This loop runs on every call, whatever the value of anulado.
            j = detalles.Rows.Count - 1
            For I = 0 To j

                promocion = detalles.Rows(I).Item("CODPROMOCION")
                precio = detalles.Rows(I).Item("importe")
                precio = precio.Replace(".", "")
                precio = precio.Replace(",", ".")

                If detalles.Rows(I).Item("CODPROMOCION") <> 0 Then
                    sql = ""
                    sql = "EXEC P_ELIMINAR_DET " & promocion & ", @precio, " & cod_venta & " "
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@precio", precio)
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                End If
            Next
            ' Clearing here keeps the last @precio from being attached to the DELETE statements
            ' that follow.
            cmd.Parameters.Clear()


            ' The quote link and the detail rows are removed before the ventas row itself, so the
            ' dependent rows go first.
            sql = ""
            sql = "DELETE FROM VENTASPRESUPUESTO WHERE CODVENTA = " & cod_venta & ""
            sql = sql & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM ventasdetalle WHERE CODVENTA = " & cod_venta & ""
            sql = sql & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM ventas WHERE codventa = " & cod_venta & ""
            sql = sql & ""
            cmd.CommandText = sql
            ' The audit call below is handed cmd, which still carries the open transaction, and it
            ' runs before Commit, so a failure there lands in Catch and undoes the deletes as
            ' well.
            cmd.ExecuteNonQuery()

            '************************************************************************************************************************
            '************************************************************************************************************************
            auditoria.InsertarMovimiento("Ventas", sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigo_sucursal, codempresa),
                              sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codcomprobante, codempresa) & "  ", numero,
                              sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codmoneda, codempresa),
                              cotizacion1, cotizacion2, fechaventa, Now.ToShortDateString, "CLIENTE : " & sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", codcliente, codempresa), importes, detalles.Rows.Count, 0, 0, 1, Usucodigo, codempresa, cmd)
            '************************************************************************************************************************
            '************************************************************************************************************************


            thisTrans.Commit()

            Return True

        Catch ex As Exception
            ' Rollback by the name given to BeginTransaction undoes the whole transaction, not
            ' just part of it.
            MsgBox(ex.ToString)
            Try
                thisTrans.Rollback("Comprobanteventas")

                sql = ""
                ' Both deletes are sent as one batch separated by a line break, clearing any
                ' VENTASDETALLE_ELI and VENTAS_ELI rows for this sale.
                sql = "DELETE FROM VENTASDETALLE_ELI WHERE CODVENTA = " & cod_venta & " " & vbCrLf
                sql = sql & "DELETE FROM VENTAS_ELI WHERE CODVENTA = " & cod_venta & " "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

            Catch ex2 As SqlException
                If thisTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False

        Finally
            ' This runs after Return True as well as after the failure paths, so the connection is
            ' always closed.
            ser.Cerrar(cnn)

        End Try

    End Function

    ''' <summary>
    ''' Unlike eliminar, this function creates neither ser, cmd nor the connection; it opens the
    ''' existing sqlc through ser, so ser and cmd must already be set. Returns True only after
    ''' commit.
    ''' </summary>
    Function Anular(ByVal cod_venta As Int64, ByVal codigo_sucursal As Int64, ByVal detalles As DataTable,
                     ByVal detcobranza As DataTable, ByVal codcomprobante As Int64, ByVal codempresa As Int64, ByVal numero As String, ByVal codmoneda As Int64, ByVal cotizacion1 As String,
                     ByVal cotizacion2 As String, ByVal fecha As String, ByVal codCliente As Int64, ByVal clientes As String, ByVal importes As String, ByVal codusuario As Int64) As Boolean

        ser.Abrir(sqlc)
        Dim thisTrans As SqlClient.SqlTransaction
        thisTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "AnularVentas")
        cmd.Connection = sqlc
        cmd.Transaction = thisTrans
        Try
            Dim I As Integer
            Dim j As Integer
            Dim precio As String
            Dim cantidad As String
            Dim promocion As Int64
            Dim CodIngreso As Int64

            ' The receipt that paid this sale is found by CODVENTA. Its child rows (cheques,
            ' credit notes, cards, payment forms and paid invoices) are deleted first, then the
            ' CAJAINGRESOS header last.
            CodIngreso = sentFuncion.Validar_Tabla_Sin_Empresa("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA", cod_venta)

            sql = ""
            sql = "DELETE FROM CAJACHEQUESRECIBIDOS WHERE CODINGRESO = " & CodIngreso & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM CAJANOTACREDITO WHERE CODINGRESO = " & CodIngreso & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM CAJATARJETAS WHERE CODINGRESO = " & CodIngreso & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM CAJAFORMACOBRO WHERE CODINGRESO = " & CodIngreso & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM CAJAFACTURASCOBRADAS WHERE CODINGRESO = " & CodIngreso & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM CAJAINGRESOS WHERE CODINGRESO = " & CodIngreso & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' Stock restoration is built as one batch with indexed parameter names. With two lines
            ' the names are @cantidad0, @codproducto0, @cantidad1 and @codproducto1, so the
            ' parameters are cleared once before the loop rather than inside it.
            sql = ""
            cmd.Parameters.Clear()
            j = detalles.Rows.Count - 1
            For I = 0 To j

                cantidad = detalles.Rows(I).Item("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                sql = sql & " UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @cantidad" & I & " WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = @codproducto" & I & " " & vbCrLf
                cmd.Parameters.AddWithValue("@cantidad" & I, cantidad)
                cmd.Parameters.AddWithValue("@codproducto" & I, detalles.Rows(I).Item("Codproducto"))

            Next
            ' With no detail rows, sql stays empty and nothing is executed.
            If sql.Equals("") = False Then
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If

            j = detalles.Rows.Count - 1
            For I = 0 To j

                promocion = detalles.Rows(I).Item("CODPROMOCION")
                precio = detalles.Rows(I).Item("importe")
                precio = precio.Replace(".", "")
                precio = precio.Replace(",", ".")

                ' The string precio is compared with 0 through VB's implicit conversion, so lines
                ' with no promotion or a zero amount are skipped. And evaluates both sides.
                If promocion <> 0 And precio <> 0 Then

                    sql = ""
                    ' Gives the line amount back to the promotion. For example, used 500, balance
                    ' 1500 and amount 200 leave used 300 and balance 1700. The batch then sets the
                    ' promotion detail for this sale to ESTADO = 1. All of it runs as one command
                    ' with @precio as its only parameter.
                    sql = "DECLARE " & vbCrLf & _
                                   " @UTILIZADO_ACT numeric (18,5)," & vbCrLf & _
                                   " @CALCULO_UTILIZADO numeric (18,5)," & vbCrLf & _
                                   " @SALDO_ACT numeric (18,5)," & vbCrLf & _
                                   " @CALCULO_SALDO numeric (18,5)," & vbCrLf & _
                                   " @TOTAL_LIM numeric (18,5)" & vbCrLf & _
                                   " SET @TOTAL_LIM  = (SELECT TOTAL_LIM_DESC FROM PROMOCION WHERE CODPROMOCION = " & promocion & ") " & vbCrLf & _
                                   " SET @UTILIZADO_ACT = (SELECT UTILIZADO_DESC FROM PROMOCION WHERE CODPROMOCION = " & promocion & " ) " & vbCrLf & _
                                   " SET @SALDO_ACT = (SELECT SALDO_DESC FROM PROMOCION WHERE CODPROMOCION = " & promocion & ") " & vbCrLf & _
                                   " SET @CALCULO_UTILIZADO = @UTILIZADO_ACT - @precio " & vbCrLf & _
                                   " SET @CALCULO_SALDO = @SALDO_ACT + @precio  " & vbCrLf & _
                                   " UPDATE PROMOCION " & vbCrLf & _
                                   " SET UTILIZADO_DESC = @CALCULO_UTILIZADO, " & vbCrLf & _
                                   " SALDO_DESC = @CALCULO_SALDO " & vbCrLf & _
                                   " WHERE CODPROMOCION = " & promocion & " " & vbCrLf & _
                                   " UPDATE DETALLE_PROMOCION " & vbCrLf & _
                                   " SET ESTADO = 1 " & vbCrLf & _
                                   " WHERE CODPROMOCION = " & promocion & " AND CODVENTA = " & cod_venta & " "

                    If sql.Equals("") = False Then
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@precio", precio)
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                    End If

                End If

            Next
            ' Clearing here keeps @precio off the statements that follow.
            cmd.Parameters.Clear()

            sql = ""
            ' Unlike eliminar, the receivable is removed without any anulado check, whenever
            ' detcobranza has rows.
            If detcobranza.Rows.Count > 0 Then
                sql = ""
                sql = "DELETE FROM FACTURACOBRAR WHERE CODVENTA = " & cod_venta & ""
                sql = sql & ""
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If



            sql = ""
            sql = "DELETE FROM VENTASPRESUPUESTO WHERE CODVENTA = " & cod_venta & ""
            sql = sql & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            ' The sale and its detail rows are kept; only the state changes, so the annulled
            ' invoice stays queryable.
            sql = "UPDATE VENTAS SET ESTADO = 1 WHERE CODVENTA = " & cod_venta & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            '************************************************************************************************************************
            '************************************************************************************************************************
            auditoria.InsertarMovimiento("Ventas", sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigo_sucursal, codempresa),
                              sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codcomprobante, codempresa) & " ANULACIÓN DE FACTURAS. ", numero,
                              sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codmoneda, codempresa),
                              cotizacion1, cotizacion2, fecha, Now.ToShortDateString, "ANULACIÓN DE FACTURAS DEL CLIENTE : " & clientes, importes, detalles.Rows.Count, 0, 0, 1, codusuario, codempresa, cmd)
            '************************************************************************************************************************
            '************************************************************************************************************************

            thisTrans.Commit()

            Return True

        Catch ex As Exception
            ' On failure only the rollback runs here, with no cleanup of the _ELI tables as in
            ' eliminar.
            MsgBox(ex.ToString)
            Try
                thisTrans.Rollback("AnularVentas")
            Catch ex2 As SqlException
                If thisTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' sqlc is closed on every path, so a later call must open it again through ser.Abrir.
            ser.Cerrar(sqlc)
        End Try


    End Function
End Class
