' Reads delivery-note detail for a sale or a quote, changes a sale's invoice number and stamp
' number inside a transaction, reads the payment lines of one cash income, and totals a
' salesperson's sales for a day and its month. Every function works through the form-wide fields
' ser, cnn, sql, cmd and dr and overwrites them. A returned reader keeps the connection in cnn
' open, and the caller must close it before the next call replaces cnn. The four DsRecorrer
' functions use ser without creating it, so an earlier call such as drDetalleRemisiones must
' already have set ser.
Imports BD
Imports Funcion
Imports System.Drawing.Printing
Imports System.Drawing.Text
Imports System.Data.SqlClient
Imports System.Data.SqlTypes


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Funciones de Ventas Autorizadas"

    ''' <summary>
    ''' tipo 0 reads a sale from VENTAS; any other value reads a quote from PRESUPUESTOVENTAS,
    ''' taking codigo_venta as the quote code. Returns an open reader on the connection held in cnn,
    ''' and the caller must close both. On any error the message is shown, the connection is closed
    ''' and the error is passed on.
    ''' </summary>
    Public Function drDetalleRemisiones18(ByVal codigo_venta As Long, ByVal tipo As Long) As SqlDataReader
        ' A new ABD and a new open connection are made on every call, and both are stored in
        ' shared fields, so a reader still open from an earlier call loses its place in cnn.
        ser = New ABD
        cnn = ser.Abrir
        sql = ""
        If tipo = 0 Then   '------------------Ventas
            ' Rows come from the delivery notes, so a sold product never delivered does not
            ' appear. CANTIDADVENTA is the sold quantity, or 0 when the sale has no line for the
            ' product; that subquery needs at most one detail line per product. CANTIDADENTREGA is
            ' the largest single delivered quantity, not a sum. STR(x,15,2) returns text 15 wide
            ' with two decimals, so 3 becomes "3.00" padded on the left. The vbCrLf after the "--"
            ' line matters: the SQL comment ends at that line break, and without it the rest of
            ' the select list would be commented out.
            sql = "SELECT RED.CODPRODUCTO as CODPRODUCTO,-- max(str(VD.CANTIDADVENTA,15,2)) as CANTIDADVENTA, " + vbCrLf + _
"ISNULL((SELECT str(VD1.CANTIDADVENTA,15,2) FROM VENTASDETALLE VD1  WHERE VD1.CODVENTA = RE.CODVENTA AND VD1.CODPRODUCTO = RED.CODPRODUCTO),0)CANTIDADVENTA," + vbCrLf + _
"max(RTRIM(P.CODIGOBARRA)) AS CODIGOBARRA, max(ISNULL(RTRIM(P.DESPRODUCTO),'')) AS DESPRODUCTO, " + vbCrLf + _
"MAX(P.CODMONEDA) AS CODMONEDA, MAX(P.CODIVA) AS CODIVA,  MAX(V.ESTADO) AS ESTADO,MAX(V.DIRENVIO) as DIRENVIO, " + vbCrLf + _
"STR (MAX(RED.CANTIDAD),15,2) as CANTIDADENTREGA,max(VD.LINEANUMERO)LINEANUMERO," + vbCrLf + _
"MAX(RE.CODREMISION) as CODENTREGA," + vbCrLf + _
"ISNULL(MAX(RE.FECHAENTREGA),'') as FECHAENTREGA" + vbCrLf + _
"FROM REMISION RE " + vbCrLf + _
"INNER JOIN REMISIONDETALLE RED ON RE.CODREMISION=RED.CODREMISION" + vbCrLf + _
"INNER JOIN PRODUCTOS P ON RED.CODPRODUCTO=P.CODPRODUCTO" + vbCrLf + _
"INNER JOIN VENTAS V ON V.CODVENTA=RE.CODVENTA" + vbCrLf + _
"LEFT JOIN VENTASDETALLE VD ON  V.CODVENTA=VD.CODVENTA AND VD.CODPRODUCTO=RED.CODPRODUCTO" + vbCrLf + _
"WHERE  V.CODVENTA =" + CStr(codigo_venta) + "  " + vbCrLf + _
"GROUP BY RE.CODVENTA,RED.CODPRODUCTO,P.CODIGOBARRA  ORDER BY LINEANUMERO"


        Else ' -------------------Presupuestos apertura
            ' This is the quote version of the query above. CODPRESUPUESTO takes the place of
            ' CODVENTA, and the quote detail column CANTIDAD is returned under the same alias
            ' CANTIDADVENTA, so callers read the same column names either way.
            sql = "SELECT RED.CODPRODUCTO as CODPRODUCTO, " + vbCrLf + _
"ISNULL((SELECT str(VD1.CANTIDAD,15,2) FROM PRESUPUESTOVENTASDETALLE VD1  WHERE VD1.CODPRESUPUESTO = RE.CODPRESUPUESTO AND VD1.CODPRODUCTO = RED.CODPRODUCTO),0)CANTIDADVENTA," + vbCrLf + _
"max(RTRIM(P.CODIGOBARRA)) AS CODIGOBARRA, max(ISNULL(RTRIM(P.DESPRODUCTO),'')) AS DESPRODUCTO, " + vbCrLf + _
"MAX(P.CODMONEDA) AS CODMONEDA, MAX(P.CODIVA) AS CODIVA,  MAX(V.ESTADO) AS ESTADO,MAX(V.DIRENVIO) as DIRENVIO, " + vbCrLf + _
"STR (MAX(RED.CANTIDAD),15,2) as CANTIDADENTREGA,max(VD.LINEANUMERO)LINEANUMERO," + vbCrLf + _
"MAX(RE.CODREMISION) as CODENTREGA," + vbCrLf + _
"ISNULL(MAX(RE.FECHAENTREGA),'') as FECHAENTREGA" + vbCrLf + _
"FROM REMISION RE " + vbCrLf + _
"INNER JOIN REMISIONDETALLE RED ON RE.CODREMISION=RED.CODREMISION" + vbCrLf + _
"INNER JOIN PRODUCTOS P ON RED.CODPRODUCTO=P.CODPRODUCTO" + vbCrLf + _
"INNER JOIN PRESUPUESTOVENTAS V ON V.CODPRESUPUESTO=RE.CODPRESUPUESTO" + vbCrLf + _
"LEFT JOIN PRESUPUESTOVENTASDETALLE VD ON  V.CODPRESUPUESTO=VD.CODPRESUPUESTO AND VD.CODPRODUCTO=RED.CODPRODUCTO" + vbCrLf + _
"WHERE  V.CODPRESUPUESTO =" + CStr(codigo_venta) + "  " + vbCrLf + _
"GROUP BY RE.CODPRESUPUESTO,RED.CODPRODUCTO,P.CODIGOBARRA  ORDER BY LINEANUMERO"
        End If
        Try
            cmd = New SqlCommand(sql, cnn)
            ' The reader is returned open and still needs cnn, so the connection can't be closed
            ' here on success.
            dr = cmd.ExecuteReader
            Return dr
        Catch ex As Exception
            ' Only failures in building or running the command reach this point, because an error
            ' from ser.Abrir happens before the Try. The full exception text is shown, the
            ' connection is closed, and the exception is rethrown to the caller unchanged.
            MsgBox(ex.ToString)
            ser.Cerrar(cnn)
            Throw
        Finally

        End Try
    End Function


    ''' <summary>
    ''' Rows come from the sale or quote detail lines, so every line appears even with no delivery.
    ''' For each line the correlated subqueries add up all delivered quantities of that product
    ''' across every delivery note of the document. For example, deliveries of 2 and 3 give "5.00";
    ''' with none the result is 0. CODENTREGA is the highest delivery-note code and FECHAENTREGA the
    ''' latest delivery date, or '' when none exists.
    ''' </summary>
    Public Function drDetalleRemision2(ByVal codigo_venta As Long, ByVal tipo As Long) As SqlDataReader
        ser = New ABD
        cnn = ser.Abrir
        sql = ""
        If tipo = 0 Then
            sql = "SELECT VD.CODVENTA as CODVENTA, VD.CODPRODUCTO as CODPRODUCTO, str(VD.CANTIDADVENTA,15,2) as CANTIDADVENTA, " + vbCrLf + _
"RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, " + vbCrLf + _
"P.CODMONEDA AS CODMONEDA, P.CODIVA AS CODIVA,  Ve.ESTADO AS ESTADO, Ve.DIRENVIO as DIRENVIO, " + vbCrLf + _
"isnull((Select STR (SUM(EM.CANTIDAD),15,2) AS CANTI  from remision r, REMISIONDETALLE EM where R.CODREMISION=em.CODREMISION and r.CODVENTA = VD.CODVENTA and EM.CODPRODUCTO = VD.CODPRODUCTO), 0) as CANTIDADENTREGA," + vbCrLf + _
"isnull((Select MAX(R.CODREMISION) AS COD   from remision r, REMISIONDETALLE EM where R.CODREMISION=em.CODREMISION and r.CODVENTA = VD.CODVENTA and EM.CODPRODUCTO = VD.CODPRODUCTO), 0) as CODENTREGA," + vbCrLf + _
"isnull((Select  ISNULL(MAX(R.FECHAENTREGA),'') AS FEC  from remision r, REMISIONDETALLE EM where R.CODREMISION=em.CODREMISION and r.CODVENTA = VD.CODVENTA and EM.CODPRODUCTO = VD.CODPRODUCTO),'') as FECHAENTREGA" + vbCrLf + _
"FROM VENTAS VE,VENTASDETALLE VD,PRODUCTOS P" + vbCrLf + _
"WHERE VD.CODVENTA=VE.CODVENTA" + vbCrLf + _
"AND  VD.CODPRODUCTO=P.CODPRODUCTO and VE.CODVENTA=" + CStr(codigo_venta) + " order by VD.LINEANUMERO "

        Else
            ' The quote code is returned under the alias CODVENTA, so code that reads the result
            ' works for sales and quotes alike.
            sql = "SELECT VD.CODPRESUPUESTO as CODVENTA, VD.CODPRODUCTO as CODPRODUCTO, str(VD.CANTIDAD,15,2) as CANTIDADVENTA, " + vbCrLf + _
"RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, " + vbCrLf + _
"P.CODMONEDA AS CODMONEDA, P.CODIVA AS CODIVA,  VE.ESTADO AS ESTADO,VE.DIRENVIO as DIRENVIO, " + vbCrLf + _
"isnull((Select STR (SUM(EM.CANTIDAD),15,2) AS CANTI  from remision r, REMISIONDETALLE EM where R.CODREMISION=em.CODREMISION and r.CODPRESUPUESTO = VD.CODPRESUPUESTO and EM.CODPRODUCTO = VD.CODPRODUCTO), 0) as CANTIDADENTREGA," + vbCrLf + _
"isnull((Select MAX(R.CODREMISION) AS COD   from remision r, REMISIONDETALLE EM where R.CODREMISION=em.CODREMISION and r.CODPRESUPUESTO = VD.CODPRESUPUESTO and EM.CODPRODUCTO = VD.CODPRODUCTO), 0) as CODENTREGA," + vbCrLf + _
"isnull((Select  ISNULL(MAX(R.FECHAENTREGA),'') AS FEC  from remision r, REMISIONDETALLE EM where R.CODREMISION=em.CODREMISION and r.CODPRESUPUESTO = VD.CODPRESUPUESTO and EM.CODPRODUCTO = VD.CODPRODUCTO),'') as FECHAENTREGA" + vbCrLf + _
"FROM PRESUPUESTOVENTAS VE,PRESUPUESTOVENTASDETALLE VD,PRODUCTOS P" + vbCrLf + _
"WHERE  VD.CODPRESUPUESTO=VE.CODPRESUPUESTO" + vbCrLf + _
"AND  VD.CODPRODUCTO=P.CODPRODUCTO and VE.CODPRESUPUESTO=" + CStr(codigo_venta) + " order by VD.LINEANUMERO "
        End If
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            Return dr
        Catch ex As Exception
            MsgBox(ex.ToString)
            ser.Cerrar(cnn)
            Throw
        Finally

        End Try
    End Function

    ''' <summary>
    ''' The layout and row source match drDetalleRemision2, but CANTIDADENTREGA uses MAX instead of
    ''' SUM. Deliveries of 2 and 3 therefore give "3.00" here and "5.00" there, so callers must pick
    ''' the function that matches the quantity they need.
    ''' </summary>
    Public Function drDetalleRemisiones(ByVal codigo_venta As Long, ByVal tipo As Long) As SqlDataReader
        ser = New ABD
        cnn = ser.Abrir
        sql = ""
        If tipo = 0 Then
            sql = "SELECT VD.CODVENTA as CODVENTA, VD.CODPRODUCTO as CODPRODUCTO, str(VD.CANTIDADVENTA,15,2) as CANTIDADVENTA, " + vbCrLf + _
"RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, " + vbCrLf + _
"P.CODMONEDA AS CODMONEDA, P.CODIVA AS CODIVA,  Ve.ESTADO AS ESTADO, Ve.DIRENVIO as DIRENVIO, " + vbCrLf + _
"isnull((Select STR (MAX(EM.CANTIDAD),15,2) AS CANTI  from remision r, REMISIONDETALLE EM where R.CODREMISION=EM.CODREMISION AND r.CODVENTA = VD.CODVENTA and EM.CODPRODUCTO = VD.CODPRODUCTO), 0) as CANTIDADENTREGA," + vbCrLf + _
"isnull((Select MAX(R.CODREMISION) AS COD   from remision r, REMISIONDETALLE EM where R.CODREMISION=EM.CODREMISION AND r.CODVENTA = VD.CODVENTA and EM.CODPRODUCTO = VD.CODPRODUCTO), 0) as CODENTREGA," + vbCrLf + _
"isnull((Select  ISNULL(MAX(R.FECHAENTREGA),'') AS FEC  from remision r, REMISIONDETALLE EM where R.CODREMISION=EM.CODREMISION AND r.CODVENTA = VD.CODVENTA and EM.CODPRODUCTO = VD.CODPRODUCTO),'') as FECHAENTREGA" + vbCrLf + _
"FROM VENTAS VE,VENTASDETALLE VD,PRODUCTOS P" + vbCrLf + _
"WHERE VD.CODVENTA=VE.CODVENTA" + vbCrLf + _
"AND  VD.CODPRODUCTO=P.CODPRODUCTO and VE.CODVENTA=" + CStr(codigo_venta) + " ORDER BY VD.LINEANUMERO"
        Else
            ' This is the quote branch of the MAX variant, keyed on CODPRESUPUESTO, with results
            ' ordered by the quote's line number.
            sql = "SELECT VD.CODPRESUPUESTO as CODVENTA, VD.CODPRODUCTO as CODPRODUCTO, str(VD.CANTIDAD,15,2) as CANTIDADVENTA, " + vbCrLf + _
"RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, " + vbCrLf + _
"P.CODMONEDA AS CODMONEDA, P.CODIVA AS CODIVA,  VE.ESTADO AS ESTADO,VE.DIRENVIO as DIRENVIO, " + vbCrLf + _
"isnull((Select STR (MAX(EM.CANTIDAD),15,2) AS CANTI  from remision r, REMISIONDETALLE EM where R.CODREMISION=EM.CODREMISION AND r.CODPRESUPUESTO = VD.CODPRESUPUESTO and EM.CODPRODUCTO = VD.CODPRODUCTO), 0) as CANTIDADENTREGA," + vbCrLf + _
"isnull((Select MAX(R.CODREMISION) AS COD   from remision r, REMISIONDETALLE EM where R.CODREMISION=EM.CODREMISION AND r.CODPRESUPUESTO = VD.CODPRESUPUESTO and EM.CODPRODUCTO = VD.CODPRODUCTO), 0) as CODENTREGA," + vbCrLf + _
"isnull((Select  ISNULL(MAX(R.FECHAENTREGA),'') AS FEC  from remision r, REMISIONDETALLE EM where R.CODREMISION=EM.CODREMISION AND r.CODPRESUPUESTO = VD.CODPRESUPUESTO and EM.CODPRODUCTO = VD.CODPRODUCTO),'') as FECHAENTREGA" + vbCrLf + _
"FROM PRESUPUESTOVENTAS VE,PRESUPUESTOVENTASDETALLE VD,PRODUCTOS P" + vbCrLf + _
"WHERE  VD.CODPRESUPUESTO=VE.CODPRESUPUESTO" + vbCrLf + _
"AND  VD.CODPRODUCTO=P.CODPRODUCTO and VE.CODPRESUPUESTO=" + CStr(codigo_venta) + " ORDER BY VD.LINEANUMERO  "
        End If
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            Return dr
        Catch ex As Exception
            MsgBox(ex.ToString)
            ser.Cerrar(cnn)
            Throw
        Finally

        End Try
    End Function

    ''' <summary>
    ''' The function rewrites NUMVENTA and/or NROTIMBRADO of the sale whose code is cod_venta and
    ''' writes an audit movement. Both steps run in one transaction, and the connection is closed at
    ''' the end. It returns 1 on success and 0 after any failure, having already shown a message
    ''' box.
    ''' </summary>
    Public Function ModificaNroFactura(ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long, _
   ByVal codSucursal As Integer, ByVal codCliente As Long, _
   ByVal codComprobante As Integer, ByVal NumeradorComprobante As String, _
   ByVal numVenta As String, ByVal fechaVenta As Date, _
   ByVal cotizacion1 As String, ByVal cotizacion2 As String, _
   ByVal total_exenta As String, ByVal total_gravada As String, _
   ByVal total_iva As String, ByVal total_descuento As String, _
   ByVal porcendescuento As String, _
   ByVal codvendedor As Integer, ByVal estado As Integer, _
   ByVal tipoVenta As String, ByVal detalles As DataTable, ByVal detcobranza As DataTable, _
   ByVal modalidad As String, ByVal DirEnvio As String, ByVal codigo_ip As String, _
   ByVal numCaja As Long, ByVal vuelto As String, _
   ByRef dtFormaCobro As DataTable, _
   ByRef dtCheque As DataTable, _
   ByVal dtTarjeta As DataTable, _
    ByVal dtNotaCredito As DataTable, _
   ByVal tipoprecio As Integer, ByVal gentileza As String, _
   ByVal CodEncargado As String, ByVal PorEncargado As String, _
   ByVal PorVendedor As String, ByVal IpMaquinasuc As String, ByVal IpMaquina As String, ByVal TotalVenta As String, ByVal NuevaFactura As String, ByVal cod_venta As String, ByVal BndCambio As String, _
   ByVal FactNueva As String, ByVal CodVentas1 As String, ByVal timbrado As String, ByVal CENTRO As String) As Long
        Dim codventa As Long
        Dim anulaRemision As Long = 0

        Dim cmdTrans1 As New SqlCommand
        ser = New ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        Dim sec As String
        costo_promedio = 0
        ' codventa is declared without a value and so starts at 0, which means this always sets it
        ' to 1. That 1 is the success value returned after the commit.
        If codventa = 0 Then
            codventa = 1
        End If
        If anulaRemision = 0 Then
            anulaRemision = 1
        End If
        ' Now is turned into text, parsed back using the shared formato, and kept as text in the
        ' shared strFecha.
        b = DateTime.Parse(Now, formato)
        strFecha = CStr(b)

        Dim UAI As Long
        Dim nroIteraciones As Integer
        Dim contador As Integer
        'iniciamos la transaccion 01
        'con esta se van a guardar todos los procesos secundarios
        Dim cmdTrans As SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comprobanteventas1")
        ' The transaction name "Comprobanteventas1" must match the one given to Rollback below.
        ' cmdTrans1 needs both the connection and the transaction set, because a command on a
        ' connection with a pending transaction fails unless it is enlisted in that transaction.
        cmdTrans1.Connection = cnn
        cmdTrans1.Transaction = cmdTrans
        Try
            Dim DtEstadoCheque As DataRow
            sql = ""
            ' With both values given, one UPDATE sets both columns. Otherwise the inner checks set
            ' at most one column, since the case where both are given is already handled. If both
            ' are empty, sql stays empty and ExecuteNonQuery throws; control then goes to the
            ' Catch, which rolls back, shows the error and returns 0.
            If NuevaFactura <> "" And timbrado <> "" Then
                sql = "UPDATE VENTAS SET NUMVENTA = @NUMVENTA, NROTIMBRADO = @NROTIMBRADO WHERE CODVENTA = @CODVENTA "
                cmdTrans1.Parameters.AddWithValue("@NUMVENTA", NuevaFactura)
                cmdTrans1.Parameters.AddWithValue("@NROTIMBRADO", timbrado)
            Else
                If NuevaFactura <> "" Then
                    sql = "UPDATE VENTAS SET NUMVENTA = @NUMVENTA WHERE CODVENTA = @CODVENTA "
                    cmdTrans1.Parameters.AddWithValue("@NUMVENTA", NuevaFactura)
                End If
                If timbrado <> "" Then
                    sql = "UPDATE VENTAS SET NROTIMBRADO = @NROTIMBRADO WHERE CODVENTA = @CODVENTA "
                    cmdTrans1.Parameters.AddWithValue("@NROTIMBRADO", timbrado)
                End If
            End If
            
            cmdTrans1.CommandText = sql
            ' @CODVENTA is added to every variant after the column parameters. cod_venta is passed
            ' as text, and SQL Server converts it to match the CODVENTA column.
            cmdTrans1.Parameters.AddWithValue("@CODVENTA", cod_venta)
            cmdTrans1.ExecuteNonQuery()
            ' The parameters are cleared so that cmdTrans1, which still carries the transaction,
            ' can be handed to the audit call without leftover parameters.
            cmdTrans1.Parameters.Clear()


            'registro de auditoria
            auditoria.InsertarMovimiento("Modificar Datos Venta", sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(codSucursal), codEmpresa), sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CStr(codComprobante), codEmpresa) + "  " + "", sec, sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", CStr(codMoneda), codEmpresa), cotizacion1, cotizacion2, CStr(fechaVenta), Now.ToShortDateString, "CLIENTE : " + sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", CStr(codCliente), codEmpresa), TotalVenta, CStr(detalles.Rows.Count), 0, 1, 0, codUsuario, codEmpresa, cmdTrans1)

            ' The commit happens only after both the UPDATE and the audit call, which received
            ' cmdTrans1, have run without throwing. If either one fails, the work is rolled back
            ' together.
            cmdTrans.Commit()
            Return codventa
        Catch ex As Exception
            ' The rollback is done by name. If the rollback itself throws and the transaction
            ' still has a connection, that message is shown and 0 is returned at once. If the
            ' transaction has no connection left, the original error is shown instead.
            Try
                'deshacemos los cambios de la transaccion 01
                cmdTrans.Rollback("Comprobanteventas1")
            Catch exSQL As SqlException
                If cmdTrans.Connection Is Nothing Then
                Else
                    MsgBox("Error" + vbCrLf + exSQL.Message)
                    Return 0
                End If
            End Try

            MsgBox("Error" + vbCrLf + ex.Message)
            Return 0
        Finally
            ' This block runs after every Return above, so the connection is closed on both
            ' success and failure.
            ser.Cerrar(cnn)
        End Try
    End Function
    ''' <summary>
    ''' The function returns an open reader of the cheques received for one income code, each joined
    ''' to its bank. Due dates come back as dd/mm/yyyy text because of CONVERT style 103. The local
    ''' dr and cmd hide the shared fields of the same name, but cnn is still replaced. On error a
    ''' message is shown and the function returns Nothing, so callers must check for it.
    ''' </summary>
    Public Function DsRecorrerCheque(ByVal CodigoIngreso As Long) As SqlDataReader
        Dim dr As SqlDataReader
        Dim cmd As New SqlCommand

        sql = ""
        sql = "SELECT C.CODFORMACOBRO AS CODFORMACOBRO, C.CODBANCO AS CODBANCO, RTRIM(B.NUMBANCO) AS NUMBANCO, RTRIM(B.DESBANCO)AS DESBANCO, RTRIM(C.NUMCHEQUE) AS NUMCHEQUE, C.CODESTADO AS CODESTADO, RTRIM(C.LIBRADOR) AS LIBRADOR,CONVERT(VARCHAR(10), C.FECHAVCTO, 103) AS VENCIMIENTO FROM CAJACHEQUESRECIBIDOS C INNER JOIN BANCO B ON C.CODBANCO = B.CODBANCO WHERE C.CODINGRESO = " & CStr(CodigoIngreso) & " ORDER BY CODFORMACOBRO"
        Try

            ' The new SqlConnection is replaced at once by the connection that ser.Abrir returns.
            cnn = New SqlConnection
            cnn = ser.Abrir
            cmd.Connection = cnn
            cmd.CommandText = sql
            'Ejecutar Sentencia
            dr = cmd.ExecuteReader
            'Retornar Valor
            Return dr
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally

        End Try
    End Function
    ''' <summary>
    ''' The function returns an open reader of one income's payment lines, each with its payment
    ''' type code, currency code, amount and both exchange rates. This reader and the cheque, card
    ''' and credit-note readers all sort by CODFORMACOBRO, so a caller can match rows across them by
    ''' that key while reading them in step.
    ''' </summary>
    Public Function DsRecorrerFormasCobro(ByVal CodigoIngreso As Long) As SqlDataReader
        Dim dr As SqlDataReader
        Dim cmd As New SqlCommand

        sql = ""
        sql = "SELECT FC.CODFORMACOBRO AS CODFORMACOBRO, FC.CODFORMACOBRO AS CODFORCOBRO, RTRIM(TF.NUMFORCOBRO) AS NUMFORCOBRO, FC.CODMONEDA AS CODMONEDA, RTRIM(M.NUMMONEDA) AS MONEDA, FC.IMPORTE AS IMPORTEFORMACOBRO, COTIZACION1 AS COTIZACION1, COTIZACION2 AS COTIZACION2 FROM CAJAFORMACOBRO FC INNER JOIN TIPOFORMACOBRO TF ON FC.CODFORCOBRO = TF.CODFORCOBRO INNER JOIN MONEDA M ON FC.CODMONEDA = M.CODMONEDA WHERE FC.CODINGRESO = " & CStr(CodigoIngreso) & " ORDER BY CODFORMACOBRO"

        Try

            cnn = New SqlConnection
            cnn = ser.Abrir
            cmd.Connection = cnn
            cmd.CommandText = sql
            'Ejecutar Sentencia
            dr = cmd.ExecuteReader
            'Retornar Valor
            Return dr
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally

        End Try
    End Function
    ''' <summary>
    ''' The function returns an open reader of the cards used in one income, with the card type
    ''' description, sorted by CODFORMACOBRO. On error a message is shown and Nothing is returned.
    ''' </summary>
    Public Function DsRecorrerTarjeta(ByVal CodigoIngreso As Long) As SqlDataReader
        Dim dr As SqlDataReader
        Dim cmd As New SqlCommand

        sql = ""
        sql = "SELECT CT.CODFORMACOBRO AS CODFORMACOBRO, CT.CODTARJETA AS CODTARJETA, RTRIM(T.DESTARJETA) AS DESTARJETA, RTRIM(CT.NUMTARJETA) AS NUMTARJETA FROM CAJATARJETAS CT INNER JOIN TIPOTARJETA T ON CT.CODTARJETA = T.CODTARJETA WHERE CT.CODINGRESO = " & CStr(CodigoIngreso) & " ORDER BY CODFORMACOBRO"

        Try

            cnn = New SqlConnection
            cnn = ser.Abrir
            cmd.Connection = cnn
            cmd.CommandText = sql
            'Ejecutar Sentencia
            dr = cmd.ExecuteReader
            'Retornar Valor
            Return dr
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally

        End Try
    End Function
    ''' <summary>
    ''' The function returns an open reader of the credit-note numbers applied to one income, sorted
    ''' by CODFORMACOBRO. On error a message is shown and Nothing is returned.
    ''' </summary>
    Public Function DsRecorrerNotaCredito(ByVal CodigoIngreso As Long) As SqlDataReader
        Dim dr As SqlDataReader
        Dim cmd As New SqlCommand

        sql = ""

        sql = "SELECT NC.CODFORMACOBRO, NC.NUMNOTACREDITO FROM CAJANOTACREDITO NC WHERE CODINGRESO = " & CStr(CodigoIngreso) & " ORDER BY CODFORMACOBRO"
        Try

            cnn = New SqlConnection
            cnn = ser.Abrir
            cmd.Connection = cnn
            cmd.CommandText = sql
            'Ejecutar Sentencia
            dr = cmd.ExecuteReader
            'Retornar Valor
            Return dr
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally

        End Try
    End Function

    ''' <summary>
    ''' The function returns one row of net sales totals for one salesperson, counting only sales
    ''' with ESTADO = 0. Each sale nets as exenta + gravada + iva - descuento, so 100 + 1000 + 100 -
    ''' 50 gives 1150. Day and month totals are split by MODALIDADPAGO 0 and 1, with an overall
    ''' total for each. Because the outer query aggregates without GROUP BY, it yields one row even
    ''' when the day has no sales, and ISNULL then turns the sums into 0.
    ''' </summary>
    Public Function drTotalVentasVendedor(ByVal codvendedor As Long, ByVal fecha As String) As SqlDataReader
        ser = New ABD
        cnn = ser.Abrir
        sql = ""
        ' '06/04/2010'
        sql = " SELECT " + vbCrLf + _
              " (SELECT ISNULL(SUM((TOTALEXENTA + TOTALGRAVADA + TOTALIVA) - TOTALDESCUENTO ),0) AS TOTALDIA " + vbCrLf + _
              " FROM Ventas " + vbCrLf + _
              " WHERE ESTADO = 0 " + vbCrLf + _
              " AND FECHAVENTA = @FECHA " + vbCrLf + _
              " AND CODVENDEDOR = " + CStr(codvendedor) + " " + vbCrLf + _
              " AND MODALIDADPAGO = 0) AS TOTALDIACONTADO, " + vbCrLf + _
              "(SELECT ISNULL(SUM((TOTALEXENTA + TOTALGRAVADA + TOTALIVA) - TOTALDESCUENTO ),0) AS TOTALDIA " + vbCrLf + _
              " FROM  Ventas  " + vbCrLf + _
              " WHERE  ESTADO = 0  " + vbCrLf + _
              " AND FECHAVENTA = @FECHA " + vbCrLf + _
              " AND CODVENDEDOR = " + CStr(codvendedor) + " " + vbCrLf + _
              " AND MODALIDADPAGO = 1) AS TOTALDIACREDITO, " + vbCrLf + _
              " ISNULL(SUM((TOTALEXENTA + TOTALGRAVADA + TOTALIVA) - TOTALDESCUENTO ),0) AS TOTALDIA, " + vbCrLf + _
              " ISNULL((SELECT SUM((TOTALEXENTA + TOTALGRAVADA + TOTALIVA) - TOTALDESCUENTO ) TOTALMES " + vbCrLf + _
              "       FROM Ventas  " + vbCrLf + _
              "      WHERE ESTADO = 0 " + vbCrLf + _
              " AND MONTH(FECHAVENTA) = MONTH( @FECHA ) " + vbCrLf + _
              " AND YEAR(FECHAVENTA) = YEAR( @FECHA ) " + vbCrLf + _
              " AND CODVENDEDOR = " + CStr(codvendedor) + " AND MODALIDADPAGO = 0),0) AS TOTALMESCONTADO, " + vbCrLf + _
              " ISNULL((SELECT SUM((TOTALEXENTA + TOTALGRAVADA + TOTALIVA) - TOTALDESCUENTO ) TOTALMES " + vbCrLf + _
              "        FROM Ventas   " + vbCrLf + _
              "        WHERE ESTADO = 0  " + vbCrLf + _
              " AND MONTH(FECHAVENTA) = MONTH(  @FECHA ) " + vbCrLf + _
              " AND YEAR(FECHAVENTA) = YEAR( @FECHA ) " + vbCrLf + _
              " AND CODVENDEDOR = " + CStr(codvendedor) + " AND MODALIDADPAGO = 1),0) AS TOTALMESCREDITO, " + vbCrLf + _
              " ISNULL((SELECT SUM((TOTALEXENTA + TOTALGRAVADA + TOTALIVA) - TOTALDESCUENTO ) TOTALMES " + vbCrLf + _
              "        FROM Ventas  " + vbCrLf + _
              "        WHERE ESTADO = 0  " + vbCrLf + _
              " AND MONTH(FECHAVENTA) = MONTH(  @FECHA ) " + vbCrLf + _
              " AND YEAR(FECHAVENTA) = YEAR( @FECHA ) " + vbCrLf + _
              " AND CODVENDEDOR = " + CStr(codvendedor) + "  ),0) AS TOTALMES " + vbCrLf + _
              "        FROM Ventas  " + vbCrLf + _
              "        WHERE ESTADO = 0  " + vbCrLf + _
              " AND FECHAVENTA =  @FECHA " + vbCrLf + _
              " AND CODVENDEDOR = " + CStr(codvendedor) + " "


        Try
            cmd = New SqlCommand(sql, cnn)
            ' @FECHA is sent as text and SQL Server converts it for the date comparisons. If()
            ' swaps Nothing for "" so that the parameter always carries a value.
            cmd.Parameters.AddWithValue("@FECHA", If(fecha, ""))
            ' CommandTimeout is counted in seconds, so this allows the five correlated subqueries
            ' a long time to finish.
            cmd.CommandTimeout = 5000
            dr = cmd.ExecuteReader

            Return dr

        Catch ex As Exception
            ' On error a message is shown and the function returns Nothing, while the connection
            ' opened above stays in cnn.
            MsgBox(ex.ToString)
        Finally

        End Try
    End Function

#End Region

End Class
