' Deletes a purchase and every row tied to it inside one SQL transaction, then takes its
' quantities back out of branch stock and records an audit movement. The cheque debit codes are
' read first, because the rows linking them to the purchase are deleted before those debits are
' settled against the payment order. Child tables are cleared before the COMPRAS row itself. The
' stock updates and the audit insert go through the same command, so they commit or roll back with
' the deletions. The connection, command, reader and transaction are declared outside this method
' and are opened and closed around each call.
#Region "Imports"

Imports System.Data.SqlClient

Imports Funcion
Imports BD

#End Region

Namespace SentCompras
Partial Public Class Compras

#Region "Declaraciones"





#End Region

#Region "Métodos Generados"

#Region "Métodos Públicos"

    ''' <summary>
    ''' Returns True only after the commit. On any exception it shows the error, rolls back the
    ''' named transaction and returns False. Only detail rows whose ActualizarStock column is "1"
    ''' change stock. The text arguments go unchanged into the audit record.
    ''' </summary>
    Public Function Eliminar(
        ByVal cod_compra As Long,
        ByVal detdetalle As DataTable,
        ByVal codsucursal As Long,
        ByVal codempresa As Long,
        ByVal codigo_comprobante As Long,
        ByVal codigo_usuario As Long,
        ByVal codigo_moneda As Long,
        ByVal totalcompra As String,
        ByVal cotizacion1 As String,
        ByVal cotizacion2 As String,
        ByVal fecha_compra As String,
        ByVal numero As String) As Boolean

        ' Stores the debit codes read for this purchase. i counts how many slots were filled, so
        ' only indexes 0 to i-1 are used below.
        Dim coddebito(9999) As Long
        Dim tabla_retenciones As New DataTable("RETENCIONES")
        Dim i As Long
        Dim a As Long

        i = 0

        ser.Abrir(sqlc)
        ' The transaction is named so the rollback below can target it by name. Binding cmd to it
        ' puts every later statement, the audit insert included, in the same unit of work.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarCompras")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans


        Try

            sql = ""
            ' The codes are collected before the COMPRASCHEQUESEMITIDOS rows are deleted, since
            ' afterwards nothing links those debits to this purchase.
            sql = "SELECT CODDEBITO AS CODDEBITO FROM COMPRASCHEQUESEMITIDOS WHERE CODCOMPRA = " & cod_compra & "" + ""
            cmd.CommandText = sql
            dr = cmd.ExecuteReader

            While dr.Read
                coddebito((i)) = dr("CODDEBITO")
                i = i + 1
            End While

            ' The reader must be closed before the same command runs another statement.
            dr.Close()



            sql = ""
            sql = "DELETE FROM COMPRASCHEQUESEMITIDOS WHERE CODCOMPRA = " & cod_compra & "" + ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' Skipped when the purchase had no cheque debits.
            If Not i < 1 Then
                For a = 0 To i - 1
                    sql = ""
                    ' For each debit, the amount that this purchase's payment order applied in
                    ' ORDENPAGOCHEQUE is subtracted from it. If the remainder is positive, the
                    ' debit keeps that reduced amount: 1000 with 400 applied becomes 600.
                    ' Otherwise the debit is deleted, so 1000 with 1000 applied leaves 0 and goes.
                    ' A missing ORDENPAGOCHEQUE row makes the difference NULL, which also takes
                    ' the delete branch. This must run before ORDENPAGO is deleted, because
                    ' NROORDEN is looked up through it.
                    sql = " " _
                    & "DECLARE @DIFERENCIA NUMERIC(18,5) " _
                    & " IF ((SELECT IMPORTE FROM DEBITOS WHERE CODDEBITO = " & coddebito(a) & ") - (SELECT IMPORTE FROM ORDENPAGOCHEQUE WHERE CODDEBITO = " & coddebito(a) & " AND NROORDEN = (SELECT NROORDEN FROM ORDENPAGO WHERE CODCOMPRA = " & cod_compra & ")))  > 0 " _
                    & " BEGIN " _
                    & " SET @DIFERENCIA = (SELECT IMPORTE FROM DEBITOS WHERE CODDEBITO = " & coddebito(a) & ") - (SELECT IMPORTE FROM ORDENPAGOCHEQUE WHERE CODDEBITO = " & coddebito(a) & " AND NROORDEN = (SELECT NROORDEN FROM ORDENPAGO WHERE CODCOMPRA = " & cod_compra & ")) " _
                    & " UPDATE DEBITOS SET IMPORTE = @DIFERENCIA WHERE CODDEBITO = " & coddebito(a) & " " _
                    & " DELETE FROM ORDENPAGOCHEQUE WHERE CODDEBITO =  " & coddebito(a) & " AND NROORDEN = (SELECT NROORDEN FROM ORDENPAGO WHERE CODCOMPRA = " & cod_compra & ") " _
                    & " END " _
                    & " ELSE " _
                    & " BEGIN " _
                    & " DELETE FROM ORDENPAGOCHEQUE WHERE CODDEBITO =  " & coddebito(a) & " AND NROORDEN = (SELECT NROORDEN FROM ORDENPAGO WHERE CODCOMPRA = " & cod_compra & ") " _
                    & " DELETE FROM DEBITOS WHERE CODDEBITO = " & coddebito(a) & " " _
                    & " END "
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                Next
            End If

            sql = ""
            sql = "DELETE FROM COMPRASNOTACREDITO WHERE CODCOMPRA = " & cod_compra & "" + ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM COMPRASTARJETAS WHERE CODCOMPRA = " & cod_compra & "" + ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()


            sql = ""
            sql = "DELETE FROM COMPRASFORMAPAGO WHERE CODCOMPRA = " & cod_compra & "" + ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM FACTURAPAGAR WHERE CODCOMPRA = " & cod_compra & "" + ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM ORDENPAGO WHERE CODCOMPRA = " & cod_compra & "" + ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM COMPRASORDENCOMPRA WHERE CODCOMPRA = " & cod_compra & "" + ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM COMPRASGASTOS WHERE CODCOMPRA = " & cod_compra & "" + ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM COMPRASPORCENPRECIO WHERE CODCOMPRA = " & cod_compra & "" + ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM COMPRASDETALLE WHERE CODCOMPRA = " & cod_compra & "" + ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            ' The parent purchase row goes last, after every table keyed by CODCOMPRA.
            sql = "DELETE FROM COMPRAS WHERE CODCOMPRA = " & cod_compra & "" + ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            ' Reverses the stock each flagged detail line had added, for the given branch only.
            For a = 0 To detdetalle.Rows.Count - 1
                If detdetalle.Rows(a)("ActualizarStock") = "1" Then

                    '0000000000227 dha corresponde en cant:22 costopp:0000000777,095400000
                    'ACTUALIZO EL PRODUCTO
                    cantidad = detdetalle.Rows(a)("cantidad")
                    ' Turns a number written with "." thousands separators and a "," decimal mark
                    ' into dot-decimal form, so "1.234,5" becomes "1234.5". The dot must be
                    ' stripped before the comma is replaced, or the new decimal point would be
                    ' removed too.
                    cantidad = cantidad.Replace(".", "")
                    cantidad = cantidad.Replace(",", ".")

                    costopp = detdetalle.Rows(a)("CostoPPMaestro")
                    costopp = costopp.Replace(".", "")
                    costopp = costopp.Replace(",", ".")

                    sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL"
                    cmd.CommandText = sql
                    ' Parameters are cleared before and after, so values from other statements on
                    ' the shared command do not linger.
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
                    cmd.Parameters.AddWithValue("@CODPRODUCTO", detdetalle.Rows(a)("CodProducto"))
                    cmd.Parameters.AddWithValue("@CODSUCURSAL", codsucursal)
                    cmd.ExecuteNonQuery()
                    cmd.Parameters.Clear()
                End If
            Next

            ' Written through the same cmd, so the audit row belongs to the transaction. Branch,
            ' voucher type and currency descriptions are resolved from their codes within the
            ' company.
            auditoria.InsertarMovimiento("Compras", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codsucursal, codempresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codigo_comprobante, codempresa) & " ", numero & " ", funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codigo_moneda, codempresa), cotizacion1, cotizacion2, fecha_compra, Now.ToShortDateString(), "", totalcompra, detdetalle.Rows.Count, 0, 0, 1, codigo_usuario, codempresa, cmd)

            myTrans.Commit()

            Return True
        Catch ex As Exception
            ' The full exception text is shown to the user before the rollback.
            MsgBox(ex.ToString)
            Try
                ' If the rollback itself throws a SqlException, False is still returned.
                myTrans.Rollback("EliminarCompras")
            Catch exm As System.Data.SqlClient.SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' Runs on success and on failure, closing the connection after the commit or the
            ' rollback.
            ser.Cerrar(sqlc)
        End Try

    End Function

#End Region

#End Region

End Class
End Namespace
