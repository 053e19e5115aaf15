Namespace SentModelos
''' <summary>
''' The models (MODELOS) of the Modelos screen.
''' </summary>
Public Class Modelos
    Inherits SentTablas.TablaDatos

    Public Sub New()
        MyBase.New("MODELOS", "MODELOS", "Modelos")
    End Sub
End Class
End Namespace
