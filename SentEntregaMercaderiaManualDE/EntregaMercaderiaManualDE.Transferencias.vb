' Serves the delivery of goods for branch-to-branch stock transfers. It reads transfer lines
' together with how much earlier remissions already delivered, reads the transfer header with its
' branches and latest remission data, and computes what is still pending per product. It also
' writes a new remission header and its detail rows inside one transaction. All methods share the
' class-level fields cnn, sql, cmd, dr, da, ds and ser, so each call overwrites what the previous
' call left there. Reader-returning methods leave their connection open, so the caller must finish
' reading before another method here replaces cnn.
Imports System.Data.SqlClient


Partial Public Class EntregaMercaderiaManualDE

    ''' <summary>
    ''' Returns a reader over every line of transfer codigo_venta, ordered by LINEANUMERO.
    ''' CANTIDADENTREGA adds up the quantities of that product across all remissions tied to the
    ''' transfer, or 0 if there are none. For example, 10 transferred and remissions of 4 and 3 give
    ''' 7. CODENTREGA and FECHAENTREGA are the highest remission code and delivery date containing
    ''' that product. On success the connection stays open because the reader depends on it. On
    ''' error a message is shown, the connection is closed and the function returns Nothing.
    ''' </summary>
    Public Function drDetalleRemisionTransf(ByVal codigo_venta As Long, ByVal tipo As Long) As SqlDataReader
        ser = New BD.ABD
        cnn = ser.Abrir()
        'ESTE SELECCIONA LOS DETALLES DE LA REMISION SEGUN EL CODIGO DE LA VENTA
        sql = ""
        ' STR(...,15,2) turns the transferred quantity into right-aligned text with two decimals,
        ' so callers receive a string, not a number. The code is concatenated straight into the
        ' SQL text.
        sql = "SELECT T.CODTRANSFERENCIA AS CODTRANSFERENCIA, " & vbCrLf & _
               "TD.CODPRODUCTO AS CODPRODUCTO, str(TD.CANTIDADTRANFERENCIA,15,2) as CANTIDADTRANFERENCIA, " & vbCrLf & _
               "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, TD.LINEANUMERO, " & vbCrLf & _
               "ISNULL((SELECT SUM((VD1.CANTIDAD)) FROM REMISION RE1,REMISIONDETALLE VD1  WHERE RE1.CODREMISION=VD1.CODREMISION and re1.CODTRANSFERENCIA = T.CODTRANSFERENCIA " & vbCrLf & _
               "AND VD1.CODPRODUCTO = TD.CODPRODUCTO),0)CANTIDADENTREGA, " & vbCrLf & _
               "isnull((Select MAX(R.CODREMISION) AS COD   from remision r, REMISIONDETALLE EM where R.CODREMISION=EM.CODREMISION AND r.CODTRANSFERENCIA = TD.CODTRANSFERENCIA and EM.CODPRODUCTO = TD.CODPRODUCTO), 0) as CODENTREGA, " & vbCrLf & _
               "isnull((Select  ISNULL(MAX(R.FECHAENTREGA),'') AS FEC  from remision r, REMISIONDETALLE EM where R.CODREMISION=EM.CODREMISION AND r.CODTRANSFERENCIA = TD.CODTRANSFERENCIA  and EM.CODPRODUCTO = TD.CODPRODUCTO),'') as FECHAENTREGA " & vbCrLf & _
               "FROM TRANFERENCIA T, TRANSFERENCIASDETALLE TD, PRODUCTOS P " & vbCrLf & _
               "WHERE TD.CODTRANSFERENCIA = T.CODTRANSFERENCIA " & vbCrLf & _
               "AND  TD.CODPRODUCTO=P.CODPRODUCTO and T.CODTRANSFERENCIA= " & codigo_venta & "" + _
               " ORDER BY TD.LINEANUMERO"
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            Return dr
        Catch ex As Exception
            MsgBox(ex.ToString)
            ser.Cerrar(cnn)
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Builds one header row for a transfer of the given company. It joins the comprobante type and
    ''' both the origin and destination branch, and formats the transfer date as dd/mm/yyyy (style
    ''' 103). CODREMISION, FECHAENTREGA and NUMREMISION are each a separate MAX over the transfer's
    ''' remissions, so they need not come from the same remission. When none exist they fall back to
    ''' 0 or an empty string.
    ''' </summary>
    Public Function DsRecorrerDescripcionTransferencia(ByVal codigo_de_busqueda As Long, ByVal codigo_empresa As Long, ByVal tipo As Long) As DataSet
        'usar en transferencia
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir()
        da = New SqlDataAdapter
        sql = ""
        sql = "SELECT" & vbCrLf & _
            "/*DATOS DEL COMPROBANTE*/" & vbCrLf & _
            "TC.CODCOMPROBANTE, RTRIM (TC.NUMTIPOCOMPRO)NUMTIPOCOMPRO, RTRIM (TC.DESCOMPROBANTE) AS DESCOMPROBANTE," & " T.NUMTRANSFERENCIA AS NUMTRANSFERENCIA, T.CODTRANSFERENCIA AS CODTRANSFERENCIA, " & vbCrLf & _
            "CONVERT (VARCHAR (10), (T.FECHATRANSFERENCIA),103) AS FECHATRANSFERENCIA, " & vbCrLf & _
            "/*DATOS DE LA SUCURSAL SALIDA DESTINO*/" & vbCrLf & _
            "SO.CODSUCURSAL AS CODSUCURSAL, ISNULL(RTRIM(SO.NUMSUCURSAL),'')AS NUMSUCURSAL, ISNULL(SO.DESSUCURSAL,'') AS SUCURSALORIGEN, " & vbCrLf & _
            "SD.CODSUCURSAL AS CODSUCURSALDESTINO, ISNULL(RTRIM(SD.NUMSUCURSAL),'')AS NUMSUCURSALDESTINO, ISNULL(SD.DESSUCURSAL,'') AS SUCURSALDESTINO, " & vbCrLf & _
            "isnull((Select MAX(R.CODREMISION) AS COD   from remision r, REMISIONDETALLE EM where r.CODTRANSFERENCIA = T.CODTRANSFERENCIA ), 0) as CODREMISION, " & vbCrLf & _
            "isnull((Select CONVERT (VARCHAR (10), MAX(R.FECHAENTREGA),103)  AS FEC  from remision r, REMISIONDETALLE EM where r.CODTRANSFERENCIA = T.CODTRANSFERENCIA ),'') as FECHAENTREGA, " & vbCrLf & _
            "isnull((Select MAX(R.NUMREMISION) AS COD   from remision r, REMISIONDETALLE EM where r.CODTRANSFERENCIA = T.CODTRANSFERENCIA ), '') as NUMREMISION" & vbCrLf & _
            "FROM TRANFERENCIA T " & vbCrLf & _
            "INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = T.CODCOMPROBANTE " & vbCrLf & _
            "INNER JOIN SUCURSAL SO ON SO.CODSUCURSAL = T.CODSUCURSAL " & vbCrLf & _
            "INNER JOIN SUCURSAL SD ON SD.CODSUCURSAL = T.SUCURSALDESTINO" & vbCrLf & _
            "WHERE (T.CODCOMPROBANTE = TC.CODCOMPROBANTE) " & vbCrLf & _
            "AND T.CODSUCURSAL = SO.CODSUCURSAL AND T.SUCURSALDESTINO = SD.CODSUCURSAL" & vbCrLf & _
            "AND T.CODTRANSFERENCIA = " & codigo_de_busqueda & " AND  T.CODEMPRESA = " & codigo_empresa

        ' Errors during Fill are only shown in a message box, so callers can receive a DataSet
        ' with no tables. The connection is closed in Finally whether or not Fill succeeds.
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        Try
            da.Fill(ds)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds
    End Function
    ''' <summary>
    ''' Runs the same query as drDetalleRemisionTransf, with the same columns, order and connection
    ''' handling. It is kept for walking the transfer lines while building a remission.
    ''' </summary>
    Public Function drDetalleTransferencias2(ByVal codigo_venta As Long, ByVal tipo As Long) As SqlDataReader
        'USAR EN REMISION PARA RECORRER LOS DETALLES DE LA TRANSFERENCIA QUE DEBE SALIR
        ser = New BD.ABD
        cnn = ser.Abrir()
        'ESTE SELECCIONA LOS DETALLES DE LA REMISION SEGUN EL CODIGO DE LA VENTA
        sql = ""
        sql = "Select T.CODTRANSFERENCIA As CODTRANSFERENCIA, " & vbCrLf & _
               "TD.CODPRODUCTO AS CODPRODUCTO, Str(TD.CANTIDADTRANFERENCIA, 15, 2) As CANTIDADTRANFERENCIA,  " & vbCrLf & _
               "RTrim(P.CODIGOBARRA) As CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, " & vbCrLf & _
               "TD.LINEANUMERO, " & vbCrLf & _
               "ISNULL((SELECT SUM((VD1.CANTIDAD)) FROM REMISION RE1,REMISIONDETALLE VD1  WHERE RE1.CODREMISION=VD1.CODREMISION And re1.CODTRANSFERENCIA = T.CODTRANSFERENCIA And VD1.CODPRODUCTO = TD.CODPRODUCTO),0)CANTIDADENTREGA,  " & vbCrLf & _
               "isnull((Select MAX(R.CODREMISION) As COD   from remision r, REMISIONDETALLE EM where R.CODREMISION=EM.CODREMISION AND r.CODTRANSFERENCIA = TD.CODTRANSFERENCIA And EM.CODPRODUCTO = TD.CODPRODUCTO), 0) As CODENTREGA, " & vbCrLf & _
               "isnull((Select  ISNULL(MAX(R.FECHAENTREGA),'') AS FEC  from remision r, REMISIONDETALLE EM where R.CODREMISION=EM.CODREMISION AND r.CODTRANSFERENCIA = TD.CODTRANSFERENCIA  and EM.CODPRODUCTO = TD.CODPRODUCTO),'') as FECHAENTREGA " & vbCrLf & _
               "From TRANFERENCIA T, TRANSFERENCIASDETALLE TD, PRODUCTOS P " & vbCrLf & _
               "Where TD.CODTRANSFERENCIA = T.CODTRANSFERENCIA " & vbCrLf & _
               "And  TD.CODPRODUCTO=P.CODPRODUCTO And T.CODTRANSFERENCIA = " & codigo_venta & "" + _
               " ORDER BY TD.LINEANUMERO"


        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader

            Return dr
        Catch ex As Exception
            MsgBox(ex.ToString)
            ser.Cerrar(cnn)
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Pending quantity equals the product's transferred quantity minus the sum of remission detail
    ''' quantities for that product and transfer. It is returned as STR(...,15,2) text. For example,
    ''' 10 transferred and 7 delivered gives "3.00" padded with leading spaces to width 15. If the
    ''' product is not on the transfer, the difference is NULL and the result is 0. Any error is
    ''' swallowed, and the function then returns Nothing.
    ''' </summary>
    Public Function Entrega_Transferenciaas(ByVal codigo_de_producto As Long, ByVal codigo_venta As Long, ByVal tipo As Long) As String
        'esta funcion busca el pendiente a entregar por cada producto de la transferencia
        Dim pendiente As String
        ser = New BD.ABD
        cnn = ser.Abrir()
        sql = ""
        sql = " SELECT ISNULL(STR(((SELECT VD.CANTIDADTRANFERENCIA FROM TRANSFERENCIASDETALLE VD " & _
        "WHERE VD.CODTRANSFERENCIA = " & codigo_venta & " " & _
        "AND VD.CODPRODUCTO = " & codigo_de_producto & " ) - " & _
        "(SELECT ISNULL ((sum (VE.CANTIDAD)),0)FROM REMISIONDETALLE VE,REMISION R " & _
        "WHERE R.CODREMISION=VE.CODREMISION AND VE.CODPRODUCTO =" & codigo_de_producto & "  AND R.CODTRANSFERENCIA = " & codigo_venta & ")),15,2),0)" & _
        "as PENDIENTE"

        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            ' The query has no FROM at its outer level, so it yields exactly one row and the loop
            ' body runs once.
            While dr.Read
                pendiente = dr("PENDIENTE")
            End While
            dr.Close()
            Return pendiente
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try
    End Function
    ''' <summary>
    ''' Creates a remission for transfer codVenta only when NuevaEntrega is True. It returns the new
    ''' CODREMISION, or 0 when NuevaEntrega is False, the header insert returned no row, or any step
    ''' failed. Header and details run on cmd1 inside the transaction opened here. That transaction
    ''' is committed only on the successful path at the end.
    ''' </summary>
    Public Function insertartransf(ByVal codVenta As Long, ByVal codEmpresa As Long, ByVal codSucursal As Long, ByVal CodComprobante As Integer, ByVal codUsuario As Long, ByVal codcliente As Long, ByVal fechaEntrega As String, ByVal detalles As DataTable, ByVal codigo_ip2 As String, ByVal NuevaEntrega As Boolean, ByVal NumeroRemision As String, ByVal FechaTermino As String, ByVal codVehiculo As Long, ByVal codChofer As Long, ByVal direccion As String, ByVal codcomprobante_remision As Long, ByVal codigo_ordentransfer As String, ByVal nroFactFlete As String, ByVal kmsRecorridos As String, ByVal precioFlete As String, ByVal ivaFlete As String, ByVal numsucursalpertenece As String, ByVal NroTimbradofac As String, ByVal nroTimbrado As String, ByVal IpMaquina As String, ByVal tipoemision As Integer, ByVal fechainicio_validez As String, ByVal serie As String, ByVal codresponsablecosto As Long, ByVal codresponsableremision As Long, ByVal codcondicionnegociacion As Long) As Long
        Dim cmd1 As New SqlCommand
        Dim tr As SqlTransaction
        Dim template As String
        Dim NuevoPrecio As Decimal
        Dim TotalEntregado As Decimal
        Dim TotalEntregar As Decimal
        Dim EntregadoReal As String
        Dim EntregarReal As String
        Dim IsDetalle As Boolean = False
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir()
        tr = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EntregaMercaderia")

        cmd1.Connection = cnn
        cmd1.Transaction = tr

        ' Only the value parsed in the second assignment reaches strFecha.
        b = Format(Now, "dd/MM/yyyy")
        b = DateTime.Parse(Now, formato)

        strFecha = b

        ' Empty or "0" becomes the literal "NULL", which ValorONulo later turns into DBNull. The
        ' other freight values also swap a decimal comma for a dot, so "12,5" becomes "12.5".
        If nroFactFlete = "" Or nroFactFlete = "0" Then
            nroFactFlete = "NULL"
        End If
        If kmsRecorridos = "" Or kmsRecorridos = "0" Then
            kmsRecorridos = "NULL"
        Else
            kmsRecorridos = kmsRecorridos.Replace(",", ".")
        End If
        If precioFlete = "" Or precioFlete = "0" Then
            precioFlete = "NULL"
        Else
            precioFlete = precioFlete.Replace(",", ".")
        End If
        If ivaFlete = "" Or ivaFlete = "0" Then
            ivaFlete = "NULL"
        Else
            ivaFlete = ivaFlete.Replace(",", ".")
        End If

        If fechainicio_validez = "" Then
            fechainicio_validez = "NULL"
        End If
        Dim i As Integer
        Dim cod_Producto As Long
        Dim AExportar As Decimal
        Dim capEstado As Integer
        Dim Remision, Chofer, Vehiculo As String

        ' With CodComprobante 0 both dates become today's short date string, and chofer and
        ' vehicle become the literal NULL. These two values are concatenated into the SQL text, so
        ' NULL here stores a database NULL.
        If CodComprobante = 0 Then
            fechaEntrega = Now.ToShortDateString
            FechaTermino = Now.ToShortDateString
            Remision = "NULL"
            Chofer = "NULL"
            Vehiculo = "NULL"
        Else
            Remision = NumeroRemision
            Chofer = codChofer
            Vehiculo = codVehiculo
        End If


        ' Codes are turned into strings so that a zero can be replaced by the literal NULL before
        ' they are concatenated into the insert. The lowercase "null" for the transfer order still
        ' matches in ValorONulo, because that comparison ignores case.
        Dim comprobanteRemision As String = codcomprobante_remision
        Dim condicionNegociacion As String = codcondicionnegociacion
        Dim responsableRemision As String = codresponsableremision
        Dim responsableCosto As String = codresponsablecosto
        If codigo_ordentransfer = "0" Then
            codigo_ordentransfer = "null"
        End If
        If codcomprobante_remision = 0 Then comprobanteRemision = "NULL"
        If codcondicionnegociacion = 0 Then condicionNegociacion = "NULL"
        If codresponsableremision = 0 Then responsableRemision = "NULL"
        If codresponsablecosto = 0 Then responsableCosto = "NULL"


        If NuevaEntrega = True Then
            sql = ""
            ' The batch takes the next CODREMISION as max+1 and starts the order number at
            ' DETPC.ULTIMO+1 for this company, branch, IP and comprobante, or at 1 if no such row
            ' exists. It then builds numbers as branch code + timbrado + order padded to 7 digits,
            ' for example "001"+"002"+45 giving "0010020000045". It keeps incrementing until no
            ' remission with that number, branch, comprobante and timbrado exists. SUBSTRING from
            ' character 7 recovers the order, which relies on both prefixes being 3 characters
            ' (both are char(3)). That order is stored back in DETPC. Uniqueness and the counter
            ' use CodComprobante, while the stored CODCOMPROBANTE is codcomprobante_remision.
            ' SUCURSALDESTINO receives codcliente, and OBSERVACION receives direccion.
            sql = "declare @EXISTE numeric(18), " & vbCrLf & _
            "@CODREMISION numeric(9), @CONDICION integer, " & vbCrLf & _
            "@NUMEROCOMPROBANTE varchar(20), " & vbCrLf & _
            "@NUMEROCOMPROBANTE1 varchar(20), " & vbCrLf & _
            "@NUMORDEN numeric(18), " & vbCrLf & _
            "@NUMSUCURSAL char(3), " & vbCrLf & _
            "@NROTIMBRADO char(3), " & vbCrLf & _
            "@TIMBRADO char(20)/*, " & vbCrLf & _
            "@CODPROVEEDOR NUMERIC (18)*/" & vbCrLf & _
            "set @NUMSUCURSAL = @p_numsucursal" & vbCrLf & _
            "set @CODREMISION = (select isnull(max(CODREMISION),0)+1 from REMISION)" & _
            " set @CONDICION = 10 " & vbCrLf & _
            "set @NROTIMBRADO = @p_nrotimbradofac " & vbCrLf & _
            "/*SET @CODPROVEEDOR = (SELECT ISNULL(CODPROVEEDOR, 0) FROM VEHICULOS WHERE CODVEHICULO = " & codVehiculo & ")*/" & _
            "set @NUMORDEN = (select isnull((select D.ULTIMO + 1 as ULTIMO from DETPC D " & vbCrLf & _
            "where D.CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
            "and D.CODSUCURSAL = " & codSucursal & " " & vbCrLf & _
            "and D.IP = @p_ip " & vbCrLf & _
            "and D.CODCOMPROBANTE = " & CodComprobante & "), 1)) " & vbCrLf & _
            "set @TIMBRADO = @p_nrotimbrado " & vbCrLf & _
            "while @CONDICION = 10 " & vbCrLf & _
            "	begin" & vbCrLf & _
            "       set @NUMEROCOMPROBANTE1 = @NUMSUCURSAL + @NROTIMBRADO + replicate('0', 7 - len(@NUMORDEN)) + rtrim(@NUMORDEN) " & vbCrLf & _
            "		select @EXISTE= isnull(max(CODREMISION),0) from REMISION " & vbCrLf & _
            "       where NUMREMISION = @NUMEROCOMPROBANTE1  " & vbCrLf & _
            "       and CODSUCURSAL = " & codSucursal & " " & vbCrLf & _
            "       AND CODCOMPROBANTE = " & CodComprobante & " " & vbCrLf & _
            "       AND NROTIMBRADO= @TIMBRADO" & vbCrLf & _
            "		if @EXISTE = 0 " & vbCrLf & _
            "			begin" & vbCrLf & _
            "				set @NUMEROCOMPROBANTE = @NUMEROCOMPROBANTE1 " & vbCrLf & _
            "				set @CONDICION = 20 " & vbCrLf & _
            "			end" & vbCrLf & _
            "		else" & vbCrLf & _
            "			begin" & vbCrLf & _
            "				set @NUMORDEN = @NUMORDEN + 1 " & vbCrLf & _
            "			end" & vbCrLf & _
            "	end" & vbCrLf & _
            "set @NUMORDEN = cast((cast((substring( @NUMEROCOMPROBANTE, 7, 7)) as numeric)) as varchar)" & vbCrLf & _
            "insert into REMISION(CODREMISION, CODTRANSFERENCIA, " & vbCrLf & _
            "CODSUCURSAL, FECHAENTREGA, CODUSUARIO, CODEMPRESA, " & vbCrLf & _
            "FECGRA, NUMREMISION, FECHATERMINO, CODVEHICULO, " & vbCrLf & _
            "CODCHOFER, OBSERVACION, CODCOMPROBANTE, CODORDENTRANSFER, NROFACTFLETE, KMSRECORRIDOS, PRECIOFLETE, IVAFLETE,ESTADO,ACTUALIZASTOCK,NROTIMBRADO,SUCURSALDESTINO, INICIOVALIDEZTIMBRADO, SERIE, CODMOTIVOEMISION, CODRESPONSABLECOSTO, CODRESPONSABLEREMISION, CODCONDICIONNEGOCIACION) " & vbCrLf & _
            "values(@CODREMISION, " & codVenta & ", " & vbCrLf & _
            "" & codSucursal & ", @p_fechaentrega, " & codUsuario & ", " & codEmpresa & ", " & vbCrLf & _
            " GETDATE(), @NUMEROCOMPROBANTE, @p_fechatermino, " & Vehiculo & ", " & vbCrLf & _
            "" & Chofer & ", @p_direccion ," & comprobanteRemision & ", @p_ordentransfer, @p_nrofactflete, " & vbCrLf & _
            " @p_kms, @p_precioflete, @p_ivaflete,0,0, @p_nrotimbrado, " & codcliente & ", @p_iniciovalidez, @p_serie, " & tipoemision & ", " & responsableCosto & ", " & responsableRemision & ", " & condicionNegociacion & ") " & vbCrLf & _
            " UPDATE DETPC SET ULTIMO =  @NUMORDEN " & vbCrLf & _
            " WHERE IP = @p_ip AND CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
            " AND CODSUCURSAL = " & codSucursal & " AND CODCOMPROBANTE = " & CodComprobante & " " & vbCrLf & _
            " select isnull(@CODREMISION, 0) as CODIGO, @NUMEROCOMPROBANTE as NUMERO,@NUMORDEN AS NUMORDEN" & vbCrLf & _
            ""

            Try

                cmd1.CommandText = sql
                ' If(x, "") sends an empty string instead of Nothing for these text parameters.
                cmd1.Parameters.AddWithValue("@p_numsucursal", If(numsucursalpertenece, ""))
                cmd1.Parameters.AddWithValue("@p_nrotimbradofac", If(NroTimbradofac, ""))
                cmd1.Parameters.AddWithValue("@p_ip", If(codigo_ip2, ""))
                cmd1.Parameters.AddWithValue("@p_nrotimbrado", If(nroTimbrado, ""))
                cmd1.Parameters.AddWithValue("@p_fechaentrega", " " & fechaEntrega)
                cmd1.Parameters.AddWithValue("@p_fechatermino", If(FechaTermino, ""))
                cmd1.Parameters.AddWithValue("@p_direccion", If(direccion, ""))
                cmd1.Parameters.AddWithValue("@p_serie", If(serie, ""))
                ' These go through ValorONulo so that the literal NULL markers set above reach the
                ' database as DBNull.
                cmd1.Parameters.AddWithValue("@p_ordentransfer", ValorONulo(codigo_ordentransfer))
                cmd1.Parameters.AddWithValue("@p_nrofactflete", ValorONulo(nroFactFlete))
                cmd1.Parameters.AddWithValue("@p_kms", ValorONulo(kmsRecorridos))
                cmd1.Parameters.AddWithValue("@p_precioflete", ValorONulo(precioFlete))
                cmd1.Parameters.AddWithValue("@p_ivaflete", ValorONulo(ivaFlete))
                cmd1.Parameters.AddWithValue("@p_iniciovalidez", ValorONulo(fechainicio_validez))

                ' The single result row carries CODIGO, the new remission code. IsDetalle records
                ' that the header exists, and it alone decides the commit further down. The reader
                ' is closed so that cmd1 can run the detail inserts on the same connection.
                dr = cmd1.ExecuteReader
                If dr.HasRows = True Then
                    dr.Read()
                    template = dr("CODIGO")
                    IsDetalle = True
                    dr.Close()

                End If

                ' Each row of detalles must supply CodProducto, CantidadEntregada,
                ' CantidadAEntregar, TotalEntrega, CantidadVentas and Sucursal. Only rows with a
                ' positive quantity to deliver are inserted.
                For i = 0 To detalles.Rows.Count - 1
                    cod_Producto = detalles.Rows(i).Item("CodProducto")
                    TotalEntregado = detalles.Rows(i).Item("CantidadEntregada")
                    EntregadoReal = detalles.Rows(i).Item("CantidadEntregada")
                    TotalEntregar = detalles.Rows(i).Item("CantidadAEntregar")
                    EntregarReal = detalles.Rows(i).Item("CantidadAEntregar")
                    NuevoPrecio = detalles.Rows(i).Item("TotalEntrega")
                    AExportar = detalles.Rows(i).Item("CantidadVentas")
                    capEstado = detalles.Rows(i).Item("Sucursal")
                    If EntregarReal > 0 Then
                        ' Dots are stripped as thousand separators and the comma becomes the
                        ' decimal point, so "1.234,50" becomes "1234.50".
                        EntregadoReal = EntregadoReal.Replace(".", "")
                        EntregadoReal = EntregadoReal.Replace(",", ".")
                        EntregarReal = EntregarReal.Replace(".", "")
                        EntregarReal = EntregarReal.Replace(",", ".")
                        sql = ""
                        sql = "INSERT INTO REMISIONDETALLE(CODREMISION,CODPRODUCTO,CANTIDAD,LINEANUMERO) " & vbCrLf & _
                              "VALUES (" & template & "," & detalles.Rows(i).Item("Codproducto") & ", @p_cantidad," & i & " + 1) " & vbCrLf
                        cmd1.CommandText = sql
                        ' cmd1 still holds the header's parameters or the previous line's
                        ' @p_cantidad. Clearing prevents duplicate parameter names on the reused
                        ' command.
                        cmd1.Parameters.Clear()
                        cmd1.Parameters.AddWithValue("@p_cantidad", EntregarReal)
                        cmd1.ExecuteNonQuery()
                    End If
                Next i
            Catch ex As Exception
                ' Returning here skips tr.Commit, so nothing from this call is committed.
                MsgBox(ex.ToString)
                ser.Cerrar(cnn)
                Return 0
            End Try
        End If

        If IsDetalle = False Then
            ser.Cerrar(cnn)
            Return 0
        Else
            ' template holds CODIGO as text and is converted to Long on return.
            tr.Commit()
            ser.Cerrar(cnn)
            Return template

        End If
    End Function
    ''' <summary>
    ''' Maps Nothing or the word NULL, in any letter case, to DBNull. Any other string, including an
    ''' empty one, is passed through unchanged.
    ''' </summary>
    Private Function ValorONulo(ByVal valor As String) As Object
        If valor Is Nothing OrElse String.Equals(valor, "NULL", StringComparison.OrdinalIgnoreCase) Then
            Return DBNull.Value
        End If
        Return valor
    End Function
    ''' <summary>
    ''' Lists codes of this company's remissions that are linked to a transfer, newest first, under
    ''' the alias CODVENTA. The codigo_comprobante condition sits inside an SQL comment, so it does
    ''' not filter. Unlike the other methods, this one does not create ser before using it, and
    ''' there is no Try, so errors reach the caller.
    ''' </summary>
    Public Function DsRecorrerCodigoTransf(ByVal codigo_empresa As Long, ByVal codigo_comprobante As Long) As DataSet
        'para recorrer los codigos de transferencia en el grid o en el text de codigo
        cnn = New SqlConnection
        cnn = ser.Abrir()
        da = New SqlDataAdapter
        sql = ""
        sql = "SELECT ISNULL(VE.CODREMISION,0) as CODVENTA FROM REMISION VE " & _
        "WHERE VE.CODEMPRESA = " & codigo_empresa & " AND VE.CODREMISION IS NOT NULL AND VE.CODTRANSFERENCIA IS NOT NULL ORDER BY VE.CODREMISION DESC /*and  VE.codcomprobante = " & codigo_comprobante & "  " & _
        "GROUP BY VE.CODVENTA*/"

        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)
        ser.Cerrar(cnn)
        Return ds
    End Function
End Class
