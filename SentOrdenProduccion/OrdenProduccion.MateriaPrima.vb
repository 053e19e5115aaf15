Imports System.Data.SqlClient

''' <summary>
''' The production order as the screen OrdenProduccion keeps it: its lines (products) and raw
''' materials without a branch or a formula, saved and deleted through Insertar and Eliminar with
''' the branch that the raw materials come out of; the recipe of a product, the raw materials of a
''' saved order, the products of a reference and a product's stock in a branch.
''' </summary>
Partial Public Class OrdenProduccion

    ''' <summary>
    ''' Saves a new order of the screen's lines: each product with its active formula, each raw
    ''' material out of depSalida (the order's branch when 0). The number is the voucher's next one
    ''' for the order's branch, as Insertar gives it.
    ''' </summary>
    Public Function Insertar(ByVal codSucursal As Long, ByVal codComprobante As Long, ByVal codProveedor As Long, ByVal fecha As String, ByVal observacion As String,
                             ByVal codMoneda As Long, ByVal cotizacion1 As String, ByVal cotizacion2 As String, ByVal dtProductos As DataTable, ByVal dtMateriaPrima As DataTable,
                             ByVal codigo_ip As String, ByVal codUsuario As Long, ByVal codEmpresa As Long, ByVal depSalida As Long, ByVal numero As String) As Boolean
        Dim productos As DataTable = dtProductos.Copy()
        If Not productos.Columns.Contains("CODFORMULA") Then productos.Columns.Add("CODFORMULA", GetType(Long))
        For Each fila As DataRow In productos.Rows
            fila("CODFORMULA") = funcion.Validar_Tabla("CODFORMULA", "PRODUCCIONFORMULA", "ESTADO = 1 AND CODPRODUCTO", fila("CODPRODUCTO"), codEmpresa)
        Next
        Return Insertar(codSucursal, codSucursal, codComprobante, codProveedor, fecha, observacion, codMoneda, cotizacion1, cotizacion2, productos,
                        DeSucursal(dtMateriaPrima, If(depSalida = 0, codSucursal, depSalida)), codigo_ip, codUsuario, codEmpresa) > 0
    End Function

    ''' <summary>
    ''' Deletes the order, giving back the raw materials to depSalida (the order's branch when 0), as
    ''' Insertar took them; recorded under the order's company and user.
    ''' </summary>
    Public Function Eliminar(ByVal codOrden As Long, ByVal codSucursal As Long, ByVal dtMateriaPrima As DataTable, ByVal dtProductos As DataTable, ByVal depSalida As Long) As Boolean
        Dim orden As DataTable = Consulta("SELECT NUMEROOP, CODCOMPROBANTE, CODPROVEEDOR, CONVERT(VARCHAR(10), FECHAOP, 103) AS FECHA, ISNULL(OBSERVACION, '') AS OBSERVACION, " &
            "CODMONEDA, COTIZACION1, COTIZACION2, CODUSUARIO, CODEMPRESA FROM ORDENPRODUCCION WHERE CODORDENPRODUCCION = @ORDEN", "@ORDEN", codOrden)
        If orden.Rows.Count = 0 Then Return False
        Dim o As DataRow = orden.Rows(0)
        Return Eliminar(codOrden, CStr(o("NUMEROOP")), codSucursal, o("CODCOMPROBANTE"), o("CODPROVEEDOR"), CStr(o("FECHA")), CStr(o("OBSERVACION")), o("CODMONEDA"),
                        CStr(o("COTIZACION1")), CStr(o("COTIZACION2")), dtProductos, DeSucursal(dtMateriaPrima, If(depSalida = 0, codSucursal, depSalida)),
                        "", o("CODUSUARIO"), o("CODEMPRESA"))
    End Function

    ''' <summary>The raw materials given, each out of the branch given (CODSUCURSAL).</summary>
    Private Shared Function DeSucursal(ByVal materiaPrima As DataTable, ByVal codSucursal As Long) As DataTable
        Dim copia As DataTable = materiaPrima.Copy()
        If Not copia.Columns.Contains("CODSUCURSAL") Then copia.Columns.Add("CODSUCURSAL", GetType(Long))
        For Each fila As DataRow In copia.Rows
            fila("CODSUCURSAL") = codSucursal
        Next
        Return copia
    End Function

    ''' <summary>The recipe of one unit of the product (DsMateriaPrima of a quantity of 1), its raw materials' average cost as COSTOPP.</summary>
    Public Function DsMateriaPrima(ByVal codigo_producto As Long, ByVal codigo_Sucursal As Long, ByVal codEmpresa As Long) As DataTable
        Dim receta As DataTable = DsMateriaPrima(codigo_producto, codigo_Sucursal, codEmpresa, "1").Copy()
        receta.Columns.Add("COSTOPP", GetType(Decimal), "COSTOPROMEDIO")
        Return receta
    End Function

    ''' <summary>
    ''' The raw materials of a saved order as the screen's table (dtMateriaPrima) holds them, each
    ''' with its product's line (LINN) and the order's currency: those of the product given (tipo 1)
    ''' or all (tipo 2).
    ''' </summary>
    Public Function DsRecorrerMateriaPrima(ByVal codigo_producto As Long, ByVal codOrden As Long, ByVal tipo As Integer) As DataTable
        Dim materiaPrima As DataTable = Consulta("SELECT MT.CODLINEA AS LIN, ISNULL(OD.CODLINEA, 0) AS LINN, MT.CODPRODUCTOMATERIAPRIMA AS CODPRODUCTO, " &
            "RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS PRODUCTO, MT.CANTIDAD, MT.COSTO, MT.COSTO AS COSTOPP, MT.CANTIDAD * MT.COSTO AS TOTAL, " &
            "U.CODMEDIDA, RTRIM(U.DESMEDIDA) AS DESMEDIDA, OP.CODMONEDA, MT.CODSUCURSAL " &
            "FROM ORDENPRODUCCIONMATERIAPRIMA MT INNER JOIN ORDENPRODUCCION OP ON OP.CODORDENPRODUCCION = MT.CODORDENPRODUCCION " &
            "INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = MT.CODPRODUCTOMATERIAPRIMA INNER JOIN UNIDADMEDIDA U ON U.CODMEDIDA = P.CODMEDIDA " &
            "LEFT JOIN ORDENPRODUCCIONDETALLE OD ON OD.CODORDENPRODUCCION = MT.CODORDENPRODUCCION AND OD.CODPRODUCTO = MT.CODPRODUCTO " &
            "WHERE MT.CODORDENPRODUCCION = @ORDEN AND (@TIPO = 2 OR MT.CODPRODUCTO = @PRODUCTO) ORDER BY OD.CODLINEA, MT.CODLINEA",
            "@ORDEN", codOrden, "@TIPO", tipo, "@PRODUCTO", codigo_producto)
        materiaPrima.TableName = "dtMateriaPrima"
        Return materiaPrima
    End Function

    ''' <summary>The company's products of the reference (CODIGOORIGINAL) that an active formula makes, with their average cost.</summary>
    Public Function drDetalleProducto(ByVal referencia As String, ByVal codEmpresa As Long) As DataTable
        Return Consulta("SELECT P.CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, RTRIM(P.DESPRODUCTO) AS DESPRODUCTO, ISNULL(P.COSTOPP, 0) AS COSTOPP " &
            "FROM PRODUCTOS P WHERE P.CODIGOORIGINAL = @REFERENCIA AND P.CODEMPRESA = @EMPRESA " &
            "AND EXISTS (SELECT 1 FROM PRODUCCIONFORMULA PF WHERE PF.CODPRODUCTO = P.CODPRODUCTO AND PF.ESTADO = 1) ORDER BY P.CODIGOBARRA",
            "@REFERENCIA", If(referencia, ""), "@EMPRESA", codEmpresa)
    End Function

    ''' <summary>The product's stock in the branch (0 when the branch has none of it).</summary>
    Public Function StockDeProd(ByVal codigo_producto As Long, ByVal codigo_Sucursal As Long, ByVal codEmpresa As Long) As Decimal
        Dim stock As DataTable = Consulta("SELECT ISNULL(SUM(PS.CANTIDAD), 0) AS STOCK FROM PRODUCTOSUCURSAL PS INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PS.CODPRODUCTO " &
            "WHERE PS.CODPRODUCTO = @PRODUCTO AND PS.CODSUCURSAL = @SUCURSAL AND P.CODEMPRESA = @EMPRESA",
            "@PRODUCTO", codigo_producto, "@SUCURSAL", codigo_Sucursal, "@EMPRESA", codEmpresa)
        Return If(stock.Rows.Count = 0, 0D, CDec(stock.Rows(0)("STOCK")))
    End Function

    ''' <summary>The rows of a query with its parameters given as pairs (name, value); an empty table and a message on error.</summary>
    Private Function Consulta(ByVal consultaSql As String, ByVal ParamArray parametros() As Object) As DataTable
        Dim tabla As New DataTable
        Dim cn As New SqlConnection
        ser.Abrir(cn)
        Try
            Dim comando As New SqlCommand(consultaSql, cn)
            For i As Integer = 0 To parametros.Length - 2 Step 2
                comando.Parameters.AddWithValue(CStr(parametros(i)), parametros(i + 1))
            Next
            Call New SqlDataAdapter(comando).Fill(tabla)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(cn)
        End Try
        Return tabla
    End Function

End Class
