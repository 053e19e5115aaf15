Imports System.Data.SqlClient

''' <summary>What the Inventario screen calls beyond the stored count: its state and type kept on a change.</summary>
Partial Public Class Inventario

    ''' <summary>Modificar with the count's state (ESTADO, 1 closed) and type (TIPOINVENTARIO) as the screen holds them.</summary>
    Public Function Modificar(ByVal cod_Inventario As Long, ByVal codigo_moneda As Long, ByVal codigo_usuario As Long, ByVal codigo_empresa As Long, ByVal codigo_sucursal As Integer,
                              ByVal codigo_comprobante As Integer, ByVal numero_Inventario As String, ByVal fecha_Inventario As Date, ByVal cotizacion1 As String,
                              ByVal cotizacion2 As String, ByVal estado As String, ByVal tipoInventario As String, ByVal detalles As DataTable) As Boolean
        If Not Modificar(cod_Inventario, codigo_moneda, codigo_usuario, codigo_empresa, codigo_sucursal, codigo_comprobante, numero_Inventario, fecha_Inventario,
                         cotizacion1, cotizacion2, detalles) Then Return False
        Dim cn As SqlConnection = ser.Abrir()
        Try
            Dim cmdEstado As New SqlCommand("UPDATE INVENTARIO SET ESTADO = @ESTADO, TIPOINVENTARIO = @TIPO WHERE CODINVENTARIO = @CODIGO", cn)
            cmdEstado.Parameters.AddWithValue("@ESTADO", Val(estado & ""))
            cmdEstado.Parameters.AddWithValue("@TIPO", Val(tipoInventario & ""))
            cmdEstado.Parameters.AddWithValue("@CODIGO", cod_Inventario)
            cmdEstado.ExecuteNonQuery()
        Finally
            ser.Cerrar(cn)
        End Try
        Return True
    End Function

End Class
