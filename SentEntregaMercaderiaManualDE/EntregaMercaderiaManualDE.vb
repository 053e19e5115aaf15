' Records goods-delivery remission notes in SQL Server, one transaction per call. Both public
' functions open a connection through ABD and turn optional freight and reference inputs into SQL
' NULL. They then run one batch that picks the next header code and an unused document number,
' inserts the REMISION header, advances the DETPC counter and returns the new code. Each detail
' row with a positive quantity to deliver becomes a REMISIONDETALLE line, and insertarpresu also
' subtracts those quantities from PRODUCTOSUCURSAL stock. The transaction is committed only when
' the batch returned a header row; otherwise 0 is returned.
Imports BD
Imports Funcion
Imports System.Data.SqlClient
Imports System.Globalization

Partial Public Class EntregaMercaderiaManualDE
    ''' <summary>
    ''' Holds the text of the statement being built; each function reuses it for the header batch
    ''' and then for every detail statement.
    ''' </summary>
    Private sql As String
    Private cmd As SqlCommand
    Dim dr As SqlDataReader
    Dim da As SqlDataAdapter
    Private cnn As SqlConnection
    ''' <summary>
    ''' Database helper whose Abrir and Cerrar calls open and close the connection; both functions
    ''' replace it with a new instance before using it.
    ''' </summary>
    Dim ser As New ABD
    Dim max As New Funcion.Funcion
    Dim sentFuncion As New Funcion.Funcion
    Private sentFuncion2 As New Cadenas
    Dim codA As Long
    Private costo_promedio As Decimal
    Dim ds As DataSet
    Dim myTrans As SqlTransaction
    Private strFecha As String
    ''' <summary>
    ''' Spanish (Paraguay) culture, used only to parse the current date and time into b.
    ''' </summary>
    Private formato As New CultureInfo("es-PY", True)
    Private fecha As Date
    Private b As Date
    Public dtCodigo As DataTable 'AGREGADO EL 28-02-2019 EN FECHA 11-03-2019
    Private dtTimbradoElectronico As DataTable 'Agregado el 09-10-2020
    Private dt As DataTable 'Agregado el 09-10-2020
    Private sqlc As SqlConnection   'AGREGADO EL 09-10-2020
    Dim dtDetalle As New DataTable

    ''' <summary>
    ''' Creates the helper, a timbrado table, a scratch table, a command and an unopened connection.
    ''' The insert functions declare their own local command and transaction instead of using these
    ''' fields.
    ''' </summary>
    Public Sub New()
        ser = New ABD
        dtTimbradoElectronico = New DataTable("TIMBRADOELECTRONICO")    'AGREGADO EL 09-10-2020
        dt = New DataTable  'AGREGADO EL 09-10-2020
        cmd = New SqlCommand    'AGREGADO EL 09-10-2020
        sqlc = New SqlConnection()  'AGREGADO EL 09-10-2020
    End Sub

    ''' <summary>
    ''' Creates a remission linked to sale codVenta (stored as CODPRESUPUESTO) with ACTUALIZASTOCK
    ''' 1, writes its detail lines and deducts stock, all in one transaction. Returns the new
    ''' CODREMISION, or 0 when NuevaEntrega is False, when the batch returned no row, or when any
    ''' statement failed.
    ''' </summary>
    Public Function insertarpresu(ByVal codVenta As Long, ByVal codEmpresa As Long, ByVal codSucursal As Long, ByVal CodComprobante As Integer,
                              ByVal codUsuario As Long, ByVal codcliente As Long, ByVal fechaEntrega As String, ByVal detalles As DataTable, ByVal codigo_ip2 As String, ByVal NuevaEntrega As Boolean, ByVal NumeroRemision As String,
                              ByVal FechaTermino As String, ByVal codVehiculo As Long, ByVal codChofer As Long, ByVal direccion As String, ByVal codcomprobante_remision As Long, ByVal codigo_ordentransfer As String,
                              ByVal nroFactFlete As String, ByVal kmsRecorridos As String, ByVal precioFlete As String, ByVal ivaFlete As String, ByVal numsucursalpertenece As String, ByVal NroTimbradofac As String, ByVal nroTimbrado As String,
                              ByVal IpMaquina As String) As Long

        ' These locals shadow the class fields cmd and myTrans, so every statement below runs on
        ' this call's own command and transaction.
        Dim cmd As New SqlCommand
        Dim myTrans As SqlTransaction
        Dim codRemision As Long
        Dim sw As Boolean = False
        Dim codigo_sucursal As Integer
        Dim cantidadEntregada As Decimal
        Dim cantidadEntregada_letra As String
        Dim TotalEntrega As Decimal
        Dim cantidadventa As Decimal
        Dim cantidadventa_letra As String

        ser = New ABD
        cnn = New SqlConnection

        'Intentando conectar con la base de datos
        cnn = ser.Abrir()

        'Iniciando la Transaccion
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EntregaMercaderia")

        'Asignando la Conexion encontrada
        cmd.Connection = cnn

        'Asignando la Transaccion creada
        cmd.Transaction = myTrans
        ' b first gets today's date from the dd/MM/yyyy text and is then overwritten with the full
        ' current date and time parsed under es-PY; strFecha keeps b's text form.
        b = Format(Now, "dd/MM/yyyy")
        'Formatear la Fecha
        b = Date.Parse(Now.ToString, formato)
        strFecha = b
        ' An empty or zero freight value becomes the marker "NULL", which is bound later as
        ' DBNull. Other amounts get a decimal point in place of a comma, so "12,5" becomes "12.5".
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
        Dim i As Integer
        Dim codproducto_ As Long
        Dim nrochofer As String
        Dim nrovehiculo As String
        Dim nromovil As String
        ' Comprobante 0 makes both dates today's short date and inlines the SQL keyword NULL for
        ' vehicle and driver. Any other comprobante inlines the numeric driver and vehicle codes
        ' as text.
        If CodComprobante = 0 Then
            fechaEntrega = Now.ToShortDateString
            FechaTermino = Now.ToShortDateString
            nromovil = "NULL"
            nrochofer = "NULL"
            nrovehiculo = "NULL"
        Else
            nromovil = NumeroRemision
            nrochofer = codChofer
            nrovehiculo = codVehiculo
        End If
        ' A zero remission comprobante is inlined as NULL in CODCOMPROBANTE. A transfer code of
        ' "0" becomes "null", which the parameter binding below turns into DBNull.
        Dim comprobanteRemision As String = codcomprobante_remision
        If codcomprobante_remision = 0 Then comprobanteRemision = "NULL"
        If codigo_ordentransfer = "0" Then codigo_ordentransfer = "null"
        ' Only a new delivery writes anything; with NuevaEntrega False the function skips to the
        ' sw check and returns 0.
        If NuevaEntrega = True Then
            sql = ""
            ' CODREMISION is MAX+1 over REMISION. The order starts at DETPC.ULTIMO+1 for this
            ' company, branch, IP and comprobante, or at 1 when no DETPC row exists. The loop
            ' raises it until the built number is unused for this branch and timbrado. The number
            ' is branch + timbrado prefix + order padded to 7 digits, so "001"+"002"+45 gives
            ' 0010020000045; SUBSTRING from position 7 recovers 45, which is stored in
            ' DETPC.ULTIMO.
            sql = "declare @EXISTE numeric(18), " & vbCrLf &
                "@CODREMISION numeric(9), @CONDICION integer, " & vbCrLf &
                "@NUMEROCOMPROBANTE varchar(20), " & vbCrLf &
                "@NUMEROCOMPROBANTE1 varchar(20), " & vbCrLf &
                "@NUMORDEN numeric(18), " & vbCrLf &
                "@NUMSUCURSAL char(3), " & vbCrLf &
                "@NROTIMBRADO char(3), " & vbCrLf &
                "@TIMBRADO char(20) " & vbCrLf &
                "set @NUMSUCURSAL = @pNumSucursal" & vbCrLf &
                "set @CODREMISION = (select isnull(max(CODREMISION),0)+1 from REMISION) " &
                "set @CONDICION = 10 " & vbCrLf &
                "set @NROTIMBRADO = @pNroTimbradoFac " & vbCrLf &
                "set @NUMORDEN = (select isnull((select D.ULTIMO + 1 as ULTIMO from DETPC D " & vbCrLf &
                "where D.CODEMPRESA = " & codEmpresa & " " & vbCrLf &
                "and D.CODSUCURSAL = " & codSucursal & " " & vbCrLf &
                "and D.IP = @pIp " & vbCrLf &
                "and D.CODCOMPROBANTE = " & CodComprobante & "), 1)) " & vbCrLf &
                "set @TIMBRADO = @pTimbrado " & vbCrLf &
                "while @CONDICION = 10 " & vbCrLf &
                    "	begin" & vbCrLf &
                    "       set @NUMEROCOMPROBANTE1 = @NUMSUCURSAL + @NROTIMBRADO + replicate('0', 7 - len(@NUMORDEN)) + rtrim(@NUMORDEN) " & vbCrLf &
                    "		select @EXISTE= isnull(max(CODREMISION),0) from REMISION " & vbCrLf &
                    "       where NUMREMISION = @NUMEROCOMPROBANTE1  " & vbCrLf &
                    "       and CODSUCURSAL = " & codSucursal & " " & vbCrLf &
                    "       AND NROTIMBRADO= @TIMBRADO" & vbCrLf &
                    "		if @EXISTE = 0 " & vbCrLf &
                    "			begin" & vbCrLf &
                    "				set @NUMEROCOMPROBANTE = @NUMEROCOMPROBANTE1 " & vbCrLf &
                    "				set @CONDICION = 20 " & vbCrLf &
                    "			end" & vbCrLf &
                    "		else" & vbCrLf &
                    "			begin" & vbCrLf &
                    "				set @NUMORDEN = @NUMORDEN + 1 " & vbCrLf &
                    "			end" & vbCrLf &
                    "	end" & vbCrLf &
                "set @NUMORDEN = cast((cast((substring( @NUMEROCOMPROBANTE, 7, 7)) as numeric)) as varchar)" & vbCrLf &
                "insert into REMISION(CODREMISION, CODPRESUPUESTO, " & vbCrLf &
                "CODSUCURSAL, FECHAENTREGA, CODUSUARIO, CODEMPRESA, " & vbCrLf &
                "FECGRA, NUMREMISION, FECHATERMINO, CODVEHICULO, " & vbCrLf &
                "CODCHOFER, OBSERVACION, CODCOMPROBANTE, CODORDENTRANSFER, NROFACTFLETE, KMSRECORRIDOS, PRECIOFLETE, IVAFLETE,ESTADO,ACTUALIZASTOCK,NROTIMBRADO,CODCLIENTE) " & vbCrLf &
                "values(@CODREMISION, " & codVenta & ", " & vbCrLf &
                "" & codSucursal & ", @pFechaEntrega, " & codUsuario & ", " & codEmpresa & ", " & vbCrLf &
                " GETDATE() ," &
                "@NUMEROCOMPROBANTE, @pFechaTermino, " & nrovehiculo & ", " & vbCrLf &
                "" & nrochofer & ", @pDireccion ," & comprobanteRemision & ", @pOrdenTransfer, @pNroFactFlete, " & vbCrLf &
                " @pKms, @pPrecioFlete , @pIvaFlete,0,1, @pTimbrado, " & codcliente & ") " & vbCrLf &
                " UPDATE DETPC SET ULTIMO =  @NUMORDEN " & vbCrLf &
                " WHERE IP = @pIp AND CODEMPRESA = " & codEmpresa & " " & vbCrLf &
                " AND CODSUCURSAL = " & codSucursal & " AND CODCOMPROBANTE = " & CodComprobante & " " & vbCrLf &
                " select isnull(@CODREMISION, 0) as CODIGO, @NUMEROCOMPROBANTE as NUMERO,@NUMORDEN AS NUMORDEN" & vbCrLf
            ' @NUMSUCURSAL and @NROTIMBRADO are char(3) in the batch, so shorter values are
            ' space-padded and longer ones cut, which keeps the order digits at position 7. Null
            ' inputs are sent as empty strings.
            cmd.Parameters.AddWithValue("@pNumSucursal", If(numsucursalpertenece, ""))
            cmd.Parameters.AddWithValue("@pNroTimbradoFac", If(NroTimbradofac, ""))
            cmd.Parameters.AddWithValue("@pIp", If(codigo_ip2, ""))
            cmd.Parameters.AddWithValue("@pTimbrado", If(nroTimbrado, ""))
            cmd.Parameters.AddWithValue("@pFechaEntrega", If(fechaEntrega, ""))
            cmd.Parameters.AddWithValue("@pFechaTermino", If(FechaTermino, ""))
            cmd.Parameters.AddWithValue("@pDireccion", If(direccion, ""))
            ' Marker strings set earlier become DBNull here; any other text is sent as it stands
            ' and converted by SQL Server to the column type.
            cmd.Parameters.AddWithValue("@pOrdenTransfer", IIf(codigo_ordentransfer = "null", DBNull.Value, codigo_ordentransfer))
            cmd.Parameters.AddWithValue("@pNroFactFlete", IIf(nroFactFlete = "NULL", DBNull.Value, nroFactFlete))
            cmd.Parameters.AddWithValue("@pKms", IIf(kmsRecorridos = "NULL", DBNull.Value, kmsRecorridos))
            cmd.Parameters.AddWithValue("@pPrecioFlete", IIf(precioFlete = "NULL", DBNull.Value, precioFlete))
            cmd.Parameters.AddWithValue("@pIvaFlete", IIf(ivaFlete = "NULL", DBNull.Value, ivaFlete))
            Try
                'Asignando la Consulta
                cmd.CommandText = sql
                ' The reader is closed after its single row is read, which frees the connection
                ' for the detail commands that follow on the same transaction.
                dr = cmd.ExecuteReader
                If dr.HasRows Then
                    dr.Read()
                    codRemision = dr.Item("CODIGO")
                    ' numeroRemision resolves to the NumeroRemision parameter because Visual Basic
                    ' names are case-insensitive; the parameter is ByVal, so the new order number
                    ' stays inside this method.
                    numeroRemision = dr.Item("NUMORDEN")
                    ' sw records that the header was inserted and decides whether the transaction
                    ' is committed below.
                    sw = True
                    dr.Close()
                End If

                'FOR RECORRE LA DATATABLE
                For i = 0 To detalles.Rows.Count - 1
                    ' A row that lacks any of these columns, or holds non-numeric text in a
                    ' Decimal one, throws and is handled by the Catch.
                    codproducto_ = detalles.Rows(i).Item("CodProducto")
                    cantidadEntregada = detalles.Rows(i).Item("CantidadEntregada")
                    cantidadEntregada_letra = detalles.Rows(i).Item("CantidadEntregada")
                    cantidadventa = detalles.Rows(i).Item("CantidadAEntregar")
                    cantidadventa_letra = detalles.Rows(i).Item("CantidadAEntregar")  'cantidad
                    TotalEntrega = detalles.Rows(i).Item("TotalEntrega")
                    cantidadventa = detalles.Rows(i).Item("CantidadVentas")
                    codigo_sucursal = detalles.Rows(i).Item("Sucursal")
                    ' The text is compared to 0 through implicit numeric conversion, so rows with
                    ' nothing to deliver are skipped.
                    If cantidadventa_letra > 0 Then
                        ' Quantities arrive in es-PY form: dots are dropped as thousands
                        ' separators and the comma becomes the decimal point. For example,
                        ' "1.250,5" becomes "1250,5", then "1250.5", which parses invariantly as
                        ' 1250.5.
                        cantidadEntregada_letra = cantidadEntregada_letra.Replace(".", "")
                        cantidadEntregada_letra = cantidadEntregada_letra.Replace(",", ".")
                        cantidadventa_letra = cantidadventa_letra.Replace(".", "")
                        cantidadventa_letra = cantidadventa_letra.Replace(",", ".")
                        sql = ""
                        sql = "INSERT INTO REMISIONDETALLE(CODREMISION,CODPRODUCTO,CANTIDAD,LINEANUMERO) " & vbCrLf &
                        "VALUES (" & codRemision & ", @pCodProducto, @pCantidad, @pLinea) " & vbCrLf
                        ' Clear removes the header batch's parameters, and the previous row's,
                        ' before this row's values are bound under the same names.
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@pCodProducto", codproducto_)
                        cmd.Parameters.AddWithValue("@pCantidad", Decimal.Parse(cantidadventa_letra, CultureInfo.InvariantCulture))
                        cmd.Parameters.AddWithValue("@pLinea", i + 1)
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()

                    End If
                Next
                ' A second pass over the same rows, with the same filter and parsing, deducts each
                ' delivered quantity from the stock of branch codSucursal; the row's own Sucursal
                ' value is read but not used in the UPDATE.
                For i = 0 To detalles.Rows.Count - 1
                    codproducto_ = detalles.Rows(i).Item("CodProducto")
                    cantidadEntregada = detalles.Rows(i).Item("CantidadEntregada")
                    cantidadEntregada_letra = detalles.Rows(i).Item("CantidadEntregada")
                    cantidadventa = detalles.Rows(i).Item("CantidadAEntregar")
                    cantidadventa_letra = detalles.Rows(i).Item("CantidadAEntregar")  'cantidad
                    TotalEntrega = detalles.Rows(i).Item("TotalEntrega")
                    cantidadventa = detalles.Rows(i).Item("CantidadVentas")
                    codigo_sucursal = detalles.Rows(i).Item("Sucursal")
                    If cantidadventa_letra > 0 Then
                        cantidadEntregada_letra = cantidadEntregada_letra.Replace(".", "")
                        cantidadEntregada_letra = cantidadEntregada_letra.Replace(",", ".")
                        cantidadventa_letra = cantidadventa_letra.Replace(".", "")
                        cantidadventa_letra = cantidadventa_letra.Replace(",", ".")
                        sql = ""
                        sql = "UPDATE PRODUCTOSUCURSAL SET CANTIDAD = CANTIDAD - @pCantidad WHERE CODSUCURSAL = " & codSucursal & " AND CODPRODUCTO = @pCodProducto"
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@pCantidad", Decimal.Parse(cantidadventa_letra, CultureInfo.InvariantCulture))
                        cmd.Parameters.AddWithValue("@pCodProducto", codproducto_)

                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                    End If
                Next

            Catch ex As Exception
                ' On any failure the error text is shown, the connection is closed and 0 is
                ' returned, with the transaction never committed.
                MsgBox(ex.ToString)
                ser.Cerrar(cnn)
                Return 0
            End Try
        End If

        ' Reached without a header row when NuevaEntrega is False or the batch returned nothing,
        ' so nothing is committed.
        If sw = False Then
            ser.Cerrar(cnn)
            Return 0
        End If

        ' Commit makes the header, detail lines and stock changes visible together.
        myTrans.Commit()
        ser.Cerrar(cnn)
        Return codRemision
    End Function

    ''' <summary>
    ''' Creates a remission with no sale or transfer-order link. It stores validity start, series,
    ''' responsible parties, negotiation condition and process, sets ACTUALIZASTOCK to 0 and deducts
    ''' no stock. desmotivo goes to OBSERVACION and tipoemision to CODMOTIVOEMISION. Returns the new
    ''' code, or 0 in the same cases as insertarpresu.
    ''' </summary>
    Public Function insertarRemision(ByVal codEmpresa As Long, ByVal codSucursal As Long, ByVal CodComprobante As Integer,
                              ByVal codUsuario As Long, ByVal codcliente As Long, ByVal fechaEntrega As String, ByVal detalles As DataTable, ByVal codigo_ip2 As String, ByVal NuevaEntrega As Boolean, ByVal NumeroRemision As String,
                              ByVal FechaTermino As String, ByVal codVehiculo As Long, ByVal codChofer As Long, ByVal direccion As String, ByVal codcomprobante_remision As Long, ByVal codigo_ordentransfer As String,
                              ByVal nroFactFlete As String, ByVal kmsRecorridos As String, ByVal precioFlete As String, ByVal ivaFlete As String, ByVal numsucursalpertenece As String, ByVal NroTimbradofac As String, ByVal nroTimbrado As String,
                            ByVal IpMaquina As String, ByVal tipoemision As Integer, ByVal fechainicio_validez As String, ByVal serie As String, ByVal codresponsablecosto As Long, ByVal codresponsableremision As Long, ByVal codcondicionnegociacion As Long, ByVal proceso As Long, Optional ByVal desmotivo As String = "") As Long

        Dim cmd As New SqlCommand
        Dim myTrans As SqlTransaction
        ' Kept as text because it is concatenated into each detail INSERT; the final Return
        ' converts it back to Long.
        Dim codRemision As String ' 09-10-2020
        Dim sw As Boolean = False

        'CAMBIOS 09-10-2020
        Dim cantidadventa As Decimal
        Dim cantidadventa_letra As String

        ser = New ABD
        cnn = New SqlConnection

        'Intentando conectar con la base de datos
        cnn = ser.Abrir()

        'Iniciando la Transaccion
        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EntregaMercaderia")

        'Asignando la Conexion encontrada
        cmd.Connection = cnn

        'Asignando la Transaccion creada
        cmd.Transaction = myTrans
        ' As in insertarpresu, b ends up holding the current date and time parsed under es-PY, and
        ' strFecha keeps its text.
        b = Format(Now, "dd/MM/yyyy")
        'Formatear la Fecha
        b = Date.Parse(Now.ToString, formato)
        strFecha = b

        'CAMBIOS 09-10-2020
        If nroFactFlete = "" Or nroFactFlete = "0" Then
            nroFactFlete = "NULL"
        End If

        If kmsRecorridos = "" Or kmsRecorridos = "0" Then
            kmsRecorridos = "NULL"
        Else
            kmsRecorridos = kmsRecorridos.Replace(",", ".")
        End If

        ' An empty validity start becomes the "NULL" marker and is bound as DBNull below.
        If fechainicio_validez = "" Then
            fechainicio_validez = "NULL"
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


        'CAMBIOS 09-10-2020
        Dim i As Integer
        Dim codproducto_ As Long
        Dim nrochofer As String
        Dim nrovehiculo As String
        Dim nromovil As String
        ' Comprobante 0 defaults both dates to today and inlines NULL for vehicle and driver; any
        ' other comprobante inlines their numeric codes.
        If CodComprobante = 0 Then
            fechaEntrega = Now.ToShortDateString
            FechaTermino = Now.ToShortDateString
            nromovil = "NULL"
            nrochofer = "NULL"
            nrovehiculo = "NULL"
        Else
            nromovil = NumeroRemision
            nrochofer = codChofer
            nrovehiculo = codVehiculo
        End If

        Dim comprobanteRemision As String = codcomprobante_remision
        ' The optional codes are turned into text so that a zero can be replaced by the SQL
        ' keyword NULL before being inlined into the VALUES list.
        Dim condicionNegociacion As String = codcondicionnegociacion
        Dim responsableRemision As String = codresponsableremision
        Dim responsableCosto As String = codresponsablecosto
        If codcomprobante_remision = 0 Then comprobanteRemision = "NULL"
        If codcondicionnegociacion = 0 Then condicionNegociacion = "NULL"
        If codresponsableremision = 0 Then responsableRemision = "NULL"
        If codresponsablecosto = 0 Then responsableCosto = "NULL"
        If codigo_ordentransfer = "0" Then codigo_ordentransfer = "null"

        ' With NuevaEntrega False nothing runs and the sw check below returns 0.
        If NuevaEntrega = True Then
            sql = ""
            ' This is the same numbering batch as insertarpresu, except that the existence check
            ' also requires the same CODCOMPROBANTE, so numbers need only be unused within one
            ' comprobante as well as one branch and timbrado.
            sql = "declare @EXISTE numeric(18), " & vbCrLf &
                "@CODREMISION numeric(9), @CONDICION integer, " & vbCrLf &
                "@NUMEROCOMPROBANTE varchar(20), " & vbCrLf &
                "@NUMEROCOMPROBANTE1 varchar(20), " & vbCrLf &
                "@NUMORDEN numeric(18), " & vbCrLf &
                "@NUMSUCURSAL char(3), " & vbCrLf &
                "@NROTIMBRADO char(3), " & vbCrLf &
                "@TIMBRADO char(20)/*, " & vbCrLf &
                "@CODPROVEEDOR NUMERIC (18)*/" & vbCrLf &
                "set @NUMSUCURSAL = @pNumSucursal" & vbCrLf &
                "set @CODREMISION = (select isnull(max(CODREMISION),0)+1 from REMISION) " &
                "set @CONDICION = 10 " & vbCrLf &
                "set @NROTIMBRADO = @pNroTimbradoFac " & vbCrLf &
                "/*SET @CODPROVEEDOR = (SELECT ISNULL(CODPROVEEDOR, 0) FROM VEHICULOS WHERE CODVEHICULO = " & codVehiculo & ")*/" &
                "set @NUMORDEN = (select isnull((select D.ULTIMO + 1 as ULTIMO from DETPC D " & vbCrLf &
                "where D.CODEMPRESA = " & codEmpresa & " " & vbCrLf &
                "and D.CODSUCURSAL = " & codSucursal & " " & vbCrLf &
                "and D.IP = @pIp " & vbCrLf &
                "and D.CODCOMPROBANTE = " & CodComprobante & "), 1)) " & vbCrLf &
                "set @TIMBRADO = @pTimbrado " & vbCrLf &
                "while @CONDICION = 10 " & vbCrLf &
                    "	begin" & vbCrLf &
                    "       set @NUMEROCOMPROBANTE1 = @NUMSUCURSAL + @NROTIMBRADO + replicate('0', 7 - len(@NUMORDEN)) + rtrim(@NUMORDEN) " & vbCrLf &
                    "		select @EXISTE= isnull(max(CODREMISION),0) from REMISION " & vbCrLf &
                    "       where NUMREMISION = @NUMEROCOMPROBANTE1  " & vbCrLf &
                    "       and CODSUCURSAL = " & codSucursal & " " & vbCrLf &
                    "       AND CODCOMPROBANTE = " & CodComprobante & " " & vbCrLf &
                    "       AND NROTIMBRADO= @TIMBRADO" & vbCrLf &
                    "		if @EXISTE = 0 " & vbCrLf &
                    "			begin" & vbCrLf &
                    "				set @NUMEROCOMPROBANTE = @NUMEROCOMPROBANTE1 " & vbCrLf &
                    "				set @CONDICION = 20 " & vbCrLf &
                    "			end" & vbCrLf &
                    "		else" & vbCrLf &
                    "			begin" & vbCrLf &
                    "				set @NUMORDEN = @NUMORDEN + 1 " & vbCrLf &
                    "			end" & vbCrLf &
                    "	end" & vbCrLf &
                "set @NUMORDEN = cast((cast((substring( @NUMEROCOMPROBANTE, 7, 7)) as numeric)) as varchar)" & vbCrLf &
                "insert into REMISION(CODREMISION, " & vbCrLf &
                "CODSUCURSAL, FECHAENTREGA, CODUSUARIO, CODEMPRESA, " & vbCrLf &
                "FECGRA, NUMREMISION, FECHATERMINO, CODVEHICULO, " & vbCrLf &
                "CODCHOFER, OBSERVACION, CODCOMPROBANTE, NROFACTFLETE, KMSRECORRIDOS, PRECIOFLETE, IVAFLETE,ESTADO,ACTUALIZASTOCK,NROTIMBRADO,CODCLIENTE, INICIOVALIDEZTIMBRADO, SERIE, CODMOTIVOEMISION, CODRESPONSABLECOSTO, CODRESPONSABLEREMISION, CODCONDICIONNEGOCIACION, PROCESO) " & vbCrLf &
                "values(@CODREMISION, " & vbCrLf &
                "" & codSucursal & ", @pFechaEntrega, " & codUsuario & ", " & codEmpresa & ", " & vbCrLf &
                " GETDATE(), @NUMEROCOMPROBANTE, @pFechaTermino, " & nrovehiculo & ", " & vbCrLf &
                "" & nrochofer & ", @pMotivo ," & comprobanteRemision & ",@pNroFactFlete, " & vbCrLf &
                " @pKms, @pPrecioFlete , @pIvaFlete,0,0, @pTimbrado, " & codcliente & ", @pInicioValidez, @pSerie, " & tipoemision & ", " & responsableCosto & ", " & responsableRemision & ", " & condicionNegociacion & ", " & proceso & ") " & vbCrLf &
                " UPDATE DETPC SET ULTIMO =  @NUMORDEN " & vbCrLf &
                " WHERE IP = @pIp AND CODEMPRESA = " & codEmpresa & " " & vbCrLf &
                " AND CODSUCURSAL = " & codSucursal & " AND CODCOMPROBANTE = " & CodComprobante & " " & vbCrLf &
                " select isnull(@CODREMISION, 0) as CODIGO, @NUMEROCOMPROBANTE as NUMERO,@NUMORDEN AS NUMORDEN" & vbCrLf
            ' The char(3) variables pad or cut these values as in insertarpresu, and null inputs
            ' become empty strings.
            cmd.Parameters.AddWithValue("@pNumSucursal", If(numsucursalpertenece, ""))
            cmd.Parameters.AddWithValue("@pNroTimbradoFac", If(NroTimbradofac, ""))
            cmd.Parameters.AddWithValue("@pIp", If(codigo_ip2, ""))
            cmd.Parameters.AddWithValue("@pTimbrado", If(nroTimbrado, ""))
            cmd.Parameters.AddWithValue("@pFechaEntrega", If(fechaEntrega, ""))
            cmd.Parameters.AddWithValue("@pFechaTermino", If(FechaTermino, ""))
            ' A missing desmotivo is sent as empty text, so this call never leaves OBSERVACION
            ' NULL.
            cmd.Parameters.AddWithValue("@pMotivo", If(desmotivo, ""))
            cmd.Parameters.AddWithValue("@pNroFactFlete", IIf(nroFactFlete = "NULL", DBNull.Value, nroFactFlete))
            cmd.Parameters.AddWithValue("@pKms", IIf(kmsRecorridos = "NULL", DBNull.Value, kmsRecorridos))
            cmd.Parameters.AddWithValue("@pPrecioFlete", IIf(precioFlete = "NULL", DBNull.Value, precioFlete))
            cmd.Parameters.AddWithValue("@pIvaFlete", IIf(ivaFlete = "NULL", DBNull.Value, ivaFlete))
            ' The "NULL" markers set above become DBNull; serie defaults to empty text when
            ' absent.
            cmd.Parameters.AddWithValue("@pInicioValidez", IIf(fechainicio_validez = "NULL", DBNull.Value, fechainicio_validez))
            cmd.Parameters.AddWithValue("@pSerie", If(serie, ""))
            Try
                'Asignando la Consulta
                cmd.CommandText = sql
                ' Closing the reader after its single row frees the connection for the detail
                ' inserts that follow.
                dr = cmd.ExecuteReader
                If dr.HasRows Then
                    dr.Read()
                    ' Only CODIGO is used here; NUMERO and NUMORDEN are returned by the batch but
                    ' not read.
                    codRemision = dr.Item("CODIGO")
                    sw = True
                    dr.Close()
                End If

                'FOR RECORRE LA DATATABLE
                For i = 0 To detalles.Rows.Count - 1
                    codproducto_ = detalles.Rows(i).Item("CodProducto")
                    cantidadventa = detalles.Rows(i).Item("CantidadAEntregar")
                    cantidadventa_letra = detalles.Rows(i).Item("CantidadAEntregar")  'cantidad
                    ' Rows whose quantity converts to 0 or less are skipped; others are
                    ' de-localized as in insertarpresu, so "2.000,75" becomes 2000.75.
                    If cantidadventa_letra > 0 Then
                        cantidadventa_letra = cantidadventa_letra.Replace(".", "")
                        cantidadventa_letra = cantidadventa_letra.Replace(",", ".")
                        sql = ""
                        ' The header code text is inlined directly, so a code of "57" produces
                        ' VALUES (57, ...), and LINEANUMERO again follows the row index.
                        sql = "INSERT INTO REMISIONDETALLE(CODREMISION,CODPRODUCTO,CANTIDAD,LINEANUMERO) " & vbCrLf &
                        "VALUES (" & codRemision & ", @pCodProducto, @pCantidad, @pLinea) " & vbCrLf
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@pCodProducto", codproducto_)
                        cmd.Parameters.AddWithValue("@pCantidad", Decimal.Parse(cantidadventa_letra, CultureInfo.InvariantCulture))
                        cmd.Parameters.AddWithValue("@pLinea", i + 1)
                        cmd.CommandText = sql
                        cmd.ExecuteNonQuery()
                    End If
                Next

            Catch ex As Exception
                ' On failure the error is shown, the connection is closed and 0 is returned
                ' without committing.
                MsgBox(ex.ToString)
                ser.Cerrar(cnn)
                Return 0
            End Try
        End If
        ' No header row means nothing is committed and 0 is returned.
        If sw = False Then
            ser.Cerrar(cnn)
            Return 0
        End If
        ' Commit makes the header and its detail lines visible together.
        myTrans.Commit()
        ser.Cerrar(cnn)
        Return codRemision
    End Function

End Class
