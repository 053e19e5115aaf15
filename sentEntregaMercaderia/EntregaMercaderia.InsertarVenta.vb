' Reads delivered quantities and branch stock for a sale, and records a new goods delivery as one
' REMISION header with REMISIONDETALLE lines. Every method reassigns the shared variables ser,
' cnn, cmd, dr and sql, so two calls must not run at the same time. Each method opens its own
' connection through BD.ABD. The read methods close that connection themselves, except
' Producto_Sucursal, which hands the closing to its reader. insertarventa runs all of its
' statements on one command inside one transaction and commits only after the header insert has
' returned its new code.
Imports BD.ABD
Imports Funcion.Funcion
Imports System.Math
Imports System.Data.SqlClient

Partial Public Class EntregaMercaderia


#Region "Metodos Numericos y Fechas"
    ''' <summary>
    ''' Sums VENTASENTREGA.CANTIDAD for one sale, product and company and returns it as text.
    ''' STR(...,15,2) right-aligns the sum in 15 characters with two decimals, so 3.5 comes back as
    ''' "3.50" with leading spaces. With no matching rows the sum is NULL and ISNULL yields "0". If
    ''' reading fails, the error is caught and the function falls through to return Nothing, so
    ''' callers must handle Nothing as well as numeric text.
    ''' </summary>
    Public Function Producto_TotalEnt(ByVal codigo_venta As Int64, ByVal codigo_de_producto As Int64, ByVal CodEmpresa As Int64) As String

        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = "SELECT ISNULL (STR (SUM (VD.CANTIDAD),15,2),0) AS ENTREGADATOTAL FROM VENTASENTREGA VD WHERE " & _
        "  VD.CODVENTA = " & codigo_venta & " AND VD.CODPRODUCTO = " & codigo_de_producto & "  " & _
        " AND  VD.CODEMPRESA = " & CodEmpresa & " "
        Try
            cmd = New System.Data.SqlClient.SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            Try
                dr.Read()
                Dim VALOR As String = dr.Item("ENTREGADATOTAL")
                Return VALOR

            Catch ex As Exception
            Finally
                ' The reader is closed before the connection because it still holds that
                ' connection.
                dr.Close()
                ser.Cerrar(cnn)

            End Try
        Catch
            ser.Cerrar(cnn)
        Finally

        End Try
    End Function
    ''' <summary>
    ''' Returns the same padded-text sum, taken from remission details instead of VENTASENTREGA.
    ''' TIPO 0 matches codigo_venta against REMISION.CODVENTA. Any other TIPO treats the same
    ''' argument as a REMISION.CODPRESUPUESTO. Unlike Producto_TotalEnt, errors are rethrown to the
    ''' caller.
    ''' </summary>
    Public Function Producto_TotalEnt2(ByVal codigo_venta As Int64, ByVal codigo_de_producto As Int64, ByVal CodEmpresa As Int64, ByVal TIPO As Int64) As String

        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        If TIPO = 0 Then
            sql = "SELECT ISNULL (STR (SUM (VD.CANTIDAD),15,2),0) AS ENTREGADATOTAL FROM REMISION RE " & vbCrLf & "INNER JOIN REMISIONDETALLE VD ON VD.CODREMISION=RE.CODREMISION" & vbCrLf & "WHERE RE.CODVENTA= " & codigo_venta & " AND VD.CODPRODUCTO= " & codigo_de_producto & " AND RE.CODEMPRESA = " & CodEmpresa & " "
        Else
            sql = "SELECT ISNULL (STR (SUM (VD.CANTIDAD),15,2),0) AS ENTREGADATOTAL FROM REMISION RE " & vbCrLf & "INNER JOIN REMISIONDETALLE VD ON VD.CODREMISION=RE.CODREMISION" & vbCrLf & "WHERE RE.CODPRESUPUESTO= " & codigo_venta & " AND  VD.CODPRODUCTO= " & codigo_de_producto & " AND RE.CODEMPRESA = " & CodEmpresa & " "
        End If

        Try
            cmd = New System.Data.SqlClient.SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader
            Try
                dr.Read()
                Dim VALOR As String = dr.Item("ENTREGADATOTAL")
                Return VALOR

            Catch ex As Exception
                Throw
            Finally
                dr.Close()

            End Try
        Catch
            Throw
        Finally
            ' This outer Finally closes the connection on every path, including the Return inside
            ' the inner Try.
            ser.Cerrar(cnn)
        End Try
    End Function
    'método que devuelve la cantidad del producto en la sucursal
    Public Function Producto_Sucursal(ByVal codigo_de_producto As String, ByVal codigo_sucursal As Int64) As SqlClient.SqlDataReader

        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""

        ' The join to SUCURSAL limits results to branches that exist. A product with no
        ' PRODUCTOSUCURSAL row at the branch gives no rows at all rather than a 0 row, so the
        ' caller must check the result of Read.
        sql = "SELECT ISNULL(PS.CANTIDAD,0) AS CANTIDAD FROM PRODUCTOSUCURSAL PS, SUCURSAL S WHERE PS.CODPRODUCTO = @codproducto AND PS.CODSUCURSAL = '" & codigo_sucursal & "' AND PS.CODSUCURSAL = S.CODSUCURSAL "

        Try

            cmd = New System.Data.SqlClient.SqlCommand(sql, cnn)
            ' A Nothing product code is sent as an empty string, which matches no product.
            cmd.Parameters.AddWithValue("@codproducto", If(codigo_de_producto, ""))
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' The reader is returned open and the connection is not closed here. The caller must
            ' close the reader, which also closes the connection.
            Return dr


        Catch
            ' No reader exists yet to close the connection, so it is closed here before the error
            ' is rethrown.
            ser.Cerrar(cnn)
            Throw
        Finally
        End Try

    End Function

#End Region

    ''' <summary>
    ''' Turns Nothing, or the marker "NULL" in any letter case, into DBNull.Value so the parameter
    ''' stores SQL NULL. Any other string, including an empty one, is passed through unchanged. For
    ''' example, "null" set for codigo_ordentransfer becomes DBNull.
    ''' </summary>
    Private Shared Function ValorONulo2(ByVal valor As String) As Object
        If valor Is Nothing OrElse String.Equals(valor, "NULL", StringComparison.OrdinalIgnoreCase) Then
            Return DBNull.Value
        End If
        Return valor
    End Function

    ''' <summary>
    ''' Creates one delivery and returns its new CODREMISION, or 0 when nothing was committed. When
    ''' NuevaEntrega is False, no statement runs and 0 is returned. The open transaction is then
    ''' dropped when the connection closes. Each row of detalles must hold numeric CodProducto,
    ''' CantidadEntregada, CantidadAEntregar, TotalEntrega, CantidadVentas and Sucursal cells.
    ''' </summary>
    Public Function insertarventa(ByVal codVenta As Int64, ByVal codEmpresa As Int64, ByVal codSucursal As Int64, ByVal CodComprobante As Integer, _
                                   ByVal codUsuario As Int64, ByVal codcliente As Int64, ByVal fechaEntrega As String, _
                                   ByVal detalles As DataTable, ByVal codigo_ip2 As String, ByVal NuevaEntrega As Boolean, ByVal NumeroRemision As String, _
                                    ByVal FechaTermino As String, ByVal codVehiculo As Int64, ByVal codChofer As Int64, ByVal direccion As String, _
                                    ByVal codcomprobante_remision As Int64, ByVal codigo_ordentransfer As String, _
                                    ByVal nroFactFlete As String, ByVal kmsRecorridos As String, _
                                    ByVal precioFlete As String, ByVal ivaFlete As String, ByVal numsucursalpertenece As String, ByVal NroTimbradofac As String, ByVal nroTimbrado As String, ByVal IpMaquina As String) As Int64

        Dim strCodigo As String
        Dim comando As New SqlClient.SqlCommand
        Dim trans As SqlTransaction
        Dim cant As Decimal
        Dim codtrans As Integer
        Dim canter As Decimal
        Dim cantentr As String
        Dim cantentrf As Decimal
        Dim cantenterror As Decimal

        Dim cantiter As String


        'obtengo solo la fecha del sistema.
        Dim Actualizastock As Boolean = False
        ser = New BD.ABD
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir


        'Iniciamos las transacciones en la base de datos.

        'Iniciamos las transacciones en la base de datos.
        trans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EntregaMercaderia")
        ' A command on a connection with a pending transaction must be given that transaction
        ' before it runs, or SqlClient throws.
        comando.Connection = cnn
        comando.Transaction = trans

        b = Format(Now, "dd/MM/yyyy")
        b = Date.Parse(Now, formato)
        ' strFecha, taken from b, is what @pFecGra later sends as the recording date.
        strFecha = b

        ' An empty or "0" freight value becomes the marker "NULL", which ValorONulo2 sends as
        ' DBNull. Other values swap a comma for a dot, so "1,5" kms becomes "1.5".
        If nroFactFlete = "" Or nroFactFlete = "0" Then
            ' Unlike the three amounts below, the invoice number keeps any commas.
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

        Dim i As Integer
        Dim codigoProducto As Int64
        Dim strcodVehiculo, strcodChofer, strnumerocomprobante As String


        ' With no voucher type, both dates become today's short date, and vehicle and driver
        ' become the literal text NULL spliced into the SQL. Otherwise the Int64 codes are turned
        ' into their digits, so 12 becomes "12".
        If CodComprobante = 0 Then
            fechaEntrega = Now.ToShortDateString
            FechaTermino = Now.ToShortDateString
            strnumerocomprobante = "NULL"
            strcodChofer = "NULL"
            strcodVehiculo = "NULL"
        Else
            strnumerocomprobante = NumeroRemision
            strcodChofer = codChofer
            strcodVehiculo = codVehiculo
        End If

        Dim strcodcomprobante_remision As String = CStr(codcomprobante_remision)
        ' A zero voucher code goes into the CODCOMPROBANTE column as SQL NULL.
        If codcomprobante_remision = 0 Then
            strcodcomprobante_remision = "NULL"
        End If
        If codigo_ordentransfer = "0" Then
            ' Only the exact text "0" becomes the marker, which ValorONulo2 later turns into
            ' DBNull. An empty transfer code is stored as an empty string.
            codigo_ordentransfer = "null"
        End If

        If NuevaEntrega Then
            sql = ""
            ' The batch takes max(CODREMISION)+1 as the new code. It takes DETPC.ULTIMO+1 as the
            ' order number, or 1 when this company, branch, IP and voucher type have no DETPC row.
            ' It then builds the remission number from the 3-character branch prefix, the
            ' 3-character stamp prefix and the order padded to 7 digits. For example, "001", "002"
            ' and order 45 give "0010020000045". If REMISION already has that number for the
            ' branch and stamp, the order is raised by 1 and the check repeats. The order is then
            ' read back from characters 7 to 13 (45 here) and stored in ULTIMO. When no DETPC row
            ' exists, that UPDATE changes nothing. The final SELECT returns CODIGO, NUMERO and
            ' NUMORDEN.
            sql = "declare @EXISTE numeric(18), " & vbCrLf _
                & "@CODREMISION numeric(9), @CONDICION integer, " & vbCrLf _
                & "@NUMEROCOMPROBANTE varchar(20), " & vbCrLf _
                & "@NUMEROCOMPROBANTE1 varchar(20), " & vbCrLf _
                & "@NUMORDEN numeric(18), " & vbCrLf _
                & "@NUMSUCURSAL char(3), " & vbCrLf _
                & "@NROTIMBRADO char(3), " & vbCrLf _
                & "@TIMBRADO char(20) " & vbCrLf _
                & "set @NUMSUCURSAL = @pNumSucursal" & vbCrLf _
                & "set @CODREMISION = (select isnull(max(CODREMISION),0)+1 from REMISION) " _
                & "set @CONDICION = 10 " & vbCrLf _
                & "set @NROTIMBRADO = @pNroTimbradoFac " & vbCrLf _
                & "set @NUMORDEN = (select isnull((select D.ULTIMO + 1 as ULTIMO from DETPC D " & vbCrLf _
                & "where D.CODEMPRESA = " & codEmpresa & " " & vbCrLf _
                & "and D.CODSUCURSAL = " & codSucursal & " " & vbCrLf _
                & "and D.IP = @pIp " & vbCrLf _
                & "and D.CODCOMPROBANTE = " & CodComprobante & "), 1)) " & vbCrLf _
                & "set @TIMBRADO = @pTimbrado " & vbCrLf _
                & "while @CONDICION = 10 " & vbCrLf _
                & "	begin" & vbCrLf _
                & "       set @NUMEROCOMPROBANTE1 = @NUMSUCURSAL + @NROTIMBRADO + replicate('0', 7 - len(@NUMORDEN)) + rtrim(@NUMORDEN) " & vbCrLf _
                & "		select @EXISTE= isnull(max(CODREMISION),0) from REMISION " & vbCrLf _
                & "       where NUMREMISION = @NUMEROCOMPROBANTE1  " & vbCrLf _
                & "       and CODSUCURSAL = " & codSucursal & " " & vbCrLf _
                & "       AND NROTIMBRADO= @TIMBRADO" & vbCrLf _
                & "		if @EXISTE = 0 " & vbCrLf _
                & "			begin" & vbCrLf _
                & "				set @NUMEROCOMPROBANTE = @NUMEROCOMPROBANTE1 " & vbCrLf _
                & "				set @CONDICION = 20 " & vbCrLf _
                & "			end" & vbCrLf _
                & "		else" & vbCrLf _
                & "			begin" & vbCrLf _
                & "				set @NUMORDEN = @NUMORDEN + 1 " & vbCrLf _
                & "			end" & vbCrLf _
                & "	end" & vbCrLf _
                & "set @NUMORDEN = cast((cast((substring( @NUMEROCOMPROBANTE, 7, 7)) as numeric)) as varchar)" & vbCrLf _
                & "insert into REMISION(CODREMISION, CODVENTA, " & vbCrLf _
                & "CODSUCURSAL, FECHAENTREGA, CODUSUARIO, CODEMPRESA, " & vbCrLf _
                & "FECGRA, NUMREMISION, FECHATERMINO, CODVEHICULO, " & vbCrLf _
                & "CODCHOFER, OBSERVACION, CODCOMPROBANTE, CODORDENTRANSFER, NROFACTFLETE, KMSRECORRIDOS, PRECIOFLETE, IVAFLETE,ESTADO,ACTUALIZASTOCK,NROTIMBRADO,CODCLIENTE) " & vbCrLf _
                & "values(@CODREMISION, " & codVenta & ", " & vbCrLf _
                & "" & codSucursal & ", @pFechaEntrega, " & codUsuario & ", " & codEmpresa & ", " & vbCrLf _
                & "@pFecGra, @NUMEROCOMPROBANTE, @pFechaTermino, " & strcodVehiculo & ", " & vbCrLf _
                & "" & strcodChofer & ", @pDireccion ," & strcodcomprobante_remision & ", @pOrdenTransfer,@pNroFactFlete, " & vbCrLf _
                & " @pKmsRecorridos, @pPrecioFlete ,@pIvaFlete,0,0, @pTimbrado, " & codcliente & ") " & vbCrLf _
                & " UPDATE DETPC SET ULTIMO =  @NUMORDEN " & vbCrLf _
                & " WHERE IP = @pIp AND CODEMPRESA = " & codEmpresa & " " & vbCrLf _
                & " AND CODSUCURSAL = " & codSucursal & " AND CODCOMPROBANTE = " & CodComprobante & " " & vbCrLf _
                & " select isnull(@CODREMISION, 0) as CODIGO, @NUMEROCOMPROBANTE as NUMERO,@NUMORDEN AS NUMORDEN" & vbCrLf
            Try
                comando.CommandText = sql
                ' The char(3) variables pad short values with spaces and cut long ones, so a
                ' prefix of "1" joins the number as "1" followed by two spaces.
                comando.Parameters.AddWithValue("@pNumSucursal", If(numsucursalpertenece, ""))
                comando.Parameters.AddWithValue("@pNroTimbradoFac", If(NroTimbradofac, ""))
                comando.Parameters.AddWithValue("@pIp", If(codigo_ip2, ""))
                comando.Parameters.AddWithValue("@pTimbrado", If(nroTimbrado, ""))
                comando.Parameters.AddWithValue("@pFechaEntrega", " " & fechaEntrega)
                comando.Parameters.AddWithValue("@pFecGra", strFecha & " ")
                comando.Parameters.AddWithValue("@pFechaTermino", If(FechaTermino, ""))
                comando.Parameters.AddWithValue("@pDireccion", If(direccion, ""))
                comando.Parameters.AddWithValue("@pOrdenTransfer", ValorONulo2(codigo_ordentransfer))
                comando.Parameters.AddWithValue("@pNroFactFlete", ValorONulo2(nroFactFlete))
                comando.Parameters.AddWithValue("@pKmsRecorridos", ValorONulo2(kmsRecorridos))
                comando.Parameters.AddWithValue("@pPrecioFlete", ValorONulo2(precioFlete))
                comando.Parameters.AddWithValue("@pIvaFlete", ValorONulo2(ivaFlete))
                dr = comando.ExecuteReader
                ' The closing SELECT of the batch is its only result set, so a row here means the
                ' header was inserted. Actualizastock then acts as the permission to commit.
                If dr.HasRows Then
                    dr.Read()
                    strCodigo = dr.Item("CODIGO")
                    Actualizastock = True
                    ' The reader must be closed before the same connection can run the detail
                    ' inserts below.
                    dr.Close()

                End If


                For i = 0 To detalles.Rows.Count - 1
                    ' Each conversion throws on a DBNull or non-numeric cell. That ends the whole
                    ' delivery in the Catch below, with 0 returned and nothing committed.
                    codigoProducto = CLng(detalles.Rows(i).Item("CodProducto"))
                    canter = CDec(detalles.Rows(i).Item("CantidadEntregada"))
                    cantentr = CStr(detalles.Rows(i).Item("CantidadEntregada"))
                    cantenterror = CDec(detalles.Rows(i).Item("CantidadAEntregar"))
                    cantiter = CStr(detalles.Rows(i).Item("CantidadAEntregar"))

                    cantentrf = CDec(detalles.Rows(i).Item("TotalEntrega"))
                    cant = CDec(detalles.Rows(i).Item("CantidadVentas"))
                    codtrans = CInt(detalles.Rows(i).Item("Sucursal"))
                    ' Rows with nothing to deliver, where the text of CantidadAEntregar compares
                    ' as 0 or less, are skipped. For the rows kept, dots are removed and the comma
                    ' becomes the decimal point, so "1.234,5" is sent as "1234.5".
                    If cantiter > 0 Then
                        cantentr = cantentr.Replace(".", "")
                        cantentr = cantentr.Replace(",", ".")
                        cantiter = cantiter.Replace(".", "")
                        cantiter = cantiter.Replace(",", ".")


                        ' inserta en REMISIONDETALLE los detalles de la venta

                        sql = ""
                        sql = "INSERT INTO REMISIONDETALLE(CODREMISION,CODPRODUCTO,CANTIDAD,LINEANUMERO) " & vbCrLf _
                        & "VALUES (@pCodRemision, @pCodProducto, @pCantidad, @pLineaNumero) " & vbCrLf

                        comando.CommandText = sql
                        ' The header parameters are still on the reused command and must be
                        ' cleared before each detail insert.
                        comando.Parameters.Clear()
                        comando.Parameters.AddWithValue("@pCodRemision", strCodigo)
                        comando.Parameters.AddWithValue("@pCodProducto", detalles.Rows(i).Item("Codproducto"))
                        comando.Parameters.AddWithValue("@pCantidad", cantiter)
                        comando.Parameters.AddWithValue("@pLineaNumero", i + 1)
                        comando.ExecuteNonQuery()

                    End If

                Next

            Catch ex As Exception
                ' The error is shown to the user, and the connection is closed without a commit.
                ' The header, the detail lines and the DETPC update are therefore all rolled back,
                ' and 0 is returned.
                MsgBox(ex.ToString)
                ser.Cerrar(cnn)
                Return 0
            End Try
        End If



        ' A commit happens only after a header was created. The returned value is the new
        ' CODREMISION read from the batch.
        If Not Actualizastock Then
            ser.Cerrar(cnn)
            Return 0

        Else
            trans.Commit()
            ser.Cerrar(cnn)
            Return CLng(strCodigo)
        End If

    End Function


End Class
