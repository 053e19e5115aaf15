' Records, edits, deletes and reads stock transfers between two branches in a SQL Server database,
' moving each product's quantity out of the origin branch and into the destination branch.
' Insertar, Eliminar and Modificar each open the shared connection, start a named ReadCommitted
' transaction and run every statement through the single shared command. Each of them writes an
' audit movement through that same command before Commit, and on any exception rolls back and
' returns a failure value instead of throwing. The read methods fill class-level DataTables and
' hide errors, so the caller gets whatever rows were loaded.
Imports System.Data.SqlClient
''' <summary>
''' Every method uses the instance fields below, so an instance should serve one call at a time. The
''' tables it returns are the same objects on each call and are cleared by the next call that fills
''' them.
''' </summary>
Public Class Transferencias
    ReadOnly funcion As New Global.Funcion.Funcion
    ReadOnly auditoria As New Global.SentAuditoria.Auditoria
    ReadOnly ser As New Global.BD.ABD

    ''' <summary>
    ''' One connection for all methods: each method opens it with ser.Abrir and closes it with
    ''' ser.Cerrar in its Finally block.
    ''' </summary>
    Dim sqlc As New SqlConnection
    ''' <summary>
    ''' The shared command is rebound to sqlc on every call; the write methods also attach myTrans
    ''' so the auditing call sees the same transaction.
    ''' </summary>
    ReadOnly cmd As New SqlCommand
    ''' <summary>
    ''' Holds the transaction of the write call in progress; Commit and Rollback both go through
    ''' this field.
    ''' </summary>
    Dim myTrans As SqlTransaction
    Dim sql As String

    'Funciones Devolver Datos
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter

    ''' <summary>
    ''' Scratch strings for the per-line number rewrite; Insertar and Modificar overwrite them on
    ''' every row, so no value survives between rows. Insertar shadows ultimocosto with a local of
    ''' the same name.
    ''' </summary>
    Dim costo_promedio As String
    Dim cantidad As String
    Dim costo As String
    Dim poriva As String
    Dim ultimocosto As String

    ''' <summary>
    ''' dtCodigo is shared by DsRecorrerCodigo and DsRecorrerCodigo11, so a call to either one
    ''' clears rows the other has returned.
    ''' </summary>
    ReadOnly dtCodigo As New DataTable("CODIGO")
    ReadOnly dtDescripcion As New DataTable("DESCRIPCION")

    ''' <summary>
    ''' Replaces a parameter rather than adding a duplicate, so the detail loop in Insertar can
    ''' reuse the same names on every row while keeping the header parameters already on the
    ''' command.
    ''' </summary>
    Private Sub AsignarParametro(ByVal nombre As String, ByVal valor As Object)
        If cmd.Parameters.Contains(nombre) Then cmd.Parameters.RemoveAt(nombre)
        cmd.Parameters.AddWithValue(nombre, valor)
    End Sub

    ''' <summary>
    ''' Parses with the invariant culture, so the input must already use '.' as the decimal point.
    ''' For example, "1.234,56" becomes "1234.56" after the Replace calls and parses to 1234.56.
    ''' Text that cannot be parsed throws, and the calling method then rolls back.
    ''' </summary>
    Private Shared Function ANumero(ByVal valor As String) As Decimal
        Return Decimal.Parse(valor, Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Returns the new CODTRANSFERENCIA, or 0 when anything fails; callers must treat 0 as failure.
    ''' The header is written first because every detail row needs its code.
    ''' </summary>
    Public Function Insertar(ByVal SucursalOrigen As Long, ByVal SucursalDestino As Long, ByVal TipoComprobante As Long, ByVal NumeroComprobante As String, ByVal Fecha As String, ByVal CodMoneda As Long, ByVal Cotizacion1 As String, ByVal Cotizacion2 As String, _
                           ByVal CodEmpresa As Long, ByVal CodUsuario As Long, ByVal detalles As Data.DataTable, ByVal ip As String, ByVal importe As String, ByVal Observacion As String) As Long

        Dim codtrans As Long
        Dim codesperado As String

        ' The transaction name given here is the one passed to Rollback below.
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarTransferencias")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' The batch takes MAX(CODTRANSFERENCIA)+1 as the new code. It starts the visible
            ' number at DETPC.ULTIMO+1 for this company, branch, IP and voucher type, and steps it
            ' up until no transfer with that number, voucher type and branch exists. For example,
            ' if ULTIMO is 41 and number 42 is taken, 43 is used. The header is then inserted,
            ' DETPC.ULTIMO is set to the chosen number, and both values come back in one row.
            sql = "DECLARE @EXISTE INTEGER, @CONDICION INTEGER, @NUMEROCOMPROBANTE INTEGER, @NUMORDEN INTEGER, " & _
                "@CODIGO AS NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODTRANSFERENCIA), 0) + 1 FROM TRANFERENCIA) " & _
                "SET @CONDICION = 10 SET @NUMORDEN = (SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO " & _
                "FROM DETPC D WHERE D.CODEMPRESA = " & CodEmpresa & " " & _
                "AND D.CODSUCURSAL = " & SucursalOrigen & " AND D.IP = @pIp AND D.CODCOMPROBANTE = " & TipoComprobante & ") WHILE @CONDICION = 10 " & _
                "	BEGIN " & _
                "		SELECT @EXISTE=ISNULL(MAX(CODTRANSFERENCIA),0) FROM TRANFERENCIA" & _
                "        WHERE NUMTRANSFERENCIA = @NUMORDEN AND CODCOMPROBANTE = " & TipoComprobante & " AND CODSUCURSAL = " & SucursalOrigen & " " & _
                "		IF @EXISTE = 0 " & _
                "			BEGIN " & _
                "				SET @NUMEROCOMPROBANTE = @NUMORDEN " & _
                "				SET @CONDICION=20 " & _
                "			END " & _
                "		ELSE " & _
                "			BEGIN " & _
                "				SET @NUMORDEN=@NUMORDEN + 1 " & _
                "			END " & _
                "		END " & _
                "INSERT INTO TRANFERENCIA(CODTRANSFERENCIA, CODUSUARIO, " & _
                "CODEMPRESA, CODSUCURSAL, NUMTRANSFERENCIA, " & _
                "FECHATRANSFERENCIA, SUCURSALDESTINO, " & _
                "COTIZACION1, COTIZACION2, FECGRA, " & _
                "CODCOMPROBANTE, CODMONEDA, OBSERVACION) VALUES (@CODIGO," & CodUsuario & ", " & CodEmpresa & ", " & SucursalOrigen & ", " & _
                "@NUMEROCOMPROBANTE, @pFecha, " & SucursalDestino & ", " & _
                "@pCotizacion1, @pCotizacion2,GETDATE(), " & _
                "" & TipoComprobante & ", " & CodMoneda & ", @pObservacion) " & _
                "UPDATE DETPC SET ULTIMO =  @NUMEROCOMPROBANTE WHERE IP = @pIp " & _
                "AND CODEMPRESA = " & CodEmpresa & " AND CODSUCURSAL = " & SucursalOrigen & " " & _
                "AND CODCOMPROBANTE = " & TipoComprobante & " " & _
                "SELECT @CODIGO AS CODTRANSFERENCIAS, @NUMEROCOMPROBANTE AS NUMERO "
            ' These parameters are not cleared until after the detail loop: the detail batch
            ' relies on @pFecha still being present.
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@pIp", If(ip, ""))
            cmd.Parameters.AddWithValue("@pFecha", If(Fecha, ""))
            cmd.Parameters.AddWithValue("@pCotizacion1", If(Cotizacion1, ""))
            cmd.Parameters.AddWithValue("@pCotizacion2", If(Cotizacion2, ""))
            cmd.Parameters.AddWithValue("@pObservacion", If(Observacion, ""))
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            ' The batch ends with a single SELECT, so this loop sets both values once.
            Do While dr.Read
                codtrans = dr("CODTRANSFERENCIAS")
                codesperado = dr("NUMERO")
            Loop
            dr.Close()

            Dim i As Integer

            ' One detail row and one stock move per table row; the index i is stored as
            ' LINEANUMERO, which DsRecorrerDetalle orders by.
            For i = 0 To detalles.Rows.Count - 1

                ' Amounts come in with '.' as thousands separator and ',' as decimal point.
                ' Stripping the dots and turning commas into dots gives the invariant form ANumero
                ' expects: "12,5" becomes "12.5".
                cantidad = detalles.Rows(i).Item("Cantidad")

                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                costo = detalles.Rows(i).Item("CostoUltimo")

                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")

                costo_promedio = detalles.Rows(i).Item("CostoPromedio")

                costo_promedio = costo_promedio.Replace(".", "")
                costo_promedio = costo_promedio.Replace(",", ".")

                Dim ultimocosto As String

                ' This value is read from the Cantidad column. As @pUltimoCosto, it becomes
                ' @CANTIDAD, the amount the batch subtracts from the origin branch and adds to the
                ' destination branch.
                ultimocosto = detalles.Rows(i).Item("Cantidad")
                ultimocosto = ultimocosto.Replace(".", "")
                ultimocosto = ultimocosto.Replace(",", ".")

                ' The row's values replace the previous row's parameters under the same names.
                AsignarParametro("@pCodProducto", detalles.Rows(i).Item("Codproducto"))
                AsignarParametro("@pCantidad", ANumero(cantidad))
                AsignarParametro("@pCostoPromedio", ANumero(costo_promedio))
                AsignarParametro("@pCosto", ANumero(costo))
                AsignarParametro("@pUltimoCosto", ANumero(ultimocosto))

                ' The detail row is inserted with @pCosto as COSTOULTIMO. Each branch then gets an
                ' upsert: if a PRODUCTOSUCURSAL row exists, its CANTIDAD is adjusted; otherwise
                ' one is created with that quantity. For example, moving 5 units from a branch
                ' holding 20 to a branch with no row leaves 15 at the origin and creates a
                ' destination row with 5. An origin without a row gets a new row holding -5.
                sql = "DECLARE @CODPRODUCTO NUMERIC(18) " & _
                      "DECLARE @CODSUCURSAL NUMERIC(18) " & _
                      "DECLARE @FECHA VARCHAR(10) " & _
                      "DECLARE @CANTIDAD NUMERIC(18,5) " & _
                      "INSERT INTO TRANSFERENCIASDETALLE(CODTRANSFERENCIA,CODPRODUCTO,CANTIDADTRANFERENCIA,COSTOPROMEDIO,COSTOULTIMO, LINEANUMERO) VALUES (" & codtrans & ",@pCodProducto, @pCantidad, @pCostoPromedio, @pCosto, " & i & ") " & _
                      "SET @CODPRODUCTO = @pCodProducto " & _
                      "SET @CODSUCURSAL = " & SucursalOrigen & " " & _
                      "SET @FECHA = @pFecha " & _
                      "SET @CANTIDAD  = @pUltimoCosto " & _
                      "IF EXISTS(SELECT CODPRODUCTO " & _
                      "         FROM PRODUCTOSUCURSAL " & _
                      "         WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL) " & _
                      "BEGIN " & _
                      "	        UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD " & _
                      "	        WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL " & _
                      "END " & _
                      "ELSE " & _
                      "BEGIN " & _
                      "	        INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL, " & _
                      "           ULTIMOINVENTARIO,UBICACION,FECGRA,COSTOPPALCIERRE,CANTIDADLIMITE) " & _
                      "	        VALUES(@CODPRODUCTO,@CODSUCURSAL,- @CANTIDAD,0,@FECHA,NULL,GETDATE(),0,NULL)  " & _
                      "END " & _
                      "SET @CODPRODUCTO = @pCodProducto " & _
                      "SET @CODSUCURSAL = " & SucursalDestino & " " & _
                      "SET @FECHA = @pFecha " & _
                      "SET @CANTIDAD  = @pUltimoCosto " & _
                      "IF EXISTS(SELECT CODPRODUCTO " & _
                      "FROM PRODUCTOSUCURSAL " & _
                      "WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL) " & _
                      "BEGIN " & _
                      "	        UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD " & _
                      "	        WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL " & _
                      "END " & _
                      "ELSE " & _
                      "BEGIN " & _
                      "	        INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL, " & _
                      "           ULTIMOINVENTARIO,UBICACION,FECGRA,COSTOPPALCIERRE,CANTIDADLIMITE) " & _
                      "	        VALUES(@CODPRODUCTO,@CODSUCURSAL,@CANTIDAD,0,@FECHA,NULL,GETDATE(),0,NULL)  " & _
                      "END "

                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next

            ' Cleared before auditing so the audit call starts from a command with no parameters.
            cmd.Parameters.Clear()

            ' The audit call gets the shared command while its transaction is still open, so it
            ' runs before Commit. The three flags after the row count are 1,0,0 here, 0,0,1 in
            ' Eliminar and 0,1,0 in Modificar.
            auditoria.InsertarMovimiento("Transferencia", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucursalOrigen, CodEmpresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TipoComprobante, CodEmpresa) & "  ", codesperado, funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", CodMoneda, CodEmpresa), Cotizacion1, Cotizacion2, Fecha, Now.ToShortDateString, "SUCURSAL DESTINO " & funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucursalDestino, CodEmpresa), importe, detalles.Rows.Count, 1, 0, 0, CodUsuario, CodEmpresa, cmd)


            ' Commit happens only after the header, every detail row, every stock change and the
            ' audit call have succeeded.
            myTrans.Commit()

            Return codtrans
        Catch ex As Exception

            ' Only this method and Modificar show the error to the user; Eliminar fails silently.
            MsgBox("Error" & vbNewLine & ex.Message)

            Try
                ' If the rollback itself throws a SqlException, the method still returns 0. Other
                ' exception types raised here propagate to the caller.
                myTrans.Rollback("InsertarTransferencias")
            Catch ex2 As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return 0
                End If
            End Try

            Return 0
        Finally
            ' Runs on both paths, including after the Return in the Try block.
            ser.Cerrar(sqlc)
        End Try

    End Function

    ''' <summary>
    ''' Returns True on success and False on any failure. Stock is reversed from the caller's
    ''' detalles table and branch codes, not from the stored detail rows, so those inputs must match
    ''' what was saved.
    ''' </summary>
    Public Function Eliminar(ByVal codtransferencias As Long, ByVal detalles As DataTable, ByVal sucursalorigen As Long, ByVal sucursaldestino As Long, ByVal codusuario As Long, ByVal codempresa As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal tipocomprobante As Long, ByVal codmoneda As Long, ByVal fecha As String, ByVal numero As String, ByVal importe As String) As Boolean
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarTransferencias")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            Dim j As Integer
            Dim cantidad As String

            cmd.Parameters.Clear()

            ' Undoes each line's move: the quantity goes back to the origin branch and is taken
            ' from the destination branch.
            For j = 0 To detalles.Rows.Count - 1

                cantidad = detalles.Rows(j).Item("cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                AsignarParametro("@pCantidad", ANumero(cantidad))
                AsignarParametro("@pCodProducto", detalles.Rows(j).Item("CodProducto"))

                sql = ""
                ' These UPDATEs only change existing PRODUCTOSUCURSAL rows; a product with no row
                ' for a branch is left as it is.
                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @pCantidad WHERE CODSUCURSAL = " & sucursalorigen & " " & _
                      "AND CODPRODUCTO = @pCodProducto"
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

                sql = ""
                sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @pCantidad WHERE CODSUCURSAL = " & sucursaldestino & " " & _
                      "AND CODPRODUCTO = @pCodProducto"
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()

            Next

            cmd.Parameters.Clear()

            sql = ""
            ' Detail rows are deleted before the header row they belong to.
            sql = "DELETE FROM TRANSFERENCIASDETALLE WHERE CODTRANSFERENCIA = " & codtransferencias & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            sql = ""

            sql = "DELETE FROM TRANFERENCIA WHERE CODTRANSFERENCIA = " & codtransferencias & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            auditoria.InsertarMovimiento("Transferencia", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", sucursalorigen, codempresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", tipocomprobante, codempresa) & "  ", numero, funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codmoneda, codempresa), cotizacion1, cotizacion2, fecha, Now.ToShortDateString, "SUCURSAL DESTINO " & funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", sucursaldestino, codempresa), importe, detalles.Rows.Count, 0, 0, 1, codusuario, codempresa, cmd)

            myTrans.Commit()

            Return True

        Catch ex As Exception
            Try
                ' No message is shown here; the caller only sees False.
                myTrans.Rollback("EliminarTransferencias")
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
    ''' <summary>
    ''' Returns True on success and False on any failure. The whole edit is built as one SQL batch:
    ''' old stock moves are undone, old detail rows deleted, the header rewritten, then new detail
    ''' rows inserted and new stock moves applied.
    ''' </summary>
    Public Function Modificar(ByVal cod_transferencia As Long, ByVal codigo_moneda As Long, ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, _
                              ByVal sucursalorigen As Integer, ByVal sucursaldestino As Integer, ByVal codigo_comprobante As Integer, ByVal numero_transferencia As String, _
                              ByVal fecha_transferencia As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal totalcosto As String, _
                              ByVal detalles As Data.DataTable, ByVal Observacion As String) As Boolean

        Dim cantidades As String
        Dim dtanterior As New DataTable("detanterior")
        Dim costeo As Integer
        Dim j As Integer

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarTransferencias")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            sql = ""
            ' Loads the stored lines together with the origin and destination branches saved on
            ' the header. Old moves are therefore undone against the old branches even when the
            ' edit changes them.
            sql = "SELECT AD.CODTRANSFERENCIA AS CODTRANSFERENCIA, AD.CODPRODUCTO AS CODPRODUCTO, AD.CANTIDADTRANFERENCIA AS CANTIDAD, " & _
                  "A.CODSUCURSAL AS SUCURSALORIGEN, A.SUCURSALDESTINO AS SUCURSALDESTINO FROM TRANSFERENCIASDETALLE AD, TRANFERENCIA A " & _
                  "WHERE AD.CODTRANSFERENCIA = " & cod_transferencia & " AND AD.CODTRANSFERENCIA = A.CODTRANSFERENCIA"
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtanterior)
            cmd.Parameters.Clear()

            sql = ""

            ' Each stored quantity is rewritten to '.' decimal form and placed in the batch as
            ' literal SQL. Adding it back to the origin and taking it from the destination cancels
            ' the original move.
            For j = 0 To dtanterior.Rows.Count - 1
                cantidades = dtanterior.Rows(j).Item("CANTIDAD")
                cantidades = cantidades.Replace(".", "")
                cantidades = cantidades.Replace(",", ".")

                sql = sql & " UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & cantidades & " WHERE CODSUCURSAL = " & dtanterior.Rows(j).Item("SUCURSALORIGEN") & " " & _
                      "AND CODPRODUCTO = " & dtanterior.Rows(j).Item("CODPRODUCTO") & " " & vbNewLine

                sql = sql & " UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & cantidades & " WHERE CODSUCURSAL = " & dtanterior.Rows(j).Item("SUCURSALDESTINO") & " " & _
                     "AND CODPRODUCTO = " & dtanterior.Rows(j).Item("CODPRODUCTO") & " " & vbNewLine

            Next

            ' Old detail rows are removed before the new ones are inserted, so line numbers
            ' restart at 0.
            sql = sql & " DELETE FROM TRANSFERENCIASDETALLE WHERE CODTRANSFERENCIA = " & cod_transferencia & " " & vbNewLine


            ' The header keeps its CODTRANSFERENCIA; the number, date, exchange rates and note
            ' come from parameters added after the loop.
            sql = sql & " UPDATE TRANFERENCIA SET CODMONEDA = " & codigo_moneda & ", CODUSUARIO = " & codigo_usuario & ", CODSUCURSAL = " & sucursalorigen & ", " & _
                        "SUCURSALDESTINO = " & sucursaldestino & ", CODCOMPROBANTE = " & codigo_comprobante & ", NUMTRANSFERENCIA = @pNumero, FECHATRANSFERENCIA = @pFecha, " & _
                        "COTIZACION1 = @pCotizacion1, COTIZACION2 = @pCotizacion2, " & _
                        "OBSERVACION = @pObservacion, FECGRA = GETDATE() " & _
                        "WHERE CODTRANSFERENCIA = " & cod_transferencia & " " & vbNewLine

            ' Each new line gets its own parameter names because all lines run in one command.
            For j = 0 To detalles.Rows.Count - 1

                cantidad = detalles.Rows(j).Item("Cantidad")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")

                costo = detalles.Rows(j).Item("CostoUltimo")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")

                costo_promedio = detalles.Rows(j).Item("CostoPromedio")
                costo_promedio = costo_promedio.Replace(".", "")
                costo_promedio = costo_promedio.Replace(",", ".")

                ' The row index is appended to each name, for example @pCantidad0 and @pCantidad1,
                ' so lines do not overwrite each other within the single batch.
                cmd.Parameters.AddWithValue("@pCodProducto" & j, detalles.Rows(j).Item("Codproducto"))
                cmd.Parameters.AddWithValue("@pCantidad" & j, ANumero(cantidad))
                cmd.Parameters.AddWithValue("@pCostoPromedio" & j, ANumero(costo_promedio))
                cmd.Parameters.AddWithValue("@pCosto" & j, ANumero(costo))

                sql = sql & " INSERT INTO TRANSFERENCIASDETALLE(CODTRANSFERENCIA,CODPRODUCTO,CANTIDADTRANFERENCIA,COSTOPROMEDIO,COSTOULTIMO,LINEANUMERO) VALUES (" & cod_transferencia & ",@pCodProducto" & j _
                       & ", @pCantidad" & j & ", @pCostoPromedio" & j & ", @pCosto" & j & "," & j & ")" & " " & vbNewLine

                costeo = 0
                ' Validar_Tabla decides whether the batch inserts or updates, while the batch is
                ' being built and before any of its statements run. The check therefore sees stock
                ' rows as they were before this edit.
                costeo = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOSUCURSAL", "CODSUCURSAL", sucursalorigen & "' AND CODPRODUCTO = " & detalles.Rows(j).Item("CodProducto") & " ---", codigo_empresa)
                cantidades = detalles.Rows(j).Item("Cantidad")

                cantidades = cantidades.Replace(".", "")
                cantidades = cantidades.Replace(",", ".")

                ' A zero result means no stock row for the origin branch: one is created with the
                ' negative quantity. Otherwise the quantity is subtracted.
                If costeo = 0 Then

                    sql = sql & " INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) " & _
                    "VALUES (@pCodProducto" & j & ", " & sucursalorigen & ",-@pCantidad" & j & ", 0,  " _
                    & "@pFecha,GETDATE())" & " " & vbNewLine

                Else

                    sql = sql & " UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @pCantidad" & j & " WHERE CODSUCURSAL = " & sucursalorigen & " AND " & _
                                "CODPRODUCTO = @pCodProducto" & j & " " & vbNewLine

                End If


                costeo = 0

                ' The same decision for the destination branch, where a new row starts with the
                ' positive quantity.
                costeo = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOSUCURSAL", "CODSUCURSAL", sucursaldestino & "' AND CODPRODUCTO = " & detalles.Rows(j).Item("CodProducto") & " ---", codigo_empresa)

                If costeo = 0 Then
                    sql = sql & " INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) " & _
                         "VALUES (@pCodProducto" & j & ", " & sucursaldestino & ",@pCantidad" & j & " , 0, " _
                         & "@pFecha, GETDATE())" & " " & vbNewLine
                Else

                    sql = sql & " UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @pCantidad" & j & " WHERE CODSUCURSAL = " & sucursaldestino & " AND " & _
                                "CODPRODUCTO = @pCodProducto" & j & " " & vbNewLine

                End If

            Next

            ' Added once after the loop; @pFecha serves both the header update and any new
            ' PRODUCTOSUCURSAL rows.
            cmd.Parameters.AddWithValue("@pNumero", If(numero_transferencia, ""))
            cmd.Parameters.AddWithValue("@pFecha", If(fecha_transferencia, ""))
            cmd.Parameters.AddWithValue("@pCotizacion1", If(cotizacion1, ""))
            cmd.Parameters.AddWithValue("@pCotizacion2", If(cotizacion2, ""))
            cmd.Parameters.AddWithValue("@pObservacion", If(Observacion, ""))
            ' A single ExecuteNonQuery runs the revert, delete, header update and all new lines; a
            ' failure in any statement rolls back all of them.
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            auditoria.InsertarMovimiento("Transferencia", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", sucursalorigen, codigo_empresa), funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codigo_comprobante, codigo_empresa) & "  ", numero_transferencia, funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codigo_moneda, codigo_empresa), cotizacion1, cotizacion2, fecha_transferencia, Now.ToShortDateString, "SUCURSAL DESTINO " & funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", sucursaldestino, codigo_empresa), totalcosto, detalles.Rows.Count, 0, 1, 0, codigo_usuario, codigo_empresa, cmd)

            myTrans.Commit()

            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("ModificarTransferencias")
            Catch ex2 As SqlException

                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try

            ' The message is shown after the rollback attempt; if the rollback raises a
            ' SqlException, the method returns without showing it.
            MsgBox("Error" & vbNewLine & ex.Message)
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Lists every transfer code for a company. Errors are swallowed, so an empty table can mean no
    ''' data or a failed query.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo_empresa As Long) As DataTable
        dtCodigo.Rows.Clear()

        ser.Abrir(sqlc)

        sql = ""

        sql = "SELECT CODTRANSFERENCIA FROM TRANFERENCIA WHERE CODEMPRESA = " & codigo_empresa & "  "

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
    ''' As DsRecorrerCodigo, filtered to one voucher type; the parameter is cleared afterwards so
    ''' later calls do not inherit it.
    ''' </summary>
    Public Function DsRecorrerCodigo11(ByVal codigo_empresa As Long, ByVal TipoComprobante As String) As DataTable
        dtCodigo.Rows.Clear()

        ser.Abrir(sqlc)

        sql = ""

        sql = "SELECT CODTRANSFERENCIA FROM TRANFERENCIA WHERE CODEMPRESA = " & codigo_empresa & "  and CODCOMPROBANTE = @pTipoComprobante "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@pTipoComprobante", If(TipoComprobante, ""))
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
            cmd.Parameters.Clear()
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function

    ''' <summary>
    ''' Loads one transfer header joined with its currency, both branches, voucher type and user.
    ''' The date is returned as dd/mm/yyyy text (style 103). The inner joins drop the header if any
    ''' related row is missing.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo As Long) As DataTable
        dtDescripcion.Rows.Clear()

        ser.Abrir(sqlc)

        sql = ""

        sql = "SELECT T.CODTRANSFERENCIA, T.CODMONEDA, T.CODCOMPROBANTE, T.CODSUCURSAL, T.SUCURSALDESTINO, CONVERT(VARCHAR(10), T.FECHATRANSFERENCIA, 103) AS FECHATRANSFERENCIA, " & _
        "T.COTIZACION1, T.COTIZACION2, T.NUMTRANSFERENCIA, RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
        "RTRIM(SU.NUMSUCURSAL) AS NUMSUCURSALDES, RTRIM(SU.DESSUCURSAL) AS DESSUCURSALDES, RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, " & _
        "ISNULL(T.ASR,0) AS ASR, RTRIM(U.DESUSUARIO) AS USUARIO, ISNULL(RTRIM(T.OBSERVACION),'') AS OBSERVACION FROM TRANFERENCIA T INNER JOIN MONEDA M ON T.CODMONEDA = M.CODMONEDA " & _
        "INNER JOIN SUCURSAL S ON T.CODSUCURSAL = S.CODSUCURSAL INNER JOIN SUCURSAL SU ON T.SUCURSALDESTINO = SU.CODSUCURSAL INNER JOIN TIPOCOMPROBANTE TC ON T.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
        "INNER JOIN USUARIO U ON T.CODUSUARIO = U.CODUSUARIO WHERE T.CODTRANSFERENCIA = " & codigo & " "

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
    ''' Fills dtDetalle, the same table DsRecorrerDetalleDescarga fills, so a call to either one
    ''' clears rows the other returned.
    ''' </summary>
    Public Function DsRecorrerDetalle(ByVal codigo As Long) As DataTable
        dtDetalle.Rows.Clear()

        ser.Abrir(sqlc)
        cmd.Connection = sqlc

        sql = ""

        ' TOTAL is last cost times quantity for each line. Ordering by LINEANUMERO returns lines
        ' in the order they were saved.
        sql = "SELECT TD.CODTRANSFERENCIA AS CODTRANSFERENCIA, TD.CODPRODUCTO AS CODPRODUCTO, " & _
            "TD.CANTIDADTRANFERENCIA AS CANTIDAD, " & _
            "ISNULL(TD.COSTOPROMEDIO,0) AS COSTOPROMEDIO, TD.COSTOULTIMO AS COSTOULTIMO," & _
            "RTRIM(P.CODIGOBARRA) AS CODIGO," & _
            " TD.COSTOULTIMO * TD.CANTIDADTRANFERENCIA AS TOTAL, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESCRIPCION, " & _
            "P.CODMONEDA AS CODMONEDA, P.CODIVA AS CODIVA " & _
            "FROM TRANSFERENCIASDETALLE TD " & _
            "INNER JOIN PRODUCTOS P ON TD.CODPRODUCTO = P.CODPRODUCTO " & _
            "WHERE TD.CODTRANSFERENCIA = " & codigo & " " & _
            "ORDER BY TD.LINEANUMERO "

        Try
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDetalle
    End Function
    ReadOnly dtProducto As New DataTable("PRODUCTO")
    ''' <summary>
    ''' Returns description, currency and cost fields for one product, with COSTOPP defaulting to 0;
    ''' the table is empty when the product is not found or the query fails.
    ''' </summary>
    Public Function ProductoDatos(ByVal codigoProducto As Long) As DataTable

        ser.Abrir(sqlc)
        dtProducto.Rows.Clear()
        sql = ""
        sql = "SELECT RTRIM(DESPRODUCTO) AS DESPRODUCTO, CODMONEDA, COSTOANTERIOR, ULTIMOCOSTO, " & _
            "ISNULL(COSTOPP, 0) AS COSTOPP FROM PRODUCTOS WHERE CODPRODUCTO = " & codigoProducto & " "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtProducto)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtProducto
    End Function

    ''' <summary>
    ''' Returns the branch's current stock for one product, or 0 when there is no row or the query
    ''' fails.
    ''' </summary>
    Public Function ProductoSucursal(ByVal codigoProducto As Long, ByVal codigoSucursal As Long) As Decimal
        ser.Abrir(sqlc)
        sql = ""

        sql = "SELECT PS.CANTIDAD FROM PRODUCTOSUCURSAL PS WHERE PS.CODPRODUCTO = " & codigoProducto & " AND PS.CODSUCURSAL = " & codigoSucursal & " "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            dr = cmd.ExecuteReader

            ' Only the first row is read; the reader is closed in Finally.
            If dr.HasRows = True Then
                dr.Read()
                Return dr("CANTIDAD")
            Else
                Return 0
            End If
        Catch ex As Exception
            Return 0
        Finally
            dr.Close()
            ser.Cerrar(sqlc)
        End Try
    End Function

    ReadOnly dtDetalle As New DataTable("DETALLE")
    ''' <summary>
    ''' Returns, per barcode, a sales row and a transfer row. condicionesventa and
    ''' condicionestransferencia are appended as raw SQL after the existing WHERE conditions, so
    ''' each must be empty or start with a joining keyword such as AND.
    ''' </summary>
    Public Function DsRecorrerDetalleDescarga(ByVal empcodigo As Long, ByVal fecha As Date, ByVal condicionesventa As String, ByVal condicionestransferencia As String) As DataTable
        dtDetalle.Rows.Clear()
        ser.Abrir(sqlc)
        cmd.Connection = sqlc

        sql = ""

        ' COSITAS is 2 for sales and 1 for transfers, and the final ORDER BY puts each barcode's
        ' transfer row before its sales row. Under UNION ALL the column names come from the first
        ' branch, so the transferred total appears as cantidadtransferida.
        sql = " select 2 AS COSITAS, max(convert(varchar(10),v.FECHAVENTA,103)) as fechaventa, " & vbNewLine & _
              " max(P.CODPRODUCTO) AS CODPRODUCTO, max(p.CODIGOBARRA) as codigobarra, max(p.desproducto) as desproducto,  " & vbNewLine & _
              " sum(vd.CANTIDADVENTA) as cantidadvendida, 0 AS cantidadtransferida, 0 AS COSTOULTIMO " & vbNewLine & _
              " from VENTAS v " & vbNewLine & _
              " inner join ventasdetalle vd on v.CODVENTA = vd.codventa " & vbNewLine & _
              " inner join PRODUCTOS p on vd.CODPRODUCTO = p.CODPRODUCTO " & vbNewLine & _
              " INNER JOIN SUCURSAL SO ON V.CODSUCURSAL = SO.CODSUCURSAL " & vbNewLine & _
              " where V.ESTADO = 0 AND V.CODEMPRESA = " & empcodigo & " " & condicionesventa & vbNewLine & _
              " group by CODIGOBARRA " & vbNewLine & _
              vbNewLine & _
              " UNION ALL " & vbNewLine & _
              " select 1 AS COSITAS, max(CONVERT(varchar(10),T.FECHATRANSFERENCIA,103)) AS fechaventa, " & vbNewLine & _
              " max(TD.CODPRODUCTO) AS CODPRODUCTO,max(p.CODIGOBARRA) as codigobarra, max(p.desproducto) as desproducto, " & vbNewLine & _
              " 0 as cantidadvendida, sum(td.cantidadtranferencia) as cantidadtranferida, MAX(TD.COSTOULTIMO) AS COSTOULTIMO  " & vbNewLine & _
              " from TRANFERENCIA T " & vbNewLine & _
              " INNER JOIN TRANSFERENCIASDETALLE TD ON T.CODTRANSFERENCIA = TD.CODTRANSFERENCIA " & vbNewLine & _
              " INNER JOIN PRODUCTOS P ON TD.CODPRODUCTO = P.CODPRODUCTO " & vbNewLine & _
              " INNER JOIN SUCURSAL SD ON SD.CODSUCURSAL = T.SUCURSALDESTINO " & vbNewLine & _
              " where T.CODEMPRESA = " & empcodigo & " " & condicionestransferencia & vbNewLine & _
              " group by CODIGOBARRA " & vbNewLine & _
              " order by codigobarra, COSITAS "

        Try
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDetalle
    End Function

End Class
