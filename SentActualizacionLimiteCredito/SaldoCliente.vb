Imports System.Data.SqlClient

Namespace Global.SentSaldoCliente

    ''' <summary>
    ''' Balances of a customer: unpaid invoice instalments (FACTURACOBRAR of its VENTAS), promissory
    ''' notes (PAGARE) and cheques received that are not yet due (CHEQUERECIBIDO of its COBRANZAS).
    ''' Each method opens its own connection and hands back the open reader; the caller closes it.
    ''' </summary>
    Public Class SaldoCliente
        Dim sql As String
        Dim ser As BD.ABD
        Dim cnn As SqlConnection
        Dim cmd As SqlCommand

        ''' <summary>
        ''' One row: SALDOCLIENTE (invoices and notes, each by its COTIZACION1), SALDOCHEQUE, and the
        ''' earliest due date up to hastafecha with the count of such documents, for invoices and notes.
        ''' </summary>
        Public Function SaldoCliente(ByVal codcliente As Long, ByVal EmpCodigo As Long, ByVal hastafecha As String) As SqlDataReader
            Return Saldos(codcliente, EmpCodigo, hastafecha, False)
        End Function

        ''' <summary>
        ''' Like SaldoCliente, but SALDOCLIENTE counts only what falls due up to hastafecha.
        ''' </summary>
        Public Function SaldoCliente_v(ByVal codcliente As Long, ByVal EmpCodigo As Long, ByVal hastafecha As String) As SqlDataReader
            Return Saldos(codcliente, EmpCodigo, hastafecha, True)
        End Function

        ''' <summary>
        ''' SALDOCLIENTE in the currency codmoneda: balances kept in that currency count as they are,
        ''' the others by their COTIZACION1 divided by the given rate.
        ''' </summary>
        Public Function SaldoCliente(ByVal codcliente As Long, ByVal EmpCodigo As Long, ByVal codmoneda As Long, ByVal cotizacion As String, ByVal hastafecha As String) As SqlDataReader
            ser = New BD.ABD
            cnn = ser.Abrir
            sql = "SELECT ISNULL((SELECT SUM(CASE WHEN P.CODMONEDA = @CODMONEDA THEN P.SALDOPAGARE ELSE P.SALDOPAGARE * P.COTIZACION1 / @COTIZACION END) " & _
                  "FROM PAGARE P WHERE P.CODCLIENTE = @CODCLIENTE AND P.CODEMPRESA = @CODEMPRESA), 0) + " & _
                  "ISNULL((SELECT SUM(CASE WHEN V.CODMONEDA = @CODMONEDA THEN FC.SALDOCUOTA ELSE FC.SALDOCUOTA * V.COTIZACION1 / @COTIZACION END) " & _
                  "FROM FACTURACOBRAR FC INNER JOIN VENTAS V ON FC.CODVENTA = V.CODVENTA " & _
                  "WHERE FC.SALDOCUOTA > 0 AND V.CODCLIENTE = @CODCLIENTE AND V.CODEMPRESA = @CODEMPRESA), 0) AS SALDOCLIENTE"
            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@CODCLIENTE", codcliente)
            cmd.Parameters.AddWithValue("@CODEMPRESA", EmpCodigo)
            cmd.Parameters.AddWithValue("@CODMONEDA", codmoneda)
            cmd.Parameters.AddWithValue("@COTIZACION", If(Val(cotizacion) = 0, 1D, CDec(Val(cotizacion))))
            Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
        End Function

        ''' <summary>
        ''' The unpaid instalments of the customer's sales, one row each: SALDO and COTIZACION1.
        ''' </summary>
        Public Function SaldoFactura(ByVal codcliente As Long, ByVal EmpCodigo As Long) As SqlDataReader
            ser = New BD.ABD
            cnn = ser.Abrir
            sql = "SELECT FC.SALDOCUOTA AS SALDO, V.COTIZACION1 AS COTIZACION1, FC.FECHAVCTO AS FECHAVCTO " & _
                  "FROM FACTURACOBRAR FC INNER JOIN VENTAS V ON FC.CODVENTA = V.CODVENTA " & _
                  "WHERE FC.SALDOCUOTA > 0 AND V.CODCLIENTE = @CODCLIENTE AND V.CODEMPRESA = @CODEMPRESA"
            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@CODCLIENTE", codcliente)
            cmd.Parameters.AddWithValue("@CODEMPRESA", EmpCodigo)
            Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
        End Function

        ''' <summary>
        ''' The customer's promissory notes with a balance, one row each: SALDO and COTIZACION1.
        ''' </summary>
        Public Function SaldoPagare(ByVal codcliente As Long, ByVal EmpCodigo As Long) As SqlDataReader
            ser = New BD.ABD
            cnn = ser.Abrir
            sql = "SELECT P.SALDOPAGARE AS SALDO, P.COTIZACION1 AS COTIZACION1, P.FECHAVCTO AS FECHAVCTO " & _
                  "FROM PAGARE P WHERE P.SALDOPAGARE > 0 AND P.CODCLIENTE = @CODCLIENTE AND P.CODEMPRESA = @CODEMPRESA"
            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@CODCLIENTE", codcliente)
            cmd.Parameters.AddWithValue("@CODEMPRESA", EmpCodigo)
            Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
        End Function

        ''' <summary>
        ''' Customers with neither a sale nor a quotation in the two months before fecha, that are
        ''' not yet assigned to the seller codVendedor: one row each with CODCLIENTE.
        ''' </summary>
        Public Function recorrerCliente(ByVal fecha As String, ByVal codVendedor As Long) As SqlDataReader
            ser = New BD.ABD
            cnn = ser.Abrir
            sql = "SELECT C.CODCLIENTE AS CODCLIENTE FROM CLIENTES C " & _
                  "WHERE ISNULL(C.CODVENDEDOR, 0) <> @CODVENDEDOR " & _
                  "AND NOT EXISTS (SELECT 1 FROM VENTAS V WHERE V.CODCLIENTE = C.CODCLIENTE " & _
                  "AND V.FECHAVENTA > DATEADD(MONTH, -2, @FECHA) AND V.FECHAVENTA <= @FECHA) " & _
                  "AND NOT EXISTS (SELECT 1 FROM PRESUPUESTOVENTAS PV WHERE PV.CODCLIENTE = C.CODCLIENTE " & _
                  "AND PV.FECHAPRESUPUESTO > DATEADD(MONTH, -2, @FECHA) AND PV.FECHAPRESUPUESTO <= @FECHA)"
            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@CODVENDEDOR", codVendedor)
            cmd.Parameters.AddWithValue("@FECHA", If(fecha, ""))
            Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
        End Function

        Private Function Saldos(ByVal codcliente As Long, ByVal EmpCodigo As Long, ByVal hastafecha As String, ByVal soloVencido As Boolean) As SqlDataReader
            Dim hastaFactura As String = If(soloVencido, " AND FC.FECHAVCTO <= @HASTAFECHA", "")
            Dim hastaPagare As String = If(soloVencido, " AND P.FECHAVCTO <= @HASTAFECHA", "")
            ser = New BD.ABD
            cnn = ser.Abrir
            sql = "SELECT ISNULL((SELECT SUM(P.SALDOPAGARE * P.COTIZACION1) FROM PAGARE P " & _
                  "WHERE P.SALDOPAGARE > 0 AND P.CODCLIENTE = @CODCLIENTE AND P.CODEMPRESA = @CODEMPRESA" & hastaPagare & "), 0) + " & _
                  "ISNULL((SELECT SUM(FC.SALDOCUOTA * V.COTIZACION1) FROM FACTURACOBRAR FC INNER JOIN VENTAS V ON FC.CODVENTA = V.CODVENTA " & _
                  "WHERE FC.SALDOCUOTA > 0 AND V.CODCLIENTE = @CODCLIENTE AND V.CODEMPRESA = @CODEMPRESA" & hastaFactura & "), 0) AS SALDOCLIENTE, " & _
                  "ISNULL((SELECT SUM(CH.IMPORTE * CH.COTIZACION1) FROM CHEQUERECIBIDO CH INNER JOIN COBRANZAS CB ON CH.CODCOBRANZA = CB.CODCOBRANZA " & _
                  "WHERE CB.CODCLIENTE = @CODCLIENTE AND CH.CODEMPRESA = @CODEMPRESA AND CH.FECHAVCTO > @HASTAFECHA), 0) AS SALDOCHEQUE, " & _
                  "ISNULL((SELECT CONVERT(VARCHAR(10), MIN(FC.FECHAVCTO), 120) FROM FACTURACOBRAR FC INNER JOIN VENTAS V ON FC.CODVENTA = V.CODVENTA " & _
                  "WHERE FC.SALDOCUOTA > 0 AND V.CODCLIENTE = @CODCLIENTE AND V.CODEMPRESA = @CODEMPRESA AND FC.FECHAVCTO <= @HASTAFECHA), '') AS VENCIMIENTOFACTURA, " & _
                  "(SELECT COUNT(*) FROM FACTURACOBRAR FC INNER JOIN VENTAS V ON FC.CODVENTA = V.CODVENTA " & _
                  "WHERE FC.SALDOCUOTA > 0 AND V.CODCLIENTE = @CODCLIENTE AND V.CODEMPRESA = @CODEMPRESA AND FC.FECHAVCTO <= @HASTAFECHA) AS CUENTAFACTURA, " & _
                  "ISNULL((SELECT CONVERT(VARCHAR(10), MIN(P.FECHAVCTO), 120) FROM PAGARE P " & _
                  "WHERE P.SALDOPAGARE > 0 AND P.CODCLIENTE = @CODCLIENTE AND P.CODEMPRESA = @CODEMPRESA AND P.FECHAVCTO <= @HASTAFECHA), '') AS VENCIMIENTOPAGARE, " & _
                  "(SELECT COUNT(*) FROM PAGARE P " & _
                  "WHERE P.SALDOPAGARE > 0 AND P.CODCLIENTE = @CODCLIENTE AND P.CODEMPRESA = @CODEMPRESA AND P.FECHAVCTO <= @HASTAFECHA) AS CUENTAPAGARE"
            cmd = New SqlCommand(sql, cnn)
            cmd.Parameters.AddWithValue("@CODCLIENTE", codcliente)
            cmd.Parameters.AddWithValue("@CODEMPRESA", EmpCodigo)
            cmd.Parameters.AddWithValue("@HASTAFECHA", If(hastafecha, ""))
            Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
        End Function

    End Class

End Namespace
