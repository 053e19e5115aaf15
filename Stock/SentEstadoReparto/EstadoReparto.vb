Namespace SentEstadoReparto
''' <summary>
''' The states of a delivery (ESTADOREPARTO) of the Estado Reparto screen.
''' </summary>
Public Class EstadoReparto
    Inherits SentTablas.TablaReparto

    Public Sub New()
        MyBase.New("ESTADOREPARTO", "ESTADOREPARTO", "Estado Reparto")
    End Sub
End Class
End Namespace
