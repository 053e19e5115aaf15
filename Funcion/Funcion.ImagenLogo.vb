''' <summary>The bytes of an image as the screens read a logo: ExecuteScalar under the name they call.</summary>
Partial Public Class Funcion

    Public Function ExecuteScalar2(ByVal consulta As String) As Object
        Return ExecuteScalar(consulta)
    End Function

End Class
