' Reads what one collection receipt of one company was applied to, and how it was paid, from SQL
' Server tables. Three functions return a SqlDataReader and leave its connection open, because a
' reader needs an open connection until the caller has read it and closed it. The DataSet
' functions fill a disconnected DataSet and close their connection through Cerrar before
' returning. Every method stores into class-level members such as cnn, sql, cmd, dr, da and ds, so
' each call replaces what the previous call left there. The SQL text is built by concatenating the
' argument values into the string.
Imports System.Data.SqlClient
Imports BD.ABD
Imports Funcion.CFuncion
Imports System.Math

Partial Public Class Cobranzas

    ''' <summary>
    ''' Lists the invoice installments that the receipt CodCobranza paid, as one reader row per
    ''' application, sale and installment. Only rows whose APLICACIONRECIBO entry has TIPOAFECTADO =
    ''' 0 are included. The reader stays open on cnn, so the caller must read it to the end and
    ''' close it before cnn is reused.
    ''' </summary>
    Public Function ReciboAplicado_Facturas(ByVal CodCobranza As Long, ByVal CodEmpresa As Long) As SqlDataReader

        ' The new SqlConnection is discarded at once: cnn ends up holding whatever connection
        ' ser.Abrir returns.
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        sql = " "
        ' Values inside a group are summed or taken with MAX. For example, two FACTURAAFECTADA
        ' rows of 100 and 50 that share application 7, sale 15 and installment 2 give a single row
        ' with IMPORTEDEBITO 150. Each scalar subquery uses MAX(FA.CODVENTA) as the group's sale
        ' to fetch its voucher type, number, exchange rates and currency. Each result is cast to
        ' VARCHAR(40) and becomes '' when no row matches, so the caller receives the rates as
        ' text, not numbers.
        sql = "DECLARE @EMPRE NUMERIC(9), @CODCOBRANZA  NUMERIC(18) " & _
               "SET @EMPRE = " & CodEmpresa & " " & _
               "SET @CODCOBRANZA = " & CodCobranza & "  " & _
               "SELECT ISNULL(MAX(FA.CODAFECTADA),0) AS CODAFECTADA, ISNULL(MAX(FA.CODCOBRANZA),0) AS CODCOBRANZA," & _
               "ISNULL(MAX(FA.CODMONEDA),0) AS CODMONEDA, ISNULL(MAX(FA.CODFORCOBRO),0) AS CODFORCOBRO, " & _
               "ISNULL(MAX(FA.CODNUMEROCUOTA),0) AS CODNUMEROCUOTA, ISNULL(MAX(FA.CODVENTA),0) AS CODVENTA, " & _
               "ISNULL(SUM(FA.IMPORTE),0) AS IMPORTEDEBITO, ISNULL(MAX(AP.CODAPLICACION),0) AS CODAPLICADA," & _
               "isnull(rtrim(cast((SELECT RTRIM(T.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO " & _
               "FROM TIPOCOMPROBANTE T, VENTAS V " & _
               "WHERE V.CODCOMPROBANTE = T.CODCOMPROBANTE AND T.CODEMPRESA = @EMPRE " & _
               "AND MAX(FA.CODVENTA)= V.CODVENTA) AS VARCHAR(40))),'') AS NUMTIPOCOMPRO, " & _
               "isnull(rtrim(cast((SELECT RTRIM(T.DESCOMPROBANTE) AS DESCOMPROBANTE " & _
               "FROM TIPOCOMPROBANTE T, VENTAS V " & _
               "WHERE V.CODCOMPROBANTE = T.CODCOMPROBANTE AND T.CODEMPRESA = @EMPRE " & _
               "AND MAX(FA.CODVENTA)= V.CODVENTA) AS VARCHAR(40))),'') AS DESCOMPROBANTE," & _
               "isnull(rtrim(cast((SELECT V.NUMVENTA  FROM VENTAS V " & _
               "WHERE V.CODEMPRESA = @EMPRE AND MAX(FA.CODVENTA)= V.CODVENTA) AS VARCHAR(40))),'') AS NUMVENTA, " & _
               "isnull(rtrim(cast((SELECT V.COTIZACION1  FROM VENTAS V " & _
               "WHERE V.CODEMPRESA = @EMPRE AND MAX(FA.CODVENTA)= V.CODVENTA) AS VARCHAR(40))),'') AS COTIZACION1DEBITO, " & _
               "isnull(rtrim(cast((SELECT V.COTIZACION2  FROM VENTAS V " & _
               "WHERE V.CODEMPRESA = @EMPRE AND MAX(FA.CODVENTA)= V.CODVENTA) AS VARCHAR(40))),'') AS COTIZACION2DEBITO, " & _
               "isnull(rtrim(cast((SELECT V.CODMONEDA  FROM VENTAS V " & _
               "WHERE V.CODEMPRESA = @EMPRE AND MAX(FA.CODVENTA)= V.CODVENTA) AS VARCHAR(40))),'') AS CODMONEDA,"

        ' CODMONEDADEBITO repeats the sale's currency code under its own alias, and NUMMONEDADEB
        ' and DESMONEDADEB resolve that code through MONEDA. CODMONEDARECIBO and COTIZACIONRECIBO
        ' come from the COBRANZAS header of the receipt. CODAPLICACION is the highest application
        ' code for the whole receipt, whereas CODAPLICADA is the application of the row's own
        ' group; it falls back to 0.
        sql = sql & "isnull(rtrim(cast((SELECT V.CODMONEDA  FROM VENTAS V " & _
               "WHERE V.CODEMPRESA = @EMPRE AND MAX(FA.CODVENTA)= V.CODVENTA) AS VARCHAR(40))),'') AS CODMONEDADEBITO," & _
               "isnull(rtrim(cast((SELECT RTRIM(M.NUMMONEDA) AS NUMMONEDA " & _
               "FROM MONEDA M, VENTAS V " & _
               "WHERE V.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE " & _
               "AND MAX(FA.CODVENTA)= V.CODVENTA) AS VARCHAR(40))),'') AS NUMMONEDADEB, " & _
               "isnull(rtrim(cast((SELECT RTRIM(M.DESMONEDA) AS DESMONEDA " & _
               "FROM MONEDA M, VENTAS V " & _
               "WHERE V.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE " & _
               "AND MAX(FA.CODVENTA)= V.CODVENTA) AS VARCHAR(40))),'') AS DESMONEDADEB, " & _
               "isnull(rtrim(cast((SELECT MAX(CO.MONEDARECIBO) AS MONEDARECIBO " & _
               "FROM COBRANZAS CO " & _
               "WHERE CO.CODEMPRESA = @EMPRE AND MAX(FA.CODCOBRANZA)= CO.CODCOBRANZA " & _
               "GROUP BY CODCOBRANZA) AS VARCHAR(40))),'') AS CODMONEDARECIBO," & _
               "isnull(rtrim(cast((SELECT MAX(CO.COTIZACION1MR) AS COTIZACIONRECIBO " & _
               "FROM COBRANZAS CO " & _
               "WHERE CO.CODEMPRESA = @EMPRE AND MAX(FA.CODCOBRANZA)= CO.CODCOBRANZA " & _
               "GROUP BY CODCOBRANZA) AS VARCHAR(40))),'') AS COTIZACIONRECIBO, " & _
               "isnull(rtrim(cast((SELECT MAX(AP.CODAPLICACION) AS CODAPLICACION " & _
               "FROM APLICACIONRECIBO AP " & _
               "WHERE AP.CODEMPRESA = @EMPRE AND MAX(FA.CODCOBRANZA)= AP.CODCOBRANZA " & _
               "GROUP BY CODCOBRANZA) AS NUMERIC(9))),0) AS CODAPLICACION " & _
               "FROM FACTURAAFECTADA FA, APLICACIONRECIBO AP " & _
               "WHERE FA.CODAFECTADA = AP.CODAFECTADA " & _
               "AND AP.TIPOAFECTADO = 0 " & _
               "AND FA.CODCOBRANZA  = @CODCOBRANZA " & _
               "AND FA.CODEMPRESA = @EMPRE GROUP BY AP.CODAPLICACION, FA.CODVENTA, FA.CODNUMEROCUOTA "
        ' The command runs on the connection just opened; no parameters are attached, since every
        ' value is already inside the text.
        cmd = New SqlClient.SqlCommand(sql, cnn)
        dr = cmd.ExecuteReader
        Return dr

    End Function

    ''' <summary>
    ''' Same reader shape as ReciboAplicado_Facturas, but for promissory-note installments. It reads
    ''' FACTURAAFECTADA2 joined to APLICACIONRECIBO, keeps rows with TIPOAFECTADO other than 0, and
    ''' looks details up in PAGARE instead of VENTAS. Its connection is also left open for the
    ''' reader.
    ''' </summary>
    Public Function ReciboAplicado_Pagare(ByVal CodCobranza As Long, ByVal CodEmpresa As Long) As SqlDataReader

        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        sql = " "
        ' CODAFECTADA is aliased from CODAFECTADA2 so that callers read the same column name as in
        ' the invoice query. The groups are application, receipt, note and installment number, so
        ' IMPORTEPAGARE sums the amounts within each of these combinations. The debit rates and
        ' currency come from the PAGARE row picked by MAX(FA.CODPAGARE), cast to text and set to
        ' '' when missing.
        sql = "DECLARE @EMPRE NUMERIC(9), @CODCOBRANZA  NUMERIC(18) " & _
               "SET @EMPRE = " & CodEmpresa & " " & _
               "SET @CODCOBRANZA = " & CodCobranza & _
               " SELECT ISNULL(MAX(FA.CODAFECTADA2),0) AS CODAFECTADA, ISNULL(MAX(FA.CODCOBRANZA),0) AS CODCOBRANZA," & _
               "ISNULL(MAX(FA.CODMONEDA),0) AS CODMONEDA, ISNULL(MAX(FA.CODFORCOBRO),0) AS CODFORCOBRO," & _
               "ISNULL(MAX(FA.NUMEROCUOTA),0) AS CODNUMEROCUOTA, ISNULL(MAX(FA.CODPAGARE),0) AS CODPAGARE," & _
               "ISNULL(SUM(FA.IMPORTE),0) AS IMPORTEPAGARE, ISNULL(MAX(AP.CODAPLICACION),0) AS CODAPLICADA, " & _
               "isnull(rtrim(cast((SELECT RTRIM(T.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO " & _
               "FROM TIPOCOMPROBANTE T, PAGARE P " & _
               "WHERE P.CODCOMPROBANTE = T.CODCOMPROBANTE AND T.CODEMPRESA = @EMPRE " & _
               "AND MAX(FA.CODPAGARE)= P.CODPAGARE) AS VARCHAR(40))),'') AS NUMTIPOCOMPRO, " & _
               "isnull(rtrim(cast((SELECT RTRIM(T.DESCOMPROBANTE) AS DESCOMPROBANTE " & _
               "FROM TIPOCOMPROBANTE T, PAGARE P " & _
               "WHERE P.CODCOMPROBANTE = T.CODCOMPROBANTE AND T.CODEMPRESA = @EMPRE " & _
               "AND MAX(FA.CODPAGARE)=P.CODPAGARE) AS VARCHAR(40))),'') AS DESCOMPROBANTE, " & _
               "isnull(rtrim(cast((SELECT P.NUMPAGARE  FROM PAGARE P WHERE P.CODEMPRESA = @EMPRE " & _
               "AND MAX(FA.CODPAGARE)= P.CODPAGARE) AS VARCHAR(40))),'') AS NUMPAGARE, " & _
               "isnull(rtrim(cast((SELECT P.COTIZACION1  FROM PAGARE P " & _
               "WHERE P.CODEMPRESA = @EMPRE AND MAX(FA.CODPAGARE)= P.CODPAGARE) " & _
               "AS VARCHAR(40))),'') AS COTIZACION1DEBITO, " & _
               "isnull(rtrim(cast((SELECT P.COTIZACION2  FROM PAGARE P " & _
               "WHERE P.CODEMPRESA = @EMPRE AND MAX(FA.CODPAGARE)= P.CODPAGARE) " & _
               "AS VARCHAR(40))),'') AS COTIZACION2DEBITO, " & _
               "isnull(rtrim(cast((SELECT P.CODMONEDA  FROM PAGARE P " & _
               "WHERE P.CODEMPRESA = @EMPRE " & _
               "AND MAX(FA.CODPAGARE)= P.CODPAGARE) AS VARCHAR(40))),'') AS CODMONEDADEBITO, " & _
               "isnull(rtrim(cast((SELECT RTRIM(M.NUMMONEDA) AS NUMMONEDA " & _
               "FROM MONEDA M, PAGARE P " & _
               "WHERE P.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE " & _
               "AND MAX(FA.CODPAGARE)= P.CODPAGARE) AS VARCHAR(40))),'') AS NUMMONEDADEB, " & _
               "isnull(rtrim(cast((SELECT RTRIM(M.DESMONEDA) AS DESMONEDA " & _
               "FROM MONEDA M, PAGARE P " & _
               "WHERE P.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE " & _
               "AND MAX(FA.CODPAGARE)= P.CODPAGARE) AS VARCHAR(40))),'') AS DESMONEDADEB, " & _
                "isnull(rtrim(cast((SELECT MAX(CO.MONEDARECIBO) AS MONEDARECIBO " & _
               "FROM COBRANZAS CO " & _
               "WHERE CO.CODEMPRESA = @EMPRE AND MAX(FA.CODCOBRANZA)= CO.CODCOBRANZA " & _
               "GROUP BY CODCOBRANZA) AS VARCHAR(40))),'') AS CODMONEDARECIBO," & _
               "isnull(rtrim(cast((SELECT MAX(CO.COTIZACION1MR) AS COTIZACIONRECIBO " & _
               "FROM COBRANZAS CO " & _
               "WHERE CO.CODEMPRESA = @EMPRE AND MAX(FA.CODCOBRANZA)= CO.CODCOBRANZA " & _
               "GROUP BY CODCOBRANZA) AS VARCHAR(40))),'') AS COTIZACIONRECIBO, " & _
               "isnull(rtrim(cast((SELECT MAX(AP.CODAPLICACION) AS CODAPLICACION " & _
               "FROM APLICACIONRECIBO AP " & _
               "WHERE AP.CODEMPRESA = @EMPRE AND MAX(FA.CODCOBRANZA)= AP.CODCOBRANZA " & _
               "GROUP BY CODCOBRANZA) AS NUMERIC(9))),0) AS CODAPLICACION " & _
               "FROM FACTURAAFECTADA2 FA, APLICACIONRECIBO AP " & _
               "WHERE FA.CODAFECTADA2 = AP.CODAFECTADA " & _
               "AND AP.TIPOAFECTADO <> 0 " & _
               "AND FA.CODCOBRANZA  = @CODCOBRANZA AND FA.CODEMPRESA = @EMPRE " & _
               "GROUP BY  AP.CODAPLICACION, FA.CODCOBRANZA, FA.CODPAGARE, FA.NUMEROCUOTA"

        cmd = New SqlClient.SqlCommand(sql, cnn)
        dr = cmd.ExecuteReader
        Return dr

    End Function

    ''' <summary>
    ''' Returns every note installment recorded in FACTURAAFECTADA2 for the receipt, without joining
    ''' APLICACIONRECIBO. Rows therefore appear even when no application entry exists for them, and
    ''' there is no CODAPLICADA column. The connection stays open behind the reader.
    ''' </summary>
    Public Function Cobranzas_PagareAfectado(ByVal CodCobranza As Long, ByVal CodEmpresa As Long) As SqlDataReader

        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        sql = " "
        ' Grouping is by receipt, note and installment, so each returned row totals IMPORTEPAGARE
        ' for one installment of one note. CODAPLICACION still comes from a subquery over
        ' APLICACIONRECIBO for the whole receipt, and is 0 when the receipt has no application.
        sql = "DECLARE @EMPRE NUMERIC(9), @CODCOBRANZA  NUMERIC(18) " & _
               "SET @EMPRE = " & CodEmpresa & " " & _
               "SET @CODCOBRANZA = " & CodCobranza & _
               " SELECT ISNULL(MAX(FA.CODAFECTADA2),0) AS CODAFECTADA, ISNULL(MAX(FA.CODCOBRANZA),0) AS CODCOBRANZA," & _
               "ISNULL(MAX(FA.CODMONEDA),0) AS CODMONEDA, ISNULL(MAX(FA.CODFORCOBRO),0) AS CODFORCOBRO," & _
               "ISNULL(MAX(FA.NUMEROCUOTA),0) AS CODNUMEROCUOTA, ISNULL(MAX(FA.CODPAGARE),0) AS CODPAGARE," & _
               "ISNULL(SUM(FA.IMPORTE),0) AS IMPORTEPAGARE," & _
               "isnull(rtrim(cast((SELECT RTRIM(T.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO " & _
               "FROM TIPOCOMPROBANTE T, PAGARE P " & _
               "WHERE P.CODCOMPROBANTE = T.CODCOMPROBANTE AND T.CODEMPRESA = @EMPRE " & _
               "AND MAX(FA.CODPAGARE)= P.CODPAGARE) AS VARCHAR(40))),'') AS NUMTIPOCOMPRO, " & _
               "isnull(rtrim(cast((SELECT RTRIM(T.DESCOMPROBANTE) AS DESCOMPROBANTE " & _
               "FROM TIPOCOMPROBANTE T, PAGARE P " & _
               "WHERE P.CODCOMPROBANTE = T.CODCOMPROBANTE AND T.CODEMPRESA = @EMPRE " & _
               "AND MAX(FA.CODPAGARE)=P.CODPAGARE) AS VARCHAR(40))),'') AS DESCOMPROBANTE, " & _
               "isnull(rtrim(cast((SELECT P.NUMPAGARE  FROM PAGARE P WHERE P.CODEMPRESA = @EMPRE " & _
               "AND MAX(FA.CODPAGARE)= P.CODPAGARE) AS VARCHAR(40))),'') AS NUMPAGARE, " & _
               "isnull(rtrim(cast((SELECT P.COTIZACION1  FROM PAGARE P " & _
               "WHERE P.CODEMPRESA = @EMPRE AND MAX(FA.CODPAGARE)= P.CODPAGARE) " & _
               "AS VARCHAR(40))),'') AS COTIZACION1DEBITO, " & _
               "isnull(rtrim(cast((SELECT P.COTIZACION2  FROM PAGARE P " & _
               "WHERE P.CODEMPRESA = @EMPRE AND MAX(FA.CODPAGARE)= P.CODPAGARE) " & _
               "AS VARCHAR(40))),'') AS COTIZACION2DEBITO, " & _
               "isnull(rtrim(cast((SELECT P.CODMONEDA  FROM PAGARE P " & _
               "WHERE P.CODEMPRESA = @EMPRE " & _
               "AND MAX(FA.CODPAGARE)= P.CODPAGARE) AS VARCHAR(40))),'') AS CODMONEDADEBITO, " & _
               "isnull(rtrim(cast((SELECT RTRIM(M.NUMMONEDA) AS NUMMONEDA " & _
               "FROM MONEDA M, PAGARE P " & _
               "WHERE P.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE " & _
               "AND MAX(FA.CODPAGARE)= P.CODPAGARE) AS VARCHAR(40))),'') AS NUMMONEDADEB, " & _
               "isnull(rtrim(cast((SELECT RTRIM(M.DESMONEDA) AS DESMONEDA " & _
               "FROM MONEDA M, PAGARE P " & _
               "WHERE P.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE " & _
               "AND MAX(FA.CODPAGARE)= P.CODPAGARE) AS VARCHAR(40))),'') AS DESMONEDADEB, " & _
               "isnull(rtrim(cast((SELECT MAX(CO.MONEDARECIBO) AS MONEDARECIBO " & _
               "FROM COBRANZAS CO " & _
               "WHERE CO.CODEMPRESA = @EMPRE AND MAX(FA.CODCOBRANZA)= CO.CODCOBRANZA " & _
               "GROUP BY CODCOBRANZA) AS VARCHAR(40))),'') AS CODMONEDARECIBO," & _
               "isnull(rtrim(cast((SELECT MAX(CO.COTIZACION1MR) AS COTIZACIONRECIBO " & _
               "FROM COBRANZAS CO " & _
               "WHERE CO.CODEMPRESA = @EMPRE AND MAX(FA.CODCOBRANZA)= CO.CODCOBRANZA " & _
               "GROUP BY CODCOBRANZA) AS VARCHAR(40))),'') AS COTIZACIONRECIBO, " & _
               "isnull(rtrim(cast((SELECT MAX(AP.CODAPLICACION) AS CODAPLICACION " & _
               "FROM APLICACIONRECIBO AP " & _
               "WHERE AP.CODEMPRESA = @EMPRE AND MAX(FA.CODCOBRANZA)= AP.CODCOBRANZA " & _
               "GROUP BY CODCOBRANZA) AS NUMERIC(9))),0) AS CODAPLICACION " & _
               "FROM FACTURAAFECTADA2 FA " & _
               "WHERE FA.CODCOBRANZA  = @CODCOBRANZA AND FA.CODEMPRESA = @EMPRE " & _
               "GROUP BY CODCOBRANZA,  CODPAGARE, NUMEROCUOTA"
        cmd = New SqlClient.SqlCommand(sql, cnn)
        dr = cmd.ExecuteReader
        Return dr

    End Function

    ''' <summary>
    ''' Loads the withholding vouchers attached to a receipt by joining COBRORETENCION detail rows
    ''' to COBRORETEN headers on CODCOMPRARETEN. The header supplies CODMONEDA and CODFORCOBRO. The
    ''' DataSet holds one table, and its CODCOMPRARETEN values are the keys that DsRecorrerRetencion
    ''' takes.
    ''' </summary>
    Public Function DsRecorrerCodigoReten(ByVal codcobranza As Long, ByVal empcodigo As Long) As DataSet
        cnn = New SqlConnection
        ' This local ser shadows the class member for the rest of the method, so opening and
        ' closing both go through the same new instance.
        Dim ser As New BD.ABD
        cnn = ser.Abrir

        da = New SqlDataAdapter
        sql = ""
        sql = "SELECT CRT.CODCOMPRARETEN, CRT.FECHA, CRT.CONCEPTO, CRT.VALORRENTA, CRT.VALORRENTA2, " & _
              "CRT.VALORIVA, CRT.MONTO, CRT.BASE, CRT.IMPORTE, CRT.RESPONSABLE, CRT.RUCCI, " & _
              "CRT.NUMCOMPRARETEN, CR.CODMONEDA, CR.CODFORCOBRO " & _
              "FROM COBRORETENCION CRT, COBRORETEN CR " & _
              "WHERE CRT.CODCOMPRARETEN = CR.CODCOMPRARETEN AND CR.CODCOBRANZA = " & codcobranza & " AND CRT.CODEMPRESA = " & empcodigo & " "
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)
        ' The connection is closed right after Fill, because the filled DataSet no longer needs
        ' it.
        ser.Cerrar(cnn)

        Return ds
    End Function

    ''' <summary>
    ''' Loads the withholding types and their amounts and percentages for one voucher
    ''' CODCOMPRARETEN. Each row is joined to TIPORETENCION to add its trimmed code and description.
    ''' The join is an inner join, so a type code with no TIPORETENCION row is left out of the
    ''' result.
    ''' </summary>
    Public Function DsRecorrerRetencion(ByVal codcomprareten As Long, ByVal empcodigo As Long) As DataSet
        cnn = New SqlConnection
        Dim ser As New BD.ABD
        cnn = ser.Abrir
        da = New SqlDataAdapter

        da = New SqlDataAdapter("SELECT CTR.CODCOMPRARETEN, CTR.CODTIPORETEN, RTRIM(TR.NUMTIPORETEN) AS NUMTIPORETEN, RTRIM(TR.DESTIPORETEN) AS DESTIPORETEN, " & _
                                "CTR.IMPORTE, CTR.PORCENTAJE " & _
                                "FROM COBROTIPORETEN CTR, TIPORETENCION TR " & _
                                "WHERE CTR.CODEMPRESA = " & empcodigo & " AND CTR.CODCOMPRARETEN = " & codcomprareten & " AND CTR.CODTIPORETEN = TR.CODTIPORETEN ", cnn)

        ds = New DataSet
        da.Fill(ds)
        ser.Cerrar(cnn)

        Return ds
    End Function

    ''' <summary>
    ''' Loads the cheques received for a receipt, each with its trimmed bank and currency codes and
    ''' names. Rows are selected by company and receipt. Each row carries its own CODMONEDA and
    ''' CODFORCOBRO, so the caller can match cheques to a currency or payment method.
    ''' </summary>
    Public Function DsCargarCheque(ByVal codcobranza As Long, ByVal codmoneda As Long, ByVal codforcobro As Long, ByVal empcodigo As Long) As DataSet
        cnn = New SqlConnection
        Dim ser As New BD.ABD
        cnn = ser.Abrir
        da = New SqlDataAdapter

        ' Inner joins to BANCO and MONEDA mean that a cheque whose bank or currency code has no
        ' matching row does not appear. COTIZACION1 and COTIZACION2 are returned as stored,
        ' without the text cast used by the reader queries.
        da = New SqlDataAdapter("SELECT CH.NUMCHEQUE, CH.CODBANCO, RTRIM(BA.NUMBANCO) AS NUMBANCO, RTRIM(BA.DESBANCO) AS DESBANCO, CH.CODMONEDA, " & _
                                "RTRIM(MO.NUMMONEDA) AS NUMMONEDA, RTRIM(MO.DESMONEDA) AS DESMONEDA, CH.FECHAVCTO, CH.IMPORTE, CH.COTIZACION1, CH.COTIZACION2, CH.LIBRADOR, " & _
                                "CH.CODFORCOBRO " & _
                                "FROM CHEQUERECIBIDO CH, BANCO BA, MONEDA MO " & _
                                "WHERE CH.CODEMPRESA = " & empcodigo & " AND CH.CODCOBRANZA = " & codcobranza & " AND CH.CODBANCO = BA.CODBANCO " & _
                                "AND CH.CODMONEDA = MO.CODMONEDA ", cnn)

        ds = New DataSet
        da.Fill(ds)
        ser.Cerrar(cnn)

        Return ds
    End Function

    ''' <summary>
    ''' Loads the credit notes used as payment on a receipt, with the trimmed number and description
    ''' of their voucher type. The rows carry CODFORCOBRO and CODMONEDA for the caller to match.
    ''' </summary>
    Public Function DsCargarNCredito(ByVal codcobranza As Long, ByVal codmoneda As Long, ByVal codforcobro As Long, ByVal empcodigo As Long) As DataSet
        cnn = New SqlConnection
        Dim ser As New BD.ABD
        cnn = ser.Abrir
        da = New SqlDataAdapter

        ' The filter is on CODCOBRANZA alone. A note is kept only when its CODCOMPROBANTE exists
        ' in TIPOCOMPROBANTE.
        da = New SqlDataAdapter("SELECT NC.NUMNOTACREDITO, NC.CODCOMPROBANTE, RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, " & _
                                "NC.CODCOBRANZA, NC.CODFORCOBRO, NC.CODMONEDA " & _
                                "FROM NOTACREDITO NC, TIPOCOMPROBANTE TC " & _
                                "WHERE NC.CODCOBRANZA = " & codcobranza & " AND NC.CODCOMPROBANTE = TC.CODCOMPROBANTE ", cnn)

        ds = New DataSet
        da.Fill(ds)
        ser.Cerrar(cnn)

        Return ds
    End Function

    ''' <summary>
    ''' Loads the card payments of a receipt, joined to TIPOCOMPROBANTE's counterpart TIPOTARJETA
    ''' for the trimmed card-type code and description. Each row keeps its CODFORCOBRO and
    ''' CODMONEDA.
    ''' </summary>
    Public Function DsCargarTarjeta(ByVal codcobranza As Long, ByVal codmoneda As Long, ByVal codforcobro As Long, ByVal empcodigo As Long) As DataSet
        cnn = New SqlConnection
        Dim ser As New BD.ABD
        cnn = ser.Abrir
        da = New SqlDataAdapter

        ' Because of the inner join on CODTARJETA, a card row whose type is not in TIPOTARJETA is
        ' dropped. The receipt code is the only other filter.
        da = New SqlDataAdapter("SELECT TA.NUMTARJETA, TA.CODTARJETA, RTRIM(TT.NUMTIPOTARJE) AS NUMTIPOTARJE, RTRIM(TT.DESTARJETA) AS DESTARJETA, " & _
                                "TA.CODCOBRANZA, TA.CODFORCOBRO, TA.CODMONEDA " & _
                                "FROM TARJETA TA, TIPOTARJETA TT " & _
                                "WHERE TA.CODCOBRANZA = " & codcobranza & " AND TA.CODTARJETA = TT.CODTARJETA ", cnn)

        ds = New DataSet
        da.Fill(ds)
        ser.Cerrar(cnn)

        Return ds
    End Function

    ''' <summary>
    ''' Loads the DEFINIDOS rows of a receipt: a trimmed description plus the receipt,
    ''' payment-method and currency codes, with no join to other tables.
    ''' </summary>
    Public Function DsCargarDefinido(ByVal codcobranza As Long, ByVal codmoneda As Long, ByVal codforcobro As Long, ByVal empcodigo As Long) As DataSet
        cnn = New SqlConnection
        Dim ser As New BD.ABD
        cnn = ser.Abrir
        da = New SqlDataAdapter

        da = New SqlDataAdapter("SELECT RTRIM(D.DESDEFINIDO) AS DESDEFINIDO, D.CODCOBRANZA, D.CODFORCOBRO, D.CODMONEDA " & _
                                "FROM DEFINIDOS D " & _
                                "WHERE D.CODCOBRANZA = " & codcobranza & " ", cnn)

        ds = New DataSet
        da.Fill(ds)
        ser.Cerrar(cnn)

        Return ds
    End Function

    ''' <summary>
    ''' Returns one row for sale CodVenta of the company, with its currency, rates, voucher, client
    ''' data and totals over its FACTURACOBRAR installments. The DataSet is empty when the sale does
    ''' not exist for that company.
    ''' </summary>
    Public Function Ventas_Debitos(ByVal CodVenta As Long, ByVal CodigoEmpresa As Integer) As DataSet
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        da = New SqlClient.SqlDataAdapter
        sql = ""
        ' The sale code is written as a quoted literal and converted to numeric(18) by the
        ' assignment. CODDEBITO is MAX(FC.CODVENTA), so it equals the sale code when the sale has
        ' installments and 0 when it has none. For example, installments 1, 2 and 3 with balances
        ' 0, 40 and 60 give SALDO 100, CUOTACONSALDO 2 (the lowest installment with a positive
        ' balance) and CANTIDADCUOTA 3. When every balance is 0, CUOTACONSALDO is 0. NOMBRECLIENTE
        ' is "APELLIDO, NOMBRE", trimmed and cut to 40 characters by the cast.
        sql = "Declare @empre numeric(5), @codventa numeric(18) " &
            "Set @empre    = " & CodigoEmpresa & " " &
            "set @codventa = '" & CodVenta & "'  " &
            "select  v.codventa, v.codcliente, v.codmoneda, v.cotizacion1, v.cotizacion2," &
            "V.CODCOMPROBANTE, V.NUMVENTA," &
            "isnull(rtrim(cast((SELECT RTRIM(M.NUMMONEDA) AS NUMMONEDA " &
            "FROM MONEDA M WHERE V.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMONEDA, " &
            "isnull(rtrim(cast((SELECT RTRIM(M.DESMONEDA) AS DESMONEDA " &
            "FROM MONEDA M WHERE V.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMONEDA, " & _
            "isnull(rtrim(cast((SELECT RTRIM(C.NUMCLIENTE) AS NUMCLIENTE " &
            "FROM CLIENTES C WHERE V.CODCLIENTE = C.CODCLIENTE AND C.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCLIENTE, " &
            "isnull(rtrim(cast((SELECT RTRIM(RTRIM(C.APELLIDO)+', '+ RTRIM(C.NOMBRE)) AS NOMBRECLIENTE " &
            "FROM CLIENTES C WHERE V.CODCLIENTE = C.CODCLIENTE AND C.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NOMBRECLIENTE, " &
            "isnull((SELECT MAX(FC.CODVENTA) AS DEBITO " &
            "FROM FACTURACOBRAR FC WHERE V.CODVENTA = FC.CODVENTA AND FC.CODEMPRESA = @EMPRE),0) AS CODDEBITO," &
            "isnull((SELECT SUM(FC.SALDOCUOTA) AS SALDO " &
            "FROM FACTURACOBRAR FC WHERE V.CODVENTA = FC.CODVENTA AND FC.CODEMPRESA = @EMPRE),0) AS SALDO," &
            "isnull((SELECT SUM(FC.IMPORTECUOTA) AS IMPORTE " &
            "FROM FACTURACOBRAR FC WHERE V.CODVENTA = FC.CODVENTA AND FC.CODEMPRESA = @EMPRE),0) AS IMPORTE," &
            "isnull((SELECT MIN(FC.CODNUMEROCUOTA) AS CUOTACONSALDO " &
            "FROM FACTURACOBRAR FC WHERE V.CODVENTA = FC.CODVENTA AND FC.CODEMPRESA = @EMPRE AND FC.SALDOCUOTA > 0),0) AS CUOTACONSALDO, " &
            "isnull((SELECT MAX(FC.CODNUMEROCUOTA) AS CANTIDADCUOTA " &
            "FROM FACTURACOBRAR FC WHERE V.CODVENTA = FC.CODVENTA AND FC.CODEMPRESA = @EMPRE),0) AS CANTIDADCUOTA " &
            "FROM VENTAS V WHERE V.CODVENTA = @CODVENTA AND V.CODEMPRESA = @EMPRE"

        ' The adapter opens nothing itself here, because cnn is already open; Cerrar then releases
        ' it after Fill.
        da = New SqlClient.SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)
        ser.Cerrar(cnn)
        Return ds

    End Function

    ''' <summary>
    ''' Lists FACTURACOBRAR installments of the company, ordered by sale code. CodVenta is not a
    ''' single code: it is pasted as a SQL boolean condition inside "AND ( )". For example,
    ''' "FC.CODVENTA = 5 OR FC.CODVENTA = 8" selects the installments of two sales. An empty string
    ''' would leave "AND ()" and make the query fail.
    ''' </summary>
    Public Function Ventas_Debitos_Cuotas(ByVal CodVenta As String, ByVal CodigoEmpresa As Integer) As DataSet
        cnn = New SqlClient.SqlConnection
        cnn = ser.Abrir
        sql = ""
        ' FECHAVCTO is formatted with style 103, so 5 March 2024 becomes "05/03/2024". Sale
        ' lookups fall back to 0 for NUMVENTA and CODMONEDA, '' for FECHAMOV, and 1 for both
        ' rates. SALDOMONEDAPRINCIPAL is COTIZACION1 times the installment balance, so a rate of
        ' 7000 and a balance of 50 give 350000; it becomes 1 when the sale row is missing.
        sql = "Declare @empre numeric(5) " & _
            "Set @empre    = " & CodigoEmpresa & "  " & _
            "select FC.CODVENTA, FC.CODNUMEROCUOTA, FC.IMPORTECUOTA, FC.SALDOCUOTA, " & _
            "CONVERT(VARCHAR(10),FC.FECHAVCTO,103) AS FECHAVCTO, " & _
            "ISNULL((SELECT (V.NUMVENTA) AS NUMVENTA " & _
                 "FROM VENTAS V WHERE V.CODVENTA = FC.CODVENTA AND V.CODEMPRESA = @EMPRE),0)AS NUMVENTA," & _
            "ISNULL((SELECT (V.FECHAVENTA) AS FECHAVENTA " & _
                 "FROM VENTAS V WHERE V.CODVENTA = FC.CODVENTA AND V.CODEMPRESA = @EMPRE),'')AS FECHAMOV," & _
            "ISNULL((SELECT (V.COTIZACION1) AS COTIZACION1 " & _
                 "FROM VENTAS V WHERE V.CODVENTA = FC.CODVENTA AND V.CODEMPRESA = @EMPRE),1)AS COTIZACION1," & _
            "ISNULL((SELECT (V.COTIZACION2) AS COTIZACION1 " & _
                 "FROM VENTAS V WHERE V.CODVENTA = FC.CODVENTA AND V.CODEMPRESA = @EMPRE),1)AS COTIZACION2," & _
            "ISNULL((SELECT (V.CODMONEDA) AS CODMONEDA " & _
                 "FROM VENTAS V WHERE V.CODVENTA = FC.CODVENTA AND V.CODEMPRESA = @EMPRE),0)AS CODMONEDA," & _
            "ISNULL((SELECT (V.COTIZACION1*FC.SALDOCUOTA) AS SALDOCUOTAMONEDAPRIN " & _
                "FROM VENTAS V WHERE V.CODVENTA = FC.CODVENTA AND V.CODEMPRESA = @EMPRE),1) AS  SALDOMONEDAPRINCIPAL " & _
            "from FACTURACOBRAR FC WHERE FC.CODEMPRESA = @EMPRE  " & _
            "AND (" & CodVenta & ")" & _
            " ORDER BY FC.CODVENTA"
        ' Like the other DataSet loaders, this fills a new DataSet and closes the connection
        ' before returning it, so the caller gets disconnected data.
        da = New SqlClient.SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)
        ser.Cerrar(cnn)
        Return ds

    End Function

End Class
