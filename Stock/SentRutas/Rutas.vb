Namespace SentRutas
''' <summary>
''' The delivery routes (RUTAS) of the Rutas screen.
''' </summary>
Public Class Rutas
    Inherits SentTablas.TablaReparto

    Public Sub New()
        MyBase.New("RUTAS", "RUTA", "Rutas")
    End Sub
End Class
End Namespace
