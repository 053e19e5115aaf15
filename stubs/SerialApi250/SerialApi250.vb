' Stand-in for SerialApi250, the generated REST client of the in-house serial and licence
' registration service (serials of the program's installations and the companies they belong to),
' which can't be had here. As a licence service's stand-in it always refuses: every call fails
' with ApiException and records nothing. Written from the program's calls only.
Imports System.Net.Http
Imports System.Threading

Namespace SerialApi250

    Public Class SerialApi250
        Private ReadOnly direccion As String

        Public Sub New(ByVal baseUrl As String, ByVal httpClient As HttpClient)
            direccion = baseUrl
        End Sub

        Public Function InsertarSerialAsync(ByVal body As AddSerialRequest, ByVal cancellationToken As CancellationToken) As Task(Of Serial)
            Return Task.FromException(Of Serial)(Rechazo())
        End Function

        Public Function InsertarEmpresaAsync(ByVal body As RequestAddEmpresa, ByVal cancellationToken As CancellationToken) As Task(Of Empresa)
            Return Task.FromException(Of Empresa)(Rechazo())
        End Function

        Private Function Rechazo() As ApiException
            Return New ApiException("El servicio de registro de seriales (" & direccion & ") rechazó la solicitud.", 403)
        End Function
    End Class

    Public Class ApiException
        Inherits Exception

        Public ReadOnly Property StatusCode As Integer

        Public Sub New(ByVal message As String, ByVal statusCode As Integer)
            MyBase.New(message)
            Me.StatusCode = statusCode
        End Sub
    End Class

    Public Class AddSerialRequest
        Public Property Numserial As String
        Public Property Ip As String
        Public Property Codempresa As Integer
        Public Property Activado As Boolean
        Public Property Bloqueado As Boolean
    End Class

    Public Class RequestAddEmpresa
        Public Property Numempresa As String
        Public Property Ruc As String
        Public Property Desempresa As String
        Public Property Enlace As String
        Public Property Logo As Byte()
    End Class

    Public Class Serial
    End Class

    Public Class Empresa
    End Class

End Namespace
