Imports System.Data.SqlClient

''' <summary>What the stock, e-invoicing and tax-book screens call of the sales: the stock for sale, the batches sent, the sales book.</summary>
Partial Public Class Ventas

    ''' <summary>
    ''' Consulta de Productos (not General): the product's stock that can be sold, the branches of the
    ''' company that hold more than none, as Table (NUMSUCURSAL, DESSUCURSAL, CANTIDAD, UBICACION).
    ''' </summary>
    Public Function Existencia_total_Producto_paraventa(ByVal codigo_de_producto As Long, ByVal codigo_empresa As Long) As DataSet
        Return Leer("SELECT RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, S.DESSUCURSAL, ISNULL(PS.CANTIDAD, 0) AS CANTIDAD, ISNULL(PS.UBICACION, '') AS UBICACION " &
                    "FROM PRODUCTOSUCURSAL PS INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PS.CODSUCURSAL " &
                    "WHERE PS.CODPRODUCTO = @PRODUCTO AND S.CODEMPRESA = @EMPRESA AND PS.CANTIDAD > 0", "@PRODUCTO", codigo_de_producto, "@EMPRESA", codigo_empresa)
    End Function

    ''' <summary>
    ''' Consultar Lote: the batches (the protocol of VENTASDE, NROLOTE) of the company's electronic
    ''' sales of condicion (on V and the voucher type's NUMTIPOCOMPRO), with their count (CANT).
    ''' </summary>
    Public Function ConsultarVentasElectronicasPorPeriodo(ByVal condicion As String, ByVal codigo_empresa As Long) As DataTable
        Return Leer("SELECT RTRIM(DE.PROTOCOLO) AS NROLOTE, COUNT(*) AS CANT FROM VENTAS V INNER JOIN VENTASDE DE ON DE.CODVENTA = V.CODVENTA " &
                    "INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = V.CODCOMPROBANTE " &
                    "WHERE V.CODEMPRESA = @EMPRESA AND ISNULL(DE.PROTOCOLO, '') <> '' " & condicion & " GROUP BY DE.PROTOCOLO", "@EMPRESA", codigo_empresa).Tables(0)
    End Function

    ''' <summary>
    ''' Control Hechauka: the sales book of the dates (dd/mm/yyyy), one row a sale that stands (TIPO
    ''' 2): the customer's RUC without its check digit and name, the stamp, the document type (1 the
    ''' invoice), number and date, and the amounts at 10 % and 5 % with their VAT and the exempt one,
    ''' in the first currency at the sale's rate.
    ''' </summary>
    Public Function dtLibroVenta(ByVal fecha_desde As String, ByVal fecha_hasta As String) As DataTable
        Dim tasa As String = "VD.CANTIDADVENTA * VD.PRECIOVENTABRUTO * ISNULL(V.COTIZACION1, 1)"
        Return Leer("SELECT 2 AS TIPO, CASE WHEN CHARINDEX('-', CL.RUC) > 0 THEN LEFT(RTRIM(CL.RUC), CHARINDEX('-', CL.RUC) - 1) ELSE RTRIM(ISNULL(CL.RUC, '')) END AS RUC, " &
                    "RTRIM(ISNULL(CL.APELLIDO, '')) + ' ' + RTRIM(ISNULL(CL.NOMBRE, '')) AS NOMBRE, RTRIM(ISNULL(V.NROTIMBRADO, '')) AS NROTIMBRADO, '1' AS TIPODOCUMENTO, " &
                    "RTRIM(V.NUMVENTA) AS NUMVENTA, CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS FECHAVENTA, " &
                    "ROUND(SUM(CASE WHEN VD.IVA = 10 THEN " & tasa & " ELSE 0 END), 0) AS TOTALVENTA10, ROUND(SUM(CASE WHEN VD.IVA = 10 THEN " & tasa & " / 11 ELSE 0 END), 0) AS TOTALIVA10, " &
                    "ROUND(SUM(CASE WHEN VD.IVA = 5 THEN " & tasa & " ELSE 0 END), 0) AS TOTALVENTA5, ROUND(SUM(CASE WHEN VD.IVA = 5 THEN " & tasa & " / 21 ELSE 0 END), 0) AS TOTALIVA5, " &
                    "ROUND(SUM(CASE WHEN ISNULL(VD.IVA, 0) = 0 THEN " & tasa & " ELSE 0 END), 0) AS IMPORTEEXENTA " &
                    "FROM VENTAS V INNER JOIN VENTASDETALLE VD ON VD.CODVENTA = V.CODVENTA LEFT JOIN CLIENTES CL ON CL.CODCLIENTE = V.CODCLIENTE " &
                    "WHERE ISNULL(V.ESTADO, 0) <> 5 AND V.FECHAVENTA >= CONVERT(DATETIME, @DESDE, 103) AND V.FECHAVENTA < DATEADD(DAY, 1, CONVERT(DATETIME, @HASTA, 103)) " &
                    "GROUP BY CL.RUC, CL.APELLIDO, CL.NOMBRE, V.NROTIMBRADO, V.NUMVENTA, V.FECHAVENTA", "@DESDE", If(fecha_desde, ""), "@HASTA", If(fecha_hasta, "")).Tables(0)
    End Function

    Private Function Leer(ByVal consulta As String, ByVal ParamArray parametros() As Object) As DataSet
        Dim conexion As SqlConnection = ser.Abrir()
        Try
            Dim comando As New SqlCommand(consulta, conexion)
            For i As Integer = 0 To parametros.Length - 2 Step 2
                comando.Parameters.AddWithValue(CStr(parametros(i)), parametros(i + 1))
            Next
            Dim ds As New DataSet
            Call New SqlDataAdapter(comando).Fill(ds)
            Return ds
        Finally
            ser.Cerrar(conexion)
        End Try
    End Function

End Class
