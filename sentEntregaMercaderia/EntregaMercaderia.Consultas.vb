' Runs SQL Server queries for the goods-delivery process: sale codes that have deliveries, the
' highest remission code, a sale's header and its preparation orders, per-line quantities sold,
' delivered, prepared or transferred, and a product's full catalogue data. Each method builds its
' SQL by concatenating its numeric arguments into the text. Each method works through the
' class-level fields ser, cnn, da, ds, sql, cmd and dr, so every call overwrites the connection,
' adapter and reader values left by the previous one. The DataSet and String methods hand their
' connection to ser.Cerrar before returning. The dr methods return an open SqlDataReader and leave
' its connection open, so the caller must close them.
Imports System.Data.SqlClient
Imports BD
Imports Funcion

Partial Public Class EntregaMercaderia

#Region "Ordenes de Preparacion"

    ''' <summary>
    ''' Returns one row per distinct CODVENTA that has VENTASENTREGA records for the company; the
    ''' GROUP BY removes duplicates, so a sale with five delivery rows appears once. ser is used
    ''' without being assigned here, so it must already hold an ABD instance, such as the one the
    ''' methods that create New ABD leave behind.
    ''' </summary>
    Public Function DsRecorrerCodigo(ByVal codigo_empresa As Long) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter
        sql = ""
        sql = "SELECT VE.CODVENTA FROM VENTASENTREGA VE " & _
               "WHERE VE.CODEMPRESA = " & codigo_empresa & "  " & _
               "GROUP BY VE.CODVENTA"
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)
        ser.Cerrar(cnn)
        Return ds
    End Function

    ''' <summary>
    ''' Always yields exactly one row, because MAX without GROUP BY aggregates the whole table. Its
    ''' one column holds the company's highest CODREMISION, or 0 when the company has no REMISION
    ''' rows, since MAX over no rows is NULL and ISNULL turns that into 0. Callers read this
    ''' remission maximum under the alias CODVENTA.
    ''' </summary>
    Public Function DsRecorrerCodigo2(ByVal codigo_empresa As Long) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter
        sql = ""
        sql = "SELECT ISNULL(MAX(VE.CODREMISION),0) as CODVENTA FROM REMISION VE " & _
               "WHERE VE.CODEMPRESA = " & codigo_empresa & "  " & _
               "/*GROUP BY VE.CODVENTA*/"
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)
        ser.Cerrar(cnn)
        Return ds
    End Function

    ''' <summary>
    ''' Yields one row per distinct CODVENTA with VENTASENTREGA rows for the company, the same shape
    ''' and filter as DsRecorrerCodigo; ser must already be set.
    ''' </summary>
    Public Function DsDetallesVenta(ByVal codigo_empresa As Long, ByVal CodVenta As Long, ByVal CodPRoducto As Long) As DataSet
        cnn = New SqlConnection
        cnn = ser.Abrir
        da = New SqlDataAdapter
        sql = ""
        sql = "SELECT VE.CODVENTA FROM VENTASENTREGA VE " & _
               "WHERE VE.CODEMPRESA = " & codigo_empresa & "  " & _
               "GROUP BY VE.CODVENTA"
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        da.Fill(ds)
        ser.Cerrar(cnn)
        Return ds
    End Function

    ''' <summary>
    ''' Loads the header of one sale of one company and creates a fresh ABD in ser before asking it
    ''' for the connection.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codigo_de_busqueda As Long, ByVal codigo_empresa As Long) As DataSet
        ser = New ABD
        cnn = New SqlConnection
        cnn = ser.Abrir()
        da = New SqlDataAdapter

        sql = ""
        ' The comma-separated FROM list acts as inner joins, so a sale without a matching
        ' TIPOCOMPROBANTE, SUCURSAL, CLIENTES or VENDEDOR row returns no row at all. FECHAVENTA
        ' comes back as dd/mm/yyyy text (style 103). CLIENTE is "NOMBRE, APELLIDO" with both parts
        ' trimmed. Under SQL Server's default concatenation rules, a NULL in either part makes the
        ' whole CLIENTE NULL.
        sql = "SELECT T.CODCOMPROBANTE, RTRIM(T.NUMTIPOCOMPRO) as NUMTIPOCOMPRO," & _
                       "RTRIM(T.DESCOMPROBANTE) AS DESCOMPROBANTE," & _
                       "RTRIM (V.NUMVENTA) AS NUMVENTA, V.CODVENTA," & _
                       "ISNULL (RTRIM (V.DIRENVIO),'') AS DIRECCION," & _
                       "V.CODSUCURSAL, S.NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL," & _
                       "CONVERT(VARCHAR(10), (V.FECHAVENTA), 103) AS FECHAVENTA," & _
                       "V.CODCLIENTE ,C.NUMCLIENTE, " & _
                       " (RTRIM(C.NOMBRE) + ', ' +RTRIM(C.APELLIDO) ) AS CLIENTE,VEN.CODVENDEDOR, RTRIM(VEN.NUMVENDEDOR) AS NUMVENDEDOR," & _
                       " ISNULL(RTRIM(VEN.DESVENDEDOR), '') AS DESVENDEDOR" & _
                       " FROM VENTAS V,TIPOCOMPROBANTE T, " & _
                       "SUCURSAL S , CLIENTES C,VENDEDOR VEN" & _
                       " WHERE V.CODCOMPROBANTE = T.CODCOMPROBANTE AND" & _
           " V.CODSUCURSAL = S.CODSUCURSAL AND" & _
           " V.CODCLIENTE = C.CODCLIENTE AND" & _
           " VEN.CODVENDEDOR = V.CODVENDEDOR AND V.CODVENTA =" & codigo_de_busqueda & "" & _
           " AND V.CODEMPRESA = " & codigo_empresa & " "
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        Try
            da.Fill(ds)

        Catch ex As Exception
            ' On failure the exception text is shown in a message box and the method still returns
            ' ds, which is then empty or only partly filled, so callers see no exception and must
            ' check the rows.
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds


    End Function

    ''' <summary>
    ''' Joins the sale's distinct, trimmed NUMORPREPARACION values into one comma-separated string
    ''' in ascending order: rows "OP1" and "OP2" give "OP1, OP2", and a sale without preparation
    ''' orders gives "". ser must already be set.
    ''' </summary>
    Public Function drOrdenPreparacion(ByVal codVenta As Long) As String
        Dim listaOrden As String = ""
        cnn = New SqlConnection
        cnn = ser.Abrir()
        Dim cmd As SqlCommand = cnn.CreateCommand
        sql = ""
        ' The ORDER BY sorts the trimmed values as text, so "OP10" comes before "OP2".
        sql = "SELECT DISTINCT RTRIM(NUMORPREPARACION)NUMORPREPARACION FROM ORDENPREPARACION " & _
              "WHERE CODVENTA=" & codVenta & " " & _
              "ORDER BY NUMORPREPARACION " & vbCrLf
        Try
            cmd = New SqlCommand(sql, cnn)
            Dim dr As SqlDataReader = cmd.ExecuteReader
            Try
                While dr.Read
                    ' The first value is taken alone so that the list never starts with a
                    ' separator.
                    If listaOrden = "" Then
                        listaOrden = dr("NUMORPREPARACION")
                    Else
                        listaOrden = listaOrden & ", " & dr("NUMORPREPARACION")
                    End If
                End While
                ' The Finally still runs after this Return, so the reader and connection are
                ' closed before the caller receives the list.
                Return listaOrden
            Catch ex As Exception

            Finally
                ' Runs on the return path and on the error path alike; on the error path the empty
                ' Catch swallows the exception and the function ends without a Return, yielding
                ' Nothing instead of a string.
                dr.Close()
                ser.Cerrar(cnn)

            End Try
        Catch ex1 As Exception
            ' Reached when creating the command or opening the reader fails; the connection is
            ' handed back and the function again returns Nothing.
            ser.Cerrar(cnn)

        Finally

        End Try
    End Function

    ''' <summary>
    ''' Counts the sale's distinct preparation order numbers by stepping through the reader row by
    ''' row: three orders, each spread over several product rows, give 3. ser must already be set.
    ''' </summary>
    Public Function CantidadOrdenes(ByVal codVenta As Long) As Long
        Dim tr As SqlTransaction
        cnn = New SqlConnection
        cnn = ser.Abrir()
        Dim cmd As SqlCommand = cnn.CreateCommand
        cmd.Connection = cnn
        cmd.Transaction = tr
        Dim descont As Integer = 0
        Try
            sql = ""
            sql = "DECLARE @NUMORDEN NUMERIC(20), @CODVENTA NUMERIC(9) " & _
                " SELECT DISTINCT OPR.NUMORPREPARACION FROM ORDENPREPARACION OPR WHERE OPR.CODVENTA = " & codVenta & " "
            cmd.CommandText = sql
            ' dr here is the class-level field, not a local, so this replaces any reader that a
            ' previous dr method left in it.
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                While dr.Read
                    descont = descont + 1
                End While
                dr.Close()
            End If
            ' When there are no rows, the loop is skipped and 0 is returned.
            Return descont
        Catch ex As Exception
            Try
            Catch ex1 As SqlException
                If tr.Connection IsNot Nothing Then

                    Return Nothing
                End If
            End Try
            ' Any failure returns Nothing, which a Long function turns into 0, so an error looks
            ' the same as a sale with no orders.
            Return Nothing
        Finally
            ' Runs after the return value is fixed, handing the connection to ser.Cerrar on both
            ' success and failure.
            ser.Cerrar(cnn)
        End Try

    End Function

    ''' <summary>
    ''' Returns an open reader with one row per sale line, ordered by LINEANUMERO. The connection is
    ''' not passed to ser.Cerrar, so the caller must close the reader and the connection under it.
    ''' On error a message box shows the exception and the function returns Nothing.
    ''' </summary>
    Public Function drDetalleVentasOP(ByVal codigo_venta As Long) As SqlDataReader
        ser = New ABD
        cnn = ser.Abrir()
        sql = ""
        ' Every aggregate is correlated on sale and product, so two lines of the same product each
        ' show that product's totals for the whole sale. For example, 10 sold, deliveries of 4 and
        ' 3 and a preparation row of 6 give CANTIDADENTREGADA 7, PENDIENTEENTREGAR 3,
        ' CANTIDADPREPARADA 6, and 4 for both PENDIENTEPREPARAR and CANTIDADAPREPARAR. Missing
        ' sums count as 0, so an undelivered line shows its full quantity as pending. CODPREPARADA
        ' is the sale's highest preparation code across all products. FECHAPREPARADA is mm/dd/yyyy
        ' text (style 101). DEPOSITO is the highest preparing NUMSUCURSAL, or 'S/D' when there is
        ' none.
        sql = "
SELECT VD.CODVENTA, VD.CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, 
		ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, P.CODMONEDA, isnull(v.direnvio,'') as DIRENVIO, 
		isnull(VD.CANTIDADVENTA, 0) as CANTIDADVENTA, 
       isnull((select SUM(EM.CANTIDAD) AS CANTI  from VENTASENTREGA EM 
        		where EM.CODVENTA = VD.CODVENTA	and EM.CODPRODUCTO = VD.CODPRODUCTO), 0) as CANTIDADENTREGADA, 
       isnull(VD.CANTIDADVENTA, 0) - 
       isnull((select SUM(EM.CANTIDAD) AS CANTI  from VENTASENTREGA EM 
           	where EM.CODVENTA = VD.CODVENTA	and EM.CODPRODUCTO = VD.CODPRODUCTO), 0) as PENDIENTEENTREGAR, 
       isnull((Select SUM(ORP.CANTIDAD) AS CANTI  from ORDENPREPARACION ORP 
        	    where ORP.CODVENTA = V.CODVENTA	and ORP.CODPRODUCTO = VD.CODPRODUCTO), 0) as CANTIDADPREPARADA, 
       isnull((Select MAX(ORP.CODORPREPARACION) AS COD  from ORDENPREPARACION ORP 
       		where ORP.CODVENTA = V.CODVENTA), 0) as CODPREPARADA, 
       isnull(VD.CANTIDADVENTA, 0) - 
       isnull((Select SUM(ORP.CANTIDAD) AS CANTI  from ORDENPREPARACION ORP 
        	    where ORP.CODVENTA = V.CODVENTA	and ORP.CODPRODUCTO = VD.CODPRODUCTO), 0) as PENDIENTEPREPARAR, 
		isnull(VD.CANTIDADVENTA, 0) - 
       isnull((Select SUM(ORP.CANTIDAD) AS CANTI  from ORDENPREPARACION ORP 
       	    where ORP.CODVENTA = V.CODVENTA	and ORP.CODPRODUCTO = VD.CODPRODUCTO), 0) as CANTIDADAPREPARAR, 
       isnull((Select SUM(ORP.CANTIDADPREPARAR) AS CANTI  from ORDENPREPARACION ORP 
       	    where ORP.CODVENTA = V.CODVENTA	and ORP.CODPRODUCTO = VD.CODPRODUCTO ), 0) as CANTIDADAPREPARARJEFE, 
       isnull((Select convert(varchar(10), MAX(ORP.FECHAORPREPARACION), 101) AS FEC  from ORDENPREPARACION ORP 
        		where ORP.CODVENTA = V.CODVENTA and ORP.CODPRODUCTO = VD.CODPRODUCTO), 0) as FECHAPREPARADA, 
       isnull((select MAX(S.NUMSUCURSAL) from SUCURSAL S inner join ORDENPREPARACION OPR 
               on S.CODSUCURSAL = OPR.CODSUCORDENPRE where OPR.CODVENTA = V.CODVENTA 
               and OPR.CODPRODUCTO = VD.CODPRODUCTO), 'S/D') as DEPOSITO 
FROM VENTAS V INNER JOIN VENTASDETALLE VD ON V.CODVENTA = VD.CODVENTA 
      		  INNER JOIN PRODUCTOS P ON VD.CODPRODUCTO = P.CODPRODUCTO 
WHERE V.CODVENTA = " & codigo_venta & "
ORDER BY VD.LINEANUMERO 
"
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader()

            Return dr
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Returns an open reader with one row per sale line, ordered by LINEANUMERO. The caller owns
    ''' and must close both the reader and its connection. On error a message box appears and
    ''' Nothing is returned.
    ''' </summary>
    Public Function drDetalleVentas(ByVal codigo_venta As Long) As SqlDataReader
        ser = New ABD
        cnn = ser.Abrir()
        sql = ""
        ' STR(x,15,2) right-aligns a value to 15 characters with two decimals, so 7 becomes "7.00"
        ' preceded by 11 spaces. Callers therefore receive CANTIDADVENTA and CANTIDADENTREGADA as
        ' text to trim or parse, and with no deliveries ISNULL gives "0" in that same text type.
        ' CODENTREGA is the highest delivery code of the whole sale, not just of this product.
        ' FECHAENTREGA is the latest delivery date for this product.
        sql = " SELECT VD.CODVENTA, VD.CODPRODUCTO, str (VD.CANTIDADVENTA,15,2) as CANTIDADVENTA,  RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, " & _
        " P.CODMONEDA, P.CODIVA, " & _
         " isnull(v.direnvio,'') as DIRENVIO, " & _
          " isnull((Select STR (SUM(EM.CANTIDAD),15,2) AS CANTI " & _
           " from VENTASENTREGA EM where EM.CODVENTA = VD.CODVENTA and EM.CODPRODUCTO = VD.CODPRODUCTO), 0) as CANTIDADENTREGADA, " & _
           " isnull((Select MAX(EM.CODENTREGA) AS COD " & _
           " from VENTASENTREGA EM where EM.CODVENTA = VD.CODVENTA), 0) as CODENTREGA, " & _
            " isnull((Select MAX(EM.FECHAENTREGA) AS FEC " & _
            " from VENTASENTREGA EM where EM.CODVENTA = VD.CODVENTA and EM.CODPRODUCTO = VD.CODPRODUCTO), 0) as FECHAENTREGA, " & _
            " P.ULTIMOCOSTO as ULTIMOCOSTO, P.COSTOPP as COSTOPROMEDIO " & _
            " FROM VENTASDETALLE VD, PRODUCTOS P, VENTAS V " & _
            " WHERE(VD.CODVENTA = " & codigo_venta & " And VD.CODPRODUCTO = P.CODPRODUCTO AND V.CODVENTA = VD.CODVENTA) " & _
            "order by VD.LINEANUMERO  "
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader()

            Return dr
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Returns an open reader with one row per line of the given transfer order of the sale,
    ''' ordered by OTD.LINEANUMERO. As with the other dr methods, the caller must close the reader
    ''' and its connection, and Nothing comes back after an error message.
    ''' </summary>
    Public Function drDetalleOrdenTransfer(ByVal codigo_venta As Long, ByVal codigo_ordentransf As Long) As SqlDataReader
        ser = New ABD
        cnn = ser.Abrir()
        sql = ""
        ' CANTIDADORDEN is the transfer quantity minus what VENTASENTREGA already records against
        ' this transfer for the product: a transfer of 8 with deliveries of 5 leaves 3.
        ' CANTIDADENTREGADA, CODENTREGA and FECHAENTREGA cover every delivery of the product on
        ' the sale, whatever transfer it came through. The inner join to VENTASDETALLE drops
        ' transfer lines whose product is not on the sale, and it repeats a line once per sale
        ' line of that product. Quantities stay numeric here.
        sql = "select OT.CODVENTA, OTD.CODPRODUCTO," & vbCrLf & _
            "/*str((OTD.CANTIDAD - isnull((select sum(CANTIDAD) from VENTASENTREGA where CODPRODUCTO = OTD.CODPRODUCTO and CODORDENTRANSFER = OT.CODORDENTRANSFER), 0)), 15, 2) as CANTIDADORDEN,*/ " & vbCrLf & _
            "(OTD.CANTIDAD - isnull((select sum(CANTIDAD) from VENTASENTREGA where CODPRODUCTO = OTD.CODPRODUCTO and CODORDENTRANSFER = OT.CODORDENTRANSFER), 0)) as CANTIDADORDEN, " & vbCrLf & _
            "/*str(OTD.CANTIDAD, 15, 2) as CANTIDADORDEN,*/ " & vbCrLf & _
            "/*str(isnull(VD.CANTIDADVENTA, 0), 15, 2) as CANTIDADVENTA,*/ " & vbCrLf & _
            "isnull(VD.CANTIDADVENTA, 0) as CANTIDADVENTA, " & vbCrLf & _
            "rtrim(P.CODIGOBARRA) as CODIGOBARRA," & vbCrLf & _
            "isnull(rtrim(P.DESPRODUCTO), '') as DESPRODUCTO," & vbCrLf & _
                "P.CODMONEDA, P.CODIVA, isnull(V.DIRENVIO, '') as DIRENVIO," & vbCrLf & _
                "/*isnull((select str(sum(EM.CANTIDAD), 15, 2) from VENTASENTREGA EM where EM.CODVENTA = OT.CODVENTA and EM.CODPRODUCTO = OTD.CODPRODUCTO /*and EM.CODORDENTRANSFER = OT.CODORDENTRANSFER*/ ), 0) as CANTIDADENTREGADA,*/ " & vbCrLf & _
                "isnull((select sum(EM.CANTIDAD) from VENTASENTREGA EM where EM.CODVENTA = OT.CODVENTA and EM.CODPRODUCTO = OTD.CODPRODUCTO /*and EM.CODORDENTRANSFER = OT.CODORDENTRANSFER*/ ), 0) as CANTIDADENTREGADA, " & vbCrLf & _
                "isnull((select max(EM.CODENTREGA) from VENTASENTREGA EM where EM.CODVENTA = OT.CODVENTA and EM.CODPRODUCTO = OTD.CODPRODUCTO /*and EM.CODORDENTRANSFER = OT.CODORDENTRANSFER*/), 0) as CODENTREGA," & vbCrLf & _
                "isnull((select max(EM.FECHAENTREGA) from VENTASENTREGA EM where EM.CODVENTA = OT.CODVENTA and EM.CODPRODUCTO = OTD.CODPRODUCTO /*and EM.CODORDENTRANSFER = OT.CODORDENTRANSFER*/), 0) as FECHAENTREGA, " & vbCrLf & _
                "P.ULTIMOCOSTO as ULTIMOCOSTO, P.COSTOPP as COSTOPROMEDIO " & vbCrLf & _
                "from ORDENTRANSFERDETALLE OTD " & vbCrLf & _
                "inner join ORDENTRANSFERENCIA OT on OTD.CODORDENTRANSFER = OT.CODORDENTRANSFER " & vbCrLf & _
                "inner join VENTAS V on OT.CODVENTA = V.CODVENTA" & vbCrLf & _
                "inner join PRODUCTOS P on OTD.CODPRODUCTO = P.CODPRODUCTO " & vbCrLf & _
                "inner join VENTASDETALLE VD on V.CODVENTA = VD.CODVENTA and VD.CODPRODUCTO = OTD.CODPRODUCTO" & vbCrLf & _
                "where V.CODVENTA = " & codigo_venta & " and OT.CODORDENTRANSFER = " & codigo_ordentransf & vbCrLf & _
                "order by OTD.LINEANUMERO" & vbCrLf
        Try
            cmd = New SqlCommand(sql, cnn)
            dr = cmd.ExecuteReader()

            Return dr
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Returns a DataSet with one row for the product in that company, or none if there is no
    ''' match. The row holds the product's own columns and, for each coded attribute, its number and
    ''' description looked up within the same company, plus the sale price for the given branch,
    ''' client type and currency. ser must already be set.
    ''' </summary>
    Public Function Productos_Datos(ByVal codigo_de_producto As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Long, ByVal codigo_tipocli As Long, ByVal codigo_moneda As Long) As DataSet
        cnn = New SqlConnection
        da = New SqlDataAdapter
        cnn = ser.Abrir
        sql = ""
        ' The DECLARE/SET header places the arguments in variables once, so the many subqueries
        ' can reuse them. A text lookup that finds nothing returns ''. CAST to VARCHAR(40) cuts
        ' longer texts to 40 characters, and percentages and coefficients default to 0.
        ' PRECIOVENTA uses the PRECIO row whose priority has ORDEN = 1, or 0 when none matches.
        ' Each lookup is a scalar subquery, so if more than one row matches, SQL Server raises an
        ' error.
        sql = "DECLARE @EMPRE NUMERIC(9), @SUCU NUMERIC(9), @TIPOCLI NUMERIC(9), @MONEDAVENTA NUMERIC(9) " & _
             "SET @EMPRE = " & codigo_empresa & " " & _
             "SET @SUCU = " & codigo_sucursal & " " & _
             "SET @TIPOCLI = " & codigo_tipocli & " " & _
             "SET @MONEDAVENTA = " & codigo_moneda & " " & _
             "SELECT P.CODPRODUCTO, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, P.CODFAMILIA, P.CODLINEA, " & _
            "P.CODRUBRO, P.CODIVA, P.CODMEDIDA, P.CODMONEDA, P.CODESTADOPRODUCTO, ISNULL(P.CUENTAMERCADERIA,0)AS CODCUENTAMERCADERIA , " & _
            "ISNULL(P.CUENTAVENTA,0) AS CODCUENTAVENTA, ISNULL(P.CUENTACOSTO,0) AS CODCUENTACOSTO, " & _
            "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " & _
            "P.COSTOANTERIOR, ISNULL(P.STOCKMINIMO,0) AS STOCKMINIMO, ISNULL(P.STOCKMAXIMO,0) AS STOCKMAXIMO , " & _
            "P.FECHAINGRESO, ISNULL(RTRIM(P.CODIGOORIGINAL),'') AS CODIGOORIGINAL, ISNULL(P.PORCENCOMI,0) AS PORCENCOMI,P.ULTIMOCOSTO, " & _
            "ISNULL(RTRIM(CAST((SELECT RTRIM(F.NUMFAMILIA) AS NUMFAMILIA FROM FAMILIA F WHERE P.CODFAMILIA = F.CODFAMILIA AND F.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMFAMILIA," & _
            "ISNULL(RTRIM(CAST((SELECT RTRIM(F.DESFAMILIA) AS DESFAMILIA FROM FAMILIA F WHERE P.CODFAMILIA = F.CODFAMILIA AND F.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESFAMILIA," & _
            "ISNULL(RTRIM(CAST((SELECT RTRIM(L.NUMLINEA) AS NUMLINEA FROM LINEA L WHERE P.CODLINEA = L.CODLINEA AND L.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMLINEA," & _
            "ISNULL(RTRIM(CAST((SELECT RTRIM(L.DESLINEA) AS DESLINEA FROM LINEA L WHERE P.CODLINEA = L.CODLINEA AND L.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESLINEA, " & _
            "ISNULL(RTRIM(CAST((SELECT RTRIM(R.NUMRUBRO) AS NUMRUBRO FROM RUBRO R WHERE P.CODRUBRO = R.CODRUBRO AND R.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMRUBRO," & _
            "ISNULL(RTRIM(CAST((SELECT RTRIM(R.DESRUBRO) AS DESRUBRO FROM RUBRO R WHERE P.CODRUBRO = R.CODRUBRO AND R.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESRUBRO," & _
            "ISNULL(RTRIM(CAST((SELECT RTRIM(I.NUMIVA) AS NUMIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMIVA," & _
            "ISNULL(RTRIM(CAST((SELECT RTRIM(I.DESIVA) AS DESIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESIVA, " & _
             "ISNULL((SELECT ISNULL(I.PORCENTAJEIVA,0) AS PORCENTAJEIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE),0) AS PORCENTAJEIVA," & _
             "ISNULL((SELECT ISNULL(I.COHEFICIENTE,0) AS COHEFICIENTEIVA FROM IVA I WHERE P.CODIVA = I.CODIVA AND I.CODEMPRESA = @EMPRE),0) AS COHEFICIENTEIVA, " & _
              "ISNULL(RTRIM(CAST((SELECT RTRIM(M.NUMMONEDA) AS NUMMONEDA FROM MONEDA M WHERE P.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMONEDA," & _
            "ISNULL(RTRIM(CAST((SELECT RTRIM(M.DESMONEDA) AS DESMONEDA FROM MONEDA M WHERE P.CODMONEDA = M.CODMONEDA AND M.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMONEDA," & _
              "ISNULL(RTRIM(CAST((SELECT RTRIM(U.NUMMEDIDA) AS NUMMEDIDA FROM UNIDADMEDIDA U WHERE P.CODMEDIDA = U.CODMEDIDA AND U.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMMEDIDA," & _
              "ISNULL(RTRIM(CAST((SELECT RTRIM(U.DESMEDIDA) AS DESMEDIDA FROM UNIDADMEDIDA U WHERE P.CODMEDIDA = U.CODMEDIDA AND U.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESMEDIDA, " & _
              "ISNULL(RTRIM(CAST((SELECT RTRIM(E.NUMESTADOPRODUCTO) AS NUMESTADPRODUCTO FROM ESTADOPRODUCTO E WHERE P.CODESTADOPRODUCTO = E.CODESTADOPRODUCTO AND E.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMESTADOPRODUCTO," & _
               "ISNULL(RTRIM(CAST((SELECT RTRIM(E.DESESTADOPRODUCTO) AS DESESTADPRODUCTO FROM ESTADOPRODUCTO E WHERE P.CODESTADOPRODUCTO = E.CODESTADOPRODUCTO AND E.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESESTADOPRODUCTO," & _
                "ISNULL(RTRIM(CAST((SELECT RTRIM(D.NUMDESCUENTO) AS NUMDESCUENTO FROM DESCUENTOPRODUCTO D WHERE P.CODDESCUENTO = D.CODDESCUENTO AND D.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMDESCUENTO," & _
                "ISNULL((SELECT ISNULL(D.PORCENTAJEDESCUENTO,0) AS PORCENTAJEDESCUENTO FROM DESCUENTOPRODUCTO D WHERE P.CODDESCUENTO = D.CODDESCUENTO AND D.CODEMPRESA = @EMPRE),0) AS PORCENTAJEDESCUENTO," & _
                "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA1 FROM PLANCUENTAS PLA WHERE P.CUENTAMERCADERIA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCTAMER," & _
                "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA1 FROM PLANCUENTAS PLA WHERE P.CUENTAMERCADERIA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCTAMER," & _
                "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA2 FROM PLANCUENTAS PLA WHERE P.CUENTAVENTA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCTAVTA," & _
                "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA2 FROM PLANCUENTAS PLA WHERE P.CUENTAVENTA = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCTAVTA, " & _
                "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.NUMPLANCUENTA) AS CUENTA3 FROM PLANCUENTAS PLA WHERE P.CUENTACOSTO = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS NUMCTACOSTO, " & _
                "ISNULL(RTRIM(CAST((SELECT RTRIM(PLA.DESPLANCUENTA) AS DESCUENTA3 FROM PLANCUENTAS PLA WHERE P.CUENTACOSTO = PLA.CODPLANCUENTA AND PLA.CODEMPRESA = @EMPRE) AS VARCHAR(40))),'') AS DESCTACOSTO, " & _
                "ISNULL((SELECT ISNULL(PR.PRECIOVENTA,0) AS PRECIOVENTA FROM PRECIO PR, PRECIOPRIORIDAD PP WHERE P.CODPRODUCTO = PR.CODPRODUCTO AND PR.CODEMPRESA = @EMPRE AND PR.CODSUCURSAL = @SUCU AND PR.CODTIPOCLIENTE = @TIPOCLI AND PR.CODMONEDA = @MONEDAVENTA AND PR.CODPRIORIDAD = PP.CODPRIORIDAD AND PP.ORDEN = 1),0) AS PRECIOVENTA " & _
                "FROM PRODUCTOS P WHERE P.CODPRODUCTO = " & codigo_de_producto & " AND P.CODEMPRESA = " & codigo_empresa & ""
        da = New SqlDataAdapter(sql, cnn)
        ds = New DataSet
        ' There is no Catch here, so a failure during Fill propagates to the caller.
        Try
            da.Fill(ds)
        Finally
            ' Hands the connection to ser.Cerrar even when Fill throws, before the exception
            ' leaves the method.
            ser.Cerrar(cnn)
        End Try
        Return ds


    End Function

#End Region

End Class
