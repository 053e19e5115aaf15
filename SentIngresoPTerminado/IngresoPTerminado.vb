' Records finished-product intake vouchers in SQL Server and reverses them. insertar numbers and
' writes the header, then for each detail row writes a line, moves stock from the exit branch to
' the entry branch in PRODUCTOSUCURSAL, and consumes open production-order balances oldest first,
' logging each consumption in ORDENAFECTADA, all inside one transaction. Eliminar undoes those
' effects in the reverse order: it restores order balances from ORDENAFECTADA, reverses the stock
' movement from the caller's detail rows, then deletes the links, lines and header. The remaining
' functions read headers and lines back. Fields such as cnn, sql, cmd, dr and codigo are
' reassigned by every call, so one instance holds the state of only its latest operation.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Globalization
Imports BD
Imports Funcion

Public Class IngresoPTerminado

    Dim sql As String
    Dim cmd As SqlCommand
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    Dim cnn As SqlConnection
    ''' <summary>
    ''' Connection helper: each method takes its connection from ser.Abrir and hands it back through
    ''' ser.Cerrar.
    ''' </summary>
    Dim ser As New ABD
    Dim max As New Funcion.Funcion
    Dim sentFuncion As New Funcion.Funcion
    Dim sentFuncion2 As New Funcion.Cadenas
    Dim codA As Long
    Private ds As DataSet
    Private myTrans As SqlTransaction
    ''' <summary>
    ''' Key of the header just created by insertar; the line, stock and order-allocation batches
    ''' concatenate it into their SQL.
    ''' </summary>
    Dim codigo As Long
    ''' <summary>
    ''' Quantity and cost of the current detail row as text, after switching from comma decimals to
    ''' dot decimals.
    ''' </summary>
    Dim cantidad As String
    Dim costo As String
    ''' <summary>
    ''' Result tables, replaced by a new DataTable on each call to DsRecorrerCodigo and
    ''' DsRecorrerDescripcion.
    ''' </summary>
    Dim dtCodigo As New DataTable
    Dim dtDescripcion As New DataTable

    Function insertar(ByVal codsucursal As Long, ByVal codcomprobante As Long, ByVal codusuario As Integer, ByVal codempresa As Integer,
                      ByVal codmoneda As Long, ByVal codproveedor As Long,
                      ByVal numcomprobante As String, ByVal fechacomprobante As String,
                      ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal ipmaquina As String,
                      ByVal detdetalle As DataTable, ByVal codsucursalsalida As Long,
                      ByVal codsucursalentrada As Long) As Long

        ' One command and one parameter collection serve every statement in the transaction. @IP
        ' and @FECHACOMPROBANTE stay set for later batches, and FijarParametro overwrites the
        ' per-row parameters instead of adding them again.
        Dim cmd As New SqlCommand
        ser = New ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        Dim myTrans As SqlTransaction
        ' The transaction is named "Insertar", and the Rollback below passes the same name.
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Insertar")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try
            sql = ""
            cmd.Parameters.AddWithValue("@IP", ipmaquina)
            cmd.Parameters.AddWithValue("@FECHACOMPROBANTE", fechacomprobante)
            ' The cotizaciones go straight to ANumero without separator rewriting, so they must
            ' already use a dot decimal, e.g. "1234.5".
            cmd.Parameters.AddWithValue("@COTIZACION1", ANumero(cotizacion1))
            cmd.Parameters.AddWithValue("@COTIZACION2", ANumero(cotizacion2))
            ' A single batch takes the next header key, reads the counter, inserts the header with
            ' server time in FECGRA, stores the counter back and selects @CODIGO. UPDLOCK and
            ' HOLDLOCK keep the MAX range locked until commit, so two concurrent inserts cannot
            ' compute the same key.
            sql = "DECLARE @NUMERO NUMERIC(13), " & vbCrLf & _
                    "@CODIGO NUMERIC(9) " & vbCrLf & _
                    "SET @CODIGO = (SELECT ISNULL(MAX(CODINGRESOPROTER),0) + 1 " & _
                        "FROM PRODUCCIONINGRESOPRODUCTO WITH (UPDLOCK, HOLDLOCK)) " & _
                    "SET @NUMERO = (SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D WHERE D.CODEMPRESA = " & codempresa & " AND D.CODSUCURSAL = " & codsucursal & " AND D.IP = @IP " & _
                    "AND D.CODCOMPROBANTE = " & codcomprobante & ") " & _
                    "INSERT INTO PRODUCCIONINGRESOPRODUCTO(CODINGRESOPROTER,CODSUCURSAL,CODUSUARIO, CODEMPRESA, CODMONEDA," & _
                    "CODPROVEEDOR, CODCOMPROBANTE, NUMCOMPROBANTE, FECHACOMPROBANTE, COTIZACION1, COTIZACION2,FECGRA) " & _
                    "VALUES (@CODIGO , " & codsucursal & ", " & codusuario & ", " & codempresa & ", " & codmoneda & ", " & codproveedor & ", " & _
                            codcomprobante & ", @NUMERO, @FECHACOMPROBANTE, " & _
                            "@COTIZACION1, @COTIZACION2,GETDATE()) " & _
                            "UPDATE DETPC SET ULTIMO =  @NUMERO WHERE IP = @IP AND CODEMPRESA = " & codempresa & " AND CODSUCURSAL = " & codsucursal & " AND CODCOMPROBANTE = " & codcomprobante & _
                            "SELECT @CODIGO AS CODIGO "
            cmd.CommandText = sql
            ' The reader has to be closed before the same connection runs the next command, which
            ' is why Close follows Read here.
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                dr.Read()
                codigo = dr!CODIGO
                dr.Close()
            End If

            ' Each row must provide cantidad, CostoTotal and Codproducto. An empty table commits a
            ' header with no lines, no stock movement and no order allocation.
            For i As Integer = 0 To detdetalle.Rows.Count - 1
                cantidad = CStr(detdetalle.Rows(i).Item("cantidad"))
                ' The input is read as comma-decimal text with dot thousands: "1.234,5" becomes
                ' "1234,5", then "1234.5", and parses to 1234.5. Text such as "2.5" loses its dot
                ' and is read as 25.
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                costo = CStr(detdetalle.Rows(i).Item("CostoTotal"))
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")

                FijarParametro(cmd, "@PCODPRODUCTO", detdetalle.Rows(i).Item("Codproducto"))
                FijarParametro(cmd, "@PCANTIDAD", ANumero(cantidad))
                FijarParametro(cmd, "@PCOSTO", ANumero(costo))

                sql = ""
                ' CODLINEA is the 1-based position of the row in detdetalle.
                sql = "INSERT INTO PRODUCCIONINGRESOPRODUCTODET(CODINGRESOPROTER,CODLINEA,CODPRODUCTO, CANTIDAD,COSTO) " & _
                        "VALUES (" & codigo & ", " & i + 1 & ", @PCODPRODUCTO, @PCANTIDAD, @PCOSTO)"
                ' CommandTimeout is in seconds, and it stays on the shared command for the later
                ' statements as well.
                cmd.CommandTimeout = 150000
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

                ' Moves the quantity between branches. The exit branch is decremented and the
                ' entry branch incremented. A missing PRODUCTOSUCURSAL row is created with -qty or
                ' +qty, STOCKINICIAL 0 and ULTIMOINVENTARIO set to the voucher date. Example: qty
                ' 10, exit stock 50 gives 40, and an entry branch with no row gets a new row of
                ' 10.
                sql = "DECLARE @CODPRODUCTO NUMERIC(18) DECLARE @CODSUCURSAL NUMERIC(18) DECLARE @FECHA VARCHAR(10) DECLARE @CANTIDAD NUMERIC(18,5) " & _
                        "SET @CODPRODUCTO = @PCODPRODUCTO " & _
                        "SET @CODSUCURSAL = " & codsucursalsalida & " " & _
                        "SET @FECHA = @FECHACOMPROBANTE " & _
                        "SET @CANTIDAD  = @PCANTIDAD " & _
                        "IF EXISTS(SELECT CODPRODUCTO " & _
                        "         FROM PRODUCTOSUCURSAL " & _
                        "         WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL) " & _
                        "BEGIN " & _
                        vbTab & "        UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD " & _
                        vbTab & "        WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL " & _
                        "END " & _
                        "ELSE " & _
                        "BEGIN " & _
                        vbTab & "        INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL, " & _
                        "                                        ULTIMOINVENTARIO,UBICACION,FECGRA,COSTOPPALCIERRE) " & _
                        vbTab & "        VALUES(@CODPRODUCTO,@CODSUCURSAL,- @CANTIDAD,0,@FECHA,NULL,GETDATE(),0)  " & _
                        "END " & _
                            "SET @CODPRODUCTO = @PCODPRODUCTO " & _
                            "SET @CODSUCURSAL = " & codsucursalentrada & " " & _
                            "SET @FECHA = @FECHACOMPROBANTE " & _
                            "SET @CANTIDAD  = @PCANTIDAD " & _
                            "IF EXISTS(SELECT CODPRODUCTO " & _
                            "          FROM PRODUCTOSUCURSAL " & _
                            "          WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL) " & _
                            "BEGIN " & _
                            vbTab & "        UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD " & _
                            vbTab & "        WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL " & _
                            "END " & _
                            "ELSE " & _
                            "BEGIN " & _
                            vbTab & "        INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL, " & _
                            "                                      ULTIMOINVENTARIO,UBICACION,FECGRA,COSTOPPALCIERRE) " & _
                            vbTab & "        VALUES(@CODPRODUCTO,@CODSUCURSAL,@CANTIDAD,0,@FECHA,NULL,GETDATE(),0)  " & _
                            "END "
                cmd.CommandText = sql
                cmd.CommandTimeout = 150000
                cmd.ExecuteNonQuery()


                ' Allocates the quantity across production-order lines of the product that have
                ' SALDO > 0, in ascending order code. Example: qty 15, order A saldo 10, order B
                ' saldo 8. A is logged 10 and reset to 0, leaving 5. B is logged 5 and drops to 3,
                ' and later rows are skipped because @CANTIDAD is 0. Quantity beyond all open
                ' balances is not recorded anywhere. Each ORDENAFECTADA key is MAX + 1 under the
                ' same locking as the header key.
                sql = " DECLARE  @CODAFECTADA NUMERIC(18),  @CODINGRESOPROTER NUMERIC(18),  @CODLINEA INT," & _
                        "  @CODORDENPRODUCCION NUMERIC(18),  @CODPRODUCTO NUMERIC(18),  @CANTIDAD NUMERIC(18,5)," & _
                        "  @SALDO NUMERIC(18,5)  " & _
                        "SET @CODINGRESOPROTER = " & codigo & "  " & _
                        "SET @CODPRODUCTO = @PCODPRODUCTO " & _
                        " SET @CANTIDAD = @PCANTIDAD " & _
                        " DECLARE CURSOR_LOCO CURSOR FOR " & _
                        " SELECT CODORDENPRODUCCION, SALDO, CODLINEA " & _
                        " FROM ORDENPRODUCCIONDETALLE " & _
                        " WHERE CODPRODUCTO = @CODPRODUCTO " & _
                        " AND SALDO > 0 " & _
                        " ORDER BY CODORDENPRODUCCION ASC " & _
                        " OPEN CURSOR_LOCO " & _
                        " FETCH NEXT FROM CURSOR_LOCO INTO @CODORDENPRODUCCION, @SALDO, @CODLINEA " & _
                        " WHILE @@FETCH_STATUS = 0 " & _
                        " BEGIN " & _
                        " IF @CANTIDAD > 0 " & _
                        " BEGIN " & _
                        " IF @CANTIDAD <= @SALDO " & _
                        " BEGIN " & _
                        " SET @CODAFECTADA = (SELECT ISNULL(MAX(CODORDENAFECTADA),0) + 1 FROM ORDENAFECTADA WITH (UPDLOCK, HOLDLOCK)) " & _
                        " INSERT INTO ORDENAFECTADA(CODORDENAFECTADA,CODINGRESOPROTER,CODPRODUCTO,CODORDENPRODUCCION,CODLINEA,CANTIDAD,FECGRA) " & _
                        " VALUES(@CODAFECTADA,@CODINGRESOPROTER,@CODPRODUCTO,@CODORDENPRODUCCION,@CODLINEA,@CANTIDAD,GETDATE()) " & _
                        " UPDATE ORDENPRODUCCIONDETALLE " & _
                        " SET SALDO = SALDO - @CANTIDAD " & _
                        " WHERE CODLINEA = @CODLINEA " & _
                        " AND CODORDENPRODUCCION = @CODORDENPRODUCCION " & _
                        " AND CODPRODUCTO = @CODPRODUCTO " & _
                        " SET @CANTIDAD = 0 " & _
                        " END " & _
                        " ELSE " & _
                        " BEGIN " & _
                        " SET @CODAFECTADA = (SELECT ISNULL(MAX(CODORDENAFECTADA),0) + 1 FROM ORDENAFECTADA WITH (UPDLOCK, HOLDLOCK)) " & _
                        " INSERT INTO ORDENAFECTADA(CODORDENAFECTADA,CODINGRESOPROTER,CODPRODUCTO,CODORDENPRODUCCION,CODLINEA,CANTIDAD,FECGRA) " & _
                        " VALUES(@CODAFECTADA,@CODINGRESOPROTER,@CODPRODUCTO,@CODORDENPRODUCCION,@CODLINEA,@SALDO,GETDATE()) " & _
                        " UPDATE ORDENPRODUCCIONDETALLE " & _
                        " SET SALDO = 0 " & _
                        " WHERE CODLINEA = @CODLINEA " & _
                        " AND CODORDENPRODUCCION = @CODORDENPRODUCCION " & _
                        " AND CODPRODUCTO = @CODPRODUCTO " & _
                        " SET @CANTIDAD = @CANTIDAD - @SALDO " & _
                        " END " & _
                        " END " & _
                        " FETCH NEXT FROM CURSOR_LOCO INTO @CODORDENPRODUCCION, @SALDO, @CODLINEA " & _
                        " END " & _
                        " CLOSE CURSOR_LOCO " & _
                        " DEALLOCATE CURSOR_LOCO "
                cmd.CommandTimeout = 150000
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()


            Next

            ' Committing only after every row succeeds makes the header, lines, stock and
            ' allocations persist together or not at all.
            myTrans.Commit()
            insertar = codigo
        Catch ex As Exception
            ' Any exception shows its text in a message box, undoes every statement run so far and
            ' makes the function return 0.
            MsgBox(ex.ToString)
            myTrans.Rollback("Insertar")
            insertar = 0
        Finally
            ' The connection goes back to ser.Cerrar on both the success and failure paths.
            ser.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Returns True after commit and False after rollback. The stock reversal uses detalles
    ''' (columns cantidad and CodProducto) and the two branch codes passed in, not the stored lines.
    ''' They must therefore match what insertar received for the stock to return to its prior
    ''' values.
    ''' </summary>
    Function Eliminar(ByVal codigo As Long, ByVal codsucursalsalida As Long, ByVal codsucursalentrada As Long, ByVal detalles As DataTable) As Boolean
        cnn = New SqlConnection
        cnn = ser.Abrir
        Dim cmd = cnn.CreateCommand
        ' The transaction is named "Eliminar", matching the Rollback below.
        Dim myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Eliminar")
        cmd.Connection = cnn
        cmd.Transaction = myTrans
        Try
            '1ro Debemos eliminar las relaciones que existieran porque sino tira error el SQL 
            sql = ""
            ' Adds each logged ORDENAFECTADA amount back to its order line's SALDO. In the
            ' insertar example, A returns to 10 and B to 3 + 5 = 8. This must run before the
            ' ORDENAFECTADA rows are deleted, since those rows are the only record of the amounts.
            sql = " DECLARE  @CODINGRESOPROTER NUMERIC(18),  @CODLINEA INT," & _
                      "  @CODORDENPRODUCCION NUMERIC(18),  @CODPRODUCTO NUMERIC(18),  @CANTIDAD NUMERIC(18,5)" & _
                      "  " & _
                      "SET @CODINGRESOPROTER = " & codigo & "  " & _
                      "DECLARE CURSOR_LOCO CURSOR FOR " & _
                      " SELECT CODORDENPRODUCCION, CODLINEA, CODPRODUCTO,CANTIDAD " & _
                      " FROM ORDENAFECTADA " & _
                      " WHERE CODINGRESOPROTER = @CODINGRESOPROTER " & _
                      " ORDER BY CODORDENPRODUCCION ASC " & _
                      " OPEN CURSOR_LOCO " & _
                      " FETCH NEXT FROM CURSOR_LOCO INTO @CODORDENPRODUCCION, @CODLINEA, @CODPRODUCTO, @CANTIDAD " & _
                      " WHILE @@FETCH_STATUS = 0 " & _
                      " BEGIN " & _
                      " UPDATE ORDENPRODUCCIONDETALLE " & _
                      " SET SALDO = SALDO + @CANTIDAD " & _
                      " WHERE CODLINEA = @CODLINEA " & _
                      " AND CODORDENPRODUCCION = @CODORDENPRODUCCION " & _
                      " AND CODPRODUCTO = @CODPRODUCTO " & _
                      " FETCH NEXT FROM CURSOR_LOCO INTO @CODORDENPRODUCCION, @CODLINEA, @CODPRODUCTO, @CANTIDAD " & _
                      " END " & _
                      " CLOSE CURSOR_LOCO " & _
                      " DEALLOCATE CURSOR_LOCO "
            cmd.CommandText = sql
            cmd.CommandTimeout = 150000
            cmd.ExecuteNonQuery()

            Dim i As Integer
            Dim cantjgf As String
            ' Reverses the stock move: the exit branch gets the quantity back and the entry branch
            ' loses it. These are plain UPDATEs, so a branch with no PRODUCTOSUCURSAL row is left
            ' unchanged and no row is created.
            For i = 0 To detalles.Rows.Count - 1
                ' The same comma-decimal to dot-decimal rewrite that insertar applies.
                cantjgf = CStr(detalles.Rows(i).Item("cantidad"))
                cantjgf = cantjgf.Replace(".", "")
                cantjgf = cantjgf.Replace(",", ".")

                FijarParametro(cmd, "@PCANTIDAD", ANumero(cantjgf))
                FijarParametro(cmd, "@PCODPRODUCTO", detalles.Rows(i).Item("CodProducto"))

                sql = ""
                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @PCANTIDAD" & _
                     " WHERE CODSUCURSAL = " & codsucursalsalida & _
                     " AND CODPRODUCTO = @PCODPRODUCTO"
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

                sql = ""
                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @PCANTIDAD" & _
                     " WHERE CODSUCURSAL = " & codsucursalentrada & _
                     " AND CODPRODUCTO = @PCODPRODUCTO"
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next

            '2do Ahora si esta libre la tabla de relaciones, se pueden eliminar IngresoPro, ahora el detalle
            sql = ""
            ' Links are removed first, then lines, then the header, all by CODINGRESOPROTER.
            sql = "DELETE FROM ORDENAFECTADA WHERE CODINGRESOPROTER = " & codigo & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            sql = ""
            sql = "DELETE FROM PRODUCCIONINGRESOPRODUCTODET WHERE CODINGRESOPROTER = " & codigo & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            sql = ""
            sql = "DELETE FROM PRODUCCIONINGRESOPRODUCTO WHERE CODINGRESOPROTER = " & codigo & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            myTrans.Commit()
            Eliminar = True
        Catch ex As Exception
            ' The message is shown, all balance, stock and delete changes are rolled back, and
            ' False is returned.
            MsgBox(ex.ToString)
            myTrans.Rollback("Eliminar")
            Eliminar = False
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function


    ''' <summary>
    ''' Returns a one-column table, CODIGO, with every header key of the company. There is no ORDER
    ''' BY, so row order is not fixed. There is no Catch, so a Fill error reaches the caller, though
    ''' Finally still hands the connection to ser.Cerrar.
    ''' </summary>
    Function DsRecorrerCodigo(ByVal codigo_empresa As Long) As DataTable
        'Descripcion: Esta funcion recupera todos los codigos creados en la empresa

        cnn = New SqlConnection
        cnn = ser.Abrir
        dtCodigo = New DataTable
        da = New SqlDataAdapter

        sql = ""
        sql = "SELECT CODINGRESOPROTER AS CODIGO " & _
                " FROM PRODUCCIONINGRESOPRODUCTO WHERE CODEMPRESA = " & codigo_empresa & " "

        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        Try
            da.Fill(dtCodigo)
        Finally
            ser.Cerrar(cnn)
        End Try

        Return dtCodigo
    End Function


    ''' <summary>
    ''' Returns at most one row for the header key, with descriptive fields from branch, supplier,
    ''' voucher type and currency. Because all four joins are INNER, a header missing any related
    ''' row yields an empty table. On error a message is shown and the table is returned as it
    ''' stands.
    ''' </summary>
    Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        'Descripcion: Esta funcion una Buscar exacto un registro

        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter
        dtDescripcion = New DataTable

        sql = ""
        ' Style 103 formats FECHACOMPROBANTE as dd/mm/yyyy. The supplier name is APELLIDO, a space
        ' and NOMBRE, trimmed.
        sql = "SELECT P.CODSUCURSAL AS CODSUCURSAL, P.CODPROVEEDOR AS CODPROVEEDOR, " & _
                        "P.CODCOMPROBANTE AS CODCOMPROBANTE, " & _
                        "P.CODMONEDA AS CODMONEDA, " & _
                        "RTRIM(P.NUMCOMPROBANTE) AS NUMCOMPROBANTE, CONVERT(VARCHAR(10),P.FECHACOMPROBANTE,103) AS FECHACOMPROBANTE, P.COTIZACION1 AS COTIZACION1, " & _
                            "P.COTIZACION2 AS COTIZACION2, " & _
                        "RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
                        "RTRIM(PRO.NUMPROVEEDOR) AS NUMPROVEEDOR, " & _
                            "RTRIM(RTRIM(PRO.APELLIDO) + ' ' + RTRIM(PRO.NOMBRE)) AS PROVEEDOR, " & _
                        "RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, " & _
                            "RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, " & _
                        "RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA" & _
                " FROM PRODUCCIONINGRESOPRODUCTO P " & _
                        "INNER JOIN SUCURSAL S ON P.CODSUCURSAL = S.CODSUCURSAL " & _
                        "INNER JOIN PROVEEDOR PRO ON P.CODPROVEEDOR = PRO.CODPROVEEDOR " & _
                        "INNER JOIN TIPOCOMPROBANTE TC ON P.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
                        "INNER JOIN MONEDA M ON P.CODMONEDA = M.CODMONEDA" & _
                " WHERE P.CODINGRESOPROTER = " & codigo & ""

        Try
            da = New SqlDataAdapter(sql, cnn)
            ds = New DataSet
            da.Fill(dtDescripcion)

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return dtDescripcion

    End Function

    ''' <summary>
    ''' Returns an open reader over the voucher's lines. The connection stays open until the caller
    ''' closes the reader, which also closes the connection. On error a message is shown and Nothing is
    ''' returned.
    ''' </summary>
    Public Function CargarDetalle(ByVal codigo As Long) As SqlDataReader
        'Descripcion: Cargar detalle
        ser = New ABD
        cnn = ser.Abrir
        sql = ""
        ' The INNER JOIN to PRODUCTOS drops any line whose product row does not exist.
        sql = "SELECT P.CODPRODUCTO AS CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " & _
                        "RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, " & _
                            "D.CANTIDAD AS CANTIDAD, D.COSTO AS COSTO" & _
                " FROM PRODUCCIONINGRESOPRODUCTODET D INNER JOIN " & _
                "PRODUCTOS P ON D.CODPRODUCTO = P.CODPRODUCTO" & _
                " WHERE D.CODINGRESOPROTER = " & codigo & " "
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Return dr
        Catch ex As Exception
            MsgBox(ex.ToString)
            ser.Cerrar(cnn)
        Finally
        End Try

    End Function

    ''' <summary>
    ''' Parses with the invariant culture and NumberStyles.Float, which accepts a sign, a dot
    ''' decimal, an exponent and surrounding spaces but no thousands separator. "1234.5" gives
    ''' 1234.5, while "1,234.5" throws FormatException, and inside insertar or Eliminar that leads
    ''' to rollback.
    ''' </summary>
    Private Shared Function ANumero(ByVal valor As String) As Decimal
        Return Decimal.Parse(valor, NumberStyles.Float, CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Keeps a single parameter per name on a reused command: a later row replaces the value rather
    ''' than adding a second parameter with the same name.
    ''' </summary>
    Private Shared Sub FijarParametro(ByVal comando As SqlCommand, ByVal nombre As String, ByVal valor As Object)
        If comando.Parameters.Contains(nombre) Then
            comando.Parameters(nombre).Value = valor
        Else
            comando.Parameters.AddWithValue(nombre, valor)
        End If
    End Sub

End Class
