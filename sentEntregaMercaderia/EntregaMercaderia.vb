' Records the delivery of goods for a sale: insertar turns the quantity rows of a DataTable into
' VENTASENTREGA rows inside one transaction and returns the delivery code. Freight and remission
' inputs are first normalized to a "NULL" sentinel, which ValorONulo later turns into DBNull. A
' single T-SQL batch is then built while looping over the rows. The first qualifying row writes
' the batch header, which picks a free remission number from the DETPC counter and advances it,
' and later rows append inserts that reuse that number. ValorDetPc reads other DETPC values on the
' same connection and transaction, and the batch runs once after the loop.
Imports BD.ABD
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports Funcion.Funcion
Imports Funcion.Cadenas
Imports SentDetallePc
Imports SentAuditoria
Imports System.Globalization

Partial Public Class EntregaMercaderia

    Dim sql, sql1, sql2 As String
    Dim cmd As SqlCommand
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    Dim ser As BD.ABD = New BD.ABD
    Private cnn, sqlc As SqlClient.SqlConnection

    Dim max As Funcion.Funcion = New Funcion.Funcion()
    Dim sentFuncion As Funcion.Funcion = New Funcion.Funcion()
    Dim sentFuncion2 As Funcion.Cadenas = New Funcion.Cadenas()
    Dim sentdetpc As SentDetallePc.DetPc = New SentDetallePc.DetPc()
    Dim codA As Long
    Dim costo_promedio As Decimal

    Dim ds As DataSet
    Dim myTrans As SqlTransaction
    Dim strFecha As String
    ''' <summary>
    ''' Paraguayan Spanish culture, used only when insertar parses the current date.
    ''' </summary>
    Dim formato As CultureInfo = New CultureInfo("es-PY", True)
    Dim fecha, b As Date
    Dim dtCodigo As New DataTable
    Dim auditoria As Auditoria = New Auditoria()

    ''' <summary>
    ''' Prepares empty working objects; insertar creates its own database helper and connection on
    ''' every call, so these instances are only defaults.
    ''' </summary>
    Public Sub New()

        ser = New BD.ABD
        ' The table is named "CODIGO", matching the column alias that the insert batches select.
        dtCodigo = New DataTable("CODIGO") 'se crea la tabla dtCodigo
        cmd = New SqlCommand
        cnn = New SqlConnection

    End Sub

#Region "Insertar"
    ''' <summary>
    ''' Returns the CODENTREGA value selected by the batch, or the Maximo-based guess when no batch
    ''' runs. Quantities in the detalles rows are strings in es-PY format ("." for thousands, ","
    ''' for decimals). The four optional codes are written into the SQL as literal numbers.
    ''' </summary>
    Public Function insertar(ByVal codVenta As Long, ByVal codEmpresa As Long, ByVal codSucursal As Long, ByVal CodComprobante As Integer, _
                         ByVal codUsuario As Long, ByVal fechaEntrega As String, ByVal detalles As DataTable, ByVal codigo_ip As String, ByVal NuevaEntrega As Boolean, _
                         ByVal NumeroRemision As String, ByVal FechaTermino As String, ByVal codVehiculo As Long, ByVal codChofer As Long, _
                         ByVal direccion As String, ByVal codcomprobante_remision As Long, ByVal codigo_ordentransfer As String, ByVal nroFactFlete As String, _
                         ByVal kmsRecorridos As String, ByVal precioFlete As String, ByVal ivaFlete As String, ByVal NroTimbrado As String, ByVal nrotimb As String, ByVal nroOrden As String, ByVal UL_VERSION As String, _
                         ByVal NroSerie As String, ByVal Iniciovalideztimbrado As String, ByVal numSucursal As String, ByVal NroTimbradofac As String, _
                         Optional ByVal responsableremision As Long = 1, Optional ByVal responsablecosto As Long = 1, Optional ByVal condNegociacion As Long = 1, Optional ByVal motivoemision As Long = 1) As Long

        Dim cod1 As String
        Dim cmds As New SqlCommand
        Dim myTrans As SqlTransaction
        Dim codigoSuc As Integer
        Dim cantidadPreEntrega As String
        Dim cantEntregaVenta, cantidadVenta, cantidadPreparada, cantidadPreEntregada, cantidadPreAEntregar As Decimal
        Dim cantidadPreAEntrega As String

        Dim exis As Boolean = False
        Dim nroItem As Long = 0
        ser = New BD.ABD

        cnn = New SqlClient.SqlConnection
        ' All commands below must use this connection together with myTrans, because a SqlCommand
        ' on a connection with a pending transaction fails unless its Transaction is set.
        cnn = ser.Abrir()

        ' Read-committed transaction that wraps the batch and the DETPC lookups, so the counter
        ' update and the inserts commit or roll back together.
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EntregaMercaderia")
        Try
        cmds.Connection = cnn
        cmds.Transaction = myTrans

        b = Format(Now, "dd/MM/yyyy")
        ' Overwrites the previous line's value; Now is turned into text and parsed with es-PY, and
        ' the result becomes strFecha, which is later sent as @pFecGra.
        b = Date.Parse(Now, formato)
        strFecha = b

        ' Empty or "0" freight values become the "NULL" sentinel, which ValorONulo sends as
        ' DBNull. Other values get a dot decimal separator, e.g. "12,5" becomes "12.5".
        If (nroFactFlete = "" Or nroFactFlete = "0") Then nroFactFlete = "NULL"
        If (kmsRecorridos = "" Or kmsRecorridos = "0") Then
            kmsRecorridos = "NULL"

        Else

            kmsRecorridos = kmsRecorridos.Replace(",", ".")

        End If
        If (precioFlete = "" Or precioFlete = "0") Then
            precioFlete = "NULL"

        Else


            precioFlete = precioFlete.Replace(",", ".")

        End If
        If (ivaFlete = "" Or ivaFlete = "0") Then
            ivaFlete = "NULL"
        Else

            ivaFlete = ivaFlete.Replace(",", ".")

        End If
        Dim item, itemprod As Integer
        Dim codProducto As Long
        Dim numRemision, codSerie, codCodVehículo As String
        ' A zero comprobante sets both dates to today's short date and sends vehicle, driver and
        ' remission number as NULL. Otherwise the driver and vehicle codes are sent as text.
        If CodComprobante = 0 Then
            fechaEntrega = Now.ToShortDateString()
            FechaTermino = Now.ToShortDateString()
            numRemision = "NULL"
            codSerie = "NULL"
            codCodVehículo = "NULL"
        Else
            numRemision = (NumeroRemision)
            codSerie = (codChofer)
            codCodVehículo = (codVehiculo)
        End If



        ' Unlike the other sentinels, this value is pasted directly into the SQL text, so "NULL"
        ' becomes the SQL keyword and a nonzero code becomes a number literal.
        Dim comprobanteRemision As String = CStr(codcomprobante_remision)
        If (codcomprobante_remision = 0) Then
            comprobanteRemision = "NULL"
        End If

        If (codigo_ordentransfer = "0") Then
            codigo_ordentransfer = "NULL"
        End If

        ' A "0" timbrado becomes the text "NULL"; @pTimbrado is added with If rather than
        ' ValorONulo, so the text itself is what gets sent.
        If (nrotimb = "0") Then
            nrotimb = "NULL"
        End If


        dr = Nothing
        ' When NuevaEntrega is False, no SQL runs and cod1 is never assigned before the commit and
        ' return.
        If NuevaEntrega = True Then


            ' Fallback code returned when no row qualifies or the batch yields no rows; it comes
            ' from sentFuncion.Maximo on CODENTREGA of VENTASENTREGA, plus one.
            cod1 = sentFuncion.Maximo("CODENTREGA", "VENTASENTREGA") + 1
            ' sql2 is a field, so it is cleared here so that a previous call's batch is never
            ' executed again.
            sql2 = ""
            ' Each qualifying row adds its own @pCantidadN parameter and SQL text. Nothing runs
            ' until every row has been seen.
            For item = 0 To detalles.Rows.Count() - 1

                itemprod = sentFuncion.Maximo("CODENTREGA", "VENTASENTREGA") + 1
                cantidadPreparada = CDec(detalles.Rows(item)("CantidadPreparada"))
                codProducto = CLng(detalles.Rows(item)("CodProducto"))
                cantidadPreEntregada = CDec(detalles.Rows(item)("CantidadEntregada"))
                cantidadPreEntrega = CStr(detalles.Rows(item)("CantidadEntregada"))

                cantidadPreAEntregar = CDec(detalles.Rows(item)("CantidadAEntregar"))
                cantidadPreAEntrega = CStr(detalles.Rows(item)("CantidadAEntregar"))

                cantEntregaVenta = CDec(detalles.Rows(item)("TotalEntrega"))
                cantidadVenta = CDec(detalles.Rows(item)("CantidadVentas"))
                codigoSuc = CInt(detalles.Rows(item)("Sucursal"))

                ' A row qualifies only if it delivers something and does not exceed the sold
                ' quantity. Example: CantidadVentas 10, TotalEntrega 6, CantidadEntregada 4 gives
                ' 10 >= 10, so the row is taken; CantidadEntregada 5 gives 11 and the row is
                ' skipped.
                If cantidadVenta >= (cantidadPreEntregada + cantEntregaVenta) And cantidadPreEntregada > 0 Then
                    ' nroItem counts only qualifying rows. This keeps the parameter names
                    ' @pCantidad1, @pCantidad2… contiguous and tells which row is first.
                    nroItem += 1

                    ' Converts es-PY text to an invariant decimal: "1.234,5" loses its thousands
                    ' dot and becomes "1234.5". The value sent is CantidadAEntregar; the
                    ' CantidadEntregada text is converted the same way but not sent.
                    cantidadPreEntrega = cantidadPreEntrega.Replace(".", "")
                    cantidadPreEntrega = cantidadPreEntrega.Replace(",", ".")
                    cantidadPreAEntrega = cantidadPreAEntrega.Replace(".", "")
                    cantidadPreAEntrega = cantidadPreAEntrega.Replace(",", ".")
                    cmds.Parameters.AddWithValue("@pCantidad" & nroItem, cantidadPreAEntrega)

                    ' Replaces the caller's serie with the DETPC value read inside the
                    ' transaction; it becomes "" when DETPC has no matching row.
                    NroSerie = ValorDetPc(cnn, myTrans, "ISNULL(serie,'')", codEmpresa, codSucursal, codigo_ip, CodComprobante)

                    ' When desdevalidez is null, the SQL expression yields the text 'NULL', which
                    ' ValorONulo later sends as DBNull. Otherwise the date comes back in
                    ' dd/mm/yyyy form (style 103).
                    Iniciovalideztimbrado = ValorDetPc(cnn, myTrans, "ISNULL(convert(varchar(10),desdevalidez,103),'NULL')", codEmpresa, codSucursal, codigo_ip, CodComprobante)

                    ' Only the first qualifying row starts the batch with declarations. Later rows
                    ' reuse @NUMEROCOMPROBANTE and @CODENTREGA from that header.
                    If item = 0 Or nroItem = 1 Then
                        ' A row whose prepared quantity has been fully delivered also marks its
                        ' ORDENPREPARACION line with the remission order number; otherwise that
                        ' line is left unlinked.
                        If cantidadPreparada = cantidadPreEntregada Then
                            sql = ""
                            ' Header batch. It computes the next CODENTREGA and starts from
                            ' DETPC.ULTIMO+1, or 1 if there is no counter. It then loops until the
                            ' built remission number is unused for this sucursal and timbrado.
                            ' Example: sucursal "001", timbrado "002", ULTIMO 41 gives "001002"
                            ' plus "0000042"; if that number exists, 43 is tried.
                            sql = "declare  @EXISTE numeric(18),@NUMORDEN numeric(18), @CODENTREGA numeric(9)," & _
                                  "@CONDICION integer,@NUMEROCOMPROBANTE varchar(20), @NUMEROCOMPROBANTE1 varchar(20), @TIMBRADO char(10), " & vbCrLf & _
                                  "@NUMSUCURSAL char(3), " & vbCrLf & _
                                  "@NROTIMBRADO char(3)" & vbCrLf & _
                                  "set @CODENTREGA = (select isnull(max(codEntrega), 0) +1 from VENTASENTREGA) " & vbCrLf & _
                                  "set @CONDICION = 10 " & vbCrLf & _
                                  "set @NUMSUCURSAL = @pNumSucursal" & vbCrLf & _
                                  "set @NROTIMBRADO = @pNroTimbradoFac " & vbCrLf & _
                                  "set @TIMBRADO = @pTimbrado " & vbCrLf & _
                                  "set @NUMORDEN = (select isnull(D.ULTIMO + 1, 1) as ULTIMO " & vbCrLf & _
                                                    "from DETPC D where D.CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
                                                    "and D.CODSUCURSAL = " & codSucursal & " " & vbCrLf & _
                                                    "and D.IP = @pIp and D.CODCOMPROBANTE = " & CodComprobante & " ) " & vbCrLf & _
                                  "while @CONDICION = 10   " & vbCrLf & _
                                  "	begin " & vbCrLf & _
                                  "      set @NUMEROCOMPROBANTE1 = @NUMSUCURSAL + @NROTIMBRADO + replicate('0', 7 - len(@NUMORDEN)) + rtrim(@NUMORDEN)  " & vbCrLf & _
                                  "		select @EXISTE= isnull(max(CODENTREGA),0) from VENTASENTREGA  " & vbCrLf & _
                                  "       where NUMREMISION = @NUMEROCOMPROBANTE1 " & vbCrLf & _
                                  "       and CODSUCURSAL = " & codigoSuc & " " & vbCrLf & _
                                  "       AND NROTIMBRADO= @TIMBRADO " & vbCrLf & _
                                  "		if @EXISTE = 0  " & vbCrLf & _
                                  "			begin " & vbCrLf & _
                                  "				set @NUMEROCOMPROBANTE = @NUMEROCOMPROBANTE1  " & vbCrLf & _
                                  "				set @CONDICION = 20  " & vbCrLf & _
                                  "			end " & vbCrLf & _
                                  "		else " & vbCrLf & _
                                  "			begin " & vbCrLf & _
                                  "				set @NUMORDEN = @NUMORDEN + 1  " & vbCrLf & _
                                  "			end " & vbCrLf & _
                                  "	end "

                            ' Inserts the first row with server time as FECGRA, then stores the
                            ' chosen order number back in DETPC.ULTIMO so the next delivery starts
                            ' after it. The final select returns @CODENTREGA, which insertar reads
                            ' as its result.
                            sql2 = sql & "insert into VENTASENTREGA(CODENTREGA, CODVENTA, CODPRODUCTO, CANTIDAD, " & vbCrLf &
                                   "CODSUCURSAL, FECHAENTREGA, CODUSUARIO, CODEMPRESA, " & vbCrLf &
                                   "FECGRA, NUMREMISION, FECHATERMINO, CODVEHICULO, " & vbCrLf &
                                   "CODCHOFER, OBSERVACION, CODCOMPROBANTE, CODORDENTRANSFER, NROFACTFLETE, KMSRECORRIDOS, PRECIOFLETE, IVAFLETE, NROTIMBRADO,NUMORPREPARACION, VERSION," & vbCrLf &
                                   "CODRESPONSABLEREMISION,CODRESPONSABLECOSTO,CODCONDICIONNEGOCIACION,CODMOTIVOEMISION, SERIE, INICIOVALIDEZTIMBRADO) " & vbCrLf &
                                   "values((Select isnull(max(codEntrega), 0) +1 from VENTASENTREGA), " & codVenta & "," & codProducto & ", @pCantidad" & nroItem & ", " & vbCrLf &
                                   codigoSuc & ", @pFechaEntrega, " & (codUsuario) & ", " & (codEmpresa) & ", " & vbCrLf &
                                   "GETDATE(), /*@NUMORDEN*/@NUMEROCOMPROBANTE , @pFechaTermino, @pCodVehiculo, " & vbCrLf &
                                   "@pCodChofer, @pDireccion ," & comprobanteRemision & ", @pCodOrdenTransfer, @pNroFactFlete, " & vbCrLf &
                                   " @pKmsRecorridos, @pPrecioFlete, @pIvaFlete, @pTimbrado, @pNroOrden, @pVersion," & vbCrLf &
                                   " " & responsableremision & "," & responsablecosto & "," & condNegociacion & "," & motivoemision & ", @pSerie, @pInicioValidez) " & vbCrLf &
                                    "update DETPC set ULTIMO = @NUMORDEN " & vbCrLf &
                                    "where IP = @pIp and CODEMPRESA = " & codEmpresa & " " & vbCrLf &
                                    "and CODSUCURSAL = " & codSucursal & " and CODCOMPROBANTE = " & CodComprobante & "" & vbCrLf &
                                   "UPDATE ORDENPREPARACION SET CODENTREGA = @NUMORDEN " & vbCrLf &
                                   "WHERE CODVENTA = " & codVenta & " AND NUMORPREPARACION = @pNroOrden AND CODPRODUCTO = " & codProducto & vbCrLf &
                                   "select @CODENTREGA as CODIGO "

                        Else

                            ' Same numbering header as the fully prepared case; the only
                            ' difference follows in sql2, which omits the ORDENPREPARACION update.
                            sql = ""
                            sql = "declare  @EXISTE numeric(18),@NUMORDEN numeric(18), @CODENTREGA numeric(9)," & _
                                  "@CONDICION integer,@NUMEROCOMPROBANTE varchar(20), @NUMEROCOMPROBANTE1 varchar(20), @TIMBRADO char(10), " & vbCrLf & _
                                  "@NUMSUCURSAL char(3), " & vbCrLf & _
                                  "@NROTIMBRADO char(3)" & vbCrLf & _
                                  "set @NUMSUCURSAL = @pNumSucursal" & vbCrLf & _
                                  "set @NROTIMBRADO = @pNroTimbradoFac " & vbCrLf & _
                                  "set @CODENTREGA = (select isnull(max(codEntrega), 0) +1 from VENTASENTREGA) " & vbCrLf & _
                                  "set @CONDICION = 10 " & vbCrLf & _
                                  "set @TIMBRADO = @pTimbrado " & vbCrLf & _
                                  "set @NUMORDEN = (select isnull(D.ULTIMO + 1, 1) as ULTIMO " & vbCrLf & _
                                                    "from DETPC D where D.CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
                                                    "and D.CODSUCURSAL = " & codSucursal & " " & vbCrLf & _
                                                    "and D.IP = @pIp and D.CODCOMPROBANTE = " & CodComprobante & " ) " & vbCrLf & _
                                  "while @CONDICION = 10   " & vbCrLf & _
                                  "	begin " & vbCrLf & _
                                  "      set @NUMEROCOMPROBANTE1 = @NUMSUCURSAL + @NROTIMBRADO + replicate('0', 7 - len(@NUMORDEN)) + rtrim(@NUMORDEN) " & vbCrLf & _
                                  "		select @EXISTE= isnull(max(CODENTREGA),0) from VENTASENTREGA  " & vbCrLf & _
                                  "       where NUMREMISION = @NUMEROCOMPROBANTE1 " & vbCrLf & _
                                  "       and CODSUCURSAL = " & codigoSuc & " " & vbCrLf & _
                                  "       AND NROTIMBRADO= @TIMBRADO " & vbCrLf & _
                                  "		if @EXISTE = 0  " & vbCrLf & _
                                  "			begin " & vbCrLf & _
                                  "				set @NUMEROCOMPROBANTE = @NUMEROCOMPROBANTE1  " & vbCrLf & _
                                  "				set @CONDICION = 20  " & vbCrLf & _
                                  "			end " & vbCrLf & _
                                  "		else " & vbCrLf & _
                                  "			begin " & vbCrLf & _
                                  "				set @NUMORDEN = @NUMORDEN + 1  " & vbCrLf & _
                                  "			end " & vbCrLf & _
                                  "	end "

                            ' First-row insert and DETPC counter update without touching
                            ' ORDENPREPARACION, because this row's prepared quantity is not yet
                            ' fully delivered.
                            sql2 = sql & "insert into VENTASENTREGA(CODENTREGA, CODVENTA, CODPRODUCTO, CANTIDAD, " & vbCrLf &
                                       "CODSUCURSAL, FECHAENTREGA, CODUSUARIO, CODEMPRESA, " & vbCrLf &
                                       "FECGRA, NUMREMISION, FECHATERMINO, CODVEHICULO, " & vbCrLf &
                                       "CODCHOFER, OBSERVACION, CODCOMPROBANTE, CODORDENTRANSFER, NROFACTFLETE, KMSRECORRIDOS, PRECIOFLETE, IVAFLETE, NROTIMBRADO,NUMORPREPARACION, VERSION, " & vbCrLf &
                                       "CODRESPONSABLEREMISION,CODRESPONSABLECOSTO,CODCONDICIONNEGOCIACION,CODMOTIVOEMISION, SERIE, INICIOVALIDEZTIMBRADO) " & vbCrLf &
                                       "values((select isnull(max(codEntrega), 0) +1 from VENTASENTREGA), " & codVenta & "," & codProducto & ", @pCantidad" & nroItem & ", " & vbCrLf &
                                       codigoSuc & ", @pFechaEntrega, " & (codUsuario) & ", " & (codEmpresa) & ", " & vbCrLf &
                                       "GETDATE(), /*@NUMORDEN*/@NUMEROCOMPROBANTE , @pFechaTermino, @pCodVehiculo, " & vbCrLf &
                                       "@pCodChofer, @pDireccion ," & comprobanteRemision & ", @pCodOrdenTransfer, @pNroFactFlete, " & vbCrLf &
                                       " @pKmsRecorridos, @pPrecioFlete, @pIvaFlete, @pTimbrado, @pNroOrden, @pVersion, " & vbCrLf &
                                       " " & responsableremision & "," & responsablecosto & "," & condNegociacion & "," & motivoemision & ", @pSerie, @pInicioValidez) " & vbCrLf &
                                        "update DETPC set ULTIMO = @NUMORDEN " & vbCrLf &
                                        "where IP = @pIp and CODEMPRESA = " & codEmpresa & " " & vbCrLf &
                                        "and CODSUCURSAL = " & codSucursal & " and CODCOMPROBANTE = " & CodComprobante & "" & vbCrLf &
                                        "select @CODENTREGA as CODIGO "

                        End If

                    Else

                        ' Later rows reuse @NUMORDEN from the header, so every fully delivered
                        ' product in this batch points to the same remission order.
                        If cantidadPreparada = cantidadPreEntregada Then

                            sql2 = sql2 & "UPDATE ORDENPREPARACION SET CODENTREGA = @NUMORDEN " & vbCrLf &
                                   "WHERE CODVENTA = " & codVenta & " AND NUMORPREPARACION = @pNroOrden AND CODPRODUCTO = " & codProducto & ""

                        End If


                        ' Each later insert computes its own CODENTREGA as max+1 at execution time
                        ' but shares the header's remission number. FECGRA comes from @pFecGra,
                        ' not GETDATE(). Its select adds another result set, but only the first
                        ' one is read.
                        sql2 = sql2 & "insert into VENTASENTREGA(CODENTREGA, CODVENTA, CODPRODUCTO, CANTIDAD, " & vbCrLf &
                                       "CODSUCURSAL, FECHAENTREGA, CODUSUARIO, CODEMPRESA, " & vbCrLf &
                                       "FECGRA, NUMREMISION, FECHATERMINO, CODVEHICULO, " & vbCrLf &
                                       "CODCHOFER, OBSERVACION, CODCOMPROBANTE, CODORDENTRANSFER, NROFACTFLETE, KMSRECORRIDOS, PRECIOFLETE, IVAFLETE, NROTIMBRADO,NUMORPREPARACION, VERSION, " & vbCrLf &
                                       "CODRESPONSABLEREMISION,CODRESPONSABLECOSTO,CODCONDICIONNEGOCIACION,CODMOTIVOEMISION, SERIE, INICIOVALIDEZTIMBRADO) " & vbCrLf &
                                       "values((select isnull(max(codEntrega), 0) +1 from VENTASENTREGA), " & codVenta & "," & codProducto & ", @pCantidad" & nroItem & ", " & vbCrLf &
                                       codigoSuc & ", @pFechaEntrega, " & (codUsuario) & ", " & (codEmpresa) & ", " & vbCrLf &
                                       "@pFecGra, /*@NUMORDEN*/@NUMEROCOMPROBANTE , @pFechaTermino, @pCodVehiculo, " & vbCrLf &
                                       "@pCodChofer, @pDireccion ," & comprobanteRemision & ", @pCodOrdenTransfer, @pNroFactFlete, " & vbCrLf &
                                       " @pKmsRecorridos, @pPrecioFlete, @pIvaFlete, @pTimbrado, @pNroOrden, @pVersion, " & vbCrLf &
                                       " " & responsableremision & "," & responsablecosto & "," & condNegociacion & "," & motivoemision & ", @pSerie, @pInicioValidez) " & vbCrLf &
                                       "select @CODENTREGA as CODIGO "



                    End If

                End If


            Next
            ' Parameters shared by every statement are added once, after the loop; any that a
            ' given batch does not use are simply ignored by the server.
            cmds.Parameters.AddWithValue("@pNumSucursal", If(numSucursal, String.Empty))
            cmds.Parameters.AddWithValue("@pNroTimbradoFac", If(NroTimbradofac, String.Empty))
            cmds.Parameters.AddWithValue("@pTimbrado", If(nrotimb, String.Empty))
            cmds.Parameters.AddWithValue("@pIp", If(codigo_ip, String.Empty))
            ' The delivery date is sent as text with a leading space and left for the server to
            ' convert.
            cmds.Parameters.AddWithValue("@pFechaEntrega", " " & fechaEntrega)
            cmds.Parameters.AddWithValue("@pFechaTermino", If(FechaTermino, String.Empty))
            ' Always added even when only one row qualifies, since only the inserts for later rows
            ' refer to @pFecGra.
            cmds.Parameters.AddWithValue("@pFecGra", strFecha & " ")
            cmds.Parameters.AddWithValue("@pCodVehiculo", ValorONulo(codCodVehículo))
            cmds.Parameters.AddWithValue("@pCodChofer", ValorONulo(codSerie))
            cmds.Parameters.AddWithValue("@pDireccion", If(direccion, String.Empty))
            cmds.Parameters.AddWithValue("@pCodOrdenTransfer", ValorONulo(codigo_ordentransfer))
            cmds.Parameters.AddWithValue("@pNroFactFlete", ValorONulo(nroFactFlete))
            cmds.Parameters.AddWithValue("@pKmsRecorridos", ValorONulo(kmsRecorridos))
            cmds.Parameters.AddWithValue("@pPrecioFlete", ValorONulo(precioFlete))
            cmds.Parameters.AddWithValue("@pIvaFlete", ValorONulo(ivaFlete))
            cmds.Parameters.AddWithValue("@pNroOrden", If(nroOrden, String.Empty))
            cmds.Parameters.AddWithValue("@pVersion", If(UL_VERSION, String.Empty))
            cmds.Parameters.AddWithValue("@pSerie", If(NroSerie, String.Empty))
            cmds.Parameters.AddWithValue("@pInicioValidez", ValorONulo(Iniciovalideztimbrado))
            ' When no row qualifies, sql2 stays empty, no command runs, and the reader stays
            ' Nothing.
            If sql2 <> "" Then
                cmds.CommandText = sql2
                dr = cmds.ExecuteReader
            End If

        End If

        ' Only the first result set, from the header's select, is read; its CODIGO replaces the
        ' fallback in cod1.
        If (dr IsNot Nothing AndAlso dr.HasRows) Then
            Dim atras As Boolean
            dr.Read()
            cod1 = dr("CODIGO")
            exis = True
            dr.Close()
        End If
        ' Commits the counter update and all inserts together; cod1 is converted to the Long
        ' return type.
        myTrans.Commit()
        Return cod1
        Catch
            ' After a commit or rollback the transaction no longer has a connection, so this check
            ' avoids a second rollback. Throw then rethrows the original exception unchanged.
            If myTrans.Connection IsNot Nothing Then myTrans.Rollback()
            Throw
        Finally
            ' Runs on success and on failure, so the connection opened for this call is always
            ' closed.
            cnn.Close()
        End Try

        Dim Ex As SqlException
    End Function

    ''' <summary>
    ''' Maps the "NULL" sentinel and Nothing to DBNull so the column gets a real SQL NULL; any other
    ''' text, including "", is sent as it is.
    ''' </summary>
    Private Shared Function ValorONulo(ByVal valor As String) As Object
        If valor Is Nothing OrElse valor = "NULL" Then Return DBNull.Value
        Return valor
    End Function

    ''' <summary>
    ''' Returns the first column of the DETPC row for the given company, branch, IP and comprobante;
    ''' a missing row or a DB null gives "".
    ''' </summary>
    Private Shared Function ValorDetPc(ByVal conexion As SqlConnection, ByVal transaccion As SqlTransaction, ByVal expresion As String, _
                                       ByVal codEmpresa As Long, ByVal codSucursal As Long, ByVal codigo_ip As String, ByVal CodComprobante As Integer) As String
        ' The expression is placed directly into the select list, while the filters are
        ' parameters. Passing the caller's connection and transaction lets the query run inside
        ' the open transaction and see its uncommitted changes.
        Using consulta As New SqlCommand("select " & expresion & " from DETPC D " & vbCrLf &
                                         "where D.CODEMPRESA = @pCodEmpresa " & vbCrLf &
                                         "and D.CODSUCURSAL = @pCodSucursal " & vbCrLf &
                                         "and D.IP = @pIp " & vbCrLf &
                                         "and D.CODCOMPROBANTE = @pCodComprobante ", conexion, transaccion)
            consulta.Parameters.AddWithValue("@pCodEmpresa", codEmpresa)
            consulta.Parameters.AddWithValue("@pCodSucursal", codSucursal)
            consulta.Parameters.AddWithValue("@pIp", If(codigo_ip, String.Empty))
            consulta.Parameters.AddWithValue("@pCodComprobante", CodComprobante)
            ' Convert.ToString turns both Nothing (no row) and DBNull into "", so callers never
            ' receive Nothing.
            Return Convert.ToString(consulta.ExecuteScalar())
        End Using
    End Function


#End Region


End Class
