Partial Public Class DetPc
    ''' <summary>Ultimo on the second database (BD2.ABD2, Total2.xml), where the Telveza returns take their number.</summary>
    Function Ultimo_CNN2(ByVal Codigo_comprobante As Long, ByVal Codigo_Ip As String, ByVal Codigo_empresa As Long, ByVal Codigo_Sucursal As Long) As SqlClient.SqlDataReader
        Return Ultimo(Codigo_comprobante, Codigo_Ip, Codigo_empresa, Codigo_Sucursal, New BD2.ABD2)
    End Function
End Class
