Namespace Global.DralaVo
Partial Public Class TransferenciasProduccion

    ''' <summary>Its connection, command and lookups, which its members use and no part creates.</summary>
    Public Sub New()
        funcion = New Funcion.Funcion
        ser = New BD.ABD
        sqlc = New SqlClient.SqlConnection
        cmd = New SqlClient.SqlCommand
    End Sub

End Class
End Namespace
