' Removes or voids a distributor sale inside one SQL Server transaction, undoing its stock,
' receivable and cash effects and writing an audit entry. eliminar deletes the sale row and its
' related rows outright. Anular deletes the linked cash receipt and keeps the sale row, setting
' its ESTADO to 1. Both add the listed quantities back to PRODUCTOSUCURSAL for the branch, commit
' only after the audit call, and on any exception show the message, roll back and return False.
' eliminar creates its own connection and command, while Anular works on the class's sqlc and its
' existing cmd.
Imports System.Data.SqlClient
Imports System.Globalization

Partial Public Class VentasDistribuidora

    ''' <summary>
    ''' Returns True only when every statement and the audit call succeed and the transaction
    ''' commits. The anulado flag decides whether stock and receivables are touched at all.
    ''' </summary>
    Public Function eliminar(ByVal cod_venta As Long, ByVal codigo_sucursal As Long, ByVal detalles As DataTable, ByVal detcobranza As DataTable, ByVal Usucodigo As Long, ByVal codempresa As Long, ByVal numero As String, ByVal codcomprobante As Long, ByVal codmoneda As Long, ByVal codcliente As Long, ByVal importes As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal anulado As Long,
                             ByVal fechaventa As String) As Boolean
        ' Converts a comma-decimal amount to a point-decimal string for the audit record, e.g.
        ' "1.234,56" loses its thousands point to become "1234,56", then "1234.56".
        importes = importes.Replace(".", "")
        importes = importes.Replace(",", ".")

        ser = New BD.ABD
        cnn = New SqlConnection
        cmd = New SqlCommand
        ' The connection returned by ser.Abrir replaces the empty SqlConnection created just
        ' above, and every statement below runs on it.
        cnn = ser.Abrir

        ' The transaction name is reused by the Rollback call in the handler.
        Dim transaction As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobanteventas")
        cmd.Connection = cnn
        cmd.Transaction = transaction
        Try
            ' Anular already adds stock back and deletes FACTURACOBRAR rows, so when the caller
            ' passes a nonzero anulado these steps are skipped and the quantities are not added a
            ' second time.
            If anulado = 0 Then
                Dim f As Integer
                For f = 0 To detalles.Rows.Count - 1
                    Dim cantidad As String = detalles.Rows(f).Item("cantidad")
                    ' Same comma-decimal conversion as for importes: "3,5" becomes "3.5" and
                    ' "1.200" becomes "1200", which the invariant-culture parse below accepts.
                    cantidad = cantidad.Replace(".", "")
                    cantidad = cantidad.Replace(",", ".")

                    sql = ""
                    ' Adds the sold quantity back to the branch's stock for this product. The
                    ' branch code is concatenated into the text, while quantity and product are
                    ' passed as parameters.
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @cantidad WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = @codproducto"

                    cmd.CommandText = sql
                    ' Parameters are cleared on each pass because the same command object is
                    ' reused for every detail row.
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@cantidad", Decimal.Parse(cantidad, NumberStyles.Number, CultureInfo.InvariantCulture))
                    cmd.Parameters.AddWithValue("@codproducto", detalles.Rows(f).Item("Codproducto"))
                    cmd.ExecuteNonQuery()
                Next
                ' Leaves the command without the loop's parameters before the plain DELETE
                ' statements that follow.
                cmd.Parameters.Clear()

                ' Receivable rows are deleted only when the caller supplies collection rows. With
                ' an empty table, any FACTURACOBRAR rows are left in place.
                If detcobranza.Rows.Count > 0 Then

                    sql = ""
                    sql = "DELETE FROM FACTURACOBRAR WHERE CODVENTA = " & cod_venta & ""

                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                End If

            End If
            sql = ""
            ' Rows keyed by CODVENTA in the related tables are removed first, and the ventas row
            ' itself goes last.
            sql = "DELETE FROM VENTASDE WHERE CODVENTA = " & cod_venta & ""

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM VENTASPRESUPUESTO WHERE CODVENTA = " & cod_venta & ""

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM ventasdetalle WHERE CODVENTA = " & cod_venta & ""

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM ventas WHERE codventa = " & cod_venta & ""

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' cmd is passed along so the audit call gets the same connection and transaction. The
            ' detail row count is passed as the item count.
            auditoria.InsertarMovimiento("Ventas",
                                         sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigo_sucursal, codempresa),
                                         sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codcomprobante, codempresa) & "  ",
                                         numero,
                                         sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codmoneda, codempresa),
                                         cotizacion1,
                                         cotizacion2,
                                                  fechaventa,
                                         Now.ToShortDateString(),
                                         "CLIENTE : " & sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)",
                                                "CLIENTES", "CODCLIENTE", codcliente, codempresa),
                                         importes,
                                                   detalles.Rows.Count,
                                         0,
                                         0,
                                         1,
                                         Usucodigo, codempresa, cmd)


            ' Nothing is committed until the audit call returns. The Finally block still runs
            ' after the Return.
            transaction.Commit()
            Return True
        Catch ex As Exception
            ' The full exception text is shown to the user before any rollback is attempted.
            MsgBox(ex.ToString)
            Try
                ' Undoes every stock update and delete made since BeginTransaction.
                transaction.Rollback("Comprobanteventas")

                sql = ""
                ' Both DELETE statements go to the server as one batch in a single
                ' ExecuteNonQuery.
                sql = "DELETE FROM VENTASDETALLE_ELI WHERE CODVENTA = " & cod_venta & " " & vbCrLf
                sql = sql & "DELETE FROM VENTAS_ELI WHERE CODVENTA = " & cod_venta & " "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

            Catch ex2 As SqlException
                ' The method reports False whether or not the rollback succeeds.
                If transaction.Connection IsNot Nothing Then Return False
            End Try
            Return False

        Finally
            ' Runs on success and on failure, so the connection opened above is always handed back
            ' to Cerrar.
            ser.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Voids the sale instead of deleting it. Unlike eliminar, this method does not create cmd, so
    ''' the class field must already hold a command.
    ''' </summary>
    Public Function Anular(ByVal cod_venta As Long, ByVal codigo_sucursal As Long, ByVal detalles As DataTable, ByVal detcobranza As DataTable, ByVal codcomprobante As Long, ByVal codempresa As Long, ByVal numero As String, ByVal codmoneda As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal fecha As String, ByVal codCliente As Long, ByVal clientes As String, ByVal importes As String, ByVal codusuario As Long) As Boolean

        ser.Abrir(sqlc)
        Dim transaction As SqlTransaction = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "AnularVentas")
        cmd.Connection = sqlc
        cmd.Transaction = transaction

        Try
            ' Gets the CODINGRESO that CAJAFACTURASCOBRADAS links to this sale. No company code is
            ' passed for this lookup, and every cash delete below is keyed by that code.
            Dim codigo_ingreso As Long = sentFuncion.Validar_Tabla_Sin_Empresa("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA", cod_venta)
            sql = ""
            ' Cheque, credit-note, card, payment-form and collected-invoice rows for the receipt
            ' are deleted before its CAJAINGRESOS row, which goes last.
            sql = "DELETE FROM CAJACHEQUESRECIBIDOS WHERE CODINGRESO = " & codigo_ingreso & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM CAJANOTACREDITO WHERE CODINGRESO = " & codigo_ingreso & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM CAJATARJETAS WHERE CODINGRESO = " & codigo_ingreso & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM CAJAFORMACOBRO WHERE CODINGRESO = " & codigo_ingreso & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM CAJAFACTURASCOBRADAS WHERE CODINGRESO = " & codigo_ingreso & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM CAJAINGRESOS WHERE CODINGRESO = " & codigo_ingreso & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            Dim f As Integer
            ' Quantities are restored unconditionally here, using the same comma-decimal
            ' conversion and parameters as in eliminar.
            For f = 0 To detalles.Rows.Count - 1
                Dim cantidad As String = detalles.Rows(f).Item("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @cantidad WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = @codproducto"
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@cantidad", Decimal.Parse(cantidad, NumberStyles.Number, CultureInfo.InvariantCulture))
                cmd.Parameters.AddWithValue("@codproducto", detalles.Rows(f).Item("Codproducto"))
                cmd.ExecuteNonQuery()
            Next
            cmd.Parameters.Clear()

            sql = ""
            ' FACTURACOBRAR rows are deleted only when collection rows were supplied.
            If detcobranza.Rows.Count > 0 Then

                sql = ""
                sql = "DELETE FROM FACTURACOBRAR WHERE CODVENTA = " & cod_venta & ""

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If

            sql = ""
            sql = "DELETE FROM VENTASPRESUPUESTO WHERE CODVENTA = " & cod_venta & ""

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            ' The sale and its detail rows stay in place, and ESTADO = 1 marks the sale as voided.
            sql = "UPDATE VENTAS SET ESTADO = 1 WHERE CODVENTA = " & cod_venta & " "

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' The customer text comes from the clientes argument as given, and no lookup is done
            ' for it as in eliminar.
            auditoria.InsertarMovimiento("Ventas",
                                        sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigo_sucursal, codempresa),
                                        sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codcomprobante, codempresa) & " ANULACIÓN DE FACTURAS. ",
                                        numero,
                                        sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codmoneda, codempresa),
                                        cotizacion1,
                                        cotizacion2,
                                         fecha,
                                        Now.ToShortDateString(),
                                        "ANULACIÓN DE FACTURAS DEL CLIENTE : " & clientes,
                                        importes,
                                        detalles.Rows.Count,
                                        0,
                                        0,
                                        1,
                                        codusuario, codempresa, cmd)
            transaction.Commit()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                transaction.Rollback("AnularVentas")
            Catch ex2 As SqlException
                ' False is returned here too, matching the line after this block.
                If transaction.Connection IsNot Nothing Then Return False
            End Try
            Return False

        Finally
            ' Closes the shared sqlc connection after commit or rollback.
            ser.Cerrar(sqlc)
        End Try
    End Function

End Class
