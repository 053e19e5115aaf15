Imports System.Data.SqlClient

Partial Public Class OrdenCompra

    ''' <summary>
    ''' The order's lines as DsRecorrerDetalle reads them, as an open reader (Autorización de Órdenes):
    ''' closing it closes its connection.
    ''' </summary>
    Public Function drDetalle(ByVal codigo_orden As Long) As SqlDataReader
        Dim cn As SqlConnection = New BD.ABD().Abrir()
        Dim comando As New SqlCommand("SELECT OD.CODORDENCOMPRA, OD.CODPRODUCTO, OD.CANTIDAD, OD.COSTO, OD.PORCENTAJEIVA, RTRIM(P.CODIGOBARRA) AS CODIGOBARRA, " &
            "ISNULL(RTRIM(P.DESPRODUCTO), '') AS DESPRODUCTO, P.CODMONEDA, P.ULTIMOCOSTO FROM ORDENCOMPRADETALLE OD INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = OD.CODPRODUCTO " &
            "WHERE OD.CODORDENCOMPRA = @CODIGO ORDER BY OD.LINEANUMERO", cn)
        comando.Parameters.AddWithValue("@CODIGO", codigo_orden)
        Return comando.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

End Class
