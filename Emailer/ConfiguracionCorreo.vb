''' <summary>Mail account and server that a Correo is sent through, as the configuration tables hold them.</summary>
Public Class ConfiguracionCorreo

    Public Property CorreoDeEnvio As String
    Public Property CredencialMail As String
    Public Property CredencialPassword As String
    Public Property host As String
    Public Property puerto As Integer
    ''' <summary>Copy address added to every mail sent with this configuration.</summary>
    Public Property CC As String
    ''' <summary>Blind copy address added to every mail sent with this configuration.</summary>
    Public Property BCC As String

End Class
