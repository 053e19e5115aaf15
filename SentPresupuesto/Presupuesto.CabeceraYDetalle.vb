Imports System.Data.SqlClient

''' <summary>
''' The quote that the quote screen (PresupuestoLordalix) loads back to go on with it: its header
''' with the names of its branch, price list, customer and seller, and its lines by the product's
''' barcode, in the order they were entered.
''' </summary>
Partial Public Class Presupuesto

    Public Function getPresupuestoCabecera(ByVal codPresupuesto As Long, ByVal codEmpresa As Long) As DataTable
        Return Leer("SELECT PR.CODPRESUPUESTO, PR.CODSUCURSAL, RTRIM(S.NUMSUCURSAL) AS NUMSUCURSAL, RTRIM(S.DESSUCURSAL) AS DESSUCURSAL, " +
                    "ISNULL(PR.CODLISTA, 0) AS CODLISTA, ISNULL(RTRIM(TL.NUMLISTA), '') AS NUMLISTA, ISNULL(RTRIM(TL.DESLISTA), '') AS DESLISTA, " +
                    "ISNULL(PR.PORCENTAJEDESCUENTO, 0) AS PORCENTAJEDESCUENTO, RTRIM(C.NUMCLIENTE) AS NUMCLIENTE, PR.CODVENDEDOR, " +
                    "RTRIM(VD.NUMVENDEDOR) AS NUMVENDEDOR, RTRIM(VD.DESVENDEDOR) AS DESVENDEDOR " +
                    "FROM PRESUPUESTOVENTAS PR " +
                    "INNER JOIN SUCURSAL S ON PR.CODSUCURSAL = S.CODSUCURSAL " +
                    "INNER JOIN CLIENTES C ON PR.CODCLIENTE = C.CODCLIENTE " +
                    "INNER JOIN VENDEDOR VD ON PR.CODVENDEDOR = VD.CODVENDEDOR " +
                    "LEFT OUTER JOIN TIPOLISTA TL ON TL.CODLISTA = PR.CODLISTA " +
                    "WHERE PR.CODPRESUPUESTO = @CODIGO AND PR.CODEMPRESA = @EMPRESA", codPresupuesto, codEmpresa)
    End Function

    Public Function getPresupuestoDetalle(ByVal codPresupuesto As Long) As DataTable
        Return Leer("SELECT RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, PR.CANTIDAD, ISNULL(PR.DESCUENTO, 0) AS DESCUENTO, PR.PRECIOVENTABRUTO " +
                    "FROM PRESUPUESTOVENTASDETALLE PR INNER JOIN PRODUCTOS P ON PR.CODPRODUCTO = P.CODPRODUCTO " +
                    "WHERE PR.CODPRESUPUESTO = @CODIGO ORDER BY PR.LINEANUMERO", codPresupuesto, 0)
    End Function

    Private Function Leer(ByVal consulta As String, ByVal codigo As Long, ByVal codEmpresa As Long) As DataTable
        Dim tabla As New DataTable
        Dim cn As New SqlConnection
        ser.Abrir(cn)
        Try
            Dim comando As New SqlCommand(consulta, cn)
            comando.Parameters.AddWithValue("@CODIGO", codigo)
            comando.Parameters.AddWithValue("@EMPRESA", codEmpresa)
            Call New SqlDataAdapter(comando).Fill(tabla)
        Finally
            ser.Cerrar(cn)
        End Try
        Return tabla
    End Function

End Class
