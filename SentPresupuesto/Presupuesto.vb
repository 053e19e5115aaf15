' Stores, reads, deletes and voids sales quotes, kept as a PRESUPUESTOVENTAS header with
' PRESUPUESTOVENTASDETALLE lines, and looks up product data, prices, branch stock and prioritized
' code lists. Insertar, Eliminar and anular each open the shared connection and start a named
' ReadCommitted transaction. They run their statements and an audit call through the same command,
' then commit or roll back, and close the connection in Finally. The read methods clear and refill
' class-level DataTables and return them. Every method reuses the same command, connection, reader
' and adapter fields, so calls on one instance must not overlap. Insertar numbers lines by their
' position, and DsRecorrerDetalle orders by that number.
Imports Funcion
Imports SentAuditoria
Imports BD
Imports System.Data.SqlClient


Public Class Presupuesto
    Dim funcion As New Funcion.Funcion
    Dim auditoria As New SentAuditoria.Auditoria
    Dim ser As New ABD
    ''' <summary>
    ''' Shared by every method, which each reset CommandText and Connection; the writing methods
    ''' also set Transaction and clear Parameters, because values from an earlier call stay on this
    ''' object.
    ''' </summary>
    Dim cmd As New SqlCommand
    Dim sqlc As New SqlConnection
    ''' <summary>
    ''' Used by Insertar only; Eliminar and anular declare a local myTrans of the same name that
    ''' hides this field.
    ''' </summary>
    Dim myTrans As SqlTransaction
    Dim sql As String
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    ''' <summary>
    ''' A query method that fills one of these tables clears its rows and returns the same object,
    ''' so a DataTable a caller got earlier is overwritten when that method runs again.
    ''' </summary>
    Dim dtCodigo As New DataTable("CODIGO")
    Dim dtDescripcion As New DataTable("DESCRIPCION")
    Dim dtDetalle As New DataTable("DETALLE")
    Dim dtProducto As New DataTable("PRODUCTO")
    Dim dtPrioridad As New DataTable("PRIORIDAD")
    Dim dtPrecio As New DataTable("PRECIO")
    Dim dtFormaCobro As New DataTable("FORMACOBRO")
    Dim dtCheque As New DataTable("CHEQUE")
    Dim dtTarjeta As New DataTable("TARJETA")
    Dim dtNotaCredito As New DataTable("NOTACREDITO")
    Dim dt As New DataTable
    Dim costo_promedio As String

    ''' <summary>
    ''' Returns the new CODPRESUPUESTO, or 0 when any step fails; codes start at 1, so 0 never names
    ''' a real quote. detalles must carry the text columns read below (Cantidad, precioVentaBruto,
    ''' PorIva, etc.) plus CODPRODUCTO and CODMONEDAPRODUCTO.
    ''' </summary>
    Public Function Insertar(ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long,
                             ByVal codSucursal As Integer, ByVal numsucursal As String, ByVal codCliente As Long,
                             ByVal codComprobante As Integer, ByVal numPresupuesto As String, ByVal fechaPresupuesto As Date,
                             ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal total_exenta As String,
                             ByVal total_gravada As String, ByVal total_iva As String, ByVal total_descuento As String,
                             ByVal porcendescuento As String, ByVal codvendedor As Integer, ByVal estado As Integer,
                             tipoPresupuesto As String, ByVal detalles As DataTable,
                             ByVal modalidad As String, ByVal DirEnvio As String, ByVal codigo_ip As String, ByVal codLista As Long,
                             Optional ByVal codFormaCobro As Long = 0) As Long

        Dim codigoretorno As Long
        Dim importe, numero As String

        ' BeginTransaction needs the connection left open by ser.Abrir; cmd gets both connection
        ' and transaction, so the header batch, every line insert and the audit call given cmd can
        ' all run inside one transaction.
        Ser.Abrir(sqlc)
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "insertarPresupuestos")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' @CODIGO is MAX+1 read under UPDLOCK, HOLDLOCK, which keeps the range locked until
            ' commit so a second concurrent insert waits instead of taking the same code. The
            ' number starts at DETPC.ULTIMO+1 for this company, branch, IP and voucher type; e.g.
            ' ULTIMO 41 tries 42, and if a quote 42 already exists for that voucher type and
            ' branch it tries 43, and so on. MAX(CODPRESUPUESTO) of an existing row is at least 1,
            ' so @EXISTE = 0 means the number is free.
            sql = "DECLARE @EXISTE INTEGER, @CONDICION INTEGER, @NUMEROCOMPROBANTE INTEGER, @NUMORDEN INTEGER, " +
                  "@CODIGO AS NUMERIC(18) SET @CODIGO = (SELECT ISNULL(MAX(CODPRESUPUESTO), 0) + 1 FROM PRESUPUESTOVENTAS WITH (UPDLOCK, HOLDLOCK)) " +
                  "SET @CONDICION = 10 SET @NUMORDEN = (SELECT ISNULL(D.ULTIMO+1,1) AS ULTIMO FROM DETPC D WHERE D.CODEMPRESA = " & codEmpresa & " AND D.CODSUCURSAL = " & codSucursal & " " +
                  "AND D.IP = @IP AND D.CODCOMPROBANTE = " & codComprobante & ") WHILE @CONDICION = 10 " +
                  vbTab + "BEGIN " +
                  vbTab + vbTab + "SELECT @EXISTE=ISNULL(MAX(CODPRESUPUESTO), 0) FROM PRESUPUESTOVENTAS        WHERE " +
                  "NUMPRESUPUESTO = @NUMORDEN AND CODCOMPROBANTE = " & codComprobante & " AND CODSUCURSAL = " & codSucursal & " " +
                  vbTab + vbTab + "IF @EXISTE = 0 " +
                  vbTab + vbTab + vbTab + "BEGIN " +
                  vbTab + vbTab + vbTab + vbTab + "SET @NUMEROCOMPROBANTE = @NUMORDEN " +
                  vbTab + vbTab + vbTab + vbTab + "SET @CONDICION=20 " +
                  vbTab + vbTab + vbTab + "END " +
                  vbTab + vbTab + "ELSE " +
                  vbTab + vbTab + vbTab + "BEGIN " +
                  vbTab + vbTab + vbTab + vbTab + "SET @NUMORDEN=@NUMORDEN + 1 " +
                  vbTab + vbTab + vbTab + "END " +
                  vbTab + vbTab + "END INSERT INTO PRESUPUESTOVENTAS(CODPRESUPUESTO, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, " + vbCrLf +
                  "CODCLIENTE, CODCOMPROBANTE, NUMPRESUPUESTO, FECHAPRESUPUESTO, PORCENTAJEDESCUENTO, CODVENDEDOR, TIPOVENTA, " + vbCrLf +
                  "COTIZACION1, COTIZACION2, MODALIDADPAGO, " + vbCrLf +
                  "TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO, ESTADO, FECGRA, DIRENVIO, CODLISTA, CODFORMACOBRO) " + vbCrLf +
                  "VALUES (@CODIGO," & codMoneda & ", " & codUsuario & ", " + vbCrLf +
                  "" & codEmpresa & ", " & codSucursal & ", " & codCliente & ", " + vbCrLf +
                  "" & codComprobante & ", @NUMEROCOMPROBANTE, '" & fechaPresupuesto & "', " + vbCrLf +
                  "@PORCENDESCUENTO, " & codvendedor & ", @TIPOVENTA, " + vbCrLf +
                  "@COTIZACION1, @COTIZACION2, @MODALIDAD, " + vbCrLf +
                  "@TOTALEXENTA, @TOTALGRAVADA, @TOTALIVA, " + vbCrLf +
                  "@TOTALDESCUENTO, " & estado & ", GETDATE(), @DIRENVIO, " & codLista & ", " & codFormaCobro & ") " + vbCrLf +
                  "UPDATE DETPC SET ULTIMO =  @NUMEROCOMPROBANTE " + vbCrLf +
                  "WHERE IP = @IP AND CODEMPRESA = " & codEmpresa & " " + vbCrLf +
                  "AND CODSUCURSAL = " & codSucursal & " AND CODCOMPROBANTE = " & codComprobante & " " + vbCrLf +
                  "SELECT @CODIGO AS CODIGO, @NUMEROCOMPROBANTE AS NUMERO "

            ' After the INSERT, the batch stores the chosen number back into DETPC.ULTIMO for the
            ' same key, so the next call starts one past it, and ends by selecting the new code
            ' and number.
            cmd.Parameters.Clear()
            ' If(x, "") replaces Nothing because a parameter whose value is Nothing is not sent by
            ' SqlClient and the batch would fail for a missing parameter.
            cmd.Parameters.AddWithValue("@IP", If(codigo_ip, ""))
            cmd.Parameters.AddWithValue("@MODALIDAD", If(modalidad, ""))
            cmd.Parameters.AddWithValue("@DIRENVIO", If(DirEnvio, ""))
            ' Header totals and rates go to the server as the strings given, without the separator
            ' conversion applied to the line values below.
            cmd.Parameters.AddWithValue("@PORCENDESCUENTO", porcendescuento)
            cmd.Parameters.AddWithValue("@TIPOVENTA", tipoPresupuesto)
            cmd.Parameters.AddWithValue("@COTIZACION1", cotizacion1)
            cmd.Parameters.AddWithValue("@COTIZACION2", cotizacion2)
            cmd.Parameters.AddWithValue("@TOTALEXENTA", total_exenta)
            cmd.Parameters.AddWithValue("@TOTALGRAVADA", total_gravada)
            cmd.Parameters.AddWithValue("@TOTALIVA", total_iva)
            cmd.Parameters.AddWithValue("@TOTALDESCUENTO", total_descuento)
            cmd.CommandText = sql
            ' Only the closing SELECT yields a result set; the assignment SELECT in the loop, the
            ' INSERT and the UPDATE do not. So the first row read holds CODIGO and NUMERO.
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                dr.Read()
                codigoretorno = dr.Item("CODIGO")
                numero = dr.Item("NUMERO").ToString()
                ' The reader must be closed before the line inserts run on the same connection,
                ' since only one open reader is allowed per connection unless MARS is on.
                dr.Close()

            End If
            cmd.Parameters.Clear()

            Dim c As Integer
            Dim precioVentaBruto As String
            Dim precioVentaNeto As String
            Dim precioVentaLista As String
            Dim costopromedio As String
            Dim ultimocosto As String
            Dim Cantidad As String
            Dim iva As String
            Dim descuento As String
            Dim porComi As String
            ' c runs from 0 and is written as LINEANUMERO, so lines get 0, 1, 2… in the order of
            ' detalles; an empty table inserts a header with no lines.
            For c = 0 To detalles.Rows.Count - 1
                Cantidad = detalles.Rows(c).Item("Cantidad")
                ' Turns comma-decimal text into the dot form the server parses: "1.234,50" loses
                ' its thousands dots to become "1234,50", then the comma becomes a dot, giving
                ' "1234.50". Each numeric column below gets the same two steps.
                Cantidad = Cantidad.Replace(".", "")
                Cantidad = Cantidad.Replace(",", ".")
                precioVentaBruto = detalles.Rows(c).Item("precioVentaBruto")
                precioVentaBruto = precioVentaBruto.Replace(".", "")
                precioVentaBruto = precioVentaBruto.Replace(",", ".")
                precioVentaNeto = detalles.Rows(c).Item("precioVentaNeto")
                precioVentaNeto = precioVentaNeto.Replace(".", "")
                precioVentaNeto = precioVentaNeto.Replace(",", ".")
                precioVentaLista = detalles.Rows(c).Item("precioVentaLista")
                precioVentaLista = precioVentaLista.Replace(".", "")
                precioVentaLista = precioVentaLista.Replace(",", ".")
                costopromedio = detalles.Rows(c).Item("CostoPromedio")
                costopromedio = costopromedio.Replace(".", "")
                costopromedio = costopromedio.Replace(",", ".")
                ultimocosto = detalles.Rows(c).Item("UltimoCosto")
                ultimocosto = ultimocosto.Replace(".", "")
                ultimocosto = ultimocosto.Replace(",", ".")
                iva = detalles.Rows(c).Item("PorIva")
                iva = iva.Replace(".", "")
                iva = iva.Replace(",", ".")
                descuento = detalles.Rows(c).Item("PorDesc")
                descuento = descuento.Replace(".", "")
                descuento = descuento.Replace(",", ".")
                porComi = detalles.Rows(c).Item("PorcenComi")
                porComi = porComi.Replace(".", "")
                porComi = porComi.Replace(",", ".")
                ' The header code comes from the batch above and is concatenated in; the line
                ' number is the loop index c.
                sql = "INSERT INTO PRESUPUESTOVENTASDETALLE(CODPRODUCTO, CODPRESUPUESTO, CODMONEDA, CANTIDAD, " +
                      "PRECIOVENTABRUTO, PRECIOVENTANETO, PRECIOVENTALISTA, COSTOULTIMO, " +
                      "IVA, DESCUENTO, PORCENCOMI, LINEANUMERO) " +
                      "VALUES (@CODPRODUCTO, " & codigoretorno &
                      ", @CODMONEDA, @CANTIDAD, " + vbCrLf +
                      "@PRECIOVENTABRUTO, @PRECIOVENTANETO, @PRECIOVENTALISTA, " + vbCrLf +
                      "@COSTOULTIMO, @IVA, " + vbCrLf +
                      "@DESCUENTO, @PORCENCOMI, " & c & ")" + vbCrLf
                cmd.Parameters.Clear()
                ' Product and currency codes are passed straight from the row without any text
                ' conversion.
                cmd.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(c).Item("CODPRODUCTO"))
                cmd.Parameters.AddWithValue("@CODMONEDA", detalles.Rows(c).Item("CODMONEDAPRODUCTO"))
                cmd.Parameters.AddWithValue("@CANTIDAD", Cantidad)
                cmd.Parameters.AddWithValue("@PRECIOVENTABRUTO", precioVentaBruto)
                cmd.Parameters.AddWithValue("@PRECIOVENTANETO", precioVentaNeto)
                cmd.Parameters.AddWithValue("@PRECIOVENTALISTA", precioVentaLista)
                cmd.Parameters.AddWithValue("@COSTOULTIMO", ultimocosto)
                cmd.Parameters.AddWithValue("@IVA", iva)
                cmd.Parameters.AddWithValue("@DESCUENTO", descuento)
                cmd.Parameters.AddWithValue("@PORCENCOMI", porComi)
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next
            cmd.Parameters.Clear()

            ' numero is the number the server chose, not the numPresupuesto argument. The line
            ' count and flags 1, 0, 0 are passed here, while Eliminar and anular pass 0, 0, 1. cmd
            ' still carries the transaction.
            auditoria.InsertarMovimiento("Presupuestos",
                                         funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal,
                                                                   codEmpresa), funcion.Descripcion_Tabla(
                                             "DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante,
                                             codEmpresa) & "  ", numero,
                                         funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codMoneda,
                                                                   codEmpresa), cotizacion1, cotizacion2,
                                         fechaPresupuesto, Now.ToShortDateString(),
                                         "CLIENTE : " &
                                         funcion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CLIENTES",
                                                                   "CODCLIENTE", codCliente, codEmpresa), importe,
                                         detalles.Rows.Count, 1, 0, 0, codUsuario, codEmpresa, cmd)

            ' Commit happens only after the header, every line and the audit call succeed; any
            ' exception before this skips it.
            myTrans.Commit()
        Catch ex As Exception
            MsgBox(ex.ToString)
            Try
                ' Rolling back with the name given to BeginTransaction undoes the whole
                ' transaction. Both the success path and a failed rollback end in returning 0, and
                ' Finally still closes the connection.
                myTrans.Rollback("insertarPresupuestos")
            Catch ex2 As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return 0
                End If
            End Try
            Return 0
        Finally
            Ser.Cerrar(sqlc)
        End Try
        ' Reached only after a commit, so it returns the code read from the batch.
        Return codigoretorno
    End Function

    ''' <summary>
    ''' Deletes a quote and all its lines in one transaction and returns True on commit or False on
    ''' any failure. detalles is read only for its row count in the audit record.
    ''' </summary>
    Public Function Eliminar(ByVal cod_Presupuesto As Long, ByVal codigo_sucursal As Long, ByVal detalles As DataTable,
                             ByVal codempresa As Long, ByVal codmoneda As Long, ByVal cotizacion1 As String,
                             ByVal cotizacion2 As String, ByVal numero As String, ByVal codcomprobante As Long,
                             ByVal codusuario As Long, ByVal fecha As String, ByVal importes As String,
                             ByVal codcliente As Long) As Boolean
        Ser.Abrir(sqlc)
        Dim myTrans As SqlTransaction
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "EliminarPresupuestos")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' Lines are deleted before the header so no line row is left pointing at a removed
            ' header, whatever constraint exists between the tables.
            sql = "" +
                  "DELETE FROM PRESUPUESTOVENTASDETALLE WHERE CODPRESUPUESTO = " & cod_Presupuesto & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = ""
            sql = "" +
                  "DELETE FROM PRESUPUESTOVENTAS WHERE CODPRESUPUESTO = " & cod_Presupuesto & ""
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' The client name is looked up from codcliente here, unlike anular, which takes
            ' ready-made client text.
            auditoria.InsertarMovimiento("Presupuestos",
                                         funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL",
                                                                   codigo_sucursal, codempresa),
                                         funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE",
                                                                   codcomprobante, codempresa) & "  ", numero,
                                         funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codmoneda,
                                                                   codempresa), cotizacion1,
                                         cotizacion2,
                                         fecha, Now.ToShortDateString(),
                                         "CLIENTE : " &
                                         funcion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CLIENTES",
                                                                   "CODCLIENTE", codcliente, codempresa),
                                         importes,
                                         detalles.Rows.Count, 0, 0, 1, codusuario, codempresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                ' Undoes both deletes; every failure path returns False, and Finally closes the
                ' connection.
                myTrans.Rollback("EliminarPresupuestos")
            Catch ex2 As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False

                End If
            End Try
            Return False
        Finally
            Ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Returns every quote code for a company. Errors are swallowed, so a failed query gives an
    ''' empty table rather than an exception.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo_empresa As Long) As DataTable
        dtCodigo.Rows.Clear()
        Ser.Abrir(sqlc)
        sql = ""
        sql = "" +
               "SELECT CODPRESUPUESTO AS CODPRESUPUESTO FROM PRESUPUESTOVENTAS WHERE CODEMPRESA = " & codigo_empresa & " "
        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception

        Finally
            Ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function

    ''' <summary>
    ''' Returns the header for one code with client, currency, seller, branch, voucher type and user
    ''' names joined in. A missing row in any INNER JOIN table hides the quote entirely. Price list
    ''' and payment method are LEFT joins, defaulting to 0 and "".
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long) As DataTable
        Ser.Abrir(sqlc)
        dtDescripcion.Rows.Clear()
        sql = ""
        sql = "" +
              "SELECT PR.CODPRESUPUESTO, PR.CODCLIENTE, PR.CODMONEDA, PR.CODCOMPROBANTE, PR.CODSUCURSAL, " +
              "CONVERT(VARCHAR(10), PR.FECHAPRESUPUESTO, 103) AS FECHAPRESUPUESTO, PR.TOTALEXENTA, " +
              "PR.TOTALGRAVADA, PR.TOTALIVA, PR.TOTALDESCUENTO, PR.COTIZACION1, PR.COTIZACION2, PR.NUMPRESUPUESTO, " +
              "PR.FECGRA, PR.TIPOVENTA, PR.MODALIDADPAGO, PR.CODVENDEDOR, RTRIM(VD.NUMVENDEDOR) AS NUMVENDEDOR, " +
              "RTRIM(VD.DESVENDEDOR) AS DESVENDEDOR, RTRIM(C.NUMCLIENTE) AS NUMCLIENTE, (RTRIM(C.APELLIDO)+', ' + RTRIM(C.NOMBRE)) AS NOMBRECLIENTE, " +
              "RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, " +
              "RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, " +
              "PR.PORCENTAJEDESCUENTO, PR.ESTADO, ISNULL(RTRIM(PR.DIRENVIO), '') AS DIRENVIO, ISNULL(PR.CODLISTA,0) AS CODLISTA, " +
              "ISNULL(RTRIM(TL.NUMLISTA),'') AS NUMLISTA, ISNULL(RTRIM(TL.DESLISTA),'') AS DESLISTA, " +
              "ISNULL(PR.CODFORMACOBRO, 0) AS CODFORCOBRO, ISNULL(RTRIM(FC.NUMFORCOBRO),'') AS NUMFORCOBRO, ISNULL(RTRIM(FC.DESFORCOBRO),'') AS DESFORCOBRO " +
              "FROM PRESUPUESTOVENTAS PR " +
              "INNER JOIN CLIENTES C ON PR.CODCLIENTE = C.CODCLIENTE " +
              "INNER JOIN MONEDA M ON PR.CODMONEDA = M.CODMONEDA " +
              "INNER JOIN VENDEDOR VD ON PR.CODVENDEDOR = VD.CODVENDEDOR " +
              "INNER JOIN SUCURSAL S ON PR.CODSUCURSAL = S.CODSUCURSAL " +
              "INNER JOIN TIPOCOMPROBANTE TC ON PR.CODCOMPROBANTE = TC.CODCOMPROBANTE " +
              "INNER JOIN USUARIO US ON PR.CODUSUARIO = US.CODUSUARIO " +
              "LEFT OUTER JOIN TIPOLISTA TL ON TL.CODLISTA = PR.CODLISTA " +
              "LEFT OUTER JOIN TIPOFORMACOBRO FC ON FC.CODFORCOBRO = PR.CODFORMACOBRO " +
              "WHERE PR.CODPRESUPUESTO = " & codigo_de_busqueda & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            Ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function
    ''' <summary>
    ''' Returns the lines of one quote ordered by the LINEANUMERO that Insertar wrote from 0 upward,
    ''' so they come back in input order. COSTOPROMEDIO is a constant 0 column, and the client's
    ''' CLIENTEEXENTO is joined through the header.
    ''' </summary>
    Public Function DsRecorrerDetalle(ByVal codigo_Presupuesto As Long) As DataTable
        Ser.Abrir(sqlc)
        dtDetalle.Rows.Clear()
        sql = ""
        sql = "" +
              "SELECT PR.CODPRESUPUESTO, PR.CODPRODUCTO, PR.CANTIDAD AS CANTIDAD, 0 AS COSTOPROMEDIO, PR.PRECIOVENTABRUTO, PR.PRECIOVENTANETO, PR.PRECIOVENTALISTA, " +
              "PR.COSTOULTIMO, PR.IVA, PR.DESCUENTO, PR.PORCENCOMI, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " +
              "ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, P.CODMONEDA, P.CODIVA, I.COHEFICIENTE, CL.CLIENTEEXENTO, " +
              "PR.CODVENTA, PR.LINEANUMEROVENTA, ISNULL(PR.COMANDANUMERO, '') AS COMANDANUMERO " +
              "FROM PRESUPUESTOVENTASDETALLE PR " +
              "INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO " +
              "INNER JOIN IVA I ON P.CODIVA = I.CODIVA " +
              "INNER JOIN PRESUPUESTOVENTAS PV ON PR.CODPRESUPUESTO = PV.CODPRESUPUESTO " +
              "INNER JOIN CLIENTES CL ON PV.CODCLIENTE = CL.CODCLIENTE " +
              "WHERE PR.CODPRESUPUESTO = " & codigo_Presupuesto & " " +
              "ORDER BY PR.LINEANUMERO"
        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            Ser.Cerrar(sqlc)
        End Try
        Return dtDetalle
    End Function
    ''' <summary>
    ''' Returns one product's description, costs, utility margins and IVA data. The INNER JOIN on
    ''' DESCUENTOPRODUCTO drops a product whose discount code has no match. Errors are swallowed,
    ''' leaving the table empty.
    ''' </summary>
    Public Function ProductoDatos(ByVal codigoProducto As Long) As DataTable
        Ser.Abrir(sqlc)
        dtProducto.Rows.Clear()
        sql = ""
        sql = "" +
              "SELECT RTRIM(DESPRODUCTO) AS DESPRODUCTO, CODMONEDA, PORCENTAJEDESCUENTO, COSTOANTERIOR, ULTIMOCOSTO, ISNULL(COSTOPP, 0) AS COSTOPP, I.PORCENTAJEIVA, I.COHEFICIENTE, " +
              "ISNULL(PORCUTILIDAD, 0) AS PORCUTILIDAD, ISNULL(PORCUTILIDAD2, 0) AS PORCUTILIDAD2 FROM PRODUCTOS P " +
              "INNER JOIN IVA I ON P.CODIVA = I.CODIVA " +
              "INNER JOIN DESCUENTOPRODUCTO D ON P.CODDESCUENTO = D.CODDESCUENTO WHERE CODPRODUCTO = " & codigoProducto & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtProducto)
        Catch ex As Exception

        Finally
            Ser.Cerrar(sqlc)
        End Try
        Return dtProducto
    End Function

    ''' <summary>
    ''' Builds the column and table names from the arguments and aliases each column to its own name
    ''' so callers read them unchanged. For example ("CODMONEDA", "NUMMONEDA", "DESMONEDA",
    ''' "MONEDA", 1) gives SELECT CODMONEDA, RTRIM(NUMMONEDA) AS NUMMONEDA, RTRIM(DESMONEDA) AS
    ''' DESMONEDA FROM MONEDA WHERE CODEMPRESA = 1 AND ORDEN = 1.
    ''' </summary>
    Public Function OrdenPrioridad(ByVal campo_Cod As String, ByVal campo_Num As String, ByVal campo_Des As String,
                                   ByVal nombre_tabla As String, ByVal valor_empresa As Long) As DataTable

        'CAMPO_COD AL CAMPO CODIGO, CAMPO_DES AL CAMPO DESCRIPCION, NOMBRE_TABLA ES EL NOMBRE DE LA TABLA
        ser.Abrir(sqlc)
        dtPrioridad.Rows.Clear()
        sql = ""
        sql = "SELECT " & campo_Cod & " , RTRIM(" & campo_Num & ") AS " & campo_Num & " , RTRIM(" & campo_Des &
              ") AS  " & campo_Des & "  FROM " & nombre_tabla & "  WHERE CODEMPRESA = " & valor_empresa & "  AND ORDEN = 1"
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtPrioridad)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtPrioridad
    End Function
    ''' <summary>
    ''' Returns all PRECIO rows of a product for a company, one per client type, priority, currency
    ''' and list combination stored. A null PRECIOVENTA comes back as 0.
    ''' </summary>
    Function ProductoPrecio(ByVal codigo_de_producto As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Long) As DataTable
        Ser.Abrir(sqlc)
        dtPrecio.Rows.Clear()
        sql = ""
        ' Both branches select the same columns and filter on product and company; the first only
        ' carries the company through a declared variable, so callers get the same shape either
        ' way.
        If codigo_sucursal <> 0 Then
            sql = "DECLARE @EMPRE NUMERIC(9), @SUCU NUMERIC(9) " & _
                  "SET @EMPRE = " & codigo_empresa & " " & _
                  "SET @SUCU = " & codigo_sucursal & " " & _
                  "SELECT PR.CODPRODUCTO, PR.CODTIPOCLIENTE, PR.CODPRIORIDAD, PR.CODMONEDA, PR.CODLISTA, " & _
                  "ISNULL(PR.PRECIOVENTA,0) AS PRECIOVENTA FROM PRECIO PR WHERE PR.CODPRODUCTO = " & codigo_de_producto & " " & _
                  "AND PR.CODEMPRESA = @EMPRE "
        Else
            sql = "SELECT PR.CODPRODUCTO, PR.CODTIPOCLIENTE, PR.CODPRIORIDAD, PR.CODMONEDA, PR.CODLISTA, " & _
                  "ISNULL(PR.PRECIOVENTA,0) AS PRECIOVENTA FROM PRECIO PR WHERE PR.CODPRODUCTO = " & codigo_de_producto & " " & _
                  "AND PR.CODEMPRESA = " & codigo_empresa & " "
        End If
        Try
            cmd.CommandText = sql
            cmd.Connection = sqlc
            da = New SqlDataAdapter(cmd)
            da.Fill(dtPrecio)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            Ser.Cerrar(sqlc)
        End Try
        Return dtPrecio
    End Function
    ''' <summary>
    ''' Returns the stock quantity of a product at a branch from the first row found, or 0 when
    ''' there is no row or any error occurs. A null CANTIDAD fails the Decimal conversion inside
    ''' Try, so it also gives 0.
    ''' </summary>
    Function ProductoSucursal(ByVal codigoProducto As Long, ByVal codigoSucursal As Long) As Decimal
        Ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT PS.CANTIDAD FROM PRODUCTOSUCURSAL PS " & _
              "WHERE PS.CODPRODUCTO = " & codigoProducto & " " & _
              "AND PS.CODSUCURSAL = " & codigoSucursal & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                dr.Read()
                Return dr.Item("CANTIDAD")
            Else
                Return 0
            End If
        Catch ex As Exception
            Return 0
        Finally
            ' Finally runs even after the Returns above, closing the reader before the connection.
            If Not dr Is Nothing Then
                dr.Close()
            End If
            Ser.Cerrar(sqlc)
        End Try
    End Function
    ''' <summary>
    ''' Voids a quote by changing its state rather than deleting it, so header and lines remain
    ''' readable through DsRecorrerDescripcion and DsRecorrerDetalle. Returns True on commit, False
    ''' on failure.
    ''' </summary>
    Public Function anular(ByVal cod_presupuesto As Long, ByVal codigo_sucursal As Long, ByVal detalles As DataTable,
                             ByVal codcomprobante As Long, ByVal codempresa As Long, ByVal numero As String, ByVal codmoneda As Long,
                             ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal fecha As String, ByVal clientes As String,
                             ByVal importes As String, ByVal codusuario As Long) As Boolean
        Ser.Abrir(sqlc)
        Dim myTrans As SqlTransaction
        myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "AnularPresupuesto")
        cmd.Connection = sqlc
        cmd.Transaction = myTrans
        Try
            sql = ""
            ' Only ESTADO changes; Insertar stores whatever estado it is given, and here every
            ' voided quote gets 1.
            sql = "UPDATE PRESUPUESTOVENTAS SET ESTADO = 1 " & _
                  "WHERE CODPRESUPUESTO = " & cod_presupuesto & " "
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' Logged under "Presupuesto" while Insertar and Eliminar use "Presupuestos", so
            ' searching the audit by module name must cover both. clientes is used as given, not
            ' looked up by code.
            auditoria.InsertarMovimiento("Presupuesto", funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL",
                                                                      codigo_sucursal, codempresa), funcion.Descripcion_Tabla("DESCOMPROBANTE",
                                                                                                                  "TIPOCOMPROBANTE",
                                                                                                                  "CODCOMPROBANTE",
                                                                                                                  codcomprobante,
                                                                                                                  codempresa) & " ANULACIÓN DE PRESUPUESTOS. ",
                                     numero,
                                     funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codmoneda,
                                                               codempresa), cotizacion1, cotizacion2,
                                     fecha, Now.ToShortDateString(), "ANULACIÓN DE PRESUPUESTO DEL CLIENTE : " & clientes, importes,
                                     detalles.Rows.Count, 0, 0, 1, codusuario, codempresa, cmd)

            myTrans.Commit()
            Return True
        Catch ex As Exception
            Try
                myTrans.Rollback("AnularPresupuesto")
            Catch ex2 As SqlException
                If Not myTrans.Connection Is Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            Ser.Cerrar(sqlc)
        End Try
    End Function
End Class
