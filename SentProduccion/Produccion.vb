' Turns sales of products that have a production formula into production records and orders, and
' undoes them. The date-and-product InsertarProduccion gathers unprocessed sales and groups them
' under one PRODUCCION header per date. Then, for each date and product, it scales the formula's
' raw materials with CargarMateriaPrima and calls InsertarOrdenProduccion, which debits material
' stock, costs the order and, through InsertarIngresoProduccion, credits finished stock. The other
' InsertarProduccion does the same for one product and quantity, sending the output to a chosen
' branch. The RevertirProduccion overloads reverse this through EliminarIngresoProduccion and
' EliminarOrdenProduccion. All steps share one connection, one SqlCommand and one transaction held
' in fields, so the helpers work only inside a public method that has opened them.
Imports System.Data
Imports System.Data.SqlClient
Imports BD.ABD

Public Class Produccion
    Private objFuncion As New Funcion.Funcion
    ''' <summary>
    ''' The audit object is handed the shared cmd after Parameters.Clear, so its write goes through
    ''' the same command just before Commit.
    ''' </summary>
    Private objAuditoria As New SentAuditoria.Auditoria
    Private ser As New BD.ABD
    ''' <summary>
    ''' Each public entry point passes sqlc to ser.Abrir and to ser.Cerrar in Finally. cmd is bound
    ''' to sqlc and myTrans, so every helper's statement joins the same transaction.
    ''' </summary>
    Private sqlc As SqlConnection
    Private cmd As SqlCommand
    Private myTrans As SqlTransaction
    Private sql As String
    ''' <summary>
    ''' Shared by the insert and revert flows and cleared before each Fill, so rows from an earlier
    ''' query or call do not mix in. Clear removes rows but keeps columns, so a later Fill adds any
    ''' new columns to the existing set.
    ''' </summary>
    Private dtProduccion As New DataTable("PRODUCCION")
    ''' <summary>
    ''' Holds the formula lines for one product. MateriaPrimaFormula fills it and CargarMateriaPrima
    ''' rescales it in place before it is passed to InsertarOrdenProduccion.
    ''' </summary>
    Private dtMateriaPrima As New DataTable("MATERIAPRIMA")
    Private dr As SqlDataReader
    Private da As SqlDataAdapter
    ''' <summary>
    ''' Separate counters serve the caller's loop, CargarMateriaPrima and InsertarOrdenProduccion.
    ''' Because they are fields, sharing one would let a nested call reset the outer loop's
    ''' position.
    ''' </summary>
    Private i As Integer
    Private ii As Integer
    Private iii As Integer
    Private formula As Long
    ''' <summary>
    ''' Yield of the product's active formula. CargarMateriaPrima sets it per product and uses it as
    ''' the divisor when scaling material quantities.
    ''' </summary>
    Private rendimiento As Decimal
    ' Branch that receives the finished product. 0 means the order's own branch.
    Private codSucursalIngreso As Long

    ''' <summary>
    ''' Creates the command and an unopened connection once; each public method hands sqlc to
    ''' ser.Abrir before beginning its transaction.
    ''' </summary>
    Public Sub New()
        cmd = New SqlCommand
        sqlc = New SqlConnection
    End Sub

    Private Sub AsignarParametro(ByVal nombre As String, ByVal valor As String)
        If valor Is Nothing Then
            valor = ""
        End If
        If cmd.Parameters.Contains(nombre) Then
            cmd.Parameters(nombre).Value = valor
        Else
            cmd.Parameters.AddWithValue(nombre, valor)
        End If
    End Sub

    ''' <summary>
    ''' Builds production inside one transaction for all open sales of formula products that match
    ''' the date range, the barcode range and the branch. Returns True only after Commit. Returns
    ''' False when nothing matches, or on any error after showing the exception and rolling back.
    ''' </summary>
    Public Function InsertarProduccion(ByVal desdeFecha As String, ByVal hastaFecha As String, ByVal codSucursal As Long, ByVal sucursal As String, ByVal desdeProducto As String, ByVal hastaProducto As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Dim Filtro, cantidad, costo As String
        Dim codProduccion, codOrdenProduccion As Long

        ' Clears parameters left from a previous call, since the filter below adds only the ones
        ' it uses.
        cmd.Parameters.Clear()
        ' Each bound is optional and a missing one drops its condition. The start is cast with
        ' 00:00:00 and the end with 23:59:59, so both end days are included whole.
        If desdeFecha <> "" And hastaFecha <> "" Then
            Filtro = Filtro + " AND V.FECHAVENTA  >= CAST(@DESDEFECHA + ' 00:00:00 ' AS DATETIME) AND  V.FECHAVENTA <= CAST(@HASTAFECHA + ' 23:59:59' AS DATETIME) "
            AsignarParametro("@DESDEFECHA", desdeFecha)
            AsignarParametro("@HASTAFECHA", hastaFecha)
        End If
        If desdeFecha <> "" And hastaFecha = "" Then
            Filtro = Filtro + " AND V.FECHAVENTA >= CAST(@DESDEFECHA + ' 00:00:00 ' AS DATETIME) "
            AsignarParametro("@DESDEFECHA", desdeFecha)
        End If
        If desdeFecha = "" And hastaFecha <> "" Then
            Filtro = Filtro + " AND V.FECHAVENTA <= CAST(@HASTAFECHA + ' 23:59:59 ' AS DATETIME) "
            AsignarParametro("@HASTAFECHA", hastaFecha)
        End If

        ' Barcode bounds follow the same optional pattern as the dates.
        If desdeProducto <> "" And hastaProducto <> "" Then
            Filtro = Filtro + " AND P.CODIGOBARRA >= @DESDEPRODUCTO AND P.CODIGOBARRA <= @HASTAPRODUCTO "
            AsignarParametro("@DESDEPRODUCTO", desdeProducto)
            AsignarParametro("@HASTAPRODUCTO", hastaProducto)
        End If
        If desdeProducto <> "" And hastaProducto = "" Then
            Filtro = Filtro + " AND P.CODIGOBARRA >= @DESDEPRODUCTO "
            AsignarParametro("@DESDEPRODUCTO", desdeProducto)
        End If
        If desdeProducto = "" And hastaProducto <> "" Then
            Filtro = Filtro + " AND P.CODIGOBARRA <= @HASTAPRODUCTO "
            AsignarParametro("@HASTAPRODUCTO", hastaProducto)
        End If

        ' The branch condition is always added. Every piece of Filtro starts with AND because it
        ' is appended after the fixed WHERE conditions.
        Filtro = Filtro + "AND S.CODSUCURSAL = " + codSucursal.ToString + " "

        ' The connection and transaction are opened before Try, so a failure at this point is not
        ' handled by this method's Catch.
        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(Data.IsolationLevel.ReadCommitted, "InsertarProduccion")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try

            '-------------------------
            '-- OBTENER DETALLE DE PRODUCCION
            '-------------------------
            sql = ""
            ' Returns one row per date, product and sale: the GROUP BY makes each MAX return the
            ' group's own value, and SUM adds that product's lines within the sale. It takes only
            ' sales with ESTADO = 0, products that have a formula, and sale-product pairs not yet
            ' in PRODUCCIONDETALLE, so a rerun does not process the same sale twice.
            sql = " SELECT MAX(V.FECHAVENTA) AS FECHA, " + _
                  " MAX(VD.CODPRODUCTO) AS CODPRODUCTO, " + _
                  " MAX(VD.CODVENTA) AS CODVENTA, " + _
                  " SUM(VD.CANTIDADVENTA) AS CANTIDAD " + _
                  " FROM VENTASDETALLE VD " + _
                  " INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = VD.CODPRODUCTO " + _
                  " INNER JOIN VENTAS V ON V.CODVENTA = VD.CODVENTA " + _
                  " INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL " + _
                  " WHERE V.ESTADO = 0 " + _
                  " AND V.CODEMPRESA = " + codEmpresa.ToString + " AND VD.CODPRODUCTO IN " + _
                  " (SELECT PF.CODPRODUCTO FROM PRODUCCIONFORMULA PF WHERE PF.CODPRODUCTO = VD.CODPRODUCTO) " + _
                  " AND " + _
                  " (SELECT COUNT(*) FROM PRODUCCIONDETALLE PD WHERE PD.CODVENTA = VD.CODVENTA AND PD.CODPRODUCTO = VD.CODPRODUCTO) = 0 " + Filtro + _
                  " GROUP BY V.FECHAVENTA, VD.CODPRODUCTO, VD.CODVENTA " + _
                  " ORDER BY V.FECHAVENTA, VD.CODPRODUCTO, VD.CODVENTA "
            dtProduccion.Clear()
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            da = New SqlDataAdapter(cmd)
            da.Fill(dtProduccion)
            ' With no pending sales nothing has been written. The method leaves before Commit, and
            ' Finally still closes the connection.
            If dtProduccion.Rows.Count = 0 Then
                InsertarProduccion = False
                Exit Function
            End If
            For i = 0 To dtProduccion.Rows.Count - 1
                '-------------------------
                '-- INSERTAR PRODUCCION
                '-------------------------
                sql = ""
                ' Reuses the PRODUCCION header for this exact FECHA and company, or creates one
                ' numbered MAX+1 within the company. UPDLOCK, HOLDLOCK keeps the range locked
                ' until the transaction ends, so two runs cannot take the same number. Several
                ' sales with the same FECHA therefore share one header.
                sql = " DECLARE @CODPRODUCCION AS NUMERIC(18), " + vbCrLf + _
                      "               @FECHA AS DATETIME, " + vbCrLf + _
                      "               @CODEMPRESA AS NUMERIC(9) " + vbCrLf + _
                      "               " + vbCrLf + _
                      "               SET @FECHA = CAST('" + CType(dtProduccion.Rows(i)("FECHA"), String) + "' AS DATETIME) " + vbCrLf + _
                      "               SET @CODEMPRESA = " + codEmpresa.ToString + " " + vbCrLf + _
                      "               " + vbCrLf + _
                      "       IF EXISTS(SELECT CODPRODUCCION FROM PRODUCCION WHERE FECHA = @FECHA AND CODEMPRESA = @CODEMPRESA) " + vbCrLf + _
                      "           BEGIN " + vbCrLf + _
                      "               SET @CODPRODUCCION = (SELECT CODPRODUCCION FROM PRODUCCION WHERE FECHA = @FECHA AND CODEMPRESA = @CODEMPRESA) " + vbCrLf + _
                      "           END " + vbCrLf + _
                      "       ELSE " + vbCrLf + _
                      "           BEGIN " + vbCrLf + _
                      "               SET @CODPRODUCCION = (SELECT ISNULL(MAX(CODPRODUCCION), 0) + 1 FROM PRODUCCION WITH (UPDLOCK, HOLDLOCK) WHERE CODEMPRESA = " + codEmpresa.ToString + ") " + vbCrLf + _
                      "               INSERT INTO PRODUCCION(CODPRODUCCION, FECHA, CODUSUARIO, CODEMPRESA, FECGRA) " + vbCrLf + _
                      "               VALUES(@CODPRODUCCION, '" + CType(dtProduccion.Rows(i)("FECHA"), String) + "', " + codUsuario.ToString + ", " + codEmpresa.ToString + ", GETDATE()) " + vbCrLf + _
                      vbCrLf + _
                      "           END " + vbCrLf + _
                      "       SELECT @CODPRODUCCION AS CODPRODUCCION "
                cmd.CommandText = sql
                ' Reads the header code returned by the final SELECT of the batch.
                dr = cmd.ExecuteReader
                If dr.HasRows Then
                    dr.Read()
                    ' dr is closed before the next command runs on the same connection, because a
                    ' command cannot execute while a reader is still open on it.
                    codProduccion = dr.Item("CODPRODUCCION")
                    dr.Close()
                    ' The Replace pair turns comma-decimal text such as 1234,5 into the SQL
                    ' literal 1234.5.
                    cantidad = CType(dtProduccion.Rows(i)("CANTIDAD"), Decimal)
                    cantidad = cantidad.Replace(".", "")
                    cantidad = cantidad.Replace(",", ".")
                    '-------------------------
                    '-- INSERTAR DETALLE DE PRODUCCION
                    '-------------------------
                    sql = ""
                    ' CODORDENPRODUCCION stays NULL here; the second phase below selects these
                    ' rows and fills it in once the order exists.
                    sql = " INSERT INTO PRODUCCIONDETALLE(CODPRODUCCION, CODPRODUCTO, " + _
                          "       CODVENTA, CODORDENPRODUCCION, CANTIDAD) " + vbCrLf + _
                          "       VALUES(" + codProduccion.ToString + ", " + _
                          CType(dtProduccion.Rows(i)("CODPRODUCTO"), String) + ", " + _
                          "       " + CType(dtProduccion.Rows(i)("CODVENTA"), String) + ", NULL, " + cantidad + ") "
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                Else
                    ' If no code came back, the sale is skipped and the reader closed so the next
                    ' command can run.
                    dr.Close()
                End If
            Next
            sql = ""
            ' Collects every detail row still without an order and totals it per date and product,
            ' so one order covers all such sales of a product on that date. For example, two sales
            ' of the same product with the same FECHA, 3 and 4 units, give one row of 7.
            sql = " SELECT MAX(P.FECHA) AS FECHA, " + _
                        " MAX(PD.CODPRODUCTO) AS CODPRODUCTO, " + _
                        " SUM(PD.CANTIDAD) AS CANTIDAD " + _
                        " FROM PRODUCCION P INNER JOIN PRODUCCIONDETALLE PD ON PD.CODPRODUCCION = P.CODPRODUCCION " + _
                        " WHERE PD.CODORDENPRODUCCION IS NULL " + _
                        " GROUP BY P.FECHA, PD.CODPRODUCTO " + _
                        " ORDER BY CAST(P.FECHA AS DATETIME), PD.CODPRODUCTO "
            dtProduccion.Clear()
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            da = New SqlDataAdapter(cmd)
            da.Fill(dtProduccion)
            ' Returns False before Commit if no rows are found.
            If dtProduccion.Rows.Count = 0 Then
                InsertarProduccion = False
                Exit Function
            End If
            For i = 0 To dtProduccion.Rows.Count - 1
                ' Scales the formula into dtMateriaPrima for this total before the order is built
                ' from it.
                CargarMateriaPrima(Val(dtProduccion.Rows(i)("CODPRODUCTO")), CType(dtProduccion.Rows(i)("CANTIDAD"), Decimal))
                cantidad = CType(dtProduccion.Rows(i)("CANTIDAD"), Decimal)
                cantidad = cantidad.Replace(".", "")
                cantidad = cantidad.Replace(",", ".")
                ' codSucursalIngreso is 0 on this path, so the finished product is credited to
                ' codSucursal, the same branch that supplies the materials.
                codOrdenProduccion = InsertarOrdenProduccion(codSucursal, CType(dtProduccion.Rows(i)("FECHA"), String), dtMateriaPrima, codUsuario, codEmpresa, CType(dtProduccion.Rows(i)("CODPRODUCTO"), Long), cantidad)
                ' A returned 0 means no order code was read, and the detail rows stay unlinked.
                If codOrdenProduccion <> 0 Then
                    sql = ""
                    ' Links the pending detail rows of this product and date to the new order.
                    ' Headers are matched by FECHA because the grouped row carries no
                    ' CODPRODUCCION.
                    sql = " UPDATE PRODUCCIONDETALLE " + vbCrLf + _
                          " SET CODORDENPRODUCCION = " + codOrdenProduccion.ToString + vbCrLf + _
                          " WHERE CODORDENPRODUCCION IS NULL " + vbCrLf + _
                          " AND CODPRODUCTO = " + CType(dtProduccion.Rows(i)("CODPRODUCTO"), String) + vbCrLf + _
                          " AND CODPRODUCCION IN " + vbCrLf + _
                          " (SELECT CODPRODUCCION " + vbCrLf + _
                          " FROM PRODUCCION " + vbCrLf + _
                          " WHERE FECHA = CAST('" + CType(dtProduccion.Rows(i)("FECHA"), String) + "' AS DATETIME)) "
                    cmd.CommandText = sql
                    cmd.ExecuteNonQuery()
                End If
            Next
            ' Removes the filter parameters before the audit call reuses cmd.
            cmd.Parameters.Clear()
            objAuditoria.InsertarTabla("Produccion", "Desde Fecha " + desdeFecha + " - Hasta Fecha " + hastaFecha, "Sucursal " + sucursal, 1, 0, 0, codUsuario, codEmpresa, cmd)
            ' Commit happens only after every insert, every stock move and the audit write have
            ' succeeded.
            myTrans.Commit()
            InsertarProduccion = True
        Catch ex As Exception
            ' Any error shows the full exception, then rolls back to the transaction named at
            ' BeginTransaction.
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("InsertarProduccion")
            Catch ex2 As Exception
                ' Whether or not the rollback itself fails, the result is False, and Finally still
                ' closes the connection.
                If Not myTrans.Connection Is Nothing Then
                    InsertarProduccion = False
                    Exit Function
                End If
            End Try
            InsertarProduccion = False
        Finally
            ser.Cerrar(sqlc)
        End Try

    End Function

    ''' <summary>
    ''' Produces a given quantity of one product. Materials are taken from codSucursalOrigen and the
    ''' finished product is credited to codSucursalDestino. Returns True after Commit and False
    ''' after any error.
    ''' </summary>
    Public Function InsertarProduccion(ByVal fecha As String, ByVal codSucursalOrigen As Long, ByVal sucursalOrigen As String, ByVal codSucursalDestino As Long, ByVal sucursalDestino As String, ByVal codProducto As Long, ByVal cantidad As Decimal, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Dim costomp As Decimal
        Dim codOrdenProduccion As Long
        Dim cant, cos As String
        Try
            ser.Abrir(sqlc)
            myTrans = sqlc.BeginTransaction(Data.IsolationLevel.ReadCommitted, "InsertarProduccion")
            cmd.Connection = sqlc
            cmd.Transaction = myTrans

            ' Fills dtMateriaPrima for this product, scaled to cantidad. No PRODUCCION rows are
            ' written on this path, so the resulting order is later found only by the
            ' RevertirProduccion overload that selects orders without PRODUCCIONDETALLE.
            CargarMateriaPrima(codProducto, cantidad)

            '-------------------------
            '-- INSERTAR ORDEN DE PRODUCCION
            '-------------------------
            cant = cantidad
            ' Uses the same comma-to-point conversion, so 25,5 is passed as 25.5.
            cant = cant.Replace(".", "")
            cant = cant.Replace(",", ".")
            ' The field is set only for this call, so that InsertarOrdenProduccion credits the
            ' destination branch. It is reset right after and again in Finally, so an exception
            ' cannot leave it set for a later call.
            codSucursalIngreso = codSucursalDestino
            codOrdenProduccion = InsertarOrdenProduccion(codSucursalOrigen, fecha, dtMateriaPrima, codUsuario, codEmpresa, codProducto, cant)
            codSucursalIngreso = 0
            '-------------------------
            '-- INSERTAR AUDITORIA
            '-------------------------
            cmd.Parameters.Clear()
            objAuditoria.InsertarTabla("Produccion", "Fecha " + fecha, "Sucursal Origen " + sucursalOrigen + " - Sucursal Destino " + sucursalDestino, 1, 0, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            InsertarProduccion = True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("InsertarProduccion")
            Catch ex2 As Exception
                If Not myTrans.Connection Is Nothing Then
                    InsertarProduccion = False
                    Exit Function
                End If
            End Try
            InsertarProduccion = False
        Finally
            codSucursalIngreso = 0
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Loads the active formula's materials and rescales each CANTIDAD from the formula's yield to
    ''' the requested quantity. With a yield of 10, a line of 2 and a request of 25, the line
    ''' becomes 2 * 25 / 10 = 5. When the request equals the yield, the line is kept as is. A zero
    ''' yield with a different request raises a division error, which the caller's Catch handles.
    ''' </summary>
    Private Sub CargarMateriaPrima(ByVal codProducto As Long, ByVal cantidad As Decimal)
        Dim canti, cos As Decimal
        '-------------------------
        '-- OBTENER MATERIA PRIMA DE PRODUCCION
        '-------------------------
        MateriaPrimaFormula(codProducto)
        ' The yield is read through objFuncion for this product's formula with ESTADO = 1. It must
        ' be set before the loop because every line divides by it.
        rendimiento = objFuncion.Descripcion_Tabla("''), (RENDIMIENTO", "PRODUCCIONFORMULA", "ESTADO = 1 AND CODPRODUCTO = " + codProducto.ToString + " ---", codProducto.ToString, 0)
        For ii = 0 To dtMateriaPrima.Rows.Count - 1
            canti = CDec(dtMateriaPrima.Rows(ii)("CANTIDAD"))
            cos = CDec(dtMateriaPrima.Rows(ii)("COSTO"))
            If cantidad <> rendimiento Then
                canti = (canti * cantidad) / rendimiento
            End If
            dtMateriaPrima.Rows(ii)("CANTIDAD") = canti
            ' COSTO is written back unchanged and remains the unit cost that
            ' InsertarOrdenProduccion multiplies by the scaled quantity.
            dtMateriaPrima.Rows(ii)("COSTO") = cos
        Next
    End Sub

    ''' <summary>
    ''' Replaces dtMateriaPrima's rows with the lines of the product's active formula, in CODLINEA
    ''' order, using the product's ULTIMOCOSTO as COSTO. The inner join to UNIDADMEDIDA drops lines
    ''' whose product has no matching unit row. It runs on the shared cmd, so any parameters already
    ''' on cmd are sent too, and callers read the field dtMateriaPrima afterwards.
    ''' </summary>
    Private Function MateriaPrimaFormula(ByVal codProducto As Long) As DataTable
        dtMateriaPrima.Clear()
        sql = ""
        sql = "SELECT PFD.CODPRODUCTO, " + _
                    "PFD.CANTIDAD AS CANTIDAD, " + _
                    "P.CODMONEDA, " + _
                    "P.ULTIMOCOSTO AS COSTO, " + _
                    "ISNULL(P.COSTOPP, 0) AS COSTOPROMEDIO " + _
                    "FROM PRODUCCIONFORMULA PF INNER JOIN PRODUCCIONFORMULADETALLE PFD ON PF.CODFORMULA = PFD.CODFORMULA " + _
                    "INNER JOIN PRODUCTOS P ON PFD.CODPRODUCTO = P.CODPRODUCTO " + _
                    "INNER JOIN UNIDADMEDIDA M ON P.CODMEDIDA = M.CODMEDIDA " + _
                    "WHERE PF.ESTADO = 1 AND PF.CODPRODUCTO = " + codProducto.ToString + _
                    " ORDER BY PFD.CODLINEA"
        cmd.CommandText = sql
        da = New SqlDataAdapter(cmd)
        da.Fill(dtMateriaPrima)
    End Function

    ''' <summary>
    ''' Writes one production order for codProducto: the header, one detail line, and a material
    ''' line per row of dtMateriaPrima with matching stock debits in codSucursal. It then sets the
    ''' unit cost and records the finished-goods entry. It expects cmd to be bound to an open
    ''' connection and transaction, and cantidad to be a SQL decimal literal. The parameter
    ''' dtMateriaPrima shadows the field of the same name. Returns the new order code, or 0 if none
    ''' was read.
    ''' </summary>
    Public Function InsertarOrdenProduccion(ByVal codSucursal As Long, ByVal fecha As String, ByVal dtMateriaPrima As DataTable, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codProducto As Long, ByVal cantidad As String) As Long
        Dim codOrdenProduccion As Long
        Dim cos, cant As String
        Dim costo As Decimal
        ' @FECHAPRODUCCION carries the date as text to the order header and to any new
        ' PRODUCTOSUCURSAL row.
        AsignarParametro("@FECHAPRODUCCION", fecha)
        '-------------------------
        '-- INSERTAR ORDEN DE PRODUCCION
        '-------------------------
        sql = ""
        ' The next order code is MAX+1 over all orders, locked with UPDLOCK, HOLDLOCK until the
        ' transaction ends. The same value is used as NUMEROOP, and the final SELECT returns it.
        sql = " DECLARE @CODIGO AS NUMERIC(18) " + vbCrLf + _
              "       SET @CODIGO = (SELECT ISNULL(MAX(CODORDENPRODUCCION), 0) + 1 FROM ORDENPRODUCCION WITH (UPDLOCK, HOLDLOCK)) " + vbCrLf + _
              "       " + vbCrLf + _
              "       INSERT INTO ORDENPRODUCCION(CODORDENPRODUCCION, CODSUCURSAL, CODCOMPROBANTE, " + vbCrLf + _
              "       NUMEROOP, FECHAOP, CODPROVEEDOR, OBSERVACION, CODMONEDA, COTIZACION1, COTIZACION2, " + vbCrLf + _
              "       FECGRA, CODUSUARIO, CODEMPRESA)" + vbCrLf + _
              "       VALUES(@CODIGO, " + codSucursal.ToString + ", NULL, @CODIGO, @FECHAPRODUCCION, NULL, '', 1, " + vbCrLf + _
              "       1, 0, GETDATE(), " + codUsuario.ToString + ", " + codEmpresa.ToString + ") " + vbCrLf + _
              "       " + vbCrLf + _
              "       SELECT @CODIGO AS CODIGO "
        cmd.CommandText = sql
        ' dr is closed after reading, so the batch built below can run on the same connection.
        dr = cmd.ExecuteReader
        If dr.HasRows Then
            dr.Read()
            codOrdenProduccion = dr.Item("CODIGO")
        End If
        dr.Close()
        ' costo accumulates quantity times unit cost, while sql accumulates one batch of
        ' statements for all materials.
        costo = 0
        sql = ""
        ' Each material adds an ORDENPRODUCCIONMATERIAPRIMA line numbered iii + 1, starting at 1.
        ' It also subtracts its quantity from the branch's PRODUCTOSUCURSAL row, creating that row
        ' with a negative quantity when it does not exist.
        For iii = 0 To dtMateriaPrima.Rows.Count - 1
            cant = CType(dtMateriaPrima.Rows(iii)("CANTIDAD"), Decimal)
            cant = cant.Replace(".", "")
            cant = cant.Replace(",", ".")
            cos = CType(dtMateriaPrima.Rows(iii)("COSTO"), Decimal)
            cos = cos.Replace(".", "")
            cos = cos.Replace(",", ".")
            ' Uses the raw decimals, not the converted text. For example, 5 units at 2.00 plus 3
            ' units at 4.00 give 22.00.
            costo = costo + (CType(dtMateriaPrima.Rows(iii)("CANTIDAD"), Decimal) * CType(dtMateriaPrima.Rows(iii)("COSTO"), Decimal))
            '-------------------------
            '-- INSERTAR MATERIA PRIMA DE ORDEN DE PRODUCCION
            '-------------------------
            sql = sql + " INSERT INTO ORDENPRODUCCIONMATERIAPRIMA(CODORDENPRODUCCION, CODPRODUCTO, " + vbCrLf + _
                  " CODPRODUCTOMATERIAPRIMA, CODSUCURSAL, CODLINEA, CANTIDAD, COSTO) " + vbCrLf + _
                  " VALUES(" + codOrdenProduccion.ToString + ", " + _
                  codProducto.ToString + ", " + vbCrLf + _
                  " " + CType(dtMateriaPrima.Rows(iii)("CODPRODUCTO"), String) + ", " + _
                  codSucursal.ToString + ", " + vbCrLf + _
                  " " + (iii + 1).ToString + ", " + cant + ", " + vbCrLf + _
                  " " + cos + ") " + vbCrLf + _
                  " IF NOT EXISTS(SELECT CODPRODUCTO FROM PRODUCTOSUCURSAL " + vbCrLf + _
                  " WHERE CODPRODUCTO = " + CType(dtMateriaPrima.Rows(iii)("CODPRODUCTO"), String) + _
                  " AND CODSUCURSAL = " + codSucursal.ToString + " ) " + vbCrLf + _
                  " BEGIN " + vbCrLf + _
                  "   INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO, CODSUCURSAL, CANTIDAD, STOCKINICIAL, FECGRA, ULTIMOINVENTARIO)" + vbCrLf + _
                  "   VALUES(" + CType(dtMateriaPrima.Rows(iii)("CODPRODUCTO"), String) + ", " + codSucursal.ToString + ", - " + cant + ", 0, GETDATE(), @FECHAPRODUCCION) " + vbCrLf + _
                  " END " + vbCrLf + _
                  " ELSE " + vbCrLf + _
                  " BEGIN " + vbCrLf + _
                  "   UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " + cant + " " + vbCrLf + _
                  "   WHERE CODPRODUCTO = " + CType(dtMateriaPrima.Rows(iii)("CODPRODUCTO"), String) + _
                  "   AND CODSUCURSAL = " + codSucursal.ToString + vbCrLf + _
                  " END " + vbCrLf
        Next
        ' The total cost is converted to a literal for the UPDATE below.
        cos = costo
        cos = cos.Replace(".", "")
        cos = cos.Replace(",", ".")

        ' The detail line is prepended so it runs first in the batch, with COSTO 0 until the total
        ' is known. One ExecuteNonQuery then runs the detail and all material statements.
        sql = "INSERT INTO ORDENPRODUCCIONDETALLE(CODORDENPRODUCCION, CODPRODUCTO, CODLINEA, " + vbCrLf + _
                    "CANTIDAD, COSTO, CODFORMULA) " + vbCrLf + _
                    "VALUES(" + codOrdenProduccion.ToString + ", " + codProducto.ToString + ", 1, " + cantidad + ", 0, NULL)" + vbCrLf + sql
        cmd.CommandText = sql
        cmd.ExecuteNonQuery()

        ' Unit cost is the total divided by the detail's CANTIDAD, so 22.00 over 25 units gives
        ' 0.88. SQL Server evaluates the division, so a CANTIDAD of 0 raises an error and the
        ' caller rolls back.
        sql = " UPDATE ORDENPRODUCCIONDETALLE " + vbCrLf + _
                    " SET COSTO = " + cos + "/CANTIDAD " + vbCrLf + _
                    " WHERE CODORDENPRODUCCION = " + codOrdenProduccion.ToString
        cmd.CommandText = sql
        cmd.ExecuteNonQuery()
        ' Runs after the cost UPDATE because InsertarIngresoProduccion reads COSTO from
        ' ORDENPRODUCCIONDETALLE. Stock goes to codSucursalIngreso when that field is set,
        ' otherwise to codSucursal.
        InsertarIngresoProduccion(codOrdenProduccion, If(codSucursalIngreso <> 0, codSucursalIngreso, codSucursal), fecha, codUsuario, codEmpresa, codProducto, cantidad)

        InsertarOrdenProduccion = codOrdenProduccion
    End Function

    ''' <summary>
    ''' Records the finished product entering codSucursal for the given order. It writes a header
    ''' with the next CODINGRESOPROTER and one detail line at the order's unit cost, then updates
    ''' the product's cost fields and the branch stock. Like InsertarOrdenProduccion, it runs on the
    ''' caller's open transaction.
    ''' </summary>
    Public Function InsertarIngresoProduccion(ByVal codOrdenProduccion As Long, ByVal codSucursal As Integer, ByVal fecha As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal codProducto As Long, ByVal cantidad As String) As Long
        Dim codIngreso As Long

        ' Sets the @FECHAPRODUCCION already on cmd again; AsignarParametro updates it in place.
        AsignarParametro("@FECHAPRODUCCION", fecha)
        sql = ""
        sql = " DECLARE @CODIGO AS NUMERIC(18) " + vbCrLf + _
              "       SET @CODIGO = (SELECT ISNULL(MAX(CODINGRESOPROTER), 0) + 1 FROM PRODUCCIONINGRESOPRODUCTO WITH (UPDLOCK, HOLDLOCK)) " + vbCrLf + _
              "       " + vbCrLf + _
              "       INSERT INTO PRODUCCIONINGRESOPRODUCTO(CODINGRESOPROTER, CODCOMPROBANTE, CODUSUARIO, CODEMPRESA, CODSUCURSAL, " + vbCrLf + _
              "       CODPROVEEDOR, NUMCOMPROBANTE, CODMONEDA, COTIZACION1, COTIZACION2, FECHACOMPROBANTE, FECGRA) " + vbCrLf + _
              "       VALUES (@CODIGO, NULL, " + codUsuario.ToString + ", " + codEmpresa.ToString + ", " + codSucursal.ToString + ", NULL, " + vbCrLf + _
              "       @CODIGO, 1, 1, 0, @FECHAPRODUCCION, GETDATE()) " + vbCrLf + _
              "              SELECT @CODIGO AS CODIGO "
        cmd.CommandText = sql
        ' If no row comes back, codIngreso stays 0 and the detail line below is still written with
        ' that value.
        dr = cmd.ExecuteReader
        If dr.HasRows Then
            dr.Read()
            codIngreso = dr.Item("CODIGO")
        End If

        '------------------------------------------------------
        '--------------HACE EL CALCULO DEL PRECIO PROMEDIO--------------
        '------------------------------------------------------
        dr.Close()

        sql = ""
        ' @COSTO comes from the order's single detail line, so this must run after
        ' InsertarOrdenProduccion's cost UPDATE. In the PRODUCTOS UPDATE, ULTIMOCOSTO on the
        ' right-hand side is its value before the statement, so COSTOANTERIOR keeps the prior cost
        ' while ULTIMOCOSTO and COSTOPP both take @COSTO. Stock is then added to the branch row,
        ' or a new row is created holding cantidad.
        sql = " DECLARE @CODPRODUCTO NUMERIC(18), " + vbCrLf + _
              "               @CODSUCURSAL NUMERIC(18), " + vbCrLf + _
              "               @COSTO NUMERIC(18, 5) " + vbCrLf + _
              "       SET     @CODPRODUCTO = " + codProducto.ToString + " " + vbCrLf + _
              "       SET     @CODSUCURSAL = " + codSucursal.ToString + " " + vbCrLf + _
              "       SET     @COSTO = (SELECT COSTO FROM ORDENPRODUCCIONDETALLE WHERE CODORDENPRODUCCION = " + codOrdenProduccion.ToString + ") " + vbCrLf + _
              "       INSERT INTO PRODUCCIONINGRESOPRODUCTODET(CODLINEA, CODINGRESOPROTER, CODPRODUCTO, " + vbCrLf + _
              "       CANTIDAD, COSTO, CODORDENPRODUCCION) " + vbCrLf + _
              "       VALUES(1, " + codIngreso.ToString + ", " + codProducto.ToString + ", " + vbCrLf + _
              "       " + cantidad + ", @COSTO, " + codOrdenProduccion.ToString + ") " + vbCrLf + _
              "       " + vbCrLf + _
              "       UPDATE PRODUCTOS SET COSTOANTERIOR = ULTIMOCOSTO, " + vbCrLf + _
              "       ULTIMOCOSTO = @COSTO, " + vbCrLf + _
              "       COSTOPP = @COSTO " + vbCrLf + _
              "       WHERE CODPRODUCTO = " + codProducto.ToString + " " + vbCrLf + _
              "       IF NOT EXISTS(SELECT CODPRODUCTO FROM PRODUCTOSUCURSAL " + vbCrLf + _
              "       WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL ) " + vbCrLf + _
              "       BEGIN " + vbCrLf + _
              "           INSERT INTO PRODUCTOSUCURSAL(CODPRODUCTO,CODSUCURSAL,CANTIDAD,STOCKINICIAL, FECGRA, ULTIMOINVENTARIO)" + vbCrLf + _
              "           VALUES(@CODPRODUCTO, @CODSUCURSAL, " + cantidad + ", 0, GETDATE(), @FECHAPRODUCCION) " + vbCrLf + _
              "       END " + vbCrLf + _
              "       ELSE " + vbCrLf + _
              "       BEGIN " + vbCrLf + _
              "           UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " + cantidad + " " + vbCrLf + _
              "           WHERE CODPRODUCTO = @CODPRODUCTO AND CODSUCURSAL = @CODSUCURSAL " + vbCrLf + _
              "       END "
        cmd.CommandText = sql
        cmd.ExecuteNonQuery()

        InsertarIngresoProduccion = codIngreso
    End Function

    ''' <summary>
    ''' Undoes sales-based production whose PRODUCCION date lies in the range. For each detail row
    ''' it deletes the PRODUCCIONDETALLE rows of that order and reverses the order's finished-goods
    ''' entry and material usage; afterwards it removes emptied headers. Returns True after Commit,
    ''' and False when nothing matches or on error.
    ''' </summary>
    Public Function RevertirProduccion(ByVal desdeFecha As String, ByVal hastaFecha As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Dim Filtro As String
        Dim codIngreso As Long
        Dim codOrdenProduccion As Long

        cmd.Parameters.Clear()
        ' Uses the same optional whole-day bounds as InsertarProduccion, here on P.FECHA.
        If desdeFecha <> "" And hastaFecha <> "" Then
            Filtro = Filtro + " AND P.FECHA  >= CAST(@DESDEFECHA + ' 00:00:00 ' AS DATETIME) AND  P.FECHA <= CAST(@HASTAFECHA + ' 23:59:59' AS DATETIME) "
            AsignarParametro("@DESDEFECHA", desdeFecha)
            AsignarParametro("@HASTAFECHA", hastaFecha)
        End If
        If desdeFecha <> "" And hastaFecha = "" Then
            Filtro = Filtro + " AND P.FECHA >= CAST(@DESDEFECHA + ' 00:00:00 ' AS DATETIME) "
            AsignarParametro("@DESDEFECHA", desdeFecha)
        End If
        If desdeFecha = "" And hastaFecha <> "" Then
            Filtro = Filtro + " AND P.FECHA <= CAST(@HASTAFECHA + ' 23:59:59 ' AS DATETIME) "
            AsignarParametro("@HASTAFECHA", hastaFecha)
        End If

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(Data.IsolationLevel.ReadCommitted, "RevertirProduccion")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try

            '-------------------------
            '-- OBTENER CODIGO DE INGRESO Y ORDEN DE PRODUCCION
            '-------------------------
            sql = ""
            ' Returns one row per detail line, so an order linked to several sales appears more
            ' than once. On the repeats, the DELETE affects nothing and both helpers find no rows
            ' and return False without failing.
            sql = " SELECT P.CODPRODUCCION, PD.CODORDENPRODUCCION " + _
                  " FROM PRODUCCION P " + _
                  " INNER JOIN PRODUCCIONDETALLE PD ON PD.CODPRODUCCION = P.CODPRODUCCION " + _
                  " WHERE P.CODEMPRESA = " + codEmpresa.ToString + " " + _
                  Filtro + _
                  " ORDER BY PD.CODPRODUCCION, PD.CODORDENPRODUCCION "
            dtProduccion.Clear()
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            da = New SqlDataAdapter(cmd)
            da.Fill(dtProduccion)
            If dtProduccion.Rows.Count = 0 Then
                RevertirProduccion = False
                Exit Function
            End If
            For i = 0 To dtProduccion.Rows.Count - 1
                '-------------------------
                '-- ELIMINAR ORDEN DE PRODUCCION
                '-------------------------
                sql = ""
                sql = " DELETE FROM PRODUCCIONDETALLE " + _
                      " WHERE CODORDENPRODUCCION = " & dtProduccion.Rows(i)("CODORDENPRODUCCION")
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
                ' Return values are not checked, so a False from either helper does not stop the
                ' loop.
                EliminarIngresoProduccion(CType(dtProduccion.Rows(i)("CODORDENPRODUCCION"), Long))
                EliminarOrdenProduccion(CType(dtProduccion.Rows(i)("CODORDENPRODUCCION"), Long))
            Next
            sql = ""
            ' The condition covers all PRODUCCION rows, so every header with no detail row left is
            ' removed.
            sql = " DELETE FROM PRODUCCION " + _
                  " WHERE (SELECT COUNT(*) FROM PRODUCCIONDETALLE PD WHERE PD.CODPRODUCCION = PRODUCCION.CODPRODUCCION) = 0"
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            objAuditoria.InsertarTabla("Produccion", "Desde Fecha " + desdeFecha + " - Hasta Fecha " + hastaFecha, "", 1, 0, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            RevertirProduccion = True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("RevertirProduccion")
            Catch ex2 As Exception
                If Not myTrans.Connection Is Nothing Then
                    RevertirProduccion = False
                    Exit Function
                End If
            End Try
            RevertirProduccion = False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Undoes production orders that no PRODUCCIONDETALLE row points to, such as those made by the
    ''' single-product InsertarProduccion. Orders are filtered by order date, company and the
    ''' produced item's barcode range.
    ''' </summary>
    Public Function RevertirProduccion(ByVal desdeFecha As String, ByVal hastaFecha As String, ByVal desdeProducto As String, ByVal hastaProducto As String, ByVal codUsuario As Long, ByVal codEmpresa As Long) As Boolean
        Dim Filtro As String
        Dim codIngreso As Long
        Dim codOrdenProduccion As Long

        cmd.Parameters.Clear()
        If desdeFecha <> "" And hastaFecha <> "" Then
            Filtro = Filtro + " AND OP.FECHAOP  >= CAST(@DESDEFECHA + ' 00:00:00 ' AS DATETIME) AND OP.FECHAOP <= CAST(@HASTAFECHA + ' 23:59:59' AS DATETIME) "
            AsignarParametro("@DESDEFECHA", desdeFecha)
            AsignarParametro("@HASTAFECHA", hastaFecha)
        End If
        If desdeFecha <> "" And hastaFecha = "" Then
            Filtro = Filtro + " AND OP.FECHAOP >= CAST(@DESDEFECHA + ' 00:00:00 ' AS DATETIME) "
            AsignarParametro("@DESDEFECHA", desdeFecha)
        End If
        If desdeFecha = "" And hastaFecha <> "" Then
            Filtro = Filtro + " AND OP.FECHAOP <= CAST(@HASTAFECHA + ' 23:59:59 ' AS DATETIME) "
            AsignarParametro("@HASTAFECHA", hastaFecha)
        End If
        If desdeProducto <> "" And hastaProducto <> "" Then
            Filtro = Filtro + " AND P.CODIGOBARRA  >= @DESDEPRODUCTO AND  P.CODIGOBARRA <= @HASTAPRODUCTO "
            AsignarParametro("@DESDEPRODUCTO", desdeProducto)
            AsignarParametro("@HASTAPRODUCTO", hastaProducto)
        End If
        If desdeProducto <> "" And hastaProducto = "" Then
            Filtro = Filtro + " AND P.CODIGOBARRA >= @DESDEPRODUCTO "
            AsignarParametro("@DESDEPRODUCTO", desdeProducto)
        End If
        If desdeProducto = "" And hastaProducto <> "" Then
            Filtro = Filtro + " AND P.CODIGOBARRA <= @HASTAPRODUCTO "
            AsignarParametro("@HASTAPRODUCTO", hastaProducto)
        End If
        ' This condition leaves out sales-based orders, which the other overload reverts through
        ' PRODUCCIONDETALLE.
        Filtro = Filtro + " AND (SELECT COUNT(*) FROM PRODUCCIONDETALLE PD " + _
                          "WHERE PD.CODORDENPRODUCCION = OP.CODORDENPRODUCCION) = 0 "

        ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(Data.IsolationLevel.ReadCommitted, "RevertirProduccion")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans

        Try

            '-------------------------
            '-- OBTENER CODIGO DE INGRESO Y ORDEN DE PRODUCCION
            '-------------------------
            sql = ""
            ' The joins to ORDENPRODUCCIONDETALLE and PRODUCTOS let the barcode filter apply to
            ' the produced item.
            sql = " SELECT OP.CODORDENPRODUCCION " + _
                  " FROM ORDENPRODUCCION OP " + _
                  " INNER JOIN ORDENPRODUCCIONDETALLE OPD ON OPD.CODORDENPRODUCCION = OP.CODORDENPRODUCCION " + _
                  " INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = OPD.CODPRODUCTO " + _
                  " WHERE OP.CODEMPRESA = " + codEmpresa.ToString + " " + _
                  Filtro + _
                  " ORDER BY OP.FECHAOP, OP.CODORDENPRODUCCION "
            dtProduccion.Clear()
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
            da = New SqlDataAdapter(cmd)
            da.Fill(dtProduccion)
            If dtProduccion.Rows.Count = 0 Then
                RevertirProduccion = False
                Exit Function
            End If
            For i = 0 To dtProduccion.Rows.Count - 1
                '-------------------------
                '-- ELIMINAR ORDEN DE PRODUCCION
                '-------------------------
                EliminarIngresoProduccion(CType(dtProduccion.Rows(i)("CODORDENPRODUCCION"), Long))
                ' For each order, the stock entry is reversed first; then the order's material
                ' usage is put back and its rows are deleted.
                EliminarOrdenProduccion(CType(dtProduccion.Rows(i)("CODORDENPRODUCCION"), Long))
            Next
            cmd.Parameters.Clear()
            objAuditoria.InsertarTabla("Produccion", "Desde Fecha " + desdeFecha + " - Hasta Fecha " + hastaFecha, "", 1, 0, 0, codUsuario, codEmpresa, cmd)
            myTrans.Commit()
            RevertirProduccion = True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("RevertirProduccion")
            Catch ex2 As Exception
                If Not myTrans.Connection Is Nothing Then
                    RevertirProduccion = False
                    Exit Function
                End If
            End Try
            RevertirProduccion = False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Reverses the finished-goods entries made for one order: it subtracts each entered quantity
    ''' from its branch stock, then deletes the entry's detail and header. Runs on the caller's cmd
    ''' and transaction. Returns False, changing nothing, when the order has no entry lines.
    ''' </summary>
    Public Function EliminarIngresoProduccion(ByVal codOrdenProduccion As Long) As Boolean
        Dim cantidad As String
        Dim codIngreso As Long
        Dim j As Integer
        '-------------------------
        '-- OBTENER CODIGO DE PRODUCTO Y CANTIDADES DE INGRESO DE PRODUCCION
        '-------------------------
        Dim dt As DataTable = New DataTable("DETALLE")
        sql = ""
        sql = " SELECT PD.CODPRODUCTO, " + _
              "PD.CANTIDAD, " + _
              "P.CODSUCURSAL, " + _
              "P.CODINGRESOPROTER AS CODINGRESO " + _
              " FROM PRODUCCIONINGRESOPRODUCTODET PD " + _
              " INNER JOIN PRODUCCIONINGRESOPRODUCTO P ON P.CODINGRESOPROTER = PD.CODINGRESOPROTER " + _
              " WHERE PD.CODORDENPRODUCCION = " + codOrdenProduccion.ToString
        cmd.CommandText = sql
        cmd.ExecuteNonQuery()
        da = New SqlDataAdapter(cmd)
        da.Fill(dt)
        If dt.Rows.Count = 0 Then
            EliminarIngresoProduccion = False
            Exit Function
        End If
        ' codIngreso ends as the last row's value, and the two deletes below use that single code.
        For j = 0 To dt.Rows.Count - 1
            codIngreso = dt.Rows(j)("CODINGRESO")
            cantidad = CType(dt.Rows(j)("CANTIDAD"), Decimal)
            cantidad = cantidad.Replace(".", "")
            cantidad = cantidad.Replace(",", ".")
            '-------------------------
            '-- ELIMINAR INGRESOS A PRODUCTOSUCURSAL
            '-------------------------
            sql = ""
            ' There is no row-existence check, so when no PRODUCTOSUCURSAL row matches, the UPDATE
            ' changes nothing.
            sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - " + cantidad + _
                  " WHERE CODSUCURSAL = " & dt.Rows(j)("CODSUCURSAL") & _
                  " AND CODPRODUCTO = " & dt.Rows(j)("CODPRODUCTO") & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
        Next
        '-------------------------
        '-- ELIMINAR DETALLE DE INGRESO DE PRODUCCION
        '-------------------------
        sql = ""
        sql = " DELETE FROM PRODUCCIONINGRESOPRODUCTODET " + _
              " WHERE CODINGRESOPROTER = " + codIngreso.ToString + ""
        cmd.CommandText = sql
        cmd.ExecuteNonQuery()
        '-------------------------
        '-- ELIMINAR INGRESO DE PRODUCCION
        '-------------------------
        sql = ""
        sql = " DELETE FROM PRODUCCIONINGRESOPRODUCTO " + _
              " WHERE CODINGRESOPROTER = " + codIngreso.ToString + ""
        cmd.CommandText = sql
        cmd.ExecuteNonQuery()
        EliminarIngresoProduccion = True
    End Function

    ''' <summary>
    ''' Returns each material quantity to its branch stock, then deletes the order's material lines,
    ''' detail and header. With no material lines it returns False before any delete, so the order's
    ''' header and detail remain.
    ''' </summary>
    Public Function EliminarOrdenProduccion(ByVal codOrden As Long) As Boolean
        Dim cantidad As String
        Dim j As Integer

        '-------------------------
        '-- OBTENER CODIGO DE PRODUCTO Y CANTIDADES DE MATERIA PRIMA DE ORDEN DE PRODUCCION
        '-------------------------
        Dim dt As DataTable = New DataTable("DETALLE")
        sql = ""
        sql = " SELECT CODSUCURSAL, " + _
              "CODPRODUCTOMATERIAPRIMA AS CODPRODUCTO, " + _
              "CANTIDAD " + _
              " FROM ORDENPRODUCCIONMATERIAPRIMA " + _
              " WHERE CODORDENPRODUCCION = " + codOrden.ToString
        cmd.CommandText = sql
        cmd.ExecuteNonQuery()
        da = New SqlDataAdapter(cmd)
        da.Fill(dt)
        If dt.Rows.Count = 0 Then
            EliminarOrdenProduccion = False
            Exit Function
        End If
        For j = 0 To dt.Rows.Count - 1
            ' Converts the stored value straight to text; the Replace pair then yields a SQL
            ' literal as elsewhere.
            cantidad = CType(dt.Rows(j)("CANTIDAD"), String)
            cantidad = cantidad.Replace(".", "")
            cantidad = cantidad.Replace(",", ".")
            '-------------------------
            '-- ELIMINAR MATERIA PRIMA DE PRODUCTOSUCURSAL
            '-------------------------
            sql = ""
            sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD + " + cantidad + _
                  " WHERE CODSUCURSAL = " & dt.Rows(j)("CODSUCURSAL") & _
                  " AND CODPRODUCTO = " & dt.Rows(j)("CODPRODUCTO") & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
        Next
        '-------------------------
        '-- ELIMINAR MATERIAS PRIMAS DE PRODUCCION
        '-------------------------
        sql = ""
        ' Child rows are deleted before ORDENPRODUCCION, so nothing still refers to the order when
        ' its header goes.
        sql = " DELETE FROM ORDENPRODUCCIONMATERIAPRIMA " + _
              " WHERE CODORDENPRODUCCION = " + codOrden.ToString + ""
        cmd.CommandText = sql
        cmd.ExecuteNonQuery()
        '-------------------------
        '-- ELIMINAR DETALLE DE ORDEN DE PRODUCCION
        '-------------------------
        sql = ""
        sql = " DELETE FROM ORDENPRODUCCIONDETALLE " + _
              " WHERE CODORDENPRODUCCION = " + codOrden.ToString + ""
        cmd.CommandText = sql
        cmd.ExecuteNonQuery()
        '-------------------------
        '-- ELIMINAR ORDEN DE PRODUCCION
        '-------------------------
        sql = ""
        sql = " DELETE FROM ORDENPRODUCCION " + _
              " WHERE CODORDENPRODUCCION = " + codOrden.ToString + ""
        cmd.CommandText = sql
        cmd.ExecuteNonQuery()
        EliminarOrdenProduccion = True
    End Function


End Class
