' Lists the records referenced by a company's business documents whose account column
' (CODPLANCUENTA, CUENTAMERCADERIA, CUENTACOSTO, CUENTAVENTA and the like) is still NULL, so they
' can be shown as gaps to fill. Nearly every Verifica method follows the same path: it gets a
' connection from a new BD.ABD, builds one SELECT by concatenating the company code and a
' caller-supplied SQL fragment, fills a fresh DataTable with NUMERO and DESCRIPCION columns, and
' hands the connection back to Cerrar in Finally. Modulos follows the same pattern but returns a
' DataSet of module codes and names. All methods write the shared instance fields ser, cnn, da, dt
' and sql, so calls on one instance must not overlap. VerificaProductosCuentaCostoVenta reads sql
' and dt as an earlier call left them.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Imports System.Data
Imports System.Math
Public Class VerificaCuentasContables
    ''' <summary>
    ''' Replaced by a new BD.ABD at the start of each method. Its Abrir returns the SqlConnection
    ''' the query runs on, and its Cerrar receives that connection back in every Finally block.
    ''' </summary>
    Dim ser As BD.ABD
    Dim sentFuncion As New Funcion.Funcion
    Dim cnn As SqlClient.SqlConnection
    ''' <summary>
    ''' Created once per instance and used only by Modulos, which resets its Connection and
    ''' CommandText on every call.
    ''' </summary>
    Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand
    Dim myTrans As SqlClient.SqlTransaction
    Dim dr As SqlClient.SqlDataReader
    Dim da As SqlClient.SqlDataAdapter
    ''' <summary>
    ''' Holds the table each Verifica method builds and returns. Each call replaces it with a new
    ''' DataTable, so a table handed out earlier keeps its rows after later calls.
    ''' VerificaProductosCuentaCostoVenta is the exception: it fills whatever table is already
    ''' stored here.
    ''' </summary>
    Dim dt As DataTable
    ''' <summary>
    ''' Holds the last query text built by any method. It stays set after the call returns, and
    ''' VerificaProductosCuentaCostoVenta relies on that.
    ''' </summary>
    Dim sql As String

    ''' <summary>
    ''' Returns a DataSet whose table lists DESMODULO and CODMODULO for the company's modules that
    ''' have at least one MOVIASIENTO row of the same company also meeting Condicion. Condicion is
    ''' spliced inside the subquery just before its closing parenthesis. It must therefore be empty
    ''' or begin with AND, and there M means MOVIASIENTO, not MODULOS.
    ''' </summary>
    Public Function Modulos(ByVal codempresa As Long, ByVal Condicion As String) As DataSet
        Dim ds As New DataSet
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        cnn = ser.Abrir

        da = New SqlClient.SqlDataAdapter()
        sql = ""

        ' With codempresa = 4 and an empty Condicion, the text ends in "WHERE M.CODEMPRESA = 4 )
        ' AND M.CODEMPRESA = 4". The first test filters the MOVIASIENTO rows inside the subquery
        ' and the second filters the outer MODULOS rows. The inner joins to SISTEMAS drop any
        ' module or movement whose CODSISTEMAS has no SISTEMAS row.
        sql = " SELECT RTRIM(M.DESMODULO) AS DESMODULO, M.CODMODULO AS CODMODULO " & _
              " FROM MODULOS M " & _
              " INNER JOIN SISTEMAS S ON M.CODSISTEMAS = S.CODSISTEMAS " & _
              " WHERE M.CODMODULO IN (SELECT DISTINCT(M.CODMODULO)" & _
              " FROM MOVIASIENTO M INNER JOIN SISTEMAS S ON M.CODSISTEMAS = S.CODSISTEMAS " & _
              " WHERE M.CODEMPRESA = " & codempresa & " " & _
              Condicion & ") " & _
              " AND M.CODEMPRESA =  " & codempresa & " "

        Try
            ' The command object outlives each call, so it must be pointed at the connection just
            ' obtained; the previous call's connection was already handed to Cerrar.
            cmd.Connection = cnn
            cmd.CommandText = sql
            da = New SqlClient.SqlDataAdapter(cmd)
            ' Fill adds one table to ds. If the query fails, the exception is caught and not
            ' reported, and the caller receives a DataSet with no tables, so reading ds.Tables(0)
            ' would then throw.
            da.Fill(ds)
        Catch ex As Exception
        Finally
            ' Runs whether or not Fill succeeded, so the connection is handed back even when the
            ' query fails.
            ser.Cerrar(cnn)
        End Try

        Return ds
    End Function

    ''' <summary>
    ''' Lists each customer once, as NUMCLIENTE and "APELLIDO NOMBRE", when the customer appears on
    ''' at least one VENTAS row of the company and has a NULL CODPLANCUENTA. condiciones is appended
    ''' after the company test, so it must be empty or begin with AND, and it may refer to the
    ''' aliases V, S and CL.
    ''' </summary>
    Public Function VerificaClientes(ByVal codEmpresa As Long, ByVal condiciones As String) As DataTable
        dt = New DataTable("dt")
        dt.Rows.Clear()
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""

        ' The comma-separated tables act as inner joins, so a sale whose CODSUCURSAL has no
        ' SUCURSAL row is left out. For codEmpresa = 12 and condiciones = " AND S.CODSUCURSAL =
        ' 3", the text ends with "V.CODEMPRESA = 12  AND S.CODSUCURSAL = 3". Under SQL Server's
        ' default concatenation setting, a NULL APELLIDO or NOMBRE makes DESCRIPCION NULL.
        sql = "SELECT DISTINCT RTRIM(CL.NUMCLIENTE) AS NUMERO, " & _
              "(RTRIM(CL.APELLIDO) + ' ' + RTRIM(CL.NOMBRE)) AS DESCRIPCION " & _
              "FROM VENTAS V, SUCURSAL S, CLIENTES CL WHERE V.CODCLIENTE = CL.CODCLIENTE " & _
              "AND V.CODSUCURSAL = S.CODSUCURSAL AND CL.CODPLANCUENTA IS NULL " & _
              "AND V.CODEMPRESA = " & codEmpresa & " " & condiciones

        Try

            da = New SqlDataAdapter(sql, cnn)
            da.Fill(dt)
        Catch ex As Exception
            ' Unlike most of the other methods, this one passes the query error on to the caller
            ' after Finally has closed the connection. A bare Throw keeps the original stack
            ' trace.
            Throw
        Finally
            ser.Cerrar(cnn)
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Lists voucher types (NUMTIPOCOMPRO, DESCOMPROBANTE) with a NULL CODPLANCUENTA that are used
    ''' by company sales whose ESTADO is not 5. Sales with a NULL ESTADO are excluded as well,
    ''' because "&lt;&gt; 5" is not true for NULL.
    ''' </summary>
    Public Function VerificaComprobantesVentas(ByVal codEmpresa As Long, ByVal condiciones As String) As DataTable
        dt = New DataTable("dt")
        dt.Rows.Clear()
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""

        ' Complements VerificaComprobantesVentasClientes, which takes ESTADO = 5. A voucher type
        ' used by sales of both kinds can appear in both results, and sales with a NULL ESTADO
        ' appear in neither.
        sql = "SELECT DISTINCT RTRIM(TC.NUMTIPOCOMPRO) AS NUMERO, RTRIM(TC.DESCOMPROBANTE) AS DESCRIPCION " & _
              "FROM VENTAS V, SUCURSAL S, TIPOCOMPROBANTE TC WHERE V.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
              "AND V.CODSUCURSAL = S.CODSUCURSAL AND TC.CODPLANCUENTA IS NULL AND V.ESTADO <> 5 " & _
              "AND V.CODEMPRESA = " & codEmpresa & " " & condiciones

        Try

            da = New SqlDataAdapter(sql, cnn)
            ' Any query error is caught and not reported. The method then returns the table empty,
            ' the same result it gives when no voucher type lacks an account.
            dt.Rows.Clear()
            da.Fill(dt)
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Same check as VerificaComprobantesVentas, but only for sales with ESTADO = 5 and only for
    ''' voucher types whose OTROS equals 0. A type with OTROS NULL or nonzero never appears here.
    ''' </summary>
    Public Function VerificaComprobantesVentasClientes(ByVal codEmpresa As Long, ByVal condiciones As String) As DataTable
        dt = New DataTable("dt")
        dt.Rows.Clear()
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""

        ' The OTROS test sits on the voucher type TC, not on the sale, so it removes whole types
        ' regardless of which sales use them.
        sql = "SELECT DISTINCT RTRIM(TC.NUMTIPOCOMPRO) AS NUMERO, RTRIM(TC.DESCOMPROBANTE) AS DESCRIPCION " & _
              "FROM VENTAS V, SUCURSAL S, TIPOCOMPROBANTE TC WHERE V.CODCOMPROBANTE = TC.CODCOMPROBANTE AND TC.OTROS=0 " & _
              "AND V.CODSUCURSAL = S.CODSUCURSAL AND TC.CODPLANCUENTA IS NULL AND V.ESTADO = 5 " & _
              "AND V.CODEMPRESA = " & codEmpresa & " " & condiciones

        Try

            da = New SqlDataAdapter(sql, cnn)
            dt.Rows.Clear()
            da.Fill(dt)
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Lists each product (CODIGOBARRA, DESPRODUCTO) sold on company sales with ESTADO = 0 whose
    ''' product-level CUENTAVENTA is NULL. A product on many such sales appears once, because
    ''' DISTINCT collapses the rows.
    ''' </summary>
    Public Function VerificaProductosVentas(ByVal codEmpresa As Long, ByVal condiciones As String) As DataTable
        dt = New DataTable("dt")
        dt.Rows.Clear()
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""

        ' The join through VENTASDETALLE yields one row per detail line before DISTINCT runs.
        ' condiciones may refer to V, S, VD and P.
        sql = "SELECT DISTINCT RTRIM(P.CODIGOBARRA) AS NUMERO, RTRIM(P.DESPRODUCTO) AS DESCRIPCION " & _
              "FROM VENTAS V, SUCURSAL S, VENTASDETALLE VD, PRODUCTOS P " & _
              "WHERE V.CODVENTA = VD.CODVENTA AND V.CODSUCURSAL = S.CODSUCURSAL " & _
              "AND VD.CODPRODUCTO = P.CODPRODUCTO AND P.CUENTAVENTA  IS NULL " & _
              "AND V.ESTADO = 0 AND V.CODEMPRESA = " & codEmpresa & " " & condiciones

        Try

            da = New SqlDataAdapter(sql, cnn)
            dt.Rows.Clear()
            da.Fill(dt)
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try

        Return dt
    End Function
    ''' <summary>
    ''' Lists products consumed as raw material by the company's production orders whose
    ''' CUENTAMERCADERIA is NULL. The product is reached through OPM.CODPRODUCTOMATERIAPRIMA, so
    ''' only the material lines' products are checked.
    ''' </summary>
    Public Function VerificaCuentaMercaderiaProductosOrdenProduccion(ByVal codEmpresa As Long, ByVal condiciones As String) As DataTable
        dt = New DataTable("dt")
        dt.Rows.Clear()
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""

        ' The company test is on the order header OP. condiciones comes last, after the account
        ' test, and may refer to OPM, OP, S and P.
        sql = " SELECT DISTINCT RTRIM(P.CODIGOBARRA) AS NUMERO, RTRIM(P.DESPRODUCTO) AS DESCRIPCION " & _
              " FROM ORDENPRODUCCIONMATERIAPRIMA OPM " & _
              " INNER JOIN ORDENPRODUCCION OP ON OPM.CODORDENPRODUCCION = OP.CODORDENPRODUCCION " & _
              " INNER JOIN SUCURSAL S ON OP.CODSUCURSAL = S.CODSUCURSAL " & _
              " INNER JOIN PRODUCTOS P ON OPM.CODPRODUCTOMATERIAPRIMA = P.CODPRODUCTO " & _
              " WHERE  OP.CODEMPRESA =  " & codEmpresa & " " & _
              " AND P.CUENTAMERCADERIA IS NULL " & condiciones

        Try

            da = New SqlDataAdapter(sql, cnn)
            dt.Rows.Clear()
            da.Fill(dt)
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Lists products on the company's transfer lines whose product-level CUENTAMERCADERIA is NULL.
    ''' The account is read from PRODUCTOS, not from the per-branch CUENTASUCURSAL row that
    ''' VerificaCuentaMercaderiaSucursalTrans checks.
    ''' </summary>
    Public Function VerificaCuentaMercaderiaProductosTrasferencias(ByVal codEmpresa As Long, ByVal condiciones As String) As DataTable
        dt = New DataTable("dt")
        dt.Rows.Clear()
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""

        ' SUCURSAL is joined twice, as S for the origin and SD for the destination. A transfer is
        ' dropped if either branch code has no SUCURSAL row, and condiciones can filter on either
        ' side.
        sql = " SELECT DISTINCT RTRIM(P.CODIGOBARRA) AS NUMERO, RTRIM(P.DESPRODUCTO) AS DESCRIPCION " & _
              " FROM TRANSFERENCIASDETALLE TD " & _
              " INNER JOIN TRANFERENCIA TR ON TD.CODTRANSFERENCIA = TR.CODTRANSFERENCIA " & _
              " INNER JOIN SUCURSAL S ON TR.CODSUCURSAL = S.CODSUCURSAL " & _
              " INNER JOIN SUCURSAL SD ON TR.SUCURSALDESTINO = SD.CODSUCURSAL " & _
              " INNER JOIN PRODUCTOS P ON TD.CODPRODUCTO = P.CODPRODUCTO " & _
              " WHERE  TR.CODEMPRESA =  " & codEmpresa & " " & _
              " AND P.CUENTAMERCADERIA IS NULL " & condiciones

        Try

            da = New SqlDataAdapter(sql, cnn)
            dt.Rows.Clear()
            da.Fill(dt)
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Same product CUENTAMERCADERIA check over PRODUCCIONMATADEROINGRESO lines. The company is
    ''' taken from the PRODUCCIONMATADERO header M, and condiciones may refer to MI, M, S and P.
    ''' </summary>
    Public Function VerificaCuentaMercaderiaProductosProduccionMatadero(ByVal codEmpresa As Long, ByVal condiciones As String) As DataTable
        dt = New DataTable("dt")
        dt.Rows.Clear()
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""

        sql = " SELECT DISTINCT RTRIM(P.CODIGOBARRA) AS NUMERO, RTRIM(P.DESPRODUCTO) AS DESCRIPCION " & _
              " FROM PRODUCCIONMATADEROINGRESO MI " & _
              " INNER JOIN PRODUCCIONMATADERO M ON MI.CODPRODUCCION = M.CODPRODUCCION " & _
              " INNER JOIN SUCURSAL S ON M.CODSUCURSAL = S.CODSUCURSAL " & _
              " INNER JOIN PRODUCTOS P ON MI.CODPRODUCTO = P.CODPRODUCTO " & _
              " WHERE  M.CODEMPRESA =  " & codEmpresa & " " & _
              " AND P.CUENTAMERCADERIA IS NULL " & condiciones

        Try

            da = New SqlDataAdapter(sql, cnn)
            dt.Rows.Clear()
            da.Fill(dt)
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try
        Return dt
    End Function
    ''' <summary>
    ''' Same product CUENTAMERCADERIA check over adjustment detail lines. The company is taken from
    ''' the AJUSTE header AJ, and condiciones may refer to AJD, AJ, S and P.
    ''' </summary>
    Public Function VerificaCuentaMercaderiaProductosAjustes(ByVal codEmpresa As Long, ByVal condiciones As String) As DataTable
        dt = New DataTable("dt")
        dt.Rows.Clear()
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""

        sql = " SELECT DISTINCT RTRIM(P.CODIGOBARRA) AS NUMERO, RTRIM(P.DESPRODUCTO) AS DESCRIPCION " & _
              " FROM AJUSTEDETALLE AJD " & _
              " INNER JOIN AJUSTE AJ ON AJD.CODAJUSTE = AJ.CODAJUSTE " & _
              " INNER JOIN SUCURSAL S ON AJ.CODSUCURSAL = S.CODSUCURSAL " & _
              " INNER JOIN PRODUCTOS P ON AJD.CODPRODUCTO = P.CODPRODUCTO " & _
              " WHERE  AJ.CODEMPRESA =  " & codEmpresa & " " & _
              " AND P.CUENTAMERCADERIA IS NULL " & condiciones

        Try

            da = New SqlDataAdapter(sql, cnn)
            dt.Rows.Clear()
            da.Fill(dt)
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try
        Return dt
    End Function
    ''' <summary>
    ''' Lists voucher types with a NULL CODPLANCUENTA used on the company's adjustments, restricted
    ''' to types whose TIPOAJUSTE is 0. Types with any other TIPOAJUSTE, or with a NULL one, are
    ''' never reported.
    ''' </summary>
    Public Function VerificaComprobantesAjustes(ByVal codEmpresa As Long, ByVal condiciones As String) As DataTable
        dt = New DataTable("dt")
        dt.Rows.Clear()
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""

        sql = "SELECT DISTINCT RTRIM(TC.NUMTIPOCOMPRO) AS NUMERO, RTRIM(TC.DESCOMPROBANTE) AS DESCRIPCION " & _
              "FROM AJUSTE AJ, SUCURSAL S, TIPOCOMPROBANTE TC WHERE AJ.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
              "AND AJ.CODSUCURSAL = S.CODSUCURSAL AND TC.CODPLANCUENTA IS NULL AND TC.TIPOAJUSTE = 0 " & _
              "AND AJ.CODEMPRESA = " & codEmpresa & " " & condiciones

        Try

            da = New SqlDataAdapter(sql, cnn)
            dt.Rows.Clear()
            da.Fill(dt)
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try

        Return dt
    End Function
    ''' <summary>
    ''' Lists suppliers with a NULL CODPLANCUENTA that appear on company purchases whose ESTADO is
    ''' NULL. VerificaProveedoresCompras runs the same query without the ESTADO test, so for equal
    ''' arguments its result always contains this one.
    ''' </summary>
    Public Function VerificaProveedoresCompraStock(ByVal codEmpresa As Long, ByVal condiciones As String) As DataTable
        dt = New DataTable("dt")
        dt.Rows.Clear()
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""

        ' DESCRIPCION trims APELLIDO and NOMBRE separately and joins them with one space. For
        ' example, "X   " and "Y" give "X Y".
        sql = "SELECT DISTINCT RTRIM(PR.NUMPROVEEDOR) AS NUMERO, " & _
              "RTRIM(PR.APELLIDO) + ' ' + RTRIM(PR.NOMBRE) AS DESCRIPCION " & _
              " FROM COMPRAS C, SUCURSAL S, PROVEEDOR PR " & _
              " WHERE C.CODPROVEEDOR = PR.CODPROVEEDOR " & _
              " AND C.CODSUCURSAL = S.CODSUCURSAL " & _
              " AND PR.CODPLANCUENTA IS NULL " & _
              " AND C.ESTADO IS NULL " & _
              " AND C.CODEMPRESA = " & codEmpresa & " " & condiciones

        Try

            da = New SqlDataAdapter(sql, cnn)
            da.Fill(dt)
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try

        Return dt
    End Function


    ''' <summary>
    ''' Lists suppliers with a NULL CODPLANCUENTA that appear on any of the company's purchases,
    ''' whatever the purchase's ESTADO.
    ''' </summary>
    Public Function VerificaProveedoresCompras(ByVal codEmpresa As Long, ByVal condiciones As String) As DataTable
        dt = New DataTable("dt")
        dt.Rows.Clear()
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""

        sql = "SELECT DISTINCT RTRIM(PR.NUMPROVEEDOR) AS NUMERO, " & _
              "RTRIM(PR.APELLIDO) + ' ' + RTRIM(PR.NOMBRE) AS DESCRIPCION " & _
              " FROM COMPRAS C, SUCURSAL S, PROVEEDOR PR " & _
              " WHERE C.CODPROVEEDOR = PR.CODPROVEEDOR " & _
              " AND C.CODSUCURSAL = S.CODSUCURSAL " & _
              " AND PR.CODPLANCUENTA IS NULL " & _
              " AND C.CODEMPRESA = " & codEmpresa & " " & condiciones

        Try

            da = New SqlDataAdapter(sql, cnn)
            da.Fill(dt)
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try

        Return dt
    End Function


    ''' <summary>
    ''' Lists expense-detail types with a NULL CODPLANCUENTA referenced by company purchases through
    ''' CODTIPOGASTODET. A purchase whose CODTIPOGASTODET is NULL matches no TIPOGASTODET row and
    ''' adds nothing.
    ''' </summary>
    Public Function VerificaTipoGastoCompra(ByVal codEmpresa As Long, ByVal condiciones As String) As DataTable
        dt = New DataTable("dt")
        dt.Rows.Clear()
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""

        sql = "SELECT DISTINCT RTRIM(TG.NUMTIPOGASTODET) AS NUMERO, RTRIM(TG.DESTIPOGASTODET) AS DESCRIPCION " & _
              "FROM COMPRAS C, SUCURSAL S, TIPOGASTODET TG WHERE C.CODTIPOGASTODET = TG.CODTIPOGASTODET " & _
              "AND C.CODSUCURSAL = S.CODSUCURSAL AND TG.CODPLANCUENTA IS NULL " & _
              "AND C.CODEMPRESA = " & codEmpresa & " " & condiciones

        Try

            da = New SqlDataAdapter(sql, cnn)
            da.Fill(dt)
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Lists voucher types with a NULL CODPLANCUENTA used on any company purchase. Unlike the
    ''' product and stock-supplier checks, it has no ESTADO filter.
    ''' </summary>
    Public Function VerificaComprobantesCompras(ByVal codEmpresa As Long, ByVal condiciones As String) As DataTable
        dt = New DataTable("dt")
        dt.Rows.Clear()
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""

        sql = "SELECT DISTINCT RTRIM(TC.NUMTIPOCOMPRO) AS NUMERO, RTRIM(TC.DESCOMPROBANTE) AS DESCRIPCION " & _
              "FROM COMPRAS C, SUCURSAL S, TIPOCOMPROBANTE TC WHERE C.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
              "AND C.CODSUCURSAL = S.CODSUCURSAL AND TC.CODPLANCUENTA IS NULL " & _
              "AND C.CODEMPRESA = " & codEmpresa & " " & condiciones

        Try

            da = New SqlDataAdapter(sql, cnn)
            dt.Rows.Clear()
            da.Fill(dt)
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Lists products on purchase detail lines whose CUENTAMERCADERIA is NULL. Only purchases whose
    ''' ESTADO is NULL count, the same state filter that VerificaProveedoresCompraStock uses.
    ''' </summary>
    Public Function VerificaProductosCompras(ByVal codEmpresa As Long, ByVal condiciones As String) As DataTable
        dt = New DataTable("dt")
        dt.Rows.Clear()
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""

        sql = "SELECT DISTINCT RTRIM(P.CODIGOBARRA) AS NUMERO, RTRIM(P.DESPRODUCTO) AS DESCRIPCION " & _
              "FROM COMPRAS C, SUCURSAL S, COMPRASDETALLE CD, PRODUCTOS P " & _
              "WHERE C.CODCOMPRA = CD.CODCOMPRA AND C.CODSUCURSAL = S.CODSUCURSAL " & _
              "AND CD.CODPRODUCTO = P.CODPRODUCTO AND P.CUENTAMERCADERIA  IS NULL " & _
              "AND C.ESTADO IS NULL AND C.CODEMPRESA = " & codEmpresa & " " & condiciones

        Try

            da = New SqlDataAdapter(sql, cnn)
            dt.Rows.Clear()
            da.Fill(dt)
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Lists payment types with a NULL CODPLANCUENTA found in the COMPRASFORMAPAGO rows of the
    ''' company's purchases. A purchase split across several payment types contributes each of them,
    ''' and DISTINCT keeps one row per type.
    ''' </summary>
    Public Function VerificaFormaPagoCompras(ByVal codEmpresa As Long, ByVal condiciones As String) As DataTable
        dt = New DataTable("dt")
        dt.Rows.Clear()
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""

        ' The account test comes before the company test here, but both are ANDed, so the order
        ' does not change the result. condiciones may refer to C, S, CP and TP.
        sql = " SELECT DISTINCT RTRIM(TP.NUMTIPOPAGO) AS NUMERO, RTRIM(TP.DESTIPOPAGO) AS DESCRIPCION " & _
              " FROM COMPRAS C " & _
              " INNER JOIN SUCURSAL S ON C.CODSUCURSAL = S.CODSUCURSAL " & _
              " INNER JOIN COMPRASFORMAPAGO CP ON C.CODCOMPRA = CP.CODCOMPRA " & _
              " INNER JOIN TIPOPAGO TP ON TP.CODTIPOPAGO = CP.CODTIPOPAGO " & _
              " WHERE TP.CODPLANCUENTA  IS NULL " & _
              " AND C.CODEMPRESA = " & codEmpresa & " " & condiciones

        Try

            da = New SqlDataAdapter(sql, cnn)
            dt.Rows.Clear()
            da.Fill(dt)
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Lists customers with a NULL CODPLANCUENTA that appear on the company's COBRANZAS rows. Here
    ''' the branch alias is SU, not S, so a condiciones written for the sales checks that refers to
    ''' S would fail on this query.
    ''' </summary>
    Public Function VerificaClientesCobranza(ByVal codEmpresa As Long, ByVal condiciones As String) As DataTable
        dt = New DataTable("dt")
        dt.Rows.Clear()
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""

        sql = "SELECT DISTINCT RTRIM(CL.NUMCLIENTE) AS NUMERO, " & _
              "(RTRIM(CL.APELLIDO) + ' ' + RTRIM(CL.NOMBRE)) AS DESCRIPCION " & _
              "FROM COBRANZAS CO, SUCURSAL SU, CLIENTES CL WHERE CO.CODCLIENTE = CL.CODCLIENTE " & _
              "AND CO.CODSUCURSAL = SU.CODSUCURSAL AND CL.CODPLANCUENTA IS NULL " & _
              "AND CO.CODEMPRESA = " & codEmpresa & " " & condiciones


        Try

            da = New SqlDataAdapter(sql, cnn)
            da.Fill(dt)
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Lists collection forms with a NULL CODPLANCUENTA, taken from the CODFORCOBRO stored on each
    ''' COBRANZAS row. The branch alias is SU, as in VerificaClientesCobranza.
    ''' </summary>
    Public Function VerificaFormaDeCobro(ByVal codEmpresa As Long, ByVal condiciones As String) As DataTable
        dt = New DataTable("dt")
        dt.Rows.Clear()
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""

        sql = "SELECT DISTINCT RTRIM(FC.NUMFORCOBRO) AS NUMERO, (RTRIM(FC.DESFORCOBRO)) AS DESCRIPCION " & _
              "FROM COBRANZAS CO, SUCURSAL SU, TIPOFORMACOBRO FC WHERE CO.CODFORCOBRO = FC.CODFORCOBRO " & _
              "AND CO.CODSUCURSAL = SU.CODSUCURSAL AND FC.CODPLANCUENTA IS NULL " & _
              "AND CO.CODEMPRESA = " & codEmpresa & " " & condiciones


        Try

            da = New SqlDataAdapter(sql, cnn)
            da.Fill(dt)
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Lists voucher types with a NULL CODPLANCUENTA used on the company's COBRANZAS. Unlike the
    ''' other two collection checks, this one uses the branch alias S.
    ''' </summary>
    Public Function VerificaComprobantesCobranzas(ByVal codEmpresa As Long, ByVal condiciones As String) As DataTable
        dt = New DataTable("dt")
        dt.Rows.Clear()
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""

        sql = "SELECT DISTINCT RTRIM(TC.NUMTIPOCOMPRO) AS NUMERO, RTRIM(TC.DESCOMPROBANTE) AS DESCRIPCION " & _
              "FROM COBRANZAS CO, SUCURSAL S, TIPOCOMPROBANTE TC WHERE CO.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
              "AND CO.CODSUCURSAL = S.CODSUCURSAL AND TC.CODPLANCUENTA IS NULL " & _
              "AND CO.CODEMPRESA = " & codEmpresa & " " & condiciones

        Try

            da = New SqlDataAdapter(sql, cnn)
            dt.Rows.Clear()
            da.Fill(dt)
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Lists suppliers with a NULL CODPLANCUENTA found on PAGANZAS rows of the company. In this
    ''' query P is PAGANZAS, not PRODUCTOS, so condiciones must refer to P with that meaning.
    ''' </summary>
    Public Function VerificaProveedoresPagos(ByVal codEmpresa As Long, ByVal condiciones As String) As DataTable
        dt = New DataTable("dt")
        dt.Rows.Clear()
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""

        sql = "SELECT DISTINCT RTRIM(PR.NUMPROVEEDOR) AS NUMERO, " & _
              "(RTRIM(PR.APELLIDO) + ' ' + RTRIM(PR.NOMBRE)) AS DESCRIPCION " & _
              "FROM PAGANZAS P, SUCURSAL S, PROVEEDOR PR WHERE P.CODPROVEEDOR = PR.CODPROVEEDOR " & _
              "AND P.CODSUCURSAL = S.CODSUCURSAL AND PR.CODPLANCUENTA IS NULL " & _
              "AND P.CODEMPRESA = " & codEmpresa & " " & condiciones


        Try

            da = New SqlDataAdapter(sql, cnn)
            da.Fill(dt)
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Lists payment types with a NULL CODPLANCUENTA, reading CODTIPOPAGO directly from PAGANZAS.
    ''' VerificaFormaPagoCompras instead goes through COMPRASFORMAPAGO.
    ''' </summary>
    Public Function VerificaFormaPago(ByVal codEmpresa As Long, ByVal condiciones As String) As DataTable
        dt = New DataTable("dt")
        dt.Rows.Clear()
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""

        sql = " SELECT DISTINCT RTRIM(TP.NUMTIPOPAGO) AS NUMERO, RTRIM(TP.DESTIPOPAGO) AS DESCRIPCION " & _
              " FROM PAGANZAS P " & _
              " INNER JOIN SUCURSAL S ON P.CODSUCURSAL = S.CODSUCURSAL " & _
              " INNER JOIN TIPOPAGO TP ON P.CODTIPOPAGO = TP.CODTIPOPAGO " & _
              " WHERE TP.CODPLANCUENTA  IS NULL " & _
              " AND P.CODEMPRESA = " & codEmpresa & " " & condiciones

        Try

            da = New SqlDataAdapter(sql, cnn)
            dt.Rows.Clear()
            da.Fill(dt)
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Lists bank accounts with a NULL CODPLANCUENTA used by the company's CREDITOS rows. An
    ''' account is matched on both NUMCUENTA and CODBANCO, so the same number at two banks counts as
    ''' two accounts.
    ''' </summary>
    Public Function VerificaCuentaBancariaCreditos(ByVal codEmpresa As Long, ByVal condiciones As String) As DataTable
        dt = New DataTable("dt")
        dt.Rows.Clear()
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""

        ' There is no SUCURSAL join in this query, so condiciones may refer only to C and CB.
        sql = " SELECT DISTINCT RTRIM(CB.NUMCUENTA) AS NUMERO, RTRIM(CB.DESCRIPCION) AS DESCRIPCION " & _
              " FROM CREDITOS C " & _
              " INNER JOIN CUENTABANCARIA CB ON C.NUMCUENTA = CB.NUMCUENTA AND C.CODBANCO = CB.CODBANCO " & _
              " WHERE CB.CODPLANCUENTA  IS NULL " & _
              " AND C.CODEMPRESA = " & codEmpresa & " " & condiciones

        Try

            da = New SqlDataAdapter(sql, cnn)
            dt.Rows.Clear()
            da.Fill(dt)
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Lists credit types with a NULL CODPLANCUENTA referenced by the company's CREDITOS rows.
    ''' condiciones may refer to C and TC.
    ''' </summary>
    Public Function VerificaTipoCredito(ByVal codEmpresa As Long, ByVal condiciones As String) As DataTable
        dt = New DataTable("dt")
        dt.Rows.Clear()
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""

        sql = " SELECT DISTINCT RTRIM(TC.NUMTIPOCREDITO) AS NUMERO, RTRIM(TC.DESTIPOCREDITO) AS DESCRIPCION " & _
              " FROM CREDITOS C " & _
              " INNER JOIN TIPOCREDITO TC ON C.CODTIPOCREDITO = TC.CODTIPOCREDITO " & _
              " WHERE TC.CODPLANCUENTA  IS NULL " & _
              " AND C.CODEMPRESA = " & codEmpresa & " " & condiciones

        Try

            da = New SqlDataAdapter(sql, cnn)
            dt.Rows.Clear()
            da.Fill(dt)
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Debit-side counterpart of VerificaCuentaBancariaCreditos. It matches DEBITOS to
    ''' CUENTABANCARIA on both NUMCUENTA and CODBANCO, and condiciones may refer to D and CB.
    ''' </summary>
    Public Function VerificaCuentaBancariaDebitos(ByVal codEmpresa As Long, ByVal condiciones As String) As DataTable
        dt = New DataTable("dt")
        dt.Rows.Clear()
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""

        sql = " SELECT DISTINCT RTRIM(CB.NUMCUENTA) AS NUMERO, RTRIM(CB.DESCRIPCION) AS DESCRIPCION " & _
              " FROM DEBITOS D " & _
              " INNER JOIN CUENTABANCARIA CB ON D.NUMCUENTA = CB.NUMCUENTA AND D.CODBANCO = CB.CODBANCO " & _
              " WHERE CB.CODPLANCUENTA  IS NULL " & _
              " AND D.CODEMPRESA = " & codEmpresa & " " & condiciones

        Try

            da = New SqlDataAdapter(sql, cnn)
            dt.Rows.Clear()
            da.Fill(dt)
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Lists debit types with a NULL CODPLANCUENTA referenced by the company's DEBITOS rows.
    ''' condiciones may refer to D and TD.
    ''' </summary>
    Public Function VerificaTipoDebito(ByVal codEmpresa As Long, ByVal condiciones As String) As DataTable
        dt = New DataTable("dt")
        dt.Rows.Clear()
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""

        sql = " SELECT DISTINCT RTRIM(TD.NUMTIPODEBITO) AS NUMERO, RTRIM(TD.DESTIPODEBITO) AS DESCRIPCION " & _
              " FROM DEBITOS D " & _
              " INNER JOIN TIPODEBITO TD ON D.CODTIPODEBITO = TD.CODTIPODEBITO " & _
              " WHERE TD.CODPLANCUENTA  IS NULL " & _
              " AND D.CODEMPRESA = " & codEmpresa & " " & condiciones

        Try

            da = New SqlDataAdapter(sql, cnn)
            dt.Rows.Clear()
            da.Fill(dt)
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Lists customers with a NULL CODPLANCUENTA found on the company's DEVOLUCIONES rows.
    ''' condiciones may refer to D, S and CL.
    ''' </summary>
    Public Function VerificaClientesDevoluciones(ByVal codEmpresa As Long, ByVal condiciones As String) As DataTable
        dt = New DataTable("dt")
        dt.Rows.Clear()
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""

        sql = "SELECT DISTINCT RTRIM(CL.NUMCLIENTE) AS NUMERO, " & _
              "(RTRIM(CL.APELLIDO) + ' ' + RTRIM(CL.NOMBRE)) AS DESCRIPCION " & _
              "FROM DEVOLUCIONES D, SUCURSAL S, CLIENTES CL WHERE D.CODCLIENTE = CL.CODCLIENTE " & _
              "AND D.CODSUCURSAL = S.CODSUCURSAL AND CL.CODPLANCUENTA IS NULL " & _
              "AND D.CODEMPRESA = " & codEmpresa & " " & condiciones


        Try

            da = New SqlDataAdapter(sql, cnn)
            da.Fill(dt)
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Lists products on DEVOLUCIONDETALLE lines of the company's DEVOLUCION rows whose
    ''' product-level CUENTAMERCADERIA is NULL. There is no state filter, so every such return
    ''' counts.
    ''' </summary>
    Public Function VerificaCuentaMercaderiaProductosDevoluciones(ByVal codEmpresa As Long, ByVal condiciones As String) As DataTable
        dt = New DataTable("dt")
        dt.Rows.Clear()
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""

        sql = "SELECT DISTINCT RTRIM(P.CODIGOBARRA) AS NUMERO, " & _
              "RTRIM(P.DESPRODUCTO) AS DESCRIPCION FROM DEVOLUCION D, SUCURSAL S, " & _
              "DEVOLUCIONDETALLE DD, PRODUCTOS P WHERE D.CODDEVOLUCION = DD.CODDEVOLUCION " & _
              "AND D.CODSUCURSAL = S.CODSUCURSAL AND DD.CODPRODUCTO = P.CODPRODUCTO " & _
              "AND P.CUENTAMERCADERIA  IS NULL " & _
              "AND D.CODEMPRESA = " & codEmpresa & " " & condiciones


        Try

            da = New SqlDataAdapter(sql, cnn)
            dt.Rows.Clear()
            da.Fill(dt)
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Same return-line join as VerificaCuentaMercaderiaProductosDevoluciones, but it tests
    ''' CUENTACOSTO. A product missing both accounts appears in both results.
    ''' </summary>
    Public Function VerificaCuentaCostoProductosDevoluciones(ByVal codEmpresa As Long, ByVal condiciones As String) As DataTable
        dt = New DataTable("dt")
        dt.Rows.Clear()
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""

        sql = "SELECT DISTINCT RTRIM(P.CODIGOBARRA) AS NUMERO, " & _
              "RTRIM(P.DESPRODUCTO) AS DESCRIPCION FROM DEVOLUCION D, SUCURSAL S, " & _
              "DEVOLUCIONDETALLE DD, PRODUCTOS P WHERE D.CODDEVOLUCION = DD.CODDEVOLUCION " & _
              "AND D.CODSUCURSAL = S.CODSUCURSAL AND DD.CODPRODUCTO = P.CODPRODUCTO " & _
              "AND P.CUENTACOSTO  IS NULL " & _
              "AND D.CODEMPRESA = " & codEmpresa & " " & condiciones


        Try

            da = New SqlDataAdapter(sql, cnn)
            dt.Rows.Clear()
            da.Fill(dt)
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Lists voucher types with a NULL CODPLANCUENTA used on the company's DEVOLUCION rows.
    ''' condiciones may refer to D, S and TC.
    ''' </summary>
    Public Function VerificaComprobantesDevoluciones(ByVal codEmpresa As Long, ByVal condiciones As String) As DataTable
        dt = New DataTable("dt")
        dt.Rows.Clear()
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""

        sql = "SELECT DISTINCT RTRIM(TC.NUMTIPOCOMPRO) AS NUMERO, RTRIM(TC.DESCOMPROBANTE) AS DESCRIPCION " & _
              "FROM DEVOLUCION D, SUCURSAL S, TIPOCOMPROBANTE TC WHERE D.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
              "AND D.CODSUCURSAL = S.CODSUCURSAL AND TC.CODPLANCUENTA IS NULL " & _
              "AND D.CODEMPRESA = " & codEmpresa & " " & condiciones


        Try

            da = New SqlDataAdapter(sql, cnn)
            dt.Rows.Clear()
            da.Fill(dt)
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Uses the same join and the ESTADO = 0 filter as VerificaProductosVentas, but reports
    ''' products whose CUENTAMERCADERIA is NULL instead of CUENTAVENTA.
    ''' </summary>
    Public Function VerificaCuentaMercaderiaProductosVentas(ByVal codEmpresa As Long, ByVal condiciones As String) As DataTable
        dt = New DataTable("dt")
        dt.Rows.Clear()
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""

        sql = "SELECT DISTINCT RTRIM(P.CODIGOBARRA) AS NUMERO, " & _
              "RTRIM(P.DESPRODUCTO) AS DESCRIPCION FROM VENTAS V, SUCURSAL S, " & _
              "VENTASDETALLE VD, PRODUCTOS P WHERE V.CODVENTA = VD.CODVENTA " & _
              "AND V.CODSUCURSAL = S.CODSUCURSAL AND VD.CODPRODUCTO = P.CODPRODUCTO " & _
              "AND P.CUENTAMERCADERIA  IS NULL " & _
              "AND V.ESTADO = 0 AND V.CODEMPRESA = " & codEmpresa & " " & condiciones


        Try

            da = New SqlDataAdapter(sql, cnn)
            dt.Rows.Clear()
            da.Fill(dt)
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Uses the same sales join as VerificaCuentaMercaderiaProductosVentas but tests the
    ''' product-level CUENTACOSTO. A product can therefore be listed here and not there, or the
    ''' reverse.
    ''' </summary>
    Public Function VerificaCuentaCostoMercaderiaVentas(ByVal codEmpresa As Long, ByVal condiciones As String) As DataTable
        dt = New DataTable("dt")
        dt.Rows.Clear()
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""

        sql = "SELECT DISTINCT RTRIM(P.CODIGOBARRA) AS NUMERO, " & _
              "RTRIM(P.DESPRODUCTO) AS DESCRIPCION FROM VENTAS V, SUCURSAL S, " & _
              "VENTASDETALLE VD, PRODUCTOS P WHERE V.CODVENTA = VD.CODVENTA " & _
              "AND V.CODSUCURSAL = S.CODSUCURSAL AND VD.CODPRODUCTO = P.CODPRODUCTO " & _
              "AND P.CUENTACOSTO  IS NULL " & _
              "AND V.ESTADO = 0 AND V.CODEMPRESA = " & codEmpresa & " " & condiciones


        Try

            da = New SqlDataAdapter(sql, cnn)
            dt.Rows.Clear()
            da.Fill(dt)
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Branch-level cost check. For each product on an ESTADO = 0 sale, it looks up the
    ''' CUENTASUCURSAL row for that product at the sale's branch and reports the product when that
    ''' row's CUENTACOSTO is NULL.
    ''' </summary>
    Public Function VerificaCuentaCostoMercaderiaCuentaSucursal(ByVal codEmpresa As Long, ByVal condiciones As String) As DataTable
        dt = New DataTable("dt")
        dt.Rows.Clear()
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""

        ' CUENTASUCURSAL is an inner join, so a product with no row at the sale's branch is not
        ' reported here. Only the second half of VerificaCuentaVentaCuentaSucursal lists products
        ' with no row at all.
        sql = "SELECT DISTINCT RTRIM(P.CODIGOBARRA) AS NUMERO, " & _
              "RTRIM(P.DESPRODUCTO) AS DESCRIPCION FROM VENTAS V, SUCURSAL S, " & _
              "VENTASDETALLE VD, PRODUCTOS P, CUENTASUCURSAL CS WHERE V.CODVENTA = VD.CODVENTA " & _
              "AND V.CODSUCURSAL = S.CODSUCURSAL AND VD.CODPRODUCTO = P.CODPRODUCTO " & _
              "AND VD.CODPRODUCTO = CS.CODPRODUCTO AND V.CODSUCURSAL = CS.CODSUCURSAL " & _
              "AND CS.CUENTACOSTO  IS NULL " & _
              "AND V.ESTADO = 0 AND V.CODEMPRESA = " & codEmpresa & " " & condiciones


        Try

            da = New SqlDataAdapter(sql, cnn)
            dt.Rows.Clear()
            da.Fill(dt)
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Same per-branch lookup as VerificaCuentaCostoMercaderiaCuentaSucursal, but it tests
    ''' CS.CUENTAMERCADERIA. Products with no CUENTASUCURSAL row at the sale's branch are again left
    ''' out.
    ''' </summary>
    Public Function VerificaCuentaMercaderiaCuentaSucursal(ByVal codEmpresa As Long, ByVal condiciones As String) As DataTable
        dt = New DataTable("dt")
        dt.Rows.Clear()
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""

        sql = "SELECT DISTINCT RTRIM(P.CODIGOBARRA) AS NUMERO, " & _
              "RTRIM(P.DESPRODUCTO) AS DESCRIPCION FROM VENTAS V, SUCURSAL S, " & _
              "VENTASDETALLE VD, PRODUCTOS P, CUENTASUCURSAL CS " & _
              "WHERE V.CODVENTA = VD.CODVENTA AND V.CODSUCURSAL = S.CODSUCURSAL " & _
              "AND VD.CODPRODUCTO = P.CODPRODUCTO AND VD.CODPRODUCTO = CS.CODPRODUCTO " & _
              "AND V.CODSUCURSAL = CS.CODSUCURSAL AND CS.CUENTAMERCADERIA IS NULL " & _
              "AND V.ESTADO = 0 AND V.CODEMPRESA = " & codEmpresa & " " & condiciones

        Try

            da = New SqlDataAdapter(sql, cnn)
            dt.Rows.Clear()
            da.Fill(dt)
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Lists departments whose CUENTAANTICIPOSUELDO is NULL and that have an employee with a
    ''' company LIQUIDACIONBANCO row of TIPO 2.
    ''' </summary>
    Public Function VerificaCuentaAnticipoSueldoDepartamento(ByVal codEmpresa As Long, ByVal condiciones As String) As DataTable
        dt = New DataTable("dt")
        dt.Rows.Clear()
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""

        ' condiciones is inserted between the account test and "AND L.TIPO = 2", not at the end.
        ' It must be empty or a complete "AND ..." clause, and it may refer to D, E and L.
        sql = " SELECT DISTINCT RTRIM(D.NUMDEPARTAMENTO) AS NUMERO, RTRIM(D.DESDEPARTAMENTO) AS DESCRIPCION " & _
              " FROM DEPARTAMENTOEMPRESA D " & _
              " INNER JOIN EMPLEADO E ON E.CODDEPARTAMENTO = D.CODDEPARTAMENTO " & _
              " INNER JOIN LIQUIDACIONBANCO L ON E.CODEMPLEADO = L.CODEMPLEADO " & _
              " WHERE D.CUENTAANTICIPOSUELDO IS NULL " & condiciones & " " & _
              " AND L.TIPO = 2 " & _
              " AND L.CODEMPRESA =  " & codEmpresa & " "

        Try

            da = New SqlDataAdapter(sql, cnn)
            dt.Rows.Clear()
            da.Fill(dt)
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Lists bank accounts with a NULL CODPLANCUENTA used by company LIQUIDACIONBANCO rows of TIPO
    ''' 2, matched on NUMCUENTA and CODBANCO. VerificaCuentaBancariaLiquidacionMensual is the same
    ''' query with TIPO 1.
    ''' </summary>
    Public Function VerificaCuentaBancariaAnticipoSueldo(ByVal codEmpresa As Long, ByVal condiciones As String) As DataTable
        dt = New DataTable("dt")
        dt.Rows.Clear()
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""

        ' As in the department checks, condiciones sits before the company test, so it must be a
        ' complete "AND ..." clause. It may refer only to CB and L.
        sql = " SELECT DISTINCT RTRIM(CB.NUMCUENTA) AS NUMERO, RTRIM(CB.DESCRIPCION) AS DESCRIPCION " & _
              " FROM CUENTABANCARIA CB " & _
              " INNER JOIN LIQUIDACIONBANCO L ON CB.NUMCUENTA = L.NUMCUENTA AND CB.CODBANCO = L.CODBANCO " & _
              " WHERE CB.CODPLANCUENTA IS NULL " & _
              " AND L.TIPO = 2 " & condiciones & " " & _
              " AND L.CODEMPRESA =  " & codEmpresa & " "

        Try

            da = New SqlDataAdapter(sql, cnn)
            dt.Rows.Clear()
            da.Fill(dt)
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Department check for CUENTASUELDOAPAGAR in which the caller chooses the LIQUIDACIONBANCO
    ''' TIPO. tipo is written as a number, so tipo = 1 gives "AND L.TIPO = 1", and a value with no
    ''' matching rows simply yields an empty table.
    ''' </summary>
    Public Function VerificaCuentaSueldoAPagarDepartamento(ByVal codEmpresa As Long, ByVal condiciones As String, ByVal tipo As Long) As DataTable
        dt = New DataTable("dt")
        dt.Rows.Clear()
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""

        sql = " SELECT DISTINCT RTRIM(D.NUMDEPARTAMENTO) AS NUMERO, RTRIM(D.DESDEPARTAMENTO) AS DESCRIPCION " & _
              " FROM DEPARTAMENTOEMPRESA D " & _
              " INNER JOIN EMPLEADO E ON E.CODDEPARTAMENTO = D.CODDEPARTAMENTO " & _
              " INNER JOIN LIQUIDACIONBANCO L ON E.CODEMPLEADO = L.CODEMPLEADO " & _
              " WHERE D.CUENTASUELDOAPAGAR IS NULL " & condiciones & " " & _
              " AND L.TIPO = " & tipo & " " & _
              " AND L.CODEMPRESA =  " & codEmpresa & " "

        Try

            da = New SqlDataAdapter(sql, cnn)
            dt.Rows.Clear()
            da.Fill(dt)
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Same bank-account query as VerificaCuentaBancariaAnticipoSueldo, but restricted to
    ''' LIQUIDACIONBANCO rows of TIPO 1.
    ''' </summary>
    Public Function VerificaCuentaBancariaLiquidacionMensual(ByVal codEmpresa As Long, ByVal condiciones As String) As DataTable
        dt = New DataTable("dt")
        dt.Rows.Clear()
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""

        sql = " SELECT DISTINCT RTRIM(CB.NUMCUENTA) AS NUMERO, RTRIM(CB.DESCRIPCION) AS DESCRIPCION " & _
              " FROM CUENTABANCARIA CB " & _
              " INNER JOIN LIQUIDACIONBANCO L ON CB.NUMCUENTA = L.NUMCUENTA AND CB.CODBANCO = L.CODBANCO " & _
              " WHERE CB.CODPLANCUENTA IS NULL " & _
              " AND L.TIPO = 1 " & condiciones & " " & _
              " AND L.CODEMPRESA =  " & codEmpresa & " "

        Try

            da = New SqlDataAdapter(sql, cnn)
            dt.Rows.Clear()
            da.Fill(dt)
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Lists departments that have an employee with a PROCESOCIERRE row, where the column named by
    ''' cuenta is NULL. cuenta is inserted verbatim after WHERE: "D." followed by a column name
    ''' gives "WHERE D.&lt;column&gt; IS NULL". It must therefore be a column expression valid over
    ''' D, E or PC.
    ''' </summary>
    Public Function VerificaCuentasDepartamentoProvision(ByVal codEmpresa As Long, ByVal condiciones As String, ByVal cuenta As String) As DataTable
        dt = New DataTable("dt")
        dt.Rows.Clear()
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""

        ' The company test is on the department D. PC is constrained only by its link to the
        ' employee, and condiciones sits before the company test as in the other department
        ' checks.
        sql = " SELECT DISTINCT RTRIM(D.NUMDEPARTAMENTO) AS NUMERO, RTRIM(D.DESDEPARTAMENTO) AS DESCRIPCION " & _
              " FROM DEPARTAMENTOEMPRESA D " & _
              " INNER JOIN EMPLEADO E ON E.CODDEPARTAMENTO = D.CODDEPARTAMENTO " & _
              " INNER JOIN PROCESOCIERRE PC ON E.CODEMPLEADO = PC.CODEMPLEADO " & _
              " WHERE " & cuenta & " IS NULL " & condiciones & " " & _
              " AND D.CODEMPRESA =  " & codEmpresa & " "

        Try

            da = New SqlDataAdapter(sql, cnn)
            dt.Rows.Clear()
            da.Fill(dt)
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Lists suppliers with a NULL CODPLANCUENTA found on the company's DEVOLUCIONCOMPRA rows.
    ''' condiciones may refer to D, S and PR.
    ''' </summary>
    Public Function VerificaProveedoresDevoluciones(ByVal codEmpresa As Long, ByVal condiciones As String) As DataTable
        dt = New DataTable("dt")
        dt.Rows.Clear()
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""

        sql = "SELECT DISTINCT RTRIM(PR.NUMPROVEEDOR) AS NUMERO, " & _
              "(RTRIM(PR.APELLIDO) + ' ' + RTRIM(PR.NOMBRE)) AS DESCRIPCION " & _
              "FROM DEVOLUCIONCOMPRA D, SUCURSAL S, PROVEEDOR PR WHERE D.CODPROVEEDOR = PR.CODPROVEEDOR " & _
              "AND D.CODSUCURSAL = S.CODSUCURSAL AND PR.CODPLANCUENTA IS NULL " & _
              "AND D.CODEMPRESA = " & codEmpresa & " " & condiciones


        Try

            da = New SqlDataAdapter(sql, cnn)
            da.Fill(dt)
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Lists voucher types with a NULL CODPLANCUENTA used on the company's DEVOLUCIONCOMPRA rows.
    ''' </summary>
    Public Function VerificaComprobantesDevolucionesCompras(ByVal codEmpresa As Long, ByVal condiciones As String) As DataTable
        dt = New DataTable("dt")
        dt.Rows.Clear()
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""

        sql = "SELECT DISTINCT RTRIM(TC.NUMTIPOCOMPRO) AS NUMERO, RTRIM(TC.DESCOMPROBANTE) " & _
              "AS DESCRIPCION FROM DEVOLUCIONCOMPRA D, SUCURSAL S, " & _
              "TIPOCOMPROBANTE TC WHERE D.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
              "AND D.CODSUCURSAL = S.CODSUCURSAL AND TC.CODPLANCUENTA IS NULL " & _
              "AND D.CODEMPRESA = " & codEmpresa & " " & condiciones

        Try

            da = New SqlDataAdapter(sql, cnn)
            dt.Rows.Clear()
            da.Fill(dt)
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Lists products on purchase-return lines for which the CUENTASUCURSAL entry at the return's
    ''' branch gives no CUENTAMERCADERIA.
    ''' </summary>
    Public Function VerificaCtaMercaderiaCtaSucursalDevolucionCompra(ByVal codEmpresa As Long, ByVal condiciones As String) As DataTable
        dt = New DataTable("dt")
        dt.Rows.Clear()
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""

        ' The scalar subquery is NULL both when no CUENTASUCURSAL row exists and when the row's
        ' CUENTAMERCADERIA is NULL, so both cases are reported. If two rows matched one branch and
        ' product, SQL Server would raise an error, which the Catch below discards, leaving the
        ' table empty.
        sql = "SELECT DISTINCT RTRIM(P.CODIGOBARRA) AS NUMERO, RTRIM(P.DESPRODUCTO) AS DESCRIPCION " & _
              "FROM DEVOLUCIONCOMPRA D INNER JOIN SUCURSAL S ON D.CODSUCURSAL = S.CODSUCURSAL " & _
              "INNER JOIN DEVOLUCIONCOMPRADETALLE DD ON DD.CODDEVOLUCION = D.CODDEVOLUCION " & _
              "INNER JOIN PRODUCTOS P ON DD.CODPRODUCTO = P.CODPRODUCTO " & _
              "WHERE (SELECT CUENTAMERCADERIA FROM CUENTASUCURSAL WHERE CODSUCURSAL = D.CODSUCURSAL " & _
              "AND CODPRODUCTO = P.CODPRODUCTO) " & _
              " IS NULL AND D.CODEMPRESA = " & codEmpresa & " " & condiciones

        Try

            da = New SqlDataAdapter(sql, cnn)
            dt.Rows.Clear()
            da.Fill(dt)
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try

        Return dt
    End Function
    ''' <summary>
    ''' Builds no query of its own. It runs whatever text the field sql holds into whatever table
    ''' the field dt holds, both as the previous method call on this instance left them, and returns
    ''' nothing, so its rows are visible only through that earlier table. On a new instance dt is
    ''' Nothing; the resulting exception is caught inside Try, and the connection is still handed
    ''' back.
    ''' </summary>
    Public Sub VerificaProductosCuentaCostoVenta(ByVal codEmpresa As Long, ByVal condiciones As String)
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        Try

            da = New SqlDataAdapter(sql, cnn)
            dt.Rows.Clear()
            da.Fill(dt)
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try

    End Sub

    ''' <summary>
    ''' Lists employees with a company PROCESOCIERRE row and at least one of the listed account
    ''' columns NULL. NUMERO is NUMEMPLEADO, and DESCRIPCION is APELLIDO alone, without NOMBRE.
    ''' </summary>
    Public Function VerificaCuentasEmpleados(ByVal codEmpresa As Long, ByVal condiciones As String, ByVal tipo As Long) As DataTable
        dt = New DataTable("dt")
        dt.Rows.Clear()
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""

        ' The OR tests are wrapped in parentheses, so the AND clauses that follow apply to the
        ' whole group. Unqualified names such as CUENTAEXTRAS are resolved by SQL Server against E
        ' or PC.
        sql = " SELECT DISTINCT RTRIM(E.NUMEMPLEADO) AS NUMERO, RTRIM(E.APELLIDO) AS DESCRIPCION " & _
              " FROM EMPLEADO E " & _
              " INNER JOIN PROCESOCIERRE PC ON PC.CODEMPLEADO = E.CODEMPLEADO " & _
              " WHERE (E.CUENTASUELDO IS NULL OR E.CUENTASUELDO IS NULL OR " & _
              " CUENTAEXTRAS IS NULL OR CUENTAPREAVISO IS NULL OR CUENTAINDEMNIZACION IS NULL OR " & _
              " CUENTAAGUINALDO IS NULL OR CUENTAVACACION IS NULL OR CUENTAAPORTE IS NULL OR " & _
              " CUENTACOMISION IS NULL OR CUENTAADELANTO IS NULL) " & condiciones & " " & _
              " AND PC.CODEMPRESA =  " & codEmpresa & " "

        Try

            da = New SqlDataAdapter(sql, cnn)
            dt.Rows.Clear()
            da.Fill(dt)
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Lists products on company transfer lines whose CUENTASUCURSAL row for the origin branch
    ''' TR.CODSUCURSAL has a NULL CUENTAMERCADERIA. Products with no such row are not reported.
    ''' </summary>
    Public Function VerificaCuentaMercaderiaSucursalTrans(ByVal codEmpresa As Long, ByVal condiciones As String) As DataTable
        dt = New DataTable("dt")
        dt.Rows.Clear()
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""

        sql = "SELECT DISTINCT RTRIM(P.CODIGOBARRA) AS NUMERO, RTRIM(P.DESPRODUCTO) AS DESCRIPCION " & _
              "FROM TRANFERENCIA TR, SUCURSAL S, SUCURSAL SD, " & _
              "TRANSFERENCIASDETALLE TD, PRODUCTOS P, CUENTASUCURSAL CS WHERE TR.CODTRANSFERENCIA = TD.CODTRANSFERENCIA " & _
              "AND TR.CODSUCURSAL = S.CODSUCURSAL AND TR.SUCURSALDESTINO = SD.CODSUCURSAL " & _
              "AND TD.CODPRODUCTO = P.CODPRODUCTO AND TD.CODPRODUCTO = CS.CODPRODUCTO " & _
              "AND TR.CODSUCURSAL = CS.CODSUCURSAL AND CS.CUENTAMERCADERIA IS NULL " & _
              "AND TR.CODEMPRESA = " & codEmpresa & " " & condiciones

        Try

            da = New SqlDataAdapter(sql, cnn)
            dt.Rows.Clear()
            da.Fill(dt)
        Catch ex As Exception
            ' Both transfer checks show the full exception text in a message box instead of
            ' discarding it. They then still return the table, which is empty or only partly
            ' filled.
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(cnn)
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Same as VerificaCuentaMercaderiaSucursalTrans, except that CUENTASUCURSAL is matched to the
    ''' destination branch TR.SUCURSALDESTINO.
    ''' </summary>
    Public Function VerificaCuentaMercaderiaSucursalDestinoTrans(ByVal codEmpresa As Long, ByVal condiciones As String) As DataTable
        dt = New DataTable("dt")
        dt.Rows.Clear()
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""

        sql = "SELECT DISTINCT RTRIM(P.CODIGOBARRA) AS NUMERO, RTRIM(P.DESPRODUCTO) AS DESCRIPCION " & _
              " FROM TRANFERENCIA TR, SUCURSAL S, SUCURSAL SD, " & _
              "TRANSFERENCIASDETALLE TD, PRODUCTOS P, CUENTASUCURSAL CS " & _
              " WHERE TR.CODTRANSFERENCIA = TD.CODTRANSFERENCIA " & _
              " AND TR.CODSUCURSAL = S.CODSUCURSAL " & _
              " AND TR.SUCURSALDESTINO = SD.CODSUCURSAL " & _
              " AND TD.CODPRODUCTO = P.CODPRODUCTO " & _
              " AND TD.CODPRODUCTO = CS.CODPRODUCTO " & _
              "AND TR.SUCURSALDESTINO = CS.CODSUCURSAL " & _
              " AND CS.CUENTAMERCADERIA IS NULL " & _
              " AND TR.CODEMPRESA = " & codEmpresa & " " & condiciones

        Try

            da = New SqlDataAdapter(sql, cnn)
            dt.Rows.Clear()
            da.Fill(dt)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ser.Cerrar(cnn)
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Reports products on ESTADO = 0 sales that lack a branch-level sales account. The first query
    ''' catches CUENTASUCURSAL rows with any of the three sales-account columns NULL. The second
    ''' catches products with no CUENTASUCURSAL row at the sale's branch.
    ''' </summary>
    Public Function VerificaCuentaVentaCuentaSucursal(ByVal codEmpresa As Long, ByVal condiciones As String) As DataTable
        dt = New DataTable("dt")
        dt.Rows.Clear()
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""

        ' condiciones is appended to both halves, so it must be valid for each and may use only V,
        ' S, VD and P. UNION ALL does not remove duplicates across the halves. A product sold at
        ' branch 1, where its row lacks an account, and at branch 2, where it has no row, is
        ' therefore listed twice.
        sql = "SELECT DISTINCT RTRIM(P.CODIGOBARRA) AS NUMERO, RTRIM(P.DESPRODUCTO) AS DESCRIPCION " & _
              "FROM VENTAS V, SUCURSAL S, VENTASDETALLE VD, PRODUCTOS P, " & _
              "CUENTASUCURSAL CS WHERE V.CODVENTA = VD.CODVENTA AND V.CODSUCURSAL = S.CODSUCURSAL " & _
              "AND VD.CODPRODUCTO = P.CODPRODUCTO AND VD.CODPRODUCTO = CS.CODPRODUCTO " & _
              "AND V.CODSUCURSAL = CS.CODSUCURSAL AND (CS.CUENTAVENTAPRIVADO IS NULL " & _
              "OR CS.CUENTAVENTAPUBLICO IS NULL OR CS.CUENTAVENTAEXENTA IS NULL) " & _
              "AND V.ESTADO = 0 AND V.CODEMPRESA = " & codEmpresa & " " & condiciones & " " & _
              "UNION ALL " & _
              "SELECT DISTINCT RTRIM(P.CODIGOBARRA) AS NUMERO, RTRIM(P.DESPRODUCTO) AS " & _
              "DESCRIPCION FROM VENTAS V, SUCURSAL S, VENTASDETALLE VD, PRODUCTOS P " & _
              "WHERE V.CODVENTA = VD.CODVENTA AND V.CODSUCURSAL = S.CODSUCURSAL " & _
              "AND VD.CODPRODUCTO = P.CODPRODUCTO AND ( SELECT COUNT(CODPRODUCTO) FROM " & _
              "CUENTASUCURSAL CC WHERE CC.CODPRODUCTO = VD.CODPRODUCTO " & _
              "AND CC.CODSUCURSAL = V.CODSUCURSAL) = 0 AND V.ESTADO = 0 AND " & _
              "V.CODEMPRESA = " & codEmpresa & " " & condiciones


        Try

            da = New SqlDataAdapter(sql, cnn)
            dt.Rows.Clear()
            da.Fill(dt)
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Lists company sales with ESTADO = 0 and MODALIDADPAGO = 0 for which no collection form can
    ''' be found through the cash tables. NUMERO is NUMVENTA, and DESCRIPCION is the sale date
    ''' followed by the branch name.
    ''' </summary>
    Public Function VerificaFormaCobroVentaContado(ByVal codEmpresa As Long, ByVal condiciones As String) As DataTable
        dt = New DataTable("dt")
        dt.Rows.Clear()
        ser = New BD.ABD
        cnn = New SqlConnection
        cnn = ser.Abrir
        sql = ""

        ' CONVERT style 103 formats FECHAVENTA as dd/mm/yyyy before " - " and DESSUCURSAL are
        ' appended. The subquery follows CAJAFACTURASCOBRADAS to CAJAINGRESOS, then
        ' CAJAFORMACOBRO, then TIPOFORMACOBRO, and the sale is reported only when that chain
        ' yields zero forms. A form without a TIPOFORMACOBRO row therefore does not count.
        sql = "SELECT DISTINCT RTRIM(v.NUMVENTA) AS NUMERO, CONVERT(VARCHAR(10), V.FECHAVENTA, 103) + ' - ' + S.DESSUCURSAL AS DESCRIPCION " & _
              "FROM VENTAS V, SUCURSAL S WHERE V.CODSUCURSAL = S.CODSUCURSAL AND V.ESTADO = 0 " & _
              "AND MODALIDADPAGO = 0 " & _
              " AND (SELECT COUNT (DISTINCT CFC.CODFORCOBRO) " & _
              " FROM CAJAFORMACOBRO CFC " & _
              " INNER JOIN TIPOFORMACOBRO TFC ON CFC.CODFORCOBRO = TFC.CODFORCOBRO " & _
              " INNER JOIN CAJAINGRESOS CI ON CFC.CODINGRESO = CI.CODINGRESO " & _
              " INNER JOIN CAJAFACTURASCOBRADAS FC ON CI.CODINGRESO = FC.CODINGRESO " & _
              " WHERE FC.CODVENTA = V.CODVENTA) = 0 AND " & _
              "V.CODEMPRESA = " & codEmpresa & " " & condiciones

        Try

            da = New SqlDataAdapter(sql, cnn)
            dt.Rows.Clear()
            da.Fill(dt)
        Catch ex As Exception
        Finally
            ser.Cerrar(cnn)
        End Try

        Return dt
    End Function

End Class
