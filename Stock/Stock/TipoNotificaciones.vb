Namespace Stock
''' <summary>The kinds of notification (Movimientos > Tipos de Notificaciones), kept as RubroCliente keeps the customers' trades.</summary>
Public Class TipoNotificaciones
    Inherits RubroCliente

    Public Sub New()
        MyBase.New(New SentTipoNotificacion.TipoNotificacion, "TIPONOTIFICACION", "Tipos de Notificaciones")
    End Sub
End Class
End Namespace
