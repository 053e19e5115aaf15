''' <summary>Checks that the domain of a mail address exists, that is, that DNS resolves it.</summary>
Public Class ValidadorDeCorreo

    Public Class Request
        Public ReadOnly Property Correo As String

        Public Sub New(ByVal correo As String)
            Me.Correo = correo
        End Sub
    End Class

    Public Class Response
        Public Property IsValid As Boolean
        Public Property Message As String
    End Class

    Public Function IsValidHost(ByVal solicitud As Request) As Response
        Dim correo As String = If(solicitud.Correo, "").Trim
        Dim dominio As String = correo.Substring(correo.LastIndexOf("@"c) + 1)
        Try
            If dominio <> "" AndAlso Dns.GetHostAddresses(dominio).Length > 0 Then
                Return New Response With {.IsValid = True, .Message = "El dominio " & dominio & " existe"}
            End If
        Catch ex As SocketException
        Catch ex As ArgumentException
        End Try
        Return New Response With {.IsValid = False, .Message = "El dominio " & dominio & " del correo " & correo & " no existe o no responde"}
    End Function

End Class
