' Two ways of reversing a point-of-sale sale, each inside one named ReadCommitted transaction:
' eliminar deletes the sale with its detail, remission and, for electronic vouchers, VENTASDE
' rows, while anular keeps the sale row and sets its ESTADO to 1. Both add each detail quantity
' back to PRODUCTOSUCURSAL (eliminar only when Anuladom is 0). Both delete FACTURACOBRAR rows when
' detcobranza has rows. Both remove the ESTADO 5 sales whose NUMVENTA starts with the voucher
' number, then write an audit entry before committing. The shared fields sql, cnn and dr are
' overwritten by both methods, and eliminar also replaces ser and cmd. Any exception rolls back,
' returns False and still closes the connection.
Imports System.Data.SqlClient

Partial Public Class VentasPunto

    ''' <summary>
    ''' Returns True only after every statement and the audit call succeed and the transaction
    ''' commits. Anuladom controls whether stock is given back.
    ''' </summary>
    Public Function eliminar(ByVal cod_venta As Long, ByVal codigo_sucursal As Long, ByVal detalles As DataTable, ByVal detcobranza As System.Data.DataTable _
                       , ByVal CodComprobante As String, ByVal numerocomprobante As String, ByVal codmoneda As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal codcliente As String _
                       , ByVal totalventa As String, ByVal FechaVenta As String, ByVal codusuario As String, ByVal codempresa As Long, ByVal Anuladom As Long) As Boolean

        ' Fresh helper, connection and command objects are stored in the class fields. The new
        ' SqlConnection is replaced at once by the connection that ser.Abrir returns.
        ser = New BD.ABD : cnn = New SqlConnection : cmd = New SqlCommand

        cnn = ser.Abrir()

        Dim tr As SqlTransaction
        ' The transaction name is reused by Rollback in the Catch block. The command must be bound
        ' to this transaction before any statement runs.
        tr = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobanteventas")
        cmd.Connection = cnn
        cmd.Transaction = tr

        Try

            Dim a As Integer
            Dim x1 As String

            ' When Anuladom is nonzero, PRODUCTOSUCURSAL is left untouched and only the deletions
            ' below run.
            If Anuladom = 0 Then
                ' Actualiza Stock
                For a = 0 To detalles.Rows.Count - 1
                    x1 = detalles.Rows(a)!cantidad
                    ' Converts a comma-decimal quantity to invariant form. For example, "1.234,50"
                    ' loses its dots to become "1234,50", then its comma becomes a dot, giving
                    ' "1234.50", which parses to 1234.50.
                    x1 = x1.Replace(".", "")
                    x1 = x1.Replace(",", ".")

                    sql = ""
                    ' The quantity is added back to the branch's stock for that product. The
                    ' branch code is concatenated into the text, while quantity and product are
                    ' parameters.
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = @CODPRODUCTO"
                    cmd.CommandText = sql
                    ' The command is reused on every pass, so the previous row's parameters are
                    ' removed before the same names are added again.
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@CANTIDAD", Decimal.Parse(x1, System.Globalization.NumberStyles.Number, System.Globalization.CultureInfo.InvariantCulture))
                    cmd.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(a)!Codproducto)
                    cmd.ExecuteNonQuery()

                Next
                cmd.Parameters.Clear()


            End If

            ' An empty detcobranza leaves this sale's FACTURACOBRAR rows in place.
            If detcobranza.Rows.Count > 0 Then
                'elimina la referencia a venta de los pagos a cuenta
                sql = ""
                sql = "DELETE FROM FACTURACOBRAR WHERE CODVENTA = " & cod_venta & ""
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If

            'VERIFICAR SI ES ELECTRÓNICO PARA ELIMINAR VENTASDE
            If sentFuncion.Descripcion_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CodComprobante, codempresa) = "1" Then
                sql = ""
                sql = "DELETE FROM VENTASDE WHERE CODVENTA = " & cod_venta & ""
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If


            'buscar el codigo de la remision
            Dim cod_remision As String
            cod_remision = sentFuncion.Descripcion_Tabla("CODREMISION", "REMISION", "CODVENTA", cod_venta, codempresa)

            'Eliminar Remisión
            sql = ""
            sql = "DELETE FROM REMISIONDE WHERE CODREMISION = @CODREMISION "
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' If() binds an empty string when the lookup returns Nothing, so the parameter always
            ' carries a value.
            cmd.Parameters.AddWithValue("@CODREMISION", If(cod_remision, ""))
            cmd.ExecuteNonQuery()

            sql = ""
            ' Both statements in this batch reuse the @CODREMISION parameter bound above, which is
            ' why the parameters are cleared only after this statement runs.
            sql = "/*ELIMINAR DETALLE REMISION*/" + vbCrLf + "DELETE FROM REMISIONDETALLE WHERE CODREMISION = @CODREMISION " + vbCrLf + "/*ELIMINAR CABECERA REMISION*/" + vbCrLf + "DELETE FROM REMISION WHERE CODREMISION = @CODREMISION"
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()


            'ELIMINAR DETALLE
            sql = ""
            ' Detail rows are removed before the header row, in the same child-then-parent order
            ' as the remission deletes.
            sql = "DELETE FROM ventasdetalle WHERE CODVENTA = " & cod_venta & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            'ELIMINAR CABECERA
            sql = ""
            sql = "DELETE FROM ventas WHERE codventa = " & cod_venta & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            'Buscar y eliminar todas las aperturas de venta e ir eliminando registros una por una
            Dim dtapertura As New DataTable
            Dim ColumnApertura As New DataColumn("CODVENTA", GetType(Integer)) : dtapertura.Columns.Add(ColumnApertura)
            Dim FilasApertura As DataRow

            Dim CantRegAP As Integer
            Dim COD_VENTA_A_MODIFICAR As Long

            sql = ""
            ' This is a prefix match, so a voucher number "0015" selects ESTADO 5 sales numbered
            ' "0015" and also "00150". The sale itself is already deleted at this point.
            sql = "SELECT CODVENTA FROM VENTAS WHERE NUMVENTA LIKE @NUMVENTA + '%' AND ESTADO = 5"

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@NUMVENTA", If(numerocomprobante, ""))
            ' The reader must be closed before the command runs another statement on this
            ' connection, so the codes are first copied into dtapertura.
            dr = cmd.ExecuteReader()
            If (dr.HasRows) Then

                Do While dr.Read
                    ' Count + 1 minus 1 is the index of the row added next, so each code lands in
                    ' the row just appended.
                    CantRegAP = dtapertura.Rows.Count + 1
                    FilasApertura = dtapertura.NewRow
                    dtapertura.Rows.Add(FilasApertura)
                    dtapertura.Rows(CantRegAP - 1)!CODVENTA = dr!CODVENTA
                Loop

            End If
            dr.Close()
            cmd.Parameters.Clear()

            Dim aa As Integer
            For aa = 0 To dtapertura.Rows.Count - 1

                ' Each selected sale loses its FACTURACOBRAR rows before its VENTAS row.
                COD_VENTA_A_MODIFICAR = dtapertura.Rows(aa)!CODVENTA

                sql = ""
                sql = "DELETE FROM FACTURACOBRAR WHERE codventa = " & COD_VENTA_A_MODIFICAR & ""
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

                sql = ""
                sql = "DELETE FROM ventas WHERE codventa = " & COD_VENTA_A_MODIFICAR & ""
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

            Next


            'Auditoria
            auditoria.InsertarMovimiento("Ventas", sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigo_sucursal, codempresa), sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CodComprobante, codempresa) & "  " _
                                    , numerocomprobante, sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codmoneda, codempresa), cotizacion1, cotizacion2, FechaVenta, Now.ToShortDateString, "CLIENTE : " + sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", codcliente, codempresa), totalventa, detalles.Rows.Count _
                                    , 0, 0, 1, codusuario, codempresa, cmd)

            ' cmd is passed to the audit call, and the commit comes only after that call returns,
            ' so an exception from it rolls back every change above.
            tr.Commit()
            Return True

        Catch ex As Exception
            Try
                tr.Rollback("Comprobanteventas")
                ' The message is shown only when the rollback itself succeeds; a SqlException from
                ' the rollback skips it.
                MsgBox(ex.ToString)
            Catch exsql As SqlException

                ' Both paths out of this handler end in False.
                If Not tr.Connection Is Nothing Then
                    Return False

                End If

            End Try
            Return False
        Finally
            ' Runs after either Return, so the connection is closed on success and on failure.
            ser.Cerrar(cnn)
        End Try


    End Function
    ''' <summary>
    ''' Marks the sale as cancelled (ESTADO 1) instead of deleting it. Stock is always given back,
    ''' and related payment and ESTADO 5 rows are removed in the same transaction.
    ''' </summary>
    Public Function anular(ByVal cod_venta As Long, ByVal codigo_sucursal As Long, ByVal detalles As DataTable, ByVal detcobranza As System.Data.DataTable _
                           , ByVal CodComprobante As String, ByVal NumeroComprobante As String, ByVal Codmoneda As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal Codcliente As String, ByVal FechaVenta As String _
                           , ByVal TotalVenta As String, ByVal Codusuario As String, ByVal Codempresa As String) As Boolean

        cnn = New SqlConnection
        ' ser is not assigned in this method, so it must already hold an instance when anular is
        ' called.
        cnn = ser.Abrir

        ' This local command hides the cmd field, but cnn and dr are still the shared fields.
        Dim cmd As SqlCommand = cnn.CreateCommand
        Dim ReverTransaccion As SqlClient.SqlTransaction
        ReverTransaccion = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobanteventas")
        cmd.Connection = cnn
        cmd.Transaction = ReverTransaccion

        'Realizada a traves de una transaccion SQL normal
        Try

            Dim a As Integer
            Dim x1 As String
            ' Actualiza Stock
            For a = 0 To detalles.Rows.Count - 1
                x1 = detalles.Rows(a)!cantidad
                x1 = x1.Replace(".", "")
                x1 = x1.Replace(",", ".")

                sql = ""
                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = @CODPRODUCTO"
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CANTIDAD", Decimal.Parse(x1, System.Globalization.NumberStyles.Number, System.Globalization.CultureInfo.InvariantCulture))
                cmd.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(a)!Codproducto)
                cmd.ExecuteNonQuery()

            Next
            cmd.Parameters.Clear()


            If detcobranza.Rows.Count > 0 Then
                'elimina la referencia a venta de los pagos a cuenta
                sql = ""
                sql = "DELETE FROM FACTURACOBRAR WHERE CODVENTA = " & cod_venta & ""
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If

            'Buscar y eliminar todas las aperturas de venta e ir eliminando registros una por una
            Dim dtapertura As New DataTable
            Dim ColumnApertura As New DataColumn("CODVENTA", GetType(Integer)) : dtapertura.Columns.Add(ColumnApertura)
            Dim FilasApertura As DataRow

            Dim CantRegAP As Integer
            Dim COD_VENTA_A_MODIFICAR As Long


            'ANULAR VENTA
            sql = ""
            ' Setting ESTADO to 1 before the search below keeps this sale out of the ESTADO 5
            ' matches, even when its own number fits the prefix.
            sql = "UPDATE VENTAS SET ESTADO = 1 WHERE CODVENTA = " & cod_venta & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "SELECT CODVENTA FROM VENTAS WHERE NUMVENTA LIKE @NUMVENTA + '%' AND ESTADO = 5"

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@NUMVENTA", If(NumeroComprobante, ""))
            ' The reader is drained into dtapertura and closed before any DELETE runs on the
            ' shared connection.
            dr = cmd.ExecuteReader()
            If (dr.HasRows) Then

                Do While dr.Read
                    CantRegAP = dtapertura.Rows.Count + 1
                    FilasApertura = dtapertura.NewRow
                    dtapertura.Rows.Add(FilasApertura)
                    dtapertura.Rows(CantRegAP - 1)!CODVENTA = dr!CODVENTA
                Loop

            End If
            dr.Close()
            cmd.Parameters.Clear()

            Dim aa As Integer
            For aa = 0 To dtapertura.Rows.Count - 1

                COD_VENTA_A_MODIFICAR = dtapertura.Rows(aa)!CODVENTA

                sql = ""
                sql = "DELETE FROM FACTURACOBRAR WHERE codventa = " & COD_VENTA_A_MODIFICAR & ""
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

                sql = ""
                sql = "DELETE FROM ventas WHERE codventa = " & COD_VENTA_A_MODIFICAR & ""
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

            Next


            'Auditoria
            auditoria.InsertarMovimiento("Anular Ventas", sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigo_sucursal, Codempresa), sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CodComprobante, Codempresa) & "  " _
                                    , NumeroComprobante, sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", Codmoneda, Codempresa), cotizacion1, cotizacion2, FechaVenta, Now.ToShortDateString, "ANULADO - CLIENTE : " + sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", Codcliente, Codempresa), TotalVenta, detalles.Rows.Count _
                                    , 0, 0, 1, Codusuario, Codempresa, cmd)

            ' The audit entry is labelled "Anular Ventas", and its client text starts with
            ' "ANULADO", which separates it from eliminar's entry.
            ReverTransaccion.Commit()
            Return True

        Catch ex As Exception

            Try
                ' Rolls back by the transaction name given at BeginTransaction. No message is
                ' shown here, unlike in eliminar.
                ReverTransaccion.Rollback("Comprobanteventas")
            Catch exsql As SqlClient.SqlException
                If Not ReverTransaccion.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False

        Finally
            ' Closes the connection after either Return value.
            ser.Cerrar(cnn)
        End Try

    End Function
End Class
