Namespace SentProcedencia
''' <summary>
''' The origins (PROCEDENCIA) of the Procedencia screen.
''' </summary>
Public Class Procedencia
    Inherits SentTablas.TablaDatos

    Public Sub New()
        MyBase.New("PROCEDENCIA", "PROCEDENCIA", "Procedencia")
    End Sub
End Class
End Namespace
