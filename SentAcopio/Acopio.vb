' Handles the database work for cheque debits and for acopio groupings of orders. Insertar writes
' a DEBITOS row, can also advance the CHEQUERA counter, adds one ORDENPAGOCHEQUE row per
' order-detail row and records an audit movement, all inside one SQL transaction that is committed
' or rolled back as a unit. The remaining methods are reads: balances already applied to an order
' or purchase, detail lines per debit, acopio headers and their orders, orders still pending,
' active vendors and branch stock. Most methods share the class fields sql, cnn, cmd, dr and da,
' and several clear and refill a cached DataTable and return that same instance, so a later call
' overwrites what an earlier call returned. Methods that return a SqlDataReader leave it open, and
' the caller must close it.
Imports System.Data.Sqlclient
Imports BD
Imports System.Globalization

''' <summary>
''' Every method writes the shared sql field, and most write cnn, cmd, dr or da as well, so two
''' calls overlapping on one instance would overwrite each other's command text and readers.
''' </summary>
Public Class Acopio

    Private sql As String
    ''' <summary>
    ''' Replaced again in CargarVendedores. RecorrerCodigo, RecorrerDescripcion, RecorrerDetalle and
    ''' Producto_Sucursal use it to open and close sqlc. DsRecorrerCodigo and DsRecorrerDescripcion
    ''' declare a local ser that hides this field.
    ''' </summary>
    Private ser As New ABD
    ''' <summary>
    ''' The one connection shared by the four methods that call ser.Abrir(sqlc), so only one of them
    ''' can be using it at a time.
    ''' </summary>
    Private sqlc As SqlConnection
    ''' <summary>
    ''' Supplies Maximo, used to derive the next debit code, and Descripcion_Tabla, used to turn
    ''' codes into descriptions for the audit text.
    ''' </summary>
    Private sentfuncion As New Funcion.Funcion
    Private auditoria As New SentAuditoria.Auditoria

    ''' <summary>
    ''' RecorrerCodigo, RecorrerDescripcion, RecorrerDetalle and Producto_Sucursal reuse this
    ''' instance by changing Connection and CommandText. Other methods replace it with a new
    ''' command, and Insertar uses a local one of the same name.
    ''' </summary>
    Private cmd As New SqlCommand
    Private ds As DataSet
    Private dr As SqlDataReader
    Private dar As SqlDataReader
    Private da As SqlDataAdapter

    Private cnn As SqlConnection
    Private myTrans As SqlTransaction

    ''' <summary>
    ''' Returned by RecorrerCodigo and cleared on each call, so callers keep a reference to a table
    ''' that the next call empties and refills.
    ''' </summary>
    Private dtCodigo As DataTable
    ''' <summary>
    ''' DsConciliar replaces this with a fresh unnamed table on every call, so earlier results stay
    ''' untouched.
    ''' </summary>
    Private dtCodigo2 As DataTable
    Dim i As Integer
    Dim strFecha As String
    ''' <summary>
    ''' The es-PY culture, used to parse the current time inside Insertar.
    ''' </summary>
    Private formato As New CultureInfo("es-PY", True)
    Private fecha As Date
    Private b As Date
    ''' <summary>
    ''' Filled by RecorrerDescripcion and RecorrerDetalle respectively and cleared on each call, in
    ''' the same way as dtCodigo.
    ''' </summary>
    Private dtDescripcion As DataTable
    Private dtDetalle As DataTable

    ''' <summary>
    ''' Filled and returned by DsDetalle. Inside Insertar, a parameter with the same name hides this
    ''' field.
    ''' </summary>
    Private detordenpago As New DataTable("DETALLE")
    Private detOrdenes As New DataTable("DETALLE")

    Public Sub New()
        ser = New ABD

        dtCodigo = New DataTable("CODIGO")
        dtCodigo2 = New DataTable("DETALLE")
        dtDescripcion = New DataTable("DESCRIPCION")
        dtDetalle = New DataTable("DETALLE")

        sqlc = New SqlConnection
    End Sub

    ''' <summary>
    ''' Returns True only after the commit. Any exception rolls back everything written so far and
    ''' returns False. Each row of detordenpago must have the columns IMPORTE, IMPORTEPAGO and
    ''' nrorden. The amount strings in those rows are expected in the es-PY format. With impchq = 1
    ''' the chequera counter is also advanced.
    ''' </summary>
    Public Function Insertar(ByVal Codbanco As Long, ByVal numcuenta As String, ByVal numboleta As Long, ByVal CodtipoDebito As Long, ByVal FECHA As String, ByVal Importe As String, ByVal numcedula As String, ByVal nombre As String, ByVal apellido As String, ByVal autorizado As String, ByVal CIAutorizado As String, ByVal nombrebene As String, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal codusuario As Integer, ByVal codempresa As Integer, ByVal tipocheque As Integer, ByVal fechavencimiento As String, ByVal debitado As Integer, ByVal detordenpago As DataTable, ByVal codmoneda As String, ByVal codsucursal As Long, ByVal impchq As Long) As Boolean
        cnn = New SqlConnection
        Dim bd As New ABD
        cnn = bd.Abrir()
        Dim cmd As SqlCommand = cnn.CreateCommand()
        Dim CodDebs As Long
        ' The new debit code is MAX+1, read through sentfuncion before the transaction begins. For
        ' example, if the highest codDebito is 57, the debit is stored as 58.
        CodDebs = sentfuncion.Maximo("codDebito", "Debitos") + 1
        Dim codigoafec As Long
        b = Date.Parse(Now, formato)
        strFecha = b
        'TRANSACCION ------------------------------------------------

        myTrans = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "DebitosInsertar")
        ' SqlClient rejects a command on a connection with a pending local transaction unless the
        ' command is enlisted in that transaction, so both the connection and the transaction must
        ' be set before the first Execute.
        cmd.Connection = cnn
        cmd.Transaction = myTrans

        Try
            'cabecera de la tabla

            sql = ""
            ' The batch stores the next cheque number in @NUMERO: ULTIMONUMERO+1, or 1 when
            ' ULTIMONUMERO is NULL. It then writes that number back to the matching CHEQUERA row.
            ' For example, ULTIMONUMERO 120 becomes 121. NUMBOLETA is still taken from the
            ' numboleta argument, not from @NUMERO.
            If impchq = 1 Then
                sql = "DECLARE @NUMERO numeric(9) " & vbCrLf &
                    "set @NUMERO = (SELECT " & vbCrLf &
                    "isnull(D.ULTIMONUMERO+1,1) AS ULTIMO " & vbCrLf &
                        "FROM CHEQUERA D WHERE D.codempresa = " & codempresa & " " & vbCrLf &
                            "And D.NUMCUENTA = @numcuenta " & vbCrLf &
                                "AND D.CODTIPOCHEQUE = " & tipocheque & " AND D.CODBANCO = " & Codbanco & ") " & vbCrLf &
           "INSERT INTO DEBITOS (CODDEBITO, NUMCUENTA, CODBANCO, CODTIPODEBITO, NUMBOLETA, FECHA, IMPORTE, NUMCEDULA, NOMBRE, APELLIDO, AUTORIZADO, CIAUTORIZADO, " & vbCrLf &
           " NOMBREBENE, COTIZACION1, COTIZACION2, CODUSUARIO, CODEMPRESA, FECGRA, CODTIPOCHEQUE, FECHAVENCIMIENTO, DEBITADO, ANULADO) " & vbCrLf &
           " VALUES ( " & CodDebs & " , @numcuenta, " & Codbanco & " , " & CodtipoDebito & " , " & numboleta & ", @fecha, @importe, @numcedula, " & vbCrLf &
           "@nombre, @apellido, @autorizado, @ciautorizado, @nombrebene, " & vbCrLf &
           " @cotizacion1, @cotizacion2, " & codusuario & ", " & codempresa & ", GETDATE (), " & tipocheque & ",  " & vbCrLf &
           " @fechavencimiento, " & debitado & ", 0)" & vbCrLf &
           "UPDATE CHEQUERA SET ULTIMONUMERO =  @numero " & vbCrLf &
           "WHERE CODTIPOCHEQUE = " & tipocheque & " AND CODEMPRESA = " & codempresa & " " & vbCrLf &
           "AND NUMCUENTA = @numcuenta AND CODBANCO = " & Codbanco & ""
            Else
                ' Uses the same INSERT as the branch above but has no CHEQUERA UPDATE, so the
                ' @NUMERO computed here is not stored anywhere.
                sql = "DECLARE @NUMERO numeric(9) " & vbCrLf &
                   "set @NUMERO = (SELECT " & vbCrLf &
                   "isnull(D.ULTIMONUMERO+1,1) AS ULTIMO " & vbCrLf &
                       "FROM CHEQUERA D WHERE D.codempresa = " & codempresa & " " & vbCrLf &
                           "And D.NUMCUENTA = @numcuenta " & vbCrLf &
                               "AND D.CODTIPOCHEQUE = " & tipocheque & " AND D.CODBANCO = " & Codbanco & ") " & vbCrLf &
               "INSERT INTO DEBITOS (CODDEBITO, NUMCUENTA, CODBANCO, CODTIPODEBITO, NUMBOLETA, FECHA, IMPORTE, NUMCEDULA, NOMBRE, APELLIDO, AUTORIZADO, CIAUTORIZADO, " & vbCrLf &
               " NOMBREBENE, COTIZACION1, COTIZACION2, CODUSUARIO, CODEMPRESA, FECGRA, CODTIPOCHEQUE, FECHAVENCIMIENTO, DEBITADO, ANULADO) " & vbCrLf &
               " VALUES ( " & CodDebs & " , @numcuenta, " & Codbanco & " , " & CodtipoDebito & " , " & numboleta & ", @fecha, @importe, @numcedula, " & vbCrLf &
               "@nombre, @apellido, @autorizado, @ciautorizado, @nombrebene, " & vbCrLf &
               " @cotizacion1, @cotizacion2, " & codusuario & ", " & codempresa & ", GETDATE (), " & tipocheque & ", " & vbCrLf &
               " @fechavencimiento, " & debitado & ", 0)"
            End If
            cmd.CommandText = sql
            ' A Nothing value in AddWithValue leaves the parameter without a value, and SQL Server
            ' then reports it as not supplied. Each string is therefore replaced with "" when it
            ' is Nothing.
            cmd.Parameters.AddWithValue("@numcuenta", If(numcuenta, ""))
            cmd.Parameters.AddWithValue("@fecha", If(FECHA, ""))
            cmd.Parameters.AddWithValue("@importe", If(Importe, ""))
            cmd.Parameters.AddWithValue("@numcedula", If(numcedula, ""))
            cmd.Parameters.AddWithValue("@nombre", If(nombre, ""))
            cmd.Parameters.AddWithValue("@apellido", If(apellido, ""))
            cmd.Parameters.AddWithValue("@autorizado", If(autorizado, ""))
            cmd.Parameters.AddWithValue("@ciautorizado", If(CIAutorizado, ""))
            cmd.Parameters.AddWithValue("@nombrebene", If(nombrebene, ""))
            cmd.Parameters.AddWithValue("@cotizacion1", If(cotizacion1, ""))
            cmd.Parameters.AddWithValue("@cotizacion2", If(cotizacion2, ""))
            cmd.Parameters.AddWithValue("@fechavencimiento", If(fechavencimiento, ""))
            ' If the header batch throws, the outer Catch rolls back and no detail rows are
            ' written.
            cmd.ExecuteNonQuery()

            Dim Importe2 As String
            Dim ImporteP As String
            ' An empty detail table still commits a debit header and an audit entry, with zero
            ' ORDENPAGOCHEQUE rows.
            For i As Integer = 0 To detordenpago.Rows.Count - 1

                ' Converts an es-PY amount to the invariant format. Removing the thousands dots
                ' and then turning the decimal comma into a dot makes "1.234.567,50" into
                ' "1234567.50".
                Importe2 = detordenpago.Rows(i).Item("IMPORTE")
                Importe2 = Importe2.Replace(".", "")
                Importe2 = Importe2.Replace(",", ".")

                ImporteP = detordenpago.Rows(i).Item("IMPORTEPAGO")
                ImporteP = ImporteP.Replace(".", "")
                ImporteP = ImporteP.Replace(",", ".")

                sql = ""
                ' The next CODAFECTADA is read inside the same transaction, so it already counts
                ' the rows this loop inserted earlier. Consecutive detail rows therefore get, for
                ' example, 41 and then 42.
                sql = "SELECT MAX(CODAFECTADA)AS MAXAFECTADA FROM ORDENPAGOCHEQUE"
                cmd.CommandText = sql
                dr = cmd.ExecuteReader
                Try
                    dr.Read()
                    ' When ORDENPAGOCHEQUE is empty, MAX returns NULL and adding 1 to it throws.
                    ' The empty Catch swallows the error and codigoafec keeps its value, which is
                    ' 0 on the first pass.
                    codigoafec = dr("MAXAFECTADA") + 1
                Catch

                Finally
                    ' The reader must be closed before the INSERT below, because the connection
                    ' allows only one open reader per command at a time.
                    dr.Close()
                    ' Turns the 0 left by an empty table into 1, so the first row ever stored gets
                    ' CODAFECTADA 1.
                    If codigoafec = 0 Then
                        codigoafec = 1
                    End If
                End Try

                sql = ""
                sql = "INSERT INTO ORDENPAGOCHEQUE(CODAFECTADA, CODDEBITO, NROORDEN, CODEMPRESA, " & vbCrLf &
                      "CODMONEDA, COTIZACION1, COTIZACION2, IMPORTE, IMPORTEPAGO) " & vbCrLf &
                      "VALUES (" & codigoafec & ", " & CodDebs & ", @nroorden, " & vbCrLf &
                      "" & codempresa & ", @codmoneda, " & vbCrLf &
                      "@cotizacion1, @cotizacion2, " & vbCrLf &
                      "@importe, @importepago)"
                cmd.CommandText = sql
                ' Removes the header parameters, and on later passes the previous row's
                ' parameters, so each parameter name is added only once.
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@nroorden", detordenpago.Rows(i).Item("nrorden"))
                cmd.Parameters.AddWithValue("@codmoneda", If(codmoneda, ""))
                cmd.Parameters.AddWithValue("@cotizacion1", If(cotizacion1, ""))
                cmd.Parameters.AddWithValue("@cotizacion2", If(cotizacion2, ""))
                cmd.Parameters.AddWithValue("@importe", Importe2)
                cmd.Parameters.AddWithValue("@importepago", ImporteP)
                cmd.ExecuteNonQuery()

            Next

            ' The audit call receives cmd still bound to the open transaction, so the command is
            ' first emptied of the last detail row's parameters.
            cmd.Parameters.Clear()

            'AUDITORIA 
            auditoria.InsertarMovimiento("Carga de Cheques",
                                    sentfuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codsucursal, codempresa),
                                         "Tipo Débito = " & sentfuncion.Descripcion_Tabla("DESTIPODEBITO", "TIPODEBITO", "CODTIPODEBITO", CodtipoDebito, codempresa) & " Beneficiario = " & nombrebene & " Tipo de Cheque = " & sentfuncion.Descripcion_Tabla("DESTIPOCHEQUE", "TIPOCHEQUE", "CODTIPOCHEQUE", tipocheque, codempresa),
                                    numboleta & " Cuenta = " & numcuenta & " Banco = " & sentfuncion.Descripcion_Tabla("DESBANCO", "BANCO", "CODBANCO", Codbanco, codempresa) & " Fecha Vencimiento = " & fechavencimiento,
                                    sentfuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codmoneda, codempresa),
                                    cotizacion1,
                                    cotizacion2,
                                    FECHA,
                                    FECHA,
                                    "",
                                    Importe, detordenpago.Rows.Count, 1, 0, 0, codusuario, codempresa, cmd)

            ' Reached only after the header, every detail row and the audit call have succeeded.
            myTrans.Commit()
            Return True
        Catch ex As Exception
            ' Rolls back using the name given to BeginTransaction. If that rollback throws a
            ' SqlException, the method still returns False.
            MsgBox(ex.ToString)
            Try
                myTrans.Rollback("DebitosInsertar")
            Catch exRollback As SqlException
                If myTrans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' Closes the connection on every path, including both Return statements.
            bd.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Returns every debit of the company with its bank number. The comma join with BANCO drops
    ''' debits whose CODBANCO has no BANCO row. If Fill fails, the message is shown and the new,
    ''' possibly empty DataSet is returned.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal cod_empresa As Long) As DataSet
        cnn = New SqlConnection
        Dim ser As New ABD
        cnn = ser.Abrir()
        da = New SqlDataAdapter
        Try
            sql = "SELECT RTRIM(D.CODDEBITO) As CODDEBITO, D.CODBANCO, RTRIM(B.NUMBANCO) AS NUMBANCO FROM Debitos D, BANCO B WHERE D.CODEMPRESA = " & cod_empresa & " AND D.CODBANCO=B.CODBANCO"
            da = New SqlDataAdapter(sql, cnn)
            ds = New DataSet
            da.Fill(ds)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' The join on ACOPIODETALLE yields one row per detail line, each repeating the same header. An
    ''' acopio with no detail lines, or one without a matching comprobante or vendor, returns an
    ''' empty table. There is no Catch, so errors reach the caller after the connection is closed.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As String, ByVal codigo_empresa As Long) As DataSet
        cnn = New SqlConnection
        Dim ser As New ABD
        cnn = ser.Abrir()
        da = New SqlDataAdapter
        sql = ""
        sql = "SELECT RTRIM(A.CODACOPIO) AS CODACOPIO, RTRIM(A.NUMACOPIO) AS NUMACOPIO, " & vbCrLf &
              " RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, " & vbCrLf &
              " RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, " & vbCrLf &
              " RTRIM(VD.NUMVENDEDOR) AS NUMVENDEDOR, RTRIM(VD.DESVENDEDOR) AS DESVENDEDOR, " & vbCrLf &
              " ISNULL(CONVERT(VARCHAR(10),A.FECHAACOPIO,103),'') AS FECHAACOPIO " & vbCrLf &
              " FROM ACOPIO A " & vbCrLf &
              " INNER JOIN ACOPIODETALLE AD ON AD.CODACOPIO = A.CODACOPIO " & vbCrLf &
              " INNER JOIN TIPOCOMPROBANTE TC ON A.CODCOMPROBANTE = TC.CODCOMPROBANTE " & vbCrLf &
              " INNER JOIN VENDEDOR VD ON A.CODVENDEDOR = VD.CODVENDEDOR " & vbCrLf &
              " WHERE A.CODACOPIO = @codigo AND A.CODEMPRESA = " & codigo_empresa & " "
        Try
            da = New SqlDataAdapter(sql, cnn)
            da.SelectCommand.Parameters.AddWithValue("@codigo", If(codigo_de_busqueda, ""))
            ds = New DataSet
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Sums what other debits, excluding codDebito, have already applied to order Nro_Orden,
    ''' counting only debits whose NUMBOLETA has no CHEQUEEMITIDO row. SUM ignores NULLs. Lines with
    ''' IMPORTEPAGO NULL and 300 give 300. Only when every IMPORTEPAGO is NULL does it fall back to
    ''' SUM(IMPORTE), so 500 and 500 give 1000. With no rows it returns "0".
    ''' </summary>
    Public Function SaldoOrdenPagoCheque(ByVal Nro_Orden As Long, ByVal codDebito As Long, ByVal empCodigo As Long) As String
        cnn = New SqlConnection
        Dim bd As New ABD
        cnn = bd.Abrir()
        sql = ""
        sql = " SELECT CASE WHEN SUM(C.IMPORTEPAGO) IS NULL " & vbCrLf &
              " THEN SUM(C.IMPORTE) " & vbCrLf &
              " ELSE ISNULL(SUM(C.IMPORTEPAGO),0) END AS CRED " & vbCrLf &
              " FROM ORDENPAGOCHEQUE C, DEBITOS D, ORDENPAGO OP " & vbCrLf &
              " WHERE C.CODDEBITO = D.CODDEBITO " & vbCrLf &
              " AND C.NROORDEN = OP.NROORDEN " & vbCrLf &
              " AND C.NROORDEN = " & Nro_Orden & "  " & vbCrLf &
              " AND C.CODEMPRESA = " & empCodigo & " " & vbCrLf &
              " AND C.CODDEBITO <> " & codDebito & " " & vbCrLf &
              " AND (SELECT COUNT(CE.NUMEROCHEQUE) " & vbCrLf &
              " FROM CHEQUEEMITIDO  CE " & vbCrLf &
              " WHERE CE.NUMEROCHEQUE = D.NUMBOLETA ) = 0 " & vbCrLf &
              " GROUP BY C.NROORDEN "
        cmd = New SqlCommand(sql, cnn)
        dr = cmd.ExecuteReader
        Try
            ' Because of GROUP BY there is at most one row, so the loop returns on its first pass.
            ' If an exception is caught, no Return is reached and the function yields Nothing.
            If dr.HasRows = True Then
                While dr.Read()
                    Return dr("CRED")
                End While
            Else
                Return "0"
            End If

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            dr.Close()
            bd.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' GROUP BY produces no row when the purchase has no PAGORETENFACTURA entries, which makes the
    ''' method return "0". Otherwise it returns the summed IMPORTMONEDACOMPRA converted to a string.
    ''' </summary>
    Public Function SaldoPagoRetenFactura(ByVal Codcompra As Long, ByVal empCodigo As Long) As String
        cnn = New SqlConnection
        Dim bd As New ABD
        cnn = bd.Abrir()
        sql = ""
        sql = "SELECT ISNULL(SUM(P.IMPMONEDACOMPRA),0) AS CRED " & vbCrLf &
              "FROM PAGORETENFACTURA P WHERE P.CODCOMPRA = " & Codcompra & " " & vbCrLf &
              "GROUP BY P.CODCOMPRA"
        cmd = New SqlCommand(sql, cnn)
        dr = cmd.ExecuteReader
        Try
            If dr.HasRows = True Then
                While dr.Read()
                    Return dr("CRED")
                End While
            Else
                Return "0"
            End If

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            dr.Close()
            bd.Cerrar(cnn)
        End Try
    End Function

    ''' <summary>
    ''' Returns an open reader over the ORDENPAGOCHEQUE lines of one debit. CloseConnection makes
    ''' the reader's Close also close cnn, so the caller must close it. The result has two columns
    ''' named NROORDEN, one from each joined table.
    ''' </summary>
    Public Function drDetalle(ByVal Codigo_Busqueda As Long) As SqlDataReader
        Dim bd As New ABD
        bd = New ABD
        cnn = bd.Abrir
        sql = ""
        sql = "SELECT OP.NROORDEN, OP.IMPORTE, O.NROORDEN, O.CODPROVEEDOR, P.NUMPROVEEDOR, " & vbCrLf &
              "RTRIM(P.APELLIDO)+', '+ RTRIM(P.NOMBRE) AS DESPRO " & vbCrLf &
              "FROM ORDENPAGOCHEQUE OP, ORDENPAGO O, PROVEEDOR P " & vbCrLf &
              "WHERE OP.NROORDEN = O.NROORDEN AND OP.CODEMPRESA = O.CODEMPRESA " & vbCrLf &
              "AND O.CODPROVEEDOR = P.CODPROVEEDOR " & vbCrLf &
              "AND OP.CODDEBITO = " & Codigo_Busqueda & " "

        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Return dr
        Finally
        End Try
    End Function


    ''' <summary>
    ''' Clears the shared detordenpago table and refills it with one row per order paid by the
    ''' debit, with IMPORTEPAGO NULL shown as 0. The same table instance is returned every time.
    ''' </summary>
    Public Function DsDetalle(ByVal Codigo_Busqueda As Long) As DataTable
        detordenpago.Rows.Clear()
        Dim bd As New ABD
        cnn = bd.Abrir()
        sql = ""
        sql = "SELECT P.NUMPROVEEDOR AS NUMPROVEEDOR, O.CODPROVEEDOR AS CODPROVEEDOR, " & vbCrLf &
              "RTRIM(P.APELLIDO)+', '+ RTRIM(P.NOMBRE) AS DESPROVEEDOR, " & vbCrLf &
              " OP.NROORDEN AS NROORDEN, " & vbCrLf &
              " ISNULL((SELECT NUMMONEDA FROM MONEDA WHERE CODMONEDA = O.CODMONEDA),'') AS NUMMONEDA, " & vbCrLf &
              " ISNULL(OP.IMPORTEPAGO,0) AS IMPORTEPAGO, " & vbCrLf &
              " OP.IMPORTE AS IMPORTE " & vbCrLf &
              "FROM ORDENPAGOCHEQUE OP, ORDENPAGO O, PROVEEDOR P " & vbCrLf &
              "WHERE OP.NROORDEN = O.NROORDEN AND OP.CODEMPRESA = O.CODEMPRESA " & vbCrLf &
              "AND O.CODPROVEEDOR = P.CODPROVEEDOR " & vbCrLf &
              "AND OP.CODDEBITO = " & Codigo_Busqueda & " "
        Try
            cmd = New SqlCommand(sql, cnn)
            da = New SqlDataAdapter(cmd)
            da.Fill(detordenpago)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            bd.Cerrar(cnn)
        End Try
        Return detordenpago
    End Function

    ''' <summary>
    ''' condicion is appended right after the company filter, so it must be empty or begin with "
    ''' AND". TOTALPEDIDO is exenta + gravada + IVA − descuento. For example, 100 + 200 + 20 − 10 =
    ''' 310. Any NULL term makes the total NULL.
    ''' </summary>
    Public Function DsConciliar(ByVal condicion As String, ByVal codempresa As Long, Optional ByVal codAcopio As Long = 0) As DataTable
        dtCodigo2 = New DataTable()

        dtCodigo2.Rows.Clear()
        Dim bd As New ABD
        cnn = bd.Abrir()
        sql = ""
        ' Without an acopio, the query lists only orders not yet marked as acopio (ACOPIO <> 1).
        If codAcopio = 0 Then
            sql = " SELECT P.CODPEDIDO AS CODPEDIDO, ISNULL(P.ACOPIO,0) AS ACOPIO," & vbCrLf &
                  " RTRIM(ISNULL(P.NUMPEDIDO,'')) AS NUMPEDIDO, " & vbCrLf &
                  " P.TOTALEXENTA + P.TOTALGRAVADA + P.TOTALIVA - P.TOTALDESCUENTO AS TOTALPEDIDO, " & vbCrLf &
                  " CONVERT(VARCHAR(10), P.FECHAPEDIDO,103) AS FECHAPEDIDO,  " & vbCrLf &
                  " RTRIM(ISNULL(M.APELLIDO,'')) + '' + RTRIM(ISNULL(M.NOMBRE,'')) AS CLIENTE, " & vbCrLf &
                  " P.CODVENDEDOR, VE.NUMVENDEDOR AS NUMVENDEDOR, VE.DESVENDEDOR AS DESVENDEDOR" & vbCrLf &
                  " FROM PEDIDO P " & vbCrLf &
                  " INNER JOIN CLIENTES M ON M.CODCLIENTE = P.CODCLIENTE " & vbCrLf &
                  " INNER JOIN VENDEDOR VE ON VE.CODVENDEDOR = P.CODVENDEDOR " & vbCrLf &
                  " WHERE ISNULL(P.ACOPIO,0) <> 1 AND P.CODEMPRESA = " & codempresa & condicion & " " & vbCrLf &
                  " ORDER BY DESVENDEDOR, CAST(NUMPEDIDO AS NUMERIC(18)) "

        Else

            ' With an acopio, the query lists its own orders, with no company or condicion filter,
            ' followed by every pending order. UNION ALL keeps both sets, and the single ORDER BY
            ' sorts the combined result by vendor and by NUMPEDIDO cast to a number. A non-numeric
            ' NUMPEDIDO makes that cast fail.
            sql = "SELECT P.CODPEDIDO AS CODPEDIDO, ISNULL(P.ACOPIO,0) AS ACOPIO, " & vbCrLf &
                  " RTRIM(ISNULL(P.NUMPEDIDO,'')) AS NUMPEDIDO, " & vbCrLf &
                  " P.TOTALEXENTA + P.TOTALGRAVADA + P.TOTALIVA - P.TOTALDESCUENTO AS TOTALPEDIDO, " & vbCrLf &
                  " CONVERT(VARCHAR(10), P.FECHAPEDIDO,103) AS FECHAPEDIDO,  " & vbCrLf &
                  " RTRIM(ISNULL(M.APELLIDO,'')) + '' + RTRIM(ISNULL(M.NOMBRE,'')) AS CLIENTE, " & vbCrLf &
                  " P.CODVENDEDOR, VE.NUMVENDEDOR AS NUMVENDEDOR, VE.DESVENDEDOR AS DESVENDEDOR, " & vbCrLf &
                  " CAST(NUMPEDIDO AS NUMERIC(18)) AS NRO_ORDEN " & vbCrLf &
                  " FROM PEDIDO P " & vbCrLf &
                  " INNER JOIN CLIENTES M ON M.CODCLIENTE = P.CODCLIENTE " & vbCrLf &
                  " INNER JOIN VENDEDOR VE ON VE.CODVENDEDOR = P.CODVENDEDOR " & vbCrLf &
                  " WHERE " & vbCrLf &
                  " P.CODPEDIDO IN (SELECT CODPEDIDO FROM ACOPIODETALLE WHERE CODACOPIO = '" & codAcopio & "' ) " & vbCrLf &
                  " UNION ALL " & vbCrLf &
                  " SELECT P.CODPEDIDO AS CODPEDIDO, ISNULL(P.ACOPIO,0) AS ACOPIO, " & vbCrLf &
                  " RTRIM(ISNULL(P.NUMPEDIDO,'')) AS NUMPEDIDO, " & vbCrLf &
                  " P.TOTALEXENTA + P.TOTALGRAVADA + P.TOTALIVA - P.TOTALDESCUENTO AS TOTALPEDIDO, " & vbCrLf &
                  " CONVERT(VARCHAR(10), P.FECHAPEDIDO,103) AS FECHAPEDIDO, " & vbCrLf &
                  " RTRIM(ISNULL(M.APELLIDO,'')) + '' + RTRIM(ISNULL(M.NOMBRE,'')) AS CLIENTE, " & vbCrLf &
                  " P.CODVENDEDOR, VE.NUMVENDEDOR AS NUMVENDEDOR, VE.DESVENDEDOR AS DESVENDEDOR, " & vbCrLf &
                  " CAST(NUMPEDIDO AS NUMERIC(18)) AS NRO_ORDEN " & vbCrLf &
                  " FROM PEDIDO P " & vbCrLf &
                  " INNER JOIN CLIENTES M ON M.CODCLIENTE = P.CODCLIENTE " & vbCrLf &
                  " INNER JOIN VENDEDOR VE ON VE.CODVENDEDOR = P.CODVENDEDOR " & vbCrLf &
                  " WHERE " & vbCrLf &
                  " ISNULL(P.ACOPIO,0) <> 1 AND P.CODEMPRESA = " & codempresa & condicion & " " & vbCrLf &
                  " ORDER BY DESVENDEDOR, NRO_ORDEN "

        End If
        Try
            cmd = New SqlCommand(sql, cnn)
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo2)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            bd.Cerrar(cnn)
        End Try
        Return dtCodigo2
    End Function

    ''' <summary>
    ''' Generic single-value lookup. It returns the trimmed nombre_campo from the first row where
    ''' campo_buscado equals variable_ingresada within the company, with condicion appended as in
    ''' DsConciliar. The table and column arguments are placed directly into the SQL text, so they
    ''' must be valid identifiers.
    ''' </summary>
    Public Function rango2(ByVal nombre_campo As String, ByVal nombre_tabla As String, ByVal campo_buscado As String, ByVal variable_ingresada As String, ByVal codigo_empresa As Long, ByVal condicion As String) As String
        Dim bd As New ABD
        cnn = bd.Abrir()
        sql = ""
        sql = "SELECT rtrim(" & nombre_campo & ") AS rango2 FROM " & nombre_tabla & " where " & campo_buscado & " = @VALOR and codempresa = " & codigo_empresa & " " & condicion & " "

        Try
            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@VALOR", If(variable_ingresada, ""))
            dr = cmd.ExecuteReader
            Try
                dr.Read()
                ' When no row matches, reading the column throws and the Catch returns "0". Either
                ' way, the inner Finally closes the reader and the connection before the value
                ' reaches the caller.
                Return dr("rango2")
            Catch
                Return CType(0, String)
            Finally
                dr.Close()
                cnn.Close()
                bd.Cerrar(cnn)

            End Try
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Lists the acopio codes of the company for a branch and for the branches that belong to it.
    ''' With SucCodigo 3, the list covers acopios whose branch is 3 and those whose branch has
    ''' CODSUCURSALPERTENECE 3.
    ''' </summary>
    Public Function RecorrerCodigo(ByVal codEmpresa As Long, ByVal SucCodigo As Long) As DataTable
        ser.Abrir(sqlc)
        dtCodigo.Rows.Clear()
        sql = ""
        sql = "SELECT A.CODACOPIO " & vbCrLf &
              "FROM ACOPIO A " & vbCrLf &
              "JOIN SUCURSAL S ON S.CODSUCURSAL = A.CODSUCURSAL " & vbCrLf &
              "WHERE A.CODEMPRESA = " & codEmpresa
        sql = sql & " AND (A.CODSUCURSAL = " & SucCodigo & " OR S.CODSUCURSALPERTENECE = " & SucCodigo & " )"
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCodigo
    End Function

    ''' <summary>
    ''' The codPedido value is compared with A.CODACOPIO. The inner joins mean a missing
    ''' comprobante, vendor, branch, driver or detail line yields no rows. When rows exist, there is
    ''' one per detail line with the same header repeated.
    ''' </summary>
    Public Function RecorrerDescripcion(ByVal codPedido As Long) As DataTable
        ser.Abrir(sqlc)
        dtDescripcion.Rows.Clear()
        sql = ""
        sql = "SELECT RTRIM(A.CODACOPIO) AS CODACOPIO, RTRIM(A.NUMACOPIO) AS NUMACOPIO, " & vbCrLf &
              " A.CODCOMPROBANTE, RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, " & vbCrLf &
              " RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, A.CODVENDEDOR, " & vbCrLf &
              " RTRIM(VD.NUMVENDEDOR) AS NUMVENDEDOR, RTRIM(VD.DESVENDEDOR) AS DESVENDEDOR, " & vbCrLf &
              " A.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, " & vbCrLf &
              " RTRIM(S.DESSUCURSAL) AS DESSUCURSAL,  " & vbCrLf &
              " A.CODCHOFER, " & vbCrLf &
              " RTRIM(CH.NUMCHOFER) AS NUMCHOFER, RTRIM(CH.DESCHOFER) AS DESCHOFER, " & vbCrLf &
              " ISNULL(CONVERT(VARCHAR(10),A.FECHAACOPIO,103),'') AS FECHAACOPIO " & vbCrLf &
              " FROM ACOPIO A " & vbCrLf &
              " INNER JOIN ACOPIODETALLE AD ON AD.CODACOPIO = A.CODACOPIO " & vbCrLf &
              " INNER JOIN TIPOCOMPROBANTE TC ON A.CODCOMPROBANTE = TC.CODCOMPROBANTE " & vbCrLf &
              " INNER JOIN VENDEDOR VD ON A.CODVENDEDOR = VD.CODVENDEDOR " & vbCrLf &
              " INNER JOIN SUCURSAL S ON A.CODSUCURSAL = S.CODSUCURSAL " & vbCrLf &
              " INNER JOIN CHOFERES CH ON CH.CODCHOFER = A.CODCHOFER " & vbCrLf &
              " WHERE A.CODACOPIO = '" & codPedido & "'  "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function

    ''' <summary>
    ''' Lists the orders grouped in an acopio. The ORDER BY uses the source column DESVENDEDOR,
    ''' which is selected under the alias VENDEDOR, and then NUMPEDIDO as a number.
    ''' </summary>
    Public Function RecorrerDetalle(ByVal codAcopio As Long) As DataTable
        ser.Abrir(sqlc)
        dtDetalle.Rows.Clear()
        sql = ""
        sql = "SELECT P.CODPEDIDO AS CODPEDIDO, ISNULL(P.ACOPIO,0) AS ACOPIO," & vbCrLf &
              " RTRIM(ISNULL(P.NUMPEDIDO,'')) AS NUMPEDIDO, " & vbCrLf &
              " P.TOTALEXENTA + P.TOTALGRAVADA + P.TOTALIVA - P.TOTALDESCUENTO AS TOTALPEDIDO, " & vbCrLf &
              " CONVERT(VARCHAR(10), P.FECHAPEDIDO,103) AS FECHAPEDIDO,  " & vbCrLf &
              "(RTRIM(C.APELLIDO)+', ' + RTRIM(C.NOMBRE)) AS CLIENTE, RTRIM(VE.DESVENDEDOR) AS VENDEDOR " & vbCrLf &
              "FROM ACOPIODETALLE AD " & vbCrLf &
              "INNER JOIN PEDIDO P ON P.CODPEDIDO = AD.CODPEDIDO " & vbCrLf &
              " INNER JOIN CLIENTES C ON C.CODCLIENTE = P.CODCLIENTE " & vbCrLf &
              " INNER JOIN VENDEDOR VE ON VE.CODVENDEDOR = P.CODVENDEDOR " & vbCrLf &
              " WHERE AD.CODACOPIO = " & codAcopio & " " & vbCrLf &
              " order by DESVENDEDOR, CAST(NUMPEDIDO AS NUMERIC(18)) "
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
    ''' Returns an open reader over the branch's active vendors (ESTADO = 1), sorted by name.
    ''' Closing the reader also closes cnn because of CloseConnection. Errors are rethrown
    ''' unchanged.
    ''' </summary>
    Public Function CargarVendedores(ByVal Codigo_Empresa As Long, ByVal Codigo_Sucursal As Long) As SqlDataReader
        ser = New ABD
        cnn = ser.Abrir()
        sql = ""
        sql = "SELECT CODVENDEDOR, RTRIM(NUMVENDEDOR) as NUMVENDEDOR, RTRIM(DESVENDEDOR) as DESVENDEDOR " &
              " FROM VENDEDOR " &
              "WHERE CodEmpresa = " & Codigo_Empresa & " AND CODSUCURSALPERTENECE = " & Codigo_Sucursal & "  " &
              "AND ESTADO = 1 " &
              "ORDER BY DESVENDEDOR "
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Return dr
        Catch
            Throw
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Returns an open reader on the shared sqlc and cmd without CloseConnection. The caller must
    ''' close it before any other sqlc-based method runs. If there is no PRODUCTOSUCURSAL row for
    ''' the pair, the reader simply has no rows.
    ''' </summary>
    Public Function Producto_Sucursal(ByVal codigo_de_producto As Long, ByVal codigo_sucursal As Long) As SqlDataReader
        ser.Abrir(sqlc)
        sql = ""
        sql = "SELECT ISNULL(PS.CANTIDAD,0) AS CANTIDAD " & vbCrLf &
              "FROM PRODUCTOSUCURSAL PS WHERE PS.CODPRODUCTO = " & codigo_de_producto & " " & vbCrLf &
              "AND PS.CODSUCURSAL = " & codigo_sucursal & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            dr = cmd.ExecuteReader


            Return dr
        Catch
            Throw
        Finally

        End Try
    End Function

End Class
