' Reads and writes inventory count vouchers in SQL Server: a header in INVENTARIO, its counted
' lines in INVENTARIODETALLE and their packaging rows in INVENTARIOENVASE. It also closes open
' counts by writing INVENTARIODIFERENCIA rows and moving branch stock in PRODUCTOSUCURSAL. Every
' method works on the same instance fields (connection, command, transaction, reader, SQL text),
' opening the connection through ser.Abrir at the start and calling ser.Cerrar in Finally, so one
' instance must not serve two calls at once. Write methods run their statements and the audit call
' inside one named transaction on the shared command, and commit only after the audit call. The
' methods that return DataTables clear and refill instance tables, so each call hands back the
' same table object with new rows.
Imports System.Data.SqlClient
Imports BD
Imports SentAuditoria.Auditoria
Imports Funcion.Funcion

Public Class Inventario

    '****************************NUEVAS VARIABLES Y OBJETOS****************************************
    Private objFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Audit writer; each write method calls InsertarMovimiento just before Commit and hands it the
    ''' shared command, which at that point has myTrans attached.
    ''' </summary>
    Private objAuditoria As New SentAuditoria.Auditoria
    '************************************************************************************************
    Dim ser As New BD.ABD
    ''' <summary>
    ''' One connection per instance, reused by all methods; the commands created inside the write
    ''' methods bind to it together with myTrans.
    ''' </summary>
    Dim sqlc As New SqlConnection
    ''' <summary>
    ''' Shared command for header, delete, batch and audit statements. Its Connection, CommandText,
    ''' Parameters and CommandTimeout persist between calls, which is why the methods that bind
    ''' parameters clear them first, and why the timeout set in the adjusting close stays in force
    ''' for later calls on this instance.
    ''' </summary>
    Dim cmd As New SqlCommand
    ''' <summary>
    ''' Transaction of the current write call; the name given to BeginTransaction is repeated in
    ''' Rollback so the whole transaction is undone.
    ''' </summary>
    Dim myTrans As SqlTransaction
    ''' <summary>
    ''' Text of the statement being built; reassigned before each execution, so it holds only the
    ''' last statement sent.
    ''' </summary>
    Dim sql As String
    ''' <summary>
    ''' Reader shared by the methods that read a single result row; they close it after reading and
    ''' before issuing another command on the connection.
    ''' </summary>
    Dim dr As SqlDataReader
    ''' <summary>
    ''' Adapter recreated for each fill over the shared command; Fill finds the connection already
    ''' opened by ser.Abrir and leaves it open.
    ''' </summary>
    Dim da As SqlDataAdapter
    ''' <summary>
    ''' Text form of an adjustment quantity, rewritten from comma-decimal to dot-decimal so it can
    ''' be pasted into SQL as a numeric literal.
    ''' </summary>
    Dim cantidad As String
    ''' <summary>
    ''' Same conversion for the average cost written to AJUSTEDETALLE and multiplied into the
    ''' voucher total.
    ''' </summary>
    Dim costopromedio As String
    ''' <summary>
    ''' Same conversion for the last cost written to AJUSTEDETALLE.
    ''' </summary>
    Dim costo As String
    ''' <summary>
    ''' Cache for DsRecorrerCodigo; its rows are replaced on each call and the same object is
    ''' returned.
    ''' </summary>
    Private dtCodigo As New DataTable("CODIGO")
    ''' <summary>
    ''' Cache for DsRecorrerDescripcion, holding one header row per lookup when all its joins match.
    ''' </summary>
    Private dtDescripcion As New DataTable("DESCRIPCION")
    ''' <summary>
    ''' Cache for DsRecorrerDetalle, refilled per count.
    ''' </summary>
    Private dtDetalle As New DataTable("DETALLE")
    ''' <summary>
    ''' Cache for ProductoDatos, refilled per product.
    ''' </summary>
    Private dtProducto As New DataTable("PRODUCTO")
    ''' <summary>
    ''' Cache for DsRecorrerEnvase. Insertar and Modificar declare a parameter with the same name,
    ''' which hides this field inside those two methods, so they read the caller's table and not
    ''' this one.
    ''' </summary>
    Private dtEnvase As New DataTable("ENVASE")

    Private Sub AgregarParametro(ByVal nombre As String, ByVal valor As String)
        cmd.Parameters.AddWithValue(nombre, If(valor, ""))
    End Sub

    ''' <summary>
    ''' Creates a count voucher and returns its new CODINVENTARIO, or 0 on failure with the
    ''' exception text in msjerror. The header batch assigns both the code and the visible number on
    ''' the server; then each row of detalles and dtEnvase is inserted under that code, the audit
    ''' row is written and the transaction commits. The audit entry shows the number the server
    ''' assigned.
    ''' </summary>
    Public Function Insertar(ByVal codSucursalPertenece As Long, ByVal codigoMoneda As Long, ByVal codigoUsuario As Long, ByVal codigoEmpresa As Long, ByVal codigoSucursal As Integer, ByVal codigoComprobante As Integer, ByVal numeroInventario As String, ByVal fechaInventario As String, ByVal estado As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal tipoInventario As Integer, ByVal detalles As DataTable, ByVal Ipmaquina As String, ByVal dtEnvase As DataTable, ByRef msjerror As String) As Long

        ser.Abrir(sqlc)
        ' Header, lines, packaging rows, the DETPC counter update and the audit call all run under
        ' this one named transaction, so a failure midway is undone as a unit.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarInventario")
        ' The shared command must carry both the connection and the transaction; SqlClient refuses
        ' to run a command on a connection with a pending local transaction unless the command's
        ' Transaction is set.
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            ' Stays 0 if the batch returns no row; it is passed to every line and packaging insert
            ' below.
            Dim CODINVENTARIO As Long
            ' Server-assigned number read from the batch's NUMERO column and shown in the audit
            ' text.
            Dim numeroInventarioNuevo As String
            '*****************************CABECERA DE INVENTARIO********************************************
            sql = ""
            ' CODINVENTARIO is MAX+1 over all companies. The count number starts at DETPC.ULTIMO+1
            ' for this company, owning branch, machine IP and voucher type. The loop then skips
            ' numbers already used by that voucher type. Example: ULTIMO 41 with 42 and 43 taken
            ' gives 44, and 44 is written back to ULTIMO. When DETPC has no matching row, the
            ' subquery returns no row, and ISNULL makes @NUMORDEN start at 1.
            sql = "DECLARE @EXISTE NUMERIC(18), @CONDICION INTEGER, @NUMEROCOMPROBANTE NUMERIC(18), @NUMORDEN INTEGER, @CODIGO AS NUMERIC(18) " & _
            "SET @CODIGO = (SELECT ISNULL(MAX(CODINVENTARIO), 0) + 1 FROM INVENTARIO) " & _
            "SET  @CONDICION = 10 SET @NUMORDEN = ISNULL((SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D WHERE D.CODEMPRESA = " & codigoEmpresa & " AND D.CODSUCURSAL = " & codSucursalPertenece & " AND D.IP = @pIpMaquina AND D.CODCOMPROBANTE = " & codigoComprobante & "),1) WHILE @CONDICION = 10" & _
                   " 	BEGIN" & _
                   " 		SELECT @EXISTE=ISNULL(MAX(CODINVENTARIO),0) FROM INVENTARIO" & _
                   "        WHERE NUMINVENTARIO = @NUMORDEN AND CODCOMPROBANTE = " & codigoComprobante & _
                   " 		IF @EXISTE = 0" & _
                   " 			BEGIN" & _
                   " 				SET @NUMEROCOMPROBANTE = @NUMORDEN" & _
                   " 				SET @CONDICION=20" & _
                   " 			END" & _
                   " 		ELSE" & _
                   " 			BEGIN" & _
                   " 				SET @NUMORDEN=@NUMORDEN + 1" & _
                   " 			END" & _
                   " 		END" & _
          " INSERT INTO INVENTARIO(CODINVENTARIO, CODSUCURSAL, CODCOMPROBANTE, CODUSUARIO, CODEMPRESA, NUMINVENTARIO,ESTADO,TIPOINVENTARIO,FECHAINVENTARIO,COTIZACION1,COTIZACION2,CODMONEDA,FECGRA) " & _
          " VALUES (@CODIGO," & codigoSucursal & ", " & codigoComprobante & ", " & codigoUsuario & ", " & codigoEmpresa & ", @NUMEROCOMPROBANTE, @pEstado," & tipoInventario & ",@pFechaInventario, @pCotizacion1, @pCotizacion2," & codigoMoneda & ",GETDATE())" & _
          " UPDATE DETPC SET ULTIMO =  @NUMEROCOMPROBANTE WHERE IP = @pIpMaquina AND CODEMPRESA = " & codigoEmpresa & " AND CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & codigoComprobante & _
          " SELECT @CODIGO AS CODIGO, @NUMEROCOMPROBANTE AS NUMERO "
            ' The shared command may still carry parameters from an earlier call, so they are
            ' cleared before the five text values for this batch are bound; the numeric codes are
            ' concatenated into the SQL text instead.
            cmd.Parameters.Clear()
            AgregarParametro("@pIpMaquina", Ipmaquina)
            AgregarParametro("@pEstado", estado)
            AgregarParametro("@pFechaInventario", fechaInventario)
            AgregarParametro("@pCotizacion1", cotizacion1)
            AgregarParametro("@pCotizacion2", cotizacion2)
            cmd.CommandText = sql
            ' ExecuteReader runs the whole batch; the variable assignments, INSERT and UPDATE
            ' produce no result set, so the first result the reader sees is the final SELECT with
            ' CODIGO and NUMERO.
            dr = cmd.ExecuteReader
            If dr.HasRows = True Then
                dr.Read()
                ' CODIGO comes back as a NUMERIC value and is converted to Long on assignment.
                CODINVENTARIO = dr("CODIGO")
                numeroInventarioNuevo = dr("NUMERO")
                ' Closing the reader here frees the connection for the detail and packaging
                ' commands that follow.
                dr.Close()
            End If

            '****************************DETALLE DE INVENTARIO******************************************
            Using cmdDetalle As New SqlCommand("INSERT INTO INVENTARIODETALLE(CODPRODUCTO, CODINVENTARIO, CANTIDAD, COSTOPP, COSTOULTIMO, FECGRA, LINEANUMERO, CANTIDADBRUTA, CANTIDADMINIMA, CANTIDADENVASE) " & _
                "VALUES (@pCodProducto, @pCodInventario, @pCantidad, @pCostoPP, @pCostoUltimo, GETDATE(), @pLinea, @pCantidadBruta, @pCantidadMinima, @pCantidadEnvase)", sqlc, myTrans)
                ' The insert command is prepared once with the connection and transaction and
                ' reused per row. Each row needs CodProducto, Cantidad, CostoPromedio,
                ' UltimoCosto, Lin, CantidadBruta, CantidadMinima and CantidadEnvase; CDec throws
                ' on DBNull or unparsable text, which sends control to the Catch and rolls back
                ' the header too. An empty table inserts no lines while the header is still saved.
                For i As Long = 0 To (detalles.Rows.Count - 1)
                    ' Parameters are cleared per row because the same command object is reused;
                    ' without this each AddWithValue would add a second parameter of the same
                    ' name.
                    cmdDetalle.Parameters.Clear()
                    cmdDetalle.Parameters.AddWithValue("@pCodProducto", detalles.Rows(i).Item("CodProducto"))
                    cmdDetalle.Parameters.AddWithValue("@pCodInventario", CODINVENTARIO)
                    ' CDec parses with the current culture, so under a comma-decimal culture the
                    ' text "12,5" becomes 12.5 before it is bound as a decimal.
                    cmdDetalle.Parameters.AddWithValue("@pCantidad", CDec(detalles.Rows(i).Item("Cantidad")))
                    cmdDetalle.Parameters.AddWithValue("@pCostoPP", CDec(detalles.Rows(i).Item("CostoPromedio")))
                    cmdDetalle.Parameters.AddWithValue("@pCostoUltimo", CDec(detalles.Rows(i).Item("UltimoCosto")))
                    ' The line number is taken from the caller's Lin column as given; Modificar
                    ' instead numbers lines by row position.
                    cmdDetalle.Parameters.AddWithValue("@pLinea", detalles.Rows(i).Item("Lin"))
                    cmdDetalle.Parameters.AddWithValue("@pCantidadBruta", CDec(detalles.Rows(i).Item("CantidadBruta")))
                    cmdDetalle.Parameters.AddWithValue("@pCantidadMinima", CDec(detalles.Rows(i).Item("CantidadMinima")))
                    cmdDetalle.Parameters.AddWithValue("@pCantidadEnvase", CDec(detalles.Rows(i).Item("CantidadEnvase")))
                    cmdDetalle.ExecuteNonQuery()
                Next
            End Using
            '****************************DETALLE DE ENVASES DEL INVENTARIO*******************************
            Using cmdEnvase As New SqlCommand("INSERT INTO INVENTARIOENVASE(CODPRODUCTO, CODINVENTARIO, LINEANUMERO, CODENVASE, " & _
                "CANTIDAD, PESO, CONTROLARPESO, CONTROLARSTOCK, LOTE) VALUES(@pCodProducto, @pCodInventario, @pLinea, @pCodEnvase, " & _
                "@pCantidad, @pPeso, @pControlarPeso, @pControlarStock, @pLote)", sqlc, myTrans)
                ' Packaging rows are inserted the same way under the same CODINVENTARIO;
                ' CodProducto, Lin, CodEnvase, Cantidad, Peso, ControlarPeso, ControlarStock and
                ' LOTE are required, and Lin goes into LINEANUMERO just as it does for the detail
                ' lines. An empty table inserts nothing.
                For a As Integer = 0 To (dtEnvase.Rows.Count - 1)
                    cmdEnvase.Parameters.Clear()
                    cmdEnvase.Parameters.AddWithValue("@pCodProducto", dtEnvase.Rows(a).Item("CodProducto"))
                    cmdEnvase.Parameters.AddWithValue("@pCodInventario", CODINVENTARIO)
                    cmdEnvase.Parameters.AddWithValue("@pLinea", dtEnvase.Rows(a).Item("Lin"))
                    cmdEnvase.Parameters.AddWithValue("@pCodEnvase", dtEnvase.Rows(a).Item("CodEnvase"))
                    cmdEnvase.Parameters.AddWithValue("@pCantidad", CDec(dtEnvase.Rows(a).Item("Cantidad")))
                    cmdEnvase.Parameters.AddWithValue("@pPeso", CDec(dtEnvase.Rows(a).Item("Peso")))
                    cmdEnvase.Parameters.AddWithValue("@pControlarPeso", dtEnvase.Rows(a).Item("ControlarPeso"))
                    cmdEnvase.Parameters.AddWithValue("@pControlarStock", dtEnvase.Rows(a).Item("ControlarStock"))
                    ' LOTE is converted to text before binding, so this parameter always receives
                    ' a string.
                    cmdEnvase.Parameters.AddWithValue("@pLote", dtEnvase.Rows(a).Item("LOTE").ToString())
                    cmdEnvase.ExecuteNonQuery()
                Next
            End Using
            '*****************************AUDITORIA*********************************************************
            Dim descripcion_inventario As String
            ' Any value other than 1 is labelled partial; the label only feeds the audit
            ' description.
            If tipoInventario = 1 Then
                descripcion_inventario = "INVENTARIO GENERAL"
            Else
                descripcion_inventario = "INVENTARIO PARCIAL"
            End If
            ' Branch, voucher type and currency names are looked up for the audit text. In the
            ' three flag positions after the line count, Insertar passes 1,0,0, Modificar 0,1,0
            ' and eliminar 0,0,1. cmd is handed over with myTrans still attached.
            objAuditoria.InsertarMovimiento("Inventario", objFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigoSucursal, codigoEmpresa),
            objFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codigoComprobante, codigoEmpresa) & "  - CARGA DE INVENTARIO " & descripcion_inventario & " ", numeroInventarioNuevo, objFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codigoMoneda, codigoEmpresa), cotizacion1, cotizacion2, fechaInventario, Now.ToShortDateString(), "CARGA DE INVENTARIO SOLAMENTE", "0", detalles.Rows.Count, 1, 0, 0, codigoUsuario, codigoEmpresa, cmd)

            ' Commit comes after the audit call, so an exception raised while auditing also rolls
            ' back the voucher.
            myTrans.Commit()
            Return CODINVENTARIO
        Catch ex As Exception
            ' ToString keeps the exception type, message and stack trace for the caller to show or
            ' log.
            msjerror = ex.ToString
            Try
                ' Rollback can itself fail, for example when the connection is already broken;
                ' that SqlException is caught so the caller still gets 0 instead of a second
                ' exception.
                myTrans.Rollback("InsertarInventario")
            Catch exc As SqlException
                ' Both branches end in 0, so the caller sees 0 whether or not the rollback
                ' succeeded.
                If Not myTrans.Connection Is Nothing Then
                    Return 0
                End If
            End Try
            Return 0
        Finally
            ' ser.Cerrar runs on every exit path, including after the Return statements above.
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Rewrites the lines and packaging rows of an existing count and changes its date; the other
    ''' header columns keep their stored values, while estado, rates, currency and tipoInventario
    ''' reach only the audit text. Returns codInventario on success or 0 with msjerror set. The old
    ''' lines are deleted and the new set inserted inside one transaction, so other sessions under
    ''' read-committed see either the old count or, after commit, the new one.
    ''' </summary>
    Public Function Modificar(ByVal codInventario As Long, ByVal codigoMoneda As Long, ByVal codigoUsuario As Long, ByVal codigoEmpresa As Long, ByVal codigoSucursal As Integer, ByVal codigoComprobante As Integer, ByVal numeroInventario As String, ByVal fechaInventario As String, ByVal estado As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal tipoInventario As Integer, ByVal detalles As DataTable, ByVal Ipmaquina As String, ByVal dtEnvase As DataTable, ByRef msjerror As String) As Long

        ser.Abrir(sqlc)
        ' Same pattern as Insertar under its own transaction name, which the Rollback below must
        ' repeat.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ModificarInventario")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            cmd.Parameters.Clear()
            ' The date parameter is bound before the deletes; they ignore it, and it stays
            ' attached for the header UPDATE that follows.
            AgregarParametro("@pFechaInventario", fechaInventario)
            'elimina el detalle del inventario existente
            sql = ""
            ' Packaging rows are removed first and then the lines, the same order eliminar uses
            ' before it deletes the header.
            sql = "DELETE FROM INVENTARIOENVASE WHERE CODINVENTARIO = " & codInventario & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            sql = ""
            sql = "DELETE FROM INVENTARIODETALLE WHERE CODINVENTARIO = " & codInventario & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            '*****************************CABECERA DE INVENTARIO********************************************
            sql = ""
            ' Only FECHAINVENTARIO changes on the header; number, voucher type, currency and rates
            ' keep their stored values.
            sql = "UPDATE INVENTARIO SET FECHAINVENTARIO = @pFechaInventario WHERE CODINVENTARIO = " & codInventario & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            '****************************DETALLE DE INVENTARIO******************************************
            Using cmdDetalle As New SqlCommand("INSERT INTO INVENTARIODETALLE(CODPRODUCTO, CODINVENTARIO, CANTIDAD, COSTOPP, COSTOULTIMO, FECGRA, LINEANUMERO, CANTIDADBRUTA, CANTIDADMINIMA, CANTIDADENVASE ) " & _
                "VALUES (@pCodProducto, @pCodInventario, @pCantidad, @pCostoPP, @pCostoUltimo, GETDATE(), @pLinea, @pCantidadBruta, @pCantidadMinima, @pCantidadEnvase)", sqlc, myTrans)
                ' Same column requirements and CDec conversions as in Insertar; a row that fails
                ' conversion rolls back the deletes above as well.
                For i As Long = 0 To (detalles.Rows.Count - 1)
                    cmdDetalle.Parameters.Clear()
                    cmdDetalle.Parameters.AddWithValue("@pCodProducto", detalles.Rows(i).Item("CodProducto"))
                    cmdDetalle.Parameters.AddWithValue("@pCodInventario", codInventario)
                    cmdDetalle.Parameters.AddWithValue("@pCantidad", CDec(detalles.Rows(i).Item("Cantidad")))
                    cmdDetalle.Parameters.AddWithValue("@pCostoPP", CDec(detalles.Rows(i).Item("CostoPromedio")))
                    cmdDetalle.Parameters.AddWithValue("@pCostoUltimo", CDec(detalles.Rows(i).Item("UltimoCosto")))
                    cmdDetalle.Parameters.AddWithValue("@pLinea", i + 1)
                    cmdDetalle.Parameters.AddWithValue("@pCantidadBruta", CDec(detalles.Rows(i).Item("CantidadBruta")))
                    cmdDetalle.Parameters.AddWithValue("@pCantidadMinima", CDec(detalles.Rows(i).Item("CantidadMinima")))
                    cmdDetalle.Parameters.AddWithValue("@pCantidadEnvase", CDec(detalles.Rows(i).Item("CantidadEnvase")))
                    cmdDetalle.ExecuteNonQuery()
                Next
            End Using

            '****************************DETALLE DE ENVASE DEL INVENTARIO******************************************
            If dtEnvase.Rows.Count > 0 Then
                ' The packaging command is built only when packaging rows exist; with none, the
                ' count ends with no packaging rows, since all were deleted above.
                Using cmdEnvase As New SqlCommand("INSERT INTO INVENTARIOENVASE(CODPRODUCTO, CODINVENTARIO, LINEANUMERO, CODENVASE, " & _
                    "CANTIDAD, PESO, CONTROLARPESO, CONTROLARSTOCK, LOTE) VALUES(@pCodProducto, @pCodInventario, @pLinea, @pCodEnvase, " & _
                    "@pCantidad, @pPeso, @pControlarPeso, @pControlarStock, @pLote)", sqlc, myTrans)
                    For b As Integer = 0 To (dtEnvase.Rows.Count - 1)
                        cmdEnvase.Parameters.Clear()
                        cmdEnvase.Parameters.AddWithValue("@pCodProducto", dtEnvase.Rows(b).Item("CodProducto"))
                        cmdEnvase.Parameters.AddWithValue("@pCodInventario", codInventario)
                        cmdEnvase.Parameters.AddWithValue("@pLinea", dtEnvase.Rows(b).Item("Lin"))
                        cmdEnvase.Parameters.AddWithValue("@pCodEnvase", dtEnvase.Rows(b).Item("CodEnvase"))
                        cmdEnvase.Parameters.AddWithValue("@pCantidad", CDec(dtEnvase.Rows(b).Item("Cantidad")))
                        cmdEnvase.Parameters.AddWithValue("@pPeso", CDec(dtEnvase.Rows(b).Item("Peso")))
                        cmdEnvase.Parameters.AddWithValue("@pControlarPeso", dtEnvase.Rows(b).Item("ControlarPeso"))
                        cmdEnvase.Parameters.AddWithValue("@pControlarStock", dtEnvase.Rows(b).Item("ControlarStock"))
                        cmdEnvase.Parameters.AddWithValue("@pLote", dtEnvase.Rows(b).Item("LOTE").ToString())
                        cmdEnvase.ExecuteNonQuery()
                    Next
                End Using
            End If

            '****************************AUDITORIA******************************************
            Dim descripcion_inventario As String
            If tipoInventario = 1 Then
                descripcion_inventario = "INVENTARIO GENERAL"
            Else
                descripcion_inventario = "INVENTARIO PARCIAL"
            End If
            ' The audit number comes from the caller's numeroInventario, not from the database,
            ' and the flag positions are 0,1,0.
            objAuditoria.InsertarMovimiento("Inventario", objFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigoSucursal, codigoEmpresa),
            objFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codigoComprobante, codigoEmpresa) & "  - CARGA DE INVENTARIO " & descripcion_inventario & " ", numeroInventario, objFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codigoMoneda, codigoEmpresa), cotizacion1, cotizacion2, fechaInventario, Now.ToShortDateString(), "CARGA DE INVENTARIO SOLAMENTE", "0", detalles.Rows.Count, 0, 1, 0, codigoUsuario, codigoEmpresa, cmd)

            myTrans.Commit()
            ' Returns the same code it was given.
            Return codInventario
        Catch ex As Exception
            msjerror = ex.ToString
            Try
                ' Same guarded rollback as Insertar: a failing Rollback still ends in 0.
                myTrans.Rollback("ModificarInventario")
            Catch exc As SqlException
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
    ''' Deletes a count completely, packaging rows, then lines, then the header, and writes an audit
    ''' row with flags 0,0,1. Returns True after commit and False on any exception, with no error
    ''' text passed back. detalles is read only for its row count in the audit entry; numero, rates
    ''' and date feed only the audit text.
    ''' </summary>
    Public Function eliminar(ByVal codInventario As Long, ByVal codigoSucursal As Long, ByVal detalles As DataTable, ByVal tipoInventario As Integer, ByVal codigoEmpresa As Long, ByVal codigoUsuario As Long, ByVal codigoComprobante As Long, ByVal codigoMoneda As Long, ByVal numero As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal fechaInventario As String) As Boolean

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarInventario")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try

            'elimina el detalle del inventario
            sql = ""
            ' A code with no rows deletes nothing; the method still audits, commits and returns
            ' True.
            sql = "DELETE FROM INVENTARIOENVASE WHERE CODINVENTARIO = " & codInventario & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "DELETE FROM INVENTARIODETALLE WHERE CODINVENTARIO = " & codInventario & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            '***************************ELIMINA CABECERA******************************
            sql = "DELETE FROM INVENTARIO WHERE CODINVENTARIO = " & codInventario & ""
            ' The header goes last, after both child tables hold no rows for this code.
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            '****************************AUDITORIA******************************************
            Dim descripcion_inventario As String
            ' Same general/partial label as the other write methods, used only in the audit text.
            If tipoInventario = 1 Then
                descripcion_inventario = "INVENTARIO GENERAL"
            Else
                descripcion_inventario = "INVENTARIO PARCIAL"
            End If
            objAuditoria.InsertarMovimiento("Inventario", objFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigoSucursal, codigoEmpresa),
            objFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codigoComprobante, codigoEmpresa) & "  - ELIMINAR DE INVENTARIO " & descripcion_inventario & " ", numero, objFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codigoMoneda, codigoEmpresa), cotizacion1, cotizacion2, fechaInventario, Now.ToShortDateString(), "ELIMINAR INVENTARIO ", "0", detalles.Rows.Count, 0, 0, 1, codigoUsuario, codigoEmpresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            ' On error the transaction is rolled back by name; a failing rollback is swallowed and
            ' False is still returned.
            Try
                myTrans.Rollback("EliminarInventario")
            Catch exc As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    '------------------------------------------------------------------------------------------------------------------------
    Public Function DsRecorrerCodigo(ByVal codigo_empresa As Long) As DataTable
        ' Rows are cleared but the columns from earlier fills stay, so repeated calls replace
        ' rather than append. Returns every CODINVENTARIO of the company in ascending order.
        dtCodigo.Rows.Clear()
        ser.Abrir(sqlc)
        Try
            sql = ""
            sql = "SELECT CODINVENTARIO FROM INVENTARIO WHERE CODEMPRESA = " & codigo_empresa & " " & _
                  "ORDER BY CODINVENTARIO "
            cmd.Connection = sqlc
            cmd.CommandText = sql
            ' A new adapter wraps the shared command; Fill finds the connection open and leaves it
            ' open, so closing is left to ser.Cerrar in Finally.
            da = New SqlDataAdapter(cmd)
            ' With no Catch, database errors reach the caller after Finally runs.
            da.Fill(dtCodigo)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function
    ''' <summary>
    ''' Loads one count header with display names. The comma joins behave as inner joins, so a count
    ''' whose currency, voucher type, branch or user row is missing returns no row. Dates come back
    ''' as text: style 103 gives dd/mm/yyyy, and FECHAGRABACION appends hours and minutes, because
    ''' style 108 cut to five characters keeps hh:mi.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long) As DataTable
        ' Cleared so a lookup of another code does not leave the previous header in the table.
        dtDescripcion.Rows.Clear()
        ser.Abrir(sqlc)
        Try
            sql = ""
            sql = "SELECT V.CODINVENTARIO AS CODINVENTARIO, V.CODMONEDA AS CODMONEDA, " & vbCrLf &
                  "V.CODCOMPROBANTE AS CODCOMPROBANTE, V.CODSUCURSAL AS CODSUCURSAL , " & vbCrLf &
                  "CONVERT(VARCHAR(10),V.FECHAINVENTARIO,103) AS FECHAINVENTARIO, " & vbCrLf &
                  "V.COTIZACION1 AS COTIZACION1, V.COTIZACION2 AS COTIZACION2, V.NUMINVENTARIO AS NUMINVENTARIO, " & vbCrLf &
                  "V.TIPOINVENTARIO AS TIPOINVENTARIO, V.ESTADO AS ESTADO, " & vbCrLf &
                  "RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, " & vbCrLf &
                  "RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, " & vbCrLf &
                  "RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, " & vbCrLf &
                  "RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, RTRIM(U.DESUSUARIO) AS USUARIO, " & vbCrLf &
                  "CONVERT(VARCHAR(10), V.FECGRA, 103) + '  ' + CONVERT(VARCHAR(5), V.FECGRA, 108) AS FECHAGRABACION " & vbCrLf &
                  "FROM INVENTARIO V, MONEDA M, SUCURSAL S, TIPOCOMPROBANTE TC, USUARIO U " & vbCrLf &
                  "WHERE V.CODINVENTARIO = " & codigo_de_busqueda & " " & vbCrLf &
                  "AND V.CODMONEDA = M.CODMONEDA AND V.CODCOMPROBANTE = TC.CODCOMPROBANTE " & vbCrLf &
                  "AND V.CODSUCURSAL = S.CODSUCURSAL AND V.CODUSUARIO = U.CODUSUARIO  "
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function
    ''' <summary>
    ''' Errors are passed to the caller. LOTE is the
    ''' highest lot among the packaging rows of the same product, or "".
    ''' </summary>
    Public Function DsRecorrerDetalle(ByVal codigoInventario As Long) As DataTable
        ' The connection is opened before the Try, so a failure to open propagates without
        ' reaching the Finally below.
        ser.Abrir(sqlc)
        ' Rows are cleared so this call's lines replace the previous count's.
        dtDetalle.Rows.Clear()
        ' ISNULL turns missing quantities and average cost into 0 and a missing description into
        ' ''. The inner join on PRODUCTOS drops lines whose product row no longer exists, and rows
        ' follow LINEANUMERO. The lot subquery casts both product codes to numeric before
        ' comparing them.
        sql = "SELECT I.CODINVENTARIO, I.CODPRODUCTO, " &
              " ISNULL(I.CANTIDADBRUTA,0) AS CANTIDADBRUTA, ISNULL(I.CANTIDADMINIMA,0) AS CANTIDADMINIMA, " &
              " ISNULL(I.CANTIDADENVASE,0) AS CANTIDADENVASE, " &
              " I.CANTIDAD, ISNULL(I.COSTOPP,0) AS COSTOPROMEDIO, I.COSTOULTIMO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, P.CODMONEDA, P.CODIVA, P.CODLINEA AS CODLINEA, ISNULL((select MAX(TE.LOTE) from INVENTARIOENVASE TE WHERE TE.CODINVENTARIO = I.CODINVENTARIO AND CAST(TE.CODPRODUCTO AS numeric) = CAST(I.CODPRODUCTO AS numeric)),'') AS LOTE " & " " & vbCrLf &
              "FROM INVENTARIODETALLE I INNER JOIN PRODUCTOS P ON I.CODPRODUCTO = P.CODPRODUCTO " &
              "WHERE I.CODINVENTARIO = " & codigoInventario & " " &
              "ORDER BY LINEANUMERO"

        Try

            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As Exception
            ' Throw without an argument rethrows the same exception with its original stack trace;
            ' Finally still runs ser.Cerrar before the exception leaves the method.
            Throw
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDetalle
    End Function
    ''' <summary>
    ''' Returns one product's description, currency, previous cost, last cost and average cost, with
    ''' 0 for a NULL average. Any exception is caught and ignored, so a failed query and an unknown
    ''' product both come back as a table with no rows.
    ''' </summary>
    Public Function ProductoDatos(ByVal codigoProducto As Long) As DataTable
        ser.Abrir(sqlc)
        dtProducto.Rows.Clear()
        sql = ""
        sql = "SELECT RTRIM(DESPRODUCTO) AS DESPRODUCTO, CODMONEDA, COSTOANTERIOR, ULTIMOCOSTO, ISNULL(COSTOPP, 0) AS COSTOPP FROM PRODUCTOS WHERE CODPRODUCTO = " & codigoProducto & " "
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
    ''' Closes the open count vouchers of one branch, company, type and exact date in a single SQL
    ''' batch, then audits and commits. Returns the number of count lines applied to stock, except
    ''' that 0 becomes 2 and 2 becomes 3; -1 means the batch failed and was rolled back. CODPOLLITO
    ''' and CODPOLLO are only passed through to DBO.FN_STOCK_SUCURSAL, whose result is stored as
    ''' STOCKACTUAL.
    ''' </summary>
    Public Function CierreInventarioGeneral(ByVal codigoUsuario As Long, ByVal codigoEmpresa As Long, ByVal codigoSucursal As Integer, ByVal fecha As String, ByVal tipoInventario As Integer, ByVal ventasDia As Integer, ByVal CODPOLLITO As Long, ByVal CODPOLLO As Long) As Long

        ser.Abrir(sqlc)
        ' Difference rows, stock changes, voucher states and the audit call commit together under
        ' this name, which the Catch also uses to roll back.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "CerrarInventario")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            cmd.Parameters.Clear()
            ' Only the date is bound as a parameter; the batch casts it to DATETIME, so fecha must
            ' be text SQL Server can parse under the session's date settings. Codes and flags are
            ' concatenated into the text.
            AgregarParametro("@pFecha", fecha)
            sql = ""
            ' First cursor, one row per product. For products counted in non-closed vouchers of
            ' the date it sums the counted quantity and takes stock from FN_STOCK_SUCURSAL; for
            ' active, stock-tracked branch products with no counted line it records found 0,
            ' costed at the latest COSTOPROMEDIO on or before the date. Each row becomes an
            ' INVENTARIODIFERENCIA row with ESTADO 1, a MAX+1 code, and adds 10 to @CONTADOR.
            ' Example: counted average cost 0 and last cost 80 give COSTOPPALCIERRE 80.
            sql = " /*DECLARACION DE VARIABLES*/ " & vbCrLf & _
                  " DECLARE @CODPRODUCTO NUMERIC(18), " & vbCrLf & _
                  " @CANTIDADENCONTRADA NUMERIC(18,5), " & vbCrLf & _
                  " @CANTIDAD NUMERIC(18,5), " & vbCrLf & _
                  " @STOCKACTUAL NUMERIC(18,5), " & vbCrLf & _
                  " @COSTOULTIMO NUMERIC(18,5), " & vbCrLf & _
                  " @COSTOPPALCIERRE NUMERIC(18,5), " & vbCrLf & _
                  " @CODSUCURSAL NUMERIC(18), " & vbCrLf & _
                  " @CODIGO NUMERIC(18), " & vbCrLf & _
                  " @FECHACIERRE DATETIME, " & vbCrLf & _
                  " @TIPOINVENTARIO INTEGER, " & vbCrLf & _
                  " @CODUSUARIO NUMERIC(18), " & vbCrLf & _
                  " @CODEMPRESA NUMERIC(18), " & vbCrLf & _
                  " @CODINVENTARIO NUMERIC(18), " & vbCrLf & _
                  " @CONTADOR NUMERIC(18), " & vbCrLf & _
                  " @VENTASDIA NUMERIC(18), @ORDEN INT " & vbCrLf & _
                  " /*SETEO DE VARIABLES*/ " & vbCrLf & _
                  " SET @CODEMPRESA = " & codigoEmpresa & " " & vbCrLf & _
                  " SET @CODSUCURSAL = " & codigoSucursal & " " & vbCrLf & _
                  " SET @CODUSUARIO = " & codigoUsuario & " " & vbCrLf & _
                  " SET @FECHACIERRE = CAST(@pFecha AS DATETIME) " & vbCrLf & _
                  " SET @TIPOINVENTARIO =  " & tipoInventario & " " & vbCrLf & _
                  " SET @CONTADOR = 0 " & vbCrLf & _
                  " SET @VENTASDIA = " & ventasDia & " " & vbCrLf & _
                  " " & _
                  " /*CURSOR DE INVENTARIO*/ " & vbCrLf & _
                  " DECLARE CURSOR_DIFERENCIA_INVENTARIO CURSOR FOR " & vbCrLf & _
                  "       SELECT 1 AS ORDEN, MAX(INVD.CODPRODUCTO) AS CODPRODUCTO, " & vbCrLf & _
                  "       SUM(INVD.CANTIDAD) AS CANTIDADENCONTRADA, " & vbCrLf & _
                  " DBO.FN_STOCK_SUCURSAL(MAX(I.CODSUCURSAL), INVD.CODPRODUCTO, MAX(I.FECHAINVENTARIO), " & CODPOLLITO & ", " & CODPOLLO & ") AS STOCKACTUAL, " & vbCrLf & _
                  "       ISNULL(MAX(INVD.COSTOULTIMO), 0) AS COSTOULTIMO, " & vbCrLf & _
                  "       CASE ISNULL(MAX(INVD.COSTOPP), 0) " & vbCrLf & _
                  "       WHEN 0 THEN MAX(INVD.COSTOULTIMO) " & vbCrLf & _
                  "       ELSE MAX(INVD.COSTOPP) END  AS COSTOPPALCIERRE " & vbCrLf & _
                  "       FROM INVENTARIO I INNER JOIN INVENTARIODETALLE INVD ON I.CODINVENTARIO = INVD.CODINVENTARIO " & vbCrLf & _
                  "       INNER JOIN PRODUCTOS P ON INVD.CODPRODUCTO = P.CODPRODUCTO " & vbCrLf & _
                  "       WHERE I.ESTADO <> 1 " & vbCrLf & _
                  "       AND I.TIPOINVENTARIO = @TIPOINVENTARIO " & vbCrLf & _
                  "       AND I.CODSUCURSAL = @CODSUCURSAL " & vbCrLf & _
                  "       AND I.CODEMPRESA =  @CODEMPRESA " & vbCrLf & _
                  "       AND I.FECHAINVENTARIO = CAST(@FECHACIERRE AS DATETIME) " & vbCrLf & _
                  "       GROUP BY INVD.CODPRODUCTO " & vbCrLf & _
                  " UNION ALL /* PRODUCTOS QUE NO SE INGRESARON EN EL INVENTARIO */ " & vbCrLf & _
                  "        SELECT 2 AS ORDEN, PS.CODPRODUCTO AS CODPRODUCTO, " & vbCrLf & _
                  "        0 AS CANTIDADENCONTRADA, " & vbCrLf & _
                  "        DBO.FN_STOCK_SUCURSAL(PS.CODSUCURSAL, PS.CODPRODUCTO, @FECHACIERRE, " & CODPOLLITO & ", " & CODPOLLO & ") AS STOCKACTUAL, " & _
                  "        ISNULL(P.ULTIMOCOSTO, 0) AS COSTOULTIMO, " & vbCrLf & _
                  "        /*CASE ISNULL(P.COSTOPP, 0) " & vbCrLf & _
                  "        WHEN 0 THEN P.ULTIMOCOSTO " & vbCrLf & _
                  "        ELSE P.COSTOPP END  AS COSTOPPALCIERRE*/ " & vbCrLf & _
                  "ISNULL((SELECT ISNULL(MAX(CP.COSTOPROMEDIO),0) FROM COSTOPROMEDIO CP WHERE CP.CODPRODUCTO = P.CODPRODUCTO " & vbCrLf & _
                  "AND CP.FECHA = (SELECT ISNULL(MAX(CP.FECHA),'') FROM COSTOPROMEDIO CP WHERE CP.CODPRODUCTO = P.CODPRODUCTO AND CP.FECHA <=  @FECHACIERRE) " & vbCrLf & _
                  ")    ,0)  AS COSTOPPALCIERRE " & vbCrLf & _
                  "        FROM PRODUCTOSUCURSAL PS " & vbCrLf & _
                  "        INNER JOIN PRODUCTOS P ON PS.CODPRODUCTO = P.CODPRODUCTO " & vbCrLf & _
                  "        WHERE PS.CODSUCURSAL = @CODSUCURSAL " & vbCrLf & _
                  "        AND P.CODEMPRESA = @CODEMPRESA " & vbCrLf & _
                  "        AND P.PRODUCTOACTIVO = 1 AND P.ACTUALIZARSTOCK = 1 " & vbCrLf & _
                  "        AND P.CODPRODUCTO NOT IN((SELECT DISTINCT INVD.CODPRODUCTO " & vbCrLf & _
                  "        FROM INVENTARIO I INNER JOIN INVENTARIODETALLE INVD ON I.CODINVENTARIO = INVD.CODINVENTARIO " & vbCrLf & _
                  "        INNER JOIN PRODUCTOS P ON INVD.CODPRODUCTO = P.CODPRODUCTO " & vbCrLf & _
                  "        WHERE I.ESTADO <> 1 " & vbCrLf & _
                  "        AND I.TIPOINVENTARIO = @TIPOINVENTARIO " & vbCrLf & _
                  "        AND I.CODSUCURSAL = @CODSUCURSAL " & vbCrLf & _
                  "        AND I.CODEMPRESA =  @CODEMPRESA " & vbCrLf & _
                  "        AND I.FECHAINVENTARIO = CAST(@FECHACIERRE AS DATETIME))) " & vbCrLf & _
                  " OPEN CURSOR_DIFERENCIA_INVENTARIO " & vbCrLf & _
                  " FETCH NEXT FROM CURSOR_DIFERENCIA_INVENTARIO INTO @ORDEN, @CODPRODUCTO, @CANTIDADENCONTRADA, @STOCKACTUAL, @COSTOULTIMO, @COSTOPPALCIERRE " & vbCrLf & _
                  " WHILE @@FETCH_STATUS = 0 " & vbCrLf & _
                  " BEGIN " & vbCrLf & _
                  "       SET @CONTADOR = @CONTADOR + 10 " & vbCrLf & _
                  "       SET @CODIGO = (SELECT ISNULL(MAX(CODDIFERENCIA),0) + 1 FROM INVENTARIODIFERENCIA) " & vbCrLf & _
                  "       INSERT INTO INVENTARIODIFERENCIA(CODDIFERENCIA, CODSUCURSAL, CODPRODUCTO, FECHACIERRE, " & vbCrLf & _
                  "       CANTIDADENCONTRADA, STOCKACTUAL, COSTOPPALCIERRE, TIPOINVENTARIO, CODUSUARIO, CODEMPRESA,FECGRA, ESTADO) " & vbCrLf & _
                  "       VALUES(@CODIGO, @CODSUCURSAL, @CODPRODUCTO, @FECHACIERRE, " & vbCrLf & _
                  "       @CANTIDADENCONTRADA, @STOCKACTUAL, @COSTOPPALCIERRE, @TIPOINVENTARIO, @CODUSUARIO, @CODEMPRESA, GETDATE(),1) " & vbCrLf & _
                  " FETCH NEXT FROM CURSOR_DIFERENCIA_INVENTARIO INTO @ORDEN, @CODPRODUCTO, @CANTIDADENCONTRADA, @STOCKACTUAL, @COSTOULTIMO, @COSTOPPALCIERRE " & vbCrLf & _
                  " END " & vbCrLf & _
                  " CLOSE CURSOR_DIFERENCIA_INVENTARIO " & vbCrLf & _
                  " DEALLOCATE CURSOR_DIFERENCIA_INVENTARIO " & vbCrLf & _
                  " " & _
                  " /*VERIFICA SI FUERON INSERTADOS REGISTROS EN LA TABLA INVENTARIODIFERENCIA*/ " & vbCrLf & _
                  " IF @CONTADOR > 0 AND @TIPOINVENTARIO = 1 " & vbCrLf & _
                  " BEGIN " & vbCrLf & _
                  " /*ACTUALIZA PRODUCTOSUCURSAL DE TODOS LOS PRODUCTOS*/ " & vbCrLf & _
                  "       UPDATE PRODUCTOSUCURSAL SET CANTIDAD = 0, STOCKINICIAL = 0, ULTIMOINVENTARIO = @FECHACIERRE " & vbCrLf & _
                  "       WHERE CODSUCURSAL = @CODSUCURSAL " & vbCrLf & _
                  " END " & vbCrLf & _
                  " " & _
                  " SET @CONTADOR = 0 " & vbCrLf & _
                  " DECLARE CURSOR_INVENTARIO CURSOR FOR " & vbCrLf & _
                  "       SELECT I.CODINVENTARIO AS CODINVENTARIO, D.CODPRODUCTO AS CODPRODUCTO, " & vbCrLf & _
                  "       D.CANTIDAD AS CANTIDAD, D.COSTOULTIMO AS COSTO " & vbCrLf & _
                  "       FROM INVENTARIODETALLE D INNER JOIN INVENTARIO I ON D.CODINVENTARIO = I.CODINVENTARIO " & vbCrLf & _
                  "       WHERE I.ESTADO = 0 " & vbCrLf & _
                  "       AND I.TIPOINVENTARIO = @TIPOINVENTARIO " & vbCrLf & _
                  "       AND I.CODSUCURSAL = @CODSUCURSAL " & vbCrLf & _
                  "       AND I.FECHAINVENTARIO = CAST(@FECHACIERRE AS DATETIME) " & vbCrLf & _
                  " OPEN CURSOR_INVENTARIO " & vbCrLf & _
                  " FETCH NEXT FROM CURSOR_INVENTARIO INTO @CODINVENTARIO, @CODPRODUCTO, @CANTIDAD, @COSTOULTIMO " & vbCrLf & _
                  " WHILE @@FETCH_STATUS = 0 " & vbCrLf & _
                  " BEGIN " & vbCrLf & _
                  "       SET @CONTADOR = @CONTADOR + 1 " & vbCrLf & _
                  "       IF NOT EXISTS(SELECT CODPRODUCTO FROM PRODUCTOSUCURSAL " & vbCrLf & _
                  "       WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL) " & vbCrLf & _
                  "       BEGIN " & vbCrLf & _
                  "           INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) " & vbCrLf & _
                  "           VALUES(@CODPRODUCTO, @CODSUCURSAL, @CANTIDAD, @CANTIDAD, @FECHACIERRE, GETDATE()) " & vbCrLf & _
                  "       END " & vbCrLf & _
                  "       ELSE " & vbCrLf & _
                  "       BEGIN " & vbCrLf & _
                  "           IF @TIPOINVENTARIO = 1 " & vbCrLf & _
                  "           BEGIN " & vbCrLf & _
                  "               UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD, " & vbCrLf & _
                  "               STOCKINICIAL = STOCKINICIAL + @CANTIDAD, " & vbCrLf & _
                  "               ULTIMOINVENTARIO = @FECHACIERRE, " & vbCrLf & _
                  "               FECGRA = GETDATE() " & vbCrLf & _
                  "               WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL " & vbCrLf & _
                  "           END " & vbCrLf & _
                  "           ELSE " & vbCrLf & _
                  "           BEGIN " & vbCrLf & _
                  "               UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + ((CANTIDAD - @CANTIDAD)* -1), " & vbCrLf & _
                  "               STOCKINICIAL = CANTIDAD + ((CANTIDAD - @CANTIDAD)* -1), " & vbCrLf & _
                  "               ULTIMOINVENTARIO = @FECHACIERRE , FECGRA = GETDATE() " & vbCrLf & _
                  "               WHERE CODSUCURSAL = @CODSUCURSAL AND CODPRODUCTO = @CODPRODUCTO " & vbCrLf & _
                  "           END " & vbCrLf & _
                  "       END " & vbCrLf & _
                  "       UPDATE PRODUCTOS SET COSTOANTERIOR = ULTIMOCOSTO, " & vbCrLf & _
                  "       ULTIMOCOSTO = @COSTOULTIMO " & vbCrLf & _
                  "       WHERE CODPRODUCTO = @CODPRODUCTO " & vbCrLf & _
                  " FETCH NEXT FROM CURSOR_INVENTARIO INTO @CODINVENTARIO, @CODPRODUCTO, @CANTIDAD, @COSTOULTIMO " & vbCrLf & _
                  " END " & vbCrLf & _
                  " CLOSE CURSOR_INVENTARIO " & vbCrLf & _
                  " DEALLOCATE CURSOR_INVENTARIO " & vbCrLf & _
                  " /*ACTUALIZA EL ESTADO DE TODOS LOS COMPROBANTES DE INVENTARIO*/ " & vbCrLf & _
                  " UPDATE INVENTARIO SET ESTADO = 1 " & vbCrLf & _
                  " WHERE CODSUCURSAL = @CODSUCURSAL " & vbCrLf & _
                  " AND ESTADO = 0 " & vbCrLf & _
                  " AND TIPOINVENTARIO = @TIPOINVENTARIO " & vbCrLf & _
                  " AND FECHAINVENTARIO = CAST(@FECHACIERRE AS DATETIME) " & vbCrLf & _
                  " /*BORRA DE DIFERENCIA INVENTARIO LOS PRODUCTOS QUE NO TIENEN MOVIMIENTOS Y NO FUERON INGRESADOS EN EL INVENTARIO */ " & vbCrLf & _
                  " /* DELETE FROM INVENTARIODIFERENCIA WHERE CODEMPRESA = @CODEMPRESA " & vbCrLf & _
                  " AND CODSUCURSAL = @CODSUCURSAL AND TIPOINVENTARIO = @TIPOINVENTARIO  " & vbCrLf & _
                  " AND FECHACIERRE = @FECHACIERRE  AND CANTIDADENCONTRADA = 0 AND STOCKACTUAL = 0 */ " & vbCrLf & _
                  " IF @CONTADOR > 0 AND @VENTASDIA = 1 " & vbCrLf & _
                  " BEGIN " & vbCrLf & _
                  "       DECLARE CURSOR_VENTA_INVENTARIO CURSOR FOR " & vbCrLf & _
                  "           SELECT VD.CODPRODUCTO AS CODPRODUCTO, SUM(VD.CANTIDADVENTA) AS CANTIDAD " & vbCrLf & _
                  "           FROM VENTASDETALLE VD " & vbCrLf & _
                  "           INNER JOIN VENTAS V ON V.CODVENTA = VD.CODVENTA " & vbCrLf & _
                  "           WHERE V.CODSUCURSAL = @CODSUCURSAL " & vbCrLf & _
                  "           AND V.FECHAVENTA = @FECHACIERRE " & vbCrLf & _
                  "           AND VD.CODPRODUCTO IN(SELECT ID.CODPRODUCTO " & vbCrLf & _
                  "           FROM INVENTARIODETALLE ID INNER JOIN INVENTARIO I ON I.CODINVENTARIO = ID.CODINVENTARIO " & _
                  "           AND I.FECHAINVENTARIO = @FECHACIERRE " & _
                  "           AND I.CODSUCURSAL = @CODSUCURSAL " & _
                  "           AND I.TIPOINVENTARIO = @TIPOINVENTARIO) " & vbCrLf & _
                  "       GROUP BY VD.CODPRODUCTO " & vbCrLf & _
                  "       ORDER BY CODPRODUCTO " & vbCrLf & _
                  "       OPEN CURSOR_VENTA_INVENTARIO " & vbCrLf & _
                  "       FETCH NEXT FROM CURSOR_VENTA_INVENTARIO INTO @CODPRODUCTO, @CANTIDAD " & vbCrLf & _
                  "       WHILE @@FETCH_STATUS = 0 " & vbCrLf & _
                  "       BEGIN " & vbCrLf & _
                  "           UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD  " & vbCrLf & _
                  "           WHERE CODPRODUCTO = @CODPRODUCTO " & vbCrLf & _
                  "           AND CODSUCURSAL = @CODSUCURSAL " & vbCrLf & _
                  "           FETCH NEXT FROM CURSOR_VENTA_INVENTARIO INTO @CODPRODUCTO, @CANTIDAD " & vbCrLf & _
                  "       END " & vbCrLf & _
                  "       CLOSE CURSOR_VENTA_INVENTARIO " & vbCrLf & _
                  "       DEALLOCATE CURSOR_VENTA_INVENTARIO " & vbCrLf & _
                  " END " & vbCrLf & _
                  " SELECT @CONTADOR AS CONTADOR "
            ' If any difference row was written and the type is 1, every PRODUCTOSUCURSAL row of
            ' the branch is zeroed, so the additions that follow rebuild stock from the counted
            ' lines. Each detail line of vouchers still at ESTADO 0 then adds 1 to the reset
            ' @CONTADOR and creates the branch row with its quantity, adds to it for type 1 (lines
            ' of 5 and 7 give 12), or for other types sets stock to it: 40 + ((40 - 25) * -1) =
            ' 25, so a later line of the same product replaces an earlier one.
            cmd.CommandText = sql
            ' Each line also copies ULTIMOCOSTO into COSTOANTERIOR and stores the line's cost as
            ' ULTIMOCOSTO; in the non-general branch STOCKINICIAL reads CANTIDAD as it was before
            ' the UPDATE, so it also ends at 25. Then every ESTADO 0 voucher of the branch, type
            ' and date is set to 1, and when lines were applied and ventasDia is 1, that date's
            ' sales of each counted product are subtracted from CANTIDAD. The batch ends by
            ' selecting @CONTADOR.
            dr = cmd.ExecuteReader

            Dim CONTADOR As Long
            If dr.HasRows = True Then
                dr.Read()
                CONTADOR = dr("CONTADOR")
                dr.Close()
            Else
                ' With no result row the method returns 2 without committing; the Finally block
                ' still runs.
                Return 2
            End If
            '*****************************AUDITORIA*********************************************************
            objAuditoria.InsertarMovimiento("Inventario", objFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigoSucursal, codigoEmpresa), vbCrLf & "CIERRE DE INVENTARIO GENERAL ", "", "", "", "", fecha, Now.ToShortDateString, "", "0", 0, 1, 0, 0, codigoUsuario, codigoEmpresa, cmd)

            ' Commit follows the audit; only then is the line count remapped for the caller.
            myTrans.Commit()
            ' Two applied lines return 3 and zero lines return 2, so 2 also covers the no-row exit
            ' above; other counts pass through, e.g. 5 lines return 5. The 2-to-3 check must come
            ' first: swapped, a count of 0 would become 2 and then 3.
            If CONTADOR = 2 Then
                CONTADOR = 3
            End If
            If CONTADOR = 0 Then
                CONTADOR = 2
            End If
            Return CONTADOR
        Catch ex As Exception
            ' Shows the full exception text in a message box before rolling back; this Rollback is
            ' not wrapped, so an exception from it leaves the method instead of returning -1.
            MsgBox(ex.ToString)
            myTrans.Rollback("CerrarInventario")
            Return -1
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Closes open counts like CierreInventarioGeneral, with these batch differences: vouchers are
    ''' not filtered by date, so every non-closed voucher of the branch and type is included; system
    ''' stock is read from PRODUCTOSUCURSAL.CANTIDAD, 0 when the row is missing, instead of from a
    ''' function; uncounted products get no difference row; and difference rows are inserted without
    ''' setting ESTADO. Results map as in the general close: 0 lines give 2, 2 lines give 3, failure
    ''' gives -1.
    ''' </summary>
    Public Function CierreInventarioParcial(ByVal codigoUsuario As Long, ByVal codigoEmpresa As Long, ByVal codigoSucursal As Integer, ByVal fecha As String, ByVal tipoInventario As Integer, ByVal ventasDia As Integer) As Long

        ser.Abrir(sqlc)
        ' Same transaction name as CierreInventarioGeneral; each call creates its own transaction,
        ' and the name only has to match the Rollback below.
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "CerrarInventario")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try
            cmd.Parameters.Clear()
            ' The date is used as @FECHACIERRE for the difference rows, ULTIMOINVENTARIO and the
            ' sales filter, not to choose which vouchers are closed.
            AgregarParametro("@pFecha", fecha)
            sql = ""
            ' The difference cursor groups counted lines by product across all open vouchers of
            ' the branch, and the left join to the branch row supplies current stock. Example:
            ' branch stock 50 and count lines of 20 and 25 store found 45 against stock 50. The
            ' zeroing for type 1 and the per-line stock and cost updates that follow work as in
            ' CierreInventarioGeneral, including the set-to-counted rule for other types.
            sql = " /*DECLARACION DE VARIABLES*/ " & vbCrLf & _
                  " DECLARE @CODPRODUCTO NUMERIC(18), " & vbCrLf & _
                  " @CANTIDADENCONTRADA NUMERIC(18,5), " & vbCrLf & _
                  " @CANTIDAD NUMERIC(18,5), " & vbCrLf & _
                  " @STOCKACTUAL NUMERIC(18,5), " & vbCrLf & _
                  " @COSTOULTIMO NUMERIC(18,5), " & vbCrLf & _
                  " @COSTOPPALCIERRE NUMERIC(18,5), " & vbCrLf & _
                  " @CODSUCURSAL NUMERIC(18), " & vbCrLf & _
                  " @CODIGO NUMERIC(18), " & vbCrLf & _
                  " @FECHACIERRE DATETIME, " & vbCrLf & _
                  " @TIPOINVENTARIO INTEGER, " & vbCrLf & _
                  " @CODUSUARIO NUMERIC(18), " & vbCrLf & _
                  " @CODEMPRESA NUMERIC(18), " & vbCrLf & _
                  " @CODINVENTARIO NUMERIC(18), " & vbCrLf & _
                  " @CONTADOR NUMERIC(18), " & vbCrLf & _
                  " @VENTASDIA NUMERIC(18) " & vbCrLf & _
                  " /*SETEO DE VARIABLES*/ " & vbCrLf & _
                  " SET @CODEMPRESA = " & codigoEmpresa & " " & vbCrLf & _
                  " SET @CODSUCURSAL = " & codigoSucursal & " " & vbCrLf & _
                  " SET @CODUSUARIO = " & codigoUsuario & " " & vbCrLf & _
                  " SET @FECHACIERRE = CAST(@pFecha AS DATETIME) " & vbCrLf & _
                  " SET @TIPOINVENTARIO =  " & tipoInventario & " " & vbCrLf & _
                  " SET @CONTADOR = 0 " & vbCrLf & _
                  " SET @VENTASDIA = " & ventasDia & " " & vbCrLf & _
                  " " & _
                  " /*CURSOR DE INVENTARIO*/ " & vbCrLf & _
                  " DECLARE CURSOR_DIFERENCIA_INVENTARIO CURSOR FOR " & vbCrLf & _
                  "       SELECT MAX(INVD.CODPRODUCTO) AS CODPRODUCTO, " & vbCrLf & _
                  "       SUM(INVD.CANTIDAD) AS CANTIDADENCONTRADA, " & vbCrLf & _
                  "       ISNULL(MAX(PS.CANTIDAD), 0) AS STOCKACTUAL, " & vbCrLf & _
                  "       ISNULL(MAX(INVD.COSTOPP), 0) AS COSTOULTIMO, " & vbCrLf & _
                  "       CASE ISNULL(MAX(INVD.COSTOPP), 0) " & vbCrLf & _
                  "       WHEN 0 THEN MAX(INVD.COSTOULTIMO) " & vbCrLf & _
                  "       ELSE MAX(INVD.COSTOPP) END  AS COSTOPPALCIERRE " & vbCrLf & _
                  "       FROM INVENTARIO I INNER JOIN INVENTARIODETALLE INVD ON I.CODINVENTARIO = INVD.CODINVENTARIO " & vbCrLf & _
                  "       INNER JOIN PRODUCTOS P ON INVD.CODPRODUCTO = P.CODPRODUCTO " & vbCrLf & _
                  "       LEFT OUTER JOIN PRODUCTOSUCURSAL PS ON P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = I.CODSUCURSAL " & vbCrLf & _
                  "       WHERE I.ESTADO <> 1 " & vbCrLf & _
                  "       AND I.TIPOINVENTARIO = @TIPOINVENTARIO " & vbCrLf & _
                  "       AND I.CODSUCURSAL = @CODSUCURSAL " & vbCrLf & _
                  "       AND I.CODEMPRESA =  @CODEMPRESA " & vbCrLf & _
                  "       GROUP BY INVD.CODPRODUCTO " & vbCrLf & _
                  " OPEN CURSOR_DIFERENCIA_INVENTARIO " & vbCrLf & _
                  " FETCH NEXT FROM CURSOR_DIFERENCIA_INVENTARIO INTO @CODPRODUCTO, @CANTIDADENCONTRADA, @STOCKACTUAL, @COSTOULTIMO, @COSTOPPALCIERRE " & vbCrLf & _
                  " WHILE @@FETCH_STATUS = 0 " & vbCrLf & _
                  " BEGIN " & vbCrLf & _
                  "       SET @CONTADOR = @CONTADOR + 10 " & vbCrLf & _
                  "       SET @CODIGO = (SELECT ISNULL(MAX(CODDIFERENCIA),0) + 1 FROM INVENTARIODIFERENCIA) " & vbCrLf & _
                  "       INSERT INTO INVENTARIODIFERENCIA(CODDIFERENCIA, CODSUCURSAL, CODPRODUCTO, FECHACIERRE, " & vbCrLf & _
                  "       CANTIDADENCONTRADA, STOCKACTUAL, COSTOPPALCIERRE, TIPOINVENTARIO, CODUSUARIO, CODEMPRESA,FECGRA) " & vbCrLf & _
                  "       VALUES(@CODIGO, @CODSUCURSAL, @CODPRODUCTO, @FECHACIERRE, " & vbCrLf & _
                  "       @CANTIDADENCONTRADA, @STOCKACTUAL, @COSTOPPALCIERRE, @TIPOINVENTARIO, @CODUSUARIO, @CODEMPRESA, GETDATE()) " & vbCrLf & _
                  " FETCH NEXT FROM CURSOR_DIFERENCIA_INVENTARIO INTO @CODPRODUCTO, @CANTIDADENCONTRADA, @STOCKACTUAL, @COSTOULTIMO, @COSTOPPALCIERRE " & vbCrLf & _
                  " END " & vbCrLf & _
                  " CLOSE CURSOR_DIFERENCIA_INVENTARIO " & vbCrLf & _
                  " DEALLOCATE CURSOR_DIFERENCIA_INVENTARIO " & vbCrLf & _
                  " " & _
                  " /*VERIFICA SI FUERON INSERTADOS REGISTROS EN LA TABLA INVENTARIODIFERENCIA*/ " & vbCrLf & _
                  " IF @CONTADOR > 0 AND @TIPOINVENTARIO = 1 " & vbCrLf & _
                  " BEGIN " & vbCrLf & _
                  " /*ACTUALIZA PRODUCTOSUCURSAL DE TODOS LOS PRODUCTOS*/ " & vbCrLf & _
                  "       UPDATE PRODUCTOSUCURSAL SET CANTIDAD = 0, STOCKINICIAL = 0, ULTIMOINVENTARIO = @FECHACIERRE " & vbCrLf & _
                  "       WHERE CODSUCURSAL = @CODSUCURSAL " & vbCrLf & _
                  " END " & vbCrLf & _
                  " " & _
                  " SET @CONTADOR = 0 " & vbCrLf & _
                  " DECLARE CURSOR_INVENTARIO CURSOR FOR " & vbCrLf & _
                  "       SELECT I.CODINVENTARIO AS CODINVENTARIO, D.CODPRODUCTO AS CODPRODUCTO, " & vbCrLf & _
                  "       D.CANTIDAD AS CANTIDAD, D.COSTOULTIMO AS COSTO " & vbCrLf & _
                  "       FROM INVENTARIODETALLE D INNER JOIN INVENTARIO I ON D.CODINVENTARIO = I.CODINVENTARIO " & vbCrLf & _
                  "       WHERE I.ESTADO = 0 " & vbCrLf & _
                  "       AND I.TIPOINVENTARIO = @TIPOINVENTARIO " & vbCrLf & _
                  "       AND I.CODSUCURSAL = @CODSUCURSAL " & vbCrLf & _
                  " OPEN CURSOR_INVENTARIO " & vbCrLf & _
                  " FETCH NEXT FROM CURSOR_INVENTARIO INTO @CODINVENTARIO, @CODPRODUCTO, @CANTIDAD, @COSTOULTIMO " & vbCrLf & _
                  " WHILE @@FETCH_STATUS = 0 " & vbCrLf & _
                  " BEGIN " & vbCrLf & _
                  "       SET @CONTADOR = @CONTADOR + 1 " & vbCrLf & _
                  "       IF NOT EXISTS(SELECT CODPRODUCTO FROM PRODUCTOSUCURSAL " & vbCrLf & _
                  "       WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL) " & vbCrLf & _
                  "       BEGIN " & vbCrLf & _
                  "           INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) " & vbCrLf & _
                  "           VALUES(@CODPRODUCTO, @CODSUCURSAL, @CANTIDAD, @CANTIDAD, @FECHACIERRE, GETDATE()) " & vbCrLf & _
                  "       END " & vbCrLf & _
                  "       ELSE " & vbCrLf & _
                  "       BEGIN " & vbCrLf & _
                  "           IF @TIPOINVENTARIO = 1 " & vbCrLf & _
                  "           BEGIN " & vbCrLf & _
                  "               UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD, " & vbCrLf & _
                  "               STOCKINICIAL = STOCKINICIAL + @CANTIDAD, " & vbCrLf & _
                  "               ULTIMOINVENTARIO = @FECHACIERRE, " & vbCrLf & _
                  "               FECGRA = GETDATE() " & vbCrLf & _
                  "               WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL " & vbCrLf & _
                  "           END " & vbCrLf & _
                  "           ELSE " & vbCrLf & _
                  "           BEGIN " & vbCrLf & _
                  "               UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + ((CANTIDAD - @CANTIDAD)* -1), " & vbCrLf & _
                  "               STOCKINICIAL = CANTIDAD + ((CANTIDAD - @CANTIDAD)* -1), " & vbCrLf & _
                  "               ULTIMOINVENTARIO = @FECHACIERRE , FECGRA = GETDATE() " & vbCrLf & _
                  "               WHERE CODSUCURSAL = @CODSUCURSAL AND CODPRODUCTO = @CODPRODUCTO " & vbCrLf & _
                  "           END " & vbCrLf & _
                  "       END " & vbCrLf & _
                  "       UPDATE PRODUCTOS SET COSTOANTERIOR = ULTIMOCOSTO, " & vbCrLf & _
                  "       ULTIMOCOSTO = @COSTOULTIMO " & vbCrLf & _
                  "       WHERE CODPRODUCTO = @CODPRODUCTO " & vbCrLf & _
                  " FETCH NEXT FROM CURSOR_INVENTARIO INTO @CODINVENTARIO, @CODPRODUCTO, @CANTIDAD, @COSTOULTIMO " & vbCrLf & _
                  " END " & vbCrLf & _
                  " CLOSE CURSOR_INVENTARIO " & vbCrLf & _
                  " DEALLOCATE CURSOR_INVENTARIO " & vbCrLf & _
                  " /*ACTUALIZA EL ESTADO DE TODOS LOS COMPROBANTES DE INVENTARIO*/ " & vbCrLf & _
                  " UPDATE INVENTARIO SET ESTADO = 1 " & vbCrLf & _
                  " WHERE CODSUCURSAL = @CODSUCURSAL " & vbCrLf & _
                  " AND ESTADO = 0 " & vbCrLf & _
                  " AND TIPOINVENTARIO = @TIPOINVENTARIO " & vbCrLf & _
                  " IF @CONTADOR > 0 AND @VENTASDIA = 1 " & vbCrLf & _
                  " BEGIN " & vbCrLf & _
                  "       DECLARE CURSOR_VENTA_INVENTARIO CURSOR FOR " & vbCrLf & _
                  "           SELECT VD.CODPRODUCTO AS CODPRODUCTO, SUM(VD.CANTIDADVENTA) AS CANTIDAD " & vbCrLf & _
                  "           FROM VENTASDETALLE VD " & vbCrLf & _
                  "           INNER JOIN VENTAS V ON V.CODVENTA = VD.CODVENTA " & vbCrLf & _
                  "           WHERE V.CODSUCURSAL = @CODSUCURSAL " & vbCrLf & _
                  "           AND V.FECHAVENTA = @FECHACIERRE " & vbCrLf & _
                  "           AND VD.CODPRODUCTO IN(SELECT ID.CODPRODUCTO " & vbCrLf & _
                  "           FROM INVENTARIODETALLE ID INNER JOIN INVENTARIO I ON I.CODINVENTARIO = ID.CODINVENTARIO " & _
                  "           AND I.FECHAINVENTARIO = @FECHACIERRE " & _
                  "           AND I.CODSUCURSAL = @CODSUCURSAL " & _
                  "           AND I.TIPOINVENTARIO = @TIPOINVENTARIO) " & vbCrLf & _
                  "           GROUP BY VD.CODPRODUCTO " & vbCrLf & _
                  "           ORDER BY CODPRODUCTO " & vbCrLf & _
                  "       OPEN CURSOR_VENTA_INVENTARIO " & vbCrLf & _
                  "       FETCH NEXT FROM CURSOR_VENTA_INVENTARIO INTO @CODPRODUCTO, @CANTIDAD " & vbCrLf & _
                  "       WHILE @@FETCH_STATUS = 0 " & vbCrLf & _
                  "       BEGIN " & vbCrLf & _
                  "           UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD  " & vbCrLf & _
                  "           WHERE CODPRODUCTO = @CODPRODUCTO " & vbCrLf & _
                  "           AND CODSUCURSAL = @CODSUCURSAL " & vbCrLf & _
                  "           FETCH NEXT FROM CURSOR_VENTA_INVENTARIO INTO @CODPRODUCTO, @CANTIDAD " & vbCrLf & _
                  "       END " & vbCrLf & _
                  "       CLOSE CURSOR_VENTA_INVENTARIO " & vbCrLf & _
                  "       DEALLOCATE CURSOR_VENTA_INVENTARIO " & vbCrLf & _
                  " END " & vbCrLf & _
                  " SELECT @CONTADOR AS CONTADOR "
            ' The final SELECT returns @CONTADOR, the number of lines applied; the vouchers closed
            ' are every ESTADO 0 voucher of the branch and type, regardless of date.
            cmd.CommandText = sql
            dr = cmd.ExecuteReader

            Dim CONTADOR As Long
            If dr.HasRows = True Then
                dr.Read()
                CONTADOR = dr("CONTADOR")
                dr.Close()
            Else
                ' No result row: returns 2 without committing, as in the general close.
                Return 2
            End If
            '****************************AUDITORIA******************************************

            objAuditoria.InsertarMovimiento("Inventario", objFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigoSucursal, codigoEmpresa), "CIERRE DE INVENTARIO PARCIAL ", "", "", "", "", fecha, Now.ToShortDateString, "", "0", 0, 1, 0, 0, codigoUsuario, codigoEmpresa, cmd)

            myTrans.Commit()
            ' Same remapping as the general close: 2 lines become 3, then 0 lines become 2.
            If CONTADOR = 2 Then
                CONTADOR = 3
            End If
            If CONTADOR = 0 Then
                CONTADOR = 2
            End If
            Return CONTADOR
        Catch ex As Exception
            ' Same error path as the general close: message box, unguarded rollback, -1.
            MsgBox(ex.ToString)
            myTrans.Rollback("CerrarInventario")
            Return -1
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Closes the counted vouchers of one date without rebuilding stock from the count: it records
    ''' a difference per counted product, books each difference as an adjustment voucher (AJUSTE
    ''' with AJUSTEDETALLE lines), and moves PRODUCTOSUCURSAL.CANTIDAD by exactly that difference.
    ''' CODSUBPRODUCTO is left out of the differences; CODPOLLITO and CODPOLLO go to
    ''' FN_STOCK_SUCURSAL. Adjustments are grouped into one voucher per direction and stock account.
    ''' Returns the line count with the same 0-to-2 and 2-to-3 mapping, or -1 after rollback.
    ''' </summary>
    Public Function CierreInventarioParcialConAjuste(ByVal codigoUsuario As Long, ByVal codigoEmpresa As Long, ByVal codigoSucursal As Integer, ByVal fecha As String, ByVal tipoInventario As Integer, ByVal ventasDia As Integer, ByVal CODPOLLITO As Long, ByVal CODPOLLO As Long, ByVal CODSUBPRODUCTO As Long) As Long

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "CerrarInvParcial")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
        ' Text for the first day of fecha's month, used as ULTIMOINVENTARIO when a branch row has
        ' to be created. CDate parses fecha with the current culture; a date in month 7 gives
        ' "01/7/" plus its year, with the month not zero-padded.
        Dim fechaActual As String = "01/" & CDate(fecha).Month.ToString & "/" & CDate(fecha).Year.ToString
        Dim codigoMoneda As Long
        ' These lookups run inside the Try. An exception here is handled by the Catch and
        ' Finally below. Rows(0) throws when no rate row comes back.
        codigoMoneda = objFuncion.Validar_Tabla("MONEDA1", "CONFIGURACION", "CODEMPRESA", codigoEmpresa, codigoEmpresa)
        ' Rate table for the configured currency on today's date (Now), not on the closing date;
        ' Rows(0) of the table named "Table" supplies both selling rates.
        Dim dtCotizacion As New DataTable
        dtCotizacion = objFuncion.Moneda_Cotizacion(codigoEmpresa, codigoMoneda, Now.ToShortDateString).Tables("Table")
        Dim Cotizacion1venta As String
        Dim Cotizacion2venta As String
        Cotizacion1venta = dtCotizacion.Rows(0).Item("Cotizacion1venta")
        ' Rates become SQL numeric literals by dropping dots and then turning commas into dots:
        ' "1.234,56" becomes "1234,56" and then "1234.56". They are pasted into every AJUSTE
        ' insert below.
        Cotizacion1venta = Cotizacion1venta.Replace(".", "")
        Cotizacion1venta = Cotizacion1venta.Replace(",", ".")
        Cotizacion2venta = dtCotizacion.Rows(0).Item("Cotizacion2venta")
        Cotizacion2venta = Cotizacion2venta.Replace(".", "")
        Cotizacion2venta = Cotizacion2venta.Replace(",", ".")
            ' Parameters are cleared before binding @pFecha, which this batch, the adjustment
            ' query and every AJUSTE header insert (as FECHAAJUSTE) all reuse.
            cmd.Parameters.Clear()
            AgregarParametro("@pFecha", fecha)
            sql = ""
            ' Difference cursor: one row per product counted in non-closed vouchers of the date,
            ' excluding CODSUBPRODUCTO, with stock from FN_STOCK_SUCURSAL. Rows go into
            ' INVENTARIODIFERENCIA with ESTADO 0, which the adjustment query below selects and the
            ' final loop later sets to 1, plus COSTOULTIMOCIERRE from the count's last cost.
            ' Unlike the other closes, branch rows are not zeroed here, and products missing from
            ' the count get no difference row.
            sql = " /*DECLARACION DE VARIABLES*/ " & vbCrLf & _
                  " DECLARE @CODPRODUCTO NUMERIC(18), " & vbCrLf & _
                  " @CANTIDADENCONTRADA NUMERIC(18,5), " & vbCrLf & _
                  " @CANTIDAD NUMERIC(18,5), " & vbCrLf & _
                  " @STOCKACTUAL NUMERIC(18,5), " & vbCrLf & _
                  " @COSTOULTIMO NUMERIC(18,5), " & vbCrLf & _
                  " @COSTOPPALCIERRE NUMERIC(18,5), " & vbCrLf & _
                  " @CODSUCURSAL NUMERIC(18), " & vbCrLf & _
                  " @CODIGO NUMERIC(18), " & vbCrLf & _
                  " @FECHACIERRE DATETIME, " & vbCrLf & _
                  " @TIPOINVENTARIO INTEGER, " & vbCrLf & _
                  " @CODUSUARIO NUMERIC(18), " & vbCrLf & _
                  " @CODEMPRESA NUMERIC(18), " & vbCrLf & _
                  " @CODINVENTARIO NUMERIC(18), " & vbCrLf & _
                  " @CONTADOR NUMERIC(18), " & vbCrLf & _
                  " @VENTASDIA NUMERIC(18), " & vbCrLf & _
                  " @CODMONEDA NUMERIC(9), @CODMONEDAPRODUCTO NUMERIC(9), " & vbCrLf & _
                  " @COTIZACION1 NUMERIC(18,5), @COTIZACION2 NUMERIC(18,5), @ORDENPRO INT " & vbCrLf & _
                  " /*SETEO DE VARIABLES*/ " & vbCrLf & _
                  " SET @CODEMPRESA = " & codigoEmpresa & " " & vbCrLf & _
                  " SET @CODSUCURSAL = " & codigoSucursal & " " & vbCrLf & _
                  " SET @CODUSUARIO = " & codigoUsuario & " " & vbCrLf & _
                  " SET @FECHACIERRE = CAST(@pFecha AS DATETIME) " & vbCrLf & _
                  " SET @TIPOINVENTARIO =  " & tipoInventario & " " & vbCrLf & _
                  " SET @CONTADOR = 0 " & vbCrLf & _
                  " SET @VENTASDIA = " & ventasDia & " " & vbCrLf & _
                  " " & _
                  " /*CURSOR DE INVENTARIO*/ " & vbCrLf & _
                  " DECLARE CURSOR_DIFERENCIA_INVENTARIO CURSOR FOR " & vbCrLf & _
                  "       SELECT 1 AS ORDEN, MAX(INVD.CODPRODUCTO) AS CODPRODUCTO, " & vbCrLf & _
                  "       SUM(INVD.CANTIDAD) AS CANTIDADENCONTRADA, " & vbCrLf & _
                  "   DBO.FN_STOCK_SUCURSAL(MAX(I.CODSUCURSAL), INVD.CODPRODUCTO, MAX(I.FECHAINVENTARIO), " & CODPOLLITO & ", " & CODPOLLO & ") AS STOCKACTUAL, " & vbCrLf & _
                  "       ISNULL(MAX(INVD.COSTOULTIMO), 0) AS COSTOULTIMO, " & vbCrLf & _
                  "       CASE ISNULL(MAX(INVD.COSTOPP), 0) " & vbCrLf & _
                  "       WHEN 0 THEN MAX(INVD.COSTOULTIMO) " & vbCrLf & _
                  "       ELSE MAX(INVD.COSTOPP) END  AS COSTOPPALCIERRE " & vbCrLf & _
                  "       FROM INVENTARIO I INNER JOIN INVENTARIODETALLE INVD ON I.CODINVENTARIO = INVD.CODINVENTARIO " & vbCrLf & _
                  "       INNER JOIN PRODUCTOS P ON INVD.CODPRODUCTO = P.CODPRODUCTO " & vbCrLf & _
                  "  LEFT OUTER JOIN FAMILIA F ON P.CODFAMILIA = F.CODFAMILIA " & _
                  "       WHERE I.ESTADO <> 1 " & vbCrLf & _
                  "       AND I.TIPOINVENTARIO = @TIPOINVENTARIO " & vbCrLf & _
                  "       AND I.CODSUCURSAL = @CODSUCURSAL " & vbCrLf & _
                  "       AND I.CODEMPRESA =  @CODEMPRESA " & vbCrLf & _
                  "       AND I.FECHAINVENTARIO = CAST(@FECHACIERRE AS DATETIME) AND P.CODPRODUCTO <> " & CODSUBPRODUCTO & vbCrLf & _
                  "       GROUP BY INVD.CODPRODUCTO " & vbCrLf & _
                  "/* COMENTADO PARA QUE SOLO TOME LO CARGADO EN EL INVENTARIO 30_05_2013 UNION ALL /* PRODUCTOS QUE NO SE INGRESARON EN EL INVENTARIO */ " & vbCrLf & _
                  "        SELECT 2 AS ORDEN, PS.CODPRODUCTO AS CODPRODUCTO, " & vbCrLf & _
                  "        0 AS CANTIDADENCONTRADA, " & vbCrLf & _
                  "     DBO.FN_STOCK_SUCURSAL(PS.CODSUCURSAL, PS.CODPRODUCTO, @FECHACIERRE, " & CODPOLLITO & ", " & CODPOLLO & ") AS STOCKACTUAL, " & _
                  "        ISNULL(P.ULTIMOCOSTO, 0) AS COSTOULTIMO, " & vbCrLf & _
                  "        " & vbCrLf & _
                  "ISNULL((SELECT ISNULL(MAX(CP.COSTOPROMEDIO),0) FROM COSTOPROMEDIO CP WHERE CP.CODPRODUCTO = P.CODPRODUCTO " & vbCrLf & _
                  "AND CP.FECHA = (SELECT ISNULL(MAX(CP.FECHA),'') FROM COSTOPROMEDIO CP WHERE CP.CODPRODUCTO = P.CODPRODUCTO AND CP.FECHA <=  @FECHACIERRE) " & vbCrLf & _
                  ")    ,0)  AS COSTOPPALCIERRE " & vbCrLf & _
                  "        FROM PRODUCTOSUCURSAL PS " & vbCrLf & _
                  "        INNER JOIN PRODUCTOS P ON PS.CODPRODUCTO = P.CODPRODUCTO " & vbCrLf & _
                  "  LEFT OUTER JOIN FAMILIA F ON P.CODFAMILIA = F.CODFAMILIA " & _
                  "        WHERE PS.CODSUCURSAL = @CODSUCURSAL " & vbCrLf & _
                  "        AND P.CODEMPRESA = @CODEMPRESA " & vbCrLf & _
                  "        AND P.PRODUCTOACTIVO = 1 AND P.ACTUALIZARSTOCK = 1 " & vbCrLf & _
                  "        AND P.CODPRODUCTO NOT IN((SELECT DISTINCT INVD.CODPRODUCTO " & vbCrLf & _
                  "        FROM INVENTARIO I INNER JOIN INVENTARIODETALLE INVD ON I.CODINVENTARIO = INVD.CODINVENTARIO " & vbCrLf & _
                  "        INNER JOIN PRODUCTOS P ON INVD.CODPRODUCTO = P.CODPRODUCTO " & vbCrLf & _
                  "        WHERE I.ESTADO <> 1 " & vbCrLf & _
                  "        AND I.TIPOINVENTARIO = @TIPOINVENTARIO " & vbCrLf & _
                  "        AND I.CODSUCURSAL = @CODSUCURSAL " & vbCrLf & _
                  "        AND I.CODEMPRESA =  @CODEMPRESA " & vbCrLf & _
                  "        AND I.FECHAINVENTARIO = CAST(@FECHACIERRE AS DATETIME))) AND P.CODPRODUCTO <> " & CODSUBPRODUCTO & "  */ " & vbCrLf & _
                  " OPEN CURSOR_DIFERENCIA_INVENTARIO " & vbCrLf & _
                  " FETCH NEXT FROM CURSOR_DIFERENCIA_INVENTARIO INTO @ORDENPRO, @CODPRODUCTO, @CANTIDADENCONTRADA, @STOCKACTUAL, @COSTOULTIMO, @COSTOPPALCIERRE " & vbCrLf & _
                  " WHILE @@FETCH_STATUS = 0 " & vbCrLf & _
                  " BEGIN " & vbCrLf & _
                  "       SET @CONTADOR = @CONTADOR + 10 " & vbCrLf & _
                  "       SET @CODIGO = (SELECT ISNULL(MAX(CODDIFERENCIA),0) + 1 FROM INVENTARIODIFERENCIA) " & vbCrLf & _
                  "       INSERT INTO INVENTARIODIFERENCIA(CODDIFERENCIA, CODSUCURSAL, CODPRODUCTO, FECHACIERRE, " & vbCrLf & _
                  "       CANTIDADENCONTRADA, STOCKACTUAL, COSTOPPALCIERRE, TIPOINVENTARIO, CODUSUARIO, CODEMPRESA,FECGRA, ESTADO, COSTOULTIMOCIERRE) " & vbCrLf & _
                  "       VALUES(@CODIGO, @CODSUCURSAL, @CODPRODUCTO, @FECHACIERRE, " & vbCrLf & _
                  "       @CANTIDADENCONTRADA, @STOCKACTUAL, @COSTOPPALCIERRE, @TIPOINVENTARIO, @CODUSUARIO, @CODEMPRESA, GETDATE(),0, @COSTOULTIMO) " & vbCrLf & _
                  " FETCH NEXT FROM CURSOR_DIFERENCIA_INVENTARIO INTO @ORDENPRO, @CODPRODUCTO, @CANTIDADENCONTRADA, @STOCKACTUAL, @COSTOULTIMO, @COSTOPPALCIERRE " & vbCrLf & _
                  " END " & vbCrLf & _
                  " CLOSE CURSOR_DIFERENCIA_INVENTARIO " & vbCrLf & _
                  " DEALLOCATE CURSOR_DIFERENCIA_INVENTARIO " & vbCrLf & _
                  " " & _
                  " SET @CONTADOR = 0 " & vbCrLf & _
                  " DECLARE CURSOR_INVENTARIO CURSOR FOR " & vbCrLf & _
                  "       SELECT I.CODINVENTARIO AS CODINVENTARIO, D.CODPRODUCTO AS CODPRODUCTO, " & vbCrLf & _
                  "       D.CANTIDAD AS CANTIDAD, D.COSTOULTIMO AS COSTO,  " & vbCrLf & _
                  "       P.CODMONEDA AS CODMONEDAPRODUCTO, I.CODMONEDA AS CODMONEDA, " & vbCrLf & _
                  "       I.COTIZACION1 AS COTIZACION1, I.COTIZACION2 AS COTIZACION2   " & vbCrLf & _
                  "       FROM INVENTARIODETALLE D " & _
                  "       INNER JOIN INVENTARIO I ON D.CODINVENTARIO = I.CODINVENTARIO " & vbCrLf & _
                  "       INNER JOIN PRODUCTOS P ON D.CODPRODUCTO = P.CODPRODUCTO " & vbCrLf & _
                  "       WHERE I.ESTADO = 0 " & vbCrLf & _
                  "       AND I.TIPOINVENTARIO = @TIPOINVENTARIO " & vbCrLf & _
                  "       AND I.CODSUCURSAL = @CODSUCURSAL " & vbCrLf & _
                  "       AND I.FECHAINVENTARIO = CAST(@FECHACIERRE AS DATETIME) " & vbCrLf & _
                  " OPEN CURSOR_INVENTARIO " & vbCrLf & _
                  " FETCH NEXT FROM CURSOR_INVENTARIO INTO @CODINVENTARIO, @CODPRODUCTO, @CANTIDAD, @COSTOULTIMO, @CODMONEDAPRODUCTO, @CODMONEDA, @COTIZACION1, @COTIZACION2  " & vbCrLf & _
                  " WHILE @@FETCH_STATUS = 0 " & vbCrLf & _
                  " BEGIN " & vbCrLf & _
                  "       SET @CONTADOR = @CONTADOR + 1 " & vbCrLf & _
                  "       IF NOT EXISTS(SELECT CODPRODUCTO FROM PRODUCTOSUCURSAL " & vbCrLf & _
                  "       WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL) " & vbCrLf & _
                  "       BEGIN   /* Beldaren - 03012019 se pone 0 en vez de la cantidad porque mas abajo actualiza y duplica si es la primera vez que se hace el inventario */" & vbCrLf & _
                  "     INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, ULTIMOINVENTARIO, FECGRA) " & vbCrLf & _
                  "     VALUES(@CODPRODUCTO, @CODSUCURSAL, /*@CANTIDAD*/ 0, 0, '" & fechaActual & "' , GETDATE()) " & vbCrLf & _
                  "       END " & vbCrLf & _
                  "       /* ELSE " & vbCrLf & _
                  "       BEGIN " & vbCrLf & _
                  "           IF @TIPOINVENTARIO = 0 " & vbCrLf & _
                  "           BEGIN " & vbCrLf & _
                  "               UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + @CANTIDAD, " & vbCrLf & _
                  "               FECGRA = GETDATE() " & vbCrLf & _
                  "               WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL " & vbCrLf & _
                  "           END " & vbCrLf & _
                  "           ELSE " & vbCrLf & _
                  "           BEGIN " & vbCrLf & _
                  "               UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + ((CANTIDAD - @CANTIDAD)* -1), " & vbCrLf & _
                  "               FECGRA = GETDATE() " & vbCrLf & _
                  "               WHERE CODSUCURSAL = @CODSUCURSAL AND CODPRODUCTO = @CODPRODUCTO " & vbCrLf & _
                  "           END " & vbCrLf & _
                  "       END */ " & vbCrLf & _
                  "       IF @CODMONEDA <> @CODMONEDAPRODUCTO " & vbCrLf & _
                  "       BEGIN " & vbCrLf & _
                  "           SET @COSTOULTIMO = ROUND(@COSTOULTIMO * @COTIZACION1 / @COTIZACION2,2)  " & vbCrLf & _
                  "       END " & vbCrLf & _
                  "     /*  UPDATE PRODUCTOS SET COSTOANTERIOR = ULTIMOCOSTO, " & vbCrLf & _
                  "       ULTIMOCOSTO = @COSTOULTIMO " & vbCrLf & _
                  "       WHERE CODPRODUCTO = @CODPRODUCTO */ " & vbCrLf & _
                  " FETCH NEXT FROM CURSOR_INVENTARIO INTO @CODINVENTARIO, @CODPRODUCTO, @CANTIDAD, @COSTOULTIMO, @CODMONEDAPRODUCTO, @CODMONEDA, @COTIZACION1, @COTIZACION2  " & vbCrLf & _
                  " END " & vbCrLf & _
                  " CLOSE CURSOR_INVENTARIO " & vbCrLf & _
                  " DEALLOCATE CURSOR_INVENTARIO " & vbCrLf & _
                  " /*ACTUALIZA EL ESTADO DE TODOS LOS COMPROBANTES DE INVENTARIO*/ " & vbCrLf & _
                  " UPDATE INVENTARIO SET ESTADO = 1 " & vbCrLf & _
                  " WHERE CODSUCURSAL = @CODSUCURSAL " & vbCrLf & _
                  " AND ESTADO = 0 " & vbCrLf & _
                  " AND TIPOINVENTARIO = @TIPOINVENTARIO " & vbCrLf & _
                  " AND FECHAINVENTARIO = CAST(@FECHACIERRE AS DATETIME) " & vbCrLf & _
                  " " & vbCrLf & _
                  " IF @CONTADOR > 0 AND @VENTASDIA = 5 /*PARA QUE NO SE USE*/" & vbCrLf & _
                  " BEGIN " & vbCrLf & _
                  "       DECLARE CURSOR_VENTA_INVENTARIO CURSOR FOR " & vbCrLf & _
                  "           SELECT VD.CODPRODUCTO AS CODPRODUCTO, SUM(VD.CANTIDADVENTA) AS CANTIDAD " & vbCrLf & _
                  "           FROM VENTASDETALLE VD " & vbCrLf & _
                  "           INNER JOIN VENTAS V ON V.CODVENTA = VD.CODVENTA " & vbCrLf & _
                  "           WHERE V.CODSUCURSAL = @CODSUCURSAL " & vbCrLf & _
                  "           AND V.FECHAVENTA = @FECHACIERRE " & vbCrLf & _
                  "           AND VD.CODPRODUCTO IN(SELECT ID.CODPRODUCTO " & vbCrLf & _
                  "           FROM INVENTARIODETALLE ID INNER JOIN INVENTARIO I ON I.CODINVENTARIO = ID.CODINVENTARIO " & _
                  "           AND I.FECHAINVENTARIO = @FECHACIERRE " & _
                  "           AND I.CODSUCURSAL = @CODSUCURSAL " & _
                  "           AND I.TIPOINVENTARIO = @TIPOINVENTARIO) " & vbCrLf & _
                  "       GROUP BY VD.CODPRODUCTO " & vbCrLf & _
                  "       ORDER BY CODPRODUCTO " & vbCrLf & _
                  "       OPEN CURSOR_VENTA_INVENTARIO " & vbCrLf & _
                  "       FETCH NEXT FROM CURSOR_VENTA_INVENTARIO INTO @CODPRODUCTO, @CANTIDAD " & vbCrLf & _
                  "       WHILE @@FETCH_STATUS = 0 " & vbCrLf & _
                  "       BEGIN " & vbCrLf & _
                  "           UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @CANTIDAD  " & vbCrLf & _
                  "           WHERE CODPRODUCTO = @CODPRODUCTO " & vbCrLf & _
                  "           AND CODSUCURSAL = @CODSUCURSAL " & vbCrLf & _
                  "           FETCH NEXT FROM CURSOR_VENTA_INVENTARIO INTO @CODPRODUCTO, @CANTIDAD " & vbCrLf & _
                  "       END " & vbCrLf & _
                  "       CLOSE CURSOR_VENTA_INVENTARIO " & vbCrLf & _
                  "       DEALLOCATE CURSOR_VENTA_INVENTARIO " & vbCrLf & _
                  " END " & vbCrLf & _
                  " SELECT @CONTADOR AS CONTADOR "
            ' Second cursor, per detail line of ESTADO 0 vouchers of the date: it adds 1 to
            ' @CONTADOR and, when the branch has no PRODUCTOSUCURSAL row for the product, inserts
            ' one with quantity 0 and the first-of-month date, so the stock UPDATE of the
            ' adjustments below finds a row to change. Then every ESTADO 0 voucher of the branch,
            ' type and date is set to 1, and @CONTADOR is selected.
            cmd.CommandText = sql
            ' The timeout is in seconds and set on the shared command, so it stays in force for
            ' the adjustment statements below and for later calls on this instance.
            cmd.CommandTimeout = 300000
            ' The reader returns the single @CONTADOR row; it is closed before the adjustment
            ' query reuses the command.
            dr = cmd.ExecuteReader

            Dim CONTADOR As Long
            Dim dt As New DataTable
            If dr.HasRows = True Then
                dr.Read()
                CONTADOR = dr("CONTADOR")
                dr.Close()
                dt.Rows.Clear()
                sql = ""
                ' Reads every difference still at ESTADO 0 for this company, branch and date.
                ' ORDEN 1 rows have found above stock with DIFERENCIA = found - stock; ORDEN 2
                ' rows the reverse, so DIFERENCIA is always positive, and products whose found
                ' equals stock are left out. Sorting by ORDEN then CODPLANCUENTA puts rows sharing
                ' a voucher next to each other. Example: found 30 and stock 42 give ORDEN 2 with
                ' DIFERENCIA 12.
                sql = "/*Ajuste Positivo*/ SELECT 1 AS ORDEN, C.CODSUCURSAL AS CODSUCURSAL, CONVERT(VARCHAR(10),C.FECHACIERRE,103) AS FECHACIERRE, " & _
                        " C.CODPRODUCTO AS CODPRODUCTO, " & _
                        " C.CANTIDADENCONTRADA AS CANTIDADENCONTRADA, " & _
                        " C.STOCKACTUAL AS STOCKACTUAL, C.CANTIDADENCONTRADA - C.STOCKACTUAL  AS DIFERENCIA, 'AJUSTE + ' AS TIPO, " & _
                        " C.COSTOPPALCIERRE AS COSTOPP, C.COSTOULTIMOCIERRE AS COSTOULTIMO, C.CODDIFERENCIA AS CODDIFERENCIA, ISNULL(P.CUENTAMERCADERIA,0) AS CODPLANCUENTA  " & _
                        " FROM INVENTARIODIFERENCIA C " & _
                        " INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = C.CODPRODUCTO  " & _
                        " WHERE C.CODEMPRESA = " & codigoEmpresa & " " & _
                        " AND C.ESTADO = 0 " & _
                        " AND C.FECHACIERRE = CAST(@pFecha AS DATETIME) " & _
                        " AND C.CODSUCURSAL = " & codigoSucursal & " " & _
                        " AND C.CANTIDADENCONTRADA > C.STOCKACTUAL " & _
                        " UNION ALL /*Ajuste Negativo*/ " & _
                        " SELECT 2 AS ORDEN, C.CODSUCURSAL AS CODSUCURSAL, CONVERT(VARCHAR(10),C.FECHACIERRE,103) AS FECHACIERRE, " & _
                        " C.CODPRODUCTO AS CODPRODUCTO, " & _
                        " C.CANTIDADENCONTRADA AS CANTIDADENCONTRADA, " & _
                        " C.STOCKACTUAL AS STOCKACTUAL, C.STOCKACTUAL - C.CANTIDADENCONTRADA AS DIFERENCIA, 'AJUSTE - ' AS TIPO, " & _
                        " C.COSTOPPALCIERRE COSTOPP, C.COSTOULTIMOCIERRE AS COSTOULTIMO, C.CODDIFERENCIA AS CODDIFERENCIA, ISNULL(P.CUENTAMERCADERIA,0) AS CODPLANCUENTA " & _
                        " FROM INVENTARIODIFERENCIA C " & _
                        " INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = C.CODPRODUCTO  " & _
                        " WHERE C.CODEMPRESA = " & codigoEmpresa & " " & _
                        " AND C.ESTADO = 0 " & _
                        " AND C.FECHACIERRE = CAST(@pFecha AS DATETIME) " & _
                        " AND C.CODSUCURSAL = " & codigoSucursal & " " & _
                        " AND C.CANTIDADENCONTRADA < C.STOCKACTUAL " & _
                        " ORDER BY ORDEN,CODPLANCUENTA "

                cmd.CommandText = sql
                da = New SqlDataAdapter(cmd)
                ' Fill runs through the shared command, so the query executes inside myTrans and
                ' sees the difference rows written above.
                da.Fill(dt)
            Else
                ' As in the other closes, no result row returns 2 without committing.
                Return 2
            End If
            Dim i As Integer
            ' Line counter within the current adjustment voucher; reset to 0 when a voucher is
            ' created and incremented per row, so lines are numbered 1, 2, 3 inside each voucher.
            Dim cantAjustes As Integer = 0
            Dim banderaMas As Integer = 0
            Dim banderaMenos As Integer = 0
            ' Account and ORDEN of the previous row; both start at 0, and since ORDEN is 1 or 2
            ' the first row always opens a voucher.
            Dim cuentaAnterior As Long
            Dim ordenAnterior As Long
            ' Code of the voucher the current row belongs to; it carries over to the following
            ' rows of the same group.
            Dim CODAJUSTE As Long = 0
            Dim codcuenta As Boolean
            Dim ordencuenta As Boolean
            Dim cod As String
            For i = 0 To dt.Rows.Count - 1
                Dim tipocomprob As String
                Dim cuenta = dt.Rows(i).Item("CODPLANCUENTA")
                ' The stock account's configured voucher from CONFIGURARCTAPROCESO; when the
                ' lookup gives 0 the voucher number "AJ+" is used, otherwise that voucher's
                ' NUMTIPOCOMPRO. The header SQL looks the voucher up again by this number, for
                ' positive and negative adjustments alike.
                Dim ctacomprobante = objFuncion.Descripcion_Tabla("CODCOMPROBANTE", "CONFIGURARCTAPROCESO", "CODCUENTA", dt.Rows(i).Item("CODPLANCUENTA"), codigoEmpresa)
                If ctacomprobante = 0 Then
                    tipocomprob = "AJ+"
                Else
                    tipocomprob = objFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", ctacomprobante, codigoEmpresa)
                End If
                ' A new voucher starts whenever the account or the ORDEN changes. Example with
                ' (ORDEN, account) rows (1,A), (1,A), (1,B), (2,B): vouchers open at the first,
                ' third and fourth rows, the last because ORDEN changed though the account did
                ' not.
                If cuentaAnterior <> dt.Rows(i).Item("CODPLANCUENTA") Then
                    codcuenta = True
                    cuentaAnterior = dt.Rows(i).Item("CODPLANCUENTA")
                Else
                    codcuenta = False
                End If
                If ordenAnterior <> dt.Rows(i).Item("ORDEN") Then
                    ordencuenta = True
                    ordenAnterior = dt.Rows(i).Item("ORDEN")
                Else
                    ordencuenta = False
                End If
                ' The header branch runs only on the first row of a group; later rows of the same
                ' group reuse CODAJUSTE.
                If dt.Rows(i).Item("ORDEN") = 1 And (codcuenta Or ordencuenta) Then
                    cantAjustes = 0
                    sql = ""
                    ' Positive group header: concept '04' and TIPOAJUSTE 1, with the voucher found
                    ' by tipocomprob in this company. NUMAJUSTE starts at the highest existing
                    ' number for that voucher plus 1, or 1 when there is none, and the loop skips
                    ' numbers already present; CODAJUSTE is MAX+1 across all companies.
                    ' TOTALCOSTOAJUSTE starts at 0 and grows as lines are added.
                    sql = "DECLARE @EXISTE INTEGER, @CODEMPRESA NUMERIC(9), @CODSUCURSAL NUMERIC(9), @CONDICION INTEGER, @NUMEROCOMPROBANTE INTEGER, @NUMORDEN INTEGER, @CODIGO NUMERIC(18), @COMPROBANTEAJUSTEMAS NUMERIC(9), @COMPROBANTEAJUSTEMENOS NUMERIC(9), @CONCEPTOAJUSTE NUMERIC(9) " & _
                          "SET @CODEMPRESA = " & codigoEmpresa & " " & _
                          "SET @CODSUCURSAL = " & codigoSucursal & " " & _
                          "SET @COMPROBANTEAJUSTEMAS = (SELECT MAX(CODCOMPROBANTE) FROM TIPOCOMPROBANTE WHERE NUMTIPOCOMPRO = '" & tipocomprob & "' AND CODEMPRESA = @CODEMPRESA) " & _
                          "SET @COMPROBANTEAJUSTEMENOS = (SELECT MAX(CODCOMPROBANTE) FROM TIPOCOMPROBANTE WHERE NUMTIPOCOMPRO = '" & tipocomprob & "' AND CODEMPRESA = @CODEMPRESA) " & _
                          "SET @CONCEPTOAJUSTE = (SELECT MAX(CODCONCEPTO) FROM CONCEPTO WHERE NUMCONCEPTO = '04' AND CODEMPRESA = @CODEMPRESA) " & _
                          "SET @CODIGO = (SELECT ISNULL(MAX(CODAJUSTE), 0) + 1 FROM AJUSTE) SET @CONDICION = 10 SET @NUMORDEN = ISNULL((SELECT MAX(CONVERT(NUMERIC,NUMAJUSTE)) + 1 FROM AJUSTE A WHERE A.CODEMPRESA = @CODEMPRESA AND A.CODCOMPROBANTE = @COMPROBANTEAJUSTEMAS),1) " & _
                          "WHILE @CONDICION = 10" & _
                          " 	BEGIN" & _
                                " 		SELECT @EXISTE=ISNULL(MAX(CODAJUSTE),0) FROM AJUSTE" & _
                                "        WHERE CODEMPRESA = @CODEMPRESA AND NUMAJUSTE = @NUMORDEN AND CODCOMPROBANTE = @COMPROBANTEAJUSTEMAS" & _
                                " 		IF @EXISTE = 0" & _
                                " 			BEGIN" & _
                                " 				SET @NUMEROCOMPROBANTE = @NUMORDEN" & _
                                " 				SET @CONDICION=20" & _
                                " 			END" & _
                                " 		ELSE" & _
                                " 			BEGIN" & _
                                " 				SET @NUMORDEN = @NUMORDEN + 1" & _
                                " 			END" & _
                                " 		END" & _
                       " INSERT INTO AJUSTE(CODAJUSTE, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODCOMPROBANTE, " & _
                                "NUMAJUSTE, FECHAAJUSTE, CODCONCEPTO, TIPOAJUSTE, COTIZACION1, COTIZACION2, TOTALCOSTOAJUSTE, " & _
                                "FECGRA, ESTADO) " & _
                                " VALUES (@CODIGO," & codigoMoneda & ", " & codigoUsuario & ", @CODEMPRESA, @CODSUCURSAL, @COMPROBANTEAJUSTEMAS, " & _
                                " @NUMEROCOMPROBANTE, @pFecha, @CONCEPTOAJUSTE, 1, " & Cotizacion1venta & ", " & Cotizacion2venta & ", " & _
                                "0, GETDATE(),1) SELECT @CODIGO AS CODIGO, @NUMEROCOMPROBANTE AS NUMERO "

                    cmd.CommandText = sql
                    ' The final SELECT returns the new code and number; the reader is closed
                    ' before the line statements reuse the command.
                    dr = cmd.ExecuteReader
                    If dr.HasRows = True Then
                        dr.Read()
                        CODAJUSTE = dr("CODIGO")
                        dr.Close()
                        banderaMas = 1
                    End If
                ElseIf dt.Rows(i).Item("ORDEN") = 2 And (codcuenta Or ordencuenta) Then
                    cantAjustes = 0
                    sql = ""
                    ' Negative group header: built like the positive one but with concept '03' and
                    ' TIPOAJUSTE 0, numbered over the voucher found by the same tipocomprob.
                    sql = "DECLARE @EXISTE INTEGER, @CODEMPRESA NUMERIC(9), @CODSUCURSAL NUMERIC(9), @CONDICION INTEGER, @NUMEROCOMPROBANTE INTEGER, @NUMORDEN INTEGER, @CODIGO NUMERIC(18), @COMPROBANTEAJUSTEMAS NUMERIC(9), @COMPROBANTEAJUSTEMENOS NUMERIC(9), @CONCEPTOAJUSTE NUMERIC(9) " & _
                          "SET @CODEMPRESA = " & codigoEmpresa & " " & _
                          "SET @CODSUCURSAL = " & codigoSucursal & " " & _
                          "SET @COMPROBANTEAJUSTEMAS = (SELECT MAX(CODCOMPROBANTE) FROM TIPOCOMPROBANTE WHERE NUMTIPOCOMPRO =  '" & tipocomprob & "' AND CODEMPRESA = @CODEMPRESA) " & _
                          "SET @COMPROBANTEAJUSTEMENOS = (SELECT MAX(CODCOMPROBANTE) FROM TIPOCOMPROBANTE WHERE NUMTIPOCOMPRO =  '" & tipocomprob & "' AND CODEMPRESA = @CODEMPRESA) " & _
                          "SET @CONCEPTOAJUSTE = (SELECT MAX(CODCONCEPTO) FROM CONCEPTO WHERE NUMCONCEPTO = '03' AND CODEMPRESA = @CODEMPRESA) " & _
                          "SET @CODIGO = (SELECT ISNULL(MAX(CODAJUSTE), 0) + 1 FROM AJUSTE) SET @CONDICION = 10 SET @NUMORDEN = ISNULL((SELECT MAX(CONVERT(NUMERIC,NUMAJUSTE)) + 1 FROM AJUSTE A WHERE A.CODEMPRESA = @CODEMPRESA AND A.CODCOMPROBANTE = @COMPROBANTEAJUSTEMENOS),1) " & _
                          "WHILE @CONDICION = 10" & _
                          " 	BEGIN" & _
                                " 		SELECT @EXISTE=ISNULL(MAX(CODAJUSTE),0) FROM AJUSTE" & _
                                "        WHERE CODEMPRESA = @CODEMPRESA AND NUMAJUSTE = @NUMORDEN AND CODCOMPROBANTE = @COMPROBANTEAJUSTEMENOS" & _
                                " 		IF @EXISTE = 0" & _
                                " 			BEGIN" & _
                                " 				SET @NUMEROCOMPROBANTE = @NUMORDEN" & _
                                " 				SET @CONDICION=20" & _
                                " 			END" & _
                                " 		ELSE" & _
                                " 			BEGIN" & _
                                " 				SET @NUMORDEN = @NUMORDEN + 1" & _
                                " 			END" & _
                                " 		END" & _
                       " INSERT INTO AJUSTE(CODAJUSTE, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODCOMPROBANTE, " & _
                                "NUMAJUSTE, FECHAAJUSTE, CODCONCEPTO, TIPOAJUSTE, COTIZACION1, COTIZACION2, TOTALCOSTOAJUSTE, " & _
                                "FECGRA, ESTADO) " & _
                                " VALUES (@CODIGO," & codigoMoneda & ", " & codigoUsuario & ", @CODEMPRESA, @CODSUCURSAL, @COMPROBANTEAJUSTEMENOS, " & _
                                " @NUMEROCOMPROBANTE, @pFecha, @CONCEPTOAJUSTE, 0, " & Cotizacion1venta & ", " & Cotizacion2venta & ", " & _
                                "0, GETDATE(),1) SELECT @CODIGO AS CODIGO, @NUMEROCOMPROBANTE AS NUMERO "

                    cmd.CommandText = sql
                    dr = cmd.ExecuteReader
                    If dr.HasRows = True Then
                        dr.Read()
                        CODAJUSTE = dr("CODIGO")
                        dr.Close()
                        banderaMenos = 1
                    End If
                End If
                cantAjustes = cantAjustes + 1
                sql = ""
                ' DIFERENCIA is converted to text under the current culture and reformatted the
                ' same way as the rates: under a comma-decimal culture 12.5 renders as "12,5" and
                ' becomes "12.5" for the SQL text.
                cantidad = dt.Rows(i).Item("DIFERENCIA")
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                ' Average cost goes through the same text conversion; it feeds both the detail
                ' line and the voucher total.
                costopromedio = dt.Rows(i).Item("COSTOPP")
                costopromedio = costopromedio.Replace(".", "")
                costopromedio = costopromedio.Replace(",", ".")
                costo = dt.Rows(i).Item("COSTOULTIMO")
                costo = costo.Replace(".", "")
                costo = costo.Replace(",", ".")
                ' cod holds this row's stock movement and is appended after the detail insert in
                ' the same batch.
                cod = ""

                ' ORDEN 1 adds the difference to branch stock and ORDEN 2 subtracts it; with found
                ' 30 and stock 42, DIFERENCIA 12 lowers CANTIDAD by 12.
                If dt.Rows(i).Item("ORDEN") = 1 Then
                    cod = " UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " & cantidad & " , " & vbCrLf & _
                        " FECGRA = GETDATE() " & vbCrLf & _
                        " WHERE CODPRODUCTO = " & dt.Rows(i).Item("Codproducto") & " AND CODSUCURSAL = " & codigoSucursal & " "
                Else
                    cod = " UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " & cantidad & ", " & vbCrLf & _
                        " FECGRA = GETDATE() " & vbCrLf & _
                        " WHERE CODPRODUCTO = " & dt.Rows(i).Item("Codproducto") & " AND CODSUCURSAL = " & codigoSucursal & " "
                End If
                ' One batch per row: the AJUSTEDETALLE line, the voucher total raised by average
                ' cost times quantity rounded to whole units, then the stock update. Example:
                ' average cost 10.4 and quantity 12 add ROUND(124.8, 0) = 125.
                sql = sql & "INSERT INTO AJUSTEDETALLE(CODPRODUCTO, CODAJUSTE, CANTIDADAJUSTE, COSTOPROMEDIO, COSTOULTIMO, " & _
                    "LINEANUMERO) VALUES (" & dt.Rows(i).Item("Codproducto") & ", " & CODAJUSTE & ", " & _
                    "" & cantidad & ", " & costopromedio & ", " & costo & ", " & cantAjustes & ") " & vbCrLf & _
                    " UPDATE AJUSTE SET TOTALCOSTOAJUSTE = TOTALCOSTOAJUSTE + ROUND(" & costopromedio & " * " & cantidad & ",0) " & _
                    " WHERE CODAJUSTE = " & CODAJUSTE & " " & vbCrLf
                sql = sql & vbCrLf & cod
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next


            ' After every adjustment is written, each difference just processed is set to ESTADO
            ' 1, so a later close on the same date does not adjust it again. Rows with equal found
            ' and stock were never selected and keep ESTADO 0.
            For i = 0 To dt.Rows.Count - 1
                sql = ""
                sql = "UPDATE INVENTARIODIFERENCIA SET ESTADO = 1 " & _
                " WHERE CODDIFERENCIA = " & dt.Rows(i).Item("CODDIFERENCIA") & " "
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next

            '****************************AUDITORIA******************************************
            objAuditoria.InsertarMovimiento("Inventario", objFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigoSucursal, codigoEmpresa), vbCrLf & "CIERRE DE INVENTARIO PARCIAL ", "", "", "", "", fecha, Now.ToShortDateString, "", "0", 0, 1, 0, 0, codigoUsuario, codigoEmpresa, cmd)

            ' Commit covers differences, vouchers, adjustments, stock moves and the audit call
            ' together; the usual 2-to-3 and 0-to-2 remapping follows.
            myTrans.Commit()
            If CONTADOR = 2 Then
                CONTADOR = 3
            End If
            If CONTADOR = 0 Then
                CONTADOR = 2
            End If
            Return CONTADOR
        Catch ex As Exception
            ' The exception is shown in a message box and the transaction is rolled back by the
            ' name given at BeginTransaction.
            MsgBox(ex.ToString)
            myTrans.Rollback("CerrarInvParcial")
            Return -1
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Loads the packaging rows of one count into the cached dtEnvase field. SUBTOTAL is CANTIDAD
    ''' times PESO, so 4 units of weight 2.5 give 10, and a NULL lot comes back as ''. The inner
    ''' join drops rows whose ENVASE no longer exists, and with no ORDER BY the row order is
    ''' whatever the server returns.
    ''' </summary>
    Public Function DsRecorrerEnvase(ByVal codigo As Long) As DataTable
        ser.Abrir(sqlc)
        dtEnvase.Rows.Clear()
        sql = ""
        sql = " SELECT IE.CODPRODUCTO, IE.LINEANUMERO, " & _
              " E.CODENVASE, RTRIM(E.NUMENVASE) AS NUMENVASE, RTRIM(E.DESENVASE) AS DESENVASE, " & _
              " IE.CANTIDAD, IE.PESO, (IE.CANTIDAD * IE.PESO) AS SUBTOTAL, " & _
              " IE.CONTROLARPESO, IE.CONTROLARSTOCK, ISNULL (IE.LOTE, '') AS LOTE  " & _
              " FROM INVENTARIOENVASE IE INNER JOIN ENVASE E ON E.CODENVASE = IE.CODENVASE " & _
              " WHERE IE.CODINVENTARIO = " & codigo

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtEnvase)
        Catch ex As Exception
            ' Errors are shown in a message box and not rethrown; the method then returns the
            ' table with whatever rows were filled before the failure, none if it failed at once.
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        ' The returned object is the field itself, so the next call to this method clears the rows
        ' a caller is still holding.
        Return dtEnvase
    End Function

    ''' <summary>
    ''' Returns True when the branch has a voucher with ESTADO 1, the value the close methods set,
    ''' dated after fecha; returns False when none exists, or after showing the message when the
    ''' query fails.
    ''' </summary>
    Public Function VerificarPendientesAbierto(ByVal fecha As String, ByVal codsucursal As Long) As Boolean
        ser.Abrir(sqlc)
        sql = ""
        ' SQL Server converts the text parameter to compare it with FECHAINVENTARIO, so fecha must
        ' parse under the session's date settings.
        sql = "SELECT CODINVENTARIO FROM INVENTARIO WHERE ESTADO = 1 AND CODSUCURSAL = " & codsucursal & " " & _
              "AND FECHAINVENTARIO > @pFecha "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' Parameters are cleared before the date is bound, because the shared command may
            ' still carry parameters from an earlier call.
            AgregarParametro("@pFecha", fecha)
            dr = cmd.ExecuteReader
            ' Only the presence of a row matters; no row is read.
            If dr.HasRows = True Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        Finally
            ' Finally runs even after the Return inside Try, so the reader is closed before
            ' ser.Cerrar; dr may still hold a reader from an earlier call, and Close on an already
            ' closed reader has no effect.
            If dr IsNot Nothing Then
                dr.Close()
            End If
            ser.Cerrar(sqlc)
        End Try
    End Function

End Class
