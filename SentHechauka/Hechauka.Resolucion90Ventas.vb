' Builds a sales listing as a DataTable by running one SQL batch for a company and a date range.
' The batch joins two row sets with UNION ALL. One holds sales vouchers from CONVENTAS with their
' clients, and the other holds purchase returns from DEVOLUCIONCOMPRA with their suppliers, both
' limited to voucher types whose TXT flag is 1. Amounts are multiplied by each document's exchange
' rate and rounded to whole numbers. The method works on a connection, command, adapter, SQL text
' and result table declared outside it, gets the connection from ser.Abrir and passes it back to
' ser.Cerrar.
Imports BD.ABD
Imports System.Data.SqlClient
Partial Public Class Hechauka

#Region "Variables y Objetos"

#End Region

#Region "Resolucion 90"

    ''' <summary>
    ''' Returns 21 columns, _1_ to _19_ plus TOTALIVA10 and TOTALIVA5, with one row per voucher or
    ''' return. Fecha1 and Fecha2 bound the range inclusively and must be strings SQL Server can
    ''' cast to DATETIME under its current date format settings.
    ''' </summary>
    Public Function CargarResolucion90Ventas(ByVal codempresa As Long, ByVal Tiporeporte As Integer, ByVal Fecha1 As String, ByVal Fecha2 As String, ByVal condicionComprobantes As String, ByVal condicionProveedores As String) As DataTable

        ' A new table is created on every call, so a table returned by an earlier call keeps its
        ' rows; the Clear on the new, empty table removes nothing.
        dt = New DataTable()
        dt.Rows.Clear()
        cnn = New SqlConnection()
        ' This connection replaces the one created on the line above, and the same object is
        ' handed to ser.Cerrar in Finally.
        cnn = ser.Abrir()
        ' The sales half keeps vouchers that are not voided and fall in the range. It drops every
        ' voucher whose NUMVENTA matches any voucher in the range with zero exempt, taxed, VAT and
        ' withholding amounts, so a voucher sharing its number with an all-zero one is dropped
        ' too. Names are cut with SUBSTRING from position 0, which keeps at most 249 characters.
        ' Payment mode 0 gives condition 1, and any other or missing mode gives 2.
        sql = ""
        ' In the sales half, the identification type takes the first matching rule: stored code,
        ' then a non-blank cedula gives '12', then a blank RUC and cedula or a RUC of 'X' gives
        ' '15', then a RUC gives '11'. A RUC with a hyphen before its last character, or any RUC
        ' of three or more characters, loses its last two, so '1234567-8' becomes '1234567'. The
        ' tax columns take VAT out of tax-inclusive amounts, so 110000 at 10% gives
        ' 110000/1.1*10/100 = 10000.
        sql = "Declare @TIPOREPORTE Integer   
Declare @TIPOINFORMACION Integer  
Declare @CODIGOFORMULARIO Integer 
Declare @CODEMPRESA Integer 
Declare @FECHA1 DATETIME  
Declare @FECHA2 DATETIME, @CODCLIENTEGENERAL NUMERIC 
 Set @FECHA1 = CAST(@PFECHA1 AS DATETIME) 
 SET @FECHA2 = CAST(@PFECHA2 + ' 23:59:59' AS DATETIME) 
Set @TIPOREPORTE = 1  
Set @TIPOINFORMACION = 911  
Set @CODIGOFORMULARIO = 211 
Set @CODEMPRESA = @PCODEMPRESA 
Select 
 1 AS _1_TIPO,  
---------------------------------------------------------------------------------------------------
--Case 
--WHEN ISNULL(CLI.CODIDENTIFICACION,0) <> 0 THEN ISNULL(CLI.CODIDENTIFICACION,0)
--WHEN LTRIM(RTRIM(CLI.RUC)) = '' THEN 12  
--WHEN LTRIM(RTRIM(CLI.RUC)) <> '' THEN 11  
--WHEN CLI.CLIENTEEXENTO=1 THEN 16
--Else 'ND' End As _2_TIPO_IDENTIFICACION,
Case                                                                                                         
WHEN ISNULL(CLI.CODIDENTIFICACION,0) <> 0 THEN CAST(ISNULL(CLI.CODIDENTIFICACION,0) AS VARCHAR(10))          
WHEN LTRIM(RTRIM(CLI.NUMCEDULA)) <> '' THEN '12'                                                             
WHEN LTRIM(RTRIM(CLI.RUC)) = '' AND LTRIM(RTRIM(CLI.NUMCEDULA)) = '' OR LTRIM(RTRIM(CLI.RUC)) = 'X' THEN '15'
WHEN LTRIM(RTRIM(CLI.RUC)) <> '' THEN '11'                                                                   
WHEN CLI.CLIENTEEXENTO=1 THEN '16'                                                                           
Else 'ND' End As _2_TIPO_IDENTIFICACION,
--------------------------------------------------------------------------------------------------- 
 --Case  
 --WHEN ISNULL(CLI.CODIDENTIFICACION,0)= 0 THEN 'X'  
 --WHEN LTRIM(RTRIM(CLI.RUC)) <> '' THEN SUBSTRING(RTRIM(LTRIM(CLI.RUC)),1,LEN(RTRIM(LTRIM(CLI.RUC))))  
 --WHEN LTRIM(RTRIM(CLI.RUC)) = '' AND LTRIM(RTRIM(CLI.NUMCEDULA)) <> '' THEN LTRIM(RTRIM(CLI.NUMCEDULA)) 
 --End As _3_RUC, 
 CASE                                                                                                               
WHEN LEN(RTRIM(LTRIM(CLI.RUC))) >= 6                                                                                
     AND SUBSTRING(RTRIM(LTRIM(CLI.RUC)),                                                                           
                    LEN(RTRIM(LTRIM(CLI.RUC))) - 1, 1) = '-'                                                        
THEN LEFT(RTRIM(LTRIM(CLI.RUC)), LEN(RTRIM(LTRIM(CLI.RUC))) - 2)                                                    
WHEN LTRIM(RTRIM(CLI.RUC)) <> ''                                                                                    
     AND LEN(RTRIM(LTRIM(CLI.RUC))) >= 3                                                                            
THEN LEFT(RTRIM(LTRIM(CLI.RUC)), LEN(RTRIM(LTRIM(CLI.RUC))) - 2)                                                    
WHEN LTRIM(RTRIM(CLI.RUC)) = ''                                                                                     
     AND LTRIM(RTRIM(CLI.NUMCEDULA)) <> ''                                                                          
THEN LTRIM(RTRIM(CLI.NUMCEDULA))                                                                                    
  WHEN LTRIM(RTRIM(CLI.RUC)) = 'X' THEN 'X'                                                                         
END AS _3_RUC,                                                                                                       
 --------------------------------------------------------------------------------------------------- 
CASE 
 When ISNULL(CLI.CODIDENTIFICACION,0)= 15 Then 'SIN NOMBRE'  ELSE 
SUBSTRING((LTRIM(RTRIM(CLI.APELLIDO)) + ' ' + LTRIM(RTRIM(CLI.NOMBRE))),0,250) END AS _4_NOMBRE,  
TC.CODCOMPROBANTESET AS _5_COMPROBANTE, 
CONVERT(VARCHAR(10),CV.FECCOMPROBANTE,103) AS _6_FECHAVENTA, 
ISNULL(RTRIM(VEN.NROTIMBRADO),'0')  _7_NROTIMBRADO, 
dbo.fnNumeroFacturaVenta(CV.CODCONVENTAS) AS _8_NUMVENTA, 
ISNULL((SELECT LTrim(RTrim(Str((((SUM((M.IMPORTE) * C1.COTIZACION1) ))), 20, 0)))  
FROM MAGICIVA M, IVA I,CONVENTAS C1  
WHERE(C1.CODCONVENTAS = M.CODCONVENTAS And M.CODIVA = I.CODIVA) 
And I.PORCENTAJEIVA = 10.00000   
And C1.CODCONVENTAS = CV.CODCONVENTAS),0) AS _9_TOTALVENTA10, 
 ISNULL((SELECT LTRIM(RTRIM(STR(SUM((((M.IMPORTE/1.1)*10)/100)*VV.COTIZACION1),20,0))) FROM MAGICIVA M, CONVENTAS VV  WHERE M.CODCONVENTAS = VV.CODCONVENTAS And VV.CODCONVENTAS = CV.CODCONVENTAS  And M.CODIVA IN(SELECT CODIVA FROM IVA WHERE NUMIVA = '10' AND CODEMPRESA = @CODEMPRESA)),0) AS TOTALIVA10, 
ISNULL((SELECT LTRIM(RTRIM(STR(SUM((M.IMPORTE)*CC.COTIZACION1),20,0))) FROM MAGICIVA M, CONVENTAS CC 
WHERE M.CODCONVENTAS = CC.CODCONVENTAS  And CC.CODCONVENTAS = CV.CODCONVENTAS 
And M.CODIVA IN(SELECT CODIVA FROM IVA WHERE NUMIVA = '5' AND CODEMPRESA = @CODEMPRESA)),0) AS _10_TOTALVENTA5, 
 ISNULL((SELECT LTRIM(RTRIM(STR(SUM((((IMPORTE/1.05)*5)/100)*VV.COTIZACION1),18,0))) FROM MAGICIVA M, CONVENTAS VV  WHERE M.CODCONVENTAS = VV.CODCONVENTAS  And VV.CODCONVENTAS = CV.CODCONVENTAS  And M.CODIVA IN(SELECT CODIVA FROM IVA WHERE NUMIVA = '5' AND CODEMPRESA = @CODEMPRESA)),0) AS TOTALIVA5,   
LTRIM(RTRIM(STR(ISNULL(CV.IMPORTEEXENTA*CV.COTIZACION1,0),20,0))) AS _11_IMPORTEEXENTA, 
-- LTRIM(RTRIM(STR(ISNULL(VEN.TOTALVENTA*VEN.COTIZACION1,0),20,0))) AS _12_TOTALVENTA 
cast(ISNULL((SELECT LTrim(RTrim(Str((((SUM((M.IMPORTE) * C1.COTIZACION1) ))), 20, 0))) 
FROM MAGICIVA M, IVA I,CONVENTAS C1  
WHERE(C1.CODCONVENTAS = M.CODCONVENTAS And M.CODIVA = I.CODIVA) 
And I.PORCENTAJEIVA = 10.00000  
And C1.CODCONVENTAS = CV.CODCONVENTAS),0) AS bigint) + cast(ISNULL((SELECT LTRIM(RTRIM(STR(SUM((M.IMPORTE)*CC.COTIZACION1),20,0))) 
FROM MAGICIVA M, CONVENTAS CC  
WHERE M.CODCONVENTAS = CC.CODCONVENTAS  And CC.CODCONVENTAS = CV.CODCONVENTAS 
And M.CODIVA IN(SELECT CODIVA FROM IVA WHERE NUMIVA = '5' AND CODEMPRESA = @CODEMPRESA)),0) AS bigint) + 
cast(LTRIM(RTRIM(STR(ISNULL(CV.IMPORTEEXENTA*CV.COTIZACION1,0),20,0))) AS bigint)  AS _12_TOTALVENTA, 
Case WHEN ISNULL(VEN.MODALIDADPAGO,1) =0 THEN 1 ELSE 2 END  AS _13_CONDICIONVENTA, 
Case WHEN ISNULL((SELECT RTRIM(SIMBOLO) FROM MONEDA MM WHERE MM.CODMONEDA=VEN.CODMONEDA),'GS')='GS' THEN 'N' ELSE 'S' END AS _14_MONEXTRANJERA, 
Case WHEN ISNULL(CV.IMPUTAIVA,0)=0 THEN 'S' ELSE 'S' END AS _15_IMPUTAIVA, 
Case WHEN ISNULL(CV.IMPUTAIRE,0)=0 THEN 'N' ELSE 'S' END AS _16_IMPUTAIRE, 
Case WHEN ISNULL(CV.IMPUTAIRP_RSP,0)=0  THEN 'N' ELSE 'S' END AS _17_IMPUTAIRP_RSP, 
''  AS _18_NROVTA_ASOC, 
''  AS _19_TIMBRADOVTA_ASOC 
 FROM CLIENTES CLI  
 INNER JOIN CONVENTAS CV On CLI.CODCLIENTE = CV.CODCLIENTE  
 INNER JOIN TIPOCOMPROBANTE TC On CV.CODCOMPROBANTE = TC.CODCOMPROBANTE 
LEFT JOIN VENTAS VEN On VEN.CODVENTA  = CV.CODVENTA  
WHERE CV.ANULADO = 0 And CV.FECCOMPROBANTE BETWEEN @FECHA1 And @FECHA2   
And CV.NUMVENTA Not in(select NUMVENTA from CONVENTAS v1 where v1.IMPORTEEXENTA = 0 And v1.IMPORTEGRABADA = 0   
And v1.IMPORTEIVA =0 And v1.IMPORTERETENCION = 0  
And v1.FECCOMPROBANTE BETWEEN @FECHA1 And @FECHA2) AND TC.TXT = 1 
/*DEVOLUCIONES DE COMPRAS*/ 
UNION all 
   Select 
1 AS _1_TIPO,  
------------------------------------------------------------------------------------------------------------  
CAST(Case  
WHEN ISNULL(CLI.CODIDENTIFICACION,0) <> 0 THEN ISNULL(CLI.CODIDENTIFICACION,0) 
WHEN LTRIM(RTRIM(CLI.RUC)) = '' THEN 12   
WHEN LTRIM(RTRIM(CLI.RUC)) <> ''THEN 11   
WHEN CLI.EXENTO=1 THEN 16 
Else 11  End AS VARCHAR(10)) As _2_TIPO_IDENTIFICACION, 
-------------------------------------------------------------------------------------------------------------  
 Case  
 WHEN ISNULL(CLI.CODIDENTIFICACION,0)= 15 THEN 'X'  
 WHEN LTRIM(RTRIM(CLI.RUC)) <> '' THEN CASE WHEN LEN(RTRIM(LTRIM(CLI.RUC))) >= 2 THEN SUBSTRING(RTRIM(LTRIM(CLI.RUC)),1,LEN(RTRIM(LTRIM(CLI.RUC))) - 2) ELSE RTRIM(LTRIM(CLI.RUC)) END  
 WHEN LTRIM(RTRIM(CLI.RUC)) = '' AND LTRIM(RTRIM(CLI.NUMCEDULA)) <> '' THEN LTRIM(RTRIM(CLI.NUMCEDULA)) 
 End As _3_RUC, 
CASE 
 WHEN ISNULL(CLI.CODIDENTIFICACION,0)= 15 THEN 'SIN NOMBRE'  ELSE 
SUBSTRING((LTRIM(RTRIM(CLI.APELLIDO)) + ' ' + LTRIM(RTRIM(CLI.NOMBRE))),0,250) END AS _4_NOMBRE,  
------------------------------------------------------------------------------------------------------------- 
TC.CODCOMPROBANTESET AS _5_COMPROBANTE, 
------------------------------------------------------------------------------------------------------------- 
CONVERT(VARCHAR(10),DV.FECHADEVOLUCION,103) AS _6_FECHAVENTA, 
------------------------------------------------------------------------------------------------------------- 
ISNULL(RTRIM(DV.NROTIMBRADO),'0')  _7_NROTIMBRADO, 
------------------------------------------------------------------------------------------------------------- 
dbo.fnNumeroFacturaDevolucionCompra(DV.CODDEVOLUCION)  AS _8_NUMVENTA, 
------------------------------------------------------------------------------------------------------------- 
 CAST(LTRIM(RTRIM(STR((ISNULL((SELECT SUM((DVD.COSTOBRUTO * DVD.CANTIDADDEVUELTA) - (DVD.COSTOBRUTO * DVD.CANTIDADDEVUELTA / I.COHEFICIENTE *  I.PORCENTAJEIVA / 100))  
 FROM DEVOLUCIONCOMPRADETALLE DVD  
 INNER JOIN PRODUCTOS P On DVD.CODPRODUCTO = P.CODPRODUCTO  
 INNER JOIN IVA I On DVD.IVA = I.PORCENTAJEIVA And I.CODEMPRESA = P.CODEMPRESA  
 WHERE DVD.CODDEVOLUCION = DV.CODDEVOLUCION And DVD.IVA = 10), 0) * DV.COTIZACION1),20,0))) As bigint) + 
CAST(LTRIM(RTRIM(STR((ISNULL((SELECT SUM(DVD.COSTOBRUTO * DVD.CANTIDADDEVUELTA / I.COHEFICIENTE * I.PORCENTAJEIVA / 100)  
 FROM DEVOLUCIONCOMPRADETALLE DVD  
 INNER JOIN PRODUCTOS P On DVD.CODPRODUCTO = P.CODPRODUCTO  
 INNER JOIN IVA I On DVD.IVA = I.PORCENTAJEIVA And I.CODEMPRESA = P.CODEMPRESA  
WHERE DVD.CODDEVOLUCION = DV.CODDEVOLUCION And DVD.IVA = 10), 0) * DV.COTIZACION1),20,0))) As bigint) As _9_TOTALVENTA10, 
------------------------------------------------------------------------------------------------------------- 
LTRIM(RTRIM(STR((ISNULL((SELECT SUM(DVD.COSTOBRUTO * DVD.CANTIDADDEVUELTA / I.COHEFICIENTE * I.PORCENTAJEIVA / 100)  
FROM DEVOLUCIONCOMPRADETALLE DVD  
INNER JOIN PRODUCTOS P On DVD.CODPRODUCTO = P.CODPRODUCTO  
INNER JOIN IVA I On DVD.IVA = I.PORCENTAJEIVA And I.CODEMPRESA = P.CODEMPRESA  
WHERE DVD.CODDEVOLUCION = DV.CODDEVOLUCION And DVD.IVA = 10), 0) * DV.COTIZACION1),20,0))) As TOTALIVA10,  
------------------------------------------------------------------------------------------------------------ 
CAST(LTRIM(RTRIM(STR((ISNULL((SELECT SUM((DVD.COSTOBRUTO * DVD.CANTIDADDEVUELTA) - (DVD.COSTOBRUTO * DVD.CANTIDADDEVUELTA / I.COHEFICIENTE * I.PORCENTAJEIVA / 100))  
FROM DEVOLUCIONCOMPRADETALLE DVD  
INNER JOIN PRODUCTOS P On DVD.CODPRODUCTO = P.CODPRODUCTO  
INNER JOIN IVA I On DVD.IVA = I.PORCENTAJEIVA And I.CODEMPRESA = P.CODEMPRESA  
WHERE DVD.CODDEVOLUCION = DV.CODDEVOLUCION And DVD.IVA = 5), 0) * DV.COTIZACION1),20,0)))As bigint) + 
CAST(LTRIM(RTRIM(STR((ISNULL((SELECT SUM(DVD.COSTOBRUTO * DVD.CANTIDADDEVUELTA / I.COHEFICIENTE * I.PORCENTAJEIVA / 100)  
FROM DEVOLUCIONCOMPRADETALLE DVD  
INNER JOIN PRODUCTOS P On DVD.CODPRODUCTO = P.CODPRODUCTO  
INNER JOIN IVA I On DVD.IVA = I.PORCENTAJEIVA And I.CODEMPRESA = P.CODEMPRESA  
WHERE DVD.CODDEVOLUCION = DV.CODDEVOLUCION And DVD.IVA = 5), 0) * DV.COTIZACION1),20,0))) As bigint) As _10_TOTALVENTA5, 
------------------------------------------------------------------------------------------------------------- 
 LTRIM(RTRIM(STR((ISNULL((SELECT SUM(DVD.COSTOBRUTO * DVD.CANTIDADDEVUELTA / I.COHEFICIENTE * I.PORCENTAJEIVA / 100)  
FROM DEVOLUCIONCOMPRADETALLE DVD  
INNER JOIN PRODUCTOS P On DVD.CODPRODUCTO = P.CODPRODUCTO  
INNER JOIN IVA I On DVD.IVA = I.PORCENTAJEIVA And I.CODEMPRESA = P.CODEMPRESA  
WHERE DVD.CODDEVOLUCION = DV.CODDEVOLUCION And DVD.IVA = 5), 0) * DV.COTIZACION1),20,0))) As TOTALIVA5, 
------------------------------------------------------------------------------------------------------------- 
LTRIM(RTRIM(STR(ISNULL(DV.TOTALEXENTA * DV.COTIZACION1,0),20,0))) AS _11_IMPORTEEXENTA, 
------------------------------------------------------------------------------------------------------------- 
LTRIM(RTRIM(STR(ISNULL(DV.TOTALDEVOLUCION*DV.COTIZACION1,0),20,0))) AS _12_TOTALVENTA, 
------------------------------------------------------------------------------------------------------------- 
 '1'  AS _13_CONDICIONVENTA,
-------------------------------------------------------------------------------------------------------------
 'N' AS _14_MONEXTRANJERA,
-------------------------------------------------------------------------------------------------------------
Case WHEN ISNULL(DV.IMPUTAIVA,0)=0 THEN 'S' ELSE 'S' END AS _15_IMPUTAIVA,
-------------------------------------------------------------------------------------------------------------
Case WHEN ISNULL(DV.IMPUTAIRE,0)=0 THEN 'N' ELSE 'S' END AS _16_IMPUTAIRE,
-------------------------------------------------------------------------------------------------------------
Case WHEN ISNULL(DV.IMPUTAIRP_RSP,0)=0 THEN 'N' ELSE 'S' END AS _17_IMPUTAIRP_RSP,
-------------------------------------------------------------------------------------------------------------
CASE
WHEN LEN(C.NUMCOMPRA) >9 THEN SUBSTRING(C.NUMCOMPRA,1,3) + '-' + SUBSTRING(C.NUMCOMPRA,4,3) + '-' + SUBSTRING(C.NUMCOMPRA,7,7) ELSE 'NO TIENE' END AS _19_NROVTA_ASOC,
---------------------------------------------------------------------------------------------------
ISNULL(RTrim(C.NROTIMBRADO),'')  AS _20_TIMBRADOVTA_ASOC
-------------------------------------------------------------------------------------------------------------
 FROM DEVOLUCIONCOMPRA DV 
 INNER JOIN SUCURSAL SU On DV.CODSUCURSAL = SU.CODSUCURSAL 
 INNER JOIN PROVEEDOR CLI On DV.CODPROVEEDOR = CLI.CODPROVEEDOR 
 INNER JOIN TIPOCOMPROBANTE TC On DV.CODCOMPROBANTE = TC.CODCOMPROBANTE 
INNER JOIN MONEDA M On DV.CODMONEDA = M.CODMONEDA 
Left OUTER JOIN COMPRAS C On C.CODCOMPRA=DV.CODCOMPRA
WHERE DV.FECHADEVOLUCION BETWEEN @FECHA1 And @FECHA2 
 And DV.CODEMPRESA = @CODEMPRESA AND TC.TXT = 1
"
        Try

            cmd = New SqlCommand()
            cmd.Connection = cnn
            cmd.CommandType = CommandType.Text
            ' CommandTimeout is in seconds, so 150000 lets the batch run for about 41.7 hours
            ' before the client stops waiting; the correlated subqueries run once per row.
            cmd.CommandTimeout = 150000
            ' The purchase-return half fills the same layout from supplier data, and
            ' identification code 15 gives RUC 'X'. Its 10% and 5% totals add a net part (cost
            ' times quantity returned, minus the tax share) to the tax share
            ' cost*quantity/COHEFICIENTE*PORCENTAJEIVA/100. Each part is scaled by the return's
            ' exchange rate and rounded before adding. A linked purchase number longer than nine
            ' characters is shown as 3-3-7, so '0010020000123' becomes '001-002-0000123';
            ' otherwise the value is 'NO TIENE'.
            cmd.CommandText = sql
            ' A Nothing date is sent as an empty string, so the parameter always has a value. The
            ' batch casts @PFECHA1 to DATETIME as the start of the range, which is midnight when
            ' only a date is given.
            cmd.Parameters.AddWithValue("@PFECHA1", If(Fecha1, ""))
            ' The batch appends ' 23:59:59' to @PFECHA2 before casting, so a date-only end value
            ' lets BETWEEN include vouchers stamped up to the last second of that day.
            cmd.Parameters.AddWithValue("@PFECHA2", If(Fecha2, ""))
            ' @PCODEMPRESA is copied into @CODEMPRESA. That value picks the VAT rate rows for the
            ' sales 5% and tax columns and limits purchase returns to that company.
            cmd.Parameters.AddWithValue("@PCODEMPRESA", codempresa)
            da = New SqlDataAdapter(cmd)
            ' The table takes its column names from the first SELECT of the UNION ALL, so return
            ' rows also appear under _18_NROVTA_ASOC and _19_TIMBRADOVTA_ASOC. Where the halves
            ' mix a string and a bigint in one column, as in _9_TOTALVENTA10 and _12_TOTALVENTA,
            ' SQL Server converts to bigint by type precedence.
            da.Fill(dt)
            ' Closing here and again in Finally does no harm, because SqlConnection.Close may be
            ' called on a connection that is already closed.
            cnn.Close()
        Catch ex As Exception
            ' On any failure the full exception text is shown in a message box and nothing is
            ' thrown to the caller. The method still returns dt, empty or holding the rows filled
            ' before the failure.
            MsgBox(ex.ToString)
        Finally
            cnn.Close()
            ' ser.Cerrar receives the same connection object that ser.Abrir returned, after it has
            ' been closed.
            ser.Cerrar(cnn)
        End Try
        ' The returned table is the instance created at the start of this call.
        Return dt
    End Function


#End Region

End Class
