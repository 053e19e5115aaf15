' Starts a poultry production run inside one database transaction. Each method reads the
' transfer's detail rows, sums quantities and derives a cost, then sends a single SQL batch. The
' batch numbers a new production header and inserts it with its first detail line; in the first
' two methods it also stores the cost on the destination branch's product row. The two methods
' without the Productos suffix take the rows of one product and use a plain average of their
' costs, while the Productos methods take every other product and use a quantity-weighted average.
' All four share the connection, command, transaction and SQL text held by the class, open the
' connection on entry and close it in Finally, so calls on one instance must not overlap.
Imports BD
Imports System.Data.SqlClient
Partial Public Class TransferenciasProduccion
    ''' <summary>
    ''' Records a chick production run for the destination branch from the transfer rows whose
    ''' product equals CODPOLLITO. When iniciarProduccionPollo is False nothing is written, but the
    ''' empty transaction still commits and the result is True.
    ''' </summary>
    Public Function IniciarProduccionPollos(ByVal codTransferencias As Int64, ByVal codMoneda As Int64, ByVal codUsuario As Int64, ByVal codEmpresa As Int64, ByVal SucursalDestino As Integer, ByVal CodLote As String, ByVal fecha As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal detalles As DataTable, ByVal iniciarProduccionPollo As Boolean, ByVal CODPOLLITO As Int64) As Boolean
        ser.Abrir(sqlc)
        ' The transaction is named so the rollback below can address it by the same string. cmd
        ' must carry it, because a command on a connection with a pending local transaction is
        ' rejected unless its Transaction is set.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "IniciarProduccion")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            If iniciarProduccionPollo = True Then
                Dim i As Integer
                Dim Ii As Integer = 0
                Dim Cantidad As Decimal = 0
                Dim Costo As Decimal = 0
                Dim sCantidad As String
                Dim sCosto As String
                sql = ""
                ' Both codes are the company's current maximum plus one, so a company with no rows
                ' starts at 1. UPDLOCK with HOLDLOCK keeps the read range locked until commit, so
                ' a second start for the same company waits here instead of taking the same code.
                ' The variables exist only inside this batch, which is why the inserts are
                ' appended to the same text and run in one call.
                sql = " DECLARE @CODPRODUCCION AS NUMERIC(9), 
               @NUMPRODUCCION AS NUMERIC(9) 
       SET @CODPRODUCCION = ISNULL((SELECT MAX(CODPRODUCCION) 
       FROM PRODUCCIONPOLLO WITH (UPDLOCK, HOLDLOCK) WHERE CODEMPRESA = " & codEmpresa & "), 0) + 1 
       SET @NUMPRODUCCION = ISNULL((SELECT MAX(NUMPRODUCCION) 
       FROM PRODUCCIONPOLLO WHERE CODEMPRESA = " & codEmpresa & "), 0) + 1 
"
                ' Sums the quantity and adds the cost of each matching row, so rows of 100 at cost
                ' 10 and 50 at cost 14 give Cantidad 150, Costo 24 and Ii 2.
                For i = 0 To detalles.Rows.Count - 1
                    If detalles.Rows(i).Item("CodProducto") = CODPOLLITO Then
                        Ii = Ii + 1
                        Cantidad = Cantidad + CDec(detalles.Rows(i).Item("Cantidad"))
                        Costo = Costo + CDec(detalles.Rows(i).Item("CostoPromedio"))
                    End If
                Next
                ' This is a plain average that is not weighted by quantity, so the example gives
                ' 24 / 2 = 12. At least one row must match CODPOLLITO, since Decimal division by
                ' zero throws and sends control to the rollback.
                Costo = Costo / Ii
                ' The numbers are written into the SQL text, so they are rounded to five places
                ' and reshaped for SQL. Under a culture that writes a comma as the decimal mark,
                ' 150,5 becomes "150.5".
                sCantidad = Math.Round(Cantidad, 5).ToString
                sCantidad = sCantidad.Replace(".", "")
                sCantidad = sCantidad.Replace(",", ".")
                sCosto = Math.Round(Costo, 5).ToString
                sCosto = sCosto.Replace(".", "")
                sCosto = sCosto.Replace(",", ".")
                sql = sql & "   INSERT INTO PRODUCCIONPOLLO(CODPRODUCCION, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODPRODUCTO, 
               NUMPRODUCCION, FECHAINICIO, FECHAFIN, CANTIDADCOMPRADA, CANTIDADMUERTA, CANTIDADTRANSFERIDA, 
               CANTIDADACTUAL, COSTOACTUAL, FECGRA, CODMONEDA, COTIZACION1, COTIZACION2, COSTOINICIAL, CODSUCLOTE) 
               VALUES(@CODPRODUCCION, " & codUsuario & ", " & codEmpresa & ", " & SucursalDestino & ", " & CODPOLLITO & ", 
               @NUMPRODUCCION, @FECHA, NULL, " & sCantidad & ", 0, 0, " & sCantidad & ", " & sCosto & ", GETDATE(),                " & codMoneda & ", @COTIZACION1, @COTIZACION2, " & sCosto & " , @CODLOTE) 
               INSERT INTO PRODUCCIONPOLLODETALLE(CODPRODUCCION, LINEANUMERO, CODCOMPRA,                CODTRANSFERENCIA, CODAJUSTE, 
               FECHA, CANTIDAD, COSTO, CODMONEDA, COTIZACION1, COTIZACION2, CODPRODUCTO, CANTIDADFECHA) 
               VALUES(@CODPRODUCCION, 1, " & " NULL, " & codTransferencias & ", NULL, 
               @FECHA, " & sCantidad & ", " & sCosto & ", 
               " & codMoneda & ", @COTIZACION1, @COTIZACION2, " & CODPOLLITO & ", " & sCantidad & ") 
"
                ' "NULL" is the caller's marker for no lot. In SQL, = never matches a NULL, so the
                ' no-lot case needs the IS NULL filter to reach the branch row.
                If CodLote <> "NULL" Then
                    sql = sql & " UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = " & sCosto & "               WHERE CODPRODUCTO = " & CODPOLLITO & "               AND CODSUCURSAL = " & SucursalDestino & "       AND CODSUCLOTE = @CODLOTE"
                Else
                    sql = sql & " UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = " & sCosto & "               WHERE CODPRODUCTO = " & CODPOLLITO & "               AND CODSUCLOTE IS NULL AND CODSUCURSAL = " & SucursalDestino
                End If
                ' cmd is shared, so parameters are cleared first in case it still holds values
                ' from a previous call.
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@FECHA", fecha)
                cmd.Parameters.AddWithValue("@COTIZACION1", cotizacion1)
                cmd.Parameters.AddWithValue("@COTIZACION2", cotizacion2)
                ' CObj gives both branches of If the type Object, so DBNull and the string can
                ' share one expression.
                cmd.Parameters.AddWithValue("@CODLOTE", If(CodLote = "NULL", CObj(DBNull.Value), CodLote))
                cmd.CommandText = sql
                ' One round trip runs the declarations, both inserts and the cost update. A
                ' failure in any statement lands in Catch before Commit is reached.
                cmd.ExecuteNonQuery()
            End If
            myTrans.Commit()
            Return True
        Catch ex As Exception
            ' The error is shown to the user and not rethrown, so callers only ever see False.
            MsgBox(ex.ToString)
            Try
                ' Rolls back by the name given to BeginTransaction, which undoes the whole batch.
                ' If the rollback itself raises a SqlException, that error is shown as well, and
                ' every path out of Catch returns False.
                myTrans.Rollback("IniciarProduccion")
            Catch ex2 As SqlException
                MsgBox(ex2.ToString)
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' Runs after either Return, so the next call finds cmd without parameters and the
            ' connection closed.
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function
    ''' <summary>
    ''' Follows the same steps as the chick method but against the hen tables, with the rows and the
    ''' header product selected by CODPOLLO.
    ''' </summary>
    Public Function IniciarProduccionGallina(ByVal codTransferencias As Int64, ByVal codMoneda As Int64, ByVal codUsuario As Int64, ByVal codEmpresa As Int64, ByVal SucursalDestino As Integer, ByVal CodLote As String, ByVal fecha As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal detalles As DataTable, ByVal iniciarProduccionPollo As Boolean, ByVal CODPOLLITO As Int64, ByVal CODPOLLO As Int64) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "IniciarProduccionGallina")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            If iniciarProduccionPollo = True Then
                Dim i As Integer
                Dim Ii As Integer = 0
                Dim Cantidad As Decimal = 0
                Dim Costo As Decimal = 0
                Dim sCantidad As String
                Dim sCosto As String
                sql = ""
                ' Numbering is per company on the hen table and is independent of the chick run
                ' numbers.
                sql = " DECLARE @CODPRODUCCION AS NUMERIC(9), 
               @NUMPRODUCCION AS NUMERIC(9) 
       SET @CODPRODUCCION = ISNULL((SELECT MAX(CODPRODUCCION) 
       FROM PRODUCCIONGALLINA WITH (UPDLOCK, HOLDLOCK) WHERE CODEMPRESA = " & codEmpresa & "), 0) + 1 
       SET @NUMPRODUCCION = ISNULL((SELECT MAX(NUMPRODUCCION) 
       FROM PRODUCCIONGALLINA WHERE CODEMPRESA = " & codEmpresa & "), 0) + 1 
"
                For i = 0 To detalles.Rows.Count - 1
                    ' Only CODPOLLO rows count here; the quantity sum and the cost addition work
                    ' as in the chick method.
                    If detalles.Rows(i).Item("CodProducto") = CODPOLLO Then
                        Ii = Ii + 1
                        Cantidad = Cantidad + CDec(detalles.Rows(i).Item("Cantidad"))
                        Costo = Costo + CDec(detalles.Rows(i).Item("CostoPromedio"))
                    End If
                Next
                ' This is the same unweighted average, and at least one CODPOLLO row is required
                ' or the division throws.
                Costo = Costo / Ii

                ' Uses the same rounding and separator reshaping as the chick method, so 150,5
                ' becomes "150.5".
                sCantidad = Math.Round(Cantidad, 5).ToString
                sCantidad = sCantidad.Replace(".", "")
                sCantidad = sCantidad.Replace(",", ".")
                sCosto = Math.Round(Costo, 5).ToString
                sCosto = sCosto.Replace(".", "")
                sCosto = sCosto.Replace(",", ".")
                sql = sql & "   INSERT INTO PRODUCCIONGALLINA(CODPRODUCCION, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODPRODUCTO, 
               NUMPRODUCCION, FECHAINICIO, FECHAFIN, CANTIDADCOMPRADA, CANTIDADMUERTA, CANTIDADTRANSFERIDA, 
               CANTIDADACTUAL, COSTOACTUAL, FECGRA, CODMONEDA, COTIZACION1, COTIZACION2, COSTOINICIAL, CODSUCLOTE) 
               VALUES(@CODPRODUCCION, " & codUsuario & ", " & codEmpresa & ", " & SucursalDestino & ", " & CODPOLLO & ", 
               @NUMPRODUCCION, @FECHA, NULL, " & sCantidad & ", 0, 0, " & sCantidad & ", " & sCosto & ", GETDATE(),                " & codMoneda & ", @COTIZACION1, @COTIZACION2, " & sCosto & " , @CODLOTE) 
               INSERT INTO PRODUCCIONGALLINADETALLE(CODPRODUCCION, LINEANUMERO, CODCOMPRA,                CODTRANSFERENCIA, CODAJUSTE, 
               FECHA, CANTIDAD, COSTO, CODMONEDA, COTIZACION1, COTIZACION2, CODPRODUCTO, CANTIDADFECHA) 
               VALUES(@CODPRODUCCION, 1, " & " NULL, " & codTransferencias & ", NULL, 
               @FECHA, " & sCantidad & ", " & sCosto & ", 
               " & codMoneda & ", @COTIZACION1, @COTIZACION2, " & CODPOLLO & ", " & sCantidad & ") 
"
                ' Handles the "NULL" lot marker the same way, switching to the IS NULL filter for
                ' branch rows without a lot.
                If CodLote <> "NULL" Then
                    sql = sql & " UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = " & sCosto & "               WHERE CODPRODUCTO = " & CODPOLLO & "               AND CODSUCURSAL = " & SucursalDestino & "       AND CODSUCLOTE = @CODLOTE"
                Else
                    sql = sql & " UPDATE PRODUCTOSUCURSAL SET COSTOPPALCIERRE = " & sCosto & "               WHERE CODPRODUCTO = " & CODPOLLO & "               AND CODSUCLOTE IS NULL AND CODSUCURSAL = " & SucursalDestino
                End If
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@FECHA", fecha)
                cmd.Parameters.AddWithValue("@COTIZACION1", cotizacion1)
                cmd.Parameters.AddWithValue("@COTIZACION2", cotizacion2)
                cmd.Parameters.AddWithValue("@CODLOTE", If(CodLote = "NULL", CObj(DBNull.Value), CodLote))
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If
            ' Also reached when the flag skips the batch, which commits an empty transaction.
            myTrans.Commit()

            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                ' The name must match the one passed to BeginTransaction above.
                myTrans.Rollback("IniciarProduccionGallina")
            Catch ex2 As SqlException
                MsgBox(ex2.ToString)
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function
    ''' <summary>
    ''' Starts a chick production run from every transfer row that is neither CODPOLLITO nor
    ''' CODPOLLO, and records the cost of those other products instead of chick quantities.
    ''' PRODUCTOSUCURSAL is not updated by this method.
    ''' </summary>
    Public Function IniciarProduccionPollosProductos(ByVal codTransferencias As Int64, ByVal codMoneda As Int64, ByVal codUsuario As Int64, ByVal codEmpresa As Int64, ByVal SucursalDestino As Integer, ByVal CodLote As String, ByVal fecha As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal detalles As DataTable, ByVal iniciarProduccionPolloProductos As Boolean, ByVal CODPOLLITO As Int64, ByVal CODPOLLO As Int64) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "IniciarProduccionProductos")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            If iniciarProduccionPolloProductos = True Then
                Dim i As Integer
                Dim Ii As Integer = 0
                Dim Cantidad As Decimal = 0
                Dim Costom As Decimal = 0
                Dim CostoT As Decimal
                Dim sCantidad As String
                Dim sCostom As String
                Dim sCostoT As String
                sql = ""
                sql = " DECLARE @CODPRODUCCION AS NUMERIC(9), 
               @NUMPRODUCCION AS NUMERIC(9) 
       SET @CODPRODUCCION = ISNULL((SELECT MAX(CODPRODUCCION) 
       FROM PRODUCCIONPOLLO WITH (UPDLOCK, HOLDLOCK) WHERE CODEMPRESA = " & codEmpresa & "), 0) + 1 
       SET @NUMPRODUCCION = ISNULL((SELECT MAX(NUMPRODUCCION) 
       FROM PRODUCCIONPOLLO WHERE CODEMPRESA = " & codEmpresa & "), 0) + 1 
"
                ' Read from the first row whether or not it passes the filter below, and used as
                ' the detail line's product. The table must have at least one row, or indexing
                ' throws before the loop.
                Dim codproducto As Int64 = detalles.Rows(0).Item("CodProducto")
                For i = 0 To detalles.Rows.Count - 1
                    ' An empty match is not an error: it stores a quantity and cost of 0.
                    If (detalles.Rows(i).Item("CodProducto") <> CODPOLLITO) And (detalles.Rows(i).Item("CodProducto") <> CODPOLLO) Then
                        Ii = Ii + 1
                        Cantidad = Cantidad + CDec(detalles.Rows(i).Item("Cantidad"))
                        ' CostoT starts at zero because a Decimal is initialised to its default
                        ' value.
                        CostoT = CostoT + CDec(detalles.Rows(i).Item("Cantidad")) * CDec(detalles.Rows(i).Item("CostoPromedio"))
                    End If
                Next
                ' CostoT sums quantity times row cost, and Costom is CostoT over the summed
                ' quantity. Costs 2 and 3 with quantities 4 and 6 give CostoT 26, Cantidad 10 and
                ' Costom 2.6.
                If Cantidad <> 0 Then Costom = CostoT / Cantidad
                ' Formats the totals the same way as the other amounts, so under a comma culture
                ' the comment's example yields "26", "10" and "2.6".
                sCostoT = Math.Round(CostoT, 5).ToString
                sCostoT = sCostoT.Replace(".", "")
                sCostoT = sCostoT.Replace(",", ".")
                sCantidad = Math.Round(Cantidad, 5).ToString
                sCantidad = sCantidad.Replace(".", "")
                sCantidad = sCantidad.Replace(",", ".")
                sCostom = Math.Round(Costom, 5).ToString
                sCostom = sCostom.Replace(".", "")
                sCostom = sCostom.Replace(",", ".")
                ' The header gets zero for every quantity and for initial cost, while COSTOACTUAL
                ' carries the total cost CostoT. The detail line holds the summed quantity at the
                ' weighted cost, with CANTIDADFECHA set to 0.
                sql = sql & "   INSERT INTO PRODUCCIONPOLLO(CODPRODUCCION, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODPRODUCTO, 
               NUMPRODUCCION, FECHAINICIO, FECHAFIN, CANTIDADCOMPRADA, CANTIDADMUERTA, CANTIDADTRANSFERIDA, 
               CANTIDADACTUAL, COSTOACTUAL, FECGRA, CODMONEDA, COTIZACION1, COTIZACION2, COSTOINICIAL, CODSUCLOTE) 
               VALUES(@CODPRODUCCION, " & codUsuario & ", " & codEmpresa & ", " & SucursalDestino & ", " & CODPOLLITO & ", 
               @NUMPRODUCCION, @FECHA, NULL, 0, 0, 0, 0, " & sCostoT & ", GETDATE(),                " & codMoneda & ", @COTIZACION1, @COTIZACION2, 0 , @CODLOTE) 
               INSERT INTO PRODUCCIONPOLLODETALLE(CODPRODUCCION, LINEANUMERO, CODCOMPRA,                CODTRANSFERENCIA, CODAJUSTE, 
               FECHA, CANTIDAD, COSTO, CODMONEDA, COTIZACION1, COTIZACION2, CODPRODUCTO, CANTIDADFECHA) 
               VALUES(@CODPRODUCCION, 1, " & " NULL, " & codTransferencias & ", NULL, 
               @FECHA, " & sCantidad & ", " & sCostom & ", 
               " & codMoneda & ", @COTIZACION1, @COTIZACION2, " & codproducto & ", 0) 
"
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@FECHA", fecha)
                cmd.Parameters.AddWithValue("@COTIZACION1", cotizacion1)
                cmd.Parameters.AddWithValue("@COTIZACION2", cotizacion2)
                ' The lot is bound even though no update runs here, because the header insert
                ' still writes @CODLOTE into CODSUCLOTE.
                cmd.Parameters.AddWithValue("@CODLOTE", If(CodLote = "NULL", CObj(DBNull.Value), CodLote))
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If
            myTrans.Commit()

            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                ' The name must match "IniciarProduccionProductos" given to BeginTransaction
                ' above.
                myTrans.Rollback("IniciarProduccionProductos")
            Catch ex2 As SqlException
                MsgBox(ex2.ToString)
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function
    ''' <summary>
    ''' The hen version of the method above writes to the hen tables with CODPOLLO as the header
    ''' product, using the same filter on rows that are neither code.
    ''' </summary>
    Public Function IniciarProduccionGallinaProductos(ByVal codTransferencias As Int64, ByVal codMoneda As Int64, ByVal codUsuario As Int64, ByVal codEmpresa As Int64, ByVal SucursalDestino As Integer, ByVal CodLote As String, ByVal fecha As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal detalles As DataTable, ByVal iniciarProduccionPolloProductos As Boolean, ByVal CODPOLLITO As Int64, ByVal CODPOLLO As Int64) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ProdGallinaProductos")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            If iniciarProduccionPolloProductos = True Then
                Dim i As Integer
                Dim Ii As Integer = 0
                Dim Cantidad As Decimal = 0
                Dim Costom As Decimal = 0
                Dim CostoT As Decimal
                Dim sCantidad As String
                Dim sCostom As String
                Dim sCostoT As String
                sql = ""
                ' Uses the hen table's per-company maximum plus one, with the same lock hint.
                sql = " DECLARE @CODPRODUCCION AS NUMERIC(9), 
               @NUMPRODUCCION AS NUMERIC(9) 
       SET @CODPRODUCCION = ISNULL((SELECT MAX(CODPRODUCCION) 
       FROM PRODUCCIONGALLINA WITH (UPDLOCK, HOLDLOCK) WHERE CODEMPRESA = " & codEmpresa & "), 0) + 1 
       SET @NUMPRODUCCION = ISNULL((SELECT MAX(NUMPRODUCCION) 
       FROM PRODUCCIONGALLINA WHERE CODEMPRESA = " & codEmpresa & "), 0) + 1 
"
                ' As in the chick version, the first row supplies the detail product and must
                ' exist.
                Dim codproducto As Int64 = detalles.Rows(0).Item("CodProducto")
                For i = 0 To detalles.Rows.Count - 1
                    If (detalles.Rows(i).Item("CodProducto") <> CODPOLLITO) And (detalles.Rows(i).Item("CodProducto") <> CODPOLLO) Then
                        Ii = Ii + 1
                        Cantidad = Cantidad + CDec(detalles.Rows(i).Item("Cantidad"))
                        CostoT = CostoT + CDec(detalles.Rows(i).Item("Cantidad")) * CDec(detalles.Rows(i).Item("CostoPromedio"))
                    End If
                Next
                ' As in the chick version, CostoT sums quantity times row cost, and Costom is
                ' CostoT over the summed quantity.
                If Cantidad <> 0 Then Costom = CostoT / Cantidad
                ' Totals are reshaped as above, so a weighted cost of 2,6 is written as "2.6".
                sCostoT = Math.Round(CostoT, 5).ToString
                sCostoT = sCostoT.Replace(".", "")
                sCostoT = sCostoT.Replace(",", ".")
                sCantidad = Math.Round(Cantidad, 5).ToString
                sCantidad = sCantidad.Replace(".", "")
                sCantidad = sCantidad.Replace(",", ".")
                sCostom = Math.Round(Costom, 5).ToString
                sCostom = sCostom.Replace(".", "")
                sCostom = sCostom.Replace(",", ".")
                ' Uses the same layout as the chick version: zero quantities, the total cost in
                ' COSTOACTUAL, and the summed quantity at the weighted cost on the detail line.
                sql = sql & "   INSERT INTO PRODUCCIONGALLINA(CODPRODUCCION, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODPRODUCTO, 
               NUMPRODUCCION, FECHAINICIO, FECHAFIN, CANTIDADCOMPRADA, CANTIDADMUERTA, CANTIDADTRANSFERIDA, 
               CANTIDADACTUAL, COSTOACTUAL, FECGRA, CODMONEDA, COTIZACION1, COTIZACION2, COSTOINICIAL, CODSUCLOTE) 
               VALUES(@CODPRODUCCION, " & codUsuario & ", " & codEmpresa & ", " & SucursalDestino & ", " & CODPOLLO & ", 
               @NUMPRODUCCION, @FECHA, NULL, 0, 0, 0, 0, " & sCostoT & ", GETDATE(),                " & codMoneda & ", @COTIZACION1, @COTIZACION2, 0 , @CODLOTE) 
               INSERT INTO PRODUCCIONGALLINADETALLE(CODPRODUCCION, LINEANUMERO, CODCOMPRA,                CODTRANSFERENCIA, CODAJUSTE, 
               FECHA, CANTIDAD, COSTO, CODMONEDA, COTIZACION1, COTIZACION2, CODPRODUCTO, CANTIDADFECHA) 
               VALUES(@CODPRODUCCION, 1, " & " NULL, " & codTransferencias & ", NULL, 
               @FECHA, " & sCantidad & ", " & sCostom & ", 
               " & codMoneda & ", @COTIZACION1, @COTIZACION2, " & codproducto & ", 0) 
"
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@FECHA", fecha)
                cmd.Parameters.AddWithValue("@COTIZACION1", cotizacion1)
                cmd.Parameters.AddWithValue("@COTIZACION2", cotizacion2)
                cmd.Parameters.AddWithValue("@CODLOTE", If(CodLote = "NULL", CObj(DBNull.Value), CodLote))
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If
            myTrans.Commit()

            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                ' The name must match "ProdGallinaProductos" given to BeginTransaction above.
                myTrans.Rollback("ProdGallinaProductos")
            Catch ex2 As SqlException
                MsgBox(ex2.ToString)
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' Leaves the shared command empty and the connection closed whether the method
            ' committed or rolled back.
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
    End Function
End Class
