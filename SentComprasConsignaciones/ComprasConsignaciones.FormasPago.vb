' Reads the stored payment details of one purchase from SQL Server, returning a separate DataTable
' for each kind: payment lines, cheques, cards, credit notes and withholdings, plus the supplier's
' month-to-date taxed totals. Every method uses the same sequence on state shared across the
' partial class. It opens sqlc through ser, clears the rows of a DataTable field, sets the shared
' cmd's text and fills the table through a new adapter. It then shows any exception text in a
' message box and closes the connection in Finally. Each method returns the field itself, so a
' later call empties a table that an earlier caller still holds.
Imports BD.ABD
Imports System.Data.SqlClient
Imports Funcion.Funcion
Imports System.Data


Partial Public Class ComprasConsignaciones

    ''' <summary>
    ''' Returns one row per payment line, numbered by CODPAGO as LIN. Cash egress, concept and cash
    ''' box come through LEFT JOINs, so a line with no egress still appears, with 0 for the concept
    ''' code, '0' for the box and empty strings for the text columns.
    ''' </summary>
    Public Function DsRecorrerFormasPago(ByVal CodigoCompra As Long) As DataTable
        ser.Abrir(sqlc)

        ' Rows.Clear keeps the columns from an earlier fill. Fill then appends rows, so without
        ' this step a second purchase would add to the first one's rows. If the query fails, the
        ' table comes back empty.
        dtFormaPago.Rows.Clear()
        sql = ""
        sql = " SELECT CFP.CODPAGO AS LIN, CFP.CODTIPOPAGO AS CODTIPOPAGO, " & _
              " RTRIM(TP.NUMTIPOPAGO) AS NUMTIPOPAGO, " & _
              " CFP.CODMONEDA AS CODMONEDA, RTRIM(M.NUMMONEDA) AS NUMMONEDA, " & _
              " CFP.IMPORTE AS IMPORTE, CFP.COTIZACION1 AS COTIZACION1, CFP.COTIZACION2 AS COTIZACION2, " & _
              " ISNULL(CE.CODTIPOEGRESO, 0) AS CODCONCEPTO, RTRIM(ISNULL(TE.NUMTIPOEGRESO, '')) AS NUMCONCEPTO, " & _
              " RTRIM(ISNULL(TE.DESTIPOEGRESO, '')) AS DESCONCEPTO, ISNULL(RTRIM(CE.CODEGRESO),'') AS NUMEROEGRESO, " & _
              " ISNULL(CE.NUMCAJA,'0') AS NUMCAJA , RTRIM(ISNULL(CA.NUMEROCAJA, '')) AS NUMEROCAJA " & _
              " FROM COMPRASFORMAPAGO CFP" & _
              " INNER JOIN TIPOPAGO TP ON CFP.CODTIPOPAGO = TP.CODTIPOPAGO " & _
              " INNER JOIN MONEDA M ON CFP.CODMONEDA = M.CODMONEDA " & _
              " LEFT OUTER JOIN CAJAEGRESOS CE ON CFP.CODEGRESO = CE.CODEGRESO " & _
              " LEFT OUTER JOIN TIPOEGRESO TE ON CE.CODTIPOEGRESO = TE.CODTIPOEGRESO " & _
              " LEFT OUTER JOIN CAJA CA ON CE.NUMCAJA = CA.NUMCAJA " & _
              " WHERE CFP.CODCOMPRA = " & CodigoCompra & " ORDER BY LIN "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtFormaPago)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtFormaPago

    End Function

    ''' <summary>
    ''' Returns the cheques issued for the purchase. Because every join is INNER, a cheque whose
    ''' debit, bank, debit type or cheque type row is missing is left out. The due date comes back
    ''' as text in style 103 (dd/mm/yyyy), not as a date.
    ''' </summary>
    Public Function DsRecorrerCheque(ByVal CodigoCompra As Long) As DataTable
        ser.Abrir(sqlc)

        dtCheque.Rows.Clear()
        sql = ""
        sql = "SELECT C.CODPAGO AS CODPAGO, D.CODBANCO AS CODBANCO, RTRIM(B.NUMBANCO) AS NUMBANCO, " & _
        "RTRIM(B.DESBANCO) AS DESBANCO, RTRIM(D.NUMBOLETA) AS NUMCHEQUE, RTRIM(D.NUMCUENTA) AS NUMCUENTA, " & _
        "TD.CODTIPODEBITO AS CODTIPODEBITO, RTRIM(TD.NUMTIPODEBITO) AS NUMTIPODEBITO, RTRIM(TD.DESTIPODEBITO) AS DESTIPODEBITO, " & _
        "TC.CODTIPOCHEQUE AS CODTIPOCHEQUE, RTRIM(TC.NUMTIPOCHEQUE) AS NUMTIPOCHEQUE, RTRIM(TC.DESTIPOCHEQUE) AS DESTIPOCHEQUE, " & _
        "RTRIM(D.NOMBREBENE) AS BENEFICIARIO, CONVERT(VARCHAR(10), D.FECHAVENCIMIENTO, 103) AS VENCIMIENTO, D.CODDEBITO " & _
        "FROM COMPRASCHEQUESEMITIDOS C " & _
        "INNER JOIN DEBITOS D ON C.CODDEBITO = D.CODDEBITO " & _
        "INNER JOIN BANCO B ON D.CODBANCO = B.CODBANCO " & _
        "INNER JOIN TIPODEBITO TD ON D.CODTIPODEBITO = TD.CODTIPODEBITO " & _
        "INNER JOIN TIPOCHEQUE TC ON D.CODTIPOCHEQUE = TC.CODTIPOCHEQUE " & _
        "WHERE C.CODCOMPRA = " & CodigoCompra & " ORDER BY CODPAGO "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCheque)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtCheque
    End Function

    ''' <summary>
    ''' Returns the cards used, matched to their card type by an INNER JOIN and ordered by CODPAGO
    ''' so they line up with the payment lines.
    ''' </summary>
    Public Function DsRecorrerTarjeta(ByVal CodigoCompra As Long) As DataTable

        ser.Abrir(sqlc)

        dtTarjeta.Rows.Clear()
        sql = ""
        sql = "SELECT CT.CODPAGO AS CODPAGO, CT.CODTARJETA AS CODTARJETA, RTRIM(T.DESTARJETA) AS DESTARJETA, RTRIM(CT.NUMTARJETA) AS NUMTARJETA " & _
              "FROM COMPRASTARJETAS CT " & _
              "INNER JOIN TIPOTARJETA T ON CT.CODTARJETA = T.CODTARJETA " & _
              "WHERE CT.CODCOMPRA = " & CodigoCompra & " ORDER BY CODPAGO "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtTarjeta)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtTarjeta

    End Function

    ''' <summary>
    ''' Returns only the payment number and credit-note number for each credit note applied to the
    ''' purchase. No joins are used, so nothing is filtered out.
    ''' </summary>
    Public Function DsRecorrerNotaCredito(ByVal CodigoCompra As Long) As DataTable
        ser.Abrir(sqlc)

        dtNotaCredito.Rows.Clear()
        sql = ""
        sql = "SELECT NC.CODPAGO, NC.NUMNOTACREDITO FROM COMPRASNOTACREDITO NC WHERE NC.CODCOMPRA = " & CodigoCompra & " ORDER BY CODPAGO"

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtNotaCredito)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtNotaCredito

    End Function

    ''' <summary>
    ''' Returns one row with two totals for the supplier's purchases with MODALIDADPAGO 0, but only
    ''' when the supplier's EXENTO is 0 or null. Both totals cover the first of the purchase's month
    ''' through the purchase date and leave out codCompra itself. The outer sum converts
    ''' other-currency purchases by COTIZACION1, and the subquery sums same-currency purchases as
    ''' they are. With no matches, ISNULL makes both 0. A purchase on the 15th of March sums from
    ''' the 1st through the 15th, inclusive.
    ''' </summary>
    Public Function DsAcumuladoFacturasContado(ByVal CodProveedor As Long, ByVal FechaCompra As String, ByVal codMoneda As Long, ByVal codCompra As Long) As DataTable
        ser.Abrir(sqlc)
        dtAcumulado.Rows.Clear()
        Dim FechaDesde As String
        ' CDate reads FechaCompra under the current culture, and the same culture must read the
        ' built string day first for the range to start on the 1st.
        Dim mes As String = CDate(FechaCompra).Month
        Dim anho As String = CDate(FechaCompra).Year

        ' The month is not zero-padded: March gives "01/3/" plus the year. The range bounds are
        ' sent to the server as date values, so its session date format does not affect them.
        FechaDesde = "01/" & mes & "/" & anho

        sql = ""
        sql = " SELECT ISNULL(SUM(C.TOTALGRAVADA * C.COTIZACION1),0) AS TOTALGRAVADAOTRAMONEDA, " & _
              " ISNULL((SELECT SUM(C.TOTALGRAVADA) " & _
              " FROM COMPRAS C " & _
              " INNER JOIN PROVEEDOR PR ON PR.CODPROVEEDOR = C.CODPROVEEDOR " & _
              " WHERE C.CODPROVEEDOR =  " & CodProveedor & _
              "  AND C.MODALIDADPAGO = 0 AND ISNULL(PR.EXENTO,0) = 0  " & _
              " AND C.CODMONEDA = " & codMoneda & _
              "  AND C.FECHACOMPRA BETWEEN CAST(@FechaDesde " & _
              " AS DATETIME) " & _
              " AND CAST(@FechaCompra AS DATETIME) " & _
              " AND C.CODCOMPRA <> " & codCompra & "),0) AS TOTALGRAVADAMONEDACOMPRA  " & _
              " FROM COMPRAS C INNER JOIN PROVEEDOR PR ON PR.CODPROVEEDOR = C.CODPROVEEDOR " & _
              " WHERE C.CODPROVEEDOR =  " & CodProveedor & _
              "  AND C.MODALIDADPAGO = 0 AND ISNULL(PR.EXENTO,0) = 0  " & _
              " AND C.CODMONEDA <> " & codMoneda & _
              "   AND C.FECHACOMPRA BETWEEN CAST(@FechaDesde " & _
              " AS DATETIME) " & _
              " AND CAST(@FechaCompra AS DATETIME) " & _
              " AND C.CODCOMPRA <> " & codCompra & " "
        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            ' Clearing the shared cmd's parameters both before and after the fill keeps stale
            ' values from meeting this query. It also keeps later queries that reuse cmd from
            ' carrying @FechaDesde and @FechaCompra.
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@FechaDesde", CDate(FechaDesde))
            cmd.Parameters.AddWithValue("@FechaCompra", CDate(FechaCompra))
            da = New SqlDataAdapter(cmd)
            da.Fill(dtAcumulado)
            cmd.Parameters.Clear()
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtAcumulado
    End Function

    ''' <summary>
    ''' Returns the withholdings linked to the purchase, with CODPAGO exposed as LINEA. The voucher
    ''' type comes from TIPOCOMPROBANTE through PAGORETENCION, and the withholding date is returned
    ''' as dd/mm/yyyy text.
    ''' </summary>
    Public Function DsRecorrerRetencion(ByVal CodigoCompra As Long) As DataTable
        ser.Abrir(sqlc)

        dtRetencion.Rows.Clear()
        sql = ""
        sql = " SELECT CR.CODPAGO AS LINEA, " & _
              " TC.CODCOMPROBANTE AS CODCOMPROBANTERET, " & _
              " RTRIM(TC.NUMTIPOCOMPRO) AS NUMCOMPROBANTERET, " & _
              " RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTERET, " & _
              " CR.CODRETEN AS CODIGORET, " & _
              " RTRIM(PR.NUMRETEN) AS NUMERORET, " & _
              " CONVERT(VARCHAR(10),PR.FECHA,103) AS FECHARET " & _
              " FROM COMPRASRETENCION CR " & _
              " INNER JOIN PAGORETENCION PR ON PR.CODRETEN = CR.CODRETEN " & _
              " INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = PR.CODCOMPROBANTE " & _
              " WHERE CR.CODCOMPRA = " & CodigoCompra & _
              "   ORDER BY CODPAGO "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtRetencion)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try
        Return dtRetencion

    End Function

End Class
