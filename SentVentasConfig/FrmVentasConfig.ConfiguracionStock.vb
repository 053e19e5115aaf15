''' <summary>
''' The writes as the Configuración de Stock screen calls them: it has no offer dates and no CRM
''' flag, so those go empty (NULL) and "0".
''' </summary>
Partial Public Class frmVentasConfig

    Public Function Insertar(ByVal vencimiento_de_Factura As String, ByVal Porciento_de_Descuento As String, ByVal Control_de_Limite As String, ByVal modifica_precio As String, ByVal stock_negativo As String,
                             ByVal Codigo_De_Usuario As Long, ByVal Codigo_De_Empresa As Long, ByVal IndicadorPresencia As Object, ByVal TipoTransaccion As Object) As Boolean
        Return Insertar(vencimiento_de_Factura, Porciento_de_Descuento, Control_de_Limite, modifica_precio, stock_negativo, "", "", Codigo_De_Usuario, Codigo_De_Empresa, "0",
                        CShort(Val(IndicadorPresencia & "")), CShort(Val(TipoTransaccion & "")))
    End Function

    Public Function Modificar(ByVal Codigo_de_VentasConfig As Long, ByVal Vencimiento_de_Factura As String, ByVal Porciento_de_Descuento As String, ByVal Control_de_Limite As String, ByVal modifica_precio As String,
                              ByVal stock_negativo As String, ByVal Codigo_De_Usuario As Long, ByVal Codigo_De_Empresa As Long, ByVal IndicadorPresencia As Object, ByVal TipoTransaccion As Object) As Boolean
        Return Modificar(Codigo_de_VentasConfig, Vencimiento_de_Factura, Porciento_de_Descuento, Control_de_Limite, modifica_precio, "", "", stock_negativo, Codigo_De_Usuario, Codigo_De_Empresa, "0",
                         IndicadorPresencia & "", TipoTransaccion & "")
    End Function
End Class
