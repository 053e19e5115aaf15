' Produces a purchases listing by running one T-SQL batch that stacks purchase vouchers, customer
' returns and vouchers entered straight into the ledger into one list. Every amount is multiplied
' by its record's exchange rate and rounded to whole units, and flags are turned into S/N letters.
' Data flows from the date and company arguments into SQL parameters, then through a data adapter
' into a DataTable. The method works on variables not declared in it (dt, cnn, sql, cmd, da), so
' each call replaces the table and command that a previous call left there.
Imports BD
Imports System.Data
Imports System.Data.SqlClient

Partial Public Class Hechauka

#Region "RESOLUCION90/2016 COMPRAS"
    ''' <summary>
    ''' Returns one row per purchase invoice, customer return or direct ledger entry dated from
    ''' Fecha1 to Fecha2, with 22 columns in a fixed order. Only codempresa, Fecha1 and Fecha2 are
    ''' sent to the query.
    ''' </summary>
    Public Function CargarResolucion90Compras(codempresa As Long, Tiporeporte As Integer, Fecha1 As String, Fecha2 As String, condicionComprobantes As String, condicionProveedores As String) As DataTable
        ' A fresh DataTable is created on every call, so a table returned by an earlier call keeps
        ' its rows and is no longer touched by this method.
        dt = New DataTable
        dt.Rows.Clear()
        cnn = New SqlConnection
        ' The command runs on the connection object that ser.Abrir returns, not on the one created
        ' just above. This call sits outside the Try, so a failure here reaches the caller instead
        ' of the message box.
        cnn = ser.Abrir
        ' The batch below has three SELECTs joined by UNION ALL. The first takes purchase vouchers
        ' with ACCION = 0, joined to COMPRAS by CODCOMPRA. The second takes returns from
        ' DEVOLUCION with ESTADO = 0. The third takes vouchers with ACCION = 2, joined by
        ' CODCONCOMPRA. All three keep only voucher types with TXT = 1. UNION ALL takes column
        ' names from the first SELECT, so rows from the later branches appear under _6_FECHACOMPRA
        ' and _11_IMPORTEEXENTA even though they alias them differently. Any column added to one
        ' branch must be added at the same position in the others.
        sql = ""

        ' Identification type uses a non-zero CODIDENTIFICACION, else 12 for a blank RUC and 11
        ' for a filled one; since comparisons with NULL are unknown, EXENTO = 1 gives 16 only when
        ' RUC is NULL. _3_RUC drops the last two characters of the trimmed RUC, so '80012345-6'
        ' becomes '80012345', and it falls back to NUMCEDULA when RUC is blank. _13 is 1 only for
        ' MODALIDADPAGO 0, so NULL gives 2. For returns, a NUMVENTA over 9 characters is split
        ' 3-3-7, so '0010020000123' gives '001-002-0000123'; a shorter number or no linked sale
        ' gives 'NO TIENE'.
        sql = " Declare @CODEMPRESA INTEGER 
Declare @FECHA1 DATETIME 
Declare @FECHA2 DATETIME
 SET @FECHA1 = CAST(@PFECHA1 AS DATETIME) 
 SET @FECHA2 = CAST(@PFECHA2 AS DATETIME) 
Set @CODEMPRESA = @PCODEMPRESA 
Select 2 As _1_TIPO,
---------------------------------------------------------------------------------------------------
Case 
WHEN ISNULL(PR.CODIDENTIFICACION,0) <> 0 THEN ISNULL(PR.CODIDENTIFICACION,0)
WHEN LTRIM(RTRIM(PR.RUC)) = '' THEN 12  
WHEN LTRIM(RTRIM(PR.RUC)) <> ''THEN 11  
WHEN PR.EXENTO=1 THEN 16
Else 11  End As _2_TIPO_IDENTIFICACION,
---------------------------------------------------------------------------------------------------
 Case 
 WHEN C.TIPODOCUMENTO= 4 THEN 'X' 
 WHEN LEN(LTRIM(RTRIM(PR.RUC))) >2 THEN SUBSTRING(RTRIM(LTRIM(PR.RUC)),1,LEN(RTRIM(LTRIM(PR.RUC))) - 2) 
 WHEN LTRIM(RTRIM(PR.RUC)) = '' AND LTRIM(RTRIM(PR.NUMCEDULA)) <> '' THEN LTRIM(RTRIM(PR.NUMCEDULA))
 ELSE 'X'
 End As _3_RUC,
 ---------------------------------------------------------------------------------------------------
SUBSTRING((LTRIM(RTRIM(PR.APELLIDO)) + ' ' + LTRIM(RTRIM(PR.NOMBRE))),0,250) _4_NOMBRE,
---------------------------------------------------------------------------------------------------
ISNULL(TC.CODCOMPROBANTESET,109) AS _5_COMPROBANTE ,CONVERT(VARCHAR(10),C.FECCOMPROBANTE,103) AS _6_FECHACOMPRA,
---------------------------------------------------------------------------------------------------
ISNULL(RTRIM(C.NROTIMBRADO),'0')  _7_NROTIMBRADO,dbo.fnNumeroFactura(C.CODCONCOMPRA) AS _8_NUMCOMPRA,
---------------------------------------------------------------------------------------------------
CAST(CAST(ISNULL((SELECT LTrim(RTrim(Str((((SUM((M.IMPORTE) * C1.COTIZACION1) ))), 20, 0)))
FROM MAGICIVA M, IVA I,CONCOMPRAS C1 
WHERE(C1.CODCONCOMPRA = M.CODCONCOMPRA And M.CODIVA = I.CODIVA)
And I.PORCENTAJEIVA = 10.00000  
And C1.CODCONCOMPRA = C.CODCONCOMPRA),0) AS BIGINT) AS FLOAT) AS _9_TOTALCOMPRA10,
---------------------------------------------------------------------------------------------------
 ISNULL((SELECT LTRIM(RTRIM(STR(SUM((((M.IMPORTE/1.1)*10)/100)*CC.COTIZACION1),20,0))) FROM MAGICIVA M, CONCOMPRAS CC 
 WHERE M.CODCONCOMPRA = CC.CODCONCOMPRA  And CC.CODCONCOMPRA = C.CODCONCOMPRA 
 And M.CODIVA IN(SELECT CODIVA FROM IVA WHERE NUMIVA = '10' AND CODEMPRESA = @CODEMPRESA)),0) AS TOTALIVA10, 
 ---------------------------------------------------------------------------------------------------
ISNULL((SELECT LTRIM(RTRIM(STR(SUM((M.IMPORTE)*CC.COTIZACION1),20,0))) FROM MAGICIVA M, CONCOMPRAS CC
WHERE M.CODCONCOMPRA = CC.CODCONCOMPRA   And CC.CODCONCOMPRA = C.CODCONCOMPRA 
And M.CODIVA IN(SELECT CODIVA FROM IVA WHERE NUMIVA = '5' AND CODEMPRESA = @CODEMPRESA)),0) AS _10_TOTALCOMPRA5,
---------------------------------------------------------------------------------------------------
 ISNULL((SELECT LTRIM(RTRIM(STR(SUM((((M.IMPORTE/1.05)*5)/100)*CC.COTIZACION1),20,0))) FROM MAGICIVA M,CONCOMPRAS CC 
 WHERE M.CODCONCOMPRA = CC.CODCONCOMPRA  And CC.CODCONCOMPRA = C.CODCONCOMPRA 
 And M.CODIVA IN(SELECT CODIVA FROM IVA WHERE NUMIVA = '5' AND CODEMPRESA = @CODEMPRESA)),0) AS TOTALIVA5,
 ---------------------------------------------------------------------------------------------------
LTRIM(RTRIM(STR(ISNULL(C.IMPORTEEXENTA*C.COTIZACION1,0),20,0))) AS _11_IMPORTEEXENTA,
---------------------------------------------------------------------------------------------------
CAST(LTRIM(RTRIM(STR(ISNULL(CO.TOTALCOMPRA*CO.COTIZACION1,0),20,0))) AS FLOAT) AS _12_TOTALCOMPRA,
---------------------------------------------------------------------------------------------------
Case WHEN ISNULL(CO.MODALIDADPAGO,1) =0 THEN 1 ELSE 2 END  AS _13_CONDICIONCOMPRA,
---------------------------------------------------------------------------------------------------
Case WHEN ISNULL((SELECT RTRIM(SIMBOLO) FROM MONEDA MM WHERE MM.CODMONEDA=CO.CODMONEDA),'GS')='GS' THEN 'N' ELSE 'S' END AS _14_MONEXTRANJERA,
---------------------------------------------------------------------------------------------------
Case WHEN ISNULL(C.IMPUTAIVA,0)=0  THEN 'N' ELSE 'S' END AS _15_IMPUTAIVA,
---------------------------------------------------------------------------------------------------
Case WHEN ISNULL(C.IMPUTAIRE,0)=0  THEN 'N' ELSE 'S' END AS _16_IMPUTAIRE,
---------------------------------------------------------------------------------------------------
Case WHEN ISNULL(C.IMPUTAIRP_RSP,0)=0  THEN 'N' ELSE 'S' END AS _17_IMPUTAIRP_RSP,
---------------------------------------------------------------------------------------------------
Case WHEN ISNULL(C.NOIMPUTA,0)=0  THEN 'N' ELSE 'S' END AS _18_NOIMPUTA,
---------------------------------------------------------------------------------------------------
''  AS _19_NROVTA_ASOC,''  AS _20_TIMBRADOVTA_ASOC
---------------------------------------------------------------------------------------------------
 From PROVEEDOR PR INNER Join CONCOMPRAS C ON PR.CODPROVEEDOR = C.CODPROVEEDOR 
 INNER Join TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = C.CODCOMPROBANTE 
 INNER Join COMPRAS CO ON CO.CODCOMPRA = C.CODCOMPRA  
 WHERE C.FECCOMPROBANTE BETWEEN @FECHA1 And @FECHA2 And C.ACCION = 0 
  And TC.OTROS = 0 AND TC.TXT = 1
/*DEVOLUCIONES DE VENTA*/
UNION ALL
Select 2 As _1_TIPO,
--------------------------------------------------------------------------------------------------- 
Case 
WHEN ISNULL(CLI.CODIDENTIFICACION,0) <> 0 THEN ISNULL(CLI.CODIDENTIFICACION,0)
WHEN LTRIM(RTRIM(CLI.RUC)) = '' THEN 12  
WHEN LTRIM(RTRIM(CLI.RUC)) <> ''THEN 11  
WHEN CLI.CLIENTEEXENTO=1 THEN 16
Else 11  End As _2_TIPO_IDENTIFICACION,
---------------------------------------------------------------------------------------------------
 Case 
-- WHEN C.TIPODOCUMENTO= 4 THEN 'X' 
 WHEN LEN(LTRIM(RTRIM(CLI.RUC))) >= 2 THEN SUBSTRING(RTRIM(LTRIM(CLI.RUC)),1,LEN(RTRIM(LTRIM(CLI.RUC))) - 2) 
 WHEN LTRIM(RTRIM(CLI.RUC)) = '' AND LTRIM(RTRIM(CLI.NUMCEDULA)) <> '' THEN LTRIM(RTRIM(CLI.NUMCEDULA))
 End As _3_RUC,
 --------------------------------------------------------------------------------------------------
SUBSTRING((LTrim(RTrim(CLI.APELLIDO)) + ' ' + LTRIM(RTRIM(CLI.NOMBRE))),0,250) _4_NOMBRE,
---------------------------------------------------------------------------------------------------
ISNULL(TC.CODCOMPROBANTESET, 110) As _5_COMPROBANTE,
---------------------------------------------------------------------------------------------------
Convert(VARCHAR(10), DV.FECHADEVOLUCION, 103) As FECHACOMPRA, 
---------------------------------------------------------------------------------------------------
ISNULL(RTrim(DV.TIMBRADO),'') AS _7_NROTIMBRADO,dbo.fnNumeroFacturaDevolucionVenta(DV.CODDEVOLUCION) AS _8_NUMCOMPRA,
---------------------------------------------------------------------------------------------------
CAST(CAST(LTrim(RTrim(Str((ISNULL((
SELECT SUM((((DVD.PRECIOBRUTO * DVD.CANTIDADDEVUELTA) - (DVD.PRECIOBRUTO * DVD.CANTIDADDEVUELTA * DVD.[DESC] / 100)) / I.COHEFICIENTE)) 
From DEVOLUCIONDETALLE DVD 
INNER Join PRODUCTOS P ON DVD.CODPRODUCTO = P.CODPRODUCTO 
INNER Join IVA I ON DVD.IVA = I.PORCENTAJEIVA  And I.CODEMPRESA = P.CODEMPRESA 
WHERE DVD.CODDEVOLUCION = DV.CODDEVOLUCION And DVD.IVA = 10), 0) * DV.COTIZACION1),20,0))) AS INTEGER)
+  
CAST(LTrim(RTrim(Str((ISNULL((
SELECT SUM((((DVD.PRECIOBRUTO * DVD.CANTIDADDEVUELTA) - (DVD.PRECIOBRUTO * DVD.CANTIDADDEVUELTA * DVD.[DESC] / 100)) / I.COHEFICIENTE * I.PORCENTAJEIVA / 100))
From DEVOLUCIONDETALLE DVD 
INNER Join PRODUCTOS P ON DVD.CODPRODUCTO = P.CODPRODUCTO 
INNER Join IVA I ON DVD.IVA = I.PORCENTAJEIVA And I.CODEMPRESA = P.CODEMPRESA 
WHERE DVD.CODDEVOLUCION = DV.CODDEVOLUCION And DVD.IVA = 10), 0) * DV.COTIZACION1),20,0))) AS INTEGER) AS FLOAT) AS _9_TOTALCOMPRA10, 
--------------------------------------------------------------------------------------------------
LTrim(RTrim(Str((ISNULL((
SELECT SUM((((DVD.PRECIOBRUTO * DVD.CANTIDADDEVUELTA) - (DVD.PRECIOBRUTO * DVD.CANTIDADDEVUELTA * DVD.[DESC] / 100)) / I.COHEFICIENTE * I.PORCENTAJEIVA / 100))
From DEVOLUCIONDETALLE DVD 
INNER Join PRODUCTOS P ON DVD.CODPRODUCTO = P.CODPRODUCTO 
INNER Join IVA I ON DVD.IVA = I.PORCENTAJEIVA And I.CODEMPRESA = P.CODEMPRESA 
WHERE DVD.CODDEVOLUCION = DV.CODDEVOLUCION And DVD.IVA = 10), 0) * DV.COTIZACION1),20,0))) AS TOTALIVA10,
---------------------------------------------------------------------------------------------------
LTrim(RTrim(Str((ISNULL((
SELECT SUM((DVD.PRECIOBRUTO * DVD.CANTIDADDEVUELTA) - (DVD.PRECIOBRUTO * DVD.CANTIDADDEVUELTA * DVD.[DESC] / 100)) 
From DEVOLUCIONDETALLE DVD 
INNER Join PRODUCTOS P ON DVD.CODPRODUCTO = P.CODPRODUCTO 
INNER Join IVA I ON DVD.IVA = I.PORCENTAJEIVA And I.CODEMPRESA = P.CODEMPRESA 
WHERE DVD.CODDEVOLUCION = DV.CODDEVOLUCION And DVD.IVA = 5), 0) * DV.COTIZACION1),20,0))) AS _10_TOTALCOMPRA5,
---------------------------------------------------------------------------------------------------
LTrim(RTrim(Str((ISNULL((
SELECT SUM(((DVD.PRECIOBRUTO * DVD.CANTIDADDEVUELTA) - (DVD.PRECIOBRUTO * DVD.CANTIDADDEVUELTA * DVD.[DESC] / 100)) / I.COHEFICIENTE * I.PORCENTAJEIVA / 100) 
From DEVOLUCIONDETALLE DVD 
INNER Join PRODUCTOS P ON DVD.CODPRODUCTO = P.CODPRODUCTO 
INNER Join IVA I ON DVD.IVA = I.PORCENTAJEIVA And I.CODEMPRESA = P.CODEMPRESA 
WHERE DVD.CODDEVOLUCION = DV.CODDEVOLUCION And DVD.IVA = 5), 0) * DV.COTIZACION1),20,0))) AS TOTALIVA5, 
---------------------------------------------------------------------------------------------------
LTrim(RTrim(Str(ISNULL(DV.TOTALEXENTA * DV.COTIZACION1, 0), 20, 0))) As IMPORTEEXENTA, 
---------------------------------------------------------------------------------------------------
CAST(DV.TOTALDEVOLUCION* DV.COTIZACION1 As FLOAT) AS _12_TOTALCOMPRA,
---------------------------------------------------------------------------------------------------
'1' AS _13_CONDICIONCOMPRA,
---------------------------------------------------------------------------------------------------
Case WHEN ISNULL((SELECT RTRIM(SIMBOLO) FROM MONEDA MM WHERE MM.CODMONEDA=DV.CODMONEDA),'GS')='GS' THEN 'N' ELSE 'S' END AS _14_MONEXTRANJERA,
---------------------------------------------------------------------------------------------------
Case WHEN ISNULL(DV.IMPUTAIVA,0)=0  THEN 'N' ELSE 'S' END AS _15_IMPUTAIVA,
---------------------------------------------------------------------------------------------------
Case WHEN ISNULL(DV.IMPUTAIRE,0)=0  THEN 'N' ELSE 'S' END AS _16_IMPUTAIRE,
---------------------------------------------------------------------------------------------------
Case WHEN ISNULL(DV.IMPUTAIRP_RSP,0)=0  THEN 'N' ELSE 'S' END AS _17_IMPUTAIRP_RSP,
---------------------------------------------------------------------------------------------------
Case WHEN ISNULL(DV.NOIMPUTA,0)=0  THEN 'N' ELSE 'S' END AS _18_NOIMPUTA,
---------------------------------------------------------------------------------------------------
CASE
WHEN LEN(V.NUMVENTA) >9 THEN SUBSTRING(V.NUMVENTA,1,3) + '-' + SUBSTRING(V.NUMVENTA,4,3) + '-' + SUBSTRING(V.NUMVENTA,7,7) ELSE 'NO TIENE' END AS _19_NROVTA_ASOC,
---------------------------------------------------------------------------------------------------
ISNULL(RTrim(V.nroTIMBRADO),'')  AS _20_TIMBRADOVTA_ASOC
---------------------------------------------------------------------------------------------------
From DEVOLUCION DV 
INNER Join SUCURSAL SU ON DV.CODSUCURSAL = SU.CODSUCURSAL 
INNER Join CLIENTES CLI ON DV.CODCLIENTE = CLI.CODCLIENTE 
INNER Join TIPOCOMPROBANTE TC ON DV.CODCOMPROBANTE = TC.CODCOMPROBANTE 
INNER Join MONEDA M ON DV.CODMONEDA = M.CODMONEDA 
Left OUTER JOIN VENTAS V On V.CODVENTA=DV.CODVENTA
WHERE DV.FECHADEVOLUCION BETWEEN @FECHA1 And @FECHA2 
And DV.CODEMPRESA = @CODEMPRESA And DV.ESTADO = 0 AND TC.TXT = 1
UNION ALL
/*CARGADOS DIRECTAMENTE AL LIBRO*/
Select 2 As _1_TIPO,
Case  
WHEN ISNULL(PR.CODIDENTIFICACION,0) <> 0 THEN ISNULL(PR.CODIDENTIFICACION,0) 
WHEN LTRIM(RTRIM(PR.RUC)) = '' THEN 12   
WHEN LTRIM(RTRIM(PR.RUC)) <> ''THEN 11   
WHEN PR.EXENTO=1 THEN 16 
Else 11  End As _2_TIPO_IDENTIFICACION, 
--------------------------------------------------------------------------------------------------- 
 Case 
 WHEN LEN(LTRIM(RTRIM(PR.RUC))) >= 2 THEN SUBSTRING(RTRIM(LTRIM(PR.RUC)),1,LEN(RTRIM(LTRIM(PR.RUC))) - 2) 
 WHEN LTRIM(RTRIM(PR.RUC)) = '' AND LTRIM(RTRIM(PR.NUMCEDULA)) <> '' THEN LTRIM(RTRIM(PR.NUMCEDULA))
 End As _3_RUC,
 -------------------------------------------------------------------------------------------------- 
SUBSTRING((LTrim(RTrim(PR.APELLIDO)) + ' ' + LTRIM(RTRIM(PR.NOMBRE))),0,250) _4_NOMBRE, 
--------------------------------------------------------------------------------------------------- 
TC.CODCOMPROBANTESET AS _5_COMPROBANTE, 
--------------------------------------------------------------------------------------------------- 
Convert(VARCHAR(10), CO.FECHACOMPRA, 103) As FECHACOMPRA,  
--------------------------------------------------------------------------------------------------- 
ISNULL(RTrim(CO.NROTIMBRADO),'') AS _7_NROTIMBRADO, 
--------------------------------------------------------------------------------------------------- 
dbo.fnNumeroFactura(C.CODCONCOMPRA) As _8_NUMCOMPRA, 
--------------------------------------------------------------------------------------------------- 
CAST(Str((CO.TOTALGRAVADA * CO.COTIZACION1), 20, 0) AS BIGINT) + CAST(Str((CO.TOTALIVA * CO.COTIZACION1), 20, 0) AS BIGINT) As _9_TOTALCOMPRA10,  
-------------------------------------------------------------------------------------------------- 
Str((CO.TOTALIVA * CO.COTIZACION1), 20, 0) As TOTALIVA10,  
--------------------------------------------------------------------------------------------------- 
 ISNULL((SELECT LTRIM(RTRIM(STR(SUM((M.IMPORTE)*CC.COTIZACION1),20,0))) FROM MAGICIVA M, CONCOMPRAS CC 
 WHERE M.CODCONCOMPRA = CC.CODCONCOMPRA And CC.CODCONCOMPRA = C.CODCONCOMPRA  
 And M.CODIVA IN(SELECT CODIVA FROM IVA WHERE NUMIVA = '5' AND CODEMPRESA = @CODEMPRESA)),0) AS _10_TOTALCOMPRA5,  
--------------------------------------------------------------------------------------------------- 
 ISNULL((SELECT LTRIM(RTRIM(STR(SUM((((M.IMPORTE/1.05)*5)/100)*CC.COTIZACION1),20,0))) FROM MAGICIVA M,CONCOMPRAS CC  
 WHERE M.CODCONCOMPRA = CC.CODCONCOMPRA And CC.CODCONCOMPRA = C.CODCONCOMPRA  
 And M.CODIVA IN(SELECT CODIVA FROM IVA WHERE NUMIVA = '5' AND CODEMPRESA = @CODEMPRESA)),0) AS TOTALIVA5,  
--------------------------------------------------------------------------------------------------- 
LTrim(RTrim(Str(ISNULL(C.IMPORTEEXENTA * C.COTIZACION1, 0), 20, 0))) As _11_IMPORTEEXENTA,  
--------------------------------------------------------------------------------------------------- 
CAST(CO.TOTALCOMPRA* CO.COTIZACION1 AS FLOAT) As _12_TOTALCOMPRA, 
--------------------------------------------------------------------------------------------------- 
'1' AS _13_CONDICIONCOMPRA, 
--------------------------------------------------------------------------------------------------- 
Case WHEN ISNULL((SELECT RTRIM(SIMBOLO) FROM MONEDA MM WHERE MM.CODMONEDA=CO.CODMONEDA),'GS')='GS' THEN 'N' ELSE 'S' END AS _14_MONEXTRANJERA, 
--------------------------------------------------------------------------------------------------- 
Case WHEN ISNULL(C.IMPUTAIVA,0)=0  THEN 'N' ELSE 'S' END AS _15_IMPUTAIVA,
---------------------------------------------------------------------------------------------------
Case WHEN ISNULL(C.IMPUTAIRE,0)=0  THEN 'N' ELSE 'S' END AS _16_IMPUTAIRE,
---------------------------------------------------------------------------------------------------
Case WHEN ISNULL(C.IMPUTAIRP_RSP,0)=0  THEN 'N' ELSE 'S' END AS _17_IMPUTAIRP_RSP,
---------------------------------------------------------------------------------------------------
Case WHEN ISNULL(C.NOIMPUTA,0)=0  THEN 'N' ELSE 'S' END AS _18_NOIMPUTA,
--------------------------------------------------------------------------------------------------- 
''  AS _19_NROVTA_ASOC,''  AS _20_TIMBRADOVTA_ASOC 
--------------------------------------------------------------------------------------------------- 
From PROVEEDOR PR INNER Join CONCOMPRAS C ON PR.CODPROVEEDOR = C.CODPROVEEDOR 
INNER Join TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE =  C.CODCOMPROBANTE 
INNER Join COMPRAS CO ON CO.CODCONCOMPRA  = C.CODCONCOMPRA 
WHERE C.FECCOMPROBANTE BETWEEN @FECHA1 And @FECHA2 And C.ACCION = 2 
 And TC.OTROS = 0   AND TC.TXT = 1 
And  TC.TXT =1
"
        ' Errors raised while the command is built and run are caught below instead of being
        ' passed to the caller.
        Try
            cmd = New SqlCommand
            cmd.Connection = cnn
            cmd.CommandType = CommandType.Text
            ' CommandTimeout is in seconds, so 150000 lets the batch run for well over a day
            ' before the client gives up; the correlated subqueries in each branch run once per
            ' output row.
            cmd.CommandTimeout = 150000
            ' Purchase amounts come from MAGICIVA rows. The 10% total sums IMPORTE × COTIZACION1,
            ' and its VAT is IMPORTE / 1.1 × 10 / 100, so 110000 at rate 1 gives 110000 and 10000;
            ' the 5% pair divides by 1.05, so 105000 gives 5000. STR(…,20,0) rounds each sum to a
            ' whole number, and ISNULL turns a voucher with no matching rows into 0. Returns start
            ' from DEVOLUCIONDETALLE: quantity × gross price, less the DESC percent, divided by
            ' COHEFICIENTE, with the VAT part rounded separately before being added.
            ' Ledger-entered vouchers take their 10% figures from COMPRAS.TOTALGRAVADA and
            ' TOTALIVA instead.
            cmd.CommandText = sql
            ' Dates are sent as strings and converted by CAST inside the batch, so their format
            ' must be one the server's date settings can parse. A Nothing date becomes an empty
            ' string, which SQL Server casts to 1900-01-01.
            cmd.Parameters.AddWithValue("@PFECHA1", If(Fecha1, ""))
            cmd.Parameters.AddWithValue("@PFECHA2", If(Fecha2, ""))
            ' Only the returns branch filters its rows by company; in the two purchase branches
            ' @CODEMPRESA only narrows which IVA codes enter some of the summed amount columns.
            cmd.Parameters.AddWithValue("@PCODEMPRESA", codempresa)
            da = New SqlDataAdapter(cmd)
            ' The connection is already open, so Fill leaves it open after adding one row per
            ' result row, and the Close calls below are what shut it.
            da.Fill(dt)
            ' Closing here and again in Finally does no harm, since SqlConnection.Close does
            ' nothing on a connection that is already closed.
            cnn.Close()
        Catch ex As Exception
            ' The exception text is only shown in a message box, and the method then returns dt,
            ' which may be empty or partly filled. An empty result therefore does not by itself
            ' mean the period has no records.
            MsgBox(ex.ToString)
        Finally
            cnn.Close()
            ' ser.Cerrar receives the same connection object on both the success path and the
            ' error path.
            ser.Cerrar(cnn)
        End Try
        ' TOTALIVA10, _10_TOTALCOMPRA5, TOTALIVA5 and _11_IMPORTEEXENTA come back as text produced
        ' by STR, while _9_TOTALCOMPRA10 and _12_TOTALCOMPRA are FLOAT, so callers must convert
        ' the text columns before doing arithmetic on them.
        Return dt
    End Function
#End Region

End Class
