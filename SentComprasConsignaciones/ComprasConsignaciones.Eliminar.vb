' Deletes one purchase and the rows tied to it inside a single SQL transaction, then writes an
' audit entry. Eliminar opens the shared connection and binds the shared command to a new
' transaction. It first collects and unwinds the debit cheques linked to the purchase, then
' removes payment, order, expense, pricing and detail rows before the COMPRAS row. It commits only
' after the audit insert returns. Any exception rolls the work back and yields False, and the
' connection is closed in every case.
Imports System.Data.SqlClient

Partial Public Class ComprasConsignaciones

    Public Function Eliminar(ByVal cod_compra As Long, ByVal detdetalle As DataTable, ByVal codsucursal As Long, ByVal codempresa As Long, ByVal codigo_comprobante As Long, ByVal codigo_usuario As Long, ByVal codigo_moneda As Long, ByVal totalcompra As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal fecha_compra As String, ByVal numero As String) As Boolean
        Dim nro_registros, wcont3 As Long
        ' Holds at most 10000 debit codes (indexes 0 to 9999); a further row would raise
        ' IndexOutOfRangeException, which the Catch turns into a rollback and False.
        Dim array_cheque(9999) As Long
        Dim datos_retenciones As New DataTable("RETENCIONES")
        nro_registros = 0
        ser.Abrir(sqlc)
        ' The transaction name given here is the one passed to Rollback in the Catch, so both must
        ' stay in step.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarCompras")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try

            sql = ""
            sql = "update PRODUCTOS set COSTOPP = 0 " & vbCrLf & _
                  "where CODPRODUCTO in(select CODPRODUCTO from COMPRAS where CODCOMPRA = " & cod_compra & ") "

            'primeramente eliminamos los cheques personales que pudieran existir asociados a la compra
            'en caso de existir, los eliminamos en la tabla debitos tambien   04-02-08
            'por validacion eliminaremos tambien cuando tenga el pago en cheque de compra ::  09-01-09
            sql = ""
            ' The debit codes must be read before COMPRASCHEQUESEMITIDOS is cleared, because that
            ' table is the only link from the purchase to its debits used here.
            sql = "SELECT CODDEBITO AS CODDEBITO FROM COMPRASCHEQUESEMITIDOS WHERE CODCOMPRA = " & cod_compra & ""
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            While dr.Read
                array_cheque(nro_registros) = dr("CODDEBITO")
                nro_registros = nro_registros + 1
            End While
            ' The reader must be closed before the same command runs ExecuteNonQuery on this
            ' connection.
            dr.Close()
            sql = ""
            sql = "DELETE FROM COMPRASCHEQUESEMITIDOS WHERE CODCOMPRA = " & cod_compra & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            ' With no linked cheques the loop is skipped and no debit is touched.
            If nro_registros >= 1 Then
                For wcont3 = 0 To nro_registros - 1
                    sql = ""
                    ' Per debit, subtracts this purchase's cheque amount from the debit amount.
                    ' With a debit of 1000 and a cheque share of 400 the difference is 600, so the
                    ' debit is reduced to 600 and only the cheque row goes. With a share of 1000
                    ' the difference is 0, so the cheque row and the debit are both deleted. If
                    ' either subquery finds nothing, the comparison is unknown and the ELSE branch
                    ' runs.
                    sql = " DECLARE @DIFERENCIA NUMERIC(18,5) " & _
                          " IF " & _
                            "((SELECT IMPORTE FROM DEBITOS WHERE CODDEBITO = " & array_cheque(wcont3) & _
                            ") - " & _
                            "(SELECT IMPORTE FROM ORDENPAGOCHEQUE WHERE CODDEBITO = " & array_cheque(wcont3) & _
                                " AND NROORDEN = (SELECT NROORDEN FROM ORDENPAGO WHERE CODCOMPRA = " & cod_compra & "" & _
                                "))) " & _
                            " > 0 " & _
                          " BEGIN " & _
                            " SET @DIFERENCIA = " & _
                             "(SELECT IMPORTE FROM DEBITOS WHERE CODDEBITO = " & array_cheque(wcont3) & _
                            ") - " & _
                            "(SELECT IMPORTE FROM ORDENPAGOCHEQUE WHERE CODDEBITO = " & array_cheque(wcont3) & _
                                " AND NROORDEN = (SELECT NROORDEN FROM ORDENPAGO WHERE CODCOMPRA = " & cod_compra & "" & _
                            ")) " & _
                            " UPDATE DEBITOS SET IMPORTE = @DIFERENCIA WHERE CODDEBITO = " & array_cheque(wcont3) & " " & _
                            " DELETE FROM ORDENPAGOCHEQUE WHERE CODDEBITO =  " & array_cheque(wcont3) & "" & _
                            " AND NROORDEN = (SELECT NROORDEN FROM ORDENPAGO WHERE CODCOMPRA = " & cod_compra & "" & _
                            ") " & _
                          " END " & _
                          " ELSE " & _
                          " BEGIN " & _
                            " DELETE FROM ORDENPAGOCHEQUE WHERE CODDEBITO =  " & array_cheque(wcont3) & "" & _
                            " AND NROORDEN = (SELECT NROORDEN FROM ORDENPAGO WHERE CODCOMPRA = " & cod_compra & "" & _
                            ") " & _
                            " DELETE FROM DEBITOS WHERE CODDEBITO = " & array_cheque(wcont3) & " " & _
                          " END "
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                Next
            End If

            sql = ""
            sql = "DELETE FROM COMPRASNOTACREDITO WHERE CODCOMPRA = " & cod_compra & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM COMPRASTARJETAS WHERE CODCOMPRA = " & cod_compra & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM COMPRASFORMAPAGO WHERE CODCOMPRA = " & cod_compra & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM FACTURAPAGAR WHERE CODCOMPRA = " & cod_compra & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            ' ORDENPAGO is removed only after the cheque loop, since the loop's SQL finds the
            ' order number through ORDENPAGO by CODCOMPRA.
            sql = "DELETE FROM ORDENPAGO WHERE CODCOMPRA = " & cod_compra & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            'eliminar los datos de la tabla COMPRASORDENCOMPRA
            sql = ""
            sql = "DELETE FROM COMPRASORDENCOMPRA WHERE CODCOMPRA = " & cod_compra & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            'eliminar los datos de la tabla COMPRASGASTOS
            sql = ""
            sql = "DELETE FROM COMPRASGASTOS WHERE CODCOMPRA = " & cod_compra & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            'eliminar los datos de la tabla COMPRASPORCENPRECIO
            sql = ""
            sql = "DELETE FROM COMPRASPORCENPRECIO WHERE CODCOMPRA = " & cod_compra & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            sql = ""
            sql = "DELETE FROM COMPRASDETALLE WHERE CODCOMPRA = " & cod_compra & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            ' The purchase header is deleted after all the tables keyed by CODCOMPRA above have
            ' been cleared.
            sql = "DELETE FROM COMPRAS WHERE CODCOMPRA = " & cod_compra & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            If sql <> "" Then
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If

            'insertar los datos a la tabla de Bitacora de Auditoria de Compras
            auditoria.InsertarMovimiento("Compras", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codsucursal, codempresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codigo_comprobante, codempresa) & " ", numero & " ", funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codigo_moneda, codempresa), cotizacion1, cotizacion2, fecha_compra, Now.ToShortDateString, "", totalcompra, detdetalle.Rows.Count, 0, 0, 1, codigo_usuario, codempresa, cmd)

            ' Commit comes only after every delete and the audit call have returned, so no partial
            ' deletion is kept.
            myTrans.Commit()
            Return True

        Catch ex As Exception
            ' The full exception text is shown to the user before the rollback is attempted.
            MsgBox(ex.ToString)
            Try
                ' Any earlier failure undoes every delete. If the rollback itself throws,
                ' the method still returns False.
                myTrans.Rollback("EliminarCompras")
            Catch exep As Exception
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' Runs on every path, including after Return True, so the shared connection is closed
            ' whether the deletion succeeded or not.
            ser.Cerrar(sqlc)
        End Try
    End Function
End Class
