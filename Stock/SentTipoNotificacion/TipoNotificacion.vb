Namespace SentTipoNotificacion
''' <summary>
''' The kinds of notification (TIPONOTIFICACION) of the Tipos de Notificaciones screen: a number and a
''' description per company.
''' </summary>
Public Class TipoNotificacion
    Inherits SentTablas.TablaReparto

    Public Sub New()
        MyBase.New("TIPONOTIFICACION", "TIPONOTIFICACION", "Tipo de Notificación")
    End Sub
End Class
End Namespace
