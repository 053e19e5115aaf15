' Reads promissory notes (pagarés) and a client's outstanding debts from SQL Server for the
' receivables class. Each method opens a connection with ser.Abrir, builds one parameterised query
' into the shared sql field and binds company, note, installment, client or currency codes. The
' two pagaré lookups fill a DataSet and close the connection with ser.Cerrar. The debit lookup
' returns an open SqlDataReader instead. The cnn, sql, da, ds, cmd and dr fields are shared by the
' class, so every call overwrites what the previous call left in them.
Imports BD.ABD
Imports System.Data.SqlClient

Partial Public Class Cobranzas
#Region "Pagares"

    ''' <summary>
    ''' Returns a DataSet whose first table holds the pagaré matching both the note code and the
    ''' company code, or no rows if none matches.
    ''' </summary>
    Function Pagares(ByVal CodPagare As Int64, ByVal CodEmpresa As Int64) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir

        sql = ""

        ' CUOTACONSALDO is the lowest installment number whose balance is above zero, or 0 when
        ' none is. For example, installments 1, 2 and 3 with balances 0, 50 and 100 give 2.
        ' SALDOMONEDAPRINCIPAL is the balance times COTIZACION1: 150 at 2.5 gives 375, and it
        ' becomes 0 if either value is NULL. The currency and client lookups return an empty
        ' string when no row matches and are cut to 40 characters. The dates come back as
        ' dd/mm/yyyy text (style 103).
        sql = "Declare @empre numeric(9), @codpagare numeric(18) " &
                "Set @empre    = @pEmpresa " &
                "set @codpagare = @pPagare  " &
                "select P.CODPAGARE, P.CODSUCURSAL, P.CODOPERACION, P.NUMPAGARE, P.CODCLIENTE, P.CODCOMPROBANTE,CONVERT(VARCHAR(10),P.FECHAVCTO,103) AS FECHAVCTO,CONVERT(VARCHAR(10),P.FECHAEMISION,103) AS FECHAEMISION,P.IMPORTE, P.SALDOPAGARE, P.CODMONEDA, P.COTIZACION1, P.COTIZACION2,ISNULL(P.SALDOPAGARE*P.COTIZACION1,0) AS SALDOMONEDAPRINCIPAL,isnull((SELECT MIN(PC.NUMEROCUOTA) AS CUOTACONSALDO FROM PAGARECUOTAS PC WHERE P.CODPAGARE = PC.CODPAGARE AND P.CODEMPRESA = @EMPRE AND PC.SALDO > 0),0) AS CUOTACONSALDO, isnull(rtrim(cast((SELECT RTRIM(M.NUMMONEDA) AS NUMMONEDA FROM MONEDA M WHERE P.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMONEDA, isnull(rtrim(cast((SELECT RTRIM(M.DESMONEDA) AS DESMONEDA FROM MONEDA M WHERE P.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMONEDA, isnull(rtrim(cast((SELECT RTRIM(C.NUMCLIENTE) AS NUMCLIENTE FROM CLIENTES C WHERE P.CODCLIENTE = C.CODCLIENTE AND C.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCLIENTE, isnull(rtrim(cast((SELECT RTRIM(RTRIM(C.APELLIDO)+', '+ RTRIM(C.NOMBRE)) AS NOMBRECLIENTE FROM CLIENTES C WHERE P.CODCLIENTE = C.CODCLIENTE AND C.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NOMBRECLIENTE FROM PAGARE P WHERE P.CODEMPRESA = @EMPRE AND P.CODPAGARE = @CODPAGARE"
        da = New SqlDataAdapter(sql, cnn)
        ' The BigInt values are copied into NUMERIC(9) and NUMERIC(18) variables. A company code
        ' longer than nine digits therefore raises an arithmetic overflow when the query runs.
        da.SelectCommand.Parameters.Add("@pEmpresa", SqlDbType.BigInt).Value = CodEmpresa
        da.SelectCommand.Parameters.Add("@pPagare", SqlDbType.BigInt).Value = CodPagare
        ds = New DataSet
        ' Fill opens no connection of its own here, because ser.Abrir has already opened it, and
        ' the connection is closed right after the fill.
        da.Fill(ds)

        ser.Cerrar(cnn)

        Return ds
    End Function

    ''' <summary>
    ''' Returns the single installment with the given number from the given pagaré. Its exchange
    ''' rates and currency are read from the parent PAGARE row of that company.
    ''' </summary>
    Function PAGARE_CUOTAS(ByVal CodPagare As Int64, ByVal CodCuota As Int64, ByVal CodEmpresa As Int64) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir

        sql = ""

        ' If no parent pagaré exists for the company, both rates default to 1 and CODMONEDA to 0.
        ' Amounts then read as if they were already in the main currency.
        sql = "DECLARE @EMPRE NUMERIC(9), @CODPAGARE NUMERIC(18), @CODCUOTA NUMERIC(9) " &
        "SET @EMPRE = @pEmpresa " &
        "SET @CODPAGARE = @pPagare " &
        "SET @CODCUOTA = @pCuota  " &
        "SELECT PC.CODPAGARE, PC.NUMEROCUOTA, PC.IMPORTE, PC.SALDO, CONVERT(VARCHAR(10),PC.FECVENCIMIENTO,103) AS FECHAVCTO,ISNULL((SELECT (P.COTIZACION1) AS COTIZACION1 FROM PAGARE P WHERE P.CODPAGARE = PC.CODPAGARE AND P.CODEMPRESA = @EMPRE),1)AS COTIZACION1,ISNULL((SELECT (P.COTIZACION2) AS COTIZACION1 FROM PAGARE P WHERE P.CODPAGARE = PC.CODPAGARE AND P.CODEMPRESA = @EMPRE),1)AS COTIZACION2,ISNULL((SELECT (P.CODMONEDA) AS CODMONEDA FROM PAGARE P WHERE P.CODPAGARE = PC.CODPAGARE AND P.CODEMPRESA = @EMPRE),0)AS CODMONEDA " &
        "FROM PAGARECUOTAS PC " &
        "WHERE PC.CODPAGARE = @CODPAGARE " &
        "AND PC.NUMEROCUOTA = @CODCUOTA"

        da = New SqlDataAdapter(sql, cnn)
        da.SelectCommand.Parameters.Add("@pEmpresa", SqlDbType.BigInt).Value = CodEmpresa
        da.SelectCommand.Parameters.Add("@pPagare", SqlDbType.BigInt).Value = CodPagare
        da.SelectCommand.Parameters.Add("@pCuota", SqlDbType.BigInt).Value = CodCuota
        ds = New DataSet
        da.Fill(ds)

        ser.Cerrar(cnn)

        Return ds
    End Function

#Region "Debita Cuenta Credito"

    ''' <summary>
    ''' Lists every open debit of one client in one currency. Invoice installments are tagged 'D'
    ''' and pagaré installments are tagged 'P', and both are mixed into a single result ordered by
    ''' due date.
    ''' </summary>
    Function Debitos_Cliente(ByVal CodCliente As Int64, ByVal CodEmpresa As Int64, ByVal MonedaRecibo As Int64) As SqlDataReader
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = " "

        ' The UNION ALL takes its column names from the first SELECT. Pagaré rows therefore carry
        ' the note code in CODVENTA, its amount in IMPORTECUOTA, its balance in SALDOCUOTA, its
        ' number in NUMVENTA and its installment number in CODNUMEROCUOTA. A balance of <> 0 also
        ' keeps negative balances. FECHA converts the due date to DATETIME, so the ORDER BY sorts
        ' both kinds of rows chronologically.
        sql = "DECLARE @EMPRE NUMERIC(9), @CODCLIENTE  NUMERIC(18) " &
                "SET @EMPRE = @pEmpresa " &
                "SET @CODCLIENTE = @pCliente  " &
            "select 'D' as DEBITO, FA.CODVENTA, FA.IMPORTECUOTA, FA.SALDOCUOTA, V.CODMONEDA, V.COTIZACION1, V.COTIZACION2, V.CODCLIENTE, V.FECHAVENTA, FA.FECHAVCTO,CONVERT(DATETIME, FA.FECHAVCTO, 103) AS FECHA,FA.CODNUMEROCUOTA, V.NUMVENTA, V.CODCOMPROBANTE,CONVERT(VARCHAR(10),V.FECHAVENTA,103) AS FECHAEMISION,CONVERT(VARCHAR(10),FA.FECHAVCTO,103) AS FECHAVENCIMIENTO,ISNULL(FA.SALDOCUOTA*V.COTIZACION1,0) AS SALDOMONEDAPRINCIPAL,isnull(rtrim(cast((SELECT RTRIM(M.NUMMONEDA) AS NUMMONEDA FROM MONEDA M WHERE V.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMONEDA,isnull(rtrim(cast((SELECT RTRIM(M.DESMONEDA) AS DESMONEDA FROM MONEDA M WHERE V.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMONEDA,isnull(rtrim(cast((SELECT RTRIM(T.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO FROM TIPOCOMPROBANTE T WHERE V.CODCOMPROBANTE = T.CODCOMPROBANTE AND T.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMTIPOCOMPRO,isnull(rtrim(cast((SELECT RTRIM(T.DESCOMPROBANTE) AS DESCOMPROBANTE FROM TIPOCOMPROBANTE T WHERE V.CODCOMPROBANTE = T.CODCOMPROBANTE AND T.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCOMPROBANTE FROM FACTURACOBRAR FA, VENTAS V WHERE FA.CODVENTA = V.CODVENTA AND FA.SALDOCUOTA <> 0 AND V.CODMONEDA = @pMoneda AND V.CODCLIENTE = @CODCLIENTE AND V.CODEMPRESA = @EMPRE UNION ALL select 'P' as DEBITO, PC.CODPAGARE, PC.IMPORTE, PC.SALDO, P.CODMONEDA, P.COTIZACION1, P.COTIZACION2, P.CODCLIENTE,P.FECHAEMISION, PC.FECVENCIMIENTO, CONVERT(DATETIME, PC.FECVENCIMIENTO, 103) AS FECHA,PC.NUMEROCUOTA, P.NUMPAGARE, P.CODCOMPROBANTE,CONVERT(VARCHAR(10),P.FECHAEMISION,103) AS FECHAEMISION,CONVERT(VARCHAR(10),PC.FECVENCIMIENTO,103) AS FECHAVENCIMIENTO,ISNULL(PC.SALDO*P.COTIZACION1,0) AS SALDOMONEDAPRINCIPAL,isnull(rtrim(cast((SELECT RTRIM(M.NUMMONEDA) AS NUMMONEDA FROM MONEDA M WHERE P.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMONEDA,isnull(rtrim(cast((SELECT RTRIM(M.DESMONEDA) AS DESMONEDA FROM MONEDA M WHERE P.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMONEDA,isnull(rtrim(cast((SELECT RTRIM(T.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO FROM TIPOCOMPROBANTE T WHERE P.CODCOMPROBANTE = T.CODCOMPROBANTE AND T.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMTIPOCOMPRO,isnull(rtrim(cast((SELECT RTRIM(T.DESCOMPROBANTE) AS DESCOMPROBANTE FROM TIPOCOMPROBANTE T WHERE P.CODCOMPROBANTE = T.CODCOMPROBANTE AND T.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCOMPROBANTE FROM PAGARECUOTAS PC, PAGARE P WHERE PC.CODPAGARE = P.CODPAGARE AND PC.SALDO <> 0 AND P.CODCLIENTE = @CODCLIENTE AND P.CODMONEDA = @pMoneda AND P.CODEMPRESA = @EMPRE ORDER BY FECHA"

        cmd = New SqlCommand(sql, cnn)
        cmd.Parameters.Add("@pEmpresa", SqlDbType.BigInt).Value = CodEmpresa
        cmd.Parameters.Add("@pCliente", SqlDbType.BigInt).Value = CodCliente
        cmd.Parameters.Add("@pMoneda", SqlDbType.BigInt).Value = MonedaRecibo
        ' The connection is left open, because the returned reader needs it while its rows are
        ' being read.
        dr = cmd.ExecuteReader

        Return dr
    End Function


#End Region '  Debitos_Cliente"

#End Region 'Pagares 
End Class
