Imports System.Data.SqlClient

Namespace SentAnalisisVentas
''' <summary>
''' The sales (VENTAS, not cancelled) as the margin analysis reads them: the header and each line
''' with its product's average cost. The list gives each sale's key as CODPRESUPUESTO, the name the
''' analysis screen binds.
''' </summary>
Public Class AnalisisVentas
    Private ser As New BD.ABD

    Public Function DsRecorrerCodigo(ByVal codEmpresa As Long) As DataSet
        Return Leer("SELECT CODVENTA AS CODPRESUPUESTO FROM VENTAS WHERE CODEMPRESA = @EMPRESA AND ESTADO <> 5 ORDER BY CODVENTA", 0, codEmpresa)
    End Function

    ''' <summary>
    ''' The sale with its branch, customer, voucher type, currency and seller; FECHAVENTA as
    ''' dd/mm/yyyy.
    ''' </summary>
    Public Function DsRecorrerDescripcion(ByVal codVenta As Long, ByVal codEmpresa As Long) As DataSet
        Return Leer("SELECT V.CODVENTA, V.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, V.CODCLIENTE, RTRIM(C.NUMCLIENTE) AS NUMCLIENTE, " &
                    "LTRIM(RTRIM(ISNULL(C.APELLIDO, '')) + ', ' + RTRIM(ISNULL(C.NOMBRE, ''))) AS NOMBRECLIENTE, V.CODCOMPROBANTE, RTRIM(TC.NUMTIPOCOMPRO) AS NUMTIPOCOMPRO, " &
                    "RTRIM(TC.DESCOMPROBANTE) AS DESCOMPROBANTE, RTRIM(V.NUMVENTA) AS NUMVENTA, CONVERT(VARCHAR(10), V.FECHAVENTA, 103) AS FECHAVENTA, V.CODMONEDA, " &
                    "RTRIM(M.DESMONEDA) AS DESMONEDA, ISNULL(V.COTIZACION1, 0) AS COTIZACION1, ISNULL(V.COTIZACION2, 0) AS COTIZACION2, V.CODVENDEDOR, ISNULL(RTRIM(VD.DESVENDEDOR), '') AS DESVENDEDOR, " &
                    "V.ESTADO, ISNULL(V.MODALIDADPAGO, 0) AS MODALIDADPAGO, ISNULL(V.TOTALDESCUENTO, 0) AS TOTALDESCUENTO, ISNULL(V.TOTALIVA, 0) AS TOTALIVA, ISNULL(V.TOTALEXENTA, 0) AS TOTALEXENTA, " &
                    "ISNULL(V.TOTALGRAVADA, 0) AS TOTALGRAVADA, ISNULL(V.TIPOVENTA, 0) AS TIPOVENTA, ISNULL(V.PORCENTAJEDESCUENTO, 0) AS PORCENTAJEDESCUENTO " &
                    "FROM VENTAS V INNER JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSAL INNER JOIN CLIENTES C ON C.CODCLIENTE = V.CODCLIENTE " &
                    "INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = V.CODCOMPROBANTE INNER JOIN MONEDA M ON M.CODMONEDA = V.CODMONEDA " &
                    "LEFT OUTER JOIN VENDEDOR VD ON VD.CODVENDEDOR = V.CODVENDEDOR WHERE V.CODVENTA = @CODVENTA AND V.CODEMPRESA = @EMPRESA AND V.ESTADO <> 5", codVenta, codEmpresa)
    End Function

    ''' <summary>
    ''' The sale's lines in order: CODIGOBARRA, DESPRODUCTO, CANTIDADVENTA, PRECIOVENTABRUTO,
    ''' PRECIOVENTANETO, IVA, COSTOPP (the product's average cost, 0 without one) and CODMONEDA. The
    ''' reader closes its connection when it is closed.
    ''' </summary>
    Public Function drDetalle(ByVal codVenta As Long, ByVal codEmpresa As Long) As SqlDataReader
        Dim cnn As SqlConnection = ser.Abrir()
        Dim cmd As New SqlCommand("SELECT D.CODPRODUCTO, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, ISNULL(RTRIM(P.DESPRODUCTO), '') AS DESPRODUCTO, D.CANTIDADVENTA, " &
                                  "ISNULL(D.PRECIOVENTABRUTO, 0) AS PRECIOVENTABRUTO, ISNULL(D.PRECIOVENTANETO, 0) AS PRECIOVENTANETO, ISNULL(D.IVA, 0) AS IVA, " &
                                  "ISNULL(P.COSTOPP, 0) AS COSTOPP, V.CODMONEDA FROM VENTASDETALLE D INNER JOIN VENTAS V ON V.CODVENTA = D.CODVENTA " &
                                  "INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = D.CODPRODUCTO WHERE D.CODVENTA = @CODVENTA AND V.CODEMPRESA = @EMPRESA ORDER BY D.LINEANUMERO", cnn)
        cmd.Parameters.AddWithValue("@CODVENTA", codVenta)
        cmd.Parameters.AddWithValue("@EMPRESA", codEmpresa)
        Return cmd.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    Private Function Leer(ByVal consulta As String, ByVal codVenta As Long, ByVal codEmpresa As Long) As DataSet
        Dim ds As New DataSet
        Dim cnn As SqlConnection = ser.Abrir()
        Try
            Dim da As New SqlDataAdapter(consulta, cnn)
            da.SelectCommand.Parameters.AddWithValue("@CODVENTA", codVenta)
            da.SelectCommand.Parameters.AddWithValue("@EMPRESA", codEmpresa)
            da.Fill(ds)
        Finally
            ser.Cerrar(cnn)
        End Try
        Return ds
    End Function
End Class
End Namespace
