Partial Public Class Funcion

    ''' <summary>
    ''' The customer's balance in the currency of the sale (codMoneda at cotizacion): its unpaid
    ''' instalments (FACTURACOBRAR) and promissory notes (PAGARE), those in another currency by
    ''' their own rate; the counter screens weigh it against the credit limit.
    ''' </summary>
    Public Function SaldoCliente(ByVal codCliente As Object, ByVal codMoneda As Object, ByVal cotizacion As String, ByVal hastaFecha As String, ByVal codEmpresa As Long) As Decimal
        Dim tasa As Decimal = If(Val(cotizacion) = 0, 1D, CDec(Val(cotizacion)))
        Dim saldo As DataTable = Tabla_Parametros("SELECT ISNULL(SUM(CASE WHEN S.CODMONEDA = @MONEDA THEN S.SALDO ELSE S.SALDO * S.COTIZACION1 / @TASA END), 0) " &
            "FROM (SELECT V.CODMONEDA, FC.SALDOCUOTA AS SALDO, ISNULL(V.COTIZACION1, 1) AS COTIZACION1 FROM FACTURACOBRAR FC INNER JOIN VENTAS V ON V.CODVENTA = FC.CODVENTA " &
            "WHERE V.CODCLIENTE = @CLIENTE AND V.CODEMPRESA = @EMPRESA UNION ALL " &
            "SELECT P.CODMONEDA, P.SALDOPAGARE, ISNULL(P.COTIZACION1, 1) FROM PAGARE P WHERE P.CODCLIENTE = @CLIENTE AND P.CODEMPRESA = @EMPRESA) S",
            "@MONEDA", Val(codMoneda & ""), "@TASA", tasa, "@CLIENTE", Val(codCliente & ""), "@EMPRESA", codEmpresa)
        Return CDec(saldo.Rows(0)(0))
    End Function

End Class
