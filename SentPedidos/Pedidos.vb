' Data access for orders (pedidos), prices, product data and stock, plus export and import of
' orders as text files. All methods share one SqlConnection, one SqlCommand, one adapter and one
' sql string held in fields, so they are meant to be called one at a time. Each method passes the
' connection to ser.Abrir before it queries and to ser.Cerrar afterwards. ExportarPedidos writes
' each order as "#VERIFICAR", "#CABECERA" and "#DETALLE" lines holding SQL fragments.
' ImportarPedidos turns those lines back into one SQL batch and runs it inside a transaction.
Imports System.Data.SqlClient
Imports BD
Imports Funcion
Imports SentAuditoria
Public Class Pedidos

    ''' <summary>
    ''' Query text of the latest call, overwritten by every method.
    ''' </summary>
    Private sql As String
    Private cmd As SqlCommand
    Private dr As SqlDataReader
    Private da As SqlDataAdapter
    Private ser As New ABD
    Private sentFuncion As New Funcion.Funcion
    Private myTrans As SqlTransaction
    Private ds As DataSet
    Private sqlc As SqlConnection
    Private auditoria As New Auditoria

    ''' <summary>
    ''' Member tables reused across calls: each call clears the same instance before refilling it,
    ''' so a table returned earlier is emptied by the next call to the same method.
    ''' </summary>
    Dim dtCodigo, dtDescripcion, dtDetalle As DataTable
    Dim dtProducto As DataTable
    Dim dtIva As DataTable

    Sub New()
        ser = New ABD
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dtDetalle = New DataTable("DETALLE")
        dtProducto = New DataTable("PRODUCTO")
        dtIva = New DataTable("IVA")
        sqlc = New SqlConnection
        cmd = New SqlCommand
    End Sub

    ''' <summary>
    ''' Returns the PRECIO rows for one product and company, filtered by branch only when
    ''' codigo_sucursal is not 0. Nulls come back as 0 for the prices and list, and as '01/01/1900'
    ''' for the validity dates. If the query throws, the error text is shown in a MsgBox and the
    ''' function returns Nothing.
    ''' </summary>
    Public Function Producto_Precio(ByVal codigo_de_producto As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Long) As DataSet
        ser.Abrir(sqlc)
        da = New SqlDataAdapter
        sql = ""
        ' With a branch of 0, the second query drops the CODSUCURSAL filter and returns that
        ' product's prices for every branch of the company.
        If codigo_sucursal <> 0 Then
            sql = "DECLARE @EMPRE NUMERIC(9), @SUCU NUMERIC(9) " & _
            "SET @EMPRE = " & codigo_empresa & " " & _
            "SET @SUCU = " & codigo_sucursal & " " & _
            "SELECT PR.CODPRODUCTO, PR.CODTIPOCLIENTE, PR.CODPRIORIDAD, PR.CODMONEDA, ISNULL(PR.PRECIOVENTA,0) AS PRECIOVENTA,PR.CODSUCURSAL, ISNULL(PR.PRECIOPROMOCION,0) AS PRECIOPROMOCION,  " & _
            "ISNULL(PR.CODLISTA,0) AS CODLISTA, ISNULL(PR.VIGENCIADESDE,'01/01/1900') AS VIGENCIADESDE,  " & _
            "ISNULL(PR.VIGENCIAHASTA,'01/01/1900') AS VIGENCIAHASTA  " & _
            "FROM PRECIO PR " & _
            "WHERE PR.CODPRODUCTO = " & codigo_de_producto & " " & _
            "AND PR.CODEMPRESA = @EMPRE " & _
            "AND PR.CODSUCURSAL = @SUCU"
        Else
            sql = "DECLARE @EMPRE NUMERIC(9), @SUCU NUMERIC(9) " & _
            "SET @EMPRE = " & codigo_empresa & " " & _
            "SET @SUCU = " & codigo_sucursal & " " & _
            "SELECT PR.CODPRODUCTO, PR.CODTIPOCLIENTE, PR.CODPRIORIDAD, PR.CODMONEDA, ISNULL(PR.PRECIOVENTA,0) AS PRECIOVENTA, PR.CODSUCURSAL, ISNULL(PR.PRECIOPROMOCION,0) AS PRECIOPROMOCION,  " & _
            "ISNULL(PR.CODLISTA,0) AS CODLISTA, ISNULL(PR.VIGENCIADESDE,'01/01/1900') AS VIGENCIADESDE,  " & _
            "ISNULL(PR.VIGENCIAHASTA,'01/01/1900') AS VIGENCIAHASTA  " & _
            "FROM PRECIO PR " & _
            "WHERE PR.CODPRODUCTO = " & codigo_de_producto & " " & _
            "AND PR.CODEMPRESA = @EMPRE "
        End If

        Try
            da = New SqlDataAdapter(sql, sqlc)
            ds = New DataSet
            da.Fill(ds)
            ser.Cerrar(sqlc)

            Return ds
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Like Producto_Precio, but it only keeps prices from lists linked to the seller through
    ''' VENDEDORLISTAPRECIO whose quantity range holds cantidad. BETWEEN is inclusive at both ends:
    ''' cantidad 10 matches a row with 1 to 10 and also a row with 10 to 20. It does not match rows
    ''' whose CANTIDADDESDE or CANTIDADHASTA is NULL.
    ''' </summary>
    Public Function Producto_Precio_Vendedor(ByVal codigo_de_producto As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Long, ByVal codVendedor As Long, ByVal cantidad As Long) As DataSet
        ser.Abrir(sqlc)
        da = New SqlDataAdapter
        sql = ""
        If codigo_sucursal <> 0 Then
            sql = "DECLARE @EMPRE NUMERIC(9), @SUCU NUMERIC(9) " & _
            "SET @EMPRE = " & codigo_empresa & " " & _
            "SET @SUCU = " & codigo_sucursal & " " & _
            "SELECT PR.CODPRODUCTO, PR.CODTIPOCLIENTE, PR.CODPRIORIDAD, PR.CODMONEDA, ISNULL(PR.PRECIOVENTA,0) AS PRECIOVENTA,PR.CODSUCURSAL, ISNULL(PR.PRECIOPROMOCION,0) AS PRECIOPROMOCION,  " & _
            "ISNULL(PR.CODLISTA,0) AS CODLISTA, ISNULL(PR.VIGENCIADESDE,'01/01/1900') AS VIGENCIADESDE,  " & _
            "ISNULL(PR.VIGENCIAHASTA,'01/01/1900') AS VIGENCIAHASTA,  " & _
            "ISNULL(PR.CANTIDADDESDE, 0) AS CANTIDADDESDE, ISNULL(PR.CANTIDADHASTA, 0) AS CANTIDADHASTA " & _
            "FROM PRECIO PR " & _
            "INNER JOIN VENDEDORLISTAPRECIO VL ON VL.CODLISTA = PR.CODLISTA " & _
            "INNER JOIN VENDEDOR V ON V.CODVENDEDOR = VL.CODVENDEDOR " & _
            "WHERE PR.CODPRODUCTO = " & codigo_de_producto & " " & _
            "AND V.CODVENDEDOR = " & codVendedor & " " & _
            "AND " & cantidad & " BETWEEN PR.CANTIDADDESDE AND PR.CANTIDADHASTA " & _
            "AND PR.CODEMPRESA = @EMPRE " & _
            "AND PR.CODSUCURSAL = @SUCU"
        Else
            ' This branch selects the same columns except CANTIDADDESDE and CANTIDADHASTA, so
            ' callers reading those columns get them only when a branch is given.
            sql = "DECLARE @EMPRE NUMERIC(9), @SUCU NUMERIC(9) " & _
            "SET @EMPRE = " & codigo_empresa & " " & _
            "SET @SUCU = " & codigo_sucursal & " " & _
            "SELECT PR.CODPRODUCTO, PR.CODTIPOCLIENTE, PR.CODPRIORIDAD, PR.CODMONEDA, ISNULL(PR.PRECIOVENTA,0) AS PRECIOVENTA, PR.CODSUCURSAL, ISNULL(PR.PRECIOPROMOCION,0) AS PRECIOPROMOCION,  " & _
            "ISNULL(PR.CODLISTA,0) AS CODLISTA, ISNULL(PR.VIGENCIADESDE,'01/01/1900') AS VIGENCIADESDE,  " & _
            "ISNULL(PR.VIGENCIAHASTA,'01/01/1900') AS VIGENCIAHASTA  " & _
            "FROM PRECIO PR " & _
            "INNER JOIN VENDEDORLISTAPRECIO VL ON VL.CODLISTA = PR.CODLISTA " & _
            "INNER JOIN VENDEDOR V ON V.CODVENDEDOR = VL.CODVENDEDOR " & _
            "WHERE PR.CODPRODUCTO = " & codigo_de_producto & " " & _
            "AND V.CODVENDEDOR = " & codVendedor & " " & _
            "AND " & cantidad & " BETWEEN PR.CANTIDADDESDE AND PR.CANTIDADHASTA " & _
            "AND PR.CODEMPRESA = @EMPRE "
        End If


        Try
            da = New SqlDataAdapter(sql, sqlc)
            ds = New DataSet
            da.Fill(ds)
            ser.Cerrar(sqlc)

            Return ds
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Generic lookup: the table name and all three column names come from the caller and are
    ''' pasted into the query text. The number and description columns are right-trimmed under their
    ''' own names, and only rows with ORDEN = 1 for the company are returned. There is no Try here,
    ''' so errors reach the caller.
    ''' </summary>
    Public Function OrdenPrioridad(ByVal campo_Cod As String, ByVal campo_Num As String, ByVal campo_Des As String, _
         ByVal nombre_tabla As String, ByVal valor_empresa As Long) As DataSet
        ser.Abrir(sqlc)
        da = New SqlDataAdapter
        sql = ""
        sql = "SELECT  " & campo_Cod & " , rtrim(" & campo_Num & ") as " & campo_Num & " , rtrim(" & campo_Des & ") as  " & campo_Des & "  " & _
              "FROM " & nombre_tabla & "  " & _
              "WHERE CODEMPRESA = " & valor_empresa & "  " & _
              "AND ORDEN = 1"
        da = New SqlDataAdapter(sql, sqlc)
        ds = New DataSet
        da.Fill(ds)
        ser.Cerrar(sqlc)
        Return ds
    End Function

    ''' <summary>
    ''' Lists every CODPEDIDO of one company and branch into the shared dtCodigo table. Errors are
    ''' caught with no message, so the caller gets whatever rows were filled, possibly none.
    ''' </summary>
    Public Function RecorrerCodigo(ByVal codEmpresa As Long, ByVal SucCodigo As Long) As DataTable
        ser.Abrir(sqlc)
        dtCodigo.Rows.Clear()
        sql = ""
        sql = "SELECT CODPEDIDO " & _
              "FROM PEDIDO " & _
              "WHERE CODEMPRESA = " & codEmpresa
        sql = sql & " AND CODSUCURSAL = " & SucCodigo & " "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtCodigo)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtCodigo
    End Function

    ''' <summary>
    ''' Loads one order header with the names of its client, currency, seller, branch, voucher type,
    ''' price list and user. The INNER JOINs mean an order missing any of those related rows returns
    ''' no row at all. Style 103 formats FECHAPEDIDO as dd/mm/yyyy text.
    ''' </summary>
    Public Function RecorrerDescripcion(ByVal codPedido As Long, ByVal SucCodigo As Long) As DataTable
        ser.Abrir(sqlc)
        dtDescripcion.Rows.Clear()
        sql = ""

        ' VENTA joins the sale's voucher number and sale number with " - ". When no sale exists,
        ' the NULLs make the whole concatenation NULL and ISNULL turns it into an empty string. An
        ' order with several sales gives one header row per sale.
        sql = "SELECT P.CODPEDIDO, P.CODCLIENTE, P.CODMONEDA, P.CODCOMPROBANTE, P.CODSUCURSAL, " & _
              "CONVERT(VARCHAR(10), P.FECHAPEDIDO, 103) AS FECHAPEDIDO, " & _
              "P.TOTALEXENTA, P.TOTALGRAVADA, P.TOTALIVA, P.TOTALDESCUENTO, P.COTIZACION1, P.COTIZACION2, " & _
              "P.NUMPEDIDO, P.FECGRA, P.TIPOPEDIDO, P.MODALIDADPAGO, P.CODVENDEDOR, RTRIM(U.DESUSUARIO) AS USUARIO, RTRIM(VD.NUMVENDEDOR) AS NUMVENDEDOR, RTRIM(VD.DESVENDEDOR) AS DESVENDEDOR, " & _
              "RTRIM(C.NUMCLIENTE) AS NUMCLIENTE, (RTRIM(C.APELLIDO)+', ' + RTRIM(C.NOMBRE)) AS NOMBRECLIENTE, " & _
              "RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS DESMONEDA, " & _
              "RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " & _
              "RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, " & _
              "P.PORCENTAJEDESCUENTO, P.ESTADO, P.TIPOPRECIO, P.DIRENVIO, " & _
              " /*RTRIM(CP.NUMCONDICION) AS NUMCONDICION, P.CODCONDICION, RTRIM(CP.DESCONDICION) AS DESCONDICION, */ " & _
              "RTRIM(TL.NUMLISTA) AS NUMLISTA, P.CODLISTA, RTRIM(TL.DESLISTA) AS DESLISTA, " & _
              " ISNULL((RTRIM(TCV.NUMTIPOCOMPRO) + ' - ' + RTRIM(V.NUMVENTA)), '') AS VENTA " & _
              "FROM PEDIDO P " & _
              "INNER JOIN CLIENTES C ON P.CODCLIENTE = C.CODCLIENTE " & _
              "INNER JOIN MONEDA M ON P.CODMONEDA = M.CODMONEDA " & _
              "INNER JOIN VENDEDOR VD ON P.CODVENDEDOR = VD.CODVENDEDOR " & _
              "INNER JOIN SUCURSAL S ON P.CODSUCURSAL = S.CODSUCURSAL " & _
              "INNER JOIN TIPOCOMPROBANTE TC ON P.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
              " /*INNER JOIN CONDICIONPAGO CP ON P.CODCONDICION = CP.CODCONDICION */ " & _
              "INNER JOIN TIPOLISTA TL ON P.CODLISTA = TL.CODLISTA " & _
              " INNER JOIN USUARIO U ON U.CODUSUARIO = P.CODUSUARIO  " & _
              "LEFT OUTER JOIN VENTAS V ON V.CODPEDIDO = P.CODPEDIDO " & _
              "LEFT OUTER JOIN TIPOCOMPROBANTE TCV ON TCV.CODCOMPROBANTE = V.CODCOMPROBANTE " & _
              "WHERE P.CODPEDIDO = " & codPedido
        ' The branch filter is added after the order code, so an order code from another branch
        ' yields an empty table.
        sql = sql & " AND P.CODSUCURSAL = " & SucCodigo & " "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtDescripcion
    End Function

    ''' <summary>
    ''' Loads the lines of one order in LINEANUMERO order into dtDetalle. DESC is bracketed because
    ''' it is a SQL keyword. It is returned twice, as DESC and as DESCUENTOLINEA. The LEFT JOIN to
    ''' tipolista keeps lines without a price list, with CODLISTA 0 and NUMLISTA empty. The INNER
    ''' JOINs drop lines whose product or IVA row is missing.
    ''' </summary>
    Public Function RecorrerDetalle(ByVal codPedido As Long) As DataTable
        ser.Abrir(sqlc)
        dtDetalle.Rows.Clear()
        sql = ""
        sql = "SELECT V.CODPEDIDO, V.CODPRODUCTO, V.CANTIDADPEDIDO, " & _
              "ISNULL(V.COSTOPROMEDIO,0) AS COSTOPROMEDIO, " & _
              "V.PRECIOVENTABRUTO, V.PRECIOVENTANETO, V.PRECIOVENTALISTA, " & _
              "V.COSTOULTIMO, V.IVA, V.[DESC], V.PORCENCOMI, " & _
              "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO),'') AS DESPRODUCTO, P.CODMONEDA, P.CODIVA, I.COHEFICIENTE, V.[DESC] AS DESCUENTOLINEA, ISNULL(V.CODLISTA,0) AS CODLISTA, " & vbCrLf & _
              "ISNULL(T.NUMLISTA,'') AS NUMLISTA, ISNULL(V.CODPRODUCTOPROMOCION,0) AS CODPRODUCTOPROMOCION " & _
              "FROM PEDIDODETALLE V left outer join tipolista t on t.codlista = v.codlista " & _
              "INNER JOIN PRODUCTOS P ON V.CODPRODUCTO = P.CODPRODUCTO " & _
              "INNER JOIN IVA I ON I.CODIVA = P.CODIVA " & _
              "WHERE V.CODPEDIDO = " & codPedido & " order by v.LINEANUMERO"

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDetalle)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtDetalle
    End Function
    ''' <summary>
    ''' Returns one product's description, tax rate, coefficient, state and costs into dtProducto.
    ''' For products with CODLINEANEGOCIO = 2, ULTIMOCOSTO and COSTOPP come from that branch's
    ''' PRODUCTOSUCURSAL row, or 0 if the branch has none. Other products use the product-level
    ''' costs, with 0 for NULL.
    ''' </summary>
    Public Function ProductosDatos(ByVal codProducto As Long, ByVal codsucursal As Long) As DataTable
        ser.Abrir(sqlc)
        cmd.Connection = sqlc
        sql = ""
        sql = ""
        sql = "SELECT RTRIM(DESPRODUCTO) AS DESPRODUCTO, CODMONEDA, PORCENTAJEDESCUENTO, COSTOANTERIOR, /*ULTIMOCOSTO, " & _
              "ISNULL(COSTOPP, 0) AS COSTOPP, */ " & vbCrLf & vbCrLf & _
              " CASE " & vbCrLf & _
              "   WHEN P.CODLINEANEGOCIO = 2 THEN " & vbCrLf & _
              "     ISNULL((SELECT ISNULL(PS.ULTIMOCOSTOSUC,0) AS ULTIMOCOSTO " & vbCrLf & _
              "     FROM PRODUCTOSUCURSAL PS WHERE P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = " & codsucursal & "),0) " & vbCrLf & _
              "   ELSE " & vbCrLf & _
              "     ISNULL(P.ULTIMOCOSTO, 0) " & vbCrLf & _
              " END AS ULTIMOCOSTO, " & vbCrLf & _
              " CASE " & vbCrLf & _
              "   WHEN P.CODLINEANEGOCIO = 2 THEN " & vbCrLf & _
              "     ISNULL((SELECT ISNULL(PS.COSTOPPSUC,0) AS ULTIMOCOSTO " & vbCrLf & _
              "     FROM PRODUCTOSUCURSAL PS WHERE P.CODPRODUCTO = PS.CODPRODUCTO AND PS.CODSUCURSAL = " & codsucursal & "),0) " & vbCrLf & _
              "   ELSE " & vbCrLf & _
              "     ISNULL(P.COSTOPP, 0) " & vbCrLf & _
              " END AS COSTOPP, " & vbCrLf & _
              " " & vbCrLf & _
              "I.PORCENTAJEIVA, " & _
              "I.COHEFICIENTE, RTRIM(EP.NUMESTADOPRODUCTO) AS NUMESTADO, RTRIM(EP.DESESTADOPRODUCTO) AS DESESTADO " & _
              "FROM PRODUCTOS P INNER JOIN IVA I ON P.CODIVA = I.CODIVA " & _
              "INNER JOIN DESCUENTOPRODUCTO D ON P.CODDESCUENTO = D.CODDESCUENTO " & _
              "INNER JOIN ESTADOPRODUCTO EP ON EP.CODESTADOPRODUCTO = P.CODESTADOPRODUCTO " & _
              "WHERE CODPRODUCTO = " & codProducto & " "

        Try
            da = New SqlDataAdapter(sql, sqlc)
            ' Clear also drops the columns, so each Fill rebuilds the schema from this query.
            dtProducto.Clear()
            da.Fill(dtProducto)

            ser.Cerrar(sqlc)
        Catch ex As Exception

            MsgBox(ex.ToString)
        End Try

        Return dtProducto
    End Function

    ''' <summary>
    ''' Returns every IVA rate and coefficient of the company, with an extra IMPORTE column set to
    ''' 0.00 in every row.
    ''' </summary>
    Public Function IvaDatos(ByVal codEmpresa As Long) As DataTable
        ser.Abrir(sqlc)
        dtIva.Rows.Clear()
        sql = ""

        sql = "SELECT PORCENTAJEIVA, COHEFICIENTE, 0.00 AS IMPORTE " & _
              "FROM IVA " & _
              "WHERE CODEMPRESA = " & codEmpresa & ""

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtIva)
        Catch ex As Exception
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dtIva
    End Function
    ''' <summary>
    ''' Writes the company's orders that match condiciones to a ".ped" text file in direccion and
    ''' reports the outcome through mensaje. condiciones is appended right after the company code,
    ''' so it must be empty or start with a clause such as " AND ...". Each order produces a "#n"
    ''' counter line, a "#VERIFICAR" line and a "#CABECERA" line, followed by one "#DETALLE" line
    ''' per order line and a blank line.
    ''' </summary>
    Public Function ExportarPedidos(ByVal direccion As String, ByVal comprobante As String, ByVal codEmpresa As Long, _
                                    ByVal condiciones As String, ByRef mensaje As String) As Boolean

        Try
            ' The RichTextBox is only a text buffer: lines are appended to it, and SaveFile writes
            ' them out as plain text.
            Dim archivo As New Windows.Forms.RichTextBox
            Dim strLinea, NomArchivo As String
            Dim i, j As Integer
            archivo.Text = ""
            dtDescripcion.Clear()
            sql = "SELECT P.CODPEDIDO, P.CODMONEDA, P.CODUSUARIO, P.CODEMPRESA, P.CODSUCURSAL, " & vbCrLf & _
            "P.CODCLIENTE, P.CODCOMPROBANTE, RTRIM(P.NUMPEDIDO) AS NUMPEDIDO, P.NUMPEDIDOTIMBRADO, " & vbCrLf & _
            "P.FECHAPEDIDO, P.PORCENTAJEDESCUENTO, P.CODVENDEDOR, P.TIPOPEDIDO, " & vbCrLf & _
            "P.COTIZACION1, P.COTIZACION2, P.MODALIDADPAGO, " & vbCrLf & _
            "P.TOTALEXENTA, P.TOTALGRAVADA, P.TOTALIVA, P.TOTALDESCUENTO, " & vbCrLf & _
            "P.ESTADO, P.FECGRA, P.TIPOPRECIO, RTRIM(P.DIRENVIO) AS DIRENVIO, " & vbCrLf & _
            "P.COMISIONPROFESIONAL, P.CODCLIENTEPROFESIONAL, P.CODRUTA, P.CODCONDICION, P.CODLISTA, " & vbCrLf & _
            "P.CODCHOFER, P.PROMEDIOCOMISION " & vbCrLf
            sql = sql & "FROM PEDIDO P " & vbCrLf & _
            "INNER JOIN VENDEDOR V ON P.CODVENDEDOR = V.CODVENDEDOR " & vbCrLf & _
            "INNER JOIN TIPOCOMPROBANTE TC ON P.CODCOMPROBANTE = TC.CODCOMPROBANTE " & vbCrLf & _
            "WHERE P.CODEMPRESA = " & codEmpresa & condiciones
            ser.Abrir(sqlc)
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dtDescripcion)
            ' With no matching orders no file is written. The method still returns True and only
            ' the message changes.
            If dtDescripcion.Rows.Count = 0 Then
                mensaje = "No existen registros para la exportación"
                Return True
            End If

            ' These "#" header lines start with none of the three markers ImportarPedidos looks
            ' for, so the import ignores them.
            archivo.AppendText("#Archivo generado..." & vbCrLf)
            archivo.AppendText("#Exportación de Pedidos" & vbCrLf)
            archivo.AppendText("#Total de registros exportados = " & dtDescripcion.Rows.Count & vbCrLf)
            archivo.AppendText("#Fecha y hora de exportación = " & Now.ToString & vbCrLf)
            archivo.AppendText("#Comprobante seleccionado = " & comprobante & vbCrLf)
            archivo.AppendText(vbCrLf)

            For i = 0 To (dtDescripcion.Rows.Count - 1)
                dtDetalle.Clear()
                With dtDescripcion
                    archivo.AppendText("#" & (i + 1) & vbCrLf)
                    ' The #VERIFICAR text becomes the WHERE condition of an IF NOT EXISTS on
                    ' import. The #CABECERA values follow the INSERT INTO PEDIDO column list of
                    ' ImportarPedidos position by position: 31 values, starting with the @CODIGO
                    ' variable. NUMPEDIDO, FECHAPEDIDO, FECGRA and DIRENVIO are single-quoted.
                    ' COMISIONPROFESIONAL, CODCLIENTEPROFESIONAL, CODRUTA and CODCHOFER are
                    ' written as NULL.
                    archivo.AppendText("#VERIFICAR CODCOMPROBANTE = " & .Rows(i).Item("CODCOMPROBANTE") & _
                                       " AND NUMPEDIDO = " & .Rows(i).Item("NUMPEDIDO") & vbCrLf & _
                                       "#CABECERA VALUES (@CODIGO, " & .Rows(i).Item("CODMONEDA") & ", " & _
                                                    .Rows(i).Item("CODUSUARIO") & ", " & _
                                                .Rows(i).Item("CODEMPRESA") & ", " & _
                                                .Rows(i).Item("CODSUCURSAL") & ", " & _
                                                .Rows(i).Item("CODCLIENTE") & ", " & _
                                             .Rows(i).Item("CODCOMPROBANTE") & ", '" & _
                                                .Rows(i).Item("NUMPEDIDO") & "', " & _
                                                .Rows(i).Item("NUMPEDIDOTIMBRADO") & ", '" & _
                                                .Rows(i).Item("FECHAPEDIDO") & "', " & _
                                                decimalToSql(.Rows(i).Item("PORCENTAJEDESCUENTO")) & ", " & _
                                                .Rows(i).Item("CODVENDEDOR") & ", " & _
                                                .Rows(i).Item("TIPOPEDIDO") & ", " & _
                                                decimalToSql(.Rows(i).Item("COTIZACION1")) & ", " & _
                                                decimalToSql(.Rows(i).Item("COTIZACION2")) & ", " & _
                                                .Rows(i).Item("MODALIDADPAGO") & ", " & _
                                                decimalToSql(.Rows(i).Item("TOTALEXENTA")) & ", " & _
                                                decimalToSql(.Rows(i).Item("TOTALGRAVADA")) & ", " & _
                                                decimalToSql(.Rows(i).Item("TOTALIVA")) & ", " & _
                                                decimalToSql(.Rows(i).Item("TOTALDESCUENTO")) & ", " & _
                                                .Rows(i).Item("ESTADO") & ", '" & _
                                                .Rows(i).Item("FECGRA") & "', " & _
                                                .Rows(i).Item("TIPOPRECIO") & ", '" & _
                                                .Rows(i).Item("DIRENVIO") & "', NULL, NULL, NULL, " & _
                                                .Rows(i).Item("CODCONDICION") & ", " & _
                                                .Rows(i).Item("CODLISTA") & ", NULL, " & _
                                                decimalToSql(.Rows(i).Item("PROMEDIOCOMISION")) & ") " & vbCrLf)
                    ' Order lines are read with the same shared command, still inside the With
                    ' block because they need the current order's CODPEDIDO.
                    sql = " SELECT PD.CODPRODUCTO, PD.CODMONEDA, PD.CANTIDADPEDIDO, " & _
                    " PD.PRECIOVENTABRUTO, PD.PRECIOVENTANETO, PD.PRECIOVENTALISTA, PD.COSTOPROMEDIO, " & _
                    " PD.COSTOULTIMO, PD.IVA, PD.[DESC], PD.PORCENCOMI, PD.LINEANUMERO " & _
                    " FROM PEDIDODETALLE PD " & _
                    " WHERE PD.CODPEDIDO = " & .Rows(i).Item("CODPEDIDO") & " ORDER BY PD.LINEANUMERO "
                End With
                cmd.CommandText = sql
                da = New SqlDataAdapter(cmd)
                dtDetalle.Rows.Clear()
                da.Fill(dtDetalle)
                For j = 0 To (dtDetalle.Rows.Count - 1)
                    With dtDetalle
                        ' Thirteen values in the column order of the import's INSERT INTO
                        ' PEDIDODETALLE, with @CODIGO tying each line to the header inserted just
                        ' before it.
                        archivo.AppendText("#DETALLE VALUES (@CODIGO, " & .Rows(j).Item("CODPRODUCTO") & ", " & _
                                            .Rows(j).Item("CODMONEDA") & ", " & _
                                            decimalToSql(.Rows(j).Item("CANTIDADPEDIDO")) & ", " & _
                                            decimalToSql(.Rows(j).Item("PRECIOVENTABRUTO")) & ", " & _
                                        decimalToSql(.Rows(j).Item("PRECIOVENTANETO")) & ", " & _
                                        decimalToSql(.Rows(j).Item("PRECIOVENTALISTA")) & ", " & _
                                        decimalToSql(.Rows(j).Item("COSTOPROMEDIO")) & ", " & _
                                        decimalToSql(.Rows(j).Item("COSTOULTIMO")) & ", " & _
                                        decimalToSql(.Rows(j).Item("IVA")) & ", " & _
                                        decimalToSql(.Rows(j).Item("DESC")) & ", " & _
                                        decimalToSql(.Rows(j).Item("PORCENCOMI")) & ", " & _
                                        decimalToSql(.Rows(j).Item("LINEANUMERO")) & ")" & _
                                        vbCrLf)
                    End With
                Next
                archivo.AppendText(vbCrLf)
            Next

            ' A missing trailing backslash is added, so "C:\exp" and "C:\exp\" give the same
            ' folder.
            If Not direccion.EndsWith("\") Then
                direccion = direccion & "\"
            End If
            ' The file name is the voucher text, a dash, and the current date and time with "/"
            ' and ":" replaced by "-", since those characters cannot appear in Windows file names.
            NomArchivo = direccion & comprobante & "-" & Now.ToString.Replace("/", "-").Replace(":", "-") & ".ped"
            archivo.SaveFile(NomArchivo, Windows.Forms.RichTextBoxStreamType.PlainText)
            mensaje = "Proceso terminado" & vbCrLf & dtDescripcion.Rows.Count & " registros exportados"
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            mensaje = "Proceso no puede continuar"
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Reads a file written by ExportarPedidos and builds a single SQL batch from it. Each
    ''' #VERIFICAR line opens an IF NOT EXISTS ... BEGIN block, so an order whose voucher and number
    ''' already exist is skipped. Each #CABECERA line assigns a new CODPEDIDO and inserts the
    ''' header, and each #DETALLE line inserts a line for that code. The batch then adds the header
    ''' count to DETPC.ULTIMO for this ip. Everything runs in one transaction, which is rolled back
    ''' if anything fails.
    ''' </summary>
    Public Function ImportarPedidos(ByVal archivo As String, ByRef mensaje As String, ByVal ip As String) As Boolean
        Try
            Dim arch As New Windows.Forms.RichTextBox
            Dim strLinea, detaSql, sql, empcod, seccod, codComp As String
            Dim i, valor As Integer
            ' valor counts #CABECERA lines. It is the number reported and added to DETPC, whether
            ' or not the header's IF block inserts.
            detaSql = ""
            valor = 0
            With arch
                .LoadFile(archivo, Windows.Forms.RichTextBoxStreamType.PlainText)
                For i = 0 To (arch.Lines.Length - 1)
                    strLinea = .Lines.GetValue(i)
                    If strLinea.StartsWith("#VERIFICAR") Then
                        strLinea = strLinea.Replace("#VERIFICAR", "")
                        ' Only the first block declares @CODIGO. Every later #VERIFICAR closes the
                        ' previous block with END before opening its own, so each order's inserts
                        ' stay inside its own IF.
                        If detaSql = "" Then
                            detaSql = "DECLARE @CODIGO NUMERIC(9) " & vbCrLf & _
                            "IF NOT EXISTS(SELECT CODPEDIDO FROM PEDIDO WHERE " & strLinea & ")" & vbCrLf & _
                            "BEGIN " & vbCrLf
                        Else
                            detaSql = detaSql & "END " & vbCrLf & vbCrLf
                            detaSql = detaSql & "IF NOT EXISTS(SELECT CODPEDIDO FROM PEDIDO WHERE " & strLinea & ")" & vbCrLf & _
                            "BEGIN " & vbCrLf
                        End If
                    ElseIf strLinea.StartsWith("#CABECERA") Then
                        strLinea = strLinea.Replace("#CABECERA", "")
                        ' A local declared inside a loop without an initializer keeps its value
                        ' between iterations in Visual Basic. So this test is true only for the
                        ' first #CABECERA, and empcod, seccod and codComp come from the first
                        ' order in the file.
                        Dim consulta() As String
                        If consulta Is Nothing Then
                            ' The split gives index 0 " VALUES (@CODIGO", then currency, user,
                            ' company, branch, client and voucher. So indexes 3, 4 and 6 are
                            ' company, branch and voucher, matching the order ExportarPedidos
                            ' writes them in.
                            consulta = strLinea.Split(",")
                            empcod = consulta(3).Trim
                            seccod = consulta(4).Trim
                            codComp = consulta(6).Trim
                        End If
                        ' New code = highest CODPEDIDO + 1, or 1 on an empty table. With codes up
                        ' to 57, the first imported order gets 58 and the next 59, because each
                        ' SET runs after the previous INSERT.
                        detaSql = detaSql & "SET @CODIGO = (SELECT ISNULL(MAX(CODPEDIDO), 0) + 1 FROM PEDIDO) " & _
                        vbCrLf & "INSERT INTO PEDIDO(CODPEDIDO, CODMONEDA, CODUSUARIO, CODEMPRESA, CODSUCURSAL, CODCLIENTE, " & _
                                        "CODCOMPROBANTE, NUMPEDIDO, NUMPEDIDOTIMBRADO, FECHAPEDIDO, PORCENTAJEDESCUENTO, " & _
                                        "CODVENDEDOR, TIPOPEDIDO, COTIZACION1, COTIZACION2, MODALIDADPAGO, " & _
                                        "TOTALEXENTA, TOTALGRAVADA, TOTALIVA, TOTALDESCUENTO, ESTADO, FECGRA, " & _
                                        "TIPOPRECIO, DIRENVIO, COMISIONPROFESIONAL, CODCLIENTEPROFESIONAL, CODRUTA, " & _
                                        "CODCONDICION, CODLISTA, CODCHOFER, PROMEDIOCOMISION) " & strLinea & vbCrLf
                        ' Imported headers are forced to ESTADO = 1, whatever state the file
                        ' carried.
                        detaSql = detaSql & "UPDATE PEDIDO SET ESTADO = 1 WHERE CODPEDIDO = @CODIGO " & vbCrLf
                        valor += 1
                    ElseIf strLinea.StartsWith("#DETALLE") Then
                        strLinea = strLinea.Replace("#DETALLE", "")
                        detaSql = detaSql & "INSERT INTO PEDIDODETALLE(CODPEDIDO, CODPRODUCTO, CODMONEDA, CANTIDADPEDIDO, " & _
                                            "PRECIOVENTABRUTO, PRECIOVENTANETO, PRECIOVENTALISTA, COSTOPROMEDIO, COSTOULTIMO, " & _
                                            "IVA, [DESC], PORCENCOMI, LINEANUMERO) " & strLinea & vbCrLf
                    End If
                    ' The END is added on the last line of the file, whatever that line holds, so
                    ' it closes the last IF block. A file with no #VERIFICAR line still gets this
                    ' END.
                    If i = (arch.Lines.Length - 1) Then
                        detaSql = detaSql & "END" & vbCrLf
                    End If
                Next
                ' The IP comes in as the @IP parameter. Company, branch and voucher come from the
                ' first header read, so a file with no #CABECERA line fails here and the import
                ' returns False.
                detaSql = detaSql & "UPDATE DETPC SET ULTIMO = ULTIMO + " & valor & " WHERE IP = @IP" & _
                          " AND       CODEMPRESA = " & empcod & _
                          " AND  " & vbTab & "   CODSUCURSAL = " & seccod & _
                          " AND       CODCOMPROBANTE = " & codComp
                ser.Abrir(sqlc)
                ' The named transaction lets the Catch roll back under the same name. All orders
                ' in the file are either committed together or not at all.
                myTrans = sqlc.BeginTransaction(IsolationLevel.ReadCommitted, "InsertarPedido")
                cmd.Connection = sqlc
                cmd.Transaction = myTrans
                cmd.CommandText = detaSql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@IP", ip)
                cmd.ExecuteNonQuery()
                myTrans.Commit()
            End With
            mensaje = "Proceso terminado" & vbCrLf & valor & " registros importados"
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            ' Rollback is attempted only when a transaction was started and still has its
            ' connection. A failure while reading or parsing the file happens before
            ' BeginTransaction.
            If myTrans IsNot Nothing AndAlso myTrans.Connection IsNot Nothing Then
                myTrans.Rollback("InsertarPedido")
            End If
            mensaje = "Archivo no válido"
            Return False
        Finally
            ser.Cerrar(sqlc)
        End Try
    End Function
    ''' <summary>
    ''' Turns a decimal into SQL literal text by taking its current-culture string, removing dots
    ''' and turning commas into dots. Under a culture with a comma decimal separator, 12,50 becomes
    ''' "12.50". Callers pass row items, which Visual Basic converts to Decimal before the call.
    ''' </summary>
    Private Function decimalToSql(ByVal valor As Decimal) As String

        Dim aux As String = valor.ToString()
        aux = aux.Replace(".", "").Replace(",", ".")
        Return aux

    End Function

    ''' <summary>
    ''' Returns the product's price rows for a company into a new table on each call. With opcion 0
    ''' it also includes branch, priority and list details. Any other value returns the shorter set
    ''' of list, currency and prices. PRECIOBRUTO is PRECIOVENTA times the product's IVA
    ''' coefficient: a price of 100 with a coefficient of 1.10 gives 110.
    ''' </summary>
    Public Function CargarPrecio(ByVal codigo_de_busqueda As Long, ByVal canDecimales As Integer, ByVal empcodigo As Long, Optional ByVal opcion As Integer = 0) As DataTable

        Dim dt As New DataTable("LISTAPRECIO")
        dt.Rows.Clear()
        ser.Abrir(sqlc)
        If opcion = 0 Then
            sql = ""
            sql = "SELECT PR.CODLISTA AS CODTIPOCLIENTE, " & _
                    " RTRIM(TC.NUMLISTA), RTRIM(TC.DESLISTA) AS LISTAPRECIO, " & _
                    " PR.CODSUCURSAL,RTRIM(S.NUMSUCURSAL) + '-' + RTRIM(S.DESSUCURSAL) AS NUMSUCURSAL, " & _
                    " PR.CODMONEDA, RTRIM(M.NUMMONEDA), RTRIM(M.DESMONEDA) AS MONEDA, " & _
                    " RTRIM(TC.NUMLISTA) + ' - ' + RTRIM(TC.DESLISTA) AS NUMTIPOCLIENTE, " & _
                    " RTRIM(M.NUMMONEDA) + ' - ' + RTRIM(M.DESMONEDA) AS NUMMONEDA, " & _
                    " PR.CODPRIORIDAD,RTRIM(PP.NUMPRIORIDAD), RTRIM(PP.DESPRIORIDAD) AS PRIORIDAD, " & _
                    " PR.CODPRODUCTO,RTRIM(PO.CODIGOBARRA) AS CODIGOBARRA,RTRIM(PO.DESPRODUCTO) AS DESPRODUCTO, " & _
                    " PR.CODUSUARIO, PR.CODEMPRESA, PR.PRECIOVENTA AS PRECIOVENTA, " & _
                    " RTRIM(PP.NUMPRIORIDAD) + ' - ' + RTRIM(PP.DESPRIORIDAD) AS NUMPRIORIDAD, " & _
                    " PR.PRECIOVENTA AS PRECIONETO, PR.PRECIOVENTA * I.COHEFICIENTE  AS PRECIOBRUTO, PR.FECGRA, PR.CODLISTA " & _
                 " FROM PRECIO PR " & _
                 " INNER JOIN SUCURSAL S ON PR.CODSUCURSAL = S.CODSUCURSAL " & _
                 " INNER JOIN MONEDA M ON PR.CODMONEDA = M.CODMONEDA " & _
                 " INNER JOIN PRECIOPRIORIDAD PP ON PR.CODPRIORIDAD = PP.CODPRIORIDAD " & _
                 " INNER JOIN PRODUCTOS PO ON PR.CODPRODUCTO  = PO.CODPRODUCTO " & _
                 " INNER JOIN IVA I  ON PO.CODIVA = I.CODIVA  " & _
                 " LEFT OUTER JOIN TIPOLISTA TC ON PR.CODLISTA = TC.CODLISTA " & _
                 " WHERE PR.CODPRODUCTO = " & codigo_de_busqueda & " AND PR.CODEMPRESA = " & empcodigo & " "
        Else
            sql = ""
            sql = " SELECT ISNULL(RTRIM(TC.NUMLISTA),'') + ' - ' + ISNULL(RTRIM(TC.DESLISTA),'') AS LISTA, " & _
                 " PR.CODMONEDA AS CODMONEDA, RTRIM(M.NUMMONEDA) AS NUMMONEDA, RTRIM(M.DESMONEDA) AS MONEDA, " & _
                 " PR.PRECIOVENTA AS PRECIOVENTA, PR.PRECIOVENTA * I.COHEFICIENTE  AS PRECIOBRUTO " & _
                 " FROM PRECIO PR " & _
                 " INNER JOIN MONEDA M ON PR.CODMONEDA = M.CODMONEDA " & _
                 " INNER JOIN PRODUCTOS PO ON PR.CODPRODUCTO  = PO.CODPRODUCTO " & _
                 " INNER JOIN IVA I  ON PO.CODIVA = I.CODIVA  " & _
                 " LEFT OUTER JOIN TIPOLISTA TC ON PR.CODLISTA = TC.CODLISTA " & _
                 " WHERE PR.CODPRODUCTO = " & codigo_de_busqueda & " AND PR.CODEMPRESA = " & empcodigo & " "
        End If

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dt)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Returns each branch holding a non-zero stock of the product, including negative amounts,
    ''' sorted by branch number. A new table is built on each call. Only codigo_de_busqueda filters
    ''' the query.
    ''' </summary>
    Public Function CargarExistencia(ByVal codigo_de_busqueda As Long, ByVal canDecimales As Integer, ByVal empcodigo As Long, Optional ByVal opcion As Integer = 0) As DataTable

        Dim dt As New DataTable("EXISTENCIA")
        dt.Rows.Clear()
        ser.Abrir(sqlc)

        sql = ""
        sql = " SELECT RTRIM(S.NUMSUCURSAL) + '-' + " & _
         " RTRIM(S.DESSUCURSAL) AS SUCURSAL, ISNULL(PS.CANTIDAD,0) AS CANTIDAD " & _
         " FROM PRODUCTOSUCURSAL PS " & _
         " INNER JOIN SUCURSAL S ON PS.CODSUCURSAL = S.CODSUCURSAL " & _
         " WHERE PS.CODPRODUCTO = " & codigo_de_busqueda & " AND PS.CANTIDAD <> 0 " & _
         " ORDER BY S.NUMSUCURSAL "

        Try
            cmd.Connection = sqlc
            cmd.CommandText = sql
            da = New SqlDataAdapter(cmd)
            da.Fill(dt)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(sqlc)
        End Try

        Return dt
    End Function

End Class
