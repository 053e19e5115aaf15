' Data access for a sales form: it loads pending uncovered-order lines, product data, prices,
' quote headers and lines, and active promotions into DataTables. It also updates commission
' figures on a sale, with an audit record, inside a transaction. Most methods share the
' class-level connection sqlc, command cmd, adapter da and sql string, opening the connection
' through ser and closing it in a Finally, so two calls must not run at once. ModificarComision
' and Promocion take a connection from ser.Abrir into cnn instead. Shared tables such as
' dtProducto, dtPrecio, dtDescripcion and dtDetalle have their rows cleared first, so each call
' replaces the previous result.
Imports System.Data.SqlClient
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private ser As BD.ABD = New BD.ABD
    Private ser2 As BD.ABD = New BD.ABD
    Private max As New Funcion.Funcion
    Private sentFuncion As New Funcion.Funcion
    Private sentFuncion2 As New Funcion.Cadenas
    Private sentdetpc As SentRangoComprobanteDetalle.SentRangoComprobanteDetalle = New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
    ''' <summary>
    ''' Spanish (Paraguay) culture, used in ModificarComision to parse the current time.
    ''' </summary>
    Private formato As New System.Globalization.CultureInfo("es-PY", True)

    ''' <summary>
    ''' Audit writer; the transactional methods pass it their command so the audit insert commits or
    ''' rolls back together with the update.
    ''' </summary>
    Private auditoria As New SentAuditoria.Auditoria
    ''' <summary>
    ''' Returns a client's uncovered order lines in state 'P' whose product still has stock above
    ''' zero in the given branch. Price, costs, discount, list price and commission come from the
    ''' matching PEDIDODETALLE row and become 0 when there is none. LIN is returned as 0 on every
    ''' row.
    ''' </summary>
    Public Function DsDetallePedidoNoCubierto(ByVal codigoCliente As String, ByVal codigoSucursal As Long, ByVal CodEmpresa As String) As DataTable
        ' A new table is built on each call, so unlike the shared tables, earlier results held by
        ' the caller stay untouched.
        Dim dtPedidoNo As DataTable = New DataTable("detPedidoNo")
        dtPedidoNo.Rows.Clear()


        ser.Abrir(sqlc)
        sql = ""
        ' CANTIDADDIS is the branch stock, and the same subquery in WHERE drops products with zero
        ' stock or no PRODUCTOSUCURSAL row, since a NULL compared with > 0 is not true. The client
        ' code goes in as a parameter, while the branch code is concatenated into the text.
        sql = "
SELECT
0 AS LIN, 
RTRIM(PRO.CODIGOBARRA) AS CODIGOBARRA, 
RTRIM(PRO.DESPRODUCTO) AS DESPRODUCTO, 
PDN.CODPRODUCTO,PDN.CODPEDIDO,
PDN.CANTIDADPEN, PDN.ESTADO, 
CONVERT(DATETIME,PRE.FECHAPEDIDO,103) AS FECHAPEDIDO,
(select PS.CANTIDAD from PRODUCTOSUCURSAL PS where PS.CODPRODUCTO = PRO.CODPRODUCTO and PS.CODSUCURSAL = " & codigoSucursal & ") as CANTIDADDIS,
PRO.CODMONEDA, PRO.CODPRODUCTO, 
I.PORCENTAJEIVA AS IVA, I.COHEFICIENTE,  
ISNULL((SELECT PRECIOVENTABRUTO FROM PEDIDODETALLE PED WHERE PED.CODPEDIDO = PRE.CODPEDIDO AND PED.CODPRODUCTO = PDN.CODPRODUCTO),0) AS PRECIOVENTABRUTO, 
ISNULL((SELECT COSTOULTIMO FROM PEDIDODETALLE PED WHERE PED.CODPEDIDO = PRE.CODPEDIDO AND PED.CODPRODUCTO = PDN.CODPRODUCTO),0) AS COSTOULTIMO, 
ISNULL((SELECT [DESC] FROM PEDIDODETALLE PED WHERE PED.CODPEDIDO = PRE.CODPEDIDO AND PED.CODPRODUCTO = PDN.CODPRODUCTO),0) AS DESCUENTO, 
ISNULL((SELECT PRECIOVENTALISTA FROM PEDIDODETALLE PED WHERE PED.CODPEDIDO = PRE.CODPEDIDO AND PED.CODPRODUCTO = PDN.CODPRODUCTO),0) AS PRECIOVENTALISTA, 
ISNULL((SELECT PORCENCOMI FROM PEDIDODETALLE PED WHERE PED.CODPEDIDO = PRE.CODPEDIDO AND PED.CODPRODUCTO = PDN.CODPRODUCTO),0) AS PORCENCOMI, 
ISNULL((SELECT COSTOPP FROM PRODUCTOS PRO WHERE PDN.CODPRODUCTO = PRO.CODPRODUCTO),0) AS COSTOPP 
FROM PEDIDONOCUBIERTO PDN 
INNER JOIN PRODUCTOS PRO ON PDN.CODPRODUCTO = PRO.CODPRODUCTO 
INNER JOIN PEDIDO PRE ON PDN.CODPEDIDO = PRE.CODPEDIDO
INNER JOIN IVA I ON PRO.CODIVA = I.CODIVA 
WHERE PRE.CODCLIENTE = @CODCLIENTE AND PDN.ESTADO = 'P' 
	   AND (select PS.CANTIDAD from PRODUCTOSUCURSAL PS where PS.CODPRODUCTO = PRO.CODPRODUCTO
							and PS.CODSUCURSAL = " & codigoSucursal & ") > 0
"
        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            ' cmd is shared, so leftover parameters from another method are removed before
            ' @CODCLIENTE is added.
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@CODCLIENTE", codigoCliente)
            da = New SqlDataAdapter(cmd)
            da.Fill(dtPedidoNo)
        Catch ex As Exception
            ' On error the message is shown and the table is still returned, empty or partly
            ' filled.
            MsgBox(ex.ToString)
        Finally
            ' Cleared again so @CODCLIENTE does not travel into the next query run on the shared
            ' command.
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
        Return dtPedidoNo
    End Function
    ''' <summary>
    ''' Loads description, currency, discount percentage, costs and VAT data of one product into the
    ''' shared dtProducto. Because the joins are inner, a product with no matching IVA or
    ''' DESCUENTOPRODUCTO row yields no rows. Errors are swallowed, so a failure looks like an empty
    ''' result.
    ''' </summary>
    Public Function ProductoDatos(ByVal codigoProducto As Long) As DataTable
        ser.Abrir(sqlc)
        ' Only rows are cleared; the columns from earlier fills remain and Fill matches new rows
        ' to them by name.
        dtProducto.Rows.Clear()
        sql = ""
        sql = "SELECT RTRIM(DESPRODUCTO) AS DESPRODUCTO, CODMONEDA, PORCENTAJEDESCUENTO, COSTOANTERIOR, ULTIMOCOSTO, ISNULL(COSTOPP, 0) AS COSTOPP, I.PORCENTAJEIVA, I.COHEFICIENTE FROM PRODUCTOS P INNER JOIN IVA I ON P.CODIVA = I.CODIVA INNER JOIN DESCUENTOPRODUCTO D ON P.CODDESCUENTO = D.CODDESCUENTO WHERE CODPRODUCTO = " & codigoProducto & " "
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
    Public Function ProductoPrecio(ByVal codigo_de_producto As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Long) As DataTable
        ser.Abrir(sqlc)
        dtPrecio.Rows.Clear()
        sql = ""
        If codigo_sucursal <> 0 Then
            ' Company and branch are set as T-SQL variables within the same batch, so this text
            ' runs as a single command.
            sql = "DECLARE @EMPRE NUMERIC(9), @SUCU NUMERIC(9) SET @EMPRE = " & codigo_empresa & " SET @SUCU = " & codigo_sucursal & " SELECT PR.CODPRODUCTO, PR.CODTIPOCLIENTE, PR.CODPRIORIDAD, PR.CODMONEDA, ISNULL(PR.PRECIOVENTA,0) AS PRECIOVENTA FROM PRECIO PR WHERE PR.CODPRODUCTO = " & codigo_de_producto & " AND PR.CODEMPRESA = @EMPRE AND PR.CODSUCURSAL = @SUCU "
        Else
            sql = "SELECT PR.CODPRODUCTO, PR.CODTIPOCLIENTE, PR.CODPRIORIDAD, PR.CODMONEDA, ISNULL(PR.PRECIOVENTA,0) AS PRECIOVENTA FROM PRECIO PR WHERE PR.CODPRODUCTO = " & codigo_de_producto & " AND PR.CODEMPRESA = " & codigo_empresa & " "
        End If

        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            da = New SqlDataAdapter(cmd)
            da.Fill(dtPrecio)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtPrecio
    End Function
    ''' <summary>
    ''' Creates the shared tables, command and connection object that the query methods reuse
    ''' between calls.
    ''' </summary>
    Public Sub New()
        ser = New BD.ABD
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dtDetalle = New DataTable("DETALLE")
        dtProducto = New DataTable("PRODUCTO")
        dtPrioridad = New DataTable("PRIORIDAD")
        dt = New DataTable
        cmd = New SqlCommand
        sqlc = New SqlConnection
    End Sub
    ''' <summary>
    ''' Stores the sale's average commission and writes an audit movement in one transaction. It
    ''' returns True after commit and False after any error, once the rollback has been attempted.
    ''' </summary>
    Public Function ActualizaPromedioComision(ByVal cod_venta As Long, ByVal codigo_sucursal As Long, ByVal detalles As DataTable, ByVal detcobranza As DataTable, ByVal codcomprobante As Long, ByVal codempresa As Long, ByVal numero As String, ByVal codmoneda As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal fecha As String, ByVal codCliente As Long, ByVal clientes As String, ByVal importes As String, ByVal codusuario As Long) As Boolean
        ser.Abrir(sqlc)
        Dim transaction As SqlTransaction
        ' The transaction is named, and the same name is passed to Rollback below.
        transaction = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ActualizaPromedioComision")
        cmd.Connection = sqlc
        ' A command on a connection with an open local transaction must be enlisted in it, or
        ' ExecuteNonQuery raises an error.
        cmd.Transaction = transaction

        Try
            ' importes arrives with dot thousands separators and a decimal comma, so "1.234,5"
            ' becomes "1234.5" after these two replacements.
            importes = importes.Replace(".", "")
            importes = importes.Replace(",", ".")

            sql = ""
            sql = "UPDATE VENTAS SET PROMEDIOCOMISION = @PROMEDIOCOMISION WHERE CODVENTA = " & cod_venta & " "
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' The value is sent as text, and SQL Server converts it to the column type, which
            ' needs the dot-decimal form produced above.
            cmd.Parameters.AddWithValue("@PROMEDIOCOMISION", importes)
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            ' The audit call receives the same cmd, so its insert belongs to this transaction.
            ' Descripcion_Tabla supplies the branch, voucher-type and currency descriptions, and
            ' the number of detail rows is recorded as text.
            auditoria.InsertarMovimiento("Ventas", sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigo_sucursal, codempresa), sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codcomprobante, codempresa) & " ACTUALIZA PROMEDIO COMISION. ", numero, sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codmoneda, codempresa), cotizacion1, cotizacion2, fecha, Now.ToShortDateString, "ACTUALIZA PROMEDIO COMISION : ", importes, CStr(detalles.Rows.Count), 0, 0, 0, codusuario, codempresa, cmd)
            transaction.Commit()
            Return True
        Catch ex As Exception
            Try
                ' If the rollback itself throws a SqlException, the method still ends by returning
                ' False.
                transaction.Rollback("ActualizaPromedioComision")
            Catch ex2 As SqlException
                If transaction.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' The connection is closed after either Return.
            ser.Cerrar(sqlc)
        End Try
    End Function
    ''' <summary>
    ''' Writes each line's commission percentage into VENTASDETALLE for the sale, then records an
    ''' audit movement. Everything runs in one transaction on its own connection cnn, and the method
    ''' returns True on commit and False on any error.
    ''' </summary>
    Public Function ModificarComision(ByVal cod_venta As Long,
                                      ByVal codMoneda As Long,
                                      ByVal codUsuario As Long,
                                      ByVal codEmpresa As Long,
                                      ByVal codSucursal As Integer,
                                      ByVal codCliente As Long,
                                      ByVal codComprobante As Integer,
                                      ByVal numVenta As String,
                                      ByVal fechaVenta As Date,
                                      ByVal cotizacion1 As String,
                                      ByVal cotizacion2 As String,
                                      ByVal total_exenta As String,
                                      ByVal total_gravada As String,
                                      ByVal total_iva As String,
                                      ByVal total_descuento As String,
                                      ByVal porcendescuento As String,
                                      ByVal codvendedor As Integer, ByVal estado As Integer, ByVal tipoVenta As String, ByVal detalles As DataTable, ByVal detcobranza As DataTable, ByVal modalidad As String,
                                      ByVal codigo_ip As String, ByVal tipoprecio As Integer, ByVal direnvio As String, ByVal codigo_ip2 As String, ByVal codCompro As Integer, ByVal comisionprofesional As String, ByVal codClienteprofesional As String,
                                      ByVal codruta As Long, ByVal codcondicion As Long, ByVal codlista As Long, ByVal codchofer As Long, ByVal numSucursal As Integer, ByVal promedioComision As String, ByVal numSucursalPertenece As String,
                                        Optional ByVal codpresupuesto As Long = 0) As Boolean
        cnn = New SqlConnection
        cnn = ser.Abrir
        ' This local cmd hides the shared field, so the shared command used by the query methods
        ' is left alone.
        Dim cmd As SqlCommand = cnn.CreateCommand
        Dim transaction As SqlTransaction
        transaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comisionventas")
        cmd.Connection = cnn
        cmd.Transaction = transaction
        ' The current time is turned into text and parsed back with the es-PY culture into the
        ' shared fields b and strFecha.
        b = DateTime.Parse(Now(), formato)
        strFecha = CStr(b)
        Try

            Dim i As Integer


            Dim porcencomiDetalle As String
            For i = 0 To detalles.Rows.Count - 1
                ' porcencomi is read as text in decimal-comma form, so "2,5" is sent as "2.5".
                ' Because the WHERE matches by product, two rows for the same product leave the
                ' later row's percentage.
                porcencomiDetalle = detalles.Rows(i).Item("porcencomi")
                porcencomiDetalle = porcencomiDetalle.Replace(".", "")
                porcencomiDetalle = porcencomiDetalle.Replace(",", ".")
                sql = ""
                sql = "UPDATE VENTASDETALLE SET PORCENCOMI = @PORCENCOMI WHERE CODVENTA = " & cod_venta & " AND CODPRODUCTO = @CODPRODUCTO  "
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@PORCENCOMI", porcencomiDetalle)
                ' DataTable column lookup ignores case, so "Codproducto" finds the product-code
                ' column whatever its capitalisation.
                cmd.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(i).Item("Codproducto"))
                cmd.ExecuteNonQuery()
            Next
            ' Parameters are cleared before the command is handed to the audit call.
            cmd.Parameters.Clear()

            ' The audit records the client's full name and the number of lines updated, on the
            ' same transacting command.
            auditoria.InsertarMovimiento("Ventas - Actualización de Comisión", sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa), sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa) & "  ", numVenta, sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa), cotizacion1, cotizacion2, fechaVenta, Now.ToShortDateString, "CLIENTE : " & sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", codCliente, codEmpresa), 0, detalles.Rows.Count, 0, 1, 0, codUsuario, codEmpresa, cmd)


            transaction.Commit()
            Return True
        Catch ex As Exception
            Try
                ' A rollback failure is caught so the method can still return False.
                transaction.Rollback("Comisionventas")
            Catch ex2 As SqlException
                If transaction.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' Closes the connection taken from ser.Abrir, whether the method committed or rolled
            ' back.
            ser.Cerrar(cnn)
        End Try
    End Function
    ''' <summary>
    ''' Loads the header of a sales quote, exposing it with order column names, together with
    ''' client, currency, seller, branch, voucher-type, list and user descriptions. It also returns
    ''' the highest remission code and number for the quote, or 0 when none exists. Because the
    ''' joins are inner, a missing lookup row gives an empty table, and errors are swallowed.
    ''' </summary>
    Public Function RecorrerDescripcionPedido(ByVal codPedido As Long) As DataTable
        ser.Abrir(sqlc)
        dtDescripcion.Rows.Clear()
        sql = ""
        sql = "SELECT P.CODPRESUPUESTO AS CODPEDIDO, P.CODCLIENTE, P.CODMONEDA, P.CODCOMPROBANTE, P.CODSUCURSAL, CONVERT(VARCHAR(10), P.FECHAPRESUPUESTO, 103) AS FECHAPEDIDO, " & _
"ISNULL((SELECT MAX(R.CODREMISION) FROM REMISION R WHERE R.CODPRESUPUESTO=P.CODPRESUPUESTO),0) AS CODREMISION," & vbCrLf & _
"ISNULL((SELECT MAX(R.NUMREMISION) FROM REMISION R WHERE R.CODPRESUPUESTO=P.CODPRESUPUESTO),0) AS NUMREMISION," & vbCrLf & _
 "P.TOTALEXENTA, P.TOTALGRAVADA, P.TOTALIVA, P.TOTALDESCUENTO, P.COTIZACION1, P.COTIZACION2, P.NUMPRESUPUESTO AS NUMPEDIDO, P.FECGRA, P.MODALIDADPAGO, P.CODVENDEDOR, " & _
"RTRIM(U.DESUSUARIO) AS USUARIO, RTRIM(VD.NUMVENDEDOR) AS NUMVENDEDOR, RTRIM(VD.DESVENDEDOR) AS DESVENDEDOR, RTRIM(C.NUMCLIENTE) AS NUMCLIENTE, (RTRIM(C.APELLIDO)+', ' + RTRIM(C.NOMBRE)) AS NOMBRECLIENTE, RTRIM(M.NUMMONEDA) AS NUMMONEDA, "
        sql = sql & _
"RTRIM(M.DESMONEDA) AS DESMONEDA, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, "
        sql = sql & _
"P.PORCENTAJEDESCUENTO, P.ESTADO, P.TIPOPRECIO, P.DIRENVIO, RTRIM(TL.NUMLISTA) AS NUMLISTA, P.CODLISTA, RTRIM(TL.DESLISTA) AS DESLISTA " & _
"FROM PRESUPUESTOVENTAS P INNER JOIN CLIENTES C ON P.CODCLIENTE = C.CODCLIENTE INNER JOIN MONEDA M ON P.CODMONEDA = M.CODMONEDA INNER JOIN VENDEDOR VD ON P.CODVENDEDOR = VD.CODVENDEDOR INNER JOIN SUCURSAL S ON P.CODSUCURSAL = S.CODSUCURSAL " & _
"INNER JOIN TIPOCOMPROBANTE TC ON P.CODCOMPROBANTE = TC.CODCOMPROBANTE INNER JOIN TIPOLISTA TL ON P.CODLISTA = TL.CODLISTA " & _
"INNER JOIN USUARIO U ON U.CODUSUARIO = P.CODUSUARIO WHERE P.CODPRESUPUESTO = " & CStr(codPedido)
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
    ''' Loads the quote lines ordered by LINEANUMERO, with the quantity delivered across all
    ''' remissions and the quantity still pending. For example, 10 ordered with remissions of 4 and
    ''' 3 gives CANTIDADENTREGA 7.00 and PENDIENTE 3. STR formats the sum as text, 15 wide with 2
    ''' decimals, and SQL Server converts it back to a number for the subtraction. DESCUENTO is also
    ''' returned as DESCUENTOLINEA.
    ''' </summary>
    Public Function RecorrerDetallePedido(ByVal codPedido As Long) As DataTable
        ser.Abrir(sqlc)
        dtDetalle.Rows.Clear()
        sql = ""
        sql = "SELECT V.CODPRESUPUESTO, V.CODPRODUCTO, V.CANTIDAD, ISNULL(P.COSTOPP,0) AS COSTOPROMEDIO, " & vbCrLf & _
"ISNULL((SELECT STR(sum(VD1.CANTIDAD),15,2) FROM REMISION RE1,REMISIONDETALLE VD1  WHERE RE1.CODREMISION=VD1.CODREMISION and re1.CODPRESUPUESTO = v.CODPRESUPUESTO AND VD1.CODPRODUCTO = v.CODPRODUCTO),0)AS CANTIDADENTREGA," & vbCrLf & _
"(V.CANTIDAD - ISNULL((SELECT STR(sum(VD1.CANTIDAD),15,2) FROM REMISION RE1,REMISIONDETALLE VD1  WHERE RE1.CODREMISION=VD1.CODREMISION and re1.CODPRESUPUESTO = v.CODPRESUPUESTO AND VD1.CODPRODUCTO = v.CODPRODUCTO),0)) AS PENDIENTE," & vbCrLf & _
 "V.PRECIOVENTABRUTO, V.PRECIOVENTANETO, V.PRECIOVENTALISTA, V.COSTOULTIMO, V.IVA, V.DESCUENTO, V.PORCENCOMI, " & vbCrLf & _
"RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, " & vbCrLf & _
"P.CODMONEDA, P.CODIVA, I.COHEFICIENTE, V.DESCUENTO AS DESCUENTOLINEA, V.LINEANUMERO, I.PORCENTAJEIVA " & vbCrLf & _
"FROM PRESUPUESTOVENTASDETALLE V " & vbCrLf & _
"INNER JOIN PRODUCTOS P ON V.CODPRODUCTO = P.CODPRODUCTO " & vbCrLf & _
"INNER JOIN IVA I ON I.CODIVA = P.CODIVA " & vbCrLf & _
"WHERE V.CODPRESUPUESTO = " & CStr(codPedido) & " ORDER BY V.LINEANUMERO"
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDetalle
    End Function
    ''' <summary>
    ''' Returns the first matching active promotion as "PORCENDESC TipoVenta", for example "5 1". A
    ''' promotion matches when today falls within its date range, today's weekday is flagged, it
    ''' targets the family, line or category, and its sale type equals tipoventa or is 2. The method
    ''' returns "0" when nothing matches or the read fails.
    ''' </summary>
    Public Function Promocion(ByVal codfamilia As Long, ByVal codlinea As Long, ByVal codrubro As Long, ByVal tipoventa As Short) As String
        cnn = New SqlConnection
        da = New SqlDataAdapter
        cnn = ser.Abrir
        Dim porcentaje As String

        sql = ""
        ' The CTE maps each set weekday flag to 1 through 7 and the outer filter compares it with
        ' DATEPART(DW), whose numbering follows the server's DATEFIRST setting. A null TipoVenta
        ' counts as 3. Converting GETDATE through style 103 removes the time of day before the
        ' range test.
        sql = " WITH TEM AS (
SELECT CODPROMOCION,MAX(CODFAMILIA) AS CODFAMILIA ,MAX(CODLINEA) AS CODLINEA,MAX(CODRUBRO)CODRUBRO,MAX(PORCENDESC)PORCENDESC,
ISNULL(MAX(CONVERT(VARCHAR(10),DESDEFECHA,103)), '') AS DESDEFECHA,ISNULL(MAX(CONVERT(VARCHAR(10),HASTAFECHA,103)), '') AS HASTAFECHA,
ISNULL(MAX(CONVERT(VARCHAR(10),GETDATE(),103)), '') AS FECHAACTUAL,
CASE WHEN LUN = 0 THEN 0 ELSE 1 END AS LUN,CASE WHEN MAR = 0 THEN 0 ELSE 2 END AS MAR,
CASE WHEN MIE = 0 THEN 0 ELSE 3 END AS MIE,CASE WHEN JUE = 0 THEN 0 ELSE 4 END AS JUE,
CASE WHEN VIE = 0 THEN 0 ELSE 5 END AS VIE,CASE WHEN SAB = 0 THEN 0 ELSE 6 END AS SAB,
CASE WHEN DOM = 0 THEN 0 ELSE 7 END AS DOM, isnull(TipoVenta,3) as TipoVenta  
FROM PROMOCION
WHERE CAST(CONVERT(VARCHAR(10),GETDATE(),103) AS DATETIME) BETWEEN (DESDEFECHA) AND (HASTAFECHA) AND (CODFAMILIA=" & codfamilia & " OR CODLINEA=" & codlinea & " OR CODRUBRO=" & codrubro & ") and (TipoVenta = " & tipoventa & " or TipoVenta = 2) 
GROUP BY CODPROMOCION,LUN,MAR,MIE,JUE,VIE,SAB,DOM,TipoVenta
)
SELECT CODPROMOCION,DESDEFECHA,HASTAFECHA,CODFAMILIA,CODLINEA,CODRUBRO,PORCENDESC,LUN,MAR,MIE,JUE,VIE,SAB,DOM,TipoVenta
FROM TEM
WHERE ( LUN = (SELECT DATEPART(DW,FECHAACTUAL) AS DIA)OR MAR = (SELECT DATEPART(DW,FECHAACTUAL) AS DIA)
OR MIE = (SELECT DATEPART(DW,FECHAACTUAL) AS DIA)OR JUE = (SELECT DATEPART(DW,FECHAACTUAL) AS DIA)
OR VIE = (SELECT DATEPART(DW,FECHAACTUAL) AS DIA)OR SAB = (SELECT DATEPART(DW,FECHAACTUAL) AS DIA)
OR DOM = (SELECT DATEPART(DW,FECHAACTUAL) AS DIA) ) and (TEM.TipoVenta = " & tipoventa & " or TEM.TipoVenta = 2) "
        Try
            ' The shared cmd field is replaced with a new command bound to cnn.
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            Dim tip As String
            Try
                ' The Return inside the loop means only the first row is used; with no ORDER BY,
                ' any matching promotion may come first when several apply.
                While dr.Read()
                    tip = ""
                    tip = dr.Item("TipoVenta")
                    porcentaje = ""
                    porcentaje = dr.Item("PORCENDESC") & " " & tip
                    Return porcentaje

                End While
            Catch ex As Exception
                ' A read error gives "0", the same result as finding no promotion.
                Return 0
            Finally
                ' This Finally also runs on the Return above, so the reader and connection are
                ' closed before the value reaches the caller.
                dr.Close()
                ser.Cerrar(cnn)
                ser.Cerrar(cnn)
            End Try
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(cnn)
        End Try
        ' No rows: 0 is converted to the String "0".
        Return 0
    End Function
End Class
