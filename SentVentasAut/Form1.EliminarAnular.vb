' Deletes or voids sales and clears pending-order rows. Each public function opens its own
' connection through ABD, runs every statement on one SqlTransaction, commits on success and
' closes the connection in Finally. eliminar removes a sale and its detail tables, optionally
' returning stock first. Anular keeps the sale header but marks it voided, removes any linked cash
' receipt, returns stock and flags related rows. Both write an audit movement on the same command
' before committing. The methods reuse form-level fields (ser, cnn, cmd, sql, sqlc) instead of
' locals, and any error shows a message box, rolls back and returns False.
Imports SentRangoComprobanteDetalle
Imports System.Data.SqlClient
Imports BD
Imports Funcion
Imports SentAuditoria

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only after every statement and the audit insert have committed. importes and
    ''' the detail cantidad values arrive in dot-thousands, comma-decimal text.
    ''' </summary>
    Public Function eliminar(cod_venta As Long, codigo_sucursal As Long, detalles As DataTable,
                        detcobranza As DataTable, Usucodigo As Long, codempresa As Long, numero As String, codcomprobante As Long, codmoneda As Long, codcliente As Long, importes As String, cotizacion1 As String,
                           cotizacion2 As String, anulado As Long, fechaventa As String) As Boolean
        ' Drops thousands dots and then turns the decimal comma into a dot, so "1.234,50" becomes
        ' "1234.50".
        importes = importes.Replace(".", "")
        importes = importes.Replace(",", ".")
        Dim i As Integer
        ser = New ABD
        cnn = New SqlConnection
        cmd = New SqlCommand
        cnn = ser.Abrir
        ' The transaction name passed here is the one given to Rollback in the Catch block.
        Dim sqlt As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobanteventas")
        cmd.Connection = cnn
        cmd.Transaction = sqlt
        Try

            'ACTUALIZAR STOCK
            If anulado = 0 Then
                ' Stock is added back, and FACTURACOBRAR cleared, only when anulado is 0; for any
                ' other value both are left untouched.
                For i = 0 To detalles.Rows.Count - 1

                    Dim cantidad As String
                    ' Same normalisation as importes: "2,5" becomes "2.5", parsed with the
                    ' invariant culture to 2.5 and added to the branch stock.
                    cantidad = detalles.Rows(i).Item("cantidad")
                    cantidad = cantidad.Replace(".", "")
                    cantidad = cantidad.Replace(",", ".")
                    sql = ""
                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @cantidad WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = @codproducto"
                    cmd.CommandText = sql
                    ' The command is reused for every row, so the previous row's parameters must
                    ' go before the same names are added again.
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@cantidad", Decimal.Parse(cantidad, Globalization.CultureInfo.InvariantCulture))
                    cmd.Parameters.AddWithValue("@codproducto", detalles.Rows(i).Item("Codproducto"))
                    cmd.ExecuteNonQuery()
                Next
                ' Leaves the command without parameters for the plain-text deletes that follow.
                cmd.Parameters.Clear()

                'DETALLE DEL COBRAR
                If detcobranza.Rows.Count > 0 Then
                    sql = ""
                    ' Runs only when detcobranza has rows; the table's contents are not otherwise
                    ' read.
                    sql = "DELETE FROM FACTURACOBRAR WHERE CODVENTA = " & cod_venta & ""
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                End If
            End If
            'DETALLE DE PRESUPUESTO
            sql = ""
            ' Dependent rows (presupuesto, electronic data, detail) are deleted before the ventas
            ' header, which goes last.
            sql = "DELETE FROM VENTASPRESUPUESTO WHERE CODVENTA = " & cod_venta & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            'SI ES ELECTRONICO
            If sentFuncion.Descripcion_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codcomprobante, codempresa) = "1" Then
                sql = ""
                ' Only for comprobante types whose ELECTRONICO value is "1".
                sql = "DELETE FROM VENTASDE WHERE CODVENTA = " & cod_venta & ""
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If
            'DETALLE VENTAS
            sql = ""
            sql = "DELETE FROM ventasdetalle WHERE CODVENTA = " & cod_venta & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            sql = ""
            'CABECERA VENTAS 
            sql = "DELETE FROM ventas WHERE codventa = " & cod_venta & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            'insertando en auditoria
            auditoria.InsertarMovimiento("Ventas", sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigo_sucursal, codempresa), sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codcomprobante, codempresa) & "  ", numero, sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codmoneda, codempresa), cotizacion1, cotizacion2, fechaventa, Now.ToShortDateString, "CLIENTE : " & sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", codcliente, codempresa), importes, detalles.Rows.Count, 0, 0, 1, Usucodigo, codempresa, cmd)
            ' The audit call received cmd, which carries the open transaction, and the commit
            ' comes after it.
            sqlt.Commit()

            eliminar = True

        Catch ex As Exception
            ' Shows the full exception text before rolling back the whole transaction by its name.
            MsgBox(ex.ToString)
            Try
                sqlt.Rollback("Comprobanteventas")
                sql = ""
                ' Both deletes go in one batch, separated by a line break, and target the _ELI
                ' tables for this sale.
                sql = "DELETE FROM VENTASDETALLE_ELI WHERE CODVENTA = " & cod_venta & " " & vbCrLf
                sql &= "DELETE FROM VENTAS_ELI WHERE CODVENTA = " & cod_venta & " "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Catch ex2 As SqlException
                ' Any SqlException raised while rolling back also ends in False.
                If sqlt.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' Runs on success and on every Return False, so the connection is always handed back
            ' to ABD.
            ser.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Deletes the PEDIDONOCUBIERTO row matching each table row's CODPEDIDO and CODPRODUCTO,
    ''' skipping rows whose ESTADO is "P". All deletes commit together or none do.
    ''' </summary>
    Public Function EliminarPedidosCubiertos(detPedidosCubiertos As DataTable) As Boolean
        ' A local command is used here, unlike eliminar, which reuses the form-level cmd.
        Dim cmd As New SqlCommand
        ser = New ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        Dim sqlt As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarPedidosNoCubiertos")

        cmd.Connection = cnn
        cmd.Transaction = sqlt
        Try

            Dim i As Integer
            For i = 0 To detPedidosCubiertos.Rows.Count - 1
                sql = ""
                If detPedidosCubiertos.Rows(i).Item("ESTADO") <> "P" Then
                    sql = "DELETE FROM PEDIDONOCUBIERTO WHERE CODPEDIDO = @codpedido AND CODPRODUCTO = @codproducto "
                    cmd.CommandText = sql
                    ' Parameters are cleared per row because the same names are added each
                    ' iteration.
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@codpedido", detPedidosCubiertos.Rows(i).Item("CODPEDIDO"))
                    cmd.Parameters.AddWithValue("@codproducto", detPedidosCubiertos.Rows(i).Item("CODPRODUCTO"))
                    cmd.ExecuteNonQuery()
                End If
            Next

            sqlt.Commit()

        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                sqlt.Rollback("EliminarPedidosNoCubiertos")

            Catch ex2 As SqlException
                If sqlt.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
        ' Reached only when the loop and commit finish without an exception; an empty table
        ' commits nothing and still returns True.
        Return True
    End Function

    ''' <summary>
    ''' Removes every PEDIDONOCUBIERTO row whose FECHAVENTA is 60 or more days before today, in one
    ''' statement and transaction.
    ''' </summary>
    Public Function EliminarPedidosNoCubiertosViejos() As Boolean
        Dim cmd As New SqlCommand
        ser = New ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        Dim sqlt As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarPedidosNoCubiertos")

        cmd.Connection = cnn
        cmd.Transaction = sqlt
        Try


            sql = ""
            ' Style 103 formats both values as day/month/year text, dropping the time. A row dated
            ' 60 days ago gives a difference of 60 and is deleted, while one dated 59 days ago is
            ' kept.
            sql = "delete PEDIDONOCUBIERTO" & vbCrLf & "where datediff(day, convert(varchar(10), FECHAVENTA, 103), convert(varchar(10), getdate(), 103)) >= 60" & vbCrLf

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sqlt.Commit()

        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                sqlt.Rollback("EliminarPedidosNoCubiertos")

            Catch ex2 As SqlException
                If sqlt.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try
        ' True means the delete committed, even if it removed no rows.
        Return True
    End Function

    ''' <summary>
    ''' Voids a sale instead of deleting it. codmotivo defaults to 0, which is what gets stored as
    ''' the reason when none is passed.
    ''' </summary>
    Public Function Anular(cod_venta As Long, codigo_sucursal As Long, detalles As DataTable, detcobranza As DataTable, codcomprobante As Long, codempresa As Long,
                           numero As String, codmoneda As Long, cotizacion1 As String,
                           cotizacion2 As String, fecha As String, codCliente As Long, clientes As String, importes As String, codusuario As Long, Optional ByVal codmotivo As Long = 0) As Boolean

        ' Opens into the form-level sqlc through the existing ser. The function does not create
        ' ser, sqlc or cmd itself, so they must already exist when it is called.
        ser.Abrir(sqlc)
        Dim sqlt As SqlTransaction = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "AnularVentas")
        cmd.Connection = sqlc
        cmd.Transaction = sqlt
        Try

            'BORRADO DEL RECIBO SI EXISTIERA    
            Dim codigoCobro As Long = sentFuncion.Validar_Tabla_Sin_Empresa("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA", cod_venta)
            'BORRA CHEQUE
            sql = ""
            ' codigoCobro is the CODINGRESO found in CAJAFACTURASCOBRADAS for this sale. The
            ' receipt's cheque, credit-note, card, bank-card and payment-form rows are removed
            ' first, then the invoice link, then the CAJAINGRESOS header.
            sql = "DELETE FROM CAJACHEQUESRECIBIDOS WHERE CODINGRESO = " & codigoCobro & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            'BORRA NOTA CREDITO
            sql = ""
            sql = "DELETE FROM CAJANOTACREDITO WHERE CODINGRESO = " & codigoCobro & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            'BORRA DETALLE TARJETAS
            sql = ""
            sql = "DELETE FROM CAJATARJETAS WHERE CODINGRESO = " & codigoCobro & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            'BORRA TARJETA BANCO
            sql = ""
            sql = "DELETE FROM CAJATARJETABANCO WHERE CODINGRESO = " & codigoCobro & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            'BORRAR FORMA COBRO
            sql = ""
            sql = "DELETE FROM CAJAFORMACOBRO WHERE CODINGRESO = " & codigoCobro & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            'DETALLE DE COBRO
            sql = ""
            sql = "DELETE FROM CAJAFACTURASCOBRADAS WHERE CODINGRESO = " & codigoCobro & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            'CABECERA DE COBRO
            sql = ""
            sql = "DELETE FROM CAJAINGRESOS WHERE CODINGRESO = " & codigoCobro & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            'MODIFICAR STOCK
            Dim i As Integer
            Dim cantidad As String
            sql = ""
            cmd.Parameters.Clear()
            ' Builds one batch instead of one call per row. Each row gets numbered parameters, so
            ' two rows produce @cantidad0/@codproducto0 and @cantidad1/@codproducto1, all applied
            ' by a single ExecuteNonQuery.
            For i = 0 To detalles.Rows.Count - 1
                cantidad = detalles.Rows(i).Item("cantidad")
                cantidad = cantidad.Replace(".", "")
                ' Same dot/comma swap as in eliminar before parsing with the invariant culture.
                cantidad = cantidad.Replace(",", ".")
                sql = sql & " UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @cantidad" & i & " WHERE CODSUCURSAL = " & codigo_sucursal & " AND CODPRODUCTO = @codproducto" & i & " " & vbCrLf
                cmd.Parameters.AddWithValue("@cantidad" & i, Decimal.Parse(cantidad, Globalization.CultureInfo.InvariantCulture))
                cmd.Parameters.AddWithValue("@codproducto" & i, detalles.Rows(i).Item("Codproducto"))

            Next
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            ' Removes the numbered parameters so the plain-text updates below run without them.
            cmd.Parameters.Clear()

            sql = ""
            'DETALLE DEL COBRAR
            If detcobranza.Rows.Count > 0 Then
                sql = ""
                ' Receivable rows are deleted only when detcobranza has rows.
                sql = "DELETE FROM FACTURACOBRAR WHERE CODVENTA = " & cod_venta & ""
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If
            'DETALLE PRESUPUESTO
            sql = ""
            sql = "DELETE FROM VENTASPRESUPUESTO WHERE CODVENTA = " & cod_venta & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            'CAMBIAR EL ESTADO DE FACTURA A ANULADO
            sql = ""
            ' ESTADO = 1 marks the sale voided; the header row itself stays.
            sql = "UPDATE VENTAS SET ESTADO = 1 WHERE CODVENTA = " & cod_venta & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            'MOTIVO ANULACION
            sql = ""
            ' Stores the void reason.
            sql = "UPDATE VENTAS SET CODMOTIVO = " & codmotivo & " " & vbCrLf & "WHERE CODVENTA = " & cod_venta & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            'CAMBIAR EL ESTADO DE REMISION A ANULADO
            sql = ""
            ' Any delivery notes for this sale get the same ESTADO 1.
            sql = "UPDATE REMISION SET ESTADO = 1 WHERE CODVENTA = " & cod_venta & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            'QUITA LA ASIGNACION DE LA RENDICION
            sql = ""
            ' Resets CODTRANSFERENCIA to 0, detaching the sale from the rendición it was assigned
            ' to.
            sql = "UPDATE VENTAS SET CODTRANSFERENCIA =  0 WHERE CODVENTA = " & cod_venta & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            'VENTASGARANTIA
            sql = ""
            ' Guarantee rows are flagged with ELIMINADO = 1 rather than deleted.
            sql = "UPDATE VENTASGARANTIA SET ELIMINADO = 1 WHERE CODVENTA = " & cod_venta & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            'DESPACHO - ENVIOS
            sql = ""
            ' Shipment detail rows for the sale get RENDICION = 2.
            sql = "UPDATE ENVIOSDETALLE SET RENDICION = 2 " & vbCrLf & "WHERE CODVENTA = " & cod_venta & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            'insertando en auditoria
            auditoria.InsertarMovimiento("Ventas", sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigo_sucursal, codempresa), sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codcomprobante, codempresa) & " ANULACIÓN DE FACTURAS. ", numero, sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codmoneda, codempresa), cotizacion1, cotizacion2, fecha, Now.ToShortDateString, "ANULACIÓN DE FACTURAS DEL CLIENTE : " & clientes, importes, detalles.Rows.Count, 0, 0, 1, codusuario, codempresa, cmd)
            ' As in eliminar, the audit call ran on cmd inside the transaction, and it commits
            ' together with the void.
            sqlt.Commit()

            Anular = True

        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                ' Rolls back everything done since BeginTransaction, including the receipt deletes
                ' and stock changes.
                sqlt.Rollback("AnularVentas")
            Catch ex2 As SqlException
                If sqlt.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' Closes sqlc on both the success and failure paths.
            ser.Cerrar(sqlc)
        End Try

    End Function


End Class
