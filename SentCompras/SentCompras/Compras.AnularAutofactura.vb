Imports System.Data.SqlClient
Namespace SentCompras
Partial Public Class Compras

    ''' <summary>
    ''' Anular Autofactura: the self-invoice voided as Compra.anular voids a purchase (ESTADO 1 and
    ''' its instalments to pay gone); the other values only describe it.
    ''' </summary>
    Public Function Anular(ByVal codCompra As Long, ByVal detalles As DataTable, ByVal cabecera As DataTable, ByVal codSucursal As Long, ByVal codEmpresa As Long,
                           ByVal codComprobante As Object, ByVal codUsuario As Long, ByVal codMoneda As Object, ByVal importe As String, ByVal cotizacion1 As Object,
                           ByVal cotizacion2 As Object, ByVal fecha As String, ByVal timbrado As String) As Boolean
        Return New Compra().anular(codCompra, codSucursal, detalles, Leer("SELECT * FROM FACTURAPAGAR WHERE CODCOMPRA = @CODIGO", codCompra), "")
    End Function

    ''' <summary>The self-invoice's state, date (dd/mm/yyyy) and stamp.</summary>
    Public Function Dtauto(ByVal codCompra As Long) As DataTable
        Return Leer("SELECT ISNULL(ESTADO, 0) AS ESTADO, CONVERT(VARCHAR(10), FECHACOMPRA, 103) AS FECHA, ISNULL(RTRIM(NROTIMBRADO), '') AS NROTIMBRADO FROM COMPRAS WHERE CODCOMPRA = @CODIGO", codCompra)
    End Function

    Private Shared Function Leer(ByVal consulta As String, ByVal codigo As Long) As DataTable
        Dim cn As SqlConnection = New BD.ABD().Abrir()
        Try
            Dim comando As New SqlCommand(consulta, cn)
            comando.Parameters.AddWithValue("@CODIGO", codigo)
            Dim tabla As New DataTable
            Call New SqlDataAdapter(comando).Fill(tabla)
            Return tabla
        Finally
            cn.Close()
        End Try
    End Function

End Class
End Namespace
