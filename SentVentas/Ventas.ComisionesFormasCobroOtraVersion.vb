' Updates commission figures on a saved sale and reads back an order and the payment lines of a
' cash receipt, as part of the Ventas class. The two update methods open a connection, run their
' UPDATE statements and an audit row through one command tied to a ReadCommitted transaction, then
' commit, or roll back and return False. The readers each clear a class-level table, build SQL
' with the key appended as text, fill the table through a shared adapter and close the connection.
' Each reader returns the same table object on every call, so a later call to it refills a table a
' caller may still hold.
Imports System.Data.SqlClient
Imports System.Linq
Imports System.Data
Imports Funcion

Partial Public Class Ventas
    ''' <summary>
    ''' Opens and closes the connections for every method here, through Abrir and Cerrar.
    ''' </summary>
    Dim ser As BD.ABD = New BD.ABD()
    Dim ser2 As BD.ABD = New BD.ABD()
    Dim max As Funcion.Funcion = New Funcion.Funcion()
    ''' <summary>
    ''' Used only for Descripcion_Tabla lookups, which turn codes into descriptive text for the
    ''' audit rows.
    ''' </summary>
    Dim sentFuncion As Funcion.Funcion = New Funcion.Funcion
    Dim sentFuncion2 As Funcion.Cadenas = New Funcion.Cadenas
    Dim sentdetpc As SentRangoComprobanteDetalle.SentRangoComprobanteDetalle = New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle

    ''' <summary>
    ''' The es-PY culture used when ModificarComision parses the current time.
    ''' </summary>
    Dim formato As System.Globalization.CultureInfo = New System.Globalization.CultureInfo("es-PY", True)
    ''' <summary>
    ''' Writes audit rows on the command it is given, so the row belongs to the caller's open
    ''' transaction and is rolled back with it.
    ''' </summary>
    Dim auditoria As SentAuditoria.Auditoria = New SentAuditoria.Auditoria


    ''' <summary>
    ''' Replaces ser and creates the named tables the readers fill. The single cmd and sqlc created
    ''' here are reused by ActualizaPromedioComision and by several readers.
    ''' </summary>
    Public Sub New()

        ser = New BD.ABD
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dtDetalle = New DataTable("DETALLE")
        dtProducto = New DataTable("PRODUCTO")
        dtPrioridad = New DataTable("PRIORIDAD")
        dtFormaCobro = New DataTable("FORMACOBRO")
        dtCheque = New DataTable("CHEQUE")
        dtTarjeta = New DataTable("TARJETA")
        dtNotaCredito = New DataTable("NOTACREDITO")
        dt = New DataTable
        cmd = New SqlCommand
        sqlc = New SqlConnection


    End Sub

    ''' <summary>
    ''' Stores one sale's PROMEDIOCOMISION from the formatted text in importes and writes an audit
    ''' row. Most other parameters only describe the sale in that audit row. It returns True only
    ''' after the commit succeeds.
    ''' </summary>
    Public Function ActualizaPromedioComision(ByVal cod_venta As Long, ByVal codigo_sucursal As Long, ByVal detalles As System.Data.DataTable, ByVal detcobranza As DataTable, ByVal codcomprobante As Long, ByVal codempresa As Long, ByVal numero As String, ByVal codmoneda As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal fecha As String, ByVal codCliente As Long, ByVal clientes As String, ByVal importes As String, ByVal codusuario As Long) As Boolean

        ser.Abrir(sqlc)
        ' The transaction is named so that the Rollback call below can refer to it by the same
        ' name.
        Dim _trans As SqlClient.SqlTransaction = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "ActualizaPromedioComision")
        cmd.Connection = sqlc
        cmd.Transaction = _trans
        Try

            ' Turns es-PY number text into invariant form. For example, "1.234,56" becomes
            ' "1234,56" and then "1234.56", which parses as 1234.56. A value such as "15" passes
            ' through unchanged.
            importes = importes.Replace(".", "")
            importes = importes.Replace(",", ".")
            sql = ""
            sql = "UPDATE VENTAS SET PROMEDIOCOMISION = @PROMEDIOCOMISION " +
                    "WHERE CODVENTA = " & cod_venta & " "
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            ' Decimal.Parse throws on empty or non-numeric text. The Catch then rolls back, and
            ' the method returns False without changing anything.
            cmd.Parameters.AddWithValue("@PROMEDIOCOMISION", Decimal.Parse(importes, System.Globalization.CultureInfo.InvariantCulture))
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()

            ' This runs on the same cmd, so a failure in any lookup or in the insert undoes the
            ' UPDATE above. The audit receives the normalised importes text and the number of
            ' detail rows.
            auditoria.InsertarMovimiento("Ventas", sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codigo_sucursal, codempresa), sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codcomprobante, codempresa) & " ACTUALIZA PROMEDIO COMISION. ", numero, sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codmoneda, codempresa), cotizacion1, cotizacion2, fecha, Now.ToShortDateString, "ACTUALIZA PROMEDIO COMISION : ", importes, detalles.Rows.Count, 0, 0, 0, codusuario, codempresa, cmd)

            _trans.Commit()
            Return True
        Catch ex As Exception
            ' Even if the rollback fails, the method still returns False. The inner If changes
            ' nothing about the result.
            Try
                _trans.Rollback("ActualizaPromedioComision")
            Catch ex2 As SqlClient.SqlException
                If _trans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ' Finally runs after either Return, so the connection is always closed.
            ser.Cerrar(sqlc)
        End Try
    End Function

    ''' <summary>
    ''' Copies each detail row's porcencomi value onto the matching VENTASDETALLE row of the sale,
    ''' then writes one audit row. Everything runs in a single transaction. Most parameters appear
    ''' only in the audit row or are not read.
    ''' </summary>
    Public Function ModificarComision(ByVal cod_venta As Long, ByVal codMoneda As Long, ByVal codUsuario As Long, ByVal codEmpresa As Long,
                                        ByVal codSucursal As Integer, ByVal codCliente As Long, ByVal codComprobante As Integer,
                                        ByVal numVenta As String, ByVal fechaVenta As Date, ByVal cotizacion1 As String,
                                        ByVal cotizacion2 As String, ByVal total_exenta As String, ByVal total_gravada As String,
                                        ByVal total_iva As String, ByVal total_descuento As String, ByVal porcendescuento As String,
                                        ByVal codvendedor As Integer, ByVal estado As Integer, ByVal tipoVenta As String, ByVal detalles As System.Data.DataTable,
                                        ByVal detcobranza As DataTable, ByVal modalidad As String, ByVal codigo_ip As String,
                                        ByVal tipoprecio As Integer, ByVal direnvio As String, ByVal codigo_ip2 As String,
                                        ByVal codCompro As Integer, ByVal comisionprofesional As String, ByVal codClienteprofesional As String,
                                        ByVal codruta As Long, ByVal codcondicion As Long, ByVal codlista As Long, ByVal codchofer As Long,
                                        ByVal numSucursal As Integer, ByVal promedioComision As String, ByVal numSucursalPertenece As String, Optional ByVal codpresupuesto As Long = 0) As Boolean

        cnn = New SqlConnection
        cnn = ser.Abrir()
        ' This local command hides the class-level cmd, so the method does not share a command
        ' with the readers.
        Dim cmd As SqlCommand = cnn.CreateCommand()
        Dim _trans As SqlClient.SqlTransaction = cnn.BeginTransaction(IsolationLevel.ReadCommitted, "Comisionventas")
        cmd.Connection = cnn
        cmd.Transaction = _trans
        b = Date.Parse(Now, formato)
        strFecha = CStr(b)

        Try
            Dim cont As Integer
            Dim auxPorcenComision As String

            ' An empty detalles table runs no UPDATE, but the audit row is still written and the
            ' transaction committed.
            For cont = 0 To detalles.Rows.Count - 1
                ' The table must have a porcencomi column. A DBNull or a missing column throws an
                ' error, which rolls back every line already updated.
                auxPorcenComision = detalles.Rows(cont)("porcencomi")
                ' As in ActualizaPromedioComision, "2,5" becomes "2.5", giving 2.5, and "1.000"
                ' becomes "1000".
                auxPorcenComision = auxPorcenComision.Replace(".", "")
                auxPorcenComision = auxPorcenComision.Replace(",", ".")
                sql = ""
                ' Rows are matched by sale, product and line number (the rows come in line order,
                ' numbered from 1 as the sale was saved), so each line keeps its own percentage.
                sql = "UPDATE VENTASDETALLE SET PORCENCOMI = @PORCENCOMI WHERE CODVENTA = " & cod_venta &
                      " AND CODPRODUCTO = @CODPRODUCTO AND LINEANUMERO = @LINEANUMERO "

                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@PORCENCOMI", Decimal.Parse(auxPorcenComision, System.Globalization.CultureInfo.InvariantCulture))
                cmd.Parameters.AddWithValue("@CODPRODUCTO", detalles.Rows(cont)("Codproducto"))
                cmd.Parameters.AddWithValue("@LINEANUMERO", cont + 1)
                ' If no row matches, zero rows change and no error is raised, so the mismatch goes
                ' unnoticed.
                cmd.ExecuteNonQuery()
            Next
            cmd.Parameters.Clear()
            ' The audit description gets the client's surname and first name from CLIENTES. The
            ' amount passed is 0.
            auditoria.InsertarMovimiento("Ventas - Actualización de Comisión", sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", codSucursal, codEmpresa), sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codComprobante, codEmpresa) & "  ", numVenta, sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", codMoneda, codEmpresa), cotizacion1, cotizacion2, fechaVenta, Now.ToShortDateString, "CLIENTE : " & sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", codCliente, codEmpresa), 0, detalles.Rows.Count, 0, 1, 0, codUsuario, codEmpresa, cmd)

            _trans.Commit()
            Return True
        Catch ex As Exception
            Try
                _trans.Rollback("Comisionventas")
            Catch ex2 As SqlClient.SqlException
                If _trans.Connection IsNot Nothing Then
                    Return False
                End If
            End Try
            Return False
        Finally
            ser.Cerrar(cnn)
        End Try

    End Function


    ''' <summary>
    ''' Returns the header of one order together with its client, currency, seller, branch, voucher
    ''' type, payment condition, price list and user. Because every join is INNER, an order missing
    ''' any of these related rows returns no row at all.
    ''' </summary>
    Public Function RecorrerDescripcionPedido(ByVal codPedido As Long) As DataTable
        ser.Abrir(sqlc)
        ' Rows.Clear keeps the columns from earlier fills. Fill then adds only the rows for this
        ' order.
        dtDescripcion.Rows.Clear()
        sql = ""
        ' Style 103 formats FECHAPEDIDO as dd/mm/yyyy text, so callers get a string rather than a
        ' date.
        sql = "SELECT P.CODPEDIDO, P.CODCLIENTE, P.CODMONEDA, P.CODCOMPROBANTE, P.CODSUCURSAL, " & _
            "CONVERT(VARCHAR(10), P.FECHAPEDIDO, 103) AS FECHAPEDIDO, P.TOTALEXENTA, " & _
            "P.TOTALGRAVADA, P.TOTALIVA, P.TOTALDESCUENTO, P.COTIZACION1, P.COTIZACION2, " & _
            "P.NUMPEDIDO, P.FECGRA, P.TIPOPEDIDO, P.MODALIDADPAGO, P.CODVENDEDOR, " & _
            "RTRIM(U.DESUSUARIO) AS USUARIO, RTRIM(VD.NUMVENDEDOR) AS NUMVENDEDOR, RTRIM(VD.DESVENDEDOR) AS DESVENDEDOR, " & _
            "RTRIM(C.NUMCLIENTE) AS NUMCLIENTE, (RTRIM(C.APELLIDO)+', ' + RTRIM(C.NOMBRE)) AS NOMBRECLIENTE, RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, " & _
            "RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, " & _
            "P.PORCENTAJEDESCUENTO, P.ESTADO, P.TIPOPRECIO, P.DIRENVIO, RTRIM(CP.NUMCONDICION) AS NUMCONDICION, P.CODCONDICION, RTRIM(CP.DESCONDICION) AS DESCONDICION, " & _
            "RTRIM(TL.NUMLISTA) AS NUMLISTA, P.CODLISTA, RTRIM(TL.DESLISTA) AS DESLISTA " & _
            "FROM PEDIDO P " & _
            "INNER JOIN CLIENTES C ON P.CODCLIENTE = C.CODCLIENTE " & _
            "INNER JOIN MONEDA M ON P.CODMONEDA = M.CODMONEDA " & _
            "INNER JOIN VENDEDOR VD ON P.CODVENDEDOR = VD.CODVENDEDOR " & _
            "INNER JOIN SUCURSAL S ON P.CODSUCURSAL = S.CODSUCURSAL " & _
            "INNER JOIN TIPOCOMPROBANTE TC ON P.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
            "INNER JOIN CONDICIONPAGO CP ON P.CODCONDICION = CP.CODCONDICION " & _
            "INNER JOIN TIPOLISTA TL ON P.CODLISTA = TL.CODLISTA " & _
            "INNER JOIN USUARIO U ON U.CODUSUARIO = P.CODUSUARIO " & _
            "WHERE P.CODPEDIDO = " & codPedido

        ' Errors are shown, and the table emptied by Rows.Clear above is returned.
        Try

            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDescripcion
    End Function

    ''' <summary>
    ''' Returns the order's lines, sorted by LINEANUMERO. Any line whose product or VAT entry is
    ''' missing is dropped by the inner joins.
    ''' </summary>
    Public Function RecorrerDetallePedido(ByVal codPedido As Long) As DataTable
        ser.Abrir(sqlc)
        dtDetalle.Rows.Clear()
        sql = ""
        ' DESC is bracketed because it is a reserved word. It is returned twice, as DESC and as
        ' DESCUENTOLINEA. A null COSTOPROMEDIO becomes 0 and a null description becomes an empty
        ' string.
        sql = "SELECT V.CODPEDIDO, V.CODPRODUCTO, V.CANTIDADPEDIDO, ISNULL(V.COSTOPROMEDIO,0) AS COSTOPROMEDIO, " & _
         "V.PRECIOVENTABRUTO, V.PRECIOVENTANETO, V.PRECIOVENTALISTA, V.COSTOULTIMO, " & _
         "V.IVA, V.[DESC], V.PORCENCOMI, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, P.CODMONEDA, " & _
         "P.CODIVA, I.COHEFICIENTE, V.[DESC] AS DESCUENTOLINEA, V.LINEANUMERO, I.PORCENTAJEIVA " & _
         "FROM PEDIDODETALLE V " & _
         "INNER JOIN PRODUCTOS P ON V.CODPRODUCTO = P.CODPRODUCTO " & _
         "INNER JOIN IVA I ON I.CODIVA = P.CODIVA " & _
         "WHERE V.CODPEDIDO = " & codPedido & " " & _
         "ORDER BY V.LINEANUMERO"
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtDetalle
    End Function

    ''' <summary>
    ''' Reads the cards recorded for one cash receipt. It opens its own connection into cnn but
    ''' still uses the shared cmd and adapter.
    ''' </summary>
    Public Function DsRecorrerTarjeta(ByVal CodigoIngreso As Long) As DataTable
        cnn = New SqlConnection
        cnn = ser.Abrir()
        ' Cleared and refilled on each call. An error is shown and the emptied table is returned.
        dtTarjeta.Rows.Clear()
        sql = ""
        ' CODFORMACOBRO is returned as LINEA, the same key DsRecorrerFormasCobro returns, so each
        ' card can be matched to its payment line.
        sql = " SELECT CT.CODFORMACOBRO AS LINEA, CT.CODTARJETA AS CODTARJETA, " & _
              " RTRIM(T.NUMTIPOTARJE) AS TIPOTARJETA, RTRIM(LTRIM(CT.NUMTARJETA)) AS NUMERO " & _
              " FROM CAJATARJETAS CT" & _
              " INNER JOIN TIPOTARJETA T ON CT.CODTARJETA = T.CODTARJETA " & _
              " WHERE CT.CODINGRESO = " & CodigoIngreso & " ORDER BY CODFORMACOBRO"

        Try

            cmd.Connection = cnn
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtTarjeta)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return dtTarjeta
    End Function
    ''' <summary>
    ''' Reads the cheques of one cash receipt, with bank, drawer and due date as dd/mm/yyyy text.
    ''' </summary>
    Public Function DsRecorrerCheque(ByVal CodigoIngreso As Long) As DataTable
        cnn = New SqlConnection
        cnn = ser.Abrir()
        dtCheque.Rows.Clear()
        sql = ""
        ' The LEFT JOIN keeps cheques that have no matching ESTADOCHEQUE row, leaving NUMESTADO
        ' and DESESTADO null. The INNER JOIN on BANCO drops cheques whose bank is missing.
        sql = " SELECT C.CODFORMACOBRO AS LINEA, " & _
            " C.CODBANCO AS CODBANCO, " & _
            " RTRIM(B.DESBANCO)AS BANCO, " & _
            " RTRIM(C.NUMCHEQUE) AS NUMERO, " & _
            " C.CODESTADO AS CODESTADO," & _
            " CHE.NUMESTADO AS NUMESTADO," & _
            " CHE.DESESTADO AS DESESTADO, " & _
            " RTRIM(C.LIBRADOR) AS LIBRADOR, " & _
            " CONVERT(VARCHAR(10), C.FECHAVCTO, 103) AS VENCIMIENTO " & _
            " FROM CAJACHEQUESRECIBIDOS C " & _
            " INNER JOIN BANCO B ON C.CODBANCO = B.CODBANCO " & _
            " LEFT OUTER JOIN ESTADOCHEQUE CHE ON CHE.CODESTADO = C.CODESTADO" & _
            " WHERE C.CODINGRESO = " & CodigoIngreso & " ORDER BY CODFORMACOBRO "
        Try
            ' Errors are shown, and an empty table is returned.
            cmd.Connection = cnn
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtCheque)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return dtCheque
    End Function

    ''' <summary>
    ''' Reads the credit-note numbers of one cash receipt. Each number is keyed by LINEA, the same
    ''' value DsRecorrerFormasCobro uses.
    ''' </summary>
    Public Function DsRecorrerNotaCredito(ByVal CodigoIngreso As Long) As DataTable
        cnn = New SqlConnection
        cnn = ser.Abrir()
        dtNotaCredito.Rows.Clear()
        sql = ""
        ' CODINGRESO is left unqualified, which works here because only one table is queried.
        sql = "SELECT NC.CODFORMACOBRO AS LINEA, NC.NUMNOTACREDITO AS NUMERO" & _
            " FROM CAJANOTACREDITO NC WHERE CODINGRESO = " & CodigoIngreso & " ORDER BY CODFORMACOBRO"
        Try
            cmd.Connection = cnn
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtNotaCredito)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return dtNotaCredito
    End Function

    ''' <summary>
    ''' Reads every payment line of one cash receipt, with its type, currency, exchange rates,
    ''' amount and till. It uses the shared sqlc connection, like the order readers.
    ''' </summary>
    Public Function DsRecorrerFormasCobro(ByVal CodigoIngreso As Long) As DataTable
        ser.Abrir(sqlc)
        dtFormaCobro.Rows.Clear()
        sql = ""

        ' The LEFT JOINs keep lines that have no receipt or till row. NUMEROCAJA then becomes an
        ' empty string, while NUMCAJA stays null. A line whose payment type or currency is missing
        ' is dropped.
        sql = "SELECT FC.CODFORMACOBRO AS LINEA, FC.CODFORCOBRO AS CODFORCOBRO, " & _
            " RTRIM(TF.NUMFORCOBRO) AS NUMFORCOBRO, " & _
            " FC.CODMONEDA AS CODMONEDA, RTRIM(M.NUMMONEDA) AS NUMMONEDA, " & _
            " FC.COTIZACION1 AS COTIZACION1, FC.COTIZACION2 AS COTIZACION2, FC.IMPORTE AS IMPORTE, CI.NUMCAJA AS NUMCAJA , " & _
            "ISNULL( C.NUMEROCAJA,'') AS NUMEROCAJA " & _
            "FROM CAJAFORMACOBRO FC " & _
            " INNER JOIN TIPOFORMACOBRO TF ON FC.CODFORCOBRO = TF.CODFORCOBRO " & _
            " INNER JOIN MONEDA M ON FC.CODMONEDA = M.CODMONEDA " & _
            " LEFT OUTER JOIN CAJAINGRESOS CI ON CI.CODINGRESO = FC.CODINGRESO " & _
            " LEFT OUTER JOIN CAJA C ON C.NUMCAJA = CI.NUMCAJA " & _
            " WHERE FC.CODINGRESO = " & CodigoIngreso & " ORDER BY CODFORMACOBRO "

        ' As in the other readers, a failure is shown and the table emptied by Rows.Clear is returned.
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtFormaCobro)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtFormaCobro
    End Function

End Class
