' Records goods deliveries for a sale as VENTASENTREGA rows inside one SQL transaction, numbering
' the delivery note from a DETPC counter keyed by company, branch, IP and voucher. Both public
' methods follow the same setup: they open a connection through ABD, begin a transaction, turn
' freight and voucher inputs into SQL text or "NULL" markers, read the next counter value, and
' bind shared parameters on one command. ValorNulo turns those markers into database nulls. They
' then loop over the detalles rows and insert one row for each row that passes a quantity check,
' each with its own CODENTREGA computed as max+1. insertarZZ searches for a free remission number
' on the first row and reuses it, while insertar20082018 writes the counter value and resets DETPC
' on every row. Both share the members ser, cnn, dr and sql for connection, reader and command
' text.
Imports System.Data.SqlClient
Imports BD

Partial Public Class EntregaMercaderia

    ''' <summary>
    ''' Returns DBNull.Value for Nothing or any casing of "NULL"; any other string, including "",
    ''' passes through as text. Example: codigo_ordentransfer "0" becomes "null" below, ToUpper
    ''' gives "NULL", and DBNull is bound.
    ''' </summary>
    Private Shared Function ValorNulo(ByVal valor As String) As Object
        If valor Is Nothing OrElse valor.ToUpper = "NULL" Then
            Return DBNull.Value
        End If
        Return valor
    End Function

    ''' <summary>
    ''' Inserts one VENTASENTREGA row for each qualifying detail row within a single transaction. It
    ''' returns the CODENTREGA read from the last executed batch, or 0 on failure. Codes and ids are
    ''' concatenated into the SQL text, while dates, text and freight values go as parameters on the
    ''' one cmd. That command's parameter collection grows across the counter query and every insert
    ''' batch.
    ''' </summary>
    Public Function insertarZZ(ByVal codVenta As Long, ByVal codEmpresa As Long, ByVal codSucursal As Long, ByVal CodComprobante As Integer, ByVal codUsuario As Long, _
                               ByVal fechaEntrega As String, ByVal detalles As DataTable, ByVal codigo_ip As String, _
                               ByVal NuevaEntrega As Boolean, ByVal NumeroRemision As String, ByVal FechaTermino As String, _
                               ByVal codVehiculo As Long, ByVal codChofer As Long, ByVal direccion As String, _
                               ByVal codcomprobante_remision As Long, ByVal codigo_ordentransfer As String, _
                               ByVal nroFactFlete As String, ByVal kmsRecorridos As String, ByVal precioFlete As String, ByVal ivaFlete As String, ByVal NroTimbrado As String) As Long

        'nuevo con el codigo de entrega mas grande

        Dim cmd As New SqlCommand
        Dim trans As SqlTransaction
        Dim codigo_sucursal As Integer
        Dim codigo_producto As Long
        Dim cantidad_entregada As String
        Dim cantidadEntregada As Decimal
        Dim cantidadAEntregar As Decimal
        Dim cantidad_a_entregar As String
        Dim totalEntrega As Decimal
        Dim cantidadVentas As Decimal
        Dim codigoEntrega As String
        Dim c As Integer
        Dim numero_conta As String
        Dim d As String
        Dim f As String
        Dim p As String
        Dim comprobante_remision As String
        Dim conf As Boolean = False

        '********************
        'Generar numeracion
        '********************
        ser = New ABD
        cnn = New SqlConnection
        cnn = ser.Abrir()
        ' The counter read, every insert and the DETPC update all run on this transaction, so a
        ' rollback below undoes every row inserted so far in this call.
        trans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EntregaMercaderia")
        cmd.Connection = cnn
        cmd.Transaction = trans

        ' strFecha comes from the current time and is quoted into each insert as FECGRA, with a
        ' trailing space inside the quotes.
        b = Format(Now, "dd/MM/yyyy")
        b = DateTime.Parse(Now, formato)
        strFecha = b
        ' Empty or "0" freight values become the "NULL" marker, and VB's string comparison also
        ' treats Nothing as "". Other values get their decimal comma swapped for a dot, so "12,5"
        ' becomes "12.5".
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

        ' With no voucher code, both dates become today's short date and p, d and f become the
        ' text NULL. Because d and f are concatenated into VALUES, CODCHOFER and CODVEHICULO are
        ' stored as SQL NULL. Otherwise d and f hold the driver and vehicle codes as text.
        If CodComprobante = 0 Then
            fechaEntrega = Now.ToShortDateString
            FechaTermino = Now.ToShortDateString
            p = "NULL"
            d = "NULL"
            f = "NULL"
        Else
            p = NumeroRemision
            d = codChofer
            f = codVehiculo
        End If
        ' The remission voucher code is written into the SQL as its number, or as the bare NULL
        ' keyword when it is 0.
        comprobante_remision = codcomprobante_remision
        If codcomprobante_remision = 0 Then
            comprobante_remision = "NULL"
        End If
        If codigo_ordentransfer = "0" Then
            codigo_ordentransfer = "null"
        End If
        sql = ""
        ' Reads the next number as ULTIMO + 1, or 1 when ULTIMO is NULL. If no DETPC row matches,
        ' the reader has no rows, numero_conta stays Nothing and conf stays False.
        sql = "select isnull(D.ULTIMO + 1, 1) as ULTIMO " & vbCrLf & _
            "from DETPC D where D.CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
            "and D.CODSUCURSAL = " & codSucursal & " " & vbCrLf & _
            "and D.IP = @IP and D.CODCOMPROBANTE = " & CodComprobante & " "
        ' @IP is added once and reused by every later batch on this command; a Nothing IP is sent
        ' as "".
        cmd.Parameters.AddWithValue("@IP", If(codigo_ip, ""))
        Try
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                dr.Read()
                numero_conta = dr.Item("ULTIMO")
                conf = True
            End If
            dr.Close()
        Catch ex As SqlException
            ' When the transaction still has its connection, the error is shown and 0 returned
            ' before any insert has run.
            If trans.Connection IsNot Nothing Then
                MsgBox(ex.ToString)
                Return 0
            End If
        End Try
        ' The counter value overrides the NumeroRemision argument whenever they differ. Example:
        ' ULTIMO 40 and an argument of "35" make p "41". With no DETPC row, numero_conta is
        ' Nothing and compares as empty, so p becomes Nothing and @NUMREMISION is sent as ""
        ' unless p was already empty.
        If numero_conta <> p Then
            p = numero_conta
        End If
        ' The date text is sent with a leading space.
        cmd.Parameters.AddWithValue("@FECHAENTREGA", " " & fechaEntrega)
        cmd.Parameters.AddWithValue("@FECHATERMINO", If(FechaTermino, ""))
        cmd.Parameters.AddWithValue("@OBSERVACION", If(direccion, ""))
        cmd.Parameters.AddWithValue("@NUMREMISION", If(p, ""))
        cmd.Parameters.AddWithValue("@ORDENTRANSFER", ValorNulo(codigo_ordentransfer))
        cmd.Parameters.AddWithValue("@NROFACTFLETE", ValorNulo(nroFactFlete))
        cmd.Parameters.AddWithValue("@KMSRECORRIDOS", ValorNulo(kmsRecorridos))
        cmd.Parameters.AddWithValue("@PRECIOFLETE", ValorNulo(precioFlete))
        cmd.Parameters.AddWithValue("@IVAFLETE", ValorNulo(ivaFlete))
        '*************************************
        'Fin Generacion de Numeracion
        '*************************************
        If NuevaEntrega Then
            ' This is only a starting value. When a batch runs, it is replaced by CODIGO1 from the
            ' last executed batch.
            codigoEntrega = sentFuncion.Maximo("CODENTREGA", "VENTASENTREGA") + 1
            For c = 0 To detalles.Rows.Count - 1
                codigo_producto = detalles.Rows(c).Item("CodProducto")
                cantidadEntregada = detalles.Rows(c).Item("CantidadEntregada")
                cantidad_entregada = detalles.Rows(c).Item("CantidadEntregada")
                cantidadAEntregar = detalles.Rows(c).Item("CantidadAEntregar")
                cantidad_a_entregar = detalles.Rows(c).Item("CantidadAEntregar")
                totalEntrega = detalles.Rows(c).Item("TotalEntrega")
                cantidadVentas = detalles.Rows(c).Item("CantidadVentas")
                codigo_sucursal = detalles.Rows(c).Item("Sucursal")
                ' A row is inserted only when CantidadEntregada is positive and, added to
                ' TotalEntrega, does not exceed CantidadVentas. Example: 10 sold, TotalEntrega 6
                ' and CantidadEntregada 4 give 10 >= 10, so the row qualifies; CantidadEntregada 5
                ' gives 10 >= 11 and the row is skipped. And evaluates both sides.
                If cantidadVentas >= (cantidadEntregada + totalEntrega) And cantidadEntregada > 0 Then
                    ' Strips thousands dots and turns the decimal comma into a dot, so "1.234,5"
                    ' becomes "1234.5". Only cantidad_a_entregar is sent, so the checked quantity
                    ' and the stored quantity come from different columns.
                    cantidad_entregada = cantidad_entregada.Replace(".", "")
                    cantidad_entregada = cantidad_entregada.Replace(",", ".")
                    cantidad_a_entregar = cantidad_a_entregar.Replace(".", "")
                    cantidad_a_entregar = cantidad_a_entregar.Replace(",", ".")
                    ' Keeps a single @CANTIDAD on the shared command and only changes its value
                    ' for each later row.
                    If cmd.Parameters.Contains("@CANTIDAD") Then
                        cmd.Parameters("@CANTIDAD").Value = cantidad_a_entregar
                    Else
                        cmd.Parameters.AddWithValue("@CANTIDAD", cantidad_a_entregar)
                    End If
                    ' The test is on the first row that passed the quantity check: it adds
                    ' @NUMORDEN, and later rows reuse the number its batch settles on.
                    If Not cmd.Parameters.Contains("@NUMORDEN") Then
                        ' InputOutput lets the number chosen by the first batch come back to the
                        ' client. It starts as DBNull because the batch assigns it itself.
                        cmd.Parameters.Add("@NUMORDEN", SqlDbType.Decimal).Direction = ParameterDirection.InputOutput
                        cmd.Parameters("@NUMORDEN").Value = DBNull.Value
                        sql = ""
                        ' For the first qualifying row, the batch walks forward from the DETPC counter
                        ' until it finds a NUMREMISION with no VENTASENTREGA row for this branch
                        ' and an empty NROTIMBRADO, then stores that number. For example, if the
                        ' counter gives 41 and 41 and 42 are taken, the row gets 43. DETPC is then
                        ' set to @NUMREMISION, the number read before the batch, not to the one
                        ' the loop settled on.
                        sql = "declare  @EXISTE numeric(18), @CODENTREGA numeric(9),@CONDICION integer,@NUMEROCOMPROBANTE varchar(20), @NUMEROCOMPROBANTE1 varchar(20), @TIMBRADO char(3) " & vbCrLf & _
                        "set @CODENTREGA = (select isnull(max(codEntrega), 0) +1 from VENTASENTREGA) " & vbCrLf & _
                        "set @CONDICION = 10 " & vbCrLf & _
                        "set @TIMBRADO = '' " & vbCrLf & _
                        "set @NUMORDEN = (select isnull(D.ULTIMO + 1, 1) as ULTIMO " & vbCrLf & _
                        "from DETPC D where D.CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
                        "and D.CODSUCURSAL = " & codSucursal & " " & vbCrLf & _
                        "and D.IP = @IP and D.CODCOMPROBANTE = " & CodComprobante & " ) " & vbCrLf & _
                        "while @CONDICION = 10   " & vbCrLf & _
                        vbTab & "begin " & vbCrLf & _
                        "      set @NUMEROCOMPROBANTE1 = rtrim(@NUMORDEN)  " & vbCrLf & _
                        vbTab & vbTab & "select @EXISTE= isnull(max(CODENTREGA),0) from VENTASENTREGA  " & vbCrLf & _
                        "       where NUMREMISION = @NUMEROCOMPROBANTE1 " & vbCrLf & _
                        "       and CODSUCURSAL = " & codSucursal & " " & vbCrLf & _
                        "       AND NROTIMBRADO= @TIMBRADO " & vbCrLf & _
                        vbTab & vbTab & "if @EXISTE = 0  " & vbCrLf & _
                        vbTab & vbTab & vbTab & "begin " & vbCrLf & _
                        vbTab & vbTab & vbTab & vbTab & "set @NUMEROCOMPROBANTE = @NUMEROCOMPROBANTE1  " & vbCrLf & _
                        vbTab & vbTab & vbTab & vbTab & "set @CONDICION = 20  " & vbCrLf & _
                        vbTab & vbTab & vbTab & "end " & vbCrLf & _
                        vbTab & vbTab & "else " & vbCrLf & _
                        vbTab & vbTab & vbTab & "begin " & vbCrLf & _
                        vbTab & vbTab & vbTab & vbTab & "set @NUMORDEN = @NUMORDEN + 1  " & vbCrLf & _
                        vbTab & vbTab & vbTab & "end " & vbCrLf & _
                        vbTab & "end " & vbCrLf & _
                        "set @NUMORDEN = @NUMEROCOMPROBANTE " & vbCrLf & _
                        "insert into VENTASENTREGA(CODENTREGA, CODVENTA, CODPRODUCTO, CANTIDAD, " & vbCrLf & _
                        "CODSUCURSAL, FECHAENTREGA, CODUSUARIO, CODEMPRESA, " & vbCrLf & _
                        "FECGRA, NUMREMISION, FECHATERMINO, CODVEHICULO, " & vbCrLf & _
                        "CODCHOFER, OBSERVACION, CODCOMPROBANTE, CODORDENTRANSFER, NROFACTFLETE, KMSRECORRIDOS, PRECIOFLETE, IVAFLETE) " & vbCrLf & _
                        "values(@CODENTREGA, " & codVenta & "," & codigo_producto & ", @CANTIDAD, " & vbCrLf & _
                        "" & codigo_sucursal & ", @FECHAENTREGA, " & codUsuario & ", " & codEmpresa & ", " & vbCrLf & _
                        "'" & strFecha & " ', @NUMORDEN , @FECHATERMINO, " & f & ", " & vbCrLf & _
                        "" & d & ", @OBSERVACION ," & comprobante_remision & ", @ORDENTRANSFER,@NROFACTFLETE, " & vbCrLf & _
                        " @KMSRECORRIDOS, @PRECIOFLETE ,@IVAFLETE) " & vbCrLf & _
                        "update DETPC set ULTIMO = @NUMREMISION " & vbCrLf & _
                        "where IP = @IP and CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
                        "and CODSUCURSAL = " & codSucursal & " and CODCOMPROBANTE = " & CodComprobante & " " & vbCrLf & _
                        "select @CODENTREGA as CODIGO1 "
                    Else
                        ' Later rows get their own CODENTREGA as max+1 and insert with @NUMORDEN
                        ' as returned by the first batch. DETPC is left unchanged.
                        sql = "declare @CODENTREGA1 numeric(9) " & vbCrLf & _
                        "set @CODENTREGA1 = (select isnull(max(codEntrega), 0) +1 from VENTASENTREGA) " & vbCrLf & _
                        "insert into VENTASENTREGA(CODENTREGA, CODVENTA, CODPRODUCTO, CANTIDAD, " & vbCrLf & _
                        "CODSUCURSAL, FECHAENTREGA, CODUSUARIO, CODEMPRESA, " & vbCrLf & _
                        "FECGRA, NUMREMISION, FECHATERMINO, CODVEHICULO, " & vbCrLf & _
                        "CODCHOFER, OBSERVACION, CODCOMPROBANTE, CODORDENTRANSFER, NROFACTFLETE, KMSRECORRIDOS, PRECIOFLETE, IVAFLETE) " & vbCrLf & _
                        "values(@CODENTREGA1, " & codVenta & "," & codigo_producto & ", @CANTIDAD, " & vbCrLf & _
                        "" & codigo_sucursal & ", @FECHAENTREGA, " & codUsuario & ", " & codEmpresa & ", " & vbCrLf & _
                        "'" & strFecha & " ', @NUMORDEN , @FECHATERMINO, " & f & ", " & vbCrLf & _
                        "" & d & ", @OBSERVACION ," & comprobante_remision & ", @ORDENTRANSFER,@NROFACTFLETE, " & vbCrLf & _
                        " @KMSRECORRIDOS, @PRECIOFLETE ,@IVAFLETE) " & vbCrLf & _
                        "select @CODENTREGA1 as CODIGO1 "
                    End If
                    'Fin Insert en BD
                    cmd.CommandText = sql
                    ' The previous reader must be closed first because the connection runs one
                    ' open reader at a time. Output values such as @NUMORDEN are also filled in
                    ' only once their reader closes, which is how later batches see the number.
                    dr.Close()
                    dr = cmd.ExecuteReader()
                End If
                'fin if pregunta cantidades maximas para entregar
            Next
            '**********************************************************
            'Obtenemos el codigo de la entrega
            '**********************************************************
            Try
                ' Only the last executed batch's reader is read, so the code returned belongs to
                ' the last inserted row. If no row qualified, dr is still the reader closed after
                ' the counter read, HasRows throws, and the handler rolls back and returns 0.
                If dr.HasRows Then
                    dr.Read()
                    codigoEntrega = dr.Item("CODIGO1")
                    conf = True
                    dr.Close()
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
                dr.Close()
                If trans.Connection IsNot Nothing Then
                    trans.Rollback()
                End If
                ser.Cerrar(cnn)
                Return 0
            End Try
        End If
        ' conf is already True after a successful counter read, so with NuevaEntrega False the
        ' transaction commits with nothing inserted.
        If conf = False Then
            ser.Cerrar(cnn)
            Return 0
        Else
            ' All inserts and the DETPC update become permanent together here.
            trans.Commit()
            ser.Cerrar(cnn)
            Return codigoEntrega
        End If
    End Function

    Public Function insertar20082018(ByVal codVenta As Long, ByVal codEmpresa As Long, ByVal codSucursal As Long, ByVal CodComprobante As Integer, ByVal codUsuario As Long, _
                               ByVal fechaEntrega As String, ByVal detalles As DataTable, ByVal codigo_ip As String, _
                               ByVal NuevaEntrega As Boolean, ByVal NumeroRemision As String, ByVal FechaTermino As String, _
                               ByVal codVehiculo As Long, ByVal codChofer As Long, ByVal direccion As String, _
                               ByVal codcomprobante_remision As Long, ByVal codigo_ordentransfer As String, _
                               ByVal nroFactFlete As String, ByVal kmsRecorridos As String, ByVal precioFlete As String, ByVal ivaFlete As String, ByVal NroTimbrado As String) As Long
        Dim cmd As New SqlCommand
        Dim trans As SqlTransaction
        Dim codigo_sucursal As Integer
        Dim codigo_producto As Long
        Dim cantidad_entregada As String
        Dim cantidadEntregada As Decimal
        Dim cantidadAEntregar As Decimal
        Dim cantidad_a_entregar As String
        Dim totalEntrega As Decimal
        Dim cantidadVentas As Decimal
        Dim codigoEntrega As String
        Dim c As Integer
        Dim numero_conta As String
        Dim d As String
        Dim f As String
        Dim p As String
        Dim comprobante_remision As String
        Dim conf As Boolean = False

        '********************
        'Generar numeracion
        '********************
        ser = New ABD
        cnn = New SqlConnection
        cnn = ser.Abrir()
        trans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "EntregaMercaderia")
        cmd.Connection = cnn
        cmd.Transaction = trans

        b = Format(Now, "dd/MM/yyyy")
        b = DateTime.Parse(Now, formato)
        strFecha = b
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

        If CodComprobante = 0 Then
            fechaEntrega = Now.ToShortDateString
            FechaTermino = Now.ToShortDateString
            p = "NULL"
            d = "NULL"
            f = "NULL"
        Else
            p = NumeroRemision
            d = codChofer
            f = codVehiculo
        End If
        comprobante_remision = codcomprobante_remision
        If codcomprobante_remision = 0 Then
            comprobante_remision = "NULL"
        End If
        If codigo_ordentransfer = "0" Then
            codigo_ordentransfer = "null"
        End If
        sql = ""
        sql = "select isnull(D.ULTIMO + 1, 1) as ULTIMO " & vbCrLf & _
            "from DETPC D where D.CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
            "and D.CODSUCURSAL = " & codSucursal & " " & vbCrLf & _
            "and D.IP = @IP and D.CODCOMPROBANTE = " & CodComprobante & " "
        cmd.Parameters.AddWithValue("@IP", If(codigo_ip, ""))
        Try
            cmd.CommandText = sql
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                dr.Read()
                numero_conta = dr.Item("ULTIMO")
                conf = True
                ' The reader is closed only when the counter returned a row. With no DETPC row it
                ' stays open, the first insert batch fails, and the handler below rolls back and
                ' returns 0.
                dr.Close()
            End If
        Catch ex As SqlException
            If trans.Connection IsNot Nothing Then
                MsgBox(ex.ToString)
                Return 0
            End If
        End Try
        If numero_conta <> p Then
            p = numero_conta
        End If
        cmd.Parameters.AddWithValue("@FECHAENTREGA", " " & fechaEntrega)
        cmd.Parameters.AddWithValue("@FECHATERMINO", If(FechaTermino, ""))
        cmd.Parameters.AddWithValue("@OBSERVACION", If(direccion, ""))
        cmd.Parameters.AddWithValue("@NUMREMISION", If(p, ""))
        cmd.Parameters.AddWithValue("@ORDENTRANSFER", ValorNulo(codigo_ordentransfer))
        cmd.Parameters.AddWithValue("@NROFACTFLETE", ValorNulo(nroFactFlete))
        cmd.Parameters.AddWithValue("@KMSRECORRIDOS", ValorNulo(kmsRecorridos))
        cmd.Parameters.AddWithValue("@PRECIOFLETE", ValorNulo(precioFlete))
        cmd.Parameters.AddWithValue("@IVAFLETE", ValorNulo(ivaFlete))
        '*************************************
        'Fin Generacion de Numeracion
        '*************************************
        If NuevaEntrega Then
            ' If no detail row qualifies, this Maximo-based value is what gets returned even
            ' though nothing was inserted.
            codigoEntrega = sentFuncion.Maximo("CODENTREGA", "VENTASENTREGA") + 1
            For c = 0 To detalles.Rows.Count - 1
                codigo_producto = detalles.Rows(c).Item("CodProducto")
                cantidadEntregada = detalles.Rows(c).Item("CantidadEntregada")
                cantidad_entregada = detalles.Rows(c).Item("CantidadEntregada")
                cantidadAEntregar = detalles.Rows(c).Item("CantidadAEntregar")
                cantidad_a_entregar = detalles.Rows(c).Item("CantidadAEntregar")
                totalEntrega = detalles.Rows(c).Item("TotalEntrega")
                cantidadVentas = detalles.Rows(c).Item("CantidadVentas")
                codigo_sucursal = detalles.Rows(c).Item("Sucursal")
                If cantidadVentas >= (cantidadEntregada + totalEntrega) And cantidadEntregada > 0 Then
                    cantidad_entregada = cantidad_entregada.Replace(".", "")
                    cantidad_entregada = cantidad_entregada.Replace(",", ".")
                    cantidad_a_entregar = cantidad_a_entregar.Replace(".", "")
                    cantidad_a_entregar = cantidad_a_entregar.Replace(",", ".")
                    If cmd.Parameters.Contains("@CANTIDAD") Then
                        cmd.Parameters("@CANTIDAD").Value = cantidad_a_entregar
                    Else
                        cmd.Parameters.AddWithValue("@CANTIDAD", cantidad_a_entregar)
                    End If
                    sql = ""
                    ' Each batch computes its CODENTREGA as max+1 inside the transaction, so every
                    ' row gets a new code, while DETPC is rewritten to the same @NUMREMISION each
                    ' time.
                    sql = "declare @NUMERO numeric(18), @CODENTREGA numeric(9) " & vbCrLf & _
                    "set @CODENTREGA = (select isnull(max(codEntrega), 0) +1 from VENTASENTREGA) " & vbCrLf & _
                    "set @NUMERO = (select isnull(D.ULTIMO + 1, 1) as ULTIMO " & vbCrLf & _
                    "from DETPC D where D.CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
                    "and D.CODSUCURSAL = " & codSucursal & " " & vbCrLf & _
                    "and D.IP = @IP and D.CODCOMPROBANTE = " & CodComprobante & " ) " & vbCrLf & _
                    "insert into VENTASENTREGA(CODENTREGA, CODVENTA, CODPRODUCTO, CANTIDAD, " & vbCrLf & _
                    "CODSUCURSAL, FECHAENTREGA, CODUSUARIO, CODEMPRESA, " & vbCrLf & _
                    "FECGRA, NUMREMISION, FECHATERMINO, CODVEHICULO, " & vbCrLf & _
                    "CODCHOFER, OBSERVACION, CODCOMPROBANTE, CODORDENTRANSFER, NROFACTFLETE, KMSRECORRIDOS, PRECIOFLETE, IVAFLETE) " & vbCrLf & _
                    "values(@CODENTREGA, " & codVenta & "," & codigo_producto & ", @CANTIDAD, " & vbCrLf & _
                    "" & codigo_sucursal & ", @FECHAENTREGA, " & codUsuario & ", " & codEmpresa & ", " & vbCrLf & _
                    "'" & strFecha & " ', @NUMREMISION, @FECHATERMINO, " & f & ", " & vbCrLf & _
                    "" & d & ", @OBSERVACION ," & comprobante_remision & ", @ORDENTRANSFER,@NROFACTFLETE, " & vbCrLf & _
                    " @KMSRECORRIDOS, @PRECIOFLETE ,@IVAFLETE) " & vbCrLf & _
                    "update DETPC set ULTIMO = @NUMREMISION " & vbCrLf & _
                    "where IP = @IP and CODEMPRESA = " & codEmpresa & " " & vbCrLf & _
                    "and CODSUCURSAL = " & codSucursal & " and CODCOMPROBANTE = " & CodComprobante & " " & vbCrLf & _
                    "select @CODENTREGA as CODIGO "
                    'Fin Insert en BD
                    Try
                        cmd.CommandText = sql
                        ' A failure on any row rolls back the rows already inserted in this call,
                        ' because they all share the transaction.
                        dr = cmd.ExecuteReader()
                        If dr.HasRows Then
                            dr.Read()
                            ' Each row's code overwrites the previous one, so the last qualifying
                            ' row's CODENTREGA is returned.
                            codigoEntrega = dr.Item("CODIGO")
                            conf = True
                            dr.Close()
                        End If
                    Catch ex As Exception
                        MsgBox(ex.ToString)
                        dr.Close()
                        If trans.Connection IsNot Nothing Then
                            trans.Rollback()
                        End If
                        ser.Cerrar(cnn)
                        Return 0
                    End Try
                End If
            Next
        End If
        ' conf is False only when the counter read found no row; in that case nothing is committed
        ' and 0 is returned.
        If conf = False Then
            ser.Cerrar(cnn)
            Return 0
        Else
            ' Commits every row's insert and DETPC update together, then returns the last code
            ' read.
            trans.Commit()
            Return codigoEntrega
        End If
    End Function
End Class
