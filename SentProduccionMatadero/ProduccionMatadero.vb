' Records, reverses and reads back production runs, in which source lots (purchases, transfers or
' indirect costs) are consumed and output products are stocked at the producing branch. Insertar
' and Eliminar each open the shared connection and start a named transaction on it. They send
' every statement through the single shared command, so the stock moves commit or roll back
' together. Insertar takes quantities as text with comma decimals and converts them before
' writing. Eliminar works with rows shaped like those DsRecorrerOrigenCosto and DsRecorrerDetalle
' return, where a missing purchase or transfer key is 0; the DsRecorrer functions refill and
' return DataTables held as fields.
Imports BD
Imports System.Data.SqlClient
Imports System.Globalization
Imports SentAuditoria

Public Class ProduccionMatadero
#Region "DECLARACION DE VARIABLES"
    ''' <summary>
    ''' Used only to look up the branch of the purchase or transfer that supplies a source row.
    ''' </summary>
    Dim funcion As New Funcion.Funcion()
    ''' <summary>
    ''' Writes the audit entry at the end of Insertar and Eliminar, receiving the shared command.
    ''' </summary>
    Dim auditoria As New Auditoria()
    Dim ser As New ABD
    ''' <summary>
    ''' Connection, command and transaction are shared by every method, so one instance serves one
    ''' call at a time; each method opens the connection through ser and closes it in Finally.
    ''' </summary>
    Dim sqlc As New SqlConnection
    Dim cmd As New SqlCommand
    Dim myTrans As SqlTransaction
    Dim sql As String
    ''' <summary>
    ''' Result tables of the DsRecorrer functions; each call clears their rows and refills them, so
    ''' callers get the same instance back every time, and a table returned earlier changes on the
    ''' next call.
    ''' </summary>
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dtProducto As New DataTable("PRODUCTO")
    Dim dtDetalle As New DataTable("DETALLE")
    Dim dtOrigenCosto As New DataTable("ORIGENCOSTO")
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    ''' <summary>
    ''' Loop counter used through For Me.i; in Insertar it also yields LINEANUMERO as i + 1, and in
    ''' Eliminar it suffixes parameter names.
    ''' </summary>
    Dim i As Integer
    ''' <summary>
    ''' Key of the header just inserted, read back from the first batch and written on every source
    ''' and output row.
    ''' </summary>
    Dim codProduccion As Long
    ''' <summary>
    ''' Holds either the key text or the marker NULL, which becomes DBNull in the parameters and
    ''' decides whether stock is touched.
    ''' </summary>
    Dim codCompra As String
    Dim codTransferencia As String
    ''' <summary>
    ''' Scratch numeric text, rewritten into invariant form before Decimal.Parse.
    ''' </summary>
    Dim cantidad As String
    Dim peso As String
    Dim costo As String
    Dim precio As String
#End Region
#Region "INSERTAR"
    ''' <summary>
    ''' Saves one production run in a single transaction and returns True on commit, or False after
    ''' any error. The dtOrigenCosto and dtDetalle parameters hide the fields of the same name, so
    ''' the loops read the caller's tables.
    ''' </summary>
    Public Function Insertar(codUsuario As Long, codEmpresa As Long, codSucursal As Long, codMoneda As Long, numProduccion As Long, fechaProduccion As String,
                             cotizacion1 As String, cotizacion2 As String, dtOrigenCosto As DataTable, dtDetalle As DataTable) As Boolean
        Dim codSucursalOC As Long
        ser.Abrir(sqlc)

        ' The transaction name is reused by Rollback in the Catch block; cmd must be tied to both
        ' the connection and the transaction before any statement runs.
        myTrans = sqlc.BeginTransaction(System.Data.IsolationLevel.ReadCommitted, "InsertarProduccionMatadero")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' One batch computes the next CODPRODUCCION and NUMPRODUCCION as the current maximum
            ' plus one (1 on an empty table), inserts the header and returns the new key as
            ' CODIGO; the caller's numProduccion is not written here and only feeds the audit
            ' entry.
            sql = " DECLARE @CODIGO AS NUMERIC(18), 
                           @NUMERO AS NUMERIC(18) 
                   SET @CODIGO = (SELECT ISNULL(MAX(CODPRODUCCION), 0) + 1 FROM PRODUCCIONMATADERO) 
                   SET @NUMERO = (SELECT ISNULL(MAX(NUMPRODUCCION), 0) + 1 FROM PRODUCCIONMATADERO) 
             INSERT INTO PRODUCCIONMATADERO(CODPRODUCCION, CODUSUARIO, CODEMPRESA, 
             CODSUCURSAL, CODMONEDA, NUMPRODUCCION, FECHAPRODUCCION, COTIZACION1, COTIZACION2, FECGRA) 
             VALUES(@CODIGO, " & codUsuario & ", " & codEmpresa & ", " & codSucursal & ", 
             " & codMoneda & ", @NUMERO, @FECHAPRODUCCION, @COTIZACION1, @COTIZACION2, 
             GETDATE()) 
             SELECT @CODIGO AS CODIGO "

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@FECHAPRODUCCION", fechaProduccion)
            cmd.Parameters.AddWithValue("@COTIZACION1", cotizacion1)
            cmd.Parameters.AddWithValue("@COTIZACION2", cotizacion2)
            ' The reader is closed before the next statement so the same connection can run the
            ' following commands.
            dr = cmd.ExecuteReader()
            If dr.HasRows Then
                dr.Read()
                codProduccion = dr.Item("CODIGO")
                dr.Close()
            End If
            cmd.Parameters.Clear()

            'INSERTAR ORIGEN COSTO
            For Me.i = 0 To dtOrigenCosto.Rows.Count - 1
                ' A CODCOMPRA of 0 means the row has no purchase and is stored as NULL; a row with
                ' both keys 0 is an indirect cost and changes no stock.
                If dtOrigenCosto.Rows(i).Item("CODCOMPRA") = "0" Then
                    codCompra = "NULL"
                Else
                    codCompra = dtOrigenCosto.Rows(i).Item("CODCOMPRA")
                End If
                If dtOrigenCosto.Rows(i).Item("CODTRANSFERENCIA") = "0" Then
                    codTransferencia = "NULL"
                Else
                    codTransferencia = dtOrigenCosto.Rows(i).Item("CODTRANSFERENCIA")
                End If
                cantidad = dtOrigenCosto.Rows(i).Item("CANTIDAD")
                ' Text is expected with dots as group separators and a comma as decimal mark:
                ' 1.234,50 drops the dot to 1234,50, then the comma becomes a dot, 1234.50, which
                ' Decimal.Parse reads invariantly. Any dot is dropped, so 12.5 becomes 125.
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                peso = dtOrigenCosto.Rows(i).Item("PESO")
                peso = peso.Replace(".", "")
                peso = peso.Replace(",", ".")
                costo = dtOrigenCosto.Rows(i).Item("COSTO")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")

                sql = ""
                sql = " INSERT INTO PRODUCCIONMATADEROINGRESO(CODPRODUCCION, LINEANUMERO, 
                 CODCOMPRA, CODTRANSFERENCIA, CODPRODUCTO, CANTIDAD, PESO, COSTO, FECGRA) 
                 VALUES(" & codProduccion & ", " & i + 1 & ", @CODCOMPRA, @CODTRANSFERENCIA, 
                @CODPRODUCTO, @CANTIDAD, @PESO, @COSTO, GETDATE()) 
                " & vbCrLf
                cmd.Parameters.Clear()
                ' The NULL marker becomes DBNull so the column is stored as SQL NULL.
                cmd.Parameters.AddWithValue("@CODCOMPRA", If(codCompra = "NULL", CObj(DBNull.Value), codCompra))
                cmd.Parameters.AddWithValue("@CODTRANSFERENCIA", If(codTransferencia = "NULL", CObj(DBNull.Value), codTransferencia))
                cmd.Parameters.AddWithValue("@CODPRODUCTO", dtOrigenCosto.Rows(i).Item("CODPRODUCTO"))
                cmd.Parameters.AddWithValue("@CANTIDAD", Decimal.Parse(cantidad, CultureInfo.InvariantCulture))
                cmd.Parameters.AddWithValue("@PESO", Decimal.Parse(peso, CultureInfo.InvariantCulture))
                cmd.Parameters.AddWithValue("@COSTO", Decimal.Parse(costo, CultureInfo.InvariantCulture))

                'ACTUALIZAR STOCK
                If codCompra <> "NULL" Or codTransferencia <> "NULL" Then
                    'OBTENER LA SUCURSAL DE LA COMPRA/TRANSFERENCIA
                    If codCompra <> "NULL" Then
                        ' The branch whose stock is reduced is the purchase's CODSUCURSAL or, for
                        ' a transfer, its SUCURSALDESTINO; if a row carried both keys, the
                        ' transfer lookup runs second and wins.
                        codSucursalOC = funcion.Validar_Tabla("CODSUCURSAL", "COMPRAS", "CODCOMPRA", codCompra, codEmpresa)
                    End If
                    If codTransferencia <> "NULL" Then
                        codSucursalOC = funcion.Validar_Tabla("SUCURSALDESTINO", "TRANFERENCIA", "CODTRANSFERENCIA", codTransferencia, codEmpresa)
                    End If

                    ' The stock decrease is appended to the same batch as the source insert,
                    ' sharing @CANTIDAD and @CODPRODUCTO, so both run in one ExecuteNonQuery.
                    ' Example: 10 units from a purchase at branch 2 subtract 10 from that
                    ' product's row for branch 2; if no such row exists, nothing is updated.
                    sql = sql & "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD WHERE CODSUCURSAL = " &
                        codSucursalOC & " AND CODPRODUCTO = @CODPRODUCTO " & vbCrLf
                End If
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next
            cmd.Parameters.Clear()

            'INSERTAR DETALLE

            For Me.i = 0 To dtDetalle.Rows.Count - 1
                ' Output rows with zero or negative quantity are skipped entirely: no output
                ' record and no stock or cost change.
                If CDec(dtDetalle.Rows(i).Item("CANTIDAD")) > 0 Then
                    cantidad = dtDetalle.Rows(i).Item("CANTIDAD")
                    cantidad = cantidad.Replace(".", "")
                    cantidad = cantidad.Replace(",", ".")
                    costo = dtDetalle.Rows(i).Item("COSTO")
                    costo = costo.Replace(".", "")
                    costo = costo.Replace(",", ".")
                    precio = dtDetalle.Rows(i).Item("PRECIO")
                    precio = precio.Replace(".", "")
                    precio = precio.Replace(",", ".")

                    sql = ""
                    ' For each output product the batch stores the output row and adds the
                    ' quantity to the producing branch's stock, creating the PRODUCTOSUCURSAL row
                    ' with zero initial stock when absent. It then updates product costs. In that
                    ' UPDATE every right-hand side reads pre-update values, so COSTOANTERIOR
                    ' receives the old ULTIMOCOSTO before it is replaced, and COSTOPP gets the
                    ' same new cost.
                    sql = " INSERT INTO PRODUCCIONMATADEROSALIDA(CODPRODUCCION, CODPRODUCTO, CANTIDAD, COSTO, PRECIO) 
                     VALUES(" & codProduccion & ", @CODPRODUCTO, @CANTIDAD, " & vbCrLf &
                        "@COSTO, @PRECIO) " &
                        "IF EXISTS(SELECT CODPRODUCTO FROM PRODUCTOSUCURSAL " &
                        "WHERE CODPRODUCTO = @CODPRODUCTO " &
                        "AND CODSUCURSAL = " & codSucursal & ") " & vbCrLf &
                        "BEGIN " &
                        "   UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD " &
                        "   WHERE CODPRODUCTO = @CODPRODUCTO " &
                        "   AND CODSUCURSAL = " & codSucursal & " " &
                        "END " & vbCrLf &
                        "ELSE " &
                        "BEGIN " &
                        "   INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, " &
                        "   STOCKINICIAL, ULTIMOINVENTARIO,FECGRA) " &
                        "   VALUES( @CODPRODUCTO" &
                        ", " & codSucursal & ", @CANTIDAD, 0, '01/01/1900', GETDATE()) " &
                        "END " & vbCrLf &
                        "UPDATE PRODUCTOS SET COSTOANTERIOR = ULTIMOCOSTO, ULTIMOCOSTO = @COSTO, COSTOPP = @COSTO " &
                        "WHERE CODPRODUCTO = @CODPRODUCTO" & vbCrLf
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@CODPRODUCTO", dtDetalle.Rows(i).Item("CODPRODUCTO"))
                    cmd.Parameters.AddWithValue("@CANTIDAD", Decimal.Parse(cantidad, CultureInfo.InvariantCulture))
                    cmd.Parameters.AddWithValue("@COSTO", Decimal.Parse(costo, CultureInfo.InvariantCulture))
                    cmd.Parameters.AddWithValue("@PRECIO", Decimal.Parse(precio, CultureInfo.InvariantCulture))
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                End If
            Next
            cmd.Parameters.Clear()
            ' The audit call receives the shared command, which still carries the open
            ' transaction, and runs before Commit.
            auditoria.InsertarTabla("Producción de Mataderos", CStr(numProduccion), fechaProduccion, 1, 0, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            Return True
        Catch ex As Exception
            ' The full exception text is shown to the user before rolling back; whatever happens
            ' in Rollback, the method returns False.
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("InsertarProduccionMatadero")
            Catch ex2 As Exception
                If (myTrans.Connection IsNot Nothing) Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' Runs on every path, after Commit or Rollback, closing the shared connection.
            ser.Cerrar(sqlc)
        End Try
    End Function

#End Region
#Region "ELIMINAR"
    ''' <summary>
    ''' Deletes a production run and reverses its stock moves in one transaction: output quantities
    ''' are taken back from codSucursal and source quantities are returned to their branches.
    ''' codSucursal must be the branch the run was recorded at; numCodigo and descripcion feed only
    ''' the audit entry.
    ''' </summary>
    Public Function Eliminar(codigo As Long, numCodigo As String, descripcion As String, CodUsuario As Long, codEmpresa As Long,
                             codSucursal As Long, dtDetalle As DataTable, dtOrigenCosto As DataTable) As Boolean
        Dim codSucursalOC As Long
        ser.Abrir(sqlc)

        myTrans = sqlc.BeginTransaction(System.Data.IsolationLevel.ReadCommitted, "EliminarProduccionMatadero")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            'ACTUALIZAR STOCK
            sql = ""
            ' Every detail row is reversed whatever its quantity, each as its own statement.
            For Me.i = 0 To dtDetalle.Rows.Count - 1
                cantidad = dtDetalle.Rows(i).Item("CANTIDAD")
                ' Same conversion as in Insertar: 2.500,75 becomes 2500.75.
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD WHERE CODSUCURSAL = " &
                        codSucursal & " AND CODPRODUCTO = @CODPRODUCTO " & vbCrLf
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CANTIDAD", Decimal.Parse(cantidad, CultureInfo.InvariantCulture))
                cmd.Parameters.AddWithValue("@CODPRODUCTO", dtDetalle.Rows(i).Item("CODPRODUCTO"))
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next
            cmd.Parameters.Clear()

            'ACTUALIZAR STOCK ORIGEN Y COSTO
            sql = ""
            For Me.i = 0 To dtOrigenCosto.Rows.Count - 1
                ' Assigning the cell to a String turns the numeric 0 that DsRecorrerOrigenCosto
                ' puts in the missing key into the text 0 tested below.
                codCompra = dtOrigenCosto.Rows(i).Item("CODCOMPRA")
                codTransferencia = dtOrigenCosto.Rows(i).Item("CODTRANSFERENCIA")
                cantidad = dtOrigenCosto.Rows(i).Item("CANTIDAD")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                If codCompra <> "0" Or codTransferencia <> "0" Then
                    If codCompra <> "0" Then
                        codSucursalOC = funcion.Validar_Tabla("CODSUCURSAL", "COMPRAS", "CODCOMPRA", codCompra, codEmpresa)
                    End If
                    If codTransferencia <> "0" Then
                        codSucursalOC = funcion.Validar_Tabla("SUCURSALDESTINO", "TRANFERENCIA", "CODTRANSFERENCIA", codTransferencia, codEmpresa)
                    End If

                    ' Statements accumulate in one batch, so each row's parameters carry the row
                    ' index (@CANTIDAD0, @CANTIDAD1, ...) to stay distinct; for the same reason
                    ' parameters are not cleared inside this loop. Indirect-cost rows add nothing.
                    sql = sql & "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD" & i & " WHERE CODSUCURSAL = " &
                    codSucursalOC & " AND CODPRODUCTO = @CODPRODUCTO" & i & " " & vbCrLf
                    cmd.Parameters.AddWithValue("@CANTIDAD" & i, Decimal.Parse(cantidad, CultureInfo.InvariantCulture))
                    cmd.Parameters.AddWithValue("@CODPRODUCTO" & i, dtOrigenCosto.Rows(i).Item("CODPRODUCTO"))

                End If
            Next
            ' If every source row was an indirect cost, the batch is empty and no command runs.
            If sql <> "" Then
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            End If
            cmd.Parameters.Clear()
            'BORRAR DETALLE
            sql = ""
            ' Output rows, then source rows, then the header are deleted, so no detail row is left
            ' pointing at a removed header.
            sql = "DELETE FROM PRODUCCIONMATADEROSALIDA WHERE CODPRODUCCION = " & codigo & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            'BORRAR COMPOPSICION
            sql = "DELETE FROM PRODUCCIONMATADEROINGRESO WHERE CODPRODUCCION = " & codigo & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            'BORRAR CABECERA
            sql = "DELETE FROM PRODUCCIONMATADERO WHERE CODPRODUCCION = " & codigo & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' The audit flags here are 0, 0, 1, against 1, 0, 0 in Insertar, and the entry again
            ' goes through the shared command.
            auditoria.InsertarTabla("Producción de Mataderos", numCodigo, descripcion, 0, 0, 1, CodUsuario, codEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            ' Unlike Insertar, the error is not shown; the method only rolls back and returns
            ' False.
            Try
                myTrans.Rollback("EliminarProduccionMatadero")
            Catch ex2 As Exception
                If (myTrans.Connection IsNot Nothing) Then
                    Return False
                End If

            End Try
            Return False

        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

#End Region
#Region "SELECT"
    ''' <summary>
    ''' Returns the CODPRODUCCION of every run of the company passed as codigo, which is compared
    ''' with CODEMPRESA. Any error is swallowed and the table is returned with whatever rows it
    ''' holds.
    ''' </summary>
    Public Function DsRecorrerCodigo(codigo As Long) As DataTable
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""

        sql = "SELECT CODPRODUCCION FROM PRODUCCIONMATADERO WHERE CODEMPRESA = " & codigo & ""

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function

    ''' <summary>
    ''' Returns one run's header joined with its branch and currency, with the date formatted by SQL
    ''' Server style 103 as day/month/year text. Errors are swallowed.
    ''' </summary>
    Public Function DsRecorrerDescripcion(codigo As Long) As DataTable
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""

        sql = " SELECT S.CODSUCURSAL AS CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, 
               M.CODMONEDA AS CODMONEDA, RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, 
               P.NUMPRODUCCION, CONVERT(VARCHAR(10), P.FECHAPRODUCCION, 103) AS FECHA, P.COTIZACION1, P.COTIZACION2 
               FROM PRODUCCIONMATADERO P INNER JOIN SUCURSAL S ON S.CODSUCURSAL = P.CODSUCURSAL 
               INNER JOIN MONEDA M ON M.CODMONEDA = P.CODMONEDA 
               WHERE CODPRODUCCION = " & codigo & ""

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function

    ''' <summary>
    ''' Lists the company's products in a family that have a priority-1 sale price above zero for
    ''' the given client type and currency, sorted by barcode. The inner join leaves out products
    ''' without such a price, and errors are shown in a message box.
    ''' </summary>
    Public Function DsRecorrerProductos(codFamilia As Long, codEmpresa As Long, codTipoCliente As Long, codMoneda As Long) As DataTable
        dtProducto.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""

        sql = "SELECT P.CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, PR.PRECIOVENTA AS PRECIO " &
                "FROM PRODUCTOS P INNER JOIN PRECIO PR ON PR.CODPRODUCTO = P.CODPRODUCTO " &
                "WHERE P.CODEMPRESA = " & codEmpresa & " AND P.CODFAMILIA = " & codFamilia & " " &
                "AND PR.CODTIPOCLIENTE = " & codTipoCliente & " AND PR.CODPRIORIDAD = 1 " &
                "AND PR.CODMONEDA = " & codMoneda & " AND PR.PRECIOVENTA > 0 " &
                "ORDER BY CODIGOBARRA"

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtProducto)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtProducto
    End Function
    ''' <summary>
    ''' Rebuilds a run's source rows from three queries joined by UNION ALL: rows linked to a
    ''' purchase, rows linked to a transfer, and rows with neither key, labelled as indirect cost.
    ''' The absent key comes back as 0, matching the convention Insertar and Eliminar test. The
    ''' final ORDER BY sorts the combined result by LINEANUMERO, restoring entry order, and the
    ''' inner joins drop rows whose document has no matching type.
    ''' </summary>
    Public Function DsRecorrerOrigenCosto(codigo As Long) As DataTable
        dtOrigenCosto.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""

        sql = " SELECT P.LINEANUMERO AS LINEANUMERO, P.CODCOMPRA AS CODCOMPRA, 0 AS CODTRANSFERENCIA, 
                 RTRIM(TC.NUMTIPOCOMPRO) AS COMPROBANTE, RTRIM(C.NUMCOMPRA) AS NUMERO, 
                 'Compra' AS TIPO, 
                 PR.CODPRODUCTO, RTRIM(PR.CODIGOBARRA) AS CODIGOBARRA, RTRIM(PR.DESPRODUCTO) AS DESCRIPCION, 
                 P.CANTIDAD AS CANTIDAD, P.PESO AS PESO, P.COSTO AS COSTO 
                 FROM PRODUCCIONMATADEROINGRESO P INNER JOIN COMPRAS C ON C.CODCOMPRA = P.CODCOMPRA 
                 INNER JOIN PRODUCTOS PR ON PR.CODPRODUCTO = P.CODPRODUCTO 
                 INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = C.CODCOMPROBANTE 
                 WHERE P.CODPRODUCCION = " & codigo & " UNION ALL 
                 SELECT P.LINEANUMERO AS LINEANUMERO, 0 AS CODCOMPRA, P.CODTRANSFERENCIA AS CODTRANSFERENCIA, 
                 RTRIM(TC.NUMTIPOCOMPRO) AS COMPROBANTE, RTRIM(TR.NUMTRANSFERENCIA) AS NUMERO, 
                 'Transferencia' AS TIPO, 
                 PR.CODPRODUCTO, RTRIM(PR.CODIGOBARRA) AS CODIGOBARRA, RTRIM(PR.DESPRODUCTO) AS DESCRIPCION, 
                 P.CANTIDAD AS CANTIDAD, P.PESO AS PESO, P.COSTO AS COSTO 
                 FROM PRODUCCIONMATADEROINGRESO P INNER JOIN TRANFERENCIA TR ON TR.CODTRANSFERENCIA = P.CODTRANSFERENCIA 
                 INNER JOIN PRODUCTOS PR ON PR.CODPRODUCTO = P.CODPRODUCTO 
                 INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = TR.CODCOMPROBANTE
                 WHERE P.CODPRODUCCION = " & codigo & " UNION ALL 
                 SELECT P.LINEANUMERO AS LINEANUMERO, 0 AS CODCOMPRA, 0 AS CODTRANSFERENCIA, 
                 '' AS COMPROBANTE, '' AS NUMERO, 
                 'Costo indirecto' AS TIPO, 
                 PR.CODPRODUCTO, RTRIM(PR.CODIGOBARRA) AS CODIGOBARRA, RTRIM(PR.DESPRODUCTO) AS DESCRIPCION, 
                 P.CANTIDAD AS CANTIDAD, P.PESO AS PESO, P.COSTO AS COSTO 
                 FROM PRODUCCIONMATADEROINGRESO P INNER JOIN PRODUCTOS PR ON PR.CODPRODUCTO = P.CODPRODUCTO 
                 WHERE CODCOMPRA IS NULL 
                 AND CODTRANSFERENCIA IS NULL 
                 AND P.CODPRODUCCION = " & codigo & " ORDER BY LINEANUMERO "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtOrigenCosto)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtOrigenCosto
    End Function

    ''' <summary>
    ''' Returns a run's output products sorted by barcode, with TOTAL computed as CANTIDAD times
    ''' COSTO; for example, 3 units at 150 give 450. Errors are swallowed.
    ''' </summary>
    Public Function DsRecorrerDetalle(codigo As Long) As DataTable
        dtDetalle.Rows.Clear()
        ser.Abrir(sqlc)
        sql = ""

        sql = " SELECT P.CODPRODUCTO, RTRIM(PR.CODIGOBARRA) AS CODIGOBARRA, RTRIM(PR.DESPRODUCTO) AS DESCRIPCION, 
              P.CANTIDAD, P.COSTO, P.PRECIO, (P.CANTIDAD * P.COSTO) AS TOTAL 
              FROM PRODUCCIONMATADEROSALIDA P INNER JOIN PRODUCTOS PR ON PR.CODPRODUCTO = P.CODPRODUCTO 
              WHERE P.CODPRODUCCION = " & codigo & "  ORDER BY CODIGOBARRA"

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDetalle
    End Function
#End Region

End Class
