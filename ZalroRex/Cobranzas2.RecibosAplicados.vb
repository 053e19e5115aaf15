' Reads the data behind a collection receipt (cobranza) from SQL Server: the invoice and
' promissory-note (pagare) installments it was applied to, its retentions, its forms of payment,
' and the balances of a sale being collected. Every method builds its SQL text by joining the
' given codes into the string, runs it on a connection from an ABD helper, and hands back either
' an open SqlDataReader or a filled DataSet. The reader methods and the "Facturar a Cobrar"
' methods work through class-level fields (cnn, ser, sql, cmd, dr, da, ds), so each call replaces
' what the last call left there. The retention and payment-form methods use local variables and
' their own BD.ABD instance instead.
Imports System.Data.Sql
Imports System.Data.SqlClient

Partial Public Class Cobranzas2

    ''' <summary>
    ''' Returns one row per group of application code, sale and installment in which this cobranza
    ''' paid sale invoices (APLICACIONRECIBO rows with TIPOAFECTADO = 0), with the amount summed per
    ''' group and the sale's voucher, currency and receipt-currency details added.
    ''' </summary>
    Public Function ReciboAplicado_Facturas(ByVal CodCobranza As Long, ByVal CodEmpresa As Long) As SqlClient.SqlDataReader

        cnn = New SqlConnection
        ' The connection that ser.Abrir returns replaces the one created on the line above, and
        ' the query runs on it.
        cnn = ser.Abrir
        sql = " "
        ' Because of the GROUP BY, MAX(FA.CODVENTA) inside each subquery is just the group's own
        ' sale code, which ties every lookup to that row's sale. Two pagos of 100 and 50 against
        ' installment 2 of sale 8 under one application become one row with IMPORTEDEBITO 150.
        ' ISNULL turns missing lookups into '' or 0, and style 103 renders FECHAAPLICACION as
        ' dd/mm/yyyy. The trailing CODAPLICACION is the highest application code over the whole
        ' cobranza, not per group.
        sql = "DECLARE @EMPRE NUMERIC(9), @CODCOBRANZA  NUMERIC(18) " & _
        "SET @EMPRE = " & CodEmpresa & " " & _
        "SET @CODCOBRANZA = " & CodCobranza & "  " & _
        "SELECT ISNULL(MAX(FA.CODAFECTADA),0) AS CODAFECTADA, " & _
        "ISNULL(MAX(FA.CODCOBRANZA),0) AS CODCOBRANZA," & _
        "ISNULL(MAX(FA.CODMONEDA),0) AS CODMONEDA, " & _
        "ISNULL(MAX(FA.CODFORCOBRO),0) AS CODFORCOBRO, " & _
        "ISNULL(MAX(FA.CODNUMEROCUOTA),0) AS CODNUMEROCUOTA, " & _
        "ISNULL(MAX(FA.CODVENTA),0) AS CODVENTA, " & _
        "ISNULL(SUM(FA.IMPORTE),0) AS IMPORTEDEBITO, " & _
        "ISNULL(MAX(AP.CODAPLICACION),0) AS CODAPLICADA, " & _
        "isnull(convert(varchar(10), max(AP.FECHAAPLICACION), 103), '') as FECHAAPLICACION, " & _
        "isnull(rtrim(cast((SELECT RTRIM(T.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO " & _
        "FROM TIPOCOMPROBANTE T, VENTAS V WHERE " & _
        "V.CODCOMPROBANTE = T.CODCOMPROBANTE AND " & _
        "T.CODEMPRESA = @EMPRE AND " & _
        "MAX(FA.CODVENTA)= V.CODVENTA) AS VARCHAR(40))),'') AS NUMTIPOCOMPRO, " & _
        "isnull(rtrim(cast((SELECT RTRIM(T.DESCOMPROBANTE) AS DESCOMPROBANTE " & _
        "FROM TIPOCOMPROBANTE T, VENTAS V " & _
        "WHERE V.CODCOMPROBANTE = T.CODCOMPROBANTE AND " & _
        "T.CODEMPRESA = @EMPRE AND " & _
        "MAX(FA.CODVENTA)= V.CODVENTA) AS VARCHAR(40))),'') AS DESCOMPROBANTE," & _
        "isnull(rtrim(cast((SELECT V.NUMVENTA  FROM VENTAS V " & _
        "WHERE V.CODEMPRESA = @EMPRE AND " & _
        "MAX(FA.CODVENTA)= V.CODVENTA) AS VARCHAR(40))),'') AS NUMVENTA, " & _
        "isnull(rtrim(cast((SELECT V.COTIZACION1  FROM VENTAS V " & _
        "WHERE V.CODEMPRESA = @EMPRE AND " & _
        "MAX(FA.CODVENTA)= V.CODVENTA) AS VARCHAR(40))),'') AS COTIZACION1DEBITO, " & _
        "isnull(rtrim(cast((SELECT V.COTIZACION2  FROM VENTAS V " & _
        "WHERE V.CODEMPRESA = @EMPRE AND " & _
        "MAX(FA.CODVENTA)= V.CODVENTA) AS VARCHAR(40))),'') AS COTIZACION2DEBITO, " & _
        "isnull(rtrim(cast((SELECT V.CODMONEDA  FROM VENTAS V " & _
        "WHERE V.CODEMPRESA = @EMPRE AND " & _
        "MAX(FA.CODVENTA)= V.CODVENTA) AS VARCHAR(40))),'') AS CODMONEDA," & _
        "isnull(rtrim(cast((SELECT V.CODMONEDA  FROM VENTAS V " & _
        "WHERE V.CODEMPRESA = @EMPRE AND " & _
        "MAX(FA.CODVENTA)= V.CODVENTA) AS VARCHAR(40))),'') AS CODMONEDADEBITO," & _
        "isnull(rtrim(cast((SELECT RTRIM(M.NUMMONEDA) AS NUMMONEDA " & _
        "FROM MONEDA M, VENTAS V WHERE V.CODMONEDA = M.CODMONEDA " & _
        "AND M.CODEMPRESA = @EMPRE AND " & _
        "MAX(FA.CODVENTA)= V.CODVENTA) AS VARCHAR(40))),'') AS NUMMONEDADEB, " & _
        "isnull(rtrim(cast((SELECT RTRIM(M.DESMONEDA) AS DESMONEDA " & _
        "FROM MONEDA M, VENTAS V WHERE V.CODMONEDA = M.CODMONEDA " & _
        "AND M.CODEMPRESA = @EMPRE AND " & _
        "MAX(FA.CODVENTA)= V.CODVENTA) AS VARCHAR(40))),'') AS DESMONEDADEB, " & _
        "isnull(rtrim(cast((SELECT MAX(CO.MONEDARECIBO) AS MONEDARECIBO " & _
        "FROM COBRANZAS CO WHERE CO.CODEMPRESA = @EMPRE AND " & _
        "MAX(FA.CODCOBRANZA)= CO.CODCOBRANZA GROUP BY CODCOBRANZA) AS VARCHAR(40))),'') AS CODMONEDARECIBO," & _
        "isnull(rtrim(cast((SELECT MAX(CO.COTIZACION1MR) AS COTIZACIONRECIBO " & _
        "FROM COBRANZAS CO WHERE CO.CODEMPRESA = @EMPRE AND " & _
        "MAX(FA.CODCOBRANZA)= CO.CODCOBRANZA GROUP BY CODCOBRANZA) AS VARCHAR(40))),'') AS COTIZACIONRECIBO, " & _
        "isnull(rtrim(cast((SELECT MAX(AP.CODAPLICACION) AS CODAPLICACION " & _
        "FROM APLICACIONRECIBO AP WHERE AP.CODEMPRESA = @EMPRE AND " & _
        "MAX(FA.CODCOBRANZA)= AP.CODCOBRANZA GROUP BY CODCOBRANZA) AS NUMERIC(9))),0) AS CODAPLICACION " & _
        "FROM FACTURAAFECTADA FA, APLICACIONRECIBO AP WHERE FA.CODAFECTADA = AP.CODAFECTADA " & _
        "AND AP.TIPOAFECTADO = 0 AND FA.CODCOBRANZA  = @CODCOBRANZA AND FA.CODEMPRESA = @EMPRE " & _
        "GROUP BY AP.CODAPLICACION, FA.CODVENTA, FA.CODNUMEROCUOTA "

        cmd = New SqlClient.SqlCommand(sql, cnn)
        ' cnn stays open and is not closed here, because the returned reader still reads over it.
        ' The caller finishes with the reader.
        dr = cmd.ExecuteReader
        Return dr
    End Function

    ''' <summary>
    ''' Same shape as ReciboAplicado_Facturas, but for pagare installments in FACTURAAFECTADA2. It
    ''' joins APLICACIONRECIBO rows whose TIPOAFECTADO is not 0, so the two methods split
    ''' applications by that flag.
    ''' </summary>
    Public Function ReciboAplicado_Pagare(ByVal CodCobranza As Long, ByVal CodEmpresa As Long) As SqlClient.SqlDataReader

        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = " "
        ' Rows are grouped by application, cobranza, pagare and installment. MAX(FA.CODPAGARE)
        ' therefore equals the group's pagare and ties each PAGARE, TIPOCOMPROBANTE and MONEDA
        ' lookup to it. IMPORTEPAGARE is the group's summed amount.
        sql = "DECLARE @EMPRE NUMERIC(9), @CODCOBRANZA  NUMERIC(18) " & _
        "SET @EMPRE = " & CodEmpresa & " " & _
        "SET @CODCOBRANZA = " & CodCobranza & _
        " SELECT ISNULL(MAX(FA.CODAFECTADA2),0) AS CODAFECTADA, " & _
        "ISNULL(MAX(FA.CODCOBRANZA),0) AS CODCOBRANZA," & _
        "ISNULL(MAX(FA.CODMONEDA),0) AS CODMONEDA, " & _
        "ISNULL(MAX(FA.CODFORCOBRO),0) AS CODFORCOBRO," & _
        "ISNULL(MAX(FA.NUMEROCUOTA),0) AS CODNUMEROCUOTA, " & _
        "ISNULL(MAX(FA.CODPAGARE),0) AS CODPAGARE," & _
        "ISNULL(SUM(FA.IMPORTE),0) AS IMPORTEPAGARE, " & _
        "ISNULL(MAX(AP.CODAPLICACION),0) AS CODAPLICADA, " & _
        "isnull(rtrim(cast((SELECT RTRIM(T.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO FROM TIPOCOMPROBANTE T, PAGARE P " & _
        "WHERE P.CODCOMPROBANTE = T.CODCOMPROBANTE AND T.CODEMPRESA = @EMPRE AND " & _
        "MAX(FA.CODPAGARE)= P.CODPAGARE) AS VARCHAR(40))),'') AS NUMTIPOCOMPRO, " & _
        "isnull(rtrim(cast((SELECT RTRIM(T.DESCOMPROBANTE) AS DESCOMPROBANTE FROM TIPOCOMPROBANTE T, PAGARE P " & _
        "WHERE P.CODCOMPROBANTE = T.CODCOMPROBANTE AND T.CODEMPRESA = @EMPRE AND " & _
        "MAX(FA.CODPAGARE)=P.CODPAGARE) AS VARCHAR(40))),'') AS DESCOMPROBANTE, " & _
        "isnull(rtrim(cast((SELECT P.NUMPAGARE  FROM PAGARE P WHERE P.CODEMPRESA = @EMPRE AND " & _
        "MAX(FA.CODPAGARE)= P.CODPAGARE) AS VARCHAR(40))),'') AS NUMPAGARE, " & _
        "isnull(rtrim(cast((SELECT P.COTIZACION1  FROM PAGARE P WHERE P.CODEMPRESA = @EMPRE AND " & _
        "MAX(FA.CODPAGARE)= P.CODPAGARE) AS VARCHAR(40))),'') AS COTIZACION1DEBITO, " & _
        "isnull(rtrim(cast((SELECT P.COTIZACION2  FROM PAGARE P WHERE P.CODEMPRESA = @EMPRE " & _
        "AND MAX(FA.CODPAGARE)= P.CODPAGARE) AS VARCHAR(40))),'') AS COTIZACION2DEBITO, " & _
        "isnull(rtrim(cast((SELECT P.CODMONEDA  FROM PAGARE P WHERE P.CODEMPRESA = @EMPRE " & _
        "AND MAX(FA.CODPAGARE)= P.CODPAGARE) AS VARCHAR(40))),'') AS CODMONEDADEBITO, " & _
        "isnull(rtrim(cast((SELECT RTRIM(M.NUMMONEDA) AS NUMMONEDA FROM MONEDA M, PAGARE P " & _
        "WHERE P.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE AND " & _
        "MAX(FA.CODPAGARE)= P.CODPAGARE) AS VARCHAR(40))),'') AS NUMMONEDADEB, " & _
        "isnull(rtrim(cast((SELECT RTRIM(M.DESMONEDA) AS DESMONEDA FROM MONEDA M, PAGARE P " & _
        "WHERE P.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE AND " & _
        "MAX(FA.CODPAGARE)= P.CODPAGARE) AS VARCHAR(40))),'') AS DESMONEDADEB, " & _
        "isnull(rtrim(cast((SELECT MAX(CO.MONEDARECIBO) AS MONEDARECIBO " & _
        "FROM COBRANZAS CO WHERE CO.CODEMPRESA = @EMPRE AND " & _
        "MAX(FA.CODCOBRANZA)= CO.CODCOBRANZA GROUP BY CODCOBRANZA) AS VARCHAR(40))),'') AS CODMONEDARECIBO," & _
        "isnull(rtrim(cast((SELECT MAX(CO.COTIZACION1MR) AS COTIZACIONRECIBO " & _
        "FROM COBRANZAS CO WHERE CO.CODEMPRESA = @EMPRE AND MAX(FA.CODCOBRANZA)= " & _
        "CO.CODCOBRANZA GROUP BY CODCOBRANZA) AS VARCHAR(40))),'') AS COTIZACIONRECIBO, " & _
        "isnull(rtrim(cast((SELECT MAX(AP.CODAPLICACION) AS CODAPLICACION " & _
        "FROM APLICACIONRECIBO AP WHERE AP.CODEMPRESA = @EMPRE AND " & _
        "MAX(FA.CODCOBRANZA)= AP.CODCOBRANZA GROUP BY CODCOBRANZA) AS NUMERIC(9))),0) AS CODAPLICACION " & _
        "FROM FACTURAAFECTADA2 FA, APLICACIONRECIBO AP WHERE FA.CODAFECTADA2 = AP.CODAFECTADA " & _
        "AND AP.TIPOAFECTADO <> 0 AND FA.CODCOBRANZA  = @CODCOBRANZA AND FA.CODEMPRESA = @EMPRE " & _
        "GROUP BY  AP.CODAPLICACION, FA.CODCOBRANZA, FA.CODPAGARE, FA.NUMEROCUOTA"

        ' As in the invoice version, the open reader is returned over cnn, which stays open.
        cmd = New SqlClient.SqlCommand(sql, cnn)
        dr = cmd.ExecuteReader
        Return dr
    End Function


    ''' <summary>
    ''' Lists every FACTURAAFECTADA2 row of the cobranza grouped by pagare and installment, without
    ''' joining APLICACIONRECIBO. Rows appear whether or not an application exists, and there is no
    ''' per-row CODAPLICADA column.
    ''' </summary>
    Public Function Cobranzas_PagareAfectado(ByVal CodCobranza As Long, ByVal CodEmpresa As Long) As SqlClient.SqlDataReader

        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = " "
        ' The CODAPLICACION subquery still reports the highest application code for the cobranza,
        ' or 0 when none exists. That lets a caller tell whether any application has been recorded
        ' even though rows are not filtered by it.
        sql = "DECLARE @EMPRE NUMERIC(9), @CODCOBRANZA  NUMERIC(18) " & _
        "SET @EMPRE = " & CodEmpresa & " " & _
        "SET @CODCOBRANZA = " & CodCobranza & _
        " SELECT ISNULL(MAX(FA.CODAFECTADA2),0) AS CODAFECTADA, " & _
        "ISNULL(MAX(FA.CODCOBRANZA),0) AS CODCOBRANZA," & _
        "ISNULL(MAX(FA.CODMONEDA),0) AS CODMONEDA, " & _
        "ISNULL(MAX(FA.CODFORCOBRO),0) AS CODFORCOBRO," & _
        "ISNULL(MAX(FA.NUMEROCUOTA),0) AS CODNUMEROCUOTA, " & _
        "ISNULL(MAX(FA.CODPAGARE),0) AS CODPAGARE," & _
        "ISNULL(SUM(FA.IMPORTE),0) AS IMPORTEPAGARE," & _
        "isnull(rtrim(cast((SELECT RTRIM(T.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO FROM TIPOCOMPROBANTE T, PAGARE P " & _
        "WHERE P.CODCOMPROBANTE = T.CODCOMPROBANTE AND T.CODEMPRESA = @EMPRE AND " & _
        "MAX(FA.CODPAGARE)= P.CODPAGARE) AS VARCHAR(40))),'') AS NUMTIPOCOMPRO, " & _
        "isnull(rtrim(cast((SELECT RTRIM(T.DESCOMPROBANTE) AS DESCOMPROBANTE FROM TIPOCOMPROBANTE T, PAGARE P " & _
        "WHERE P.CODCOMPROBANTE = T.CODCOMPROBANTE AND T.CODEMPRESA = @EMPRE AND " & _
        "MAX(FA.CODPAGARE)=P.CODPAGARE) AS VARCHAR(40))),'') AS DESCOMPROBANTE, " & _
        "isnull(rtrim(cast((SELECT P.NUMPAGARE  FROM PAGARE P WHERE P.CODEMPRESA = @EMPRE AND " & _
        "MAX(FA.CODPAGARE)= P.CODPAGARE) AS VARCHAR(40))),'') AS NUMPAGARE, " & _
        "isnull(rtrim(cast((SELECT P.COTIZACION1  FROM PAGARE P WHERE P.CODEMPRESA = @EMPRE AND " & _
        "MAX(FA.CODPAGARE)= P.CODPAGARE) AS VARCHAR(40))),'') AS COTIZACION1DEBITO, " & _
        "isnull(rtrim(cast((SELECT P.COTIZACION2  FROM PAGARE P WHERE P.CODEMPRESA = @EMPRE " & _
        "AND MAX(FA.CODPAGARE)= P.CODPAGARE) AS VARCHAR(40))),'') AS COTIZACION2DEBITO, " & _
        "isnull(rtrim(cast((SELECT P.CODMONEDA  FROM PAGARE P WHERE P.CODEMPRESA = @EMPRE " & _
        "AND MAX(FA.CODPAGARE)= P.CODPAGARE) AS VARCHAR(40))),'') AS CODMONEDADEBITO, " & _
        "isnull(rtrim(cast((SELECT RTRIM(M.NUMMONEDA) AS NUMMONEDA FROM MONEDA M, PAGARE P " & _
        "WHERE P.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE AND " & _
        "MAX(FA.CODPAGARE)= P.CODPAGARE) AS VARCHAR(40))),'') AS NUMMONEDADEB, " & _
        "isnull(rtrim(cast((SELECT RTRIM(M.DESMONEDA) AS DESMONEDA FROM MONEDA M, PAGARE P " & _
        "WHERE P.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE AND " & _
        "MAX(FA.CODPAGARE)= P.CODPAGARE) AS VARCHAR(40))),'') AS DESMONEDADEB, " & _
        "isnull(rtrim(cast((SELECT MAX(CO.MONEDARECIBO) AS MONEDARECIBO " & _
        "FROM COBRANZAS CO WHERE CO.CODEMPRESA = @EMPRE AND " & _
        "MAX(FA.CODCOBRANZA)= CO.CODCOBRANZA GROUP BY CODCOBRANZA) AS VARCHAR(40))),'') AS CODMONEDARECIBO," & _
        "isnull(rtrim(cast((SELECT MAX(CO.COTIZACION1MR) AS COTIZACIONRECIBO " & _
        "FROM COBRANZAS CO WHERE CO.CODEMPRESA = @EMPRE AND MAX(FA.CODCOBRANZA)= " & _
        "CO.CODCOBRANZA GROUP BY CODCOBRANZA) AS VARCHAR(40))),'') AS COTIZACIONRECIBO, " & _
        "isnull(rtrim(cast((SELECT MAX(AP.CODAPLICACION) AS CODAPLICACION " & _
        "FROM APLICACIONRECIBO AP WHERE AP.CODEMPRESA = @EMPRE AND " & _
        "MAX(FA.CODCOBRANZA)= AP.CODCOBRANZA GROUP BY CODCOBRANZA) AS NUMERIC(9))),0) AS CODAPLICACION " & _
        "FROM FACTURAAFECTADA2 FA WHERE FA.CODCOBRANZA  = @CODCOBRANZA AND FA.CODEMPRESA = @EMPRE " & _
        "GROUP BY CODCOBRANZA,  CODPAGARE, NUMEROCUOTA"

        ' The reader is returned open over cnn, the same as the two methods above.
        cmd = New SqlClient.SqlCommand(sql, cnn)
        dr = cmd.ExecuteReader
        Return dr
    End Function

#Region "Retencion"
    ''' <summary>
    ''' Loads the retention documents recorded for a cobranza, joining each COBRORETENCION row to
    ''' its COBRORETEN header to add the currency and form-of-payment codes. The CODCOMPRARETEN of
    ''' each row is the key that DsRecorrerRetencion filters on.
    ''' </summary>
    Public Function DsRecorrerCodigoReten(ByVal codcobranza As Long, ByVal empcodigo As Long) As DataSet
        Dim cnnReten As SqlConnection
        Dim serReten As BD.ABD
        Dim daReten As SqlDataAdapter
        Dim sqlReten As String
        Dim dsReten As DataSet

        cnnReten = New SqlConnection
        serReten = New BD.ABD
        ' A fresh BD.ABD and connection are used here instead of the shared cnn and ser fields, so
        ' this call leaves any reader open on cnn undisturbed.
        cnnReten = serReten.Abrir()
        daReten = New SqlDataAdapter
        sqlReten = ""

        sqlReten = "SELECT CRT.CODCOMPRARETEN, CRT.FECHA, CRT.CONCEPTO, CRT.VALORRENTA, " & _
        "CRT.VALORRENTA2, CRT.VALORIVA, CRT.MONTO, CRT.BASE, CRT.IMPORTE, " & _
        "CRT.RESPONSABLE, CRT.RUCCI, CRT.NUMCOMPRARETEN, CR.CODMONEDA, CR.CODFORCOBRO " & _
        "FROM COBRORETENCION CRT, COBRORETEN CR WHERE CRT.CODCOMPRARETEN = CR.CODCOMPRARETEN "
        ' The cobranza is filtered on the header (CR) and the company on the detail (CRT). A
        ' cobranza with no retentions yields an empty table, not an error.
        sqlReten += " AND CR.CODCOBRANZA = " & codcobranza & " AND CRT.CODEMPRESA = " & empcodigo & " "

        daReten = New SqlDataAdapter(sqlReten, cnnReten)
        dsReten = New DataSet
        daReten.Fill(dsReten)
        ' The connection is closed directly and then passed to Cerrar, after Fill has already
        ' copied every row into dsReten.
        cnnReten.Close()
        serReten.Cerrar(cnnReten)

        Return dsReten
    End Function

    ''' <summary>
    ''' Returns the retention types and their amount and percentage for one retention document of
    ''' the company. Type code and descriptions come from TIPORETENCION through an inner join, so
    ''' types missing there are left out.
    ''' </summary>
    Public Function DsRecorrerRetencion(ByVal codcomprareten As Long, ByVal empcodigo As Long) As DataSet
        Dim cnnReten As SqlConnection
        Dim serReten As BD.ABD
        Dim daReten As SqlDataAdapter
        Dim dsReten As DataSet

        cnnReten = New SqlConnection
        serReten = New BD.ABD
        cnnReten = serReten.Abrir
        daReten = New SqlDataAdapter

        ' The connection is passed to the adapter constructor together with the SELECT text. The
        ' adapter created on the line above is replaced by this one.
        daReten = New SqlDataAdapter("SELECT CTR.CODCOMPRARETEN, CTR.CODTIPORETEN, " & _
        "RTRIM(TR.NUMTIPORETEN) AS NUMTIPORETEN, RTRIM(TR.DESTIPORETEN) AS DESTIPORETEN, " & _
        "CTR.IMPORTE, CTR.PORCENTAJE FROM COBROTIPORETEN CTR, TIPORETENCION TR " & _
        "WHERE CTR.CODEMPRESA = " & empcodigo & " AND CTR.CODCOMPRARETEN = " & codcomprareten & " " & _
        "AND CTR.CODTIPORETEN = TR.CODTIPORETEN ", cnnReten)
        dsReten = New DataSet
        daReten.Fill(dsReten)
        cnnReten.Close()
        serReten.Cerrar(cnnReten)

        Return dsReten
    End Function
#End Region

#Region "Formas de Cobro"
    ''' <summary>
    ''' Loads the cheques received on a cobranza for the company, with bank and currency names.
    ''' Because these are inner joins, a cheque whose bank or currency code has no match in BANCO or
    ''' MONEDA is not returned.
    ''' </summary>
    Public Function DsCargarCheque(ByVal codcobranza As Long, ByVal codmoneda As Long, ByVal codforcobro As Long, ByVal empcodigo As Long) As DataSet

        Dim cnnCheque As SqlConnection
        Dim serCheque As BD.ABD
        Dim daCheque As SqlDataAdapter
        Dim dsCheque As DataSet

        cnnCheque = New SqlConnection
        serCheque = New BD.ABD
        cnnCheque = serCheque.Abrir()
        daCheque = New SqlDataAdapter

        ' The query filters on CH.CODEMPRESA and CH.CODCOBRANZA only. CODFORCOBRO and CODMONEDA
        ' come back as columns so the caller can match each cheque to its form of payment.
        daCheque = New SqlDataAdapter("SELECT CH.NUMCHEQUE, CH.CODBANCO, RTRIM(BA.NUMBANCO) AS NUMBANCO, " & _
        "RTRIM(BA.DESBANCO) AS DESBANCO, CH.CODMONEDA, RTRIM(MO.NUMMONEDA) AS NUMMONEDA, " & _
        "RTRIM(MO.DESMONEDA) AS DESMONEDA, CH.FECHAVCTO, CH.IMPORTE, CH.COTIZACION1, " & _
        "CH.COTIZACION2, CH.LIBRADOR, CH.CODFORCOBRO " & _
        "FROM CHEQUERECIBIDO CH, BANCO BA, MONEDA MO WHERE CH.CODEMPRESA = " & empcodigo & " " & _
        "AND CH.CODCOBRANZA = " & codcobranza & " AND CH.CODBANCO = BA.CODBANCO " & _
        "AND CH.CODMONEDA = MO.CODMONEDA ", cnnCheque)

        dsCheque = New DataSet
        daCheque.Fill(dsCheque)
        cnnCheque.Close()
        serCheque.Cerrar(cnnCheque)

        Return dsCheque
    End Function

    ''' <summary>
    ''' Loads the credit notes used as payment on a cobranza, with their voucher type number and
    ''' description from TIPOCOMPROBANTE.
    ''' </summary>
    Public Function DsCargarNCredito(ByVal codcobranza As Long, ByVal codmoneda As Long, ByVal codforcobro As Long, ByVal empcodigo As Long) As DataSet

        Dim cnnCheque As SqlConnection
        Dim serCheque As BD.ABD
        Dim daCheque As SqlDataAdapter
        Dim dsCheque As DataSet

        cnnCheque = New SqlConnection
        serCheque = New BD.ABD
        cnnCheque = serCheque.Abrir()
        daCheque = New SqlDataAdapter

        ' Rows are selected by cobranza code alone, with no company condition, and a credit note
        ' whose CODCOMPROBANTE is missing from TIPOCOMPROBANTE drops out of the inner join.
        daCheque = New SqlDataAdapter("SELECT NC.NUMNOTACREDITO, NC.CODCOMPROBANTE, " & _
        "RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, " & _
        "NC.CODCOBRANZA, NC.CODFORCOBRO, NC.CODMONEDA FROM NOTACREDITO NC, TIPOCOMPROBANTE TC " & _
        "WHERE NC.CODCOBRANZA = " & codcobranza & " AND NC.CODCOMPROBANTE = TC.CODCOMPROBANTE ", cnnCheque)

        dsCheque = New DataSet
        daCheque.Fill(dsCheque)
        cnnCheque.Close()
        serCheque.Cerrar(cnnCheque)

        Return dsCheque
    End Function

    ''' <summary>
    ''' Loads the card payments of a cobranza, with card type number and name joined from
    ''' TIPOTARJETA.
    ''' </summary>
    Public Function DsCargarTarjeta(ByVal codcobranza As Long, ByVal codmoneda As Long, ByVal codforcobro As Long, ByVal empcodigo As Long) As DataSet

        Dim cnnCheque As SqlConnection
        Dim serCheque As BD.ABD
        Dim daCheque As SqlDataAdapter
        Dim dsCheque As DataSet

        cnnCheque = New SqlConnection
        serCheque = New BD.ABD
        cnnCheque = serCheque.Abrir()
        daCheque = New SqlDataAdapter

        ' The filter is the cobranza code alone. A TARJETA row without a matching TIPOTARJETA row
        ' is not returned.
        daCheque = New SqlDataAdapter("SELECT TA.NUMTARJETA, TA.CODTARJETA, RTRIM(TT.NUMTIPOTARJE) AS NUMTIPOTARJE, " & _
        "RTRIM(TT.DESTARJETA) AS DESTARJETA, TA.CODCOBRANZA, TA.CODFORCOBRO, TA.CODMONEDA " & _
        "FROM TARJETA TA, TIPOTARJETA TT WHERE TA.CODCOBRANZA = " & codcobranza & " " & _
        "AND TA.CODTARJETA = TT.CODTARJETA ", cnnCheque)

        dsCheque = New DataSet
        daCheque.Fill(dsCheque)
        cnnCheque.Close()
        serCheque.Cerrar(cnnCheque)

        Return dsCheque

    End Function

    ''' <summary>
    ''' Loads the free-text (DEFINIDOS) payment entries of a cobranza, trimmed, with their
    ''' form-of-payment and currency codes.
    ''' </summary>
    Public Function DsCargarDefinido(ByVal codcobranza As Long, ByVal codmoneda As Long, ByVal codforcobro As Long, ByVal empcodigo As Long) As DataSet

        Dim cnnCheque As SqlConnection
        Dim serCheque As BD.ABD
        Dim daCheque As SqlDataAdapter
        Dim dsCheque As DataSet

        cnnCheque = New SqlConnection
        serCheque = New BD.ABD
        cnnCheque = serCheque.Abrir()
        daCheque = New SqlDataAdapter

        ' Only the cobranza code filters this single-table query, so every DEFINIDOS row with that
        ' code is returned.
        daCheque = New SqlDataAdapter("SELECT RTRIM(D.DESDEFINIDO) AS DESDEFINIDO, D.CODCOBRANZA, " & _
        "D.CODFORCOBRO, D.CODMONEDA FROM DEFINIDOS D WHERE D.CODCOBRANZA = " & codcobranza & " ", cnnCheque)

        dsCheque = New DataSet
        daCheque.Fill(dsCheque)
        cnnCheque.Close()
        serCheque.Cerrar(cnnCheque)
        Return dsCheque

    End Function
#End Region

#Region "Facturar a Cobrar"
    ''' <summary>
    ''' Returns at most one row for the given sale of the company: its header, currency and client
    ''' names, and its installment figures from FACTURACOBRAR. It works through the shared cnn, ser,
    ''' da, ds and sql fields.
    ''' </summary>
    Public Function Ventas_Debitos(ByVal CodVenta As Long, ByVal CodigoEmpresa As Integer) As DataSet

        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter
        sql = ""
        ' @codventa is set from a quoted number that SQL Server converts to numeric. The
        ' FACTURACOBRAR subqueries give CODDEBITO (the sale code when receivable rows exist, else
        ' 0), total SALDO and IMPORTE, the lowest installment still owing, and the highest
        ' installment number. For installments 1 to 3 with balances 0, 50 and 100, SALDO is 150,
        ' CUOTACONSALDO is 2 and CANTIDADCUOTA is 3. A fully paid sale gives CUOTACONSALDO 0.
        sql = "Declare @empre numeric(5), @codventa numeric(18) " & _
        "Set @empre    = " & CodigoEmpresa & " " & _
        "set @codventa = '" & CodVenta & "' " & _
        " select  v.codventa, v.codcliente, v.codmoneda, v.cotizacion1, v.cotizacion2," & _
        "V.CODCOMPROBANTE, V.NUMVENTA," & _
        "isnull(rtrim(cast((SELECT RTRIM(M.NUMMONEDA) AS NUMMONEDA " & _
        "FROM MONEDA M WHERE V.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMONEDA," & _
        "isnull(rtrim(cast((SELECT RTRIM(M.DESMONEDA) AS DESMONEDA " & _
        "FROM MONEDA M WHERE V.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMONEDA," & _
        "isnull(rtrim(cast((SELECT RTRIM(C.NUMCLIENTE) AS NUMCLIENTE FROM CLIENTES C " & _
        "WHERE V.CODCLIENTE = C.CODCLIENTE AND C.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCLIENTE," & _
        "isnull(rtrim(cast((SELECT RTRIM(RTRIM(C.APELLIDO)+', '+ RTRIM(C.NOMBRE)) AS NOMBRECLIENTE " & _
        "FROM CLIENTES C WHERE V.CODCLIENTE = C.CODCLIENTE " & _
        "AND C.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NOMBRECLIENTE," & _
        "isnull((SELECT MAX(FC.CODVENTA) AS DEBITO FROM FACTURACOBRAR FC WHERE V.CODVENTA = FC.CODVENTA " & _
        "AND FC.CODEMPRESA = @EMPRE),0) AS CODDEBITO," & _
        "isnull((SELECT SUM(FC.SALDOCUOTA) AS SALDO FROM FACTURACOBRAR FC WHERE V.CODVENTA = FC.CODVENTA " & _
        "AND FC.CODEMPRESA = @EMPRE),0) AS SALDO," & _
        "isnull((SELECT SUM(FC.IMPORTECUOTA) AS IMPORTE FROM FACTURACOBRAR FC WHERE V.CODVENTA = FC.CODVENTA " & _
        "AND FC.CODEMPRESA = @EMPRE),0) AS IMPORTE," & _
        "isnull((SELECT MIN(FC.CODNUMEROCUOTA) AS CUOTACONSALDO " & _
        "FROM FACTURACOBRAR FC WHERE V.CODVENTA = FC.CODVENTA " & _
        "AND FC.CODEMPRESA = @EMPRE AND FC.SALDOCUOTA > 0),0) AS CUOTACONSALDO," & _
        "isnull((SELECT MAX(FC.CODNUMEROCUOTA) AS CANTIDADCUOTA FROM FACTURACOBRAR FC " & _
        "WHERE V.CODVENTA = FC.CODVENTA AND FC.CODEMPRESA = @EMPRE),0) AS CANTIDADCUOTA " & _
        "FROM VENTAS V WHERE V.CODVENTA = @CODVENTA AND V.CODEMPRESA = @EMPRE"

        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)

        ' The DataSet is already filled, so the shared connection can be closed before it is
        ' returned.
        cnn.Close()
        ser.Cerrar(cnn)

        Return ds

    End Function

    ''' <summary>
    ''' CodVenta is not a single code but a SQL condition text that is inserted between parentheses
    ''' after the company filter. Passing "FC.CODVENTA = 12 OR FC.CODVENTA = 15" returns the
    ''' installments of both sales, ordered by sale code.
    ''' </summary>
    Public Function Ventas_Debitos_Cuotas(ByVal CodVenta As String, ByVal CodigoEmpresa As Integer) As DataSet

        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""
        ' Each sale field is looked up per installment with ISNULL fallbacks: NUMVENTA and
        ' CODMONEDA become 0, FECHAMOV becomes '', and the two cotizaciones and
        ' SALDOMONEDAPRINCIPAL become 1 when no sale row matches. SALDOMONEDAPRINCIPAL is the
        ' balance times COTIZACION1, so a balance of 50 at a rate of 7000 gives 350000. FECHAVCTO
        ' is returned as dd/mm/yyyy text.
        sql = "Declare @empre numeric(5) " & _
        "Set @empre    = " & CodigoEmpresa & "  " & _
        "select FC.CODVENTA, FC.CODNUMEROCUOTA, FC.IMPORTECUOTA, FC.SALDOCUOTA, " & _
        "CONVERT(VARCHAR(10),FC.FECHAVCTO,103) AS FECHAVCTO, " & _
        "ISNULL((SELECT (V.NUMVENTA) AS NUMVENTA FROM VENTAS V " & _
        "WHERE V.CODVENTA = FC.CODVENTA " & _
        "AND V.CODEMPRESA = @EMPRE),0)AS NUMVENTA," & _
        "ISNULL((SELECT (V.FECHAVENTA) AS FECHAVENTA FROM VENTAS V " & _
        "WHERE V.CODVENTA = FC.CODVENTA " & _
        "AND V.CODEMPRESA = @EMPRE),'')AS FECHAMOV," & _
        "ISNULL((SELECT (V.COTIZACION1) AS COTIZACION1 FROM VENTAS V " & _
        "WHERE V.CODVENTA = FC.CODVENTA " & _
        "AND V.CODEMPRESA = @EMPRE),1)AS COTIZACION1," & _
        "ISNULL((SELECT (V.COTIZACION2) AS COTIZACION1 FROM VENTAS V " & _
        "WHERE V.CODVENTA = FC.CODVENTA " & _
        "AND V.CODEMPRESA = @EMPRE),1)AS COTIZACION2," & _
        "ISNULL((SELECT (V.CODMONEDA) AS CODMONEDA FROM VENTAS V " & _
        "WHERE V.CODVENTA = FC.CODVENTA " & _
        "AND V.CODEMPRESA = @EMPRE),0)AS CODMONEDA," & _
        "ISNULL((SELECT (V.COTIZACION1*FC.SALDOCUOTA) AS SALDOCUOTAMONEDAPRIN FROM VENTAS V " & _
        "WHERE V.CODVENTA = FC.CODVENTA " & _
        "AND V.CODEMPRESA = @EMPRE),1) AS " & _
        " SALDOMONEDAPRINCIPAL from FACTURACOBRAR FC WHERE FC.CODEMPRESA = @EMPRE  " & _
        "AND (" & CodVenta & ") ORDER BY FC.CODVENTA"


        ' The query runs through the shared da and ds fields. The connection is closed once Fill
        ' has read all rows.
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)
        cnn.Close()
        ser.Cerrar(cnn)
        Return ds

    End Function
#End Region

End Class
