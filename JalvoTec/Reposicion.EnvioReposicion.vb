' Reads and writes stock-replenishment shipment data in SQL Server for the Reposicion class. The
' Ds* functions open the shared connection, clear the class-level dtReposicion table, refill it
' with one query chosen from their arguments, close the connection and return that same table, so
' each call overwrites the rows an earlier caller received. The Insertar* functions each run in
' their own named transaction on the shared command. The two bulk inserts allocate a new shipment
' code under lock, write every row of a DataTable with that code, record an audit movement and
' commit, while InsertarEnvioRepDet writes a single row under a code the caller supplies. Failed
' inserts show the exception in a message box, roll back and return 0 or False.
Imports System.Data.SqlClient
Partial Public Class Reposicion

    ''' <summary>
    ''' Returns, for one replenishment order and product, the per-branch quantities, ordered by
    ''' STOCKDIAS, then CANTSTOCK, then branch. tipoPlazo selects whether the Plazo day limit
    ''' applies, and tipo selects the quantity column. That gives four query variants. Branches 13,
    ''' 20 and 19 are always excluded.
    ''' </summary>
    Public Function DsRepDetalleProductoORIGINAL(ByVal codReposicion As Long, ByVal codproducto As Long, ByVal tipo As Decimal, ByVal tipoPlazo As Decimal, ByVal Plazo As Long) As System.Data.DataTable
        ser.Abrir(sqlc)
        dtReposicion.Rows.Clear()
        sql = ""

        ' tipoPlazo = 0 adds STOCKDIAS <= Plazo, so with Plazo = 7 a branch with 9 stock days is
        ' left out. Any other tipoPlazo value ignores Plazo.
        If (tipoPlazo = 0) Then

            ' tipo = 0 reports CANTPEDIDO and keeps rows where it is positive. Any other tipo
            ' reports SALDO and keeps rows where SALDO is positive. Both are aliased CANTIDAD, so
            ' callers read one column name either way.
            If (tipo = 0) Then
                sql = "
SELECT CODPRODUCTO,OD.CODSUCURSAL CODSUCURSAL,DESSUCURSAL AS SUCURSAL, (CANTPEDIDO) as CANTIDAD
FROM ORDENREPOSICIONDETSUCURSAL OD 
INNER JOIN SUCURSAL S ON OD.CODSUCURSAL=S.CODSUCURSAL 
WHERE codReposicion = " + codReposicion.ToString + "
 AND CODPRODUCTO = " + codproducto.ToString + " AND CANTPEDIDO > 0 AND STOCKDIAS<=" + Plazo.ToString + " AND OD.CODSUCURSAL NOT IN (13,20,19)
ORDER BY STOCKDIAS,CANTSTOCK,CODSUCURSAL"
            Else
                sql = "
SELECT CODPRODUCTO,OD.CODSUCURSAL CODSUCURSAL,DESSUCURSAL AS SUCURSAL,(SALDO) as CANTIDAD 
FROM ORDENREPOSICIONDETSUCURSAL OD 
INNER JOIN SUCURSAL S ON OD.CODSUCURSAL=S.CODSUCURSAL 
WHERE codReposicion = " + codReposicion.ToString + "
 AND CODPRODUCTO = " + codproducto.ToString + " AND SALDO > 0 AND STOCKDIAS<=" + Plazo.ToString + " AND OD.CODSUCURSAL NOT IN (13,20,19)
ORDER BY STOCKDIAS,CANTSTOCK,CODSUCURSAL "
            End If

        Else


            If tipo = 0 Then
                sql = "
SELECT CODPRODUCTO,OD.CODSUCURSAL CODSUCURSAL,DESSUCURSAL AS SUCURSAL, (CANTPEDIDO) as CANTIDAD 
FROM ORDENREPOSICIONDETSUCURSAL OD 
INNER JOIN SUCURSAL S ON OD.CODSUCURSAL=S.CODSUCURSAL 
WHERE codReposicion = " + codReposicion.ToString + "
 AND CODPRODUCTO = " + codproducto.ToString + " AND CANTPEDIDO > 0  AND OD.CODSUCURSAL NOT IN (13,20,19)
ORDER BY STOCKDIAS,CANTSTOCK,CODSUCURSAL"

            Else
                sql = "
SELECT CODPRODUCTO,OD.CODSUCURSAL CODSUCURSAL,DESSUCURSAL AS SUCURSAL,(SALDO) as CANTIDAD 
FROM ORDENREPOSICIONDETSUCURSAL OD 
INNER JOIN SUCURSAL S ON OD.CODSUCURSAL=S.CODSUCURSAL 
WHERE codReposicion = " + codReposicion.ToString + "
 AND CODPRODUCTO = " + codproducto.ToString + " AND SALDO > 0  AND OD.CODSUCURSAL NOT IN (13,20,19)
ORDER BY STOCKDIAS,CANTSTOCK,CODSUCURSAL "
            End If

        End If

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            ' The Catch rethrows, so a failed query does not return the cleared, empty table as a
            ' result with no rows.
            da.Fill(dtReposicion)
        Catch ex As Exception
            Throw
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtReposicion
    End Function
    ''' <summary>
    ''' Returns the same columns and ordering as DsRepDetalleProductoORIGINAL but checks tipo first.
    ''' The day limit is applied only to the CANTPEDIDO query. For example, tipo = 1, tipoPlazo = 0,
    ''' Plazo = 7 returns every branch with positive SALDO whatever its STOCKDIAS, whereas
    ''' DsRepDetalleProductoORIGINAL would keep only those with STOCKDIAS &lt;= 7.
    ''' </summary>
    Public Function DsRepDetalleProducto(ByVal codReposicion As Long, ByVal codproducto As Long, ByVal tipo As Decimal, ByVal tipoPlazo As Decimal, ByVal Plazo As Long) As System.Data.DataTable
        ser.Abrir(sqlc)
        dtReposicion.Rows.Clear()
        sql = ""

        If tipo = 0 Then

            If (tipoPlazo = 0) Then

                sql = "
SELECT CODPRODUCTO,OD.CODSUCURSAL CODSUCURSAL,DESSUCURSAL AS SUCURSAL, (CANTPEDIDO) as CANTIDAD
FROM ORDENREPOSICIONDETSUCURSAL OD 
INNER JOIN SUCURSAL S ON OD.CODSUCURSAL=S.CODSUCURSAL 
WHERE codReposicion = " + codReposicion.ToString + "
 AND CODPRODUCTO = " + codproducto.ToString + " AND CANTPEDIDO > 0 AND STOCKDIAS<=" + Plazo.ToString + " AND OD.CODSUCURSAL NOT IN (13,20,19)
ORDER BY STOCKDIAS,CANTSTOCK,CODSUCURSAL"

            Else
                sql = "
SELECT CODPRODUCTO,OD.CODSUCURSAL CODSUCURSAL,DESSUCURSAL AS SUCURSAL, (CANTPEDIDO) as CANTIDAD 
FROM ORDENREPOSICIONDETSUCURSAL OD 
INNER JOIN SUCURSAL S ON OD.CODSUCURSAL=S.CODSUCURSAL 
WHERE codReposicion = " + codReposicion.ToString + "
 AND CODPRODUCTO = " + codproducto.ToString + " AND CANTPEDIDO > 0  AND OD.CODSUCURSAL NOT IN (13,20,19)
ORDER BY STOCKDIAS,CANTSTOCK,CODSUCURSAL"
            End If

        Else

            ' Any non-zero tipo takes this query, and tipoPlazo and Plazo are not consulted.
            sql = "
 SELECT CODPRODUCTO,OD.CODSUCURSAL CODSUCURSAL,DESSUCURSAL AS SUCURSAL,(SALDO) as CANTIDAD 
 FROM ORDENREPOSICIONDETSUCURSAL OD 
 INNER JOIN SUCURSAL S ON OD.CODSUCURSAL=S.CODSUCURSAL 
 WHERE codReposicion = " + codReposicion.ToString + "
 AND CODPRODUCTO = " + codproducto.ToString + " AND SALDO > 0  AND OD.CODSUCURSAL NOT IN (13,20,19)
 ORDER BY STOCKDIAS,CANTSTOCK,CODSUCURSAL "
        End If

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            ' The Fill goes into the shared dtReposicion, whose rows were cleared at the start of
            ' the call.
            da.Fill(dtReposicion)
        Catch ex As Exception
            Throw
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtReposicion
    End Function
    ''' <summary>
    ''' Lists the lines already recorded in ENVIOREPOSICIONCAB for one shipment code and
    ''' replenishment order. Only products with STOCKPAQUETE = 1 are included. The constant BAN
    ''' column is always 0, so the sort effectively starts at CODPRODUCTO.
    ''' </summary>
    Public Function DsEnvioReposicion(ByVal CodEnvioRep As Long, ByVal codreposicion As Long) As System.Data.DataTable
        ser.Abrir(sqlc)
        dtReposicion.Rows.Clear()
        sql = ""
        ' GROUP BY branch and product with MAX collapses duplicate header rows for the same pair
        ' into one row. For example, two rows with CANTIDAD 5 and 8 for the same branch and
        ' product come back as a single row with 8.
        sql = "SELECT 0 AS BAN,ED.CODSUCURSAL AS CODSUCURSAL,ED.CODPRODUCTO as CODPRODUCTO, MAX(ED.CANTIDAD) AS CANTIDAD,MAX(ED.SALDO) AS SALDO,
MAX(P.MANEJAVENC) AS MANEJAVENC 
FROM ENVIOREPOSICIONCAB ED  
INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = ED.CODPRODUCTO 
WHERE  CODENVIOREPOSICION = " + CodEnvioRep.ToString + " AND CODREPOSICION = " + codreposicion.ToString + "   " & _
"AND P.STOCKPAQUETE= 1 
GROUP BY ED.CODSUCURSAL,ED.CODPRODUCTO
ORDER BY BAN,CODPRODUCTO,CODSUCURSAL,MANEJAVENC"
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            ' Unlike the detail queries, the Catch below does not rethrow. On a query error the
            ' caller receives the table in whatever state Fill left it, and gets no exception.
            da.Fill(dtReposicion)
        Catch ex As Exception

        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtReposicion
    End Function
    ''' <summary>
    ''' Writes every row of detalles into ENVIOREPOSICIONCAB under one newly allocated shipment code
    ''' and returns that code, or 0 on failure. Because allocated codes start at 1, a return of 0 is
    ''' distinguishable from a real code. Each row must supply CodSucursal, CodProducto, and
    ''' Cantidad and Saldo as text.
    ''' </summary>
    Public Function InsertarEnvioReposicionCabecera(ByVal codReposicion As Long, ByVal detalles As DataTable,
                              ByVal codusuario As Long, ByVal codempresa As Long, ByVal cotizacion1 As String,
                              ByVal cotizacion2 As String, ByVal tipocomprobante As Long,
                              ByVal codmoneda As Long, ByVal fecha As String, ByVal numero As String, ByVal importe As String) _
                              As Long
        ser.Abrir(sqlc)
        ' The transaction is begun before the code is read, so the lock taken by the next query
        ' lasts until Commit or Rollback.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarEnvioRepCab")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Dim codigo As Long
        Dim cod As String
        cmd.Parameters.Clear()
        ' UPDLOCK with HOLDLOCK keeps a range lock on the table for the rest of the transaction. A
        ' concurrent caller blocks here instead of reading the same maximum. This query runs
        ' before the Try, so an exception from it reaches the caller without the message box or
        ' the 0 return.
        cmd.CommandText = "SELECT MAX(ISNULL(CODENVIOREPOSICION,0)) FROM ENVIOREPOSICIONCAB WITH (UPDLOCK, HOLDLOCK)"
        cod = Convert.ToString(cmd.ExecuteScalar())
        ' On an empty table MAX yields NULL, ExecuteScalar returns DBNull and Convert.ToString
        ' gives an empty string, so numbering starts at 1. Otherwise a maximum of 41 produces code
        ' 42.
        If cod = "" Then
            codigo = 1
        Else
            codigo = CType(cod, Long)
            codigo = codigo + 1
        End If
        Dim i, a, codsuc As Object
        Try
            For i = 0 To detalles.Rows.Count - 1
                cantidad = detalles.Rows(i)("Cantidad")
                ' Quantities are expected in comma-decimal form with dots as thousands separators.
                ' For example, "1.234,50" loses its dots to "1234,50", becomes "1234.50", and then
                ' parses with the invariant culture as 1234.50. A dot is never read as a decimal
                ' point, so "12.5" becomes 125.
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                saldo = detalles.Rows(i)("Saldo")
                saldo = saldo.Replace(".", "")
                saldo = saldo.Replace(",", ".")
                ' The shipment and order codes are concatenated into the text, while the per-row
                ' values travel as parameters. FECGRA is stamped by the server with GETDATE().
                sql = "INSERT INTO ENVIOREPOSICIONCAB(CODENVIOREPOSICION,CODREPOSICION,CODSUCURSAL,CODPRODUCTO, 
CANTIDAD, SALDO, FECGRA) 
VALUES (" + codigo.ToString + "," + codReposicion.ToString + ", @CodSucursal,@CodProducto, @Cantidad , @Saldo ,GETDATE()) "
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CodSucursal", detalles.Rows(i)("CodSucursal"))
                cmd.Parameters.AddWithValue("@CodProducto", detalles.Rows(i)("CodProducto"))
                cmd.Parameters.AddWithValue("@Cantidad", Decimal.Parse(cantidad, System.Globalization.CultureInfo.InvariantCulture))
                cmd.Parameters.AddWithValue("@Saldo", Decimal.Parse(saldo, System.Globalization.CultureInfo.InvariantCulture))
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()
            Next
            ' The audit call receives the same command object, which is bound to the open
            ' transaction, and it runs before Commit. The row count of detalles is passed as text.
            auditoria.InsertarMovimiento("Insertar Envio Rep Cabecera",
                                         funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codsuc, codempresa),
                                         funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", tipocomprobante, codempresa) + "  ",
                                         numero,
                                         funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codmoneda,
                                                                   codempresa), cotizacion1, cotizacion2,
                                         fecha, Now.ToShortDateString,
                                         "SUCURSAL DESTINO " &
                                         funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL",
                                                                   a, codempresa),
                                         importe, CStr(detalles.Rows.Count), 1, 0, 0, codusuario, codempresa, cmd)

            ' Commit happens only after every insert and the audit call succeed. Any exception
            ' before this point leads to the rollback below.
            myTrans.Commit()
            Return codigo
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                ' Rolling back by the name given to BeginTransaction undoes every row inserted in
                ' this call. A SqlException from the rollback itself is absorbed, and the function
                ' still returns 0.
                myTrans.Rollback("InsertarEnvioRepCab")
            Catch ex2 As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return 0
                End If
            End Try
            Return 0
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Same sequence as InsertarEnvioReposicionCabecera, but it targets ENVIOREPOSICION and numbers
    ''' codes from that table's own maximum. Each row also stores FECHAVCTO from the row's
    ''' "vencimiento" column instead of a server timestamp.
    ''' </summary>
    Public Function InsertarEnvioReposicion(ByVal codReposicion As Long, ByVal detalles As DataTable,
                              ByVal codusuario As Long, ByVal codempresa As Long, ByVal cotizacion1 As String,
                              ByVal cotizacion2 As String, ByVal tipocomprobante As Long,
                              ByVal codmoneda As Long, ByVal fecha As String, ByVal numero As String, ByVal importe As String) _
                              As Long
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarEnvioRep")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Dim codigo As Long
        Dim cod As String
        cmd.Parameters.Clear()
        ' The lock and numbering rules match the header insert. Codes here are independent of
        ' those in ENVIOREPOSICIONCAB, so the same number can appear in both tables for different
        ' shipments.
        cmd.CommandText = "SELECT MAX(ISNULL(CODENVIOREPOSICION,0)) FROM ENVIOREPOSICION WITH (UPDLOCK, HOLDLOCK)"
        cod = Convert.ToString(cmd.ExecuteScalar())
        If cod = "" Then
            codigo = 1
        Else
            codigo = CType(cod, Long)
            codigo = codigo + 1
        End If
        Dim i, a, codsuc As Object
        Try
            For i = 0 To detalles.Rows.Count - 1
                cantidad = detalles.Rows(i)("Cantidad")
                ' The same comma-decimal conversion as the header insert applies to both Cantidad
                ' and Saldo.
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                saldo = detalles.Rows(i)("Saldo")
                saldo = saldo.Replace(".", "")
                saldo = saldo.Replace(",", ".")
                sql = "INSERT INTO ENVIOREPOSICION(CODENVIOREPOSICION,CODREPOSICION,CODSUCURSAL, CODPRODUCTO, 
CANTIDAD, SALDO, FECHAVCTO) 
VALUES (" + codigo.ToString + "," + codReposicion.ToString + ", @CodSucursal,@CodProducto, @Cantidad , @Saldo ,@Vencimiento) "
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CodSucursal", detalles.Rows(i)("CodSucursal"))
                cmd.Parameters.AddWithValue("@CodProducto", detalles.Rows(i)("CodProducto"))
                cmd.Parameters.AddWithValue("@Cantidad", Decimal.Parse(cantidad, System.Globalization.CultureInfo.InvariantCulture))
                cmd.Parameters.AddWithValue("@Saldo", Decimal.Parse(saldo, System.Globalization.CultureInfo.InvariantCulture))
                ' The vencimiento value is passed as the row holds it, so a DBNull in the row
                ' stores NULL in FECHAVCTO.
                cmd.Parameters.AddWithValue("@Vencimiento", detalles.Rows(i)("vencimiento"))
                cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()
            Next
            auditoria.InsertarMovimiento("Insertar Envio Rep",
                                         funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codsuc, codempresa),
                                         funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", tipocomprobante, codempresa) + "  ",
                                         numero,
                                         funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codmoneda,
                                                                   codempresa), cotizacion1, cotizacion2,
                                         fecha, Now.ToShortDateString,
                                         "SUCURSAL DESTINO " &
                                         funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL",
                                                                   a, codempresa),
                                         importe, CStr(detalles.Rows.Count), 1, 0, 0, codusuario, codempresa, cmd)

            ' On success the new code is returned, and it is at least 1.
            myTrans.Commit()
            Return codigo
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("InsertarEnvioRep")
            Catch ex2 As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return 0
                End If
            End Try
            Return 0
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function
    ''' <summary>
    ''' Inserts one ENVIOREPOSICION line for a shipment code the caller already holds, in its own
    ''' transaction. It returns True on commit and False on any failure. cantidad is a parameter
    ''' here, so its conversion does not touch the class-level field used by the bulk inserts.
    ''' </summary>
    Public Function InsertarEnvioRepDet(ByVal cod_producto As Long, ByVal codReposicion As Long, ByVal cod_envio As Long, ByVal cantidad As String,
                                         ByVal vencimiento As String, ByVal cod_sucursal As Decimal, ByVal manejavec As String) As Boolean
        Dim report As Long = 0
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarEnvioRepDet")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            ' The conversion matches the bulk inserts, so "2.500,75" is stored as 2500.75.
            cantidad = cantidad.Replace(".", "")
            cantidad = cantidad.Replace(",", ".")
            sql = ""
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@Cantidad", Decimal.Parse(cantidad, System.Globalization.CultureInfo.InvariantCulture))
            ' CDbl requires manejavec to be numeric text. Non-numeric text throws inside the Try
            ' and ends in the False return. A value of 0 or "0" stores a NULL expiry, and anything
            ' else binds vencimiento.
            If CDbl(manejavec) = 0 Then
                sql = "INSERT ENVIOREPOSICION(CODPRODUCTO,CODSUCURSAL,CODREPOSICION,CODENVIOREPOSICION,CANTIDAD,FECHAVCTO,FECGRA) 
VALUES (" + cod_producto.ToString + ", " + cod_sucursal.ToString + "," + codReposicion.ToString + ", " + cod_envio.ToString + ", @Cantidad,NULL,GETDATE())"
            Else
                sql = "INSERT ENVIOREPOSICION(CODPRODUCTO,CODSUCURSAL,CODREPOSICION,CODENVIOREPOSICION,CANTIDAD,FECHAVCTO,FECGRA) 
VALUES (" + cod_producto.ToString + ", " + cod_sucursal.ToString + "," + codReposicion.ToString + ", " + cod_envio.ToString + ", @Cantidad, @Vencimiento,GETDATE())"
                ' A Nothing vencimiento is sent as an empty string instead of a null reference,
                ' leaving conversion of that text to the server.
                cmd.Parameters.AddWithValue("@Vencimiento", If(vencimiento, ""))
            End If

            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            ' The transaction covers only this single insert, so separate calls for the lines of
            ' one shipment commit independently.
            myTrans.Commit()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                ' Rolling back by the transaction name undoes this row. A failure of the rollback
                ' itself still yields False.
                myTrans.Rollback("InsertarEnvioRepDet")
            Catch ex2 As SqlException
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
