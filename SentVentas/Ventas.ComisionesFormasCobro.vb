' Loads sale, quote, order, price and payment data into DataTables and writes commission figures
' back to the sales tables. Each reader opens a connection through ser.Abrir, clears a member
' table, concatenates the key into a SELECT, fills the table through the shared cmd and a new
' SqlDataAdapter, and closes the connection in Finally. The member tables are reused, so each call
' replaces the rows from the previous call, and any caller still holding that reference sees the
' change. The fields sql, cmd and da are shared by every method, so two calls running at once on
' one instance would overwrite each other's command text. The two update methods turn
' locale-formatted numbers into decimals and run their UPDATEs and an audit entry on one
' transaction, committing only when every step succeeds.
Imports System.Data
Imports System.Data.SqlClient
Imports BD.ABD
Imports Funcion
Imports SentRangoComprobanteDetalle

Partial Public Class Ventas

    ''' <summary>
    ''' Opens and closes the connections for every method here. The constructor assigns a new
    ''' instance again, replacing the one created by this initializer.
    ''' </summary>
    Private ser As New BD.ABD
    Private ser2 As New BD.ABD
    Private max As New Funcion.Funcion
    ''' <summary>
    ''' Its Descripcion_Tabla calls turn branch, voucher type, currency and client codes into text
    ''' for the audit entries.
    ''' </summary>
    Private sentFuncion As New Funcion.Funcion
    Private sentFuncion2 As New Funcion.Cadenas
    Dim sentdetpc As New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
    ''' <summary>
    ''' Paraguayan Spanish culture, where "." groups thousands and "," marks decimals. The second
    ''' argument lets the user's overrides apply. It is used only to parse the current time in
    ''' ModificarComision.
    ''' </summary>
    Private formato As New System.Globalization.CultureInfo("es-PY", True)

    ''' <summary>
    ''' Receives the command that ran the updates, so its audit insert runs on the same transaction
    ''' as those updates.
    ''' </summary>
    Private auditoria As New SentAuditoria.Auditoria


    'Para recorrer la venta detalle
    Public Function DsRecorrerDetalle(codigo As Long, Optional tipo As Integer = 0) As DataTable

        ' A tipo of 0 reads the lines of a sale. Any other value reads the lines of a quote. For
        ' example, DsRecorrerDetalle(15) reads sale 15, and DsRecorrerDetalle(15, 1) reads quote
        ' 15.
        ser.Abrir(sqlc)
        ' Only rows are cleared, not columns. Fill adds any columns that are missing, so after the
        ' other branch or RecorrerDetallePedido has used dtDetalle, the earlier columns stay and
        ' hold DBNull in the new rows.
        Me.dtDetalle.Rows.Clear()
        sql = ""
        If tipo = 0 Then
            ' Inner joins drop any line whose product, VAT code, sale header or client row is
            ' missing. In this branch CODMONEDA comes from the sale header. The branch also adds
            ' the client exemption flag, the promotion code and the discount amount (as IMPORTE),
            ' with NULLs turned into 0.
            sql = "SELECT V.CODVENTA, V.CODPRODUCTO, V.CANTIDADVENTA AS CANTIDAD, " &
                  "ISNULL(V.COSTOPROMEDIO,0) AS COSTOPROMEDIO, V.PRECIOVENTABRUTO, " &
                  "V.PRECIOVENTANETO, V.PRECIOVENTALISTA, V.COSTOULTIMO, " &
                  "V.IVA, V.[DESC], V.PORCENCOMI, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " &
                  "ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, VE.CODMONEDA, " &
                  "P.CODIVA, I.COHEFICIENTE, V.CODSUCURSAL AS CODSUCURSAL, ISNULL(CL.CLIENTEEXENTO,0) AS CLIENTEEXENTO," &
                  "ISNULL(V.CODPROMOCION,0) AS CODPROMOCION, ISNULL(V.IMPORTE_DESC,0) AS IMPORTE " &
                  " FROM VENTASDETALLE V INNER JOIN PRODUCTOS P ON V.CODPRODUCTO = P.CODPRODUCTO" &
                  " INNER JOIN IVA I ON P.CODIVA = I.CODIVA" & " INNER JOIN VENTAS VE ON V.CODVENTA = VE.CODVENTA" &
                  " INNER JOIN CLIENTES CL ON VE.CODCLIENTE = CL.CODCLIENTE" & " WHERE V.CODVENTA = " & codigo &
                  " ORDER BY V.LINEANUMERO"
        Else
            ' The quote branch returns a constant 0 as COSTOPROMEDIO and aliases DESCUENTO to DESC
            ' to match the sale branch. Here CODMONEDA is the product's currency, and the quote's
            ' own currency and rate come back as MONEDAPRESUPUESTO and COTIZACION.
            sql = "SELECT PRE.CODPRESUPUESTO, PRE.CODPRODUCTO," &
                  " PRE.CANTIDAD AS CANTIDAD, 0 AS COSTOPROMEDIO," &
                  " PRE.PRECIOVENTABRUTO," &
                  " PRE.PRECIOVENTANETO, PRE.PRECIOVENTALISTA, PRE.COSTOULTIMO," &
                  " PRE.IVA, PRE.DESCUENTO AS 'DESC', PRE.PORCENCOMI, PREV.CODMONEDA AS MONEDAPRESUPUESTO, PREV.COTIZACION1 AS COTIZACION, " &
                  "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, " &
                  "P.CODMONEDA, P.CODIVA, I.COHEFICIENTE, ISNULL(CL.CLIENTEEXENTO,0) AS CLIENTEEXENTO" & " FROM PRESUPUESTOVENTASDETALLE PRE" &
                  " INNER JOIN PRODUCTOS P ON PRE.CODPRODUCTO = P.CODPRODUCTO" _
                  & " INNER JOIN IVA I ON P.CODIVA = I.CODIVA" & " INNER JOIN PRESUPUESTOVENTAS PREV ON PRE.CODPRESUPUESTO = PREV.CODPRESUPUESTO" &
                  " INNER JOIN CLIENTES CL ON PREV.CODCLIENTE = CL.CODCLIENTE" &
                  " WHERE PRE.CODPRESUPUESTO = " & codigo & " ORDER BY PRE.LINEANUMERO"
        End If

        Try

            cmd.CommandText = sql
            cmd.Connection = sqlc
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDetalle)

        Catch ex As Exception
            ' The error is shown in a message box and then the method returns normally, so the
            ' caller gets an empty or partly filled table, not an exception.
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtDetalle

    End Function


    Public Function DsRecorrerCuotas(codigo_venta As Long) As DataTable

        ' A new local table is built on each call, so unlike the other readers, a result stays
        ' valid after later calls.
        Dim dtCobranza As New DataTable("COBRANZA")
        ser.Abrir(sqlc)
        ' There is no ORDER BY, so the installments come back in whatever order the server returns
        ' them.
        sql = "" : sql = "SELECT F.CODVENTA, F.CODNUMEROCUOTA AS CUOTA, F.IMPORTECUOTA AS IMPORTE," &
                         " F.FECHAVCTO AS VENCIMIENTO, F.FECGRA" &
                         " FROM FACTURACOBRAR F WHERE F.CODVENTA = " & codigo_venta & " "
        ' There is no Catch here: a query error reaches the caller after Finally has closed the
        ' connection.
        Try

            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCobranza)

        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCobranza


    End Function


    Public Function ProductoDatos(codigoProducto As Long) As DataTable
        ser.Abrir(sqlc)
        ' Clearing the shared dtProducto first means a product with no row leaves the table empty
        ' rather than holding the previous product.
        Me.dtProducto.Rows.Clear()
        sql = ""
        ' The inner join on DESCUENTOPRODUCTO means a product with no matching discount row
        ' returns an empty table. A query error reaches the caller after the connection is
        ' closed.
        sql = "SELECT RTRIM(DESPRODUCTO) AS DESPRODUCTO, CODMONEDA," &
              " PORCENTAJEDESCUENTO, COSTOANTERIOR," &
              " ULTIMOCOSTO, ISNULL(COSTOPP, 0) AS COSTOPP, I.PORCENTAJEIVA, I.COHEFICIENTE" &
              " FROM PRODUCTOS P INNER JOIN IVA I ON P.CODIVA = I.CODIVA" &
              " INNER JOIN DESCUENTOPRODUCTO D ON P.CODDESCUENTO = D.CODDESCUENTO" &
              " WHERE CODPRODUCTO = " & codigoProducto & " "
        Try

            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtProducto)

        Catch ex As Exception
            Throw
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtProducto

    End Function

    Public Function ProductoPrecio(codigo_de_producto As Long, codigo_empresa As Long, codigo_sucursal As Long) As DataTable
        ser.Abrir(sqlc)
        Me.dtPrecio.Rows.Clear()
        sql = ""

        ' The rows are filtered by product and company, and by branch when one is given. The result holds one
        ' row per client type and priority as stored in PRECIO.
        If codigo_sucursal <> 0 Then 'se agregaron sucursales

            ' The company and branch codes are written into the batch as T-SQL variables. For
            ' example, company 1 and branch 3 give "SET @EMPRE = 1 SET @SUCU = 3" before the
            ' SELECT.
            sql = "DECLARE @EMPRE NUMERIC(9), @SUCU NUMERIC(9)" &
                  " SET @EMPRE = " & codigo_empresa & " SET @SUCU = " & codigo_sucursal &
                  " SELECT PR.CODPRODUCTO, PR.CODTIPOCLIENTE, PR.CODPRIORIDAD, PR.CODMONEDA," &
                  " ISNULL(PR.PRECIOVENTA,0) AS PRECIOVENTA" &
                  " FROM PRECIO PR WHERE PR.CODPRODUCTO = " & codigo_de_producto & " AND PR.CODEMPRESA = @EMPRE " &
                  " AND PR.CODSUCURSAL = @SUCU "

        Else

            ' A branch code of 0 applies no branch filter, so the same client type and priority
            ' can appear once for each branch that has a price for the product.
            sql = "SELECT PR.CODPRODUCTO, PR.CODTIPOCLIENTE, PR.CODPRIORIDAD, PR.CODMONEDA," &
                  " ISNULL(PR.PRECIOVENTA,0) AS PRECIOVENTA" &
                  " FROM PRECIO PR WHERE PR.CODPRODUCTO = " & codigo_de_producto & " AND PR.CODEMPRESA = " & codigo_empresa & " "

        End If


        Try

            cmd.CommandText = sql
            cmd.Connection = sqlc
            da = New SqlDataAdapter(cmd)
            da.Fill(dtPrecio)

        Catch ex As Exception
            ' As in the other readers, the error is shown and the cleared table is returned.
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtPrecio

    End Function

    ''' <summary>
    ''' Creates the empty named tables that the readers later fill, plus the shared command and
    ''' connection. The connection is created with no settings and is passed to ser.Abrir before
    ''' each use.
    ''' </summary>
    Public Sub New()
        ser = New BD.ABD
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dtDetalle = New DataTable("DETALLE")
        dtProducto = New DataTable("PRODUCTO")
        dtPrioridad = New DataTable("PRIORIDAD")
        dtPrecio = New DataTable("PRECIO")
        dtFormaCobro = New DataTable("FORMACOBRO")
        dtCheque = New DataTable("CHEQUE")
        dtTarjeta = New DataTable("TARJETA")
        dtNotaCredito = New DataTable("NOTACREDITO")
        dt = New DataTable
        cmd = New SqlCommand
        sqlc = New SqlConnection
    End Sub

    Public Function ActualizaPromedioComision(cod_venta As Long, codigo_sucursal As Long,
                                              detalles As DataTable, detcobranza As DataTable, codcomprobante As Long, codempresa As Long, numero As String,
                                              codmoneda As Long, cotizacion1 As String, cotizacion2 As String, fecha As String,
                                               codCliente As Long, clientes As String, importes As String, codusuario As Long) As Boolean

        ' The UPDATE and the audit insert both run on this transaction on sqlc, so either both
        ' take effect or neither does.
        ser.Abrir(sqlc)
        Dim tran As SqlTransaction
        tran = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ActualizaPromedioComision")
        cmd.Connection = sqlc
        cmd.Transaction = tran

        Try

            ' Converts an es-PY amount into invariant form. For example, "1.234,5" becomes
            ' "1234,5" and then "1234.5", which parses to 1234.5. An empty or non-numeric string
            ' throws inside the Try, which rolls back and returns False.
            importes = importes.Replace(".", "")
            importes = importes.Replace(",", ".")
            sql = ""
            sql = "UPDATE VENTAS SET PROMEDIOCOMISION = @PROMEDIOCOMISION WHERE CODVENTA = " & cod_venta & " "

            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' Only the amount is a parameter; the sale code is part of the SQL text.
            cmd.Parameters.AddWithValue("@PROMEDIOCOMISION", Decimal.Parse(importes, System.Globalization.CultureInfo.InvariantCulture))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            ' Because cmd carries the open transaction, an error while writing the audit entry
            ' also undoes the PROMEDIOCOMISION update. The logged amount is the normalized string,
            ' not the caller's original text.
            auditoria.InsertarMovimiento("Ventas", sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigo_sucursal, codempresa),
                                                     sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codcomprobante, codempresa) & " ACTUALIZA PROMEDIO COMISION. ",
                                                     numero,
                                                     sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codmoneda, codempresa),
                                                     cotizacion1, cotizacion2, fecha, Now.ToShortDateString, "ACTUALIZA PROMEDIO COMISION : ", importes,
                                                     detalles.Rows.Count, (0), (0), 0,
                                                     codusuario, codempresa, cmd)

            ' Commit runs only after both statements succeed; True is returned only from this
            ' point.
            tran.Commit()
            Return True

        Catch ex As Exception

            ' A SqlException thrown by the rollback itself is swallowed, and both paths return
            ' False. Any other exception type from Rollback leaves the method after Finally closes
            ' the connection.
            Try
                tran.Rollback("ActualizaPromedioComision")
            Catch excn As SqlException
                If tran.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function
    Public Function ModificarComision(cod_venta As Long, codMoneda As Long, codUsuario As Long, codEmpresa As Long, codSucursal As Integer, codCliente As Long, codComprobante As Integer, numVenta As String, fechaVenta As DateTime, cotizacion1 As String, cotizacion2 As String,
                                         total_exenta As String, total_gravada As String, total_iva As String, total_descuento As String, porcendescuento As String,
                                       codvendedor As Integer, estado As Integer, tipoVenta As String, detalles As DataTable, detcobranza As DataTable, modalidad As String, codigo_ip As String,
                                         tipoprecio As Integer, direnvio As String, codigo_ip2 As String, codCompro As Integer, comisionprofesional As String, codClienteprofesional As String, codruta As Long, codcondicion As Long,
                                         codlista As Long, codchofer As Long, numSucursal As Integer, promedioComision As String, numSucursalPertenece As String, Optional codpresupuesto As Long = 0) As Boolean

        ' Works on its own connection, returned by ser.Abrir, rather than on sqlc. The
        ' SqlConnection created on the line before is replaced.
        cnn = New SqlConnection
        cnn = Me.ser.Abrir


        ' Uses a local command, so its parameters never mix with those of the shared cmd.
        Dim command As SqlCommand = cnn.CreateCommand
        Dim tran As SqlTransaction
        tran = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comisionventas")
        command.Connection = cnn
        command.Transaction = tran
        b = (DateTime.Parse(Now, formato))
        strFecha = b

        Dim valor_np As String = ""


        Try
            Dim j, i As Integer
            ' With an empty table the loop runs zero times, but the audit entry is still written
            ' and the method still commits and returns True.
            j = detalles.Rows.Count - 1

            For i = 0 To j

                ' Each porcencomi value must convert to es-PY text. For example, "2,5" becomes 2.5
                ' and "1.000,25" becomes 1000.25, but "2.5" would lose its dot and become 25. A
                ' DBNull makes CStr throw, which rolls back every line already updated.
                valor_np = CStr(detalles.Rows(i).Item("porcencomi"))

                valor_np = valor_np.Replace(".", "")
                valor_np = valor_np.Replace(",", ".")


                sql = ""
                ' Lines are matched by sale, product and line number (the rows come in line order,
                ' numbered from 1 as the sale was saved), so a product on several lines keeps
                ' each line's own percentage.
                sql = "UPDATE VENTASDETALLE SET " &
                        "PORCENCOMI = @PORCENCOMI WHERE CODVENTA = " & cod_venta & " AND " &
                        "CODPRODUCTO = @CODPRODUCTO AND LINEANUMERO = @LINEANUMERO "



                command.CommandText = sql
                command.Parameters.Clear()
                command.Parameters.AddWithValue("@PORCENCOMI", Decimal.Parse(valor_np, System.Globalization.CultureInfo.InvariantCulture))
                command.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(i).Item("Codproducto"))
                ' The line number comes from the row's position in the table, so row 0 updates
                ' LINEANUMERO 1. Reordering or filtering detalles before the call changes which
                ' line each percentage reaches.
                command.Parameters.AddWithValue("@LINEANUMERO", i + 1)
                ' The number of affected rows is not checked, so a row with no match updates
                ' nothing and raises no error.
                command.ExecuteNonQuery()
            Next
            command.Parameters.Clear()

            ' The audit insert runs through command and therefore inside the same transaction. The
            ' client's name is looked up as "APELLIDO NOMBRE" for the entry.
            auditoria.InsertarMovimiento("Ventas - Actualización de Comisión", sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa),
                                                 sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa) & "  ",
                                                 numVenta,
                                                 sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa),
                                                 cotizacion1, cotizacion2, fechaVenta, Now.ToShortDateString, "CLIENTE : " & sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", codCliente, codEmpresa),
                                                 0, detalles.Rows.Count, (0), (1), (0),
                                                 codUsuario, codEmpresa, command)

            ' Commits every line's percentage together with the audit entry; any failure before
            ' this point leaves all lines unchanged.
            tran.Commit()
            Return True

        Catch ex As Exception

            Try
                ' The same rollback handling as in ActualizaPromedioComision, using this
                ' transaction's own savepoint name.
                tran.Rollback("Comisionventas")
            Catch excn As SqlException
                If tran.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try

    End Function


    Public Function RecorrerDescripcionPedido(codPedido As Long) As DataTable

        ' Reads a single order header. With eight inner joins, an order missing its client,
        ' currency, seller, branch, voucher type, payment condition, price list or user row
        ' returns no rows.
        ser.Abrir(sqlc)
        Me.dtDescripcion.Rows.Clear()
        sql = ""
        ' FECHAPEDIDO is returned as dd/mm/yyyy text (style 103), and the client name is built as
        ' "APELLIDO, NOMBRE".
        sql = "SELECT P.CODPEDIDO, P.CODCLIENTE, P.CODMONEDA, P.CODCOMPROBANTE, P.CODSUCURSAL," &
              " CONVERT(VARCHAR(10), P.FECHAPEDIDO, 103) AS FECHAPEDIDO, P.TOTALEXENTA, P.TOTALGRAVADA, P.TOTALIVA," &
              " P.TOTALDESCUENTO, P.COTIZACION1, P.COTIZACION2, P.NUMPEDIDO, P.FECGRA, P.TIPOPEDIDO, P.MODALIDADPAGO," &
              " P.CODVENDEDOR, RTRIM(U.DESUSUARIO) AS USUARIO," &
              " RTRIM(VD.NUMVENDEDOR) AS NUMVENDEDOR, RTRIM(VD.DESVENDEDOR) AS DESVENDEDOR," &
              " RTRIM(C.NUMCLIENTE) AS NUMCLIENTE, (RTRIM(C.APELLIDO)+', ' + RTRIM(C.NOMBRE)) AS NOMBRECLIENTE," &
              " RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL," &
              " RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO," &
              " RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, P.PORCENTAJEDESCUENTO," &
              " P.ESTADO, P.TIPOPRECIO, P.DIRENVIO, RTRIM(CP.NUMCONDICION) AS NUMCONDICION," &
              " P.CODCONDICION, RTRIM(CP.DESCONDICION) AS DESCONDICION, RTRIM(TL.NUMLISTA) AS NUMLISTA," &
              " P.CODLISTA, RTRIM(TL.DESLISTA) AS DESLISTA" &
              " FROM PEDIDO P INNER JOIN CLIENTES C ON P.CODCLIENTE = C.CODCLIENTE" &
              " INNER JOIN MONEDA M ON P.CODMONEDA = M.CODMONEDA" &
              " INNER JOIN VENDEDOR VD ON P.CODVENDEDOR = VD.CODVENDEDOR" &
              " INNER JOIN SUCURSAL S ON P.CODSUCURSAL = S.CODSUCURSAL" &
              " INNER JOIN TIPOCOMPROBANTE TC ON P.CODCOMPROBANTE = TC.CODCOMPROBANTE" &
              " INNER JOIN CONDICIONPAGO CP ON P.CODCONDICION = CP.CODCONDICION" &
              " INNER JOIN TIPOLISTA TL ON P.CODLISTA = TL.CODLISTA" &
              " INNER JOIN USUARIO U ON U.CODUSUARIO = P.CODUSUARIO" &
              " WHERE P.CODPEDIDO = " & codPedido


        Try

            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)

        Catch ex As Exception
            ' An error is shown in a message box and the method returns the cleared dtDescripcion.
            MsgBox(ex.ToString)

        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtDescripcion

    End Function


    Public Function RecorrerDetallePedido(codPedido As Long) As DataTable
        ser.Abrir(sqlc)
        ' Fills the same dtDetalle used by DsRecorrerDetalle, so calling one replaces the rows the
        ' other returned, and their columns accumulate in the table.
        Me.dtDetalle.Rows.Clear()
        sql = ""
        ' Unlike the sale reader, the quantity keeps the name CANTIDADPEDIDO. DESC is returned
        ' twice, the second time as DESCUENTOLINEA, along with LINEANUMERO and PORCENTAJEIVA.
        sql = "SELECT V.CODPEDIDO, V.CODPRODUCTO, V.CANTIDADPEDIDO," &
              " ISNULL(V.COSTOPROMEDIO,0) AS COSTOPROMEDIO, V.PRECIOVENTABRUTO," &
              " V.PRECIOVENTANETO, V.PRECIOVENTALISTA, V.COSTOULTIMO," &
              " V.IVA, V.[DESC], V.PORCENCOMI, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA," &
              " ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, P.CODMONEDA," &
              " P.CODIVA, I.COHEFICIENTE, V.[DESC] AS DESCUENTOLINEA, V.LINEANUMERO, I.PORCENTAJEIVA" &
              " FROM PEDIDODETALLE V INNER JOIN PRODUCTOS P ON V.CODPRODUCTO = P.CODPRODUCTO" &
              " INNER JOIN IVA I ON I.CODIVA = P.CODIVA" &
              " WHERE V.CODPEDIDO = " & codPedido & " ORDER BY V.LINEANUMERO"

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


    'Para recorrer las Forma de Cobro Tarjetas 
    Public Function DsRecorrerTarjeta(CodigoIngreso As Long) As DataTable

        ' The card, cheque and credit-note readers open cnn, while DsRecorrerFormasCobro uses
        ' sqlc. All of them share the same cmd.
        cnn = New SqlConnection
        cnn = Me.ser.Abrir

        Me.dtTarjeta.Rows.Clear()
        sql = ""
        ' Each card row is labeled LINEA with its CODFORMACOBRO and ordered by it, so it can be
        ' matched to the payment line of the same number from DsRecorrerFormasCobro. The card
        ' number is trimmed on both sides.
        sql = " SELECT CT.CODFORMACOBRO AS LINEA, CT.CODTARJETA AS CODTARJETA, " &
              " RTRIM(T.NUMTIPOTARJE) AS TIPOTARJETA, RTRIM(LTRIM(CT.NUMTARJETA)) AS NUMERO " &
              " FROM CAJATARJETAS CT INNER JOIN TIPOTARJETA T ON CT.CODTARJETA = T.CODTARJETA " &
              " WHERE CT.CODINGRESO = " & CodigoIngreso & " ORDER BY CODFORMACOBRO"
        Try
            cmd.Connection = cnn
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtTarjeta)

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(cnn)
        End Try

        Return dtTarjeta

    End Function


    'Para recorrer las Forma de Cobro Cheques
    Public Function DsRecorrerCheque(CodigoIngreso As Long) As DataTable

        cnn = New SqlConnection
        cnn = Me.ser.Abrir

        Me.dtCheque.Rows.Clear()
        sql = ""
        ' The inner join on BANCO drops any cheque whose bank code has no row. The left join keeps
        ' cheques with no ESTADOCHEQUE match, with NUMESTADO and DESESTADO left NULL. The due date
        ' comes back as dd/mm/yyyy text.
        sql = " SELECT C.CODFORMACOBRO AS LINEA, " &
              " C.CODBANCO AS CODBANCO, " &
              " RTRIM(B.DESBANCO)AS BANCO, " &
              " RTRIM(C.NUMCHEQUE) AS NUMERO, " &
              " C.CODESTADO AS CODESTADO, CHE.NUMESTADO AS NUMESTADO, CHE.DESESTADO AS DESESTADO, " &
              " RTRIM(C.LIBRADOR) AS LIBRADOR, " &
              " CONVERT(VARCHAR(10), C.FECHAVCTO, 103) AS VENCIMIENTO " &
              " FROM CAJACHEQUESRECIBIDOS C " &
              " INNER JOIN BANCO B ON C.CODBANCO = B.CODBANCO " &
              " LEFT OUTER JOIN ESTADOCHEQUE CHE ON CHE.CODESTADO = C.CODESTADO" &
              " WHERE C.CODINGRESO = " & CodigoIngreso & " ORDER BY CODFORMACOBRO "
        Try

            cmd.Connection = cnn
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCheque)

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(cnn)
        End Try

        Return dtCheque
    End Function

    'Para recorrer las Forma de Cobro Notas de Credito
    Public Function DsRecorrerNotaCredito(CodigoIngreso As Long) As DataTable

        cnn = New SqlConnection
        cnn = Me.ser.Abrir
        Me.dtNotaCredito.Rows.Clear()
        sql = ""
        ' There are no joins, so every credit note recorded for the income entry comes back,
        ' ordered by its payment line.
        sql = "SELECT NC.CODFORMACOBRO AS LINEA, NC.NUMNOTACREDITO AS NUMERO " &
              "FROM CAJANOTACREDITO NC " &
              "WHERE CODINGRESO = " & CodigoIngreso &
              " ORDER BY CODFORMACOBRO"
        Try

            cmd.Connection = cnn
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtNotaCredito)

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(cnn)
        End Try

        Return dtNotaCredito

    End Function

    'Para recorrer las Formas de Cobro
    Public Function DsRecorrerFormasCobro(CodigoIngreso As Long) As DataTable

        ser.Abrir(sqlc)
        Me.dtFormaCobro.Rows.Clear()
        sql = ""
        ' The inner joins drop lines whose payment type or currency has no row. The left joins
        ' keep lines with no income or cash-register row: NUMCAJA then comes back NULL, and
        ' NUMEROCAJA comes back as an empty string.
        sql = "SELECT FC.CODFORMACOBRO AS LINEA, FC.CODFORCOBRO AS CODFORCOBRO, " &
              " RTRIM(TF.NUMFORCOBRO) AS NUMFORCOBRO, " &
              " FC.CODMONEDA AS CODMONEDA, RTRIM(M.NUMMONEDA) AS NUMMONEDA, " &
              " FC.COTIZACION1 AS COTIZACION1, FC.COTIZACION2 AS COTIZACION2, FC.IMPORTE AS IMPORTE, CI.NUMCAJA AS NUMCAJA ," &
              " ISNULL( C.NUMEROCAJA,'') AS NUMEROCAJA" &
              " FROM CAJAFORMACOBRO FC " &
              " INNER JOIN TIPOFORMACOBRO TF ON FC.CODFORCOBRO = TF.CODFORCOBRO " &
              " INNER JOIN MONEDA M ON FC.CODMONEDA = M.CODMONEDA " &
              " LEFT OUTER JOIN CAJAINGRESOS CI ON CI.CODINGRESO = FC.CODINGRESO " &
              " LEFT OUTER JOIN CAJA C ON C.NUMCAJA = CI.NUMCAJA " &
              " WHERE FC.CODINGRESO = " & CodigoIngreso & " ORDER BY CODFORMACOBRO "

        Try

            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            ' As in the other payment readers, a query error is shown and the table comes
            ' back empty.
            da.Fill(dtFormaCobro)

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try

        ' Returns the shared dtFormaCobro, which the next call to this method clears and refills.
        Return dtFormaCobro

    End Function

End Class
