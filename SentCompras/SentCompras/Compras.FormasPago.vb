' Loads the payment details recorded for a purchase and a monthly cash-purchase total for a
' supplier, each into its own shared DataTable field that is returned to the caller. Every method
' opens the class's connection through ser.Abrir, empties its table, builds the SQL text, fills
' the table through the shared cmd and da fields, and closes the connection in Finally. These
' fields are shared, so two calls must not overlap. The detail queries all filter by the purchase
' code and sort by the payment line code.
Imports Funcion
Imports SentAuditoria.Elementos

Namespace SentCompras
Partial Public Class Compras

    ''' <summary>
    ''' Returns one row per payment line of the purchase, with its payment type, currency, amount
    ''' and both exchange rates, plus any linked cash outflow.
    ''' </summary>
    Public Function DsRecorrerFormasPago(ByVal CodigoCompra As Long) As DataTable
        ser.Abrir(sqlc)
        ' The tables are fields reused on every call and Fill appends, so the old rows must go
        ' first. Callers get the same instance back each time, so any earlier result is emptied
        ' and refilled. If the query fails, the error is passed on to the caller.
        dtFormaPago.Rows.Clear()
        sql = ""
        ' The joins to TIPOPAGO and MONEDA are inner, so a line whose type or currency has no
        ' match is left out. The outflow, concept and cash box joins are outer, so a line with no
        ' outflow still appears, with CODCONCEPTO 0, NUMCAJA '0' and empty text fields.
        sql = " SELECT CFP.CODPAGO AS LIN, CFP.CODTIPOPAGO AS CODTIPOPAGO, " &
        " RTRIM(TP.NUMTIPOPAGO) AS NUMTIPOPAGO, " &
        " CFP.CODMONEDA AS CODMONEDA, RTRIM(M.NUMMONEDA) AS NUMMONEDA, " &
        " CFP.IMPORTE AS IMPORTE, CFP.COTIZACION1 AS COTIZACION1, CFP.COTIZACION2 AS COTIZACION2, " &
        " ISNULL(CE.CODTIPOEGRESO, 0) AS CODCONCEPTO, RTRIM(ISNULL(TE.NUMTIPOEGRESO, '')) AS NUMCONCEPTO, " &
        " RTRIM(ISNULL(TE.DESTIPOEGRESO, '')) AS DESCONCEPTO, ISNULL(RTRIM(CE.CODEGRESO),'') AS NUMEROEGRESO, " &
        " ISNULL(CE.NUMCAJA,'0') AS NUMCAJA , RTRIM(ISNULL(CA.NUMEROCAJA, '')) AS NUMEROCAJA " &
        " FROM COMPRASFORMAPAGO CFP INNER JOIN TIPOPAGO TP ON CFP.CODTIPOPAGO = TP.CODTIPOPAGO " &
        " INNER JOIN MONEDA M ON CFP.CODMONEDA = M.CODMONEDA " &
        " LEFT OUTER JOIN CAJAEGRESOS CE ON CFP.CODEGRESO = CE.CODEGRESO " &
        " LEFT OUTER JOIN TIPOEGRESO TE ON CE.CODTIPOEGRESO = TE.CODTIPOEGRESO " &
        " LEFT OUTER JOIN CAJA CA ON CE.NUMCAJA = CA.NUMCAJA " &
        " WHERE CFP.CODCOMPRA = " & CodigoCompra & " ORDER BY LIN "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtFormaPago)
        Catch ex As Exception
            Throw
        Finally
            ' The connection is closed in Finally, so it is released whether the fill succeeds or
            ' fails.
            ser.Cerrar(sqlc)
        End Try

        Return dtFormaPago
    End Function

    ''' <summary>
    ''' Returns the cheques issued for the purchase, with bank, account, debit type, cheque type,
    ''' beneficiary and due date.
    ''' </summary>
    Public Function DsRecorrerCheque(ByVal CodigoCompra As Long) As DataTable
        ser.Abrir(sqlc)
        dtCheque.Rows.Clear()
        sql = ""
        ' CODPAGO is the same column that DsRecorrerFormasPago returns as LIN. CONVERT style 103
        ' gives the due date as dd/mm/yyyy text. All joins are inner, so a debit that lacks a
        ' bank, debit type or cheque type is left out.
        sql = "SELECT C.CODPAGO AS CODPAGO, " & _
              "D.CODBANCO AS CODBANCO, RTRIM(B.NUMBANCO) AS NUMBANCO, RTRIM(B.DESBANCO) AS DESBANCO, " & _
              "RTRIM(D.NUMBOLETA) AS NUMCHEQUE, RTRIM(D.NUMCUENTA) AS NUMCUENTA, " & _
              "TD.CODTIPODEBITO AS CODTIPODEBITO, RTRIM(TD.NUMTIPODEBITO) AS NUMTIPODEBITO, " & _
              "RTRIM(TD.DESTIPODEBITO) AS DESTIPODEBITO, " & _
              "TC.CODTIPOCHEQUE AS CODTIPOCHEQUE, RTRIM(TC.NUMTIPOCHEQUE) AS NUMTIPOCHEQUE, " & _
              "RTRIM(TC.DESTIPOCHEQUE) AS DESTIPOCHEQUE, " & _
              "RTRIM(D.NOMBREBENE) AS BENEFICIARIO, CONVERT(VARCHAR(10), D.FECHAVENCIMIENTO, 103) AS VENCIMIENTO, " & _
              "D.CODDEBITO " & _
              "FROM COMPRASCHEQUESEMITIDOS C INNER JOIN DEBITOS D ON C.CODDEBITO = D.CODDEBITO " & _
              "INNER JOIN BANCO B ON D.CODBANCO = B.CODBANCO " & _
              "INNER JOIN TIPODEBITO TD ON D.CODTIPODEBITO = TD.CODTIPODEBITO " & _
              "INNER JOIN TIPOCHEQUE TC ON D.CODTIPOCHEQUE = TC.CODTIPOCHEQUE " & _
              "WHERE C.CODCOMPRA = " & CodigoCompra & " " & _
              "ORDER BY CODPAGO "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtCheque)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCheque
    End Function

    ''' <summary>
    ''' Returns the cards used to pay the purchase, with the card type description and card number.
    ''' </summary>
    Public Function DsRecorrerTarjeta(ByVal CodigoCompra As Long) As DataTable
        ser.Abrir(sqlc)
        dtTarjeta.Rows.Clear()
        sql = ""
        sql = "SELECT CT.CODPAGO AS CODPAGO, " & _
              "CT.CODTARJETA AS CODTARJETA, RTRIM(T.DESTARJETA) AS DESTARJETA, " & _
              "RTRIM(CT.NUMTARJETA) AS NUMTARJETA " & _
              "FROM COMPRASTARJETAS CT " & _
              "INNER JOIN TIPOTARJETA T ON CT.CODTARJETA = T.CODTARJETA " & _
              "WHERE CT.CODCOMPRA = " & CodigoCompra & " " & _
              "ORDER BY CODPAGO "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtTarjeta)
        Catch ex As Exception
            Throw
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtTarjeta
    End Function

    ''' <summary>
    ''' Returns the credit note numbers applied to the purchase, one row per payment line, without
    ''' joining any other table.
    ''' </summary>
    Public Function DsRecorrerNotaCredito(ByVal CodigoCompra As Long) As DataTable
        ser.Abrir(sqlc)
        dtNotaCredito.Rows.Clear()
        sql = ""
        sql = "SELECT NC.CODPAGO, NC.NUMNOTACREDITO " & _
              "FROM COMPRASNOTACREDITO NC " & _
              "WHERE NC.CODCOMPRA = " & CodigoCompra & " " & _
              "ORDER BY CODPAGO"
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtNotaCredito)
        Catch ex As Exception
            Throw
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtNotaCredito
    End Function

    ''' <summary>
    ''' Returns a single row with two totals over the supplier's other cash purchases (MODALIDADPAGO
    ''' 0) that fall between the first of the purchase's month and the purchase date, counting only
    ''' suppliers not marked exempt and leaving out the purchase given in codCompra.
    ''' </summary>
    Public Function DsAcumuladoFacturasContado(ByVal CodProveedor As Long, ByVal FechaCompra As String, ByVal codMoneda As Long, ByVal codCompra As Long) As DataTable
        'esta funcion es util para controlar el monto de las facturas por condicion de contado de un mismo proveedor
        'y del mismo mes
        Dim pfec, ufec As String
        Dim mes As String
        Dim año As String

        ser.Abrir(sqlc)
        dtAcumulado.Rows.Clear()
        ' Month and year are read with CDate, so FechaCompra must be a date string that the
        ' current culture can parse.
        mes = CDate(FechaCompra).Month
        año = CDate(FechaCompra).Year
        ' The month is not zero-padded, so March gives "01/3/" followed by the year. The server
        ' casts this string and FechaCompra to DATETIME.
        pfec = "01" & "/" & mes & "/" & año

        sql = ""
        ' TOTALGRAVADAOTRAMONEDA adds up the taxable total times COTIZACION1 for purchases in
        ' other currencies. For example, 100 and 50 at a rate of 7 give 1050. The subquery
        ' TOTALGRAVADAMONEDACOMPRA adds up the unconverted taxable totals in codMoneda. The outer
        ' aggregate has no GROUP BY, so it always returns one row, and ISNULL turns an empty sum
        ' into 0.
        sql = " SELECT ISNULL(SUM(C.TOTALGRAVADA * C.COTIZACION1),0) AS TOTALGRAVADAOTRAMONEDA, " & _
              " ISNULL((SELECT SUM(C.TOTALGRAVADA)  FROM COMPRAS C " & _
              " INNER JOIN PROVEEDOR PR ON PR.CODPROVEEDOR = C.CODPROVEEDOR " & _
              " WHERE C.CODPROVEEDOR =  " & CodProveedor & " " & _
              " AND C.MODALIDADPAGO = 0 AND ISNULL(PR.EXENTO,0) = 0  " & _
              " AND C.CODMONEDA = " & codMoneda & " " & _
              " AND C.FECHACOMPRA BETWEEN CAST(@FECHAINICIO " & _
              " AS DATETIME) " & _
              " AND CAST(@FECHACOMPRA AS DATETIME) " & _
              " AND C.CODCOMPRA <> " & codCompra & "),0) AS TOTALGRAVADAMONEDACOMPRA " & _
              " FROM COMPRAS C INNER JOIN PROVEEDOR PR ON PR.CODPROVEEDOR = C.CODPROVEEDOR " & _
              " WHERE C.CODPROVEEDOR =  " & CodProveedor & " " & _
              " AND C.MODALIDADPAGO = 0 AND ISNULL(PR.EXENTO,0) = 0  " & _
              " AND C.CODMONEDA <> " & codMoneda & "  " & _
              " AND C.FECHACOMPRA BETWEEN CAST(@FECHAINICIO " & _
              " AS DATETIME) " & _
              " AND CAST(@FECHACOMPRA AS DATETIME) " & _
              " AND C.CODCOMPRA <> " & codCompra & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            ' cmd is shared with the other methods, so any leftover parameters are removed before
            ' the two dates are added, and they are removed again in Finally so that later calls
            ' start with none.
            cmd.Parameters.Clear()
            cmd.Parameters.Add("@FECHAINICIO", SqlDbType.VarChar).Value = pfec
            cmd.Parameters.Add("@FECHACOMPRA", SqlDbType.VarChar).Value = FechaCompra
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtAcumulado)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            cmd.Parameters.Clear()
            ser.Cerrar(sqlc)
        End Try
        Return dtAcumulado
    End Function

    ''' <summary>
    ''' Returns the withholdings linked to the purchase, with their voucher type, withholding number
    ''' and date.
    ''' </summary>
    Public Function DsRecorrerRetencion(ByVal CodigoCompra As Long) As DataTable
        ser.Abrir(sqlc)
        dtRetencion.Rows.Clear()
        sql = ""

        ' The line code comes out as LINEA, but the sort uses the source column CODPAGO. The date
        ' is formatted with style 103 as dd/mm/yyyy, and both joins are inner.
        sql = " SELECT CR.CODPAGO AS LINEA, " &
              " TC.CODCOMPROBANTE AS CODCOMPROBANTERET, " &
              " RTRIM(TC.NUMTIPOCOMPRO) AS NUMCOMPROBANTERET, " &
              " RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTERET, " &
              " CR.CODRETEN AS CODIGORET, " &
              " RTRIM(PR.NUMRETEN) AS NUMERORET, " &
              " CONVERT(VARCHAR(10),PR.FECHA,103) AS FECHARET " &
              " FROM COMPRASRETENCION CR " &
              " INNER JOIN PAGORETENCION PR ON PR.CODRETEN = CR.CODRETEN " &
              " INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = PR.CODCOMPROBANTE " &
              " WHERE CR.CODCOMPRA = " & CodigoCompra & "  " &
              " ORDER BY CODPAGO "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            da.Fill(dtRetencion)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtRetencion
    End Function

End Class
End Namespace
