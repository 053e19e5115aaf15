' Reads promissory notes, their installments, and a customer's open debts from SQL Server for a
' collections module. Pagares and PAGARE_CUOTAS each open a connection through ser.Abrir, fill a
' new DataSet with a parameterized query, and close the connection in a Finally block.
' Debitos_Cliente instead returns a live SqlDataReader and leaves its connection open. All three
' methods write to the shared variables cnn, sql, da, ds, cmd and dr rather than to locals, so
' each call replaces what the previous one left there.
Imports BD.ABD
Imports System.Data.SqlClient

Partial Public Class Cobranzas2



#Region "PAGARES"
    ''' <summary>
    ''' Returns one table with the note's header row for the given company and note code, or an
    ''' empty table when none match. The T-SQL variables copy the ADO.NET parameters, and every
    ''' filter and lookup uses them.
    ''' </summary>
    Public Function Pagares(ByVal CodPagare As Long, ByVal CodEmpresa As Long) As DataSet

        cnn = New SqlConnection()
        cnn = ser.Abrir
        sql = ""
        ' Dates come back as dd/mm/yyyy strings (style 103). SALDOMONEDAPRINCIPAL is the balance
        ' times COTIZACION1, so a balance of 1000 at 2.5 gives 2500; if either value is null it
        ' becomes 0. CUOTACONSALDO is the lowest installment number whose balance is above zero,
        ' or 0 when all are paid. Currency and customer lookups return '' when no row matches. The
        ' customer name is built as "APELLIDO, NOMBRE" and cast to VARCHAR(40), so longer names
        ' are cut at 40 characters.
        sql = "Declare @empre numeric(9), @codpagare numeric(18) " & _
              "Set @empre    = @PEMPRESA " & _
              "set @codpagare = @PCODPAGARE  " & _
                "select P.CODPAGARE, " & _
                "P.CODSUCURSAL, " & _
                "P.CODOPERACION, " & _
                "P.NUMPAGARE, " & _
                "P.CODCLIENTE, " & _
                "P.CODCOMPROBANTE," & _
                "CONVERT(VARCHAR(10),P.FECHAVCTO,103) AS FECHAVCTO," & _
                "CONVERT(VARCHAR(10),P.FECHAEMISION,103) AS FECHAEMISION," & _
                        "P.IMPORTE, P.SALDOPAGARE, " & _
                        "P.CODMONEDA, " & _
                        "P.COTIZACION1, " & _
                        "P.COTIZACION2," & _
                     "ISNULL(P.SALDOPAGARE*P.COTIZACION1,0) AS SALDOMONEDAPRINCIPAL," & _
                     "isnull((SELECT MIN(PC.NUMEROCUOTA) AS CUOTACONSALDO FROM PAGARECUOTAS PC WHERE " & _
                                        "P.CODPAGARE = PC.CODPAGARE AND " & _
                                        "P.CODEMPRESA = @EMPRE AND " & _
                                        "PC.SALDO > 0),0) AS CUOTACONSALDO, " & _
                     "isnull(rtrim(cast((SELECT RTRIM(M.NUMMONEDA) AS NUMMONEDA FROM MONEDA M WHERE " & _
                                        "P.CODMONEDA = M.CODMONEDA AND " & _
                                        "M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMONEDA, " & _
                     "isnull(rtrim(cast((SELECT RTRIM(M.DESMONEDA) AS DESMONEDA FROM MONEDA M WHERE " & _
                                        "P.CODMONEDA = M.CODMONEDA AND " & _
                                        "M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMONEDA, " & _
                     "isnull(rtrim(cast((SELECT RTRIM(C.NUMCLIENTE) AS NUMCLIENTE FROM CLIENTES C WHERE " & _
                                        "P.CODCLIENTE = C.CODCLIENTE AND " & _
                                        "C.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCLIENTE, " & _
                     "isnull(rtrim(cast((SELECT RTRIM(RTRIM(C.APELLIDO)+', '+ RTRIM(C.NOMBRE)) AS NOMBRECLIENTE " & _
                                        "FROM CLIENTES C WHERE " & _
                                        "P.CODCLIENTE = C.CODCLIENTE AND " & _
                                        "C.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NOMBRECLIENTE " & _
                "FROM PAGARE P " & _
                "WHERE P.CODEMPRESA = @EMPRE AND " & _
                "P.CODPAGARE = @CODPAGARE"

        ' The parameter names must match the @P placeholders in the SQL text. AddWithValue infers
        ' the SQL type from the Long arguments.
        da = New SqlDataAdapter(sql, cnn)
        da.SelectCommand.Parameters.AddWithValue("@PEMPRESA", CodEmpresa)
        da.SelectCommand.Parameters.AddWithValue("@PCODPAGARE", CodPagare)
        ds = New DataSet
        ' Finally releases the connection even when Fill throws, and the exception still reaches
        ' the caller.
        Try
            da.Fill(ds)
        Finally
            cnn.Close()
            ser.Cerrar(cnn)
        End Try
        Return ds

    End Function
    ''' <summary>
    ''' Returns the single installment row identified by note code and installment number, with the
    ''' note's rate and currency copied onto it.
    ''' </summary>
    Public Function PAGARE_CUOTAS(ByVal CodPagare As Long, ByVal CodCuota As Long, ByVal CodEmpresa As Long) As DataSet

        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""
        ' The installment is selected by CODPAGARE and NUMEROCUOTA alone. @EMPRE only restricts
        ' the header subqueries. If no matching header exists for the company, the rates default
        ' to 1 and CODMONEDA to 0, so arithmetic on them stays valid. The due date is formatted as
        ' dd/mm/yyyy.
        sql = "DECLARE @EMPRE NUMERIC(9), @CODPAGARE NUMERIC(18), @CODCUOTA NUMERIC(9) " & _
              "SET @EMPRE = @PEMPRESA " & _
              "SET @CODPAGARE = @PCODPAGARE " & _
              "SET @CODCUOTA = @PCODCUOTA  " & _
              "SELECT PC.CODPAGARE, " & _
                    "PC.NUMEROCUOTA, " & _
                    "PC.IMPORTE, " & _
                    "PC.SALDO, " & _
                    "CONVERT(VARCHAR(10),PC.FECVENCIMIENTO,103) AS FECHAVCTO," & _
                    "ISNULL((SELECT (P.COTIZACION1) AS COTIZACION1 FROM PAGARE P WHERE " & _
                    "P.CODPAGARE = PC.CODPAGARE AND " & _
                    "P.CODEMPRESA = @EMPRE),1)AS COTIZACION1," & _
                    "ISNULL((SELECT (P.COTIZACION2) AS COTIZACION1 FROM PAGARE P WHERE " & _
                    "P.CODPAGARE = PC.CODPAGARE AND " & _
                    "P.CODEMPRESA = @EMPRE),1)AS COTIZACION2," & _
                    "ISNULL((SELECT (P.CODMONEDA) AS CODMONEDA FROM PAGARE P WHERE " & _
                    "P.CODPAGARE = PC.CODPAGARE AND " & _
                    "P.CODEMPRESA = @EMPRE),0)AS CODMONEDA " & _
                        "FROM PAGARECUOTAS PC " & _
                        "WHERE PC.CODPAGARE = @CODPAGARE AND PC.NUMEROCUOTA = @CODCUOTA"


        da = New SqlDataAdapter(sql, cnn)
        da.SelectCommand.Parameters.AddWithValue("@PEMPRESA", CodEmpresa)
        da.SelectCommand.Parameters.AddWithValue("@PCODPAGARE", CodPagare)
        da.SelectCommand.Parameters.AddWithValue("@PCODCUOTA", CodCuota)
        ds = New DataSet
        ' As in Pagares, the connection is closed whether or not the fill succeeds, and the
        ' DataSet is returned even when it has no rows.
        Try
            da.Fill(ds)
        Finally
            cnn.Close()
            ser.Cerrar(cnn)
        End Try
        Return ds

    End Function
#End Region

#Region "DEBITOS CLIENTE"

    ''' <summary>
    ''' Lists every unpaid sale installment and promissory-note installment for one customer,
    ''' company and currency as a single result sorted by due date. The connection and reader are
    ''' left open for the caller, who must read and close them.
    ''' </summary>
    Public Function Debitos_Cliente(ByVal CodCliente As Long, ByVal CodEmpresa As Long, ByVal MonedaRecibo As Long) As SqlDataReader
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = " "

        ' UNION ALL requires both SELECTs to list their columns in the same order and with
        ' compatible types. The result takes its column names from the first branch, so note rows
        ' appear under CODVENTA, IMPORTECUOTA, SALDOCUOTA, FECHAVENTA and CODNUMEROCUOTA. The
        ' DEBITO column marks which branch a row came from: 'D' for a sale, 'P' for a note. Rows
        ' with a balance other than zero are included, so negative balances appear too, unlike
        ' CUOTACONSALDO in Pagares, which counts only balances above zero. ORDER BY FECHA applies
        ' to the whole union, so both kinds of debt are interleaved by due date. FECHA is the sort
        ' key; the other date columns are the dd/mm/yyyy text versions.
        sql = "DECLARE @EMPRE NUMERIC(9), @CODCLIENTE  NUMERIC(18) " & _
              "SET @EMPRE = @PEMPRESA " & _
              "SET @CODCLIENTE = @PCODCLIENTE  " & _
              "select 'D' as DEBITO, " & _
                        "FA.CODVENTA, " & _
                        "FA.IMPORTECUOTA, " & _
                        "FA.SALDOCUOTA, " & _
                        "V.CODMONEDA, " & _
                        "V.COTIZACION1, " & _
                        "V.COTIZACION2, " & _
                        "V.CODCLIENTE, " & _
                        "V.FECHAVENTA, " & _
                        "FA.FECHAVCTO," & _
                        "CONVERT(DATETIME, FA.FECHAVCTO, " & _
                        "103) AS FECHA," & _
                        "FA.CODNUMEROCUOTA, " & _
                        "V.NUMVENTA, " & _
                        "V.CODCOMPROBANTE," & _
             "CONVERT(VARCHAR(10),V.FECHAVENTA,103) AS FECHAEMISION," & _
             "CONVERT(VARCHAR(10),FA.FECHAVCTO,103) AS FECHAVENCIMIENTO," & _
                        "ISNULL(FA.SALDOCUOTA*V.COTIZACION1,0) AS SALDOMONEDAPRINCIPAL," & _
             "isnull(rtrim(cast((SELECT RTRIM(M.NUMMONEDA) AS NUMMONEDA FROM MONEDA M WHERE " & _
                        "V.CODMONEDA = M.CODMONEDA AND " & _
                        "M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMONEDA," & _
             "isnull(rtrim(cast((SELECT RTRIM(M.DESMONEDA) AS DESMONEDA FROM MONEDA M WHERE " & _
                        "V.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMONEDA," & _
             "isnull(rtrim(cast((SELECT RTRIM(T.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO FROM TIPOCOMPROBANTE T WHERE " & _
                                    "V.CODCOMPROBANTE = T.CODCOMPROBANTE AND " & _
                                    "T.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMTIPOCOMPRO," & _
             "isnull(rtrim(cast((SELECT RTRIM(T.DESCOMPROBANTE) AS DESCOMPROBANTE FROM TIPOCOMPROBANTE T WHERE " & _
                                    "V.CODCOMPROBANTE = T.CODCOMPROBANTE AND " & _
                                    "T.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCOMPROBANTE " & _
                    "FROM FACTURACOBRAR FA, VENTAS V " & _
                    "WHERE FA.CODVENTA = V.CODVENTA AND FA.SALDOCUOTA <> 0 AND V.CODMONEDA = @PMONEDA AND" & _
                        " V.CODCLIENTE = @CODCLIENTE " & _
                        "AND V.CODEMPRESA = @EMPRE " & _
                        "UNION ALL " & _
             "select 'P' as DEBITO, " & _
                        "PC.CODPAGARE, " & _
                        "PC.IMPORTE, " & _
                        "PC.SALDO, " & _
                        "P.CODMONEDA, " & _
                        "P.COTIZACION1, " & _
                        "P.COTIZACION2, " & _
                        "P.CODCLIENTE," & _
                        "P.FECHAEMISION, " & _
                        "PC.FECVENCIMIENTO, " & _
                        "CONVERT(DATETIME, PC.FECVENCIMIENTO, 103) AS FECHA," & _
                        "PC.NUMEROCUOTA, " & _
                        "P.NUMPAGARE, " & _
                        "P.CODCOMPROBANTE," & _
            "CONVERT(VARCHAR(10),P.FECHAEMISION,103) AS FECHAEMISION," & _
            "CONVERT(VARCHAR(10),PC.FECVENCIMIENTO,103) AS FECHAVENCIMIENTO," & _
             "ISNULL(PC.SALDO*P.COTIZACION1,0) AS SALDOMONEDAPRINCIPAL," & _
            "isnull(rtrim(cast((SELECT RTRIM(M.NUMMONEDA) AS NUMMONEDA FROM MONEDA M WHERE " & _
                            "P.CODMONEDA = M.CODMONEDA AND " & _
                            "M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMONEDA," & _
             "isnull(rtrim(cast((SELECT RTRIM(M.DESMONEDA) AS DESMONEDA FROM MONEDA M WHERE " & _
                            "P.CODMONEDA = M.CODMONEDA AND " & _
                            "M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMONEDA," & _
            "isnull(rtrim(cast((SELECT RTRIM(T.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO FROM TIPOCOMPROBANTE T WHERE " & _
                           "P.CODCOMPROBANTE = T.CODCOMPROBANTE AND " & _
                           "T.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMTIPOCOMPRO," & _
             "isnull(rtrim(cast((SELECT RTRIM(T.DESCOMPROBANTE) AS DESCOMPROBANTE FROM TIPOCOMPROBANTE T WHERE " & _
                           "P.CODCOMPROBANTE = T.CODCOMPROBANTE AND " & _
                           "T.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCOMPROBANTE " & _
             "FROM PAGARECUOTAS PC, PAGARE P WHERE PC.CODPAGARE = P.CODPAGARE AND PC.SALDO <> 0 AND P.CODCLIENTE = @CODCLIENTE AND P.CODMONEDA = @PMONEDA AND P.CODEMPRESA = @EMPRE ORDER BY FECHA"

        ' @PMONEDA is used directly in both WHERE clauses, while company and customer go through
        ' the T-SQL variables. All three parameters must still be supplied.
        cmd = New SqlCommand(sql, cnn)
        cmd.Parameters.AddWithValue("@PEMPRESA", CodEmpresa)
        cmd.Parameters.AddWithValue("@PCODCLIENTE", CodCliente)
        cmd.Parameters.AddWithValue("@PMONEDA", MonedaRecibo)
        ' ExecuteReader needs cnn to be open, which ser.Abrir is relied on to provide. The reader
        ' is returned without being closed, so the connection stays in use until the caller closes
        ' it.
        dr = cmd.ExecuteReader
        Return dr

    End Function
#End Region

    '    la primer columna como "DEBITO"                con una D si es factura de venta y con una P si es pagare
    '    la segunda columna como "CODVENTA"     codigo de la venta o el pagare
    '    la tercera columna como "IMPORTE" importe de la cuota de la venta o del pagare
    '    la cuarta columna como "SALDO" saldo de la cuota de la venta o del pagare 
    '    la quinta columna como "CODMONEDA" moneda de la venta o del pagare
    '    la sexta y la septima columna como "COTIZACION 1" Y "COTIZACION2" las cotizaciones de la moneda en el momento de la venta o el pagare
    '    la octava columna como "CODCLIENTE" cliente de la venta o el pagare
    '    la novena columna como "FECHAVENTA" no la utilizo, es la fecha de la venta
    '    la decima columna como "FECHAVCTO" fecha vencimiento de la cuota de la venta 
    '    la undecima columna como "FECHA" la fecha de vencimiento convertida en un campo fecha y hora, no se mapea
    '    la duodecima columna como "CODNUMEROCUOTA" es el numero de cuota de la venta o del pagare

End Class
