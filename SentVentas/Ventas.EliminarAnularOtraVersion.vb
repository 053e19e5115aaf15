' Handles two operations on one sale, each inside its own named SQL transaction. Anular reverses a
' sale: it removes the cash receipt linked to it, returns every detail line's quantity to branch
' stock, drops its pending-collection and budget links, sets ESTADO = 1 on the sale row and writes
' an audit entry. eliminar permanently deletes the sale and its dependent rows, but only when the
' caller's anulado flag is nonzero. Both use the class-level ser, cmd, sql, auditoria and
' sentFuncion. On error each shows a message box, rolls back, closes the connection in Finally and
' returns False.
Imports System.Data.SqlClient

Partial Public Class Ventas

    Public Function eliminar(ByVal cod_venta As Long, ByVal codigo_sucursal As Long, ByVal detalles As DataTable, ByVal detcobranza As DataTable, ByVal Usucodigo As Long, ByVal codempresa As Long, ByVal numero As String, ByVal codcomprobante As Long, ByVal codmoneda As Long, ByVal codcliente As Long, ByVal importes As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal anulado As Long, ByVal fechaventa As String) As Boolean

        ' Converts a comma-decimal amount to dot-decimal for the audit entry by first removing
        ' thousands dots and then turning the comma into a point, e.g. "1.234,56" becomes
        ' "1234,56" and then "1234.56".
        importes = importes.Replace(".", "")

        importes = importes.Replace(",", ".")

        ser = New BD.ABD

        cnn = New SqlConnection

        cmd = New SqlCommand

        cnn = ser.Abrir

        Dim myTrans As SqlTransaction

        ' The transaction name given here must match the name passed to Rollback in the Catch
        ' block.
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobanteventas")

        cmd.Connection = cnn

        cmd.Transaction = myTrans

        Try

            ' A zero flag skips every delete and jumps to the label at the end of the Try without
            ' committing, so Finally still closes the connection and the function ends with the
            ' Boolean default, False.
            If anulado = 0 Then
                MsgBox("ES NECESARIO ANULAR LA FACTURA PRIMERO", MsgBoxStyle.Critical)
                GoTo salida
            End If

            sql = ""

            ' Runs as one batch. The receipt code is read into @CODINGRESO before the
            ' CAJAFACTURASCOBRADAS row is deleted, so the later statements can still reach the
            ' cheque, payment-form and header rows. If the sale has no receipt, the variable is
            ' NULL and those deletes match nothing. If the sale has more than one receipt, the
            ' subquery raises an error and control goes to Catch.
            sql = "DECLARE @CODINGRESO AS VARCHAR(10) SET @CODINGRESO = (SELECT CODINGRESO FROM CAJAFACTURASCOBRADAS WHERE CODVENTA = " & cod_venta & ") " &
                  "DELETE FROM CAJACHEQUESRECIBIDOS WHERE CODINGRESO = @CODINGRESO " &
                  "DELETE FROM CAJAFORMACOBRO WHERE CODINGRESO = @CODINGRESO " &
                  "DELETE FROM CAJAFACTURASCOBRADAS WHERE CODVENTA = " & cod_venta & " " &
                  "DELETE FROM CAJAINGRESOS WHERE CODINGRESO = @CODINGRESO "

            cmd.CommandText = sql

            cmd.ExecuteNonQuery()

            sql = ""

            sql = "DELETE FROM MAQUINACONSUMO WHERE CODVENTA = " & cod_venta & ""

            cmd.CommandText = sql

            cmd.ExecuteNonQuery()

            sql = ""

            sql = "DELETE FROM VENTASPRESUPUESTO WHERE CODVENTA = " & cod_venta & ""

            cmd.CommandText = sql

            cmd.ExecuteNonQuery()

            sql = ""

            ' Detail rows are deleted before the ventas header, keeping a child-before-parent
            ' order.
            sql = "DELETE FROM ventasdetalle WHERE CODVENTA = " & cod_venta & ""

            cmd.CommandText = sql

            cmd.ExecuteNonQuery()

            sql = ""

            sql = "DELETE FROM ventas WHERE codventa = " & cod_venta & ""

            cmd.CommandText = sql

            cmd.ExecuteNonQuery()

            ' Receives cmd, which is bound to myTrans, and runs before Commit, so a failure here
            ' also lands in Catch and undoes the deletes.
            auditoria.InsertarMovimiento("Ventas", sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL",
            codigo_sucursal, codempresa),
                sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codcomprobante, codempresa) & "  ", numero,
            sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA",
            codmoneda, codempresa), cotizacion1, cotizacion2, fechaventa,
                DateAndTime.Now.ToShortDateString, "CLIENTE : " & sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", codcliente, codempresa), importes, detalles.Rows.Count,
                    CByte(0), CByte(0), CByte(1), Usucodigo, codempresa, cmd)

            myTrans.Commit()

            Return True

salida:

        Catch ex As Exception
            MsgBox(ex.ToString)

            Try

                ' After the rollback, the sale's rows in the _ELI tables are cleared in one
                ' two-statement batch on the same cmd.
                myTrans.Rollback("Comprobanteventas")

                sql = ""

                sql = "DELETE FROM VENTASDETALLE_ELI WHERE CODVENTA = " & cod_venta & " " & vbCrLf

                sql = sql & "DELETE FROM VENTAS_ELI WHERE CODVENTA = " & cod_venta & " "

                cmd.CommandText = sql

                cmd.ExecuteNonQuery()
            Catch exR As SqlException
                ' A SqlException raised during this cleanup is swallowed, so the function returns
                ' False either way.
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If

            End Try
            Return False
        Finally

            ' Runs on every exit path, including the early jump and both Return statements.
            ser.Cerrar(cnn)

        End Try

    End Function


    Public Function Anular(ByVal cod_venta As Long, ByVal codigo_sucursal As Long, ByVal detalles As DataTable, ByVal detcobranza As DataTable, ByVal codcomprobante As Long, ByVal codempresa As Long, ByVal numero As String, ByVal codmoneda As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal fecha As String, ByVal codCliente As Long, ByVal clientes As String, ByVal importes As String, ByVal codusuario As Long) As Boolean

        ' Opens the shared sqlc connection, unlike eliminar, which takes the connection returned
        ' by Abrir.
        ser.Abrir(sqlc)

        Dim myTrans As SqlTransaction

        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "AnularVentas")

        cmd.Connection = sqlc

        cmd.Transaction = myTrans

        Try

            Dim i As Integer

            Dim cantidad As String

            ' The receipt code is fetched once up front, so the deletes below can remove the child
            ' tables first and the CAJAINGRESOS header last.
            Dim codingreso As Long = sentFuncion.Validar_Tabla_Sin_Empresa("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA", cod_venta)

            sql = ""

            sql = "DELETE FROM CAJACHEQUESRECIBIDOS WHERE CODINGRESO = " & codingreso & " "

            cmd.CommandText = sql

            cmd.ExecuteNonQuery()

            sql = ""

            sql = "DELETE FROM CAJANOTACREDITO WHERE CODINGRESO = " & codingreso & " "

            cmd.CommandText = sql

            cmd.ExecuteNonQuery()

            sql = ""

            sql = "DELETE FROM CAJATARJETAS WHERE CODINGRESO = " & codingreso & " "

            cmd.CommandText = sql

            cmd.ExecuteNonQuery()

            sql = ""

            sql = "DELETE FROM CAJAFORMACOBRO WHERE CODINGRESO = " & codingreso & " "

            cmd.CommandText = sql

            cmd.ExecuteNonQuery()

            sql = ""

            sql = "DELETE FROM CAJAFACTURASCOBRADAS WHERE CODINGRESO = " & codingreso & " "

            cmd.CommandText = sql

            cmd.ExecuteNonQuery()

            sql = ""

            sql = "DELETE FROM CAJAINGRESOS WHERE CODINGRESO = " & codingreso & " "

            cmd.CommandText = sql

            cmd.ExecuteNonQuery()

            sql = ""

            ' cmd is shared, so parameters left over from earlier use are cleared before the
            ' indexed ones are added.
            cmd.Parameters.Clear()

            ' Builds one batch with per-row parameter names. For example, rows with quantities
            ' "1.500,25" and "3" produce @CANTIDAD0 = 1500.25 and @CANTIDAD1 = 3, each added back
            ' to PRODUCTOSUCURSAL for this branch and its product.
            For i = 0 To detalles.Rows.Count - 1

                cantidad = detalles.Rows(i).Item("cantidad")

                cantidad = cantidad.Replace(".", "")

                cantidad = cantidad.Replace(",", ".")

                sql = sql & " UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD" & i & " " &
                      "WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = @CODPRODUCTO" & i & " " & vbCrLf

                cmd.Parameters.AddWithValue("@CANTIDAD" & i, Decimal.Parse(cantidad, System.Globalization.CultureInfo.InvariantCulture))

                cmd.Parameters.AddWithValue("@CODPRODUCTO" & i, detalles.Rows(i).Item("Codproducto"))

            Next

            ' With no detail rows the batch stays empty and nothing is executed.
            If sql <> "" Then

                cmd.CommandText = sql

                cmd.ExecuteNonQuery()
            End If

            ' Clearing here keeps the stock parameters off the later commands.
            cmd.Parameters.Clear()


            sql = ""

            ' FACTURACOBRAR is touched only when the caller passes collection rows.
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

            ' The sale row is kept and only its ESTADO changes to 1.
            sql = "UPDATE VENTAS SET ESTADO = 1 WHERE CODVENTA = " & cod_venta & " "

            cmd.CommandText = sql

            cmd.ExecuteNonQuery()

            auditoria.InsertarMovimiento("Ventas", sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL",
            codigo_sucursal, codempresa),
                sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codcomprobante, codempresa) & " ANULACIÓN DE FACTURAS. ",
            numero,
            sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA",
            codmoneda, codempresa), cotizacion1, cotizacion2, fecha,
                DateAndTime.Now.ToShortDateString, "ANULACIÓN DE FACTURAS DEL CLIENTE : " & clientes, importes, detalles.Rows.Count,
                    CByte(0), CByte(0), CByte(1), codusuario, codempresa, cmd)

            myTrans.Commit()

            Return True

        Catch ex As Exception

            MsgBox(ex.ToString)

            Try

                myTrans.Rollback("AnularVentas")
            Catch exR As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If

            End Try
            Return False
        Finally

            ser.Cerrar(sqlc)

        End Try

    End Function

End Class
