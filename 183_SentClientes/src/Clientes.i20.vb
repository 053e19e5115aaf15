Imports System.Data.SqlClient

Partial Public Class Clientes

    ''' <summary>
    ''' Resumen de Ventas por Cliente: the customer's sales (condiciones on V, such as its dates) summed
    ''' in cash (MODALIDADPAGO 0) and on credit, in the first currency of the configuration (GS) and the
    ''' second (DL), and the second turned into the first at the rate column cotizacion of each sale.
    ''' </summary>
    Public Function ConsultaResumenVentaCliente(ByVal codCliente As Object, ByVal condiciones As String, ByVal codEmpresa As Long, ByVal cotizacion As String) As DataTable
        Dim gs As String = "V.CODMONEDA = CF.MONEDA1", dl As String = "V.CODMONEDA = CF.MONEDA2", contado As String = "ISNULL(V.MODALIDADPAGO, 0) = 0"
        Dim consulta As String = "SELECT ISNULL(SUM(CASE WHEN " & gs & " AND " & contado & " THEN V.TOTALVENTA ELSE 0 END), 0) AS TOTALCONTADOGS, " &
            "ISNULL(SUM(CASE WHEN " & gs & " AND NOT " & contado & " THEN V.TOTALVENTA ELSE 0 END), 0) AS TOTALCREDITOGS, " &
            "ISNULL(SUM(CASE WHEN " & dl & " AND " & contado & " THEN V.TOTALVENTA ELSE 0 END), 0) AS TOTALCONTADODL, " &
            "ISNULL(SUM(CASE WHEN " & dl & " AND NOT " & contado & " THEN V.TOTALVENTA ELSE 0 END), 0) AS TOTALCREDITODL, " &
            "ISNULL(SUM(CASE WHEN " & gs & " THEN V.TOTALVENTA ELSE 0 END), 0) AS TOTALGS, " &
            "ISNULL(SUM(CASE WHEN " & dl & " THEN V.TOTALVENTA ELSE 0 END), 0) AS TOTALDL, " &
            "ISNULL(SUM(CASE WHEN " & dl & " THEN V.TOTALVENTA * ISNULL(" & cotizacion & ", 1) ELSE 0 END), 0) AS TOTALDLENGS, " &
            "ISNULL(SUM(CASE WHEN " & gs & " THEN V.TOTALVENTA WHEN " & dl & " THEN V.TOTALVENTA * ISNULL(" & cotizacion & ", 1) ELSE 0 END), 0) AS TOTALGRALGS " &
            "FROM VENTAS V INNER JOIN CONFIGURACION CF ON CF.CODEMPRESA = V.CODEMPRESA " &
            "WHERE V.CODEMPRESA = @EMPRESA AND V.CODCLIENTE = @CLIENTE AND ISNULL(V.ESTADO, 0) <> 5 " & condiciones
        Dim tabla As New DataTable
        Dim conexion As SqlConnection = ser.Abrir()
        Try
            Dim comando As New SqlCommand(consulta, conexion)
            comando.Parameters.AddWithValue("@EMPRESA", codEmpresa)
            comando.Parameters.AddWithValue("@CLIENTE", Val(codCliente))
            Call New SqlDataAdapter(comando).Fill(tabla)
        Finally
            ser.Cerrar(conexion)
        End Try
        Return tabla
    End Function

End Class
